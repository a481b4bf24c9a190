Partial Public Class Form12_Automatic
    Inherits System.Windows.Forms.Form

    ' Filter und Routen der Kontakte, wie sie geladen wurden (P40 kürzt sie bei jedem Lauf)
    Dim Tak_FilterGeladen() As String
    ''' <summary>
    ''' Button6 fills both copies after loading, and P07 copies them back for indices 0 to
    ''' Tak_Index, so a layout must be loaded before the first run.
    ''' </summary>
    Dim Tak_RouteGeladen() As String

    Private Sub Form12_Automatic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Verschiebung der Werte für verschiedene Bildspeichergrößen
        DiffBreite = CShort(BildBreite - 1024)
        DiffHöhe = CShort(BildHöhe - 768)
        Me.GroupBox4.Width = 885 + DiffBreite
        Me.GroupBox4.Height = 690 + DiffHöhe
        Me.ListView1.Width = 869 + DiffBreite
        Me.ListView1.Height = 664 + DiffHöhe

        ' Only the automation flag is set. KzWunschForm starts at 0, the value the Beenden menu
        ' also sets, and the navigation buttons replace it with 1 to 3 before closing.
        KzEditForm = False
        KzDienstForm = False
        KzExportForm = False
        KzAutoForm = True
        KzWunschForm = 0

        ' Farbe bzw. Symbol zeigen, ob eine Funktion frei ist
        Button4.ForeColor = Color.Gray
        Button5.ForeColor = Color.Gray
        Button5.BackColor = Color.LightGray
        Button7.Image = Sym_Ausricht_Deakt
        Button8.Image = Sym_Zug_Deakt
        KontakteErmittelnToolStripMenuItem.ForeColor = Color.Gray
        InfoZuDenAnmeldeKontaktenToolStripMenuItem.ForeColor = Color.Gray
        KzAusricht = False
        KzZuege = False
        KzFensterAnmKont = False
        ListView1.Clear()
        GroupBox4.Text = "Schaltplan der Anlage"
        TextBox1.Text = ""
        OpenFileDialog1.InitialDirectory = Pfad_PlanEx & "Anlagen"
        OpenFileDialog2.InitialDirectory = Pfad_EEP & "Anlagen"

        P08_TabellenAnlegen()

    End Sub

    ''' <summary>
    ''' Legt die Tabellen an, die die Routinen vergrößern, und die Namen der Parameter, die P40 bis
    ''' P44 und P61 je Element schreiben (Werte: Vorgaben, die Routinen setzen ihre Plätze selbst).
    ''' </summary>
    Private Sub P08_TabellenAnlegen()
        ' ReDim with a bound of 100 gives 101 slots per table, and P13 raises the bound by 10
        ' whenever the last slot is taken.
        Xml_Dim = 100
        ReDim Xml_NodeType(Xml_Dim), Xml_Name(Xml_Dim), Xml_Value(Xml_Dim), Xml_KzLeer(Xml_Dim)
        Plx_KontDim = 30
        ReDim Plx_Kontakte(Plx_KontDim)
        ReDim VersKon_Gleise(9), VersKon_SKM(9), VersKon_SKS(9), VersKon_SKR(9)
        ' Tag und Version wie P96 sie einsetzt; die 3. Stelle ist das Tausender-Trennzeichen von P21
        Plx_Kennung = "00.000"
        XMLCodeAuswahl = New System.Text.UTF8Encoding
        Ref_FehlerText = "Die Kontakt-Ziele der neuen EEP-Anlage passen nicht zu ihren Kontakten!"

        ' There are 29 names, indices 0 to 28, which is why the default table has upper bound 28.
        KonParmName = Split("Position,Gruppe,Vorwaerts,Rueckwaerts,Zugschluss,Rangieren,Zugende,Route,Anzahl,Zaehler,Verzoegerung,Sound,Kamera,Ton,Licht,Rauch,Kupplung,Tempo,Fahrstrasse,Funktion,Stellung,Einfahrt,Ausfahrt,ZugKennung,Farbe,Version,KontaktZiel,Lua,Gleisende", ",")
        KonParmValue = P09_Vorgaben(28, "0")
        ' Replacing the last three names with Umkehr leaves 27 names, indices 0 to 26. Slot 26 is
        ' Umkehr and is the only one defaulting to 1.
        UmkParmName = Split(Join(KonParmName, ",").Replace("KontaktZiel,Lua,Gleisende", "Umkehr"), ",")
        UmkParmValue = P09_Vorgaben(26, "0")
        UmkParmValue(26) = "1"
        ' In each pair the value array's bound is the name count minus one, for example seven
        ' names here and bound 6. A name added without raising the bound gets no default.
        MelParmName = Split("Position,Vorwaerts,Richtung,Rueckwaerts,Stellung,name,Key_Id", ",")
        MelParmValue = P09_Vorgaben(6, "0")
        SigParmName = Split("Stellung,Wirkungsdistanz", ",")
        SigParmValue = P09_Vorgaben(1, "0")
        ZvbParmName = Split("ZugID,Geschwindigkeit,Richtung,Gleissystem,Kupplung,Zugschluss,Licht,Rauch,Sound,Haltezeit,name,Route", ",")
        ZvbParmValue = P09_Vorgaben(11, "0")
        OrtParmName = Split("GleissystemID,GleisID,Position,Richtung", ",")
        OrtParmValue = Split("1,0,0,1", ",")
        RolParmName = Split("Typ,Laenge,Masse,Vmax,Kupplung_v,Kupplung_h,Richtung,Licht,Rauch,name,Position,Achsen,Bremse,Sound,Nummer,Farbe", ",")
        RolParmValue = P09_Vorgaben(15, "0")
        ZgmParmName = Split("Leistung,Bremse", ",")
        ZgmParmValue = P09_Vorgaben(1, "0")
        MotParmName = Split("Leistung,Drehzahl,Anfahrt,Sound", ",")
        MotParmValue = P09_Vorgaben(3, "0")
        GtrParmName = "Typ"
        GtrParmValue = "0"
        GngParmName = "Stufe"
        AchParmName = Split("Position,Radius", ",")
        AchParmValue = P09_Vorgaben(1, "0")
    End Sub

    ''' <summary>
    ''' Each call builds a new array of Obergrenze + 1 elements, so no two parameter tables share
    ''' storage.
    ''' </summary>
    Private Function P09_Vorgaben(ByVal Obergrenze As Short, ByVal Wert As String) As String()
        Dim Tab(Obergrenze) As String
        For i As Short = 0 To Obergrenze
            Tab(i) = Wert
        Next
        Return Tab
    End Function

    ''' <summary>
    ''' Setzt alles zurück, was ein Lauf verändert, damit ein weiterer Lauf dasselbe ergibt.
    ''' </summary>
    Private Sub P07_LaufGrundstellen()
        VersKon_Gleise_Ind = 0
        VersKon_SKM_Ind = 0
        VersKon_SKS_Ind = 0
        VersKon_SKR_Ind = 0
        EEP_KoZiel_High = 0
        EEP_KeyId_High = 0
        EEP_RoutenAnz = 0
        Plx_VersNr = Nothing
        Plx_Diff_X = 0
        Plx_Diff_Y = 0
        ' ReDim discards the previous contents, so track ids that P22 stored in an earlier run
        ' cannot carry over. Slots 0 to 5 follow the field's comment.
        ReDim EEP_AdrSchAuto(5)
        ' There are 26 rows, one per block letter A to Z, with column bound 10, and Koinf_Dim
        ' records that bound for each row.
        ReDim Koinf_Zug(25, 10), Koinf_SIR(25, 10), Koinf_Ind(25), Koinf_Dim(25)
        For i As Short = 0 To 25
            Koinf_Dim(i) = 10
        Next
        ' Zeroing every contact target lets P18 detect targets that this run did not assign.
        ' Filters and routes are restored from the copies made at load time.
        For i As Short = 0 To Tak_Index
            Tak_EEPKontaktZiel(i) = 0
            Tak_Filter(i) = Tak_FilterGeladen(i)
            Tak_Route(i) = Tak_RouteGeladen(i)
        Next
        HoechsteZugID = 0
        HoechsteSchAutoNr = 0
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' PlanEx-Anlage laden
        P90_AnlageEinlesen()
        ' Array Clone copies the element references. Because strings cannot change, later edits to
        ' Tak_Filter and Tak_Route leave these copies intact.
        Tak_FilterGeladen = CType(Tak_Filter.Clone(), String())
        Tak_RouteGeladen = CType(Tak_Route.Clone(), String())
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' EEP-Anlage auswählen
        Dim KzFehlerSchaltauto As Boolean
        If Button4.ForeColor = Color.Gray Then
            Beep()
            Exit Sub
        End If
        ' P91 reports an unreadable switch-car number through the ByRef flag. The message that
        ' follows only informs the user.
        P91_EEPAnlageAuswaehlen(KzFehlerSchaltauto)
        If KzFehlerSchaltauto Then
            MessageBox.Show("Die Nummer eines Schaltautos in der EEP-Anlage ist nicht lesbar! Neue Schaltautos werden ab der höchsten lesbaren Nummer gezählt.", "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    Private Sub OpenFileDialog2_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog2.FileOk
        ' P91 sucht die Pfadstufe "Anlagen\"; Mono liefert den Pfad mit "/"
        OpenFileDialog2.FileName = OpenFileDialog2.FileName.Replace("/"c, "\"c)
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Anlage in der EEP-Anlage ausrichten: das End-Gleis kommt an die neue Position
        Dim Endgleis As Short
        Dim PosX, PosY As Single
        If Not KzAusricht Then
            Beep()
            Exit Sub
        End If
        Try
            ' Letters map to 0 to 25, for example "C" gives 2. Cancel or an empty answer makes Asc
            ' throw, and the Catch leaves without changes. A value of 255 in StaZi_Gleis_X also
            ' ends the dialog with nothing changed.
            Endgleis = Asc(UCase(InputBox("End-Gleis (A - Z):", "Ausrichten", "A"))) - 65
            If StaZi_Gleis_X(Endgleis) = 255 Then Exit Sub
            ' CSng parses with the current culture, and text that is not a number throws into the
            ' Catch. The defaults show the current target position.
            PosX = CSng(InputBox("X-Position in EEP (m):", "Ausrichten", Plx_NeuePos_X.ToString))
            PosY = CSng(InputBox("Y-Position in EEP (m):", "Ausrichten", Plx_NeuePos_Y.ToString))
        Catch
            Exit Sub
        End Try
        ' The shared fields are written only after all three inputs have succeeded.
        ' KzAusrichtErfolgt makes P20 use the new position even where it is 0.
        Plx_Endgleis = Endgleis
        Plx_NeuePos_X = PosX
        Plx_NeuePos_Y = PosY
        KzAusrichtErfolgt = True
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Züge der EEP-Anlage anzeigen
        Dim Liste As String = ""
        If Not KzZuege Then
            Beep()
            Exit Sub
        End If
        ' ZugInd is the number of entries, so ZugTab is read from 0 to ZugInd - 1. With no trains
        ' the list is empty.
        For i As Short = 0 To ZugInd - 1
            Liste &= ZugTab(i) & vbCrLf
        Next
        MessageBox.Show("Züge der EEP-Anlage:" & vbCrLf & Liste, "Züge", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' EEP-Anlage automatisieren
        Dim KzFehler As Boolean
        Dim FehlZielAdr As Short
        Dim FehlerRoute As String = ""
        Dim DSN As String = GlAnl_EEPAnlage
        If Button5.ForeColor = Color.Gray Or Not KzZuege Then
            Beep()
            Exit Sub
        End If

        P07_LaufGrundstellen()
        P92_ZuegeErmitteln(KzFehler)
        ' Whatever P92 reported is cleared here, so only the checks from P12 onward can stop the
        ' run.
        KzFehler = False
        P10_ReferenzTabellenAufbauen(DSN)
        ' P12 copies the layout into TempFile\PlxTemp1.Xml and assigns the contact targets. P18
        ' must follow it, because P18 looks for entries that P16 left at 0.
        P12_KontaktZieleVergeben(DSN, KzFehler)
        If KzFehler Then Exit Sub
        P96_BlockVersionsKontrolle(KzFehler)
        If KzFehler Then Exit Sub
        P18_KontaktZielVollstaendigkeitPruefen(KzFehler, FehlZielAdr)
        If KzFehler Then
            MessageBox.Show("Für den Kontakt zur Ziel-Adresse " & FehlZielAdr & " gibt es in der EEP-Anlage kein Ziel-Gleis! Bitte die Blöcke vollständig in EEP einsetzen.", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' KzFehler is False here because P18 cleared it and found nothing. P23 needs that, since
        ' it only ever sets the flag.
        P23_RoutenPruefung(KzFehler, FehlerRoute)
        If KzFehler Then
            MessageBox.Show("Die Route """ & FehlerRoute & """ ist in der EEP-Anlage nicht angelegt!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        P30_NeueEEPAnlageAufbauen(DSN)
        If HoechsteZugID > 0 Then P60_SchaltAutosEinfuegen(DSN)
        ' P19 reads the file named like the EEP layout with _Neu before its last dot, and compares
        ' the element and reference counts for each target.
        P19_ReferenzenAbgleich(DSN, KzFehler)
        If KzFehler Then Exit Sub

        ' Any block letter with at least one sign-on entry enables the info menu. The flag stays
        ' True until the form is loaded again.
        For i As Short = 0 To 25
            If Koinf_Ind(i) > 0 Then KzFensterAnmKont = True
        Next
        If KzFensterAnmKont Then InfoZuDenAnmeldeKontaktenToolStripMenuItem.ForeColor = Color.Black
    End Sub

    Private Sub KontakteErmittelnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KontakteErmittelnToolStripMenuItem.Click
        If KontakteErmittelnToolStripMenuItem.ForeColor = Color.Gray Then
            Beep()
            Exit Sub
        End If
        Dim F19 As New Form19
        F19.ShowDialog()
    End Sub

    Private Sub InfoZuDenAnmeldeKontaktenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoZuDenAnmeldeKontaktenToolStripMenuItem.Click
        ' Anmelde-Kontakte (P80) je Block: S, I oder R und Zug bzw. Route
        Dim Liste As String = ""
        If Not KzFensterAnmKont Then
            Beep()
            Exit Sub
        End If
        For Ind As Short = 0 To 25
            ' Koinf_Ind holds the number of entries per block, so a block without entries adds no
            ' line. Chr(Ind + 65) turns 0 into A and 25 into Z.
            For Sp As Short = 0 To Koinf_Ind(Ind) - 1
                Liste &= Chr(Ind + 65) & "   " & Koinf_SIR(Ind, Sp) & "   " & Koinf_Zug(Ind, Sp) & vbCrLf
            Next
        Next
        MessageBox.Show(Liste, "Anmelde-Kontakte", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' zum Gleis-Plan-Editor
        KzWunschForm = 1
        Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' zum Dienst-Plan
        KzWunschForm = 2
        Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' zum Export
        KzWunschForm = 3
        Close()
    End Sub

    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        KzWunschForm = 0
        Close()
    End Sub

End Class
