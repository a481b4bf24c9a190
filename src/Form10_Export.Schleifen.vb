' Lays out two loops of control-circuit symbols in the SteuStr_Symbol and SteuStr_Ausrichtung
' grid: an occupancy loop in rows 1 to 4 and a release loop starting two rows below that. As each
' element is placed, its cell coordinates go into Log_SKS_* and Log_SKR_* fields. P23 must run
' before P24, because P24 positions its loop from SteuStr_SetzeY_High, which P23 sets to 4. Each
' loop is built left to right: P24A_SchleifeEroeffnen fills column 1, an optional priority branch
' follows, then one branch for each set entry of ZielTab and ZielKonfliktTab, each drawn by
' P24B_SchleifeSchliessen, which moves x on by two columns through ByRef. Unset entries get 255 in
' their coordinate arrays, and a loop wider than 30 columns sets its SAutoAbloes flag and records
' extra signal-control positions.
Option Strict Off
Option Explicit On
Partial Public Class Form10_Export
    Inherits System.Windows.Forms.Form

    'Zielkonflikte


    Private Sub P23_BesetztSchleifeDefinieren()

        ' Builds the occupancy loop with x as the running column; it sets KzFehler and stops
        ' partway when the capacity check fails, leaving the cells already written in place.
        Dim x As Byte
        Dim y As Byte
        Dim ii As Short

        x = 1
        y = 1
        ' P24A receives x and y ByRef and leaves y at 4; that value is discarded because y is
        ' reset before each later use.
        P24A_SchleifeEroeffnen("S", x, y)

        x = 2
        Log_SKS_StrSchlStart_Y = 1

        'Kreuzstraße eines evt. vorhandenen Parallelwegs
        If KzPrio = False Then
            ' First column after the start signal cross: 3 without the priority branch, 5 with it,
            ' since that branch uses columns 2 and 3 and pushes the start cross to column 4.
            Log_SKS_StrSchlStart_X = 3
        Else

            Log_SKS_StrSchlStart_X = 5
            y = 1
            SteuStr_Symbol(x, y) = 7        'Signalkreuz
            SteuStr_Ausrichtung(x, y) = 0 'rechts
            Log_SKS_WchNrPrio_X = x
            Log_SKS_WchNrPrio_Y = y
            ' P24B draws columns 2 and 3 and returns x = 4, y = 1, so the contact stored next is
            ' (2, 2), just below the priority cross.
            P24B_SchleifeSchliessen(x, y, 0)
            Log_SKS_StrNrKontPrio_X = x - 2
            Log_SKS_StrNrKontPrio_Y = y + 1

        End If

        ' Start cross in the current column (2, or 4 after the priority branch), with a track
        ' column down to row 4.
        y = 1
        SteuStr_Symbol(x, y) = 7        'Signalkreuz
        SteuStr_Ausrichtung(x, y) = 0 'rechts
        Log_SKS_WchNrStart_X = x
        Log_SKS_WchNrStart_Y = y

        SteuStr_Symbol(x, y + 1) = 1        'Gleis
        SteuStr_Ausrichtung(x, y + 1) = 1 'senkrecht

        SteuStr_Symbol(x, y + 2) = 1        'Gleis
        SteuStr_Ausrichtung(x, y + 2) = 1 'senkrecht

        y = 4
        SteuStr_Symbol(x, y) = 8     'Weichenherzstück, senkrecht
        SteuStr_Ausrichtung(x, y) = 0 'rechts 

        x = x + 1
        y = 1

        'neue Besetzt-Schleife:
        For ii = 0 To 25
            ' Each set target adds two columns through P24B; an unset one gets 255 in both
            ' coordinate arrays so later readers can tell it has no cell.
            If ZielTab(ii) = True Then
                ' Checked before each branch: with x at most 240, the branch ends at x = 242 or
                ' less, so x stays inside the Byte range.
                If x > 240 Then
                    MessageBox.Show("Die Anzahl der Dienstanweisungen in Verbindung mit der Anzahl alternativer Ziele, ist so groß, dass die diesbezügliche Kapazität von PlanEx 1.0  überschritten ist. Die Gleis-Anlage ist deshalb nicht exportierbar! ", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    KzFehler = True
                    Exit Sub
                End If

                SteuStr_Symbol(x, y) = 7        'Signalkreuz
                SteuStr_Ausrichtung(x, y) = 0 'rechts

                Log_SKS_WchNrZiel_X(ii) = x
                Log_SKS_WchNrZiel_Y(ii) = y

                P24B_SchleifeSchliessen(x, y, 0)
                ' After P24B returns, x - 2 and y + 1 point back to this branch's cross column and
                ' the row below the cross.
                Log_SKS_StrNrKontZiel_X(ii) = x - 2
                Log_SKS_StrNrKontZiel_Y(ii) = y + 1
            Else
                Log_SKS_WchNrZiel_X(ii) = 255
                Log_SKS_WchNrZiel_Y(ii) = 255
            End If
        Next ii

        'Schleife für Zielkonflikte:
        For ii = 0 To 676
            ' Conflict branches continue in the same column sequence as the targets, across the
            ' 677 table entries.
            If ZielKonfliktTab(ii) = True Then
                If x > 240 Then
                    MessageBox.Show("Die Anzahl der Dienstanweisungen in Verbindung mit der Anzahl alternativer Ziele, ist so groß, dass die diesbezügliche Kapazität von PlanEx 1.0  überschritten ist. Die Gleis-Anlage ist deshalb nicht exportierbar! ", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    KzFehler = True
                    Exit Sub
                End If

                SteuStr_Symbol(x, y) = 7        'Signalkreuz
                SteuStr_Ausrichtung(x, y) = 0 'rechts

                Log_SKS_WchNrZielKonflikt_X(ii) = x
                Log_SKS_WchNrZielKonflikt_Y(ii) = y

                P24B_SchleifeSchliessen(x, y, 0)
                Log_SKS_StrNrKontZielKonflikt_X(ii) = x - 2
                Log_SKS_StrNrKontZielKonflikt_Y(ii) = y + 1
            Else
                Log_SKS_WchNrZielKonflikt_X(ii) = 255
                Log_SKS_WchNrZielKonflikt_Y(ii) = 255
            End If
        Next ii

        ' The closing relay goes in the first unused column after the last branch.
        SteuStr_Symbol(x, y) = 3        'Relais
        SteuStr_Ausrichtung(x, y) = 1 'senkrecht

        y = y + 1
        SteuStr_Symbol(x, y) = 1        'Gleis
        SteuStr_Ausrichtung(x, y) = 1 'senkrecht

        Log_SKS_StrSchlEnde_X = x
        Log_SKS_StrSchlEnde_Y = y

        SteuStr_Symbol(x, y + 1) = 1        'Gleis
        SteuStr_Ausrichtung(x, y + 1) = 1 'senkrecht

        y = 4
        SteuStr_Symbol(x, y) = 5 'Schalter 1-polig
        SteuStr_Ausrichtung(x, y) = 0 'rechts 

        'Schaltereingriff 1 y=1
        SteuStr_SetzeX_Low = 1
        ' Example: no priority branch, three set targets and no conflicts give x = 3 + 3 × 2 = 9,
        ' so the loop spans columns 1 to 9.
        SteuStr_SetzeX_High = x

        SteuStr_SetzeY_Low = 1
        SteuStr_SetzeY_High = 4

        ' Column positions shift by 2 when KzPrio is set, matching the two columns the priority
        ' branch adds; SigSteu3 is one column left of the closing relay, and all rows use y = 4.
        If x > 30 Then
            SAutoAbloes_SKS = True
            If KzPrio = False Then
                Log_SKS_SigSteu1_X = 7
                Log_SKS_SigSteu1_Y = y

                Log_SKS_SigSteu2_X = 13
                Log_SKS_SigSteu2_Y = y

                Log_SKS_SchaAut2_X = 8
                Log_SKS_SchaAut2_Y = y
            Else
                Log_SKS_SigSteu1_X = 9
                Log_SKS_SigSteu1_Y = y

                Log_SKS_SigSteu2_X = 15
                Log_SKS_SigSteu2_Y = y

                Log_SKS_SchaAut2_X = 10
                Log_SKS_SchaAut2_Y = y
            End If
            'automatisches Abfahren, nachdem Schleife frei:
            Log_SKS_SigSteu3_X = x - 1
            Log_SKS_SigSteu3_Y = y
        Else
            SAutoAbloes_SKS = False

            ' Zero coordinates mean no second automatic switch position is recorded.
            Log_SKS_SchaAut2_X = 0
            Log_SKS_SchaAut2_Y = 0
        End If

    End Sub


    Private Sub P24_FreigabeSchleifeDefinieren()

        ' The release loop's columns line up with P23's: x reaches 3 or 5 before the first target
        ' and each set entry adds two, so every target occupies the same columns in both loops;
        ' this routine has no capacity check of its own.
        Dim x As Byte
        Dim y As Byte
        Dim ii As Short

        ' Schaltereingriff 1 - Freigabeschleife

        x = 1
        y = SteuStr_SetzeY_High + 2
        ' With "R", P24A fills rows 6 to 10 of column 1 (for SteuStr_SetzeY_High = 4) and leaves y
        ' at 10.
        P24A_SchleifeEroeffnen("R", x, y)

        'linker Eingriff in die Freigabeschleife
        x = 2

        ' Without priority, column 2 gets only the two relays placed below.
        If KzPrio = False Then
        Else
            y = SteuStr_SetzeY_High + 2
            SteuStr_Symbol(x, y) = 7        'Signalkreuz
            SteuStr_Ausrichtung(x, y) = 0 'rechts

            Log_SKR_WchNrPrio_X = x
            Log_SKR_WchNrPrio_Y = y

            y = y + 1
            SteuStr_Symbol(x, y) = 1        'Gleis
            SteuStr_Ausrichtung(x, y) = 1 'senkrecht

            SteuStr_Symbol(x + 1, y) = 1        'Gleis
            SteuStr_Ausrichtung(x + 1, y) = 0 'waagerecht

            ' The cross sits one row above the y passed in, so yKorr = 1 makes P24B put its second
            ' cross back on the top row. Example with y = 7: column 2 gets rows 8 to 10, and
            ' column 3 gets its cross at 6 and track, switch and relay at 8 to 10, beside the
            ' track set above at (3, 7).
            P24B_SchleifeSchliessen(x, y, 1)
            Log_SKR_StrNrKontPrio_X = x - 2
            Log_SKR_StrNrKontPrio_Y = y + 1
        End If

        ' Relays at the top and bottom row of the current column (2, or 4 after the priority
        ' branch).
        y = SteuStr_SetzeY_High + 2
        SteuStr_Symbol(x, y) = 0        'KZ-Relais
        SteuStr_Ausrichtung(x, y) = 0 'rechts


        SteuStr_Symbol(x, y + 4) = 0        'KZ-Relais
        SteuStr_Ausrichtung(x, y + 4) = 1 'senkrecht

        'NEUE FREIGABE - ZIELE:
        x = x + 1
        For ii = 0 To 25

            If ZielTab(ii) = True Then

                y = SteuStr_SetzeY_High + 2
                SteuStr_Symbol(x, y) = 7        'Signalkreuz
                SteuStr_Ausrichtung(x, y) = 0 'rechts

                Log_SKR_WchNrZiel_X(ii) = x
                Log_SKR_WchNrZiel_Y(ii) = y

                ' The row below the cross holds two state cells, one in this column and one in the
                ' next, before P24B closes the branch with yKorr = 1 and advances x by 2.
                y = y + 1
                SteuStr_Symbol(x, y) = 9        'Weichenzustand waagerecht
                SteuStr_Ausrichtung(x, y) = 0 'rechts

                Log_SKR_WchNrWaitZiel_X(ii) = x
                Log_SKR_WchNrWaitZiel_Y(ii) = y

                SteuStr_Symbol(x + 1, y) = 9        'Weichenzustand senkrecht (oder so)
                SteuStr_Ausrichtung(x + 1, y) = 1 'senkrecht

                P24B_SchleifeSchliessen(x, y, 1)
                Log_SKR_StrNrKontZiel_X(ii) = x - 2
                Log_SKR_StrNrKontZiel_Y(ii) = y + 1
            Else
                ' Unset targets mark all four arrays with 255.
                Log_SKR_WchNrZiel_X(ii) = 255
                Log_SKR_WchNrZiel_Y(ii) = 255
                Log_SKR_WchNrWaitZiel_X(ii) = 255
                Log_SKR_WchNrWaitZiel_Y(ii) = 255
            End If
        Next ii

        'NEUE FREIGABE - ZIELKONFLIKTE:
        For ii = 0 To 676
            ' Conflict branches follow the target branches in the same columns P23 used for them.
            If ZielKonfliktTab(ii) = True Then

                y = SteuStr_SetzeY_High + 2
                SteuStr_Symbol(x, y) = 7        'Signalkreuz
                SteuStr_Ausrichtung(x, y) = 0 'rechts

                Log_SKR_WchNrZielKonflikt_X(ii) = x
                Log_SKR_WchNrZielKonflikt_Y(ii) = y

                y = y + 1
                SteuStr_Symbol(x, y) = 9        'Weichenzustand waagerecht
                SteuStr_Ausrichtung(x, y) = 0 'rechts

                Log_SKR_WchNrWaitZielKonflikt_X(ii) = x
                Log_SKR_WchNrWaitZielKonflikt_Y(ii) = y

                SteuStr_Symbol(x + 1, y) = 9        'Weichenzustand senkrecht (oder so)
                SteuStr_Ausrichtung(x + 1, y) = 1 'senkrecht

                P24B_SchleifeSchliessen(x, y, 1)
                Log_SKR_StrNrKontZielKonflikt_X(ii) = x - 2
                Log_SKR_StrNrKontZielKonflikt_Y(ii) = y + 1
            Else
                Log_SKR_WchNrZielKonflikt_X(ii) = 255
                Log_SKR_WchNrZielKonflikt_Y(ii) = 255
                Log_SKR_WchNrWaitZielKonflikt_X(ii) = 255
                Log_SKR_WchNrWaitZielKonflikt_Y(ii) = 255
            End If
        Next ii

        ' The closing column runs from the top row down to a switch four rows below.
        y = SteuStr_SetzeY_High + 2

        SteuStr_Symbol(x, y) = 3        'Relais
        SteuStr_Ausrichtung(x, y) = 1 'senkrecht

        SteuStr_Symbol(x, y + 1) = 1        'Gleis
        SteuStr_Ausrichtung(x, y + 1) = 1 'senkrecht

        SteuStr_Symbol(x, y + 2) = 1        'Gleis
        SteuStr_Ausrichtung(x, y + 2) = 1 'senkrecht

        SteuStr_Symbol(x, y + 3) = 1        'Gleis
        SteuStr_Ausrichtung(x, y + 3) = 1 'senkrecht

        SteuStr_Symbol(x, y + 4) = 5        'Schalter
        SteuStr_Ausrichtung(x, y + 4) = 0 'rechts

        ' Row 10 is the loop's bottom row and is used for every position recorded below.
        y = 10

        'Schaltereingriff 1 y=1
        SteuStr_LoeseX_Low = 1
        SteuStr_LoeseX_High = x

        SteuStr_LoeseY_Low = SteuStr_SetzeY_High + 2
        ' The release area spans columns 1 to x and four rows from LoeseY_Low, which is rows 6 to
        ' 10 when SteuStr_SetzeY_High is 4.
        SteuStr_LoeseY_High = SteuStr_LoeseY_Low + 4

        ' These columns sit one to the left of P23's (6 and 12 against 7 and 13) and shift by 2
        ' with KzPrio, as in P23.
        If x > 30 Then
            SAutoAbloes_SKR = True

            If KzPrio = False Then
                Log_SKR_SigSteu1_X = 6
                Log_SKR_SigSteu1_Y = y

                Log_SKR_SigSteu2_X = 12
                Log_SKR_SigSteu2_Y = y
            Else
                Log_SKR_SigSteu1_X = 8
                Log_SKR_SigSteu1_Y = y

                Log_SKR_SigSteu2_X = 14
                Log_SKR_SigSteu2_Y = y
            End If

            'automatisches Abfahren, nachdem Schleife frei:
            Log_SKR_SigSteu3_X = x - 1
            Log_SKR_SigSteu3_Y = y

            If KzPrio = False Then
                PlanEx_Main.Log_SKR_SchaAut2_X = 7
            Else
                PlanEx_Main.Log_SKR_SchaAut2_X = 9
            End If
            PlanEx_Main.Log_SKR_SchaAut2_Y = y
        Else
            SAutoAbloes_SKR = False

            PlanEx_Main.Log_SKR_SchaAut2_X = 0
            PlanEx_Main.Log_SKR_SchaAut2_Y = 0
        End If

    End Sub


    ''' <summary>
    ''' Opens a loop in column x from row y: a node, then tracks, then a coupling coil, with "R"
    ''' getting one extra track row. y is left on the coil row through ByRef. Example: "S" with y =
    ''' 1 puts the coil at row 4, returns y = 4, and records the stop signal at (1, 3) and SchaAut1
    ''' at (1, 4).
    ''' </summary>
    Private Sub P24A_SchleifeEroeffnen(ByRef SKreis As Char, ByRef x As Byte, ByRef y As Byte)

        SteuStr_Symbol(x, y) = 2        'Knoten
        SteuStr_Ausrichtung(x, y) = 0 'rechts

        SteuStr_Symbol(x, y + 1) = 1        'Gleis
        SteuStr_Ausrichtung(x, y + 1) = 0 'waagerecht

        SteuStr_Symbol(x, y + 2) = 1        'Gleis
        SteuStr_Ausrichtung(x, y + 2) = 0 'waagerecht

        If CStr(SKreis) = "R" Then
            ' Schaltereingriff 1 - Freigabeschleife
            SteuStr_Symbol(x, y + 3) = 1        'Gleis
            SteuStr_Ausrichtung(x, y + 3) = 0 'waagerecht

            SteuStr_Symbol(x, y + 4) = 4        'Kuppelspule, waagerecht
            SteuStr_Ausrichtung(x, y + 4) = 1 'senkrecht
            y = y + 4
        Else
            SteuStr_Symbol(x, y + 3) = 4        'Kuppelspule, waagerecht
            SteuStr_Ausrichtung(x, y + 3) = 1 'senkrecht
            y = y + 3
        End If


        ' Every value other than "S" writes the release-loop fields.
        If CStr(SKreis) = "S" Then
            'Besetzt-Schleife
            Log_SKS_SigStopKreis_X = x
            Log_SKS_SigStopKreis_Y = y - 1

            ' Größe der Schleife abhängig von 2 Faktoren: Signal-Reichbarkeit und Baubrkeit
            Log_SKS_SchaAut1_X = x
            Log_SKS_SchaAut1_Y = y
        Else
            'Freigabeschleife
            Log_SKR_SigStopKreis_X = x
            Log_SKR_SigStopKreis_Y = y - 1

            ' Größe der Schleife abhängig von 2 Faktoren: Signal-Reichbarkeit und Baubrkeit
            PlanEx_Main.Log_SKR_SchaAut1_X = x
            PlanEx_Main.Log_SKR_SchaAut1_Y = y
        End If

    End Sub


    ''' <summary>
    ''' Draws one branch over two columns and returns x + 2 and the original y through ByRef, which
    ''' is how the callers advance. Example with x = 3, y = 1, yKorr = 0: column 3 gets rows 2 to 4,
    ''' column 4 gets the cross at row 1 and rows 2 to 4, and x comes back as 5.
    ''' </summary>
    Private Sub P24B_SchleifeSchliessen(ByRef x As Byte, ByRef y As Byte, ByRef yKorr As Byte)

        Dim yy As Byte

        ' yy keeps the starting row so the second column and the final restore can use it.
        yy = y

        y = y + 1
        SteuStr_Symbol(x, y) = 1        'Gleis
        SteuStr_Ausrichtung(x, y) = 1 'senkrecht

        y = y + 1
        SteuStr_Symbol(x, y) = 4        'Kuppelspule, waagerecht
        SteuStr_Ausrichtung(x, y) = 0 'rechts

        y = y + 1
        SteuStr_Symbol(x, y) = 0        'KZ-Relais
        SteuStr_Ausrichtung(x, y) = 1 'senkrecht

        x = x + 1
        y = yy - yKorr
        SteuStr_Symbol(x, y) = 7        'Signalkreuz
        SteuStr_Ausrichtung(x, y) = 1 'senkrecht

        ' Adding 1 + yKorr cancels the correction, so the track always lands at yy + 1.
        y = y + 1 + yKorr
        SteuStr_Symbol(x, y) = 1        'Gleis
        SteuStr_Ausrichtung(x, y) = 0 'waagerecht

        y = y + 1
        SteuStr_Symbol(x, y) = 5        'Schalter
        SteuStr_Ausrichtung(x, y) = 1 'senkrecht

        y = y + 1
        SteuStr_Symbol(x, y) = 0        'KZ-Relais
        SteuStr_Ausrichtung(x, y) = 1 'senkrecht

        x = x + 1
        ' The caller gets y back unchanged and x on the first free column.
        y = yy

    End Sub


End Class
