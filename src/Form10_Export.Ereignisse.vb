Imports System.IO
Imports System.Drawing.Color
Imports System.Math

Partial Public Class Form10_Export
    Inherits System.Windows.Forms.Form

#Region "Methoden"


    ''' <summary>
    ''' Fills the turnout table once, before the first use of the export window or of the duty-plan
    ''' editor's way search (Form8_DienstPlan P31), which lets through a switch only its passages here.
    ''' </summary>
    Shared Sub New()
        ' Weichentabelle mit zugehöriger Weichen-IDNr.		
        WeichenTab(0) = "040OMN00A"
        ' Every WeichenTab entry is nine characters: three digits, three letters, two digits, one
        ' letter. Entries sharing their first three digits stand together, and the indices run
        ' without gaps from 0 to 83.
        WeichenTab(1) = "040OMM00F"
        WeichenTab(2) = "041OMS00A"
        WeichenTab(3) = "041OMM00F"
        WeichenTab(4) = "042WMN00A"
        WeichenTab(5) = "042WMM00F"
        WeichenTab(6) = "043WMS00A"
        WeichenTab(7) = "043WMM00F"
        WeichenTab(8) = "050OSM00A"

        WeichenTab(9) = "050OSN00F"
        WeichenTab(10) = "051ONM00A"
        WeichenTab(11) = "051ONS00F"
        WeichenTab(12) = "052WSM00A"
        WeichenTab(13) = "052WSN00F"
        WeichenTab(14) = "053WNM00A"
        WeichenTab(15) = "053WNS00F"
        WeichenTab(16) = "060OMS00A"
        WeichenTab(17) = "060OMM00F"
        WeichenTab(18) = "060OMN00K"
        WeichenTab(19) = "061OMS00A"
        WeichenTab(20) = "061OMM00F"
        WeichenTab(21) = "061OMN00K"
        WeichenTab(22) = "062WMN00A"
        WeichenTab(23) = "062WMM00F"
        WeichenTab(24) = "062WMS00K"
        WeichenTab(25) = "063WMN00A"
        WeichenTab(26) = "063WMM00F"
        WeichenTab(27) = "063WMS00K"
        WeichenTab(28) = "070OMS00F"
        WeichenTab(29) = "070OMN00A"
        WeichenTab(30) = "071OMS00F"
        WeichenTab(31) = "071OMN00A"
        WeichenTab(32) = "072WMN00F"
        WeichenTab(33) = "072WMS00A"
        WeichenTab(34) = "073WMN00F"
        WeichenTab(35) = "073WMS00A"
        WeichenTab(36) = "090OSM12F"
        WeichenTab(37) = "090OSN12A"
        WeichenTab(38) = "090WMS00F"
        WeichenTab(39) = "090WMM00A"
        WeichenTab(40) = "091ONM12F"
        WeichenTab(41) = "091ONS12A"
        WeichenTab(42) = "091WMN00F"
        WeichenTab(43) = "091WMM00A"
        WeichenTab(44) = "092OMS00F"
        WeichenTab(45) = "092OMM00A"
        WeichenTab(46) = "092WSM12F"
        WeichenTab(47) = "092WSN12A"
        WeichenTab(48) = "093OMN00F"
        WeichenTab(49) = "093OMM00A"
        WeichenTab(50) = "093WNM12F"
        WeichenTab(51) = "093WNS12A"
        WeichenTab(52) = "100OMN00F"
        WeichenTab(53) = "100OMM00A"
        WeichenTab(54) = "100OSM23F"
        WeichenTab(55) = "100OSN23A"
        WeichenTab(56) = "100WMS12F"
        WeichenTab(57) = "100WMM12A"
        WeichenTab(58) = "100WNM35F"
        WeichenTab(59) = "100WNS35A"
        WeichenTab(60) = "101OMS00F"
        WeichenTab(61) = "101OMM00A"
        WeichenTab(62) = "101ONM23F"
        WeichenTab(63) = "101ONS23A"
        WeichenTab(64) = "101WMN12F"
        WeichenTab(65) = "101WMM12A"
        WeichenTab(66) = "101WSM35F"
        WeichenTab(67) = "101WSN35A"
        WeichenTab(68) = "102OMS00F"
        WeichenTab(69) = "102OMM00A"
        WeichenTab(70) = "102ONM23F"
        WeichenTab(71) = "102ONS23A"
        WeichenTab(72) = "102WMN12F"
        WeichenTab(73) = "102WMM12A"
        WeichenTab(74) = "102WSM35F"
        WeichenTab(75) = "102WSN35A"
        WeichenTab(76) = "103OMN00F"
        WeichenTab(77) = "103OMM00A"
        WeichenTab(78) = "103OSM23F"
        WeichenTab(79) = "103OSN23A"
        WeichenTab(80) = "103WMS12F"
        WeichenTab(81) = "103WMM12A"
        WeichenTab(82) = "103WNM35F"
        WeichenTab(83) = "103WNS35A"
    End Sub

    ''' <summary>
    ''' This stamps the version, fits the controls to the screen, fills the fixed geometry tables
    ''' (the turnout table is filled by Shared Sub New), sets the scroll bars and then reads the layout
    ''' and block parameters.
    ''' </summary>
    Private Sub Form10_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Version/Release wird bei Export aktualisiert

        Mid$(Anlage_Version, 28, 12) = "EX"
        ' The Mid statement never changes the string's length. It writes at most the given count
        ' and no more characters than the replacement has, so "EX" with length 12 still fills only
        ' positions 28 and 29. The fields sit at fixed positions and Anlage_Version must already
        ' reach position 61. A date or time longer than its field, such as a 12-hour time with
        ' AM/PM, is cut at the field width.
        Mid$(Anlage_Version, 31, 10) = Date.Now.ToShortDateString()
        Mid$(Anlage_Version, 42, 8) = Date.Now.ToLongTimeString()
        Mid$(Anlage_Version, 51, 2) = "00"     ' PlaKo_Index
        Mid$(Anlage_Version, 54, 2) = "00"     ' SkEx_Index
        Mid$(Anlage_Version, 57, 2) = "00"     ' DsKo_Index
        Mid$(Anlage_Version, 60, 2) = "00"     ' DiPl_Index

        ' Verschiebung der Werte für verschiedene Bildspeichergrößen
        DiffBreite = CShort(BildBreite - 1024)
        ' For example, a 1280 x 1024 screen gives DiffBreite 256 and DiffHöhe 256; a screen
        ' smaller than 1024 x 768 gives negative values that shrink the controls.
        DiffHöhe = CShort(BildHöhe - 768)

        ' Verschiebung der Anzeige-Elemente
        Me.GroupBox4.Width = 885 + DiffBreite
        ' Widths take the full extra width but heights only half the extra height, because
        ' GroupBox4 and GroupBox5 share it and GroupBox5's top moves down by that half. "/"
        ' divides in floating point and CInt rounds halves to even, e.g. DiffHöhe 257 gives 468.5,
        ' stored as 468.
        Me.GroupBox4.Height = CInt(340 + DiffHöhe / 2)
        Me.GroupBox5.Width = 885 + DiffBreite
        Me.GroupBox5.Height = CInt(340 + DiffHöhe / 2)
        Me.GroupBox6.Width = 856 + DiffBreite
        Me.GroupBox6.Height = CInt(300 + DiffHöhe / 2)
        Me.GroupBox7.Width = 856 + DiffBreite
        Me.GroupBox7.Height = CInt(300 + DiffHöhe / 2)
        Me.GroupBox5.Location = New System.Drawing.Point(119, CInt(385 + DiffHöhe / 2))
        Me.HScrollBar1.Width = 856 + DiffBreite
        Me.HScrollBar1.Location = New System.Drawing.Point(8, CInt(316 + DiffHöhe / 2))
        Me.VScrollBar1.Height = CInt(300 + DiffHöhe / 2)
        Me.VScrollBar1.Location = New System.Drawing.Point(862 + DiffBreite, 16)
        Me.HScrollBar2.Width = 856 + DiffBreite
        Me.HScrollBar2.Location = New System.Drawing.Point(8, CInt(316 + DiffHöhe / 2))
        Me.VScrollBar2.Height = CInt(300 + DiffHöhe / 2)
        Me.VScrollBar2.Location = New System.Drawing.Point(862 + DiffBreite, 16)
        ' Button4 moves by the whole DiffHöhe, while the controls in the middle move by half.
        Me.Button4.Location = New System.Drawing.Point(12, 666 + DiffHöhe)
        Me.TextBox10.Location = New System.Drawing.Point(75, CInt(581 + DiffHöhe / 2))
        Me.TextBox11.Location = New System.Drawing.Point(28, CInt(581 + DiffHöhe / 2))
        Me.TextBox12.Location = New System.Drawing.Point(15, CInt(631 + DiffHöhe / 2))
        Me.Label9.Location = New System.Drawing.Point(12, CInt(584 + DiffHöhe / 2))
        Me.Label10.Location = New System.Drawing.Point(60, CInt(584 + DiffHöhe / 2))
        Me.Label11.Location = New System.Drawing.Point(25, CInt(612 + DiffHöhe / 2))
        Me.GroupBox8.Location = New System.Drawing.Point(13, CInt(213 + DiffHöhe / 2))
        Me.GroupBox9.Location = New System.Drawing.Point(13, CInt(385 + DiffHöhe / 2))
        ' The plans are drawn into images of the pictures' designer sizes, made once for the form.
        If Me.PictureBox1.Image Is Nothing Then
            Me.PictureBox1.Image = New System.Drawing.Bitmap(Me.PictureBox1.Width, Me.PictureBox1.Height)
            Me.PictureBox2.Image = New System.Drawing.Bitmap(Me.PictureBox2.Width, Me.PictureBox2.Height)
        End If


        ' Gleisplan und Dienstplan-Name im Titel anzeigen
        GroupBox4.Text = "Gleisplan " & GlAnl_Name


        ' These grey colours disable Button4 through the colour check in Button4_Click. A layout
        ' with BauAuspraegung 2 keeps the button active without a duty plan.
        If DiPla_Index = 0 And BauAuspraegung <> 2 Then
            ' Neuanlage: kein Dienstplan: Generieren deaktivieren
            Me.Button4.ForeColor = Gray
            Me.Button4.BackColor = LightGray
        End If

        ' While this window is open, KzExportForm is the only form flag set to True. KzWunschForm
        ' starts at 0, and the handlers below set it before Close to choose the next window: 1
        ' editor, 2 duty plan, 4 automation, and 0 after an error or Beenden.
        KzEditForm = False
        KzDienstForm = False
        KzExportForm = True
        KzAutoForm = False
        KzWunschForm = 0

        ' === GUID des Layouts für 3D-Darstellung ermitteln ==============================

        GBlock_GUID1_4(0) = 774228194
        ' The four arrays together hold one GUID per index 0 to 3, split into four signed 32-bit
        ' parts; all four parts of an index belong together.
        GBlock_GUID5_8(0) = 1184542157
        GBlock_GUID9_12(0) = -2072760684
        GBlock_GUID13_16(0) = 855207765
        GBlock_GUID1_4(1) = 114822288
        GBlock_GUID5_8(1) = 1184583243
        GBlock_GUID9_12(1) = -1705975617
        GBlock_GUID13_16(1) = -1715716521
        GBlock_GUID1_4(2) = -930485541
        GBlock_GUID5_8(2) = 1151493045
        GBlock_GUID9_12(2) = 1950726570
        GBlock_GUID13_16(2) = 1609682724
        GBlock_GUID1_4(3) = -1333686824
        GBlock_GUID5_8(3) = 1084186109
        GBlock_GUID9_12(3) = 1067000448
        GBlock_GUID13_16(3) = 1493682643

        ' Bog.41 mach.
        BlockTab_Kruemmung(0, 0) = 0
        ' Column 0 of each row is zero and columns 1 and 2 hold one magnitude with both signs.
        ' Rows 0 to 2 follow the turnout order 41, 91, 138 also used in BlockTab_AbzwWinkel.
        BlockTab_Kruemmung(0, 1) = -0.000009999904
        BlockTab_Kruemmung(0, 2) = 0.000009999904
        ' Bog.91 mach.
        BlockTab_Kruemmung(1, 0) = 0
        BlockTab_Kruemmung(1, 1) = -0.00005263187
        BlockTab_Kruemmung(1, 2) = 0.00005263187
        ' Bog.138 mach.
        BlockTab_Kruemmung(2, 0) = 0
        BlockTab_Kruemmung(2, 1) = -0.00009999982
        BlockTab_Kruemmung(2, 2) = 0.00009999982

        ' Index 0 is zero and each following pair holds one magnitude with both signs.
        BlockTab_Kruemmung_SK(0) = 0
        BlockTab_Kruemmung_SK(1) = -0.001745329
        BlockTab_Kruemmung_SK(2) = 0.001745329
        BlockTab_Kruemmung_SK(3) = -0.00114548
        BlockTab_Kruemmung_SK(4) = 0.00114548

        ' Index 0 is zero here too, but the signs group differently: 1 and 2 are negative, 3 and 4
        ' are their positive counterparts.
        BlockTab_HoehenDiff_SK(0) = 0
        BlockTab_HoehenDiff_SK(1) = -572.95
        BlockTab_HoehenDiff_SK(2) = -872.95
        BlockTab_HoehenDiff_SK(3) = 572.95
        BlockTab_HoehenDiff_SK(4) = 872.95

        ' Block Abzweig Winkel    
        ' Bogenweiche 41 mach.
        BlockTab_AbzwWinkel(0, 0, 0) = 1 ' BO41 Gerade LM-RO-Richtung: Einfahrt LM; Ausfahrt LM
        BlockTab_AbzwWinkel(0, 0, 1) = 0
        BlockTab_AbzwWinkel(0, 0, 2) = 0
        BlockTab_AbzwWinkel(0, 0, 3) = 1

        BlockTab_AbzwWinkel(0, 1, 0) = -1 ' BO41 Gerade RO-LM-Richtung: Einfahrt RO; Ausfahrt RO
        BlockTab_AbzwWinkel(0, 1, 1) = 0
        BlockTab_AbzwWinkel(0, 1, 2) = 0
        BlockTab_AbzwWinkel(0, 1, 3) = -1

        ' In each group of four values, element 3 equals element 0, element 2 is the negative of
        ' element 1, and the squares of elements 0 and 1 add up to 1, e.g. 0.9984407² +
        ' 0.05582151² ≈ 1.0000. Rows 4 and 5 are rows 2 and 3 with every sign flipped, up to the
        ' last digits. Keep these relations when changing a value.
        BlockTab_AbzwWinkel(0, 2, 0) = 0.9984407 ' BO41 Abzweig Abzweig -> Linkskurve in (LM-RO-Richtung)von RE nach LI; von RO nach LI; 
        BlockTab_AbzwWinkel(0, 2, 1) = 0.05582151
        BlockTab_AbzwWinkel(0, 2, 2) = -0.05582151
        BlockTab_AbzwWinkel(0, 2, 3) = 0.9984407

        BlockTab_AbzwWinkel(0, 3, 0) = 0.9984407 ' BO41 Abzweig -> Linkskurve in (RO-LM-Richtung) von RE nach LI; von RO nach LI; 
        BlockTab_AbzwWinkel(0, 3, 1) = -0.05582151
        BlockTab_AbzwWinkel(0, 3, 2) = 0.05582151
        BlockTab_AbzwWinkel(0, 3, 3) = 0.9984407

        BlockTab_AbzwWinkel(0, 4, 0) = -0.9984408 ' BO41 Abzweig -> Rechtskurve in (LM-RO-Richtung) von RE nach RE; von RO nach RE; 
        BlockTab_AbzwWinkel(0, 4, 1) = -0.0558213
        BlockTab_AbzwWinkel(0, 4, 2) = 0.0558213
        BlockTab_AbzwWinkel(0, 4, 3) = -0.9984408

        BlockTab_AbzwWinkel(0, 5, 0) = -0.9984408 ' BO41 Abzweig -> Rechtskurve in (RO-LM-Richtung) von RE nach RE; von RO nach RE; 
        BlockTab_AbzwWinkel(0, 5, 1) = 0.0558213
        BlockTab_AbzwWinkel(0, 5, 2) = -0.0558213
        BlockTab_AbzwWinkel(0, 5, 3) = -0.9984408
        ' --------------------------------------------------------------------------------
        ' Bogenweiche 91 mach.
        BlockTab_AbzwWinkel(1, 0, 0) = 1 ' BO91 Gerade LM-RO-Richtung: Einfahrt LM; Ausfahrt LM                    
        BlockTab_AbzwWinkel(1, 0, 1) = 0
        BlockTab_AbzwWinkel(1, 0, 2) = 0
        BlockTab_AbzwWinkel(1, 0, 3) = 1

        BlockTab_AbzwWinkel(1, 1, 0) = -1 ' BO91 Gerade RO-LM-Richtung: Einfahrt RO; Ausfahrt RO
        BlockTab_AbzwWinkel(1, 1, 1) = 0
        BlockTab_AbzwWinkel(1, 1, 2) = 0
        BlockTab_AbzwWinkel(1, 1, 3) = -1

        BlockTab_AbzwWinkel(1, 2, 0) = 0.9937679 ' BO91 Abzweig -> Linkskurve in (LM-RO-Richtung) von RE nach LI; von RO nach LI; 
        BlockTab_AbzwWinkel(1, 2, 1) = 0.1114689
        BlockTab_AbzwWinkel(1, 2, 2) = -0.1114689
        BlockTab_AbzwWinkel(1, 2, 3) = 0.9937679

        BlockTab_AbzwWinkel(1, 3, 0) = 0.9937679 ' BO91 Abzweig -> Linkskurve in (RO-LM-Richtung) von RE nach LI; von RO nach LI; 
        BlockTab_AbzwWinkel(1, 3, 1) = -0.1114689
        BlockTab_AbzwWinkel(1, 3, 2) = 0.1114689
        BlockTab_AbzwWinkel(1, 3, 3) = 0.9937679

        BlockTab_AbzwWinkel(1, 4, 0) = -0.9937679 ' BO91 Abzweig -> Rechtskurve in (LM-RO-Richtung) von RE nach RE; von RO nach RE; 
        BlockTab_AbzwWinkel(1, 4, 1) = -0.1114689
        BlockTab_AbzwWinkel(1, 4, 2) = 0.1114689
        BlockTab_AbzwWinkel(1, 4, 3) = -0.9937679

        BlockTab_AbzwWinkel(1, 5, 0) = -0.9937679 ' BO91 Abzweig -> Rechtskurve in (RO-LM-Richtung) von RE nach RE; von RO nach RE; 
        BlockTab_AbzwWinkel(1, 5, 1) = 0.1114689
        BlockTab_AbzwWinkel(1, 5, 2) = -0.1114689
        BlockTab_AbzwWinkel(1, 5, 3) = -0.9937679
        ' --------------------------------------------------------------------------------
        ' Bogenweiche 138 mach.
        BlockTab_AbzwWinkel(2, 0, 0) = 1 ' BO138 Gerade LM-RO-Richtung: Einfahrt LM; Ausfahrt LM                    
        BlockTab_AbzwWinkel(2, 0, 1) = 0
        BlockTab_AbzwWinkel(2, 0, 2) = 0
        BlockTab_AbzwWinkel(2, 0, 3) = 1

        BlockTab_AbzwWinkel(2, 1, 0) = -1 ' BO138 Gerade RO-LM-Richtung: Einfahrt RO; Ausfahrt RO
        BlockTab_AbzwWinkel(2, 1, 1) = 0
        BlockTab_AbzwWinkel(2, 1, 2) = 0
        BlockTab_AbzwWinkel(2, 1, 3) = -1

        BlockTab_AbzwWinkel(2, 2, 0) = 0.985996 ' BO138 Abzweig -> Linkskurve in (LM-RO-Richtung) von RE nach LI; von RO nach LI; 
        BlockTab_AbzwWinkel(2, 2, 1) = 0.1667688
        BlockTab_AbzwWinkel(2, 2, 2) = -0.1667688
        BlockTab_AbzwWinkel(2, 2, 3) = 0.985996

        BlockTab_AbzwWinkel(2, 3, 0) = 0.985996 ' BO138 Abzweig -> Linkskurve in (RO-LM-Richtung) von RE nach LI; von RO nach LI; 
        BlockTab_AbzwWinkel(2, 3, 1) = -0.1667688
        BlockTab_AbzwWinkel(2, 3, 2) = 0.1667688
        BlockTab_AbzwWinkel(2, 3, 3) = 0.985996

        BlockTab_AbzwWinkel(2, 4, 0) = -0.985996 ' BO138 Abzweig -> Rechtskurve in (LM-RO-Richtung) von RE nach RE; von RO nach RE; 
        BlockTab_AbzwWinkel(2, 4, 1) = -0.1667688
        BlockTab_AbzwWinkel(2, 4, 2) = 0.1667688
        BlockTab_AbzwWinkel(2, 4, 3) = -0.985996

        BlockTab_AbzwWinkel(2, 5, 0) = -0.985996 ' BO138 Abzweig -> Rechtskurve in (RO-LM-Richtung) von RE nach RE; von RO nach RE; 
        BlockTab_AbzwWinkel(2, 5, 1) = 0.1667688
        BlockTab_AbzwWinkel(2, 5, 2) = -0.1667688
        BlockTab_AbzwWinkel(2, 5, 3) = -0.985996

        BlockTab_AbzwWinkel_SK(0, 0) = 1 ' SK Gerade LM-RO-Richtung: Einfahrt LM; Ausfahrt LM
        BlockTab_AbzwWinkel_SK(0, 1) = 0
        BlockTab_AbzwWinkel_SK(0, 2) = 0
        BlockTab_AbzwWinkel_SK(0, 3) = 1

        BlockTab_AbzwWinkel_SK(1, 0) = -1 ' SK Gerade RO-LM-Richtung: Einfahrt RO; Ausfahrt RO
        BlockTab_AbzwWinkel_SK(1, 1) = 0
        BlockTab_AbzwWinkel_SK(1, 2) = 0
        BlockTab_AbzwWinkel_SK(1, 3) = -1

        ' The same relations hold here: -4.431855E-07 is close to zero, so the squares of elements
        ' 0 and 1 again add up to about 1.
        BlockTab_AbzwWinkel_SK(2, 0) = -4.431855E-07 ' SK Abzweig -> Vorwärts von RE nach ZU; von RO nach ZU;
        BlockTab_AbzwWinkel_SK(2, 1) = -1
        BlockTab_AbzwWinkel_SK(2, 2) = 1
        BlockTab_AbzwWinkel_SK(2, 3) = -4.431855E-07

        BlockTab_AbzwWinkel_SK(3, 0) = -4.431855E-07 ' SK Abzweig -> Rückwärts von RE nach AB; von RO nach AB;
        BlockTab_AbzwWinkel_SK(3, 1) = 1
        BlockTab_AbzwWinkel_SK(3, 2) = -1
        BlockTab_AbzwWinkel_SK(3, 3) = -4.431855E-07

        ' Each row begins with its own key, followed by three-digit codes separated by single
        ' spaces. The keys run 000, 001, 010, 011, 020 … 111: the first two digits are the index
        ' divided by 2 and the last digit is the remainder, e.g. index 22 gives 110. All rows are
        ' padded with spaces to 43 characters; keep that width when editing.
        TabFolgeKorrAnf(0) = "000 001 021 041 061 071 081 111            " ' 0
        TabFolgeKorrAnf(1) = "001 000 031 051 060 070 080 110            " ' 1
        TabFolgeKorrAnf(2) = "010 011 040 050 090 091                    " ' 2
        TabFolgeKorrAnf(3) = "011 010 020 030 100 101 110 111            " ' 3
        TabFolgeKorrAnf(4) = "020 011 040 050 090 091                    " ' 4
        TabFolgeKorrAnf(5) = "021 000 031 051 060 070 080 110            " ' 5
        TabFolgeKorrAnf(6) = "030 011 040 050 090 091                    " ' 6
        TabFolgeKorrAnf(7) = "031 001 021 041 061 071 081 111            " ' 7
        TabFolgeKorrAnf(8) = "040 010 020 030 100 101                    " ' 8
        TabFolgeKorrAnf(9) = "041 000 031 051 060 070 080 110            " ' 9
        TabFolgeKorrAnf(10) = "050 010 020 030 100 101                    " ' 10
        TabFolgeKorrAnf(11) = "051 001 021 041 061 071 081 111            " ' 11
        TabFolgeKorrAnf(12) = "060 001 021 041 061 071 081 111            " ' 12
        TabFolgeKorrAnf(13) = "061 000 031 051 060 070 080 110            " ' 13
        TabFolgeKorrAnf(14) = "070 001 021 041 061 071 081 111            " ' 14
        TabFolgeKorrAnf(15) = "071 000 031 051 060 070 080 110            " ' 15
        TabFolgeKorrAnf(16) = "080 001 021 041 061 071 081 111            " ' 16
        TabFolgeKorrAnf(17) = "081 000 031 051 060 070 080 110            " ' 17
        TabFolgeKorrAnf(18) = "090 010 020 030 060 100 101 110 111        " ' 18
        TabFolgeKorrAnf(19) = "091 010 020 030 060 100 101 110 111        " ' 19
        TabFolgeKorrAnf(20) = "100 011 040 050 061 090 091                " ' 20
        TabFolgeKorrAnf(21) = "101 011 040 050 061 090 091                " ' 21
        TabFolgeKorrAnf(22) = "110 011 001 021 041 061 071 081 090 091 111" ' 22
        TabFolgeKorrAnf(23) = "111 011 000 031 051 060 070 080 090 091 110" ' 23

        ' Same layout and keys as TabFolgeKorrAnf, but padded to 35 characters, e.g. index 12 has
        ' key 060.
        TabFolgeKorrEnd(0) = "000 001 030 050 061 071 081 111    " ' 0
        TabFolgeKorrEnd(1) = "001 000 020 040 060 070 080 110    " ' 1
        TabFolgeKorrEnd(2) = "010 011 021 031 090 091            " ' 2
        TabFolgeKorrEnd(3) = "011 010 041 051 100 101 110 111    " ' 3
        TabFolgeKorrEnd(4) = "020 001 030 050 061 071 081 111    " ' 4
        TabFolgeKorrEnd(5) = "021 010 041 051 100 101            " ' 5
        TabFolgeKorrEnd(6) = "030 010 020 040 060 070 080 110    " ' 6
        TabFolgeKorrEnd(7) = "031 010 041 051 100 101            " ' 7
        TabFolgeKorrEnd(8) = "040 001 030 050 061 071 081 111    " ' 8
        TabFolgeKorrEnd(9) = "041 011 021 031 090 091            " ' 9
        TabFolgeKorrEnd(10) = "050 000 020 040 060 070 080 110    " ' 10
        TabFolgeKorrEnd(11) = "051 011 021 031 090 091            " ' 11
        TabFolgeKorrEnd(12) = "060 001 030 050 061 071 081 091 111" ' 12
        TabFolgeKorrEnd(13) = "061 000 020 040 060 070 080 090 110" ' 13
        TabFolgeKorrEnd(14) = "070 001 030 050 061 071 081 111    " ' 14
        TabFolgeKorrEnd(15) = "071 000 020 040 060 070 080 110    " ' 15
        TabFolgeKorrEnd(16) = "080 001 030 050 061 071 081 111    " ' 16
        TabFolgeKorrEnd(17) = "081 000 020 040 060 070 080 110    " ' 17
        TabFolgeKorrEnd(18) = "090 010 041 051 061 100 101        " ' 18
        TabFolgeKorrEnd(19) = "091 010 041 051 060 100 101        " ' 19
        TabFolgeKorrEnd(20) = "100 011 021 031 090 091            " ' 20
        TabFolgeKorrEnd(21) = "101 011 021 031 090 091            " ' 21
        TabFolgeKorrEnd(22) = "110 011 001 030 050 061 071 081    " ' 22
        TabFolgeKorrEnd(23) = "111 011 000 020 040 060 070 080    " ' 23


        ' =================================================================

        GrPlanTab = 1200
        GrPlanQua = 12
        ' den Benutzer soll nicht die KoorSysVers anzeigen sondern die Stellung der Bildlaufleisten
        Dim PicBoxPos As System.Drawing.Point = New System.Drawing.Point(CInt(-230 + DiffBreite / 2), CInt(-520 + DiffHöhe / 2))

        ' Bildlaufleisten auf Standard-Werte setzen
        HScrollBar1.Maximum = CInt(1007 - DiffBreite)
        If HScrollBar1.Maximum < 1 Then
            HScrollBar1.Maximum = 1
        End If
        VScrollBar1.Maximum = CInt(1034 - DiffHöhe)
        If VScrollBar1.Maximum < 1 Then
            VScrollBar1.Maximum = 1
        End If
        ' For example, DiffBreite 256 gives Maximum 751 and Value 376, because CInt rounds 375.5
        ' to the even neighbour.
        HScrollBar1.Value = CInt(HScrollBar1.Maximum / 2)
        ' 517 is half of 1034, so this equals half of the unclamped Maximum, e.g. DiffHöhe 256
        ' gives 389 of 778. Beyond a DiffHöhe of 1034 it is negative, but the negative Maximum set
        ' above has lowered Minimum with it, so it stays within range.
        VScrollBar1.Value = CInt(517.0# - DiffHöhe / 2)
        PictureBox1.Location = PicBoxPos

        ' bei allen künftigen anderen Merkmalen des Gleisplanes die vergrößerte Version
        HScrollBar2.Maximum = CInt(2212 - DiffBreite)
        If HScrollBar2.Maximum < 1 Then
            HScrollBar2.Maximum = 1
        End If
        VScrollBar2.Maximum = CInt(1034 - DiffHöhe)
        If VScrollBar2.Maximum < 1 Then
            VScrollBar2.Maximum = 1
        End If

        HScrollBar2.Value = 0
        VScrollBar2.Value = 0

        P01_AnzeigeBereicheGrundst()

        P02_AnlagenDateiAnzeigen()

        ' Gleis-Anzahl und Art der Flags ermitteln 
        P65_BlockParameterLesen()
        ' nur, wenn notwendig
        If SParmWinkel <> GlAnl_Winkel Then
            P03_BlockParameterLesen()
        End If

        AdrHoechsteY_InSKM = 0

        ' Only the text colour changes; the menu item stays enabled and its click handler still
        ' runs.
        If DiPla_Index = 0 Then
            GrundDatenTemporärÄndernToolStripMenuItem.ForeColor = Color.LightGray
        Else
            GrundDatenTemporärÄndernToolStripMenuItem.ForeColor = Color.Black
        End If

    End Sub


    '======================================================

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' zurück zum Gleis-Plan-Editor

        Beep()
        Dim Antwort As DialogResult
        ' Button1 (Yes) is the default, so Enter confirms leaving and gives up the duty plan.
        Antwort = MessageBox.Show("Mit der Rückkehr in den Gleis-Plan-Editor geht zwangläufig ein möglicherweise vorhandener Dienst-Plan zu dieser Anlage verloren! Grund: nach einer Änderung am Gleis-Plan würde dieser nicht mehr zum Dienstplan passen! Möchten Sie trotzdem fortfahren?", "Frage", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        If Antwort = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        KzWunschForm = 1
        Close()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' zum Dienstplan

        KzWunschForm = 2
        Close()

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' zum Automodul

        KzWunschForm = 4
        Close()

    End Sub

    ''' <summary>
    ''' This runs track blocks, then control routes and blocks, then contacts, stopping at the first
    ''' KzFehler, and ends with Form11.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Track- Signal- und Kontakt-Kreis-Objekte erzeugen
        Dim WiderspruchGefunden As Boolean
        ' The button's back colour is its only enabled flag. Form10_Load, a found contradiction
        ' and a started generation set it to LightGray, and this check then turns clicks away, so
        ' changing these colours elsewhere changes the behaviour.
        If Button4.BackColor = LightGray Then
            Beep()
            Exit Sub
        End If

        KzFehler = False
        ' P74 reads 0 as "no contact placed on this start track yet": cleared per run, so every run
        ' on the same layout writes the same contacts.
        ReDim StaZi_KontaktAdr(25)
        ' ohne egal welchen Dienstplan geht es nicht
        If BauAuspraegung <> 2 Then
            If DiPla_Index < 1 Then
                ' kein Dienstplan
                Windows.Forms.MessageBox.Show("Der Export einer Gleisanlage ohne jegliche Dienstanweisung ist nicht möglich", "Hinweis", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information, Windows.Forms.MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        End If

        ' Dienstplan auf Widersprüche prüfen
        P71_DienstplanWiderspruechePruefen("G"c, WiderspruchGefunden)
        If WiderspruchGefunden Then
            ' Fehler-Meldung
            Beep()
            ' After a contradiction the button stays grey, so later clicks only beep until the
            ' window is loaded again.
            Button4.BackColor = LightGray
            Button4.ForeColor = Gray
            Dim DialogBox27 As New Form27
            ' BG1078
            DialogBox27.ShowDialog()            ' show as modal dialog
            Exit Sub
        End If

        ' The button is greyed before generation so that a second click only beeps. Refresh
        ' repaints it now because the generation runs on the UI thread and blocks painting until
        ' it returns.
        Button4.BackColor = LightGray
        Button4.ForeColor = Gray
        Button4.Refresh()

        P04_GleisBloeckeGenerieren()
        If KzFehler Then
            ' bei Fehler oder Abbruch zurück zum Gleis-Plan-Editor
            KzWunschForm = 0
            ' Close does not leave this method, so Exit Sub is needed to keep the later generation
            ' steps from running.
            Close()
            Exit Sub
        End If

        ' BauAuspraegung 2 builds only the track blocks, 1 and above skip the contacts, and only 0
        ' runs every step.
        If BauAuspraegung = 2 Then

        Else    ' nur bei nicht_Fahrstrasse und evtl. 3-Zug

            P20_SteuerStrecken()
            If KzFehler Then
                ' bei Fehler oder Abbruch zurück zum Gleis-Plan-Editor
                KzWunschForm = 0
                Close()
                Exit Sub
            End If

            P50_SteuerBloeckeGenerieren()
            If KzFehler Then
                ' bei Fehler oder Abbruch zurück zum Gleis-Plan-Editor
                KzWunschForm = 0
                Close()
                Exit Sub
            End If

            If BauAuspraegung > 0 Then
                ' kein VKK und kein Kontakten und keine Schaltautadressen bei Fahrstraße und nicht_Fahrstrasse_3-Zug

            Else
                ' KzFehler is checked only up to this step; after P92_AdressenSchaltautos and
                ' P90_KontakteAusgeben, Form11 is shown without a further check.
                P70_KontakteGenerieren()
                If KzFehler Then
                    ' bei Fehler oder Abbruch zurück zum Gleis-Plan-Editor
                    KzWunschForm = 0
                    Close()
                    Exit Sub
                End If

                ' SkEx_SchaltAdr für Schaltautos generieren, (nur wenn Automodul vorhandnen sind)
                P92_AdressenSchaltautos()

                ' Kontaktstellung ausgeben ( KZ )
                P90_KontakteAusgeben()

            End If
        End If

        ' keine Fehler gefunden

        Dim DialogBox11 As New Form11
        ' BG1074

        ' show as modal dialog
        DialogBox11.ShowDialog()

    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        ' Moving the picture by the negated value scrolls its content; Value 0 shows its left
        ' edge.
        PictureBox1.Left = -(HScrollBar1.Value)
    End Sub

    Private Sub HScrollBar2_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar2.Scroll
        PictureBox2.Left = -(HScrollBar2.Value)
    End Sub

    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        PictureBox1.Top = -(VScrollBar1.Value)
    End Sub

    Private Sub VScrollBar2_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar2.Scroll
        PictureBox2.Top = -(VScrollBar2.Value)
    End Sub

    ''' <summary>
    ''' Despite its caption, this item does not close the window: it reloads the layout, rereads the
    ''' block parameters and stamps the version again.
    ''' </summary>
    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        ' Ende PlanExport
        ' Version: EX, Datum, Uhrzeit
        P80_AnlageEinlesen()

        P65_BlockParameterLesen()

        ' These are the same fixed positions as in Form10_Load; keep both in step. The stamp comes
        ' after P80_AnlageEinlesen, so it is what Anlage_Version holds after the reload.
        Mid$(Anlage_Version, 28, 12) = "EX"
        Mid$(Anlage_Version, 31, 10) = Date.Now.ToShortDateString()
        Mid$(Anlage_Version, 42, 8) = Date.Now.ToLongTimeString()
        Mid$(Anlage_Version, 51, 2) = "00"     ' PlaKo_Index
        Mid$(Anlage_Version, 54, 2) = "00"     ' SkEx_Index
        Mid$(Anlage_Version, 57, 2) = "00"     ' DsKo_Index
        Mid$(Anlage_Version, 60, 2) = "00"     ' DiPl_Index

    End Sub

    Private Sub BeendenToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem1.Click
        KzWunschForm = 0
        Me.Close()
    End Sub

    Private Sub GrundDatenTemporärÄndernToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrundDatenTemporärÄndernToolStripMenuItem.Click
        ' Grunddaten temporär ändern

        Dim DialogBox4 As New Form4
        ' BG1066
        DialogBox4.ShowDialog()

        ' nur, wenn notwendig
        If SParmWinkel <> GlAnl_Winkel Then
            ' As in Form10_Load, the parameters are reread only when the angle differs once the
            ' dialog has closed.
            P03_BlockParameterLesen()
        End If

    End Sub


#End Region 'Methoden

    '=================================================================

    Private Sub GleisLängenBerechnungToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GleisLängenBerechnungToolStripMenuItem.Click
        Dim DialogBox23 As New Form23
        ' BG1063
        DialogBox23.ShowDialog()

    End Sub

    '=================================================================

    Private Sub HandbuchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HandbuchToolStripMenuItem.Click
        ' nur wenn PDF-Reader vorhanden
        If File.Exists(Pfad_PDF) Then
            ' File.Exists checks the reader program at Pfad_PDF, not the manual. The manual path
            ' is passed to it as an argument, and Pfad_PlanEx must end with a directory separator
            ' because it is joined by plain concatenation.
            Process.Start(Pfad_PDF, Chr(34) & Pfad_PlanEx & "PlanExKuAnEx.pdf" & Chr(34))
        Else
            P92_TextHandbuchReaderFehlt()
        End If
    End Sub

    Private Sub ProgrammInfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgrammInfoToolStripMenuItem.Click
        ' nur wenn PDF-Reader vorhanden
        If File.Exists(Pfad_PDF) Then
            Process.Start(Pfad_PDF, Chr(34) & Pfad_PlanEx & "PlanEx.pdf" & Chr(34))
        Else
            P92_TextHandbuchReaderFehlt()
        End If
    End Sub

    Private Sub InfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoToolStripMenuItem.Click
        Dim DialogBox22 As New Form22
        ' BG1062
        DialogBox22.ShowDialog()

    End Sub


    Private Sub DarkTrainToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DarkTrainToolStripMenuItem.Click
        ' Unlike the manual items, there is no existence check here; Process.Start throws when the
        ' path cannot be started.
        Process.Start(Pfad_DarkTr)
    End Sub

End Class
