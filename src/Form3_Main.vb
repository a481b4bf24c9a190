''' <summary>
''' Serves as the start form of the program. On load it checks the Windows decimal separator and the
''' screen size, reads the Gleisstile and Signale folders under Pfad_EEP, stores track style names
''' and IDs and the signal names in shared fields of PlanEx_Main, and picks the default signals.
''' Startup procedures are called on PlanEx_Main through the instance P or through the class name,
''' and their results stay in PlanEx_Main's shared fields for the other forms to read. Any failed
''' check closes the form, which ends Application.Run. After that, the picture boxes, labels and
''' menu items all call FormHandling, which opens the four work dialogs modally and chains from one
''' dialog to the next for as long as a dialog leaves a request in KzWunschForm.
''' </summary>
Public Class Form3_Main
    ''' <summary>
    ''' P is used only to call P90, P44, P91, P01, P42, P55 and P41 in Load; P65, P92 and all the
    ''' data fields are reached through the class name.
    ''' </summary>
    Dim P As New PlanEx_Main
    ''' <summary>
    ''' The four work dialogs are created once with this form and shown again on each request, so
    ''' the state in their own fields carries over from one opening to the next.
    ''' </summary>
    Dim Form_Edit As New Form1_EditMain
    Dim Form_DienstPlan As New Form8_DienstPlan
    Dim Form_Export As New Form10_Export
    Dim Form_Automatic As New Form12_Automatic

#Region " Vom Windows Form Designer generierter Code "

    ''' <summary>
    ''' Entry point: runs the default instance of this form as the main window, so any Me.Close in
    ''' Load ends the program.
    ''' </summary>
    Public Shared Sub Main()
        Application.Run(Form3_Main)
    End Sub

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem Aufruf InitializeComponent() hinzu

    End Sub

#End Region

    ''' <summary>
    ''' Runs the whole startup in a fixed order and returns at once after each Me.Close, so a later
    ''' step runs only when the earlier checks passed. The signal list is complete before the
    ''' default signal names are looked up in it, and P65 runs last, after the fixed block table is
    ''' filled.
    ''' </summary>
    Private Sub Form3_Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Kopfzeile des Anlagenarchivs fortschreiben
        Mid(PlanEx_Main.Anlage_Version, 28, 12) = "ME"
        ' As a statement, Mid overwrites characters in place and never changes the string's
        ' length. Each write stops at the shorter of the given length and the new text, so "ME"
        ' fills only positions 28 and 29, the date is cut to 10 characters from 31 and the time to
        ' 8 from 42. Anlage_Version must be at least 60 characters long, because a start position
        ' past its end raises an error.
        Mid(PlanEx_Main.Anlage_Version, 31, 10) = Date.Now.ToShortDateString
        Mid(PlanEx_Main.Anlage_Version, 42, 8) = Date.Now.ToLongTimeString
        ' Writes four two-character "00" fields at 51, 54, 57 and 60 and leaves the characters at
        ' 53, 56 and 59 as they were.
        Mid(PlanEx_Main.Anlage_Version, 51, 2) = "00"
        Mid(PlanEx_Main.Anlage_Version, 54, 2) = "00"
        Mid(PlanEx_Main.Anlage_Version, 57, 2) = "00"
        Mid(PlanEx_Main.Anlage_Version, 60, 2) = "00"
        'Abfragen, ob als Dezimal-Trenn-Zeichen in Windows "," oder "." eingestellt ist (PlanEx arbeitet nur mit "," !!!!)
        Dim Fehler As Boolean
        Dim I As Single
        ' Formats 1.5 with the current Windows culture, giving "1,5" under German settings or
        ' "1.5" under English ones. The loop takes the first "." or "," it finds as the separator.
        ' If neither appears, DezTrenn keeps its earlier value.
        Dim Wort As String = 1.5.ToString
        For I = 1 To Len(Wort)
            If Mid(Wort, I, 1) = "." Or Mid(Wort, I, 1) = "," Then
                PlanEx_Main.DezTrenn = Mid(Wort, I, 1)
                Exit For
            End If
        Next I
        ' Only "." stops startup; "," lets it go on.
        If PlanEx_Main.DezTrenn = "." Then
            MessageBox.Show("Für PlanEx muss (in dieser Version) das Dezimal-Trennzeichen in der Windows-Ländereinsteelung auf Komma (deutsch) statt auf Punkt (international) eingestellt sein!", "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Me.Close()
            Exit Sub
        End If
        'Registry-Einträge abfragen
        P.P90_RegistryEintraege(Fehler, Me)
        ' P90 reports failure through the ByRef flag Fehler, and the same variable is then passed
        ' on to P91.
        If Fehler = True Then
            Me.Close()
            Exit Sub
        End If
        'Parameter einlesen
        P.P44_ParameterLesen(Me)
        'Lesen der Handbuchreader-Installation
        P.P91_HandbuchReader(Fehler, Me)
        'Einlesen aller EEP-Feld-Symbole
        P.P01_Lesen_Symbole(Me)
        'Feld-Farben für die Grundfarben festlegen
        P.P42_GrundfarbenEinstellen()
        'Dienstplan löschen
        P.P55_DienstPlanLoeschen()
        'Bildschirmauflösungfestlegen
        P.P41_BildschirmAufloesung()
        ' BSAufl picks the working area. "0" keeps BildBreite and BildHöhe as they are after P41
        ' and rejects anything narrower than 1024 or lower than 700. "1", "2" and every other
        ' value force fixed sizes.
        Select Case PlanEx_Main.BSAufl
            Case "0"
                If PlanEx_Main.BildBreite < 1024 Or PlanEx_Main.BildHöhe < 700 Then
                    MessageBox.Show("Die Mindest-Bildschirmauflösung für diese Anwendung beträgt 1024 x 768! Leider kann das Programm bei einer niedrigeren Auflösung nicht ausgeführt werden!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Me.Close()
                End If
            Case "1"
                PlanEx_Main.BildBreite = 1024
                ' With "1", a screen taller than 768 gets the full 768 and any other screen gets
                ' 738.
                If PlanEx_Main.BildHöhe > 768 Then
                    PlanEx_Main.BildHöhe = 768
                Else
                    PlanEx_Main.BildHöhe = 738
                End If
            Case "2"
                PlanEx_Main.BildBreite = 1152
                PlanEx_Main.BildHöhe = 836
            Case Else
                PlanEx_Main.BildBreite = 1280
                PlanEx_Main.BildHöhe = 996
        End Select
        ' Each offset is half the surplus over the 1024 x 768 base layout and centres the group
        ' boxes. For "2", (1152 − 1024) / 2 = 64 and (836 − 768) / 2 = 34, so GroupBox1 moves from
        ' (32, 60) to (96, 94). For "1" on a low screen, the height offset is (738 − 768) / 2 =
        ' −15.
        PlanEx_Main.DiffBreite = (PlanEx_Main.BildBreite - 1024) / 2
        PlanEx_Main.DiffHöhe = (PlanEx_Main.BildHöhe - 768) / 2
        ' Places eight group boxes in two columns, at x 32 and x 368, and four rows 168 pixels
        ' apart, all shifted by the same two offsets.
        GroupBox1.Location = New Point(32 + PlanEx_Main.DiffBreite, 60 + PlanEx_Main.DiffHöhe)
        GroupBox2.Location = New Point(32 + PlanEx_Main.DiffBreite, 228 + PlanEx_Main.DiffHöhe)
        GroupBox3.Location = New Point(32 + PlanEx_Main.DiffBreite, 396 + PlanEx_Main.DiffHöhe)
        GroupBox4.Location = New Point(32 + PlanEx_Main.DiffBreite, 564 + PlanEx_Main.DiffHöhe)
        GroupBox5.Location = New Point(368 + PlanEx_Main.DiffBreite, 60 + PlanEx_Main.DiffHöhe)
        GroupBox6.Location = New Point(368 + PlanEx_Main.DiffBreite, 228 + PlanEx_Main.DiffHöhe)
        GroupBox7.Location = New Point(368 + PlanEx_Main.DiffBreite, 396 + PlanEx_Main.DiffHöhe)
        GroupBox8.Location = New Point(368 + PlanEx_Main.DiffBreite, 564 + PlanEx_Main.DiffHöhe)
        '========================================================================
        'Einlesen aller EEP-Gleissymbol-Bezeichnungen und zugehöriger Gleissymbol-IDs
        '========================================================================
        Dim Gleisstil_Id As String
        Dim Gleisstil_Name As String
        Gleisstil_Id = "      "
        ' Pfad_EEP is joined directly to the subfolder name, so it has to end with a path
        ' separator.
        Dim GLDir As New IO.DirectoryInfo(PlanEx_Main.Pfad_EEP & "Gleisstile\Gleise\")
        Dim F2 As IO.FileInfo()
        ' GetFiles throws if the folder is missing or unreadable, and startup then stops with a
        ' message.
        Try
            F2 = GLDir.GetFiles
        Catch ex As Exception
            MessageBox.Show("PlanEx findet in den EEP-Resourcen nicht den Ordner '...\Gleisstile\Gleise\' und hat somit keinen Zugriff auf die in EEP verfügbaren Gleisstile! Bitte die EEP-Installation überprüfen!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Me.Close()
            Exit Sub
        End Try
        'Anzahl aller Gleissymbole
        PlanEx_Main.GleisStileAnz = F2.Length - 1
        ' The arrays are first sized for every file in the folder and are shrunk to the number of
        ' .DEF files after the loop.
        ReDim PlanEx_Main.GleisStile(PlanEx_Main.GleisStileAnz)
        ReDim PlanEx_Main.GleisStileId(PlanEx_Main.GleisStileAnz)
        Dim ivar As Short
        Dim jvar As Short = 0
        Dim Text As String
        Dim Datei As IO.StreamReader
        Dim Datensatz As String
        For ivar = 0 To F2.Length - 1
            ' The extension is compared in upper case, so .def, .Def and .DEF all count. Other
            ' files are skipped and take no slot.
            Text = UCase(F2(ivar).Extension)
            If Text = ".DEF" Then
                Datei = IO.File.OpenText(PlanEx_Main.Pfad_EEP & "\Gleisstile\Gleise\" & F2(ivar).Name)
                Do While Datei.Peek > -1
                    ' The line break is added back so that GlIdFinden can drop the last two
                    ' characters of the record as the line end.
                    Datensatz = Datei.ReadLine & Environment.NewLine
                    If Mid(Datensatz, 1, 4) = "NAME" Then
                        ' The 60-blank buffer cannot be lengthened by the Mid writes in
                        ' GleisNamenFinden, so a name is capped at 60 characters and stored with
                        ' trailing blanks.
                        Gleisstil_Name = "                                                            "
                        Call GleisNamenFinden(Datensatz, Gleisstil_Name)
                        PlanEx_Main.GleisStile(jvar) = Gleisstil_Name
                    End If
                    If Mid(Datensatz, 1, 7) = "ID_CODE" Then
                        Gleisstil_Id = "      "
                        Call GlIdFinden(Datensatz, Gleisstil_Id)
                        ' GlIdFinden already returns "005" for an empty or non-numeric ID. What is
                        ' stored here is therefore either digits padded with blanks to six
                        ' characters, such as "12    ", or "005".
                        If Len(RTrim(Gleisstil_Id)) <> 0 Then
                            PlanEx_Main.GleisStileId(jvar) = Gleisstil_Id
                        Else
                            PlanEx_Main.GleisStileId(jvar) = "005"
                        End If
                        ' Reading a file stops at its first ID_CODE line, so a NAME line after it
                        ' is never read and that slot's name stays unset.
                        Exit Do
                    End If
                Loop
                Datei.Close()
                ' jvar counts only .DEF files and moves on once per file, so GleisStile and
                ' GleisStileId stay paired by index even when a file lacks one of the two lines.
                jvar += 1
            End If
        Next
        'Falscher "0-File": .DEF
        PlanEx_Main.GleisStileAnz = jvar - 1
        ' Trims both arrays to the number of .DEF files found. With none, the upper bound jvar − 1
        ' is −1 and both arrays end up empty.
        ReDim Preserve PlanEx_Main.GleisStile(PlanEx_Main.GleisStileAnz)
        ReDim Preserve PlanEx_Main.GleisStileId(PlanEx_Main.GleisStileAnz)
        '========================================================================
        'Einlesen aller EEP-Signal-Bezeichnungen
        '========================================================================
        Dim Sig_ivar As Int16
        Dim Sig_jvar As Int16 = 0
        Dim Sig_Text As String
        ' The folder is handled as for the track styles, but here the file names themselves, not
        ' the file contents, become the signal list.
        Dim SigDir As New IO.DirectoryInfo(PlanEx_Main.Pfad_EEP & "Signale\Signale\")
        Dim SigF2 As IO.FileInfo()
        Try
            SigF2 = SigDir.GetFiles
        Catch ex As Exception
            MessageBox.Show("PlanEx findet in den EEP-Resourcen nicht den Ordner '...\Signale\SIGNALE' und hat somit keinen Zugriff auf die in EEP verfügbaren Signale! Bitte die EEP-Installation überprüfen! Ggf. in EEP ein Resourcen-Unpack durchführen!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Me.Close()
            Exit Sub
        End Try
        'Anzahl aller Signale
        PlanEx_Main.SignaleAnz = SigF2.Length - 1
        ReDim PlanEx_Main.Signale(PlanEx_Main.SignaleAnz)
        For Sig_ivar = 0 To SigF2.Length - 1
            Sig_Text = SigF2(Sig_ivar).Extension
            ' Unlike the track styles, the extension must be exactly ".ini" or ".INI", so other
            ' mixes of case are skipped.
            If Sig_Text = ".ini" Or Sig_Text = ".INI" Then
                Dim A4 As Byte
                Dim SigWort As String
                Dim Name As String
                Name = ""
                SigWort = SigF2(Sig_ivar).Name
                ' Copies the file name up to the first ".ini" or ".INI"; for example,
                ' "HP01_Form.ini" gives "HP01_Form".
                For A4 = 1 To Len(RTrim(SigWort))
                    If Mid(SigWort, A4, 4) = ".ini" Or Mid(SigWort, A4, 4) = ".INI" Then
                        Exit For
                    End If
                    Name += Mid(SigWort, A4, 1)
                Next A4
                PlanEx_Main.Signale(Sig_jvar) = Name
                Sig_jvar += 1
            End If
        Next
        ' Besides showing the message, this check ensures Signale has at least one entry, which
        ' the index-0 fallback in P01_SignalVoreinstellungAnpassen relies on.
        If Sig_jvar = 0 Then
            MessageBox.Show("PlanEx findet in den EEP-Resourcen zwar den Ordner '...\Signale\SIGNALE'  darin aber keinerlei Signale! Bitte die EEP-Installation überprüfen! Ggf. in EEP ein Resourcen-Unpack durchführen!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Me.Close()
            Exit Sub
        End If
        ReDim Preserve PlanEx_Main.Signale(Sig_jvar - 1)
        PlanEx_Main.SignaleAnz = Sig_jvar - 1
        'Festlegung der SignalDefaultWerte, falls gar nicht bzw. mit einem falschen Signalnamen in die Parameter-Tabelle übertragen
        If PlanEx_Main.SigNameV_E = Nothing Then PlanEx_Main.SigNameV_E = "HP01_Form"
        ' Comparing a String with Nothing is also true for an empty string, so blank parameter
        ' values get these defaults too, as does the line before.
        If PlanEx_Main.SigNameV_A = Nothing Then PlanEx_Main.SigNameV_A = "HP01_Form_oVSig"
        If PlanEx_Main.SigNameV_KoE = Nothing Then PlanEx_Main.SigNameV_KoE = "H_Tafel"
        If PlanEx_Main.SigNameV_KoA = Nothing Then PlanEx_Main.SigNameV_KoA = "PI5_ShSig_Form"
        If PlanEx_Main.SigNameV_Unsi = Nothing Then PlanEx_Main.SigNameV_Unsi = "Signal_unsichtbar"
        'Festlegung der SignalIndexdaten
        P01_SignalVoreinstellungAnpassen(PlanEx_Main.SigNameV_E, PlanEx_Main.SignaleAnz, PlanEx_Main.SigIndA_E)
        ' Each call turns a preset name into its position in Signale, and a name that is not found
        ' gives index 0. The next block then replaces the preset name with the signal that
        ' actually sits at that index.
        P01_SignalVoreinstellungAnpassen(PlanEx_Main.SigNameV_A, PlanEx_Main.SignaleAnz, PlanEx_Main.SigIndA_A)
        P01_SignalVoreinstellungAnpassen(PlanEx_Main.SigNameV_KoE, PlanEx_Main.SignaleAnz, PlanEx_Main.SigIndA_KoE)
        P01_SignalVoreinstellungAnpassen(PlanEx_Main.SigNameV_KoA, PlanEx_Main.SignaleAnz, PlanEx_Main.SigIndA_KoA)
        P01_SignalVoreinstellungAnpassen(PlanEx_Main.SigNameV_Unsi, PlanEx_Main.SignaleAnz, PlanEx_Main.SigIndA_Unsi)
        PlanEx_Main.SigName_E = PlanEx_Main.Signale(PlanEx_Main.SigIndA_E)
        PlanEx_Main.SigName_A = PlanEx_Main.Signale(PlanEx_Main.SigIndA_A)
        PlanEx_Main.SigName_KoE = PlanEx_Main.Signale(PlanEx_Main.SigIndA_KoE)
        PlanEx_Main.SigName_KoA = PlanEx_Main.Signale(PlanEx_Main.SigIndA_KoA)
        PlanEx_Main.SigName_Unsi = PlanEx_Main.Signale(PlanEx_Main.SigIndA_Unsi)
        ' At startup the V indices are set equal to the A indices.
        PlanEx_Main.SigIndV_E = PlanEx_Main.SigIndA_E
        PlanEx_Main.SigIndV_A = PlanEx_Main.SigIndA_A
        PlanEx_Main.SigIndV_KoE = PlanEx_Main.SigIndA_KoE
        PlanEx_Main.SigIndV_KoA = PlanEx_Main.SigIndA_KoA
        PlanEx_Main.SigIndV_Unsi = PlanEx_Main.SigIndA_Unsi
        '========================================================================
        'Fixe Blockgröße initialisieren
        '========================================================================
        PlanEx_Main.GlSym_AnzGlTyp(0) = 1
        ' Fixed counts for indices 0 to 11, set in code rather than read from any file, and filled
        ' before P65 runs at the end of Load.
        PlanEx_Main.GlSym_AnzGlTyp(1) = 3
        PlanEx_Main.GlSym_AnzGlTyp(2) = 1
        PlanEx_Main.GlSym_AnzGlTyp(3) = 1
        PlanEx_Main.GlSym_AnzGlTyp(4) = 4
        PlanEx_Main.GlSym_AnzGlTyp(5) = 4
        PlanEx_Main.GlSym_AnzGlTyp(6) = 6
        PlanEx_Main.GlSym_AnzGlTyp(7) = 5
        PlanEx_Main.GlSym_AnzGlTyp(8) = 2
        PlanEx_Main.GlSym_AnzGlTyp(9) = 5
        PlanEx_Main.GlSym_AnzGlTyp(10) = 8
        PlanEx_Main.GlSym_AnzGlTyp(11) = 2
        '========================================================================
        'Initiale Winkellage der im Editor anmelbaren Blöcke festlegen
        '========================================================================
        PlanEx_Main.GlAnl_Winkel = 1
        '========================================================================
        'EEP-Parameter einlesen
        '========================================================================
        PlanEx_Main.P65_BlockParameterLesen()
    End Sub
    ''' <summary>
    ''' The picture boxes, the labels and the menu items all map to the same FormHandling numbers: 1
    ''' Form_Edit, 2 Form_DienstPlan, 3 Form_Export, 4 Form_Automatic.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        FormHandling(1)
    End Sub
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        FormHandling(2)
    End Sub
    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        FormHandling(3)
    End Sub
    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        FormHandling(4)
    End Sub

    ''' <summary>
    ''' Copies the value of a NAME line into SuchErgebnis. From the first "=" at or after position
    ''' 5, copying starts two characters later and stops at the next double quote. For NAME="Gleis
    ''' A", "=" is at 5, copying starts at 7 and stops before the quote at 14, giving "Gleis A"
    ''' followed by the buffer's blanks. With NAME = "Gleis A", copying starts on the opening quote
    ''' and the name stays blank. If no quote follows, the rest of the record is copied, line break
    ''' included.
    ''' </summary>
    Private Sub GleisNamenFinden(ByRef Datensatz As String, ByRef SuchErgebnis As String)
        Dim Such_ivar, Such_jvar, Such_kvar As Int16
        Such_ivar = 1
        For Such_jvar = 5 To Len(Datensatz)
            If Mid(Datensatz, Such_jvar, 1) = "=" Then
                For Such_kvar = Such_jvar + 2 To Len(Datensatz)
                    If Asc(Mid(Datensatz, Such_kvar, 1)) = 34 Then 'Anfürungszeichen
                        Exit Sub
                    End If
                    ' The Mid statement never extends SuchErgebnis, so characters past its length
                    ' are dropped without notice.
                    Mid(SuchErgebnis, Such_ivar, 1) = Mid(Datensatz, Such_kvar, 1)
                    Such_ivar += 1
                Next Such_kvar
                Exit Sub
            End If
        Next Such_jvar
    End Sub
    ''' <summary>
    ''' Reads the value after "=" in an ID_CODE line. The search starts at position 8, and copying
    ''' runs from just after "=" until a space or until the end minus the two line-break characters.
    ''' The 6-blank buffer limits the ID to six characters. For ID_CODE=12 plus a line break (length
    ''' 12), "=" is at 8, copying covers 9 and 10 and gives "12    ". A space right after "=" ends
    ''' copying at once, and the result becomes "005".
    ''' </summary>
    Private Sub GlIdFinden(ByRef Datensatz As String, ByRef SuchErgebnis As String)
        Dim Such_ivar, Such_jvar, Such_kvar As Int16
        Such_ivar = 1
        For Such_jvar = 8 To Len(Datensatz)
            If Mid(Datensatz, Such_jvar, 1) = "=" Then
                For Such_kvar = Such_jvar + 1 To Len(Datensatz) - 2
                    If Asc(Mid(Datensatz, Such_kvar, 1)) = 32 Then
                        Exit For
                    End If
                    Mid(SuchErgebnis, Such_ivar, 1) = Mid(Datensatz, Such_kvar, 1)
                    Such_ivar += 1
                Next Such_kvar
                Exit For
            End If
        Next Such_jvar
        ' An empty result, or any character outside 0 to 9, replaces the whole buffer with "005",
        ' which is then three characters long instead of six.
        If Len(RTrim(SuchErgebnis)) = 0 Then
            SuchErgebnis = "005"
        Else
            For Such_jvar = 1 To Len(RTrim(SuchErgebnis))
                If Mid(SuchErgebnis, Such_jvar, 1) < "0" Or Mid(SuchErgebnis, Such_jvar, 1) > "9" Then
                    SuchErgebnis = "005"
                    Exit Sub
                End If
            Next Such_jvar
        End If
    End Sub
    ''' <summary>
    ''' Opens the requested dialog modally, then keeps opening whichever dialog the last one asked
    ''' for in KzWunschForm (1 to 4), until it is left as Nothing or holds some other value.
    ''' FormHandling never clears KzWunschForm itself, so each dialog has to reset it before
    ''' closing; otherwise the dialog it names opens again. KzEditForm is set before dialogs 1 to 3
    ''' are shown and KzAutoForm before dialog 4.
    ''' </summary>
    Private Sub FormHandling(ByRef FormWunsch As Byte)
        If FormWunsch = 1 Then
            PlanEx_Main.KzEditForm = True
            Form_Edit.ShowDialog()
            ' A request that is not Nothing jumps into the chaining loop, while Nothing returns to
            ' the main window.
            If PlanEx_Main.KzWunschForm <> Nothing Then
                GoTo weiterso
            Else
                Exit Sub
            End If
        ElseIf FormWunsch = 2 Then
            PlanEx_Main.KzEditForm = True
            Form_DienstPlan.ShowDialog()
            If PlanEx_Main.KzWunschForm <> Nothing Then
                GoTo weiterso
            Else
                Exit Sub
            End If
        ElseIf FormWunsch = 3 Then
            PlanEx_Main.KzEditForm = True
            Form_Export.ShowDialog()
            If PlanEx_Main.KzWunschForm <> Nothing Then
                GoTo weiterso
            Else
                Exit Sub
            End If
        ElseIf FormWunsch = 4 Then
            PlanEx_Main.KzAutoForm = True
            Form_Automatic.ShowDialog()
            If PlanEx_Main.KzWunschForm <> Nothing Then
                GoTo weiterso
            Else
                Exit Sub
            End If
        End If
' Each pass shows the dialog named by KzWunschForm and checks the value again afterwards. For
' example, if the editor sets 3, the export dialog opens, and if that dialog leaves Nothing,
' control goes back to the main window.
weiterso:
        Do
            If PlanEx_Main.KzWunschForm = 1 Then
                PlanEx_Main.KzEditForm = True
                Form_Edit.ShowDialog()
                If PlanEx_Main.KzWunschForm <> Nothing Then Continue Do
                Exit Sub
            ElseIf PlanEx_Main.KzWunschForm = 2 Then
                PlanEx_Main.KzEditForm = True
                Form_DienstPlan.ShowDialog()
                If PlanEx_Main.KzWunschForm <> Nothing Then Continue Do
                Exit Sub
            ElseIf PlanEx_Main.KzWunschForm = 3 Then
                PlanEx_Main.KzEditForm = True
                Form_Export.ShowDialog()
                If PlanEx_Main.KzWunschForm <> Nothing Then Continue Do
                Exit Sub
            ElseIf PlanEx_Main.KzWunschForm = 4 Then
                PlanEx_Main.KzAutoForm = True
                Form_Automatic.ShowDialog()
                If PlanEx_Main.KzWunschForm <> Nothing Then Continue Do
                Exit Sub
            Else
                Exit Do
            End If
        Loop
    End Sub
    Private Sub GleisplanEditorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GleisplanEditorToolStripMenuItem.Click
        FormHandling(1)
    End Sub
    Private Sub DienstplanEditorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DienstplanEditorToolStripMenuItem.Click
        FormHandling(2)
    End Sub
    Private Sub ExportNachEEPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportNachEEPToolStripMenuItem.Click
        FormHandling(3)
    End Sub
    Private Sub AutomatikAktivierenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutomatikAktivierenToolStripMenuItem.Click
        FormHandling(4)
    End Sub
    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        Me.Close()
    End Sub
    Private Sub HandbuchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HandbuchToolStripMenuItem.Click
        If IO.File.Exists(PlanEx_Main.Pfad_PDF) Then
            ' Pfad_PDF is the reader program, and the manual file is handed to it as the argument, quoted
            ' so that the path stays whole.
            ' A missing reader shows a notice instead.
            System.Diagnostics.Process.Start(PlanEx_Main.Pfad_PDF, Chr(34) & PlanEx_Main.Pfad_PlanEx & "PlanExKuAnGes.pdf" & Chr(34))
        Else
            PlanEx_Main.P92_TextHandbuchReaderFehlt()
        End If
    End Sub
    Private Sub InfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoToolStripMenuItem.Click
        If IO.File.Exists(PlanEx_Main.Pfad_PDF) Then
            ' Works like the manual handler but opens PlanEx.pdf. Pfad_PlanEx is joined directly
            ' to the file name, so it needs a trailing separator.
            System.Diagnostics.Process.Start(PlanEx_Main.Pfad_PDF, Chr(34) & PlanEx_Main.Pfad_PlanEx & "PlanEx.pdf" & Chr(34))
        Else
            PlanEx_Main.P92_TextHandbuchReaderFehlt()
        End If
    End Sub
    Private Sub InfoToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoToolStripMenuItem1.Click
        ' A new Form22 is created on every click and shown modally.
        Dim BegleitForm_Handover As New Form22()
        BegleitForm_Handover.ShowDialog()
    End Sub
    Private Sub DarkTrainToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DarkTrainToolStripMenuItem.Click
        ' The stored target is handed to the shell unchanged and, as in the two handlers below,
        ' without any existence check here.
        System.Diagnostics.Process.Start(PlanEx_Main.Pfad_DarkTr)
    End Sub
    Private Sub EEPShopToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EEPShopToolStripMenuItem.Click
        System.Diagnostics.Process.Start(PlanEx_Main.Pfad_Shop)
    End Sub
    Private Sub LorvivansHomePageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LorvivansHomePageToolStripMenuItem.Click
        System.Diagnostics.Process.Start(PlanEx_Main.Pfad_FM)
    End Sub
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        FormHandling(1)
    End Sub
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        FormHandling(2)
    End Sub
    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        FormHandling(3)
    End Sub
    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        FormHandling(4)
    End Sub
    ''' <summary>
    ''' Searches Signale(0..SigAnz) in order for an exact match of SigName. The first match wins,
    ''' and if nothing matches, SigInd is set to 0. For example, if "H_Tafel" is at index 4, SigInd
    ''' becomes 4. SigInd is ByRef, so the result goes straight into the PlanEx_Main field that was
    ''' passed in.
    ''' </summary>
    Private Sub P01_SignalVoreinstellungAnpassen(ByRef SigName As String, ByRef SigAnz As Int16, ByRef SigInd As Int16)
        'Festlegung des Signalindex´ für "Signalname"
        Dim C1 As Int16
        For C1 = 0 To SigAnz
            If PlanEx_Main.Signale(C1) = SigName Then
                SigInd = C1
                Exit Sub
            End If
        Next C1
        SigInd = 0
    End Sub

End Class
