Imports System.Xml
Imports BRIMELIA.Form12_Automatic

Partial Public Class Form12_Automatic
    Inherits System.Windows.Forms.Form

    Public Shared Ftext As Byte
    Public Shared FDetails As Boolean

    Dim KzAusricht As Boolean
    Dim KzZuege As Boolean
    Dim HoechsteSchAutoNr As Byte
    Dim KzFensterAnmKont As Boolean

    Dim ZvbParmName() As String
    Dim ZvbParmValue() As String
    Dim OrtParmName() As String
    Dim OrtParmValue() As String
    Dim RolParmName() As String
    Dim RolParmValue() As String
    Dim ZgmParmName() As String
    Dim ZgmParmValue() As String
    Dim MotParmName() As String
    Dim MotParmValue() As String
    Dim GtrParmName As String
    Dim GtrParmValue As String
    Dim GngParmName As String
    Dim AchParmName() As String
    Dim AchParmValue() As String

    Public Shared Plx_Kennung As String

    ''' <summary>
    ''' These are filled by P95 with at most 10 entries per category and compared with Plx_Kennung
    ''' in P96.
    ''' </summary>
    Public Shared VersKon_Gleise() As String
    Public Shared VersKon_Gleise_Ind As Byte
    Public Shared VersKon_SKM() As String
    Public Shared VersKon_SKM_Ind As Byte
    Public Shared VersKon_SKS() As String
    Public Shared VersKon_SKS_Ind As Byte
    Public Shared VersKon_SKR() As String
    Public Shared VersKon_SKR_Ind As Byte

    ''' <summary>
    ''' There is one row per first letter A to Z, set in P80. Koinf_Ind holds the next free column
    ''' and Koinf_Dim the current column bound for each row.
    ''' </summary>
    Public Shared Koinf_Zug(,) As String    'Ziel- oder Rougen-Nummer
    Public Shared Koinf_SIR(,) As Char      'S or I or R
    Public Shared Koinf_Ind() As Byte
    Public Shared Koinf_Dim() As Byte

    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents KontakteErmittelnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents InfoZuDenAnmeldeKontaktenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private Sub P61_SchaltAutosErstellen(ByRef x As Int16)
        Dim y As Byte

        ' A slot whose address is empty or evaluates to 0 gets no switch car and leaves both
        ' counters unchanged.
        If Val(EEP_AdrSchAuto(x)) = 0 Then Exit Sub

        'ZugId um eins erhöhen
        HoechsteZugID = HoechsteZugID + 1
        ZvbParmValue(0) = HoechsteZugID.ToString("##0")

        ' The number comes from P94. A plain "#SchaltAuto" in the file sets HoechsteSchAutoNr to
        ' 1, and "#SchaltAuto;007" sets it to 8. With none found, the first car gets the plain
        ' name and the next one ";001".
        If HoechsteSchAutoNr > 0 Then
            'Namen Des Zuges
            ZvbParmValue(10) = "#SchaltAuto;" + HoechsteSchAutoNr.ToString("000")
            'Namen der Rolle
            RolParmValue(9) = "SchaltAuto;" + HoechsteSchAutoNr.ToString("000")
        Else
            'Namen Des Zuges
            ZvbParmValue(10) = "#SchaltAuto"
            'Namen der Rolle
            RolParmValue(9) = "SchaltAuto"
        End If

        'Höchste SchaltAutoNummmer um eins erhöhen
        HoechsteSchAutoNr = HoechsteSchAutoNr + 1

        'Den Textstring der Gleisadresse bilden
        OrtParmValue(1) = EEP_AdrSchAuto(x)

        'Anfang eines Kontaktes in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*AnfZvb*"
        ' Each entry fills two adjacent slots, name then value, before P54_Plx_KontIndErhoehen is
        ' called. Marker rows carry an empty value.
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Inhalt des Kontaktes eintragen.
        For y = 0 To 11
            Plx_Kontakte(Plx_KontInd) = ZvbParmName(y)
            Plx_Kontakte(Plx_KontInd + 1) = ZvbParmValue(y)
            P54_Plx_KontIndErhoehen()
        Next

        'Anfang des Kontaktes *AnfOrt* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*AnfOrt*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Inhalt des Kontaktes eintragen.
        For y = 0 To 3
            Plx_Kontakte(Plx_KontInd) = OrtParmName(y)
            Plx_Kontakte(Plx_KontInd + 1) = OrtParmValue(y)
            P54_Plx_KontIndErhoehen()
        Next

        'Ende des Kontaktes *AnfOrt* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*End*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Anfang des Kontaktes *AnfRol* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*AnfRol*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Inhalt des Kontaktes eintragen.
        For y = 0 To 15
            Plx_Kontakte(Plx_KontInd) = RolParmName(y)
            Plx_Kontakte(Plx_KontInd + 1) = RolParmValue(y)
            P54_Plx_KontIndErhoehen()
        Next


        'Anfang des Kontaktes *AnfZgm* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*AnfZgm*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Inhalt des Kontaktes eintragen.
        For y = 0 To 1
            Plx_Kontakte(Plx_KontInd) = ZgmParmName(y)
            Plx_Kontakte(Plx_KontInd + 1) = ZgmParmValue(y)
            P54_Plx_KontIndErhoehen()
        Next

        'Anfang des Kontaktes *AnfMot* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*AnfMot*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Inhalt des Kontaktes eintragen.
        For y = 0 To 3
            Plx_Kontakte(Plx_KontInd) = MotParmName(y)
            Plx_Kontakte(Plx_KontInd + 1) = MotParmValue(y)
            P54_Plx_KontIndErhoehen()
        Next

        'Ende des Kontaktes *AnfMot* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*End*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Anfang des Kontaktes *AnfGtr* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*AnfGtr*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Inhalt des Kontaktes eintragen.
        Plx_Kontakte(Plx_KontInd) = GtrParmName
        Plx_Kontakte(Plx_KontInd + 1) = GtrParmValue
        P54_Plx_KontIndErhoehen()

        'Anfang des Kontaktes *AnfGng* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*AnfGng*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Inhalt des Kontaktes eintragen.
        Plx_Kontakte(Plx_KontInd) = GngParmName
        ' The four *AnfGng* groups differ only in the value written with GngParmName, in the order
        ' -2, -4, 4, 2.
        Plx_Kontakte(Plx_KontInd + 1) = "-2"
        P54_Plx_KontIndErhoehen()

        'Ende des Kontaktes *AnfGng* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*End*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Anfang des Kontaktes *AnfGng* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*AnfGng*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Inhalt des Kontaktes eintragen.
        Plx_Kontakte(Plx_KontInd) = GngParmName
        Plx_Kontakte(Plx_KontInd + 1) = "-4"
        P54_Plx_KontIndErhoehen()

        'Ende des Kontaktes *AnfGng* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*End*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Anfang des Kontaktes *AnfGng* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*AnfGng*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Inhalt des Kontaktes eintragen.
        Plx_Kontakte(Plx_KontInd) = GngParmName
        Plx_Kontakte(Plx_KontInd + 1) = "4"
        P54_Plx_KontIndErhoehen()

        'Ende des Kontaktes *AnfGng* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*End*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Anfang des Kontaktes *AnfGng* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*AnfGng*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Inhalt des Kontaktes eintragen.
        Plx_Kontakte(Plx_KontInd) = GngParmName
        Plx_Kontakte(Plx_KontInd + 1) = "2"
        P54_Plx_KontIndErhoehen()

        'Ende des Kontaktes *AnfGng* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*End*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Ende des Kontaktes *AnfGng* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*End*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Ende des Kontaktes *AnfGng* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*End*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Anfang des Kontaktes *AnfMod* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*AnfMod*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Anfang des Kontaktes *AnfAch* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*AnfAch*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Inhalt des Kontaktes eintragen.
        For y = 0 To 1
            Plx_Kontakte(Plx_KontInd) = AchParmName(y)
            Plx_Kontakte(Plx_KontInd + 1) = AchParmValue(y)
            P54_Plx_KontIndErhoehen()
        Next

        'Ende des Kontaktes *AnfAch* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*End*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Anfang des Kontaktes *AnfAch* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*AnfAch*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Inhalt des Kontaktes eintragen.
        For y = 0 To 1
            Plx_Kontakte(Plx_KontInd) = AchParmName(y)
            Plx_Kontakte(Plx_KontInd + 1) = AchParmValue(y)
            P54_Plx_KontIndErhoehen()
        Next

        'Ende des Kontaktes *AnfAch* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*End*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Ende des Kontaktes *AnfMod* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*End*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Ende des Kontaktes *Fahrzeug* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*End*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()

        'Ende des Kontaktes *Fahrzeug* in die Plx-Tabelle eintragen.
        Plx_Kontakte(Plx_KontInd) = "*End*"
        Plx_Kontakte(Plx_KontInd + 1) = ""
        P54_Plx_KontIndErhoehen()
    End Sub

    ''' <summary>
    ''' The result goes to the ByRef parameter, which hides the field of the same name inside this
    ''' method.
    ''' </summary>
    Private Sub P70_RoutenNummerErmitteln(ByRef n As String, ByRef EEP_RoutenNummer As String)
        Dim x As Byte

        ' The search starts at index 1, and trailing spaces are ignored. The first match wins.
        ' With no match, or EEP_RoutenAnz = 0, the result is "0".
        For x = 1 To EEP_RoutenAnz
            If RTrim(n) = RTrim(EEP_RoutenName(x)) Then
                EEP_RoutenNummer = x.ToString
                Exit Sub
            End If
        Next

        EEP_RoutenNummer = "0"
    End Sub

    Private Sub P80_GesetzteKontakteMerken(ByRef x As Int16, ByRef FiOderRou As String, ByRef FiLen As Int16)

        'Kontakt einem Block zuordnen und in der Block-Tabelle einsetzen
        Dim Ind As Byte

        ' The first letter selects the row: "A" gives 65 - 65 = 0 and "Z" gives 25, matching the
        ' first bound of 25 used by ReDim. A character below "A" makes the result negative, and
        ' assigning it to the Byte throws OverflowException.
        Ind = Asc(Mid(FiOderRou, 1, 1)) - 65

        Koinf_Zug(Ind, Koinf_Ind(Ind)) = Mid(FiOderRou, 4, FiLen)
        Koinf_SIR(Ind, Koinf_Ind(Ind)) = Mid(FiOderRou, 2, 1)
        Koinf_Ind(Ind) = Koinf_Ind(Ind) + 1
        ' The row grows before it is full. With Koinf_Dim 10, storing into column 9 raises the
        ' index to 10, so the dimension and the column bound become 20. ReDim Preserve can only
        ' change the last dimension, so the row count stays 26 and the shared column bound never
        ' shrinks below a longer row. Koinf_Dim is a Byte, so growing past 255 throws
        ' OverflowException.
        If Koinf_Ind(Ind) > Koinf_Dim(Ind) - 1 Then
            Koinf_Dim(Ind) = Koinf_Dim(Ind) + 10
            ReDim Preserve Koinf_Zug(25, Math.Max(Koinf_Dim(Ind), UBound(Koinf_Zug, 2)))
            ReDim Preserve Koinf_SIR(25, Math.Max(Koinf_Dim(Ind), UBound(Koinf_SIR, 2)))
        End If

    End Sub

    Private Sub P90_AnlageEinlesen()

        Dim ReadFile As String

        'Einige Anlagen des Formblattes 1 ausführen
        PlanEx_Main.P57_GleisTabellenGrundstellen()
        ' The flag is cleared before loading, so a stop left over from an earlier run does not
        ' close the form after this load.
        PlanEx_Main.KzGeneralStop = False
        PlanEx_Main.P55_DienstPlanLoeschen()
        PlanEx_Main.P58_ValidierungsTabEinlesen()

        ' The counters are reset so each selected layout counts its version markers from zero, and
        ' P96 compares these counts with the expected numbers.
        VersKon_Gleise_Ind = 0
        VersKon_SKM_Ind = 0
        VersKon_SKS_Ind = 0
        VersKon_SKR_Ind = 0

        ' On cancel, the resets above have already happened and nothing else changes.
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ReadFile = OpenFileDialog1.FileName
            PlanEx_Main.P53_AnlagenLaden(ReadFile)
            If PlanEx_Main.KzGeneralStop = True Then Me.Close()

            GroupBox4.Text = "Schaltplan der Anlage " + PlanEx_Main.GlAnl_Name
            Button4.ForeColor = Color.Black
            Button5.ForeColor = Color.Black
            Button5.BackColor = Color.LawnGreen

            'Symbole ändern
            Button7.Image = PlanEx_Main.Sym_Ausricht_Aktiv
            KzAusricht = True

            P01_DetailAnzeigeVorbereiten()
            P02_DetailsAnzeigen()
            Me.Refresh()

            PlanEx_Main.P64_EinzelGleisNumerierung()

            'Merker initialisieren
            HoechsteZugID = 0
            KzAusrichtErfolgt = False
            ' Die Ausrichtung der vorigen Anlage gilt nicht für die neue
            Plx_Endgleis = 0
            Plx_NeuePos_X = 0
            Plx_NeuePos_Y = 0
            KzFensterAnmKont = False
            InfoZuDenAnmeldeKontaktenToolStripMenuItem.ForeColor = Color.Gray

        End If
    End Sub

    Private Sub P91_EEPAnlageAuswaehlen(ByRef KzFehlerSchaltauto As Boolean)

        Dim x As Int16

        If OpenFileDialog2.ShowDialog() = DialogResult.OK Then

            PlanEx_Main.GlAnl_EEPAnlage = OpenFileDialog2.FileName
            '##Anlagennamen selektieren und in die Textbox einsetzen
            For x = 1 To Len(PlanEx_Main.GlAnl_EEPAnlage)
                ' The last "Anlagen\" in the path wins, and the last five characters of the
                ' trimmed path are dropped: "...\Anlagen\Test.abcd" shows "Test". Without
                ' "Anlagen\", TextBox1 keeps its old text. Fewer than five characters after it
                ' make the length negative, and Mid throws ArgumentException.
                If Mid(PlanEx_Main.GlAnl_EEPAnlage, x, 8) = "Anlagen\" Then
                    TextBox1.Text = Mid(PlanEx_Main.GlAnl_EEPAnlage, x + 8, Len(RTrim(PlanEx_Main.GlAnl_EEPAnlage)) - x - 12)
                End If
            Next
        Else
            ' Cancelling leaves the train list and KzZuege untouched.
            Exit Sub
        End If

        'Namen und ID's aller Züge her lesen
        P92_ZuegeErmitteln(KzFehlerSchaltauto)
        KzZuege = True

        Button8.Image = PlanEx_Main.Sym_Zug_Aktiv
        KontakteErmittelnToolStripMenuItem.ForeColor = Color.Black

    End Sub

    Private Sub P92_ZuegeErmitteln(ByRef KzFehlerSchaltauto As Boolean)

        Dim FuhrParkID As Byte
        Dim ZugName As String
        Dim ZugId As Int16
        Dim ReadFile As String = PlanEx_Main.GlAnl_EEPAnlage

        ' Open new reader object.
        Dim xmlReader As New Xml.XmlTextReader(ReadFile)
        ' With no resolver, external entities and DTDs referenced by the file are not fetched.
        xmlReader.XmlResolver = Nothing

        ' Read each piece of data.
        PlanEx_Main.ZugInd = 0
        ' Read also returns end elements under the same Name, but MoveToNextAttribute returns
        ' False for them, so only start tags supply values.
        Do While (xmlReader.Read())
            Select Case xmlReader.Name

                Case "Fuhrpark"
                    Do While (xmlReader.MoveToNextAttribute())

                        ' Accessing the attributes.
                        Select Case xmlReader.Name

                            Case "FuhrparkID"
                                ' FuhrParkID starts at 0 and keeps the value of the most recent
                                ' Fuhrpark element, so only trains after a Fuhrpark with ID 1 are
                                ' collected. The implicit conversion to Byte throws unless the
                                ' text is a number from 0 to 255.
                                FuhrParkID = xmlReader.Value
                        End Select
                    Loop

                Case "Zugverband"

                    Do While (xmlReader.MoveToNextAttribute())

                        ' Accessing the attributes.
                        Select Case xmlReader.Name

                            Case "name"
                                ZugName = xmlReader.Value

                                ' Switch cars are not added to ZugTab; only their number is
                                ' tracked for P61.
                                If FuhrParkID = 1 Then
                                    'Prüfen, ob es sich nicht um ein Geiserzug handelt.
                                    If Len(LTrim(ZugName)) > 10 And Mid(ZugName, 1, 11) = "#SchaltAuto" Then
                                        Call P94_NaechsteSchAutoNr(ZugName, KzFehlerSchaltauto)
                                    Else
                                        PlanEx_Main.ZugTab(PlanEx_Main.ZugInd) = ZugName
                                        Call P93_IndexZugInd()
                                    End If
                                End If

                            Case "ZugID"
                                '### Die höchste ZugID ermitteln
                                ZugId = xmlReader.Value
                                ' The highest ZugID is taken over every Zugverband, whatever its
                                ' Fuhrpark.
                                If ZugId > HoechsteZugID Then HoechsteZugID = ZugId

                        End Select
                    Loop

            End Select
        Loop

        xmlReader.Close()

    End Sub

    Private Sub P93_IndexZugInd()
        '##ZugInd erhöhen, ggf die Tabelle erweitern
        If PlanEx_Main.ZugInd = PlanEx_Main.ZugDim - 1 Then
            PlanEx_Main.ZugDim += 10
            ReDim Preserve PlanEx_Main.ZugTab(PlanEx_Main.ZugDim)
        End If

        PlanEx_Main.ZugInd = PlanEx_Main.ZugInd + 1
    End Sub

    Private Sub P94_NaechsteSchAutoNr(ByRef ZugName As String, ByRef KzFehlerSchaltauto As Boolean)

        Dim lw As Byte

        ' A bare "#SchaltAuto" counts as number 0, so the next free number is 1.
        If Len(ZugName) = 11 Then
            lw = 1
        Else
            Try
                ' The digits sit at positions 13 to 15, after the ";" written by P61. Non-numeric
                ' text, or 255 whose successor does not fit a Byte, sets KzFehlerSchaltauto and
                ' leaves HoechsteSchAutoNr unchanged.
                lw = CByte(Mid(ZugName, 13, 3)) + 1
            Catch
                KzFehlerSchaltauto = True
                Exit Sub
            End Try
        End If

        ' The number only ever rises, so file order does not matter.
        If lw > HoechsteSchAutoNr Then
            HoechsteSchAutoNr = lw
        End If

    End Sub

    Private Sub P95_InfoVersionsKontrolle(ByRef KzFehler As Boolean)

        Dim x As String

        KzFehler = False

        'Prüfen, ob die in der Anlage gefundenen Versionskontrollen nicht mehr als 10 sind.
        If VersKon_Gleise_Ind > 9 Or VersKon_SKM_Ind > 9 Or VersKon_SKR_Ind > 9 _
            Or VersKon_SKS_Ind > 9 Then
            MessageBox.Show("Es wurden mehr als 10 Versions-Kontrollen gefunden. Das lässt darauf schließen, dass " _
                & "beim Einfügen des Gleis-Blockes und/oder der Steuerblöcke in EEP der Haken 'Objekte an Untergrundhöhe " _
            & "anpassen' nicht entfernt war! " _
            & "Eine Automatisierung der Anlage wäre zwecklos und ist dehalb nicht möglich! " _
            , "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            KzFehler = True
        Else
            ' The first character picks the category: 0 gives track, 1 SKM, 2 SKS and 3 SKR. Any
            ' other first character is ignored without error.
            x = Mid(Plx_VersNr, 1, 1)
            If x = "0" Then
                VersKon_Gleise(VersKon_Gleise_Ind) = Mid(Plx_VersNr, 2, 6)
                VersKon_Gleise_Ind += 1
            ElseIf x = "1" Then
                VersKon_SKM(VersKon_SKM_Ind) = Mid(Plx_VersNr, 2, 6)
                VersKon_SKM_Ind += 1
            ElseIf x = "2" Then
                VersKon_SKS(VersKon_SKS_Ind) = Mid(Plx_VersNr, 2, 6)
                VersKon_SKS_Ind += 1
            ElseIf x = "3" Then
                VersKon_SKR(VersKon_SKR_Ind) = Mid(Plx_VersNr, 2, 6)
                VersKon_SKR_Ind += 1
            End If
        End If

    End Sub

    Private Sub P96_BlockVersionsKontrolle(ByRef KzFehler As Boolean)

        Dim lw As Byte
        Dim Anz As Int16
        Dim Vers As Single

        KzFehler = False

        'Die Version der Anlage in der Form QQxxxyyyzzz übernehemen.
        'QQ=Kennung für keine Ahnung
        'xxx=Hauptversionsnummer
        'yyy=Unterversionsnummer
        'zzz=Detailversionsnummer
        Mid(Plx_Kennung, 1, 2) = Mid(PlanEx_Main.Anlage_Version, 31, 2)
        ' The three two-digit fields give main*10 + sub*10 + detail. For example, "01", "02" and
        ' "03" give 10 + 20 + 3 = 33, written as "033". A sum above 999 has four digits, and only
        ' the first three are written. A blank or non-numeric field makes Convert.ToSingle throw
        ' FormatException.
        Vers = Convert.ToSingle(Mid(PlanEx_Main.Anlage_Version, 42, 2)) * 10 'Hauptversion
        Vers = Vers + (Convert.ToSingle(Mid(PlanEx_Main.Anlage_Version, 45, 2)) * 10)  'UntervVersion
        Vers = Vers + Convert.ToSingle(Mid(PlanEx_Main.Anlage_Version, 48, 2))
        Mid(Plx_Kennung, 4, 3) = Vers.ToString("000")

        '*** Prüfen, ob die in Plan+ erzeugte Datei, auch in EEP benutzt wird.
        If Not Mid(PlanEx_Main.Anlage_Version, 28, 2) = "EX" Then
            'Es ist eine Anlage über Plan+ erstellt worden!
            '--- Fehlermeldung
            Ftext = 1
            'Die Detailanzeigen der nicht korrekten Daten unterdrücken.
            FDetails = False
        Else
            'Anzahl der Gleisversionskontrollen
            lw = Mid(PlanEx_Main.Anlage_Version, 51, 2)
            'Prüfen, ob die richtige Anzahl von "Versionskontrollen für Gleisblöcke" vorhanden ist.
            If Not VersKon_Gleise_Ind = lw Then
                'Es sind nicht so viele "Versionskontrollen für Gleisblöcke" in der EEP-Anlage vorhanden!
                '--- Fehlermeldung
                Ftext = 2
                'Die Detailanzeigen der nicht korrekten Daten freigeben.
                FDetails = True
            Else
                'Anzahl der  Versionskontrollen für Signal/Kennlicht-Blöcke
                lw = Mid(PlanEx_Main.Anlage_Version, 54, 2)
                If Not VersKon_SKM_Ind = lw Then
                    'Es sind nicht so viele "Versionskontrollen für Signal/Kennlicht-Blöcke" in der EEP-Anlage vorhanden!
                    '--- Fehlermeldung
                    Ftext = 3
                    'Die Detailanzeigen der nicht korrekten Daten freigeben.
                    FDetails = True
                Else
                    'Anzahl der  Versionskontrollen für Steuer-Blöcke
                    lw = Mid(PlanEx_Main.Anlage_Version, 57, 2)
                    If Not VersKon_SKS_Ind = lw Then
                        'Es sind nicht so viele "Versionskontrollen für Steuer-Blöcke" in der EEP-Anlage vorhanden!
                        '--- Fehlermeldung
                        Ftext = 4
                        'Die Detailanzeigen der nicht korrekten Daten freigeben.
                        FDetails = True
                    Else
                        'Anzahl der  Versionskontrollen für Segment-Router-Blöcke
                        lw = Mid(PlanEx_Main.Anlage_Version, 60, 2)
                        If Not VersKon_SKR_Ind = lw Then
                            'Es sind nicht so viele "Versionskontrollen für Segment-Router-Blöcke" in der EEP-Anlage vorhanden!
                            '--- Fehlermeldung
                            Ftext = 5
                            'Die Detailanzeigen der nicht korrekten Daten freigeben.
                            FDetails = True
                        Else

                            'Prüfen, ob die Kennung der Anlage (üblicherweise 2 Buchstaben + 3 Ziffern) = irgend eine der Kennungen ist,
                            'die bei der Client-Version zum Block setzen notwendig sind. Dadurch soll vermieden werden,
                            'dass die Block-Setz-Struktur (Befehle fürs Setzen der Blöcke in EEP) in der falschen Anlage benutzt werden.
                            'Gleisversionskontrollen
                            For Anz = 0 To VersKon_Gleise_Ind - 1
                                ' Both sides are six characters: P95 stores characters 2 to 7 of
                                ' each marker. A category with no markers skips its loop, because
                                ' 0 To -1 runs zero times.
                                If Not VersKon_Gleise(Anz) = Plx_Kennung Then
                                    'Die "Versionskontrollen" für ein Gleis-Block ist nicht in Ordnung!
                                    '--- Fehlermeldung
                                    Ftext = 6
                                    'Die Detailanzeigen der nicht korrekten Daten freigeben.
                                    FDetails = True
                                    GoTo PLAN_EEX_Fehler
                                End If
                            Next
                            For Anz = 0 To VersKon_SKM_Ind - 1
                                If Not VersKon_SKM(Anz) = Plx_Kennung Then
                                    'Die "Versionskontrollen" für einen SKM-Block ist nicht in Ordnung!
                                    '--- Fehlermeldung
                                    Ftext = 7
                                    'Die Detailanzeigen der nicht korrekten Daten freigeben.
                                    FDetails = True
                                    GoTo PLAN_EEX_Fehler
                                End If
                            Next
                            For Anz = 0 To VersKon_SKS_Ind - 1
                                If Not VersKon_SKS(Anz) = Plx_Kennung Then
                                    'Die "Versionskontrollen" für einen SKS-Block ist nicht in Ordnung!
                                    '--- Fehlermeldung
                                    Ftext = 8
                                    'Die Detailanzeigen der nicht korrekten Daten freigeben.
                                    FDetails = True
                                    GoTo PLAN_EEX_Fehler
                                End If
                            Next
                            For Anz = 0 To VersKon_SKR_Ind - 1
                                If Not VersKon_SKR(Anz) = Plx_Kennung Then
                                    'Die "Versionskontrollen" für einen SKR-Block ist nicht in Ordnung!
                                    '--- Fehlermeldung
                                    Ftext = 9
                                    'Die Detailanzeigen der nicht korrekten Daten freigeben.
                                    FDetails = True
                                    GoTo PLAN_EEX_Fehler
                                End If
                            Next
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

' Every branch above that sets Ftext ends up here, including codes 1 to 5, because only the fully
' passing path leaves through Exit Sub. The first failed check decides Ftext, and the later checks
' are skipped.
PLAN_EEX_Fehler:

        '*** Die bei EEP-versionen leider manchmal gefundene Fehlermeldung ausgeben.
        KzFehler = True
        ' Ftext and FDetails are Shared and are set before Form24 is shown modally.
        Dim f24 As New Form24
        f24.ShowDialog()

    End Sub

End Class
