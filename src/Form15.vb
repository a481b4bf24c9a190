' Shows a read-only table of the switches (W) and contact addresses (K) a control circuit uses,
' and what each one does in its straight (Fahrt) and diverging (Abzweig) position. On load the
' form positions itself relative to a 1024x768 base size. AnzSKDetails then selects the master
' (M), set (S) or release (R) circuit: the form fills the five text boxes with the circuit's type
' and coordinate bounds and calls the matching Anzeige routine. Each routine first calls P11 to
' reset the ListView columns, then appends rows through P12 with a running row number z that
' starts at 1. Apart from the table, the only values the form writes are DiffBreite and DiffHöhe.
Imports BRIMELIA.PlanEx_Main

Public Class Form15
    Dim P As New PlanEx_Main

    Private Sub Form15_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The offsets are how far the picture size exceeds a 1024x768 base. Half of each offset
        ' shifts the form along with the larger picture.
        DiffBreite = BildBreite - 1024
        DiffHöhe = BildHöhe - 768
        ' With a 1280x1024 picture both offsets are 256, giving location (478, 168). With exactly
        ' 1024x768 the Else branch gives (200, 40). A smaller picture gives negative offsets and
        ' moves the form left and up.
        If DiffBreite > 0 Then
            Me.Location = New Point(CInt(350 + DiffBreite / 2), CInt(40 + DiffHöhe / 2)) ' Festlegen der Bildposition
        Else
            Me.Location = New Point(CInt(200 + DiffBreite / 2), CInt(40 + DiffHöhe / 2)) ' Festlegen der Bildposition
        End If

        ' A value other than M, S or R matches no case, so the text boxes and the table keep their
        ' designer state.
        Select Case AnzSKDetails
            ' In every case TextBox5 and TextBox4 receive the low X and Y bounds, and TextBox3 and
            ' TextBox2 the high ones.
            Case "M"c ' SK-Master
                Me.TextBox1.Text = "SKM"
                Me.TextBox5.Text = SteuStr_MainX_Low.ToString
                Me.TextBox4.Text = SteuStr_MainY_Low.ToString
                Me.TextBox3.Text = SteuStr_MainX_High.ToString
                Me.TextBox2.Text = SteuStr_MainY_High.ToString
                Call P03_AnzeigeSKM()
            Case "S"c ' SK-Setzen
                Me.TextBox1.Text = "SKS"
                Me.TextBox5.Text = SteuStr_SetzeX_Low.ToString
                Me.TextBox4.Text = SteuStr_SetzeY_Low.ToString
                Me.TextBox3.Text = SteuStr_SetzeX_High.ToString
                Me.TextBox2.Text = SteuStr_SetzeY_High.ToString
                Call P01_AnzeigeSKS()
            Case "R"c ' SK-Loesen
                Me.TextBox1.Text = "SKR"
                Me.TextBox5.Text = SteuStr_LoeseX_Low.ToString
                Me.TextBox4.Text = SteuStr_LoeseY_Low.ToString
                Me.TextBox3.Text = SteuStr_LoeseX_High.ToString
                Me.TextBox2.Text = SteuStr_LoeseY_High.ToString
                Call P02_AnzeigeSKR()
        End Select

        ' Forces an immediate repaint so the filled boxes and table appear at once.
        Me.Refresh()

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Lists the set circuit in a fixed order: W rows for start/stop, priority, each reserved
    ''' target and each target conflict, then K rows for the contact addresses of priority, targets
    ''' and conflicts. Kk1 numbers only the K rows, starting at 1, so a contact address number
    ''' counts the K rows before it and is not tied to the target letter.
    ''' </summary>
    Private Sub P01_AnzeigeSKS()
        Dim SpObjekt, SpKoordi, SpFahrt, SpAbzweig As String
        Dim Kk As Byte
        Dim Kk1 As Byte
        ' z is the row number written into the hidden first column; it grows by one after every
        ' inserted row.
        Dim z As Byte = 1
        Call P11_AnzeigenVorbereiten()

        ' SK-Setzen starten/stoppen
        SpObjekt = "W Start/Stop Steuerkreis"
        SpKoordi = Log_SKS_WchNrStart_X.ToString + "," + Log_SKS_WchNrStart_Y.ToString
        SpFahrt = "SKS öffnen"
        SpAbzweig = "SKS schließen"
        Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
        z += 1

        ' Prioritätsregelung
        SpObjekt = "W Prioritäts-Regelung"
        ' A priority X of 0 marks the priority switch as unused. The row is still added, showing
        ' "nicht belegt" with empty action columns.
        If Log_SKS_WchNrPrio_X = 0 Then
            SpKoordi = "nicht belegt"
            SpFahrt = ""
            SpAbzweig = ""
        Else
            SpKoordi = Log_SKS_WchNrPrio_X.ToString + "," + Log_SKS_WchNrPrio_Y.ToString
            SpFahrt = "keine Aktion"
            SpAbzweig = "nur Prio-Züge berücks."
        End If
        Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
        z += 1

        ' Ziele prüfen + reservieren
        Kk = 0
        ' Scans slots 0 through 25 (26 passes, since the test follows the increment). Chr(Kk + 65)
        ' turns the slot index into a letter, so slot 0 is A and slot 25 is Z. An X of 255 marks
        ' an empty slot, which produces no row.
        Do
            If Log_SKS_WchNrZiel_X(Kk) <> 255 Then
                SpObjekt = "W Reservierung Ziel " + Chr(Kk + 65)
                SpKoordi = Log_SKS_WchNrZiel_X(Kk).ToString + "," + Log_SKS_WchNrZiel_Y(Kk).ToString
                SpFahrt = "keine Aktion"
                SpAbzweig = "Ziel reservieren"
                Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
                z += 1
            End If
            Kk += 1
        Loop While Kk <= 25

        ' ZielKonflikte prüfen + reservieren
        For Kk = 1 To AnzZielKonflikte
            SpObjekt = "W Reservierung ZielKonflikt " + Kk.ToString
            SpKoordi = Log_SKS_WchNrZielKonflikt_X(Kk).ToString + "," + Log_SKS_WchNrZielKonflikt_Y(Kk).ToString
            SpFahrt = "keine Aktion"
            SpAbzweig = "ZielKonflikt reservieren"
            Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
            z += 1
        Next Kk

        ' Prioritätsanmeldung
        If Log_SKS_WchNrPrio_X <> 0 Then
            Kk1 += 1
            SpObjekt = "K Prio.Kont.Adr. Nr. " + Kk1.ToString
            SpKoordi = Log_SKS_StrNrKontPrio_X.ToString + "," + Log_SKS_StrNrKontPrio_Y.ToString
            SpFahrt = "---"
            SpAbzweig = "---"
            Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
            z += 1
        End If

        ' Zielanmeldung
        Kk = 0
        ' Repeats the target scan with the same 255 test, so each reserved target has one W row
        ' above and one K row here, in the same letter order. For example, with a priority switch
        ' and targets A and C, the targets get contact numbers 2 and 3.
        Do
            If Log_SKS_WchNrZiel_X(Kk) <> 255 Then
                Kk1 += 1
                SpObjekt = "K Ziel " + Chr(Kk + 65) + ", Kont.Adr. Nr. " + Kk1.ToString
                SpKoordi = Log_SKS_StrNrKontZiel_X(Kk).ToString + "," + Log_SKS_StrNrKontZiel_Y(Kk).ToString
                SpFahrt = "---"
                SpAbzweig = "---"
                Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
                z += 1
            End If
            Kk += 1
        Loop While Kk <= 25

        ' ZielKonfliktanmeldung
        For Kk = 1 To AnzZielKonflikte
            Kk1 += 1
            SpObjekt = "K ZiKonfl." + Kk.ToString + ", Kont.Adr. Nr. " + Kk1.ToString
            SpKoordi = Log_SKS_StrNrKontZielKonflikt_X(Kk).ToString + "," + Log_SKS_StrNrKontZielKonflikt_Y(Kk).ToString
            SpFahrt = "---"
            SpAbzweig = "---"
            Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
            z += 1
        Next Kk

    End Sub
    ''' <summary>
    ''' Builds the release circuit's table in the same shape as P01. In the W section, however,
    ''' priority, targets and conflicts each get a prepare row (action in the Abzweig column) and a
    ''' release row (action in the Fahrt column). The K section numbers contact addresses exactly as
    ''' P01 does.
    ''' </summary>
    Private Sub P02_AnzeigeSKR()
        Dim SpObjekt, SpKoordi, SpFahrt, SpAbzweig As String
        Dim Kk As Byte
        Dim Kk1 As Byte
        Dim z As Byte = 1
        Call P11_AnzeigenVorbereiten()

        ' SK-Loeser starten/stoppen
        SpObjekt = "W Start/Stop Steuerkreis"
        ' The release circuit's start/stop switch is shown at fixed coordinates 0,0 rather than at
        ' stored ones.
        SpKoordi = "0,0"
        SpFahrt = "SKR öffnen"
        SpAbzweig = "SKR schließen"
        Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
        z += 1

        ' Prioritätsregelung
        SpObjekt = "W Prioritäts-Regelung"
        If Log_SKR_WchNrPrio_X = 0 Then
            SpKoordi = "nicht belegt"
            SpFahrt = ""
            SpAbzweig = ""
        Else
            ' With a priority switch this branch yields two rows. The prepare row is inserted
            ' here, and the release row at 0,0 is inserted by the shared call after End If.
            ' Without a priority switch, only the "nicht belegt" row is inserted there.
            SpObjekt = "W Vorbereitung Prio-Aufhebung"
            SpKoordi = Log_SKR_WchNrPrio_X.ToString + "," + Log_SKR_WchNrPrio_Y.ToString
            SpFahrt = "keine Aktion"
            SpAbzweig = "Prio-Aufhebung vorbereiten"
            Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
            z += 1
            SpObjekt = "W Aufhebung der Prio-Regelung"
            SpKoordi = "0,0"
            SpFahrt = "Prio-Regelung aufheben"
            SpAbzweig = "keine Aktion"
        End If
        Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
        z += 1

        ' Ziele freigeben
        Kk = 0
        Do
            If Log_SKR_WchNrZiel_X(Kk) <> 255 Then
                SpObjekt = "W Vorbereitung Zielfreigabe" + Chr(Kk + 65)
                SpKoordi = Log_SKR_WchNrZiel_X(Kk).ToString + "," + Log_SKR_WchNrZiel_Y(Kk).ToString
                SpFahrt = "keine Aktion"
                SpAbzweig = "Zielfreigabe vorbereiten"
                Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
                z += 1
            End If
            Kk += 1
        Loop While Kk <= 25
        ' This second pass over slots 0 to 25 reads the separate WaitZiel coordinate arrays. Each
        ' pass tests its own X for 255, so a slot can appear in one pass and not in the other.
        Kk = 0
        Do
            If Log_SKR_WchNrWaitZiel_X(Kk) <> 255 Then
                SpObjekt = "W Ziel-Freigabe " + Chr(Kk + 65)
                SpKoordi = Log_SKR_WchNrWaitZiel_X(Kk).ToString + "," + Log_SKR_WchNrWaitZiel_Y(Kk).ToString
                SpFahrt = "Ziel freigeben"
                SpAbzweig = "keine Aktion"
                Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
                z += 1
            End If
            Kk += 1
        Loop While Kk <= 25

        ' ZielKonflikte freigeben
        For Kk = 1 To AnzZielKonflikte
            SpObjekt = "W Vorber.ZielKonfl-Freigabe Nr. " + Kk.ToString
            SpKoordi = Log_SKR_WchNrZielKonflikt_X(Kk).ToString + "," + Log_SKR_WchNrZielKonflikt_Y(Kk).ToString
            SpFahrt = "keine Aktion"
            SpAbzweig = "ZielKonflikt-Freigabe vorbereiten"
            Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
            z += 1
        Next Kk
        ' Conflict release rows read the WaitZielKonflikt coordinates over the same
        ' 1..AnzZielKonflikte range as the prepare rows, so both lists have equal length.
        For Kk = 1 To AnzZielKonflikte
            SpObjekt = "W WeichenStrasse-Freigabe " + Kk.ToString
            SpKoordi = Log_SKR_WchNrWaitZielKonflikt_X(Kk).ToString + "," + Log_SKR_WchNrWaitZielKonflikt_Y(Kk).ToString
            SpFahrt = "ZielKonflikt freigeben"
            SpAbzweig = "keine Aktion"
            Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
            z += 1
        Next Kk

        ' Prioritätsanmeldungen
        If Log_SKR_WchNrPrio_X <> 0 Then
            Kk1 += 1
            SpObjekt = "K Prio.Kont.Adr. Nr. " + Kk1.ToString
            SpKoordi = Log_SKR_StrNrKontPrio_X.ToString + "," + Log_SKR_StrNrKontPrio_Y.ToString
            SpFahrt = "---"
            SpAbzweig = "---"
            Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
            z += 1
        End If
        ' Zielanmeldungen
        Kk = 0
        Do
            If Log_SKR_WchNrZiel_X(Kk) <> 255 Then
                Kk1 += 1
                SpObjekt = "K Ziel " + Chr(Kk + 65) + ", Kont.Adr. Nr. " + Kk1.ToString
                SpKoordi = Log_SKR_StrNrKontZiel_X(Kk).ToString + "," + Log_SKR_StrNrKontZiel_Y(Kk).ToString
                SpFahrt = "---"
                SpAbzweig = "---"
                Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
                z += 1
            End If
            Kk += 1
        Loop While Kk <= 25

        ' ZielKonfliktanmeldungen
        For Kk = 1 To AnzZielKonflikte
            Kk1 += 1
            SpObjekt = "K ZiKonfl." + Kk.ToString + ", Kont.Adr. Nr. " + Kk1.ToString
            SpKoordi = Log_SKR_StrNrKontZielKonflikt_X(Kk).ToString + "," + Log_SKR_StrNrKontZielKonflikt_Y(Kk).ToString
            SpFahrt = "---"
            SpAbzweig = "---"
            Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
            z += 1
        Next Kk

    End Sub
    ''' <summary>
    ''' Builds the master circuit's table from the service plan. It adds one registration row per
    ''' service entry, priority-exclusion rows, one status row per target of each entry, and
    ''' reservation rows for the conflicts of each target. Service entries run from 0 to DiPla_Index
    ''' - 1 and are shown 1-based. Here z is a Short, so row counts above 255 remain representable.
    ''' </summary>
    Private Sub P03_AnzeigeSKM()
        Dim SpObjekt, SpKoordi, SpFahrt, SpAbzweig As String
        Dim DiAnw As Integer
        Dim DiAnwZiel, DiAnwZielKonflikt As Byte
        Dim z As Short = 1
        Call P11_AnzeigenVorbereiten()

        ' Anmeldung
        For DiAnw = 0 To DiPla_Index - 1
            SpObjekt = "W Anmeldung Dienstanw.Nr. " + (DiAnw + 1).ToString
            SpKoordi = Log_SKM_WchNrAnmeld_X(DiAnw).ToString + "," + Log_SKM_WchNrAnmeld_Y(DiAnw).ToString
            SpFahrt = "keine Aktion"
            SpAbzweig = "Anmeldung aktivieren"
            Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
            z += 1
        Next DiAnw

        ' Prioritätsausschaltung
        If KzPrio = True Then
            For DiAnw = 0 To DiPla_Index - 1
                If DiPla_Prioritaet(DiAnw) = False Then
                    SpObjekt = "W Prio-Ausschl. Dienstanw.Nr. " + (DiAnw + 1).ToString
                    SpKoordi = Log_SKM_WchNrPrioUmg_X(DiAnw).ToString + "," + Log_SKM_WchNrPrioUmg_Y(DiAnw).ToString
                    SpFahrt = "kein Ausschluss"
                    SpAbzweig = "Ausschluß ist aktiviert"
                    Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
                    z += 1
                End If
            Next DiAnw
        End If

        ' Zieldaten lesen
        For DiAnw = 0 To DiPla_Index - 1
            ' Each entry has up to 8 target slots, and the first 255 ends that entry's list, so
            ' targets must be packed from slot 0 with no gaps.
            For DiAnwZiel = 0 To 7
                If DiPla_ZielGleise(DiAnw, DiAnwZiel) = 255 Then
                    Exit For
                End If
                ' The letter comes from the stored track value, not from the slot index: a stored
                ' 2 is shown as C.
                SpObjekt = "W Di.Anw.Nr. " + (DiAnw + 1).ToString + " Status Ziel " + Chr(DiPla_ZielGleise(DiAnw, DiAnwZiel) + 65).ToString
                ' VB evaluates comparisons before And, so this reads ZielGleisPlus And (DiAnwZiel
                ' = 1). With the plus flag set, the second target takes its coordinates from the
                ' follow-up target arrays instead of the per-slot ones.
                If DiPla_ZielGleisPlus(DiAnw) And DiAnwZiel = 1 Then ' Folgeziel entspr. Zähler vorhanden
                    SpKoordi = Log_SKM_WchNrFolgeZiel_X(DiAnw).ToString + "," + Log_SKM_WchNrFolgeZiel_Y(DiAnw).ToString
                Else
                    SpKoordi = Log_SKM_WchNrZiel_X(DiAnw, DiAnwZiel).ToString + "," + Log_SKM_WchNrZiel_Y(DiAnw, DiAnwZiel).ToString
                End If
                ' With the plus flag, every target reads frei on Fahrt. Without it, only slot 0
                ' does and later slots are inverted: targets A and B give A frei/besetzt and B
                ' besetzt/frei.
                If DiPla_ZielGleisPlus(DiAnw) = True Then
                    SpFahrt = "Status frei"
                    SpAbzweig = "Status besetzt"
                Else
                    If DiAnwZiel > 0 Then
                        SpFahrt = "Status besetzt"
                        SpAbzweig = "Status frei"
                    Else
                        SpFahrt = "Status frei"
                        SpAbzweig = "Status besetzt"
                    End If
                End If
                Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
                z += 1
            Next DiAnwZiel
        Next DiAnw

        ' für jedes Ziel: zugehörige Reservierungen
        For DiAnw = 0 To DiPla_Index - 1
            For DiAnwZiel = 0 To 7
                If DiPla_ZielGleise(DiAnw, DiAnwZiel) = 255 Then
                    Exit For
                End If
                ' Each target has up to 26 conflict slots, ended by the first 255 in
                ' DiPla_WeiStraKonflikte. A slot whose switch X is 255 is skipped, but the scan
                ' continues past it.
                For DiAnwZielKonflikt = 0 To 25
                    If DiPla_WeiStraKonflikte(DiAnw, DiAnwZiel, DiAnwZielKonflikt) = 255 Then
                        Exit For
                    End If
                    If Log_SKM_WchNrWeiStra_X(DiAnw, DiAnwZiel, DiAnwZielKonflikt) <> 255 Then
                        ' The target slot is shown 0-based with one digit and the general conflict
                        ' number padded to two digits. For example, service index 1, slot 1,
                        ' conflict 7 gives "W DA.Nr.2, Z 1, Allg.Knf.Nr.07".
                        SpObjekt = "W DA.Nr." + (DiAnw + 1).ToString + ", Z " + DiAnwZiel.ToString("0") + ", Allg.Knf.Nr." + DiPla_WeiStraKonflikte(DiAnw, DiAnwZiel, DiAnwZielKonflikt).ToString("00")
                        SpKoordi = Log_SKM_WchNrWeiStra_X(DiAnw, DiAnwZiel, DiAnwZielKonflikt).ToString + "," + Log_SKM_WchNrWeiStra_Y(DiAnw, DiAnwZiel, DiAnwZielKonflikt).ToString
                        SpFahrt = "Status frei"
                        SpAbzweig = "Status reserviert"
                        Call P12_ZeileEinfuegen(z, SpObjekt, SpKoordi, SpFahrt, SpAbzweig)
                        z += 1
                    End If
                Next DiAnwZielKonflikt
            Next DiAnwZiel
        Next DiAnw
    End Sub

    ' Den Inhalt der Listview1 löschen, die Spaltenüberschriften neu setzen
    Private Sub P11_AnzeigenVorbereiten()
        ' Clear removes both items and columns, so the columns must be re-added before P12 runs,
        ' because P12 addresses columns 1 to 4 by index.
        With ListView1
            .Clear()
            ' Column 0 has width 0, so each item's row number is stored but not visible. The four
            ' visible columns total 616 pixels.
            .Columns.Add("", 0, HorizontalAlignment.Center)
            .Columns.Add("Weiche(W) od. Kont.-Adr.(K) für", 196, HorizontalAlignment.Center)
            .Columns.Add("Koord.(x,y)", 72, HorizontalAlignment.Center)
            .Columns.Add("Wenn Fahrt", 174, HorizontalAlignment.Center)
            .Columns.Add("Wenn Abzweig", 174, HorizontalAlignment.Center)
        End With
    End Sub
    ''' <summary>
    ''' Appends one row: the item text is z converted to text and sits in the hidden column,
    ''' followed by object, coordinates and the two actions as subitems. The parameters are ByRef,
    ''' but none of them is assigned here, so callers' variables keep their values.
    ''' </summary>
    Private Sub P12_ZeileEinfuegen(ByRef z As Short, ByRef SpObjekt As String, ByRef SpKoordi As String, ByRef SpFahrt As String, ByRef SpAbzweig As String)
        With ListView1
            Dim x As ListViewItem = New ListViewItem(z) ' die Position in der Liste vorgeben

            ' Realigns the columns on every call, overriding the Center alignment P11 set for
            ' columns 1, 3 and 4; only the coordinates column stays centred.
            ListView1.Columns(1).TextAlign = HorizontalAlignment.Left
            ListView1.Columns(2).TextAlign = HorizontalAlignment.Center
            ListView1.Columns(3).TextAlign = HorizontalAlignment.Left
            ListView1.Columns(4).TextAlign = HorizontalAlignment.Left

            ' Subitems map to columns 1 through 4 by position, so this order must match the
            ' headers added in P11.
            x.SubItems.Add(SpObjekt)
            x.SubItems.Add(SpKoordi)
            x.SubItems.Add(SpFahrt)
            x.SubItems.Add(SpAbzweig)

            ListView1.Items.Add(x)
        End With
    End Sub

End Class
