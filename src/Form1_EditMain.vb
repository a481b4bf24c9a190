Public Class Form1_EditMain

    ''' <summary>
    ''' Runs on every ShowDialog of the editor. The grid is set up by P00 only on first use: before
    ''' any layout was made or loaded GlAnl_Name is still Nothing (P57 sets "[Neu]").
    ''' </summary>
    Private Sub Form1_EditMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Nur der Editor ist aktiv; die Module-Buttons setzen KzWunschForm vor dem Close
        KzEditForm = True
        KzDienstForm = False
        KzExportForm = False
        KzAutoForm = False
        KzWunschForm = 0

        ' Verschiebung der Werte für verschiedene Bildspeichergrößen (wie Form10_Export)
        DiffBreite = CShort(BildBreite - 1024)
        DiffHöhe = CShort(BildHöhe - 768)
        Me.ClientSize = New System.Drawing.Size(1016 + DiffBreite, 740 + DiffHöhe)
        Me.GroupBox4.Size = New System.Drawing.Size(666 + DiffBreite, 604 + DiffHöhe)
        Me.Panel1.Size = New System.Drawing.Size(638 + DiffBreite, 567 + DiffHöhe)
        Me.VScrollBar1.Location = New System.Drawing.Point(646 + DiffBreite, 16)
        Me.VScrollBar1.Height = 567 + DiffHöhe
        Me.HScrollBar3.Location = New System.Drawing.Point(8, 583 + DiffHöhe)
        Me.HScrollBar3.Width = 638 + DiffBreite
        Me.GroupBox5.Location = New System.Drawing.Point(266, 634 + DiffHöhe)

        If GlAnl_Name Is Nothing Then P00_GrundstGleisanlage(Me)

        ' Auswahl-, Kopier- und Dreh-Buttons in Grundstellung
        If Symbol_Auswahl = 255 Then P04_SymboleAuswahlGrundst(Me) Else P06_GrundstMark(Me)
        P09_KopierSymboleGrundst(Me)
        P14_DrehSymboleGrundst(Me)
        Posx_Alt = 255
        Posy_Alt = 255
        BlockModusToolStripMenuItem.Checked = False

        P01_PlanAufbauen()
        P02_AnlagenDatenAnzeigen()

    End Sub

    ''' <summary>
    ''' Zoom values (P10), a new plan bitmap of 101 x GrPlanQua px, ground squares (P11) and the
    ''' placed symbols (P12).
    ''' </summary>
    Private Sub P01_PlanAufbauen()
        Dim BildAlt As System.Drawing.Image = PictureBox8.Image

        P10_ZoomStufenEinst(Me)
        PictureBox8.Size = New System.Drawing.Size(101 * GrPlanQua, 101 * GrPlanQua)
        PictureBox8.Image = New System.Drawing.Bitmap(101 * GrPlanQua, 101 * GrPlanQua)
        ' Pfeil = ein Quadrat, Seitenklick = der sichtbare Teil; der Schieber reicht genau bis zum Planende
        HScrollBar3.Maximum = 101 * GrPlanQua - 1
        HScrollBar3.SmallChange = GrPlanQua
        HScrollBar3.LargeChange = Panel1.Width
        VScrollBar1.Maximum = 101 * GrPlanQua - 1
        VScrollBar1.SmallChange = GrPlanQua
        VScrollBar1.LargeChange = Panel1.Height
        If BildAlt IsNot Nothing Then BildAlt.Dispose()
        P11_EditBereichGrundst(Me)
        P12_EditBereichFuellen(Me)

        If ZoomStufe < 3 Then ZoomPlusToolStripMenuItem.Image = Sym_ZoomPlus_Aktiv Else ZoomPlusToolStripMenuItem.Image = Sym_ZoomPlus_Deakt
        If ZoomStufe > 0 Then ZoomMinusToolStripMenuItem.Image = Sym_ZoomMinus_Aktiv Else ZoomMinusToolStripMenuItem.Image = Sym_ZoomMinus_Deakt
    End Sub

    ''' <summary>
    ''' Layout name and figures, in the formats P26 and P19 use.
    ''' </summary>
    Private Sub P02_AnlagenDatenAnzeigen()
        GroupBox4.Text = GlAnl_Name
        TextBox1.Text = Format$(GlAnl_LaengeBahnst, "###0.000")
        Select Case GlAnl_Winkel
            Case 0
                TextBox2.Text = "3,2 (1000)"
            Case 1
                TextBox2.Text = "6,4 (190)"
            Case Else
                TextBox2.Text = "9,6 (100)"
        End Select
        TextBox3.Text = GlAnl_LaengeAkt.ToString("###0.000")
        TextBox4.Text = GlAnl_BreiteAkt.ToString("###0.000")
        TextBox5.Text = Format$(GlAnl_LaengeObj / 100, "0.000")
        TextBox6.Text = GlAnl_AnzGleiseAkt.ToString("###0")
        TextBox7.Text = Format$(GlAnl_GlHoehe / 100, "###0.00")
        TextBox8.Text = GlAnl_Stil
    End Sub

    ''' <summary>
    ''' Chooses symbol s for placing; a second click on the chosen symbol deselects it, so that
    ''' plan clicks select cells again.
    ''' </summary>
    Private Sub P03_SymbolWaehlen(ByVal s As Byte)
        If Symbol_Auswahl = s Then
            Symbol_Auswahl = 255
            P04_SymboleAuswahlGrundst(Me)
        Else
            Symbol_Auswahl = s
            P06_GrundstMark(Me)
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected cell to its neighbour dx, dy when P13 left copy direction k active.
    ''' </summary>
    Private Sub P04_SymbolKopieren(ByVal k As Byte, ByVal dx As Short, ByVal dy As Short)
        If Not KoSym_KzAktiviert(k) Then
            Beep()
            Exit Sub
        End If
        P05_SymbolKopieren(Me, dx, dy)
        If Not KzBauStop Then P19_EditStatistik(Me, GlAnl_GleisSymbol(Posx, Posy))
        Posx_Alt = Posx
        Posy_Alt = Posy
        PictureBox8.Refresh()
    End Sub

    ''' <summary>
    ''' Turns the selected cell to orientation r (P16). With a marked block (both corners, no target
    ''' yet) Button19 and Button20 mirror the block instead, as P30 shows by their pictures.
    ''' </summary>
    Private Sub P05_Drehen(ByVal r As Byte)
        If Not DrSym_KzAktiviert(r) Then
            Beep()
            Exit Sub
        End If
        If Blockx_High <> 255 And BloZix = 255 Then
            If r = 2 Then P35_BlockHorizontalSpiegeln(Me) Else P36_BlockVertikalSpiegeln(Me)
            P32_BlockMarkLoeschen(Me)
            P33_BlockAdressenLoeschen()
            P14_DrehSymboleGrundst(Me)
        Else
            P16_DrehenPlanQuadrat(Me, r)
            P15_AktivierungDrehButtons(Me)
        End If
        KzVeraendert = True
        PictureBox8.Refresh()
    End Sub

    ''' <summary>
    ''' Opens a layout file (after the OpenFileDialog): clears the tables and the duty plan, reads the
    ''' file (P53 honours KzEditForm) and redraws plan and figures.
    ''' </summary>
    Friend Sub P06_AnlageOeffnen(ByVal Datei As String)
        P57_GleisTabellenGrundstellen()
        P55_DienstPlanLoeschen()
        P53_AnlagenLaden(Datei)
        P09_KopierSymboleGrundst(Me)
        P14_DrehSymboleGrundst(Me)
        Posx_Alt = 255
        Posy_Alt = 255
        P01_PlanAufbauen()
        P19_EditStatistik(Me, 0)
        P02_AnlagenDatenAnzeigen()
    End Sub

    ''' <summary>
    ''' Saves as P26 does: P12, then P51 (copy/rotate reset, validation P52, P56 writes
    ''' Anlagen\Name.plx).
    ''' </summary>
    Private Sub P07_AnlageSpeichern()
        P12_EditBereichFuellen(Me)
        GlAnl_PfadName = Pfad_PlanEx & "Anlagen\" & GlAnl_Name & ".plx"
        P51_AnlagenDateiSchreiben(Me)
    End Sub

    '--- Symbol-Palette (Symbol 0..11 auf Button1..12, 12..15 auf Button25..28)
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        P03_SymbolWaehlen(0)
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        P03_SymbolWaehlen(1)
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        P03_SymbolWaehlen(2)
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        P03_SymbolWaehlen(3)
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        P03_SymbolWaehlen(4)
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        P03_SymbolWaehlen(5)
    End Sub
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        P03_SymbolWaehlen(6)
    End Sub
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        P03_SymbolWaehlen(7)
    End Sub
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        P03_SymbolWaehlen(8)
    End Sub
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        P03_SymbolWaehlen(9)
    End Sub
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        P03_SymbolWaehlen(10)
    End Sub
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        P03_SymbolWaehlen(11)
    End Sub
    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        P03_SymbolWaehlen(12)
    End Sub
    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click
        P03_SymbolWaehlen(13)
    End Sub
    Private Sub Button27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button27.Click
        P03_SymbolWaehlen(14)
    End Sub
    Private Sub Button28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button28.Click
        P03_SymbolWaehlen(15)
    End Sub

    '--- Ausrichtung: West/Ost und Links/Rechts (P02 dreht alle Symbolbilder)
    Private Sub RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged
        ' Während InitializeComponent (noch ohne Symbolbilder) nichts drehen
        If Not IsHandleCreated OrElse Not CType(sender, RadioButton).Checked Then Exit Sub
        If RadioButton1.Checked Then GlSym_OstWest = "W"c Else GlSym_OstWest = "O"c
        If RadioButton3.Checked Then GlSym_LinksRechts = "L"c Else GlSym_LinksRechts = "R"c
        P02_SymbolAuswahl_Drehen(Me)
        If Symbol_Auswahl <> 255 Then P06_GrundstMark(Me)
    End Sub

    ''' <summary>
    ''' The cell is e.X \ GrPlanQua, e.Y \ GrPlanQua. In block mode each click goes to P30; with a
    ''' symbol chosen P07 places it, otherwise the cell is selected for copy, rotate and delete.
    ''' </summary>
    Private Sub PictureBox8_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox8.MouseClick
        Posx = CByte(e.X \ GrPlanQua)
        Posy = CByte(e.Y \ GrPlanQua)

        If BlockModusToolStripMenuItem.Checked Then
            P30_BlockEdit(Me)
            PictureBox8.Refresh()
            Exit Sub
        End If

        ' bisherige Markierung aufheben
        If Posx_Alt <> 255 Then P08_QuadMarkAendern(Me, Posx_Alt, Posy_Alt, 0)

        If Symbol_Auswahl <> 255 Then
            P07_SymbolEinfügen(Me)
            If Not KzBauStop Then P19_EditStatistik(Me, Symbol_Auswahl)
        ElseIf GlAnl_GleisSymbol(Posx, Posy) <> 255 Then
            P08_QuadMarkAendern(Me, Posx, Posy, 1)
            P13_AktivierungKopierButtons(Me)
            P15_AktivierungDrehButtons(Me)
        Else
            P09_KopierSymboleGrundst(Me)
            P14_DrehSymboleGrundst(Me)
        End If
        Posx_Alt = Posx
        Posy_Alt = Posy
        PictureBox8.Refresh()
    End Sub

    '--- Kopieren in 8 Richtungen (Flag-Index und Richtung wie P13 sie an den Rändern sperrt)
    Private Sub Button37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button37.Click
        P04_SymbolKopieren(0, -1, -1)
    End Sub
    Private Sub Button38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button38.Click
        P04_SymbolKopieren(1, 1, -1)
    End Sub
    Private Sub Button39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button39.Click
        P04_SymbolKopieren(2, -1, 1)
    End Sub
    Private Sub Button40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button40.Click
        P04_SymbolKopieren(3, 1, 1)
    End Sub
    Private Sub Button33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button33.Click
        P04_SymbolKopieren(4, -1, 0)
    End Sub
    Private Sub Button34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button34.Click
        P04_SymbolKopieren(5, 0, -1)
    End Sub
    Private Sub Button35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button35.Click
        P04_SymbolKopieren(6, 1, 0)
    End Sub
    Private Sub Button36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button36.Click
        P04_SymbolKopieren(7, 0, 1)
    End Sub

    '--- Löschen (P25 piept selbst, wenn KzLoeschen aus ist)
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        If KzLoeschen Then KzVeraendert = True
        P25_ObjekteLoeschen(Me)
        PictureBox8.Refresh()
    End Sub

    '--- Drehen in die Ausrichtungen 0..3
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        P05_Drehen(0)
    End Sub
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        P05_Drehen(1)
    End Sub
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        P05_Drehen(2)
    End Sub
    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        P05_Drehen(3)
    End Sub

    Private Sub HScrollBar3_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar3.Scroll
        PictureBox8.Left = -(HScrollBar3.Value)
    End Sub

    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        PictureBox8.Top = -(VScrollBar1.Value)
    End Sub

    '--- Menü Datei
    Private Sub NeuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NeuToolStripMenuItem.Click
        P26_MenueNeu(Me)
        Posx_Alt = 255
        Posy_Alt = 255
        P09_KopierSymboleGrundst(Me)
        P14_DrehSymboleGrundst(Me)
    End Sub

    Private Sub ÖffnenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ÖffnenToolStripMenuItem.Click
        OpenFileDialog1.InitialDirectory = Pfad_PlanEx & "Anlagen"
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            P06_AnlageOeffnen(OpenFileDialog1.FileName)
        End If
    End Sub

    Private Sub SpeichernToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeichernToolStripMenuItem.Click
        ' Eine noch unbenannte Anlage bekommt ihren Namen über "Speichern unter"
        If GlAnl_Name = "[Neu]" Then
            SpeichernUnterToolStripMenuItem_Click(sender, e)
        Else
            P07_AnlageSpeichern()
        End If
    End Sub

    Private Sub SpeichernUnterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeichernUnterToolStripMenuItem.Click
        SaveFileDialog1.InitialDirectory = Pfad_PlanEx & "Anlagen"
        SaveFileDialog1.FileName = GlAnl_Name
        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' P50 sucht die Pfadstufe "Anlagen\"; Mono liefert den Pfad mit "/"
            SaveFileDialog1.FileName = SaveFileDialog1.FileName.Replace("/"c, "\"c)
            ' Nach der Ablehnung des Pfades durch P50 (kein "Anlagen\") wird nichts geschrieben
            P50_SaveFileDialog1(Me)
            If InStr(GlAnl_PfadName, "Anlagen\") > 0 Then P51_AnlagenDateiSchreiben(Me)
        End If
    End Sub

    Private Sub BlockModusToolStripMenuItem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlockModusToolStripMenuItem.CheckedChanged
        ' Beim Wechsel wird ein halb markierter Block aufgegeben
        P32_BlockMarkLoeschen(Me)
        P33_BlockAdressenLoeschen()
        P09_KopierSymboleGrundst(Me)
        P14_DrehSymboleGrundst(Me)
        If PictureBox8.Image IsNot Nothing Then PictureBox8.Refresh()
    End Sub

    Private Sub ZoomPlusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomPlusToolStripMenuItem.Click
        If ZoomStufe >= 3 Then
            Beep()
            Exit Sub
        End If
        ZoomStufe = CByte(ZoomStufe + 1)
        P01_PlanAufbauen()
    End Sub

    Private Sub ZoomMinusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomMinusToolStripMenuItem.Click
        If ZoomStufe = 0 Then
            Beep()
            Exit Sub
        End If
        ZoomStufe = CByte(ZoomStufe - 1)
        P01_PlanAufbauen()
    End Sub

    '--- Menü Wechseln (FormHandling öffnet das gewünschte Modul nach dem Close)
    Private Sub ZumDienstplanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZumDienstplanToolStripMenuItem.Click
        KzWunschForm = 2
        Close()
    End Sub

    Private Sub ZumExportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZumExportToolStripMenuItem.Click
        KzWunschForm = 3
        Close()
    End Sub

    Private Sub ZurAutomatikToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZurAutomatikToolStripMenuItem.Click
        KzWunschForm = 4
        Close()
    End Sub

    Private Sub ZumHauptmenüToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZumHauptmenüToolStripMenuItem.Click
        KzWunschForm = 0
        Close()
    End Sub

End Class
