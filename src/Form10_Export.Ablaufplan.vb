' Analyses the conflict codes of the plan rows and then builds and draws a control diagram, all
' through arrays shared in PlanEx_Main, where 999 marks an empty conflict slot and 255 ends a
' target list. A conflict code packs two values 0..25 as first * 26 + second. For one row d, P26
' moves the codes that every target shares into a common list, P27 drops codes whose second value
' is the row's own target track, and P28 splits route 0 into a first and a second way and compares
' their codes. P29 then works across all rows and raises rows to priority. The P30xx–P34xx
' routines stamp fixed symbol codes and orientations into the SteuStr grid around a cell (x, y),
' and P40 draws each filled cell of that grid into PictureBox2.
Partial Public Class Form10_Export
    Inherits System.Windows.Forms.Form

#Region "Module zum Erstellen des ablaufplanes"

#End Region

    ''' <summary>
    ''' For row d, counts how often each code 0..676 appears across the target lists. A code whose
    ''' count equals the number of targets goes into DiPla_GemWeiStraKonflikte(d, 0..) and is
    ''' removed from every list, and the lists are then compacted. Example: target 0 holds {27, 30}
    ''' and target 1 holds {30, 55}; the counts are 27→1, 30→2 and 55→1 against two targets, so only
    ''' 30 is common and the lists become {27} and {55}.
    ''' </summary>
    Private Sub P26_GemeinsameZielKonflikteFeststellen(ByRef d As Byte, ByRef KzGemZielKonflikt As Boolean)
        Dim i As Byte
        Dim j As Byte
        Dim k As Int16
        Dim l As Int16
        Dim m As Int16
        Dim z As Byte
        Dim v As Byte

        'Prüfen, welche weichenstraßenroutinen in alle ziele geöffnet werden
        For z = 0 To 7
            ' The loop stops at the 255 end marker or runs to its end, so z is left holding the
            ' number of targets (at most 8), which the next block compares the counts against.
            If PlanEx_Main.DiPla_ZielGleise(d, z) = 255 Then Exit For
            For v = 0 To 25
                If PlanEx_Main.DiPla_WeiStraKonflikte(d, z, v) <> 999 Then
                    'Ein Ziel kann höchstens einmal vorkommen
                    AnzZielKonfliktVerwend(PlanEx_Main.DiPla_WeiStraKonflikte(d, z, v)) += 1
                End If
            Next
        Next

        'Gemeinsame Ziele feststellen
        m = 0
        KzGemZielKonflikt = False
        For k = 0 To 676
            ' A count equal to z means the code appeared in every target list, given that each
            ' code occurs at most once per list.
            If AnzZielKonfliktVerwend(k) = z Then
                KzGemZielKonflikt = True
                'alle ziele die in allen plus-überwegen vorkommen
                PlanEx_Main.DiPla_GemWeiStraKonflikte(d, m) = k
                ' AnzGemZielKonflikt is not reset in this method, so it keeps adding up across
                ' calls; m is only this row's write index.
                AnzGemZielKonflikt += 1
                m += 1
            End If
            ' Each counter is zeroed right after it is read, so the shared array starts clean on
            ' the next call.
            AnzZielKonfliktVerwend(k) = 0
        Next

        'Neuer redundanter Teil erstellen. Alle redundanten Weichenstraßenroutinen, die nur in (+)-Wegen verwendet werden löschen und einmalig mit richtungsunterscheidung aufnehmen
        For k = 0 To m - 1
            ' Every entry that matches one of the m common codes is blanked to 999 in every target
            ' list.
            For z = 0 To 7
                If PlanEx_Main.DiPla_ZielGleise(d, z) = 255 Then Exit For
                For v = 0 To 25
                    If PlanEx_Main.DiPla_WeiStraKonflikte(d, z, v) <> 999 Then
                        'prüfen, ob handelt es sich um ein redundanten Konflikt
                        If PlanEx_Main.DiPla_WeiStraKonflikte(d, z, v) = PlanEx_Main.DiPla_GemWeiStraKonflikte(d, k) Then
                            'Alle konflikte dieser Art löschen --> übergang auf nächsten
                            PlanEx_Main.DiPla_WeiStraKonflikte(d, z, v) = 999
                        End If
                    End If
                Next
            Next
        Next

        'übrige Konflikte nach oben sortieren
        For z = 0 To 7
            If PlanEx_Main.DiPla_ZielGleise(d, z) = 255 Then Exit For
            ' k is the next free slot. Kept entries move down in their original order, so {999,
            ' 55, 999} becomes {55, 999, 999}.
            k = 0 'freiste Position suchen
            For v = 0 To 25
                'Alle Weichenstrassenkonflikte kopieren
                If PlanEx_Main.DiPla_WeiStraKonflikte(d, z, v) <> 999 Then
                    ' While no gap has been met, v equals k and the entry stays where it is.
                    If v <> k Then
                        PlanEx_Main.DiPla_WeiStraKonflikte(d, z, k) = PlanEx_Main.DiPla_WeiStraKonflikte(d, z, v)
                        PlanEx_Main.DiPla_WeiStraKonflikte(d, z, v) = 999
                    End If
                    k += 1
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' For target z of row d, removes every code whose second value (code Mod 26) is the target
    ''' track, or, when DiPla_ZielGleisPlus(d) is set, either of the first two target tracks. The
    ''' code is cleared from both the conflict list and DiPla_Weg_K. Example with target track 3:
    ''' code 29 splits into 1 and 3 and is removed, while code 28 splits into 1 and 2, stays, and
    ''' sets the flag stored in DiPla_KzWeiStraKonfAlle(d, z).
    ''' </summary>
    Private Sub P27_ErmittelnWeichenstrassenKonflikte(ByRef d As Byte, ByRef z As Byte)
        Dim i As Byte
        Dim j As Byte
        Dim k As Byte
        Dim VarStr As String

        VarStr = "  "

        KzWeiStraKonflikt = False
        'übertragen der Ziele in Weichenstraßen
        k = 0
        Do
            If PlanEx_Main.DiPla_WeiStraKonflikte(d, z, k) = 999 Then
            Else
                'umrechnen der Nummer auf das ziel-gleis
                i = PlanEx_Main.DiPla_WeiStraKonflikte(d, z, k) \ 26
                j = PlanEx_Main.DiPla_WeiStraKonflikte(d, z, k) Mod 26
                Mid$(VarStr, 1, 1) = Chr(i + 65)
                Mid$(VarStr, 2, 1) = Chr(j + 65)

                'Prüfen, dass alle Konflikte mit dem Endgleis gelöscht werden
                If PlanEx_Main.DiPla_ZielGleisPlus(d) Then
                    If j = PlanEx_Main.DiPla_ZielGleise(d, 0) Or j = PlanEx_Main.DiPla_ZielGleise(d, 1) Then GoTo kzWeistraKmfKonflikteLoeschen
                Else
                    If j = PlanEx_Main.DiPla_ZielGleise(d, z) Then GoTo kzWeistraKmfKonflikteLoeschen
                End If
                'Ein konflikt mit dem Endgleis ist nicht aufgetreten
                KzWeiStraKonflikt = True
                GoTo NaechsterKonflikt
kzWeistraKmfKonflikteLoeschen:
                'konflikteinträge löschen, die mit dem ziel kollidieren
                For i = 0 To PlanEx_Main.DiPla_DimWeg

                    ' Route steps of target z that carry the same code are blanked too, so the
                    ' route data and the conflict list stay in agreement.
                    If PlanEx_Main.DiPla_Weg_K(d, z, i) = PlanEx_Main.DiPla_WeiStraKonflikte(d, z, k) Then
                        'löschen der konflikteinträge
                        PlanEx_Main.DiPla_Weg_K(d, z, i) = 999
                    End If
                Next i

                'konflikteinträge auf 999 setzen
                PlanEx_Main.DiPla_WeiStraKonflikte(d, z, k) = 999
            End If
NaechsterKonflikt:
            k += 1
        Loop While k < 26

        'leere lücken füllen
        k = 0 : i = 0
        ' In this second pass i is the write index and k the read index, so the kept codes slide
        ' to the front in order.
        Do
            If PlanEx_Main.DiPla_WeiStraKonflikte(d, z, k) <> 999 Then
                PlanEx_Main.DiPla_WeiStraKonflikte(d, z, i) = PlanEx_Main.DiPla_WeiStraKonflikte(d, z, k)
                i += 1
            End If
            k += 1
        Loop While k < 26

        'restliche Datenfelder löschen
        For k = i To 25
            ' Slots i..25 are set to 999 because the compaction leaves stale copies behind the
            ' last kept code.
            PlanEx_Main.DiPla_WeiStraKonflikte(d, z, k) = 999
        Next

        'Kennzeichnen, ob ein Weichenstraßenkonflikt zu ermitteln ist
        PlanEx_Main.DiPla_KzWeiStraKonfAlle(d, z) = KzWeiStraKonflikt

    End Sub

    ''' <summary>
    ''' Uses only route 0 of row d. Its DiPla_Weg_X steps hold a first way ended by 128 and a second
    ''' way ended by 255. The non-999 DiPla_Weg_K codes of each way are collected. If both ways have
    ''' the same codes in the same order, ErstUndZweitKonfliktGleich is set and the method returns
    ''' without writing any per-row result; otherwise the codes go to
    ''' DiPla_WeiStraKonflikteWeg1/Weg2 and the per-way flags are stored.
    ''' </summary>
    Private Sub P28_ErmWeiStrKonfErstUndZweit(ByRef d As Byte)


        Dim i As Byte
        Dim j As Byte
        Dim k As Byte
        Dim l As Byte


        'Konfliktwege Kopieren
        'Ziel-konflikwege löschen
        KzWeiStraKonflikt = False
        KzWeiStraKonfliktErstweg = False
        KzWeiStraKonfliktZweitweg = False
        ErstUndZweitKonfliktGleich = False

        ' Padding both buffers with 255 makes their unused slots compare equal in the 26-slot
        ' check below.
        For i = 0 To 25
            ZielKonfliktWeg1(i) = 255
            ZielKonfliktWeg2(i) = 255
        Next i

        'Ersten fahrweg kopieren
        k = 0 : l = 0
        ' When this loop leaves at the 128 marker, i holds that marker's index, and the second way
        ' starts at i + 1.
        For i = 0 To PlanEx_Main.DiPla_DimWeg

            If PlanEx_Main.DiPla_Weg_X(d, 0, i) = 128 Then Exit For

            'Ausschließen den nicht-signalgesicherten weg
            If PlanEx_Main.DiPla_Weg_K(d, 0, i) <> 999 Then
                ZielKonfliktWeg1(k) = PlanEx_Main.DiPla_Weg_K(d, 0, i) : k += 1
            End If
        Next i

        'zweiten Fahrweg kopieren
        For j = i + 1 To PlanEx_Main.DiPla_DimWeg
            If PlanEx_Main.DiPla_Weg_X(d, 0, j) = 255 Then Exit For

            'Ausschließen den nicht-signalgesicherten weg
            If PlanEx_Main.DiPla_Weg_K(d, 0, j) <> 999 Then
                ZielKonfliktWeg2(l) = PlanEx_Main.DiPla_Weg_K(d, 0, j) : l += 1
            End If
        Next j

        'Kopieren OK ?
        'Vergleich erst- und zweitweg
        If k <> l Then GoTo KeinErstundZweitKonfliktGleich

        ' The lengths already match, so the slots are compared one by one; {12, 40} against {12,
        ' 41} fails at slot 1 and jumps to the copy below.
        For i = 0 To 25
            If ZielKonfliktWeg1(i) <> ZielKonfliktWeg2(i) Then
                GoTo KeinErstundZweitKonfliktGleich
            Else

            End If
        Next i

        'gleichheit festgestellt
        ErstUndZweitKonfliktGleich = True
        Exit Sub

KeinErstundZweitKonfliktGleich:

        'weichenstraßensperrungen für Alternativstraßen
        i = 0 : j = 0
        ' Because the comparison reused i, both ways are scanned again from the start; i and j now
        ' serve as write indexes into the per-row arrays.
        For k = 0 To PlanEx_Main.DiPla_DimWeg

            ' Jumping out at the marker keeps k at its index, so the second way again starts at k
            ' + 1.
            If PlanEx_Main.DiPla_Weg_X(d, 0, k) = 128 Then GoTo PruefeAuchZweitzug
            'Ausschließen den nicht-signalgesicherten weg
            If PlanEx_Main.DiPla_Weg_K(d, 0, k) <> 999 Then
                KzWeiStraKonfliktErstweg = True
                PlanEx_Main.DiPla_WeiStraKonflikteWeg1(d, i) = PlanEx_Main.DiPla_Weg_K(d, 0, k) : i += 1
            End If
        Next k
        'prüfen ob weichenstraßenwege vorliegen
PruefeAuchZweitzug:

        For l = k + 1 To PlanEx_Main.DiPla_DimWeg
            If PlanEx_Main.DiPla_Weg_X(d, 0, l) = 255 Then GoTo ende

            'Ausschließen den nicht-signalgesicherten weg
            If PlanEx_Main.DiPla_Weg_K(d, 0, l) <> 999 Then
                KzWeiStraKonfliktZweitweg = True
                PlanEx_Main.DiPla_WeiStraKonflikteWeg2(d, j) = PlanEx_Main.DiPla_Weg_K(d, 0, l) : j += 1
            End If
        Next l
' KzWeiStraKonflikt is cleared at the start and not set on this path, so
' DiPla_KzWeiStraKonfAlle(d, 0) is stored as False; the first-way and second-way flags are True
' only if their way had at least one code.
ende:
        'Kennzeichnen, ob ein Weichenstraßenkonflikt vorliegt
        PlanEx_Main.DiPla_KzWeiStraKonfAlle(d, 0) = KzWeiStraKonflikt : PlanEx_Main.DiPla_KzWeiStraKonfErstweg(d) = KzWeiStraKonfliktErstweg : PlanEx_Main.DiPla_KzWeiStraKonfZweitweg(d) = KzWeiStraKonfliktZweitweg

    End Sub

    ''' <summary>
    ''' Marks the target tracks of all priority rows in a 26-entry table, then gives priority to
    ''' every non-priority row whose start track is marked, with a notice each time. The table is
    ''' complete before any row is raised, so a row raised here adds none of its own targets in the
    ''' same call. Example: if priority row 0 targets track 7 and row 2 starts on track 7, row 2 is
    ''' raised and the notice names row 3, because rows are shown counting from 1.
    ''' </summary>
    Private Sub P29_PrioKonfliktFeststellen()

        Dim i As Byte
        Dim j As Byte
        Dim k As Byte

        Dim MusternachKonf(25) As Boolean

        'prüfen gewünschter prioritätsfahrten, ob dieser fahrtenplan konflikte aufweist
        '(Ziele einlesen)
        For i = 0 To 25
            MusternachKonf(i) = False
        Next i

        For i = 0 To PlanEx_Main.DiPla_Index - 1
            If PlanEx_Main.DiPla_Prioritaet(i) = True Then
                For j = 0 To 7
                    If PlanEx_Main.DiPla_ZielGleise(i, j) = 255 Then Exit For
                    k = PlanEx_Main.DiPla_ZielGleise(i, j)
                    MusternachKonf(k) = True
                Next j
            End If
        Next i

        'Prüfen, ob der startweg von einen bedingungslosen zug mit konflikt an den bedingungslosen zug ausgeschlossen werden kann
        For i = 0 To PlanEx_Main.DiPla_Index - 1
            If PlanEx_Main.DiPla_Prioritaet(i) = False Then
                'prüfen ob der bedingungslose zug konflikte mit dem Ziel des bedingungslosen zuges hat
                If MusternachKonf(PlanEx_Main.DiPla_StartGleis(i)) = True Then
                    'bedingungslosen zug austatten
                    PlanEx_Main.DiPla_Prioritaet(i) = True
                    MessageBox.Show("Die Dienstplan-Zeile [" & (i + 1).ToString & "] wurde von PlanEx mit Priorität ausgestattet, weil sie anderenfalls eine dauerhafte Verriegelung zu einem Zug mit Priorität auslösen könnte!", "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If
        Next i

    End Sub

    ''' <summary>
    ''' The header routines write into row y + 1 and leave row y untouched; the other stamping
    ''' routines start at row y.
    ''' </summary>
    Private Sub P3001_Kopf_LinksOben(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y + 1) = 2
        PlanEx_Main.SteuStr_Ausrichtung(x, y + 1) = 0
    End Sub

    ''' <summary>
    ''' Code 7 goes at x with orientation 0 and at x + 1 with orientation 1, which P40 draws
    ''' mirrored.
    ''' </summary>
    Private Sub P3002_Kopf_Standard(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y + 1) = 7
        PlanEx_Main.SteuStr_Ausrichtung(x, y + 1) = 0

        PlanEx_Main.SteuStr_Symbol(x + 1, y + 1) = 7
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y + 1) = 1
    End Sub

    ''' <summary>
    ''' Adds a third column to the standard header pair: code 0 at x + 2.
    ''' </summary>
    Private Sub P3003_Kopf_AlternatStart(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y + 1) = 7
        PlanEx_Main.SteuStr_Ausrichtung(x, y + 1) = 0

        PlanEx_Main.SteuStr_Symbol(x + 1, y + 1) = 7
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y + 1) = 1

        PlanEx_Main.SteuStr_Symbol(x + 2, y + 1) = 0
        PlanEx_Main.SteuStr_Ausrichtung(x + 2, y + 1) = 0

    End Sub


    Private Sub P3004_Kopf_AlternatFolge(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y + 1) = 0
        PlanEx_Main.SteuStr_Ausrichtung(x, y + 1) = 0

        PlanEx_Main.SteuStr_Symbol(x + 1, y + 1) = 7
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y + 1) = 1

        PlanEx_Main.SteuStr_Symbol(x + 2, y + 1) = 0
        PlanEx_Main.SteuStr_Ausrichtung(x + 2, y + 1) = 0
    End Sub

    Private Sub P3005_Kopf_AlternatEnde(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x + 1, y + 1) = 7
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y + 1) = 1

        PlanEx_Main.SteuStr_Symbol(x, y + 1) = 0
        PlanEx_Main.SteuStr_Ausrichtung(x, y + 1) = 0
    End Sub

    Private Sub P3006_Kopf_RechtsOben(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y + 1) = 3
        PlanEx_Main.SteuStr_Ausrichtung(x, y + 1) = 1
    End Sub

    ''' <summary>
    ''' Code 9 at x, code 6 at x + 1, and code 7 with orientation 1, drawn mirrored, at x + 2.
    ''' </summary>
    Private Sub P3101_Erste_AlternatStart(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y) = 9
        PlanEx_Main.SteuStr_Ausrichtung(x, y) = 0

        PlanEx_Main.SteuStr_Symbol(x + 1, y) = 6
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y) = 0

        PlanEx_Main.SteuStr_Symbol(x + 2, y) = 7
        PlanEx_Main.SteuStr_Ausrichtung(x + 2, y) = 1
    End Sub

    Private Sub P3102_Erste_AlternatFolge(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y) = 7
        PlanEx_Main.SteuStr_Ausrichtung(x, y) = 0

        PlanEx_Main.SteuStr_Symbol(x + 1, y) = 6
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y) = 0

        PlanEx_Main.SteuStr_Symbol(x + 2, y) = 7
        PlanEx_Main.SteuStr_Ausrichtung(x + 2, y) = 1
    End Sub

    Private Sub P3103_Erste_AlternatEnde(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y) = 7
        PlanEx_Main.SteuStr_Ausrichtung(x, y) = 0

        PlanEx_Main.SteuStr_Symbol(x + 1, y) = 9
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y) = 1
    End Sub

    Private Sub P3104_Einzige_AlternatStart(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y) = 9
        PlanEx_Main.SteuStr_Ausrichtung(x, y) = 0

        PlanEx_Main.SteuStr_Symbol(x + 1, y) = 6
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y) = 0

        PlanEx_Main.SteuStr_Symbol(x + 2, y) = 0
        PlanEx_Main.SteuStr_Ausrichtung(x + 2, y) = 0
    End Sub

    Private Sub P3105_Einzige_AlternatFolge(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y) = 7
        PlanEx_Main.SteuStr_Ausrichtung(x, y) = 0

        PlanEx_Main.SteuStr_Symbol(x + 1, y) = 6
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y) = 0

        PlanEx_Main.SteuStr_Symbol(x + 2, y) = 0
        PlanEx_Main.SteuStr_Ausrichtung(x + 2, y) = 0
    End Sub

    Private Sub P3106_Einzige_AlternatEnde(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y) = 7
        PlanEx_Main.SteuStr_Ausrichtung(x, y) = 0

        PlanEx_Main.SteuStr_Symbol(x + 1, y) = 9
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y) = 1
    End Sub

    ''' <summary>
    ''' Code 3 carries orientation 1, yet P40 draws it unmirrored, because only codes above 6 are
    ''' flipped.
    ''' </summary>
    Private Sub P3107_Keine_AlternatEnde(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y) = 3
        PlanEx_Main.SteuStr_Ausrichtung(x, y) = 1

        PlanEx_Main.SteuStr_Symbol(x + 1, y) = 1
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y) = 0
    End Sub


    Private Sub P3201_Bedingung_Standard(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y) = 9
        PlanEx_Main.SteuStr_Ausrichtung(x, y) = 0

        PlanEx_Main.SteuStr_Symbol(x + 1, y) = 9
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y) = 1
    End Sub

    Private Sub P3202_Bedingung_BeiAlternatZiel(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y) = 9
        PlanEx_Main.SteuStr_Ausrichtung(x, y) = 0

        PlanEx_Main.SteuStr_Symbol(x + 1, y) = 6
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y) = 0

        PlanEx_Main.SteuStr_Symbol(x + 2, y) = 9
        PlanEx_Main.SteuStr_Ausrichtung(x + 2, y) = 1
    End Sub

    ''' <summary>
    ''' Same as P3202 except that the third column gets code 5, which is drawn unmirrored despite
    ''' orientation 1.
    ''' </summary>
    Private Sub P3203_LetzteBedingung_BeiAlternatZiel(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y) = 9
        PlanEx_Main.SteuStr_Ausrichtung(x, y) = 0

        PlanEx_Main.SteuStr_Symbol(x + 1, y) = 6
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y) = 0

        PlanEx_Main.SteuStr_Symbol(x + 2, y) = 5
        PlanEx_Main.SteuStr_Ausrichtung(x + 2, y) = 1
    End Sub

    ''' <summary>
    ''' Only column x + 1 is written; column x keeps whatever it held.
    ''' </summary>
    Private Sub P3204_Zwischenschritt_BeiAlternat(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x + 1, y) = 1
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y) = 0
    End Sub

    ''' <summary>
    ''' Stamps a two-column, three-row block starting at (x, y) and records its two top cells:
    ''' Kontakt at (x, y) and Signal at (x + 1, y). With KzZweitweg = "Z" they go into the Weg2
    ''' arrays indexed by d alone; any other character stores them per target under (d, z).
    ''' </summary>
    Private Sub P3301_FreiSchalten(ByRef x As Byte, ByRef y As Byte, ByRef d As Byte, ByRef z As Byte, ByRef KzZweitweg As Char)

        PlanEx_Main.SteuStr_Symbol(x, y) = 1
        PlanEx_Main.SteuStr_Ausrichtung(x, y) = 1

        PlanEx_Main.SteuStr_Symbol(x + 1, y) = 1
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y) = 0

        PlanEx_Main.SteuStr_Symbol(x, y + 1) = 10
        PlanEx_Main.SteuStr_Ausrichtung(x, y + 1) = 0

        PlanEx_Main.SteuStr_Symbol(x + 1, y + 1) = 10
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y + 1) = 1

        PlanEx_Main.SteuStr_Symbol(x, y + 2) = 4
        PlanEx_Main.SteuStr_Ausrichtung(x, y + 2) = 0

        PlanEx_Main.SteuStr_Symbol(x + 1, y + 2) = 5
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y + 2) = 1

        'Zuordnung in einer List Eigenhaft der Symbole
        If KzZweitweg = "Z" Then
            PlanEx_Main.Log_SKM_StrNrKontaktWeg2_X(d) = x
            PlanEx_Main.Log_SKM_StrNrKontaktWeg2_Y(d) = y
            PlanEx_Main.Log_SKM_StrNrSignalWeg2_X(d) = x + 1
            PlanEx_Main.Log_SKM_StrNrSignalWeg2_Y(d) = y
        Else
            PlanEx_Main.Log_SKM_StrNrKontakt_X(d, z) = x
            PlanEx_Main.Log_SKM_StrNrKontakt_Y(d, z) = y
            PlanEx_Main.Log_SKM_StrNrSignal_X(d, z) = x + 1
            PlanEx_Main.Log_SKM_StrNrSignal_Y(d, z) = y
        End If

    End Sub

    Private Sub P3401_PrioAufhebungAnfang(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y) = 9
        PlanEx_Main.SteuStr_Ausrichtung(x, y) = 0

        PlanEx_Main.SteuStr_Symbol(x + 1, y) = 3
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y) = 1
    End Sub

    ''' <summary>
    ''' Same as P3401 except that x + 1 gets code 10, which orientation 1 does mirror.
    ''' </summary>
    Private Sub P3402_PrioAufhebungMitte(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y) = 9
        PlanEx_Main.SteuStr_Ausrichtung(x, y) = 0

        PlanEx_Main.SteuStr_Symbol(x + 1, y) = 10
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y) = 1
    End Sub

    ''' <summary>
    ''' Fills a 2 × 3 block: code 1 in the top two rows, then code 10 and code 5 in row y + 2.
    ''' </summary>
    Private Sub P3403_PrioAufhebungEnde(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y) = 1
        PlanEx_Main.SteuStr_Ausrichtung(x, y) = 1

        PlanEx_Main.SteuStr_Symbol(x + 1, y) = 1
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y) = 1

        PlanEx_Main.SteuStr_Symbol(x, y + 1) = 1
        PlanEx_Main.SteuStr_Ausrichtung(x, y + 1) = 1

        PlanEx_Main.SteuStr_Symbol(x + 1, y + 1) = 1
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y + 1) = 1

        PlanEx_Main.SteuStr_Symbol(x, y + 2) = 10
        PlanEx_Main.SteuStr_Ausrichtung(x, y + 2) = 0

        PlanEx_Main.SteuStr_Symbol(x + 1, y + 2) = 5
        PlanEx_Main.SteuStr_Ausrichtung(x + 1, y + 2) = 0
    End Sub

    Private Sub P3404_VerlZumEnde(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y) = 1
        PlanEx_Main.SteuStr_Ausrichtung(x, y) = 1
    End Sub

    Private Sub P3405_EckeRechtsUnten(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y) = 5
        PlanEx_Main.SteuStr_Ausrichtung(x, y) = 0
    End Sub

    Private Sub P3406_EckeLinksUnten(ByRef x As Byte, ByRef y As Byte)
        PlanEx_Main.SteuStr_Symbol(x, y) = 4
        PlanEx_Main.SteuStr_Ausrichtung(x, y) = 1
    End Sub

    ''' <summary>
    ''' Draws every filled SteuStr cell into PictureBox2's image, then calls P41 and repaints. Each
    ''' symbol is first drawn into the scratch bitmap GlSym_Temp(0), so the flip changes that copy
    ''' and not the GlSym_Steu source image.
    ''' </summary>
    Private Sub P40_AnzeigeSteuStr()
        'Ausgabegraphic festlegen
        Dim Grafik As System.Drawing.Graphics
        Grafik = System.Drawing.Graphics.FromImage(PictureBox2.Image)

        'Symbol-Koordinaten und Platzhalter
        Dim A As Int16, B As Int16, i As Byte

        Dim GrafikTemp As System.Drawing.Graphics

        'Symbolgrafik nutzen
        GrafikTemp = System.Drawing.Graphics.FromImage(PlanEx_Main.GlSym_Temp(0))

        Dim x As Byte, y As Byte

        'Inhalt der Liste auslesen und ausgeben
        For x = 1 To 254
            ' Columns 1..254 and rows 1..100 are scanned, so cells in row or column 0 are never
            ' drawn; ending at 254 keeps the Byte counter's last increment within range.
            For y = 1 To 100
                ' 255 marks an empty cell.
                If PlanEx_Main.SteuStr_Symbol(x, y) <> 255 Then
                    i = PlanEx_Main.SteuStr_Symbol(x, y)
                    'Symbol zeichen  (Alternative Ausgabe: Gemspeicherte Ausgabegrafik)
                    GrafikTemp.DrawImage(PlanEx_Main.GlSym_Steu(i), 0, 0)

                    ' Only codes above 6 with orientation 1 are mirrored; codes 0..6 are drawn as
                    ' stored.
                    If PlanEx_Main.SteuStr_Symbol(x, y) > 6 And PlanEx_Main.SteuStr_Ausrichtung(x, y) = 1 Then
                        PlanEx_Main.GlSym_Temp(0).RotateFlip(RotateFlipType.RotateNoneFlipX)
                    End If

                    'Symbol einfügen
                    A = x * 12 : B = y * 12
                    ' Cells are 12 pixels square, so cell (3, 5) lands at pixel (36, 60); the
                    ' largest offset, 254 × 12 = 3048, fits in Int16.
                    Grafik.DrawImage(PlanEx_Main.GlSym_Temp(0), A, B)
                End If
            Next
        Next

        'Feld markieren
        P41_KennzeichnungSteuStr()

        'Ausgabe auf Bildschirm
        PictureBox2.Refresh()
    End Sub

End Class
