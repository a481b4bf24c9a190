' Draws a track-layout grid into two picture boxes and shows the grid cell under the mouse. It
' also loads block parameters from text files into the SBlock arrays and exports the layout as
' binary .bl6 block files. P04 drives the export in this order: it clears the SteuStr tables,
' calls P63 and P62, then for each of the AnzBl blocks runs P05 for running ids and signal
' numbers, followed by P09 to write that block's file. P01 and P02 draw onto the existing
' PictureBox images, so those images must be set before either runs. The GlAnl_, GlSym_, SteuStr_
' and Rahmen_ fields are shared state read and written across these steps.
Partial Public Class Form10_Export
    Inherits System.Windows.Forms.Form

    '###################

    Private Sub EEPShopToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EEPShopToolStripMenuItem.Click
        ' Hands the value of Pfad_Shop to the shell, which opens it with its associated program;
        ' Process.Start throws if the value cannot be opened.
        System.Diagnostics.Process.Start(Pfad_Shop)
    End Sub

    Private Sub LorvivansHomePageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LorvivansHomePageToolStripMenuItem.Click
        ' Opens Pfad_FM through the shell, the same way as the other menu item.
        System.Diagnostics.Process.Start(Pfad_FM)
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim Xk As Byte = 0
        Dim Yk As Byte = 0
        Dim SteuStrNr As Short

        ' Green marks the readouts as coming from PictureBox1; the PictureBox2 handler fills the
        ' same fields in red.
        Label9.ForeColor = Color.Green
        Label10.ForeColor = Color.Green
        Label11.ForeColor = Color.Green
        TextBox10.ForeColor = Color.Green
        TextBox11.ForeColor = Color.Green
        TextBox12.ForeColor = Color.Green

        ' Each grid cell is 12 pixels square, so integer division gives the cell column and row,
        ' e.g. e.X = 130 gives column 10.
        Xk = e.X \ 12
        Yk = e.Y \ 12
        ' Linear cell number is row times 255 plus column, e.g. column 10 in row 2 gives 520.
        SteuStrNr = Yk * 255 + Xk
        TextBox11.Text = Xk.ToString("000")
        TextBox10.Text = Yk.ToString("000")
        TextBox12.Text = SteuStrNr.ToString("00000")

    End Sub

    Private Sub PictureBox2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseMove
        Dim Xk As Byte = 0
        Dim Yk As Byte = 0
        Dim SteuStrNr As Short

        Label9.ForeColor = Color.Red
        Label10.ForeColor = Color.Red
        Label11.ForeColor = Color.Red
        TextBox10.ForeColor = Color.Red
        TextBox11.ForeColor = Color.Red
        TextBox12.ForeColor = Color.Red

        Xk = e.X \ 12
        Yk = e.Y \ 12
        SteuStrNr = Yk * 255 + Xk
        TextBox11.Text = Xk.ToString("000")
        TextBox10.Text = Yk.ToString("000")
        TextBox12.Text = SteuStrNr.ToString("00000")

        ' The region lookup runs only when all three low X bounds are non-zero; if any is zero the
        ' plain cell number shown above stays.
        If SteuStr_SetzeX_Low = 0 Or SteuStr_LoeseX_Low = 0 Or SteuStr_MainX_Low = 0 Then
        Else
            Dim SKS_Low, SKS_High, SKR_Low, SKR_High, SKM_Low, SKM_High As Short
            ' Each region's corner cells are converted with the same row*255+column formula, so
            ' the cursor's linear number can be range-compared against them.
            SKS_Low = SteuStr_SetzeY_Low * 255 + SteuStr_SetzeX_Low
            SKS_High = SteuStr_SetzeY_High * 255 + SteuStr_SetzeX_High
            SKR_Low = SteuStr_LoeseY_Low * 255 + SteuStr_LoeseX_Low
            SKR_High = SteuStr_LoeseY_High * 255 + SteuStr_LoeseX_High
            SKM_Low = SteuStr_MainY_Low * 255 + SteuStr_MainX_Low
            SKM_High = SteuStr_MainY_High * 255 + SteuStr_MainX_High
            SteuStrNr = Yk * 255 + Xk
            ' The linear range alone also takes in cells right of the region on its middle rows,
            ' so Xk is capped by the high X too. Example: a region from (5,2) to (20,4) spans
            ' 515..1040, and cell (30,3) = 795 falls in range but is rejected because 30 > 20. The
            ' regions are tested in the order SKS, SKR, Main, and the first match wins.
            If SteuStrNr >= SKS_Low And SteuStrNr <= SKS_High And Xk <= SteuStr_SetzeX_High Then
                Label11.Text = "SKS-Str.Nr."
                ' Inside a region the number stored for that cell replaces the linear number.
                TextBox12.Text = SteuStr_StrNr_SKS(Xk, Yk).ToString("####0")
            ElseIf SteuStrNr >= SKR_Low And SteuStrNr <= SKR_High And Xk <= SteuStr_LoeseX_High Then
                Label11.Text = "SKR-Str.Nr."
                TextBox12.Text = SteuStr_StrNr_SKR(Xk, Yk).ToString("####0")
            ElseIf SteuStrNr >= SKM_Low And SteuStrNr <= SKM_High And Xk <= SteuStr_MainX_High Then
                Label11.Text = "Main-Str.Nr."
                TextBox12.Text = SteuStr_StrNr_SKM(Xk, Yk).ToString("####0")
            Else
                ' Outside every region the label reverts and the linear cell number is shown
                ' again.
                Label11.Text = "Quadrat"
                TextBox12.Text = SteuStrNr.ToString("00000")
            End If
        End If
    End Sub

    '###################

    Private Sub P01_AnzeigeBereicheGrundst()

        Dim g As Graphics = Graphics.FromImage(PictureBox1.Image)

        Dim x As Short
        Dim y As Short
        Dim Gr_dat_cnt As Byte = 0

        ' Tiles GlSym_Grund(0) in steps of GrPlanQua; the bounds are inclusive, so a tile is also
        ' placed at GrPlanTab itself.
        For x = 0 To GrPlanTab Step GrPlanQua
            For y = 0 To GrPlanTab Step GrPlanQua
                g.DrawImage(GlSym_Grund(Gr_dat_cnt), x, y)
            Next
        Next
        ' Drawing into the Image does not repaint the control, so Refresh is needed for the change
        ' to appear.
        PictureBox1.Refresh()

        g.Dispose()
        ' The graphics of the first image is disposed before reuse. PictureBox2 is tiled over an
        ' area 2400 pixels larger in each direction.
        g = Graphics.FromImage(PictureBox2.Image)

        Gr_dat_cnt = 0
        For x = 0 To GrPlanTab + 2400 Step GrPlanQua
            For y = 0 To GrPlanTab + 2400 Step GrPlanQua
                g.DrawImage(GlSym_Grund(Gr_dat_cnt), x, y)
            Next
        Next
        PictureBox2.Refresh()
        g.Dispose()

    End Sub

    '#######################

    Private Sub P02_AnlagenDateiAnzeigen()

        Dim g As Graphics = Graphics.FromImage(PictureBox1.Image)
        Dim x As Byte
        Dim y As Byte
        Dim z As Short
        Dim w As Short
        Dim Gleissymbol As Byte

        ' Each symbol is first drawn onto the scratch bitmap GlSym_Temp(0) so it can be turned
        ' before being copied onto the plan.
        Dim gt As Graphics = Graphics.FromImage(GlSym_Temp(0))
        Dim Symbol_Ausr, GlA_Ausr As Byte
        Dim Gr_dat_cnt As Byte = 0

        For x = Glx_Low To Glx_High
            For y = Gly_Low To Gly_High
                ' The value 255 marks an empty cell, which is skipped.
                If GlAnl_GleisSymbol(x, y) <> 255 Then
                    Gleissymbol = GlAnl_GleisSymbol(x, y)
                    gt.DrawImage(GlSym_Bild(Gr_dat_cnt, Gleissymbol, 0), 0, 0)
                    ' P03_SymbolDrehen is called only when the cell's orientation differs from
                    ' Symbol_Ausrichtung, receiving both orientations and scratch slot 0.
                    If Symbol_Ausrichtung <> GlAnl_Ausrichtung(x, y) Then
                        GlA_Ausr = Symbol_Ausrichtung
                        Symbol_Ausr = GlAnl_Ausrichtung(x, y)
                        P03_SymbolDrehen(GlA_Ausr, Symbol_Ausr, 0)
                    End If
                    ' The pixel position is the cell index times GrPlanQua.
                    z = x * GrPlanQua
                    w = y * GrPlanQua
                    g.DrawImage(GlSym_Temp(0), z, w)
                    ' The mark flag is cleared for every cell drawn here.
                    GlAnl_Markiert(x, y) = 0
                End If
            Next
        Next
        PictureBox1.Refresh()
        gt.Dispose()
        g.Dispose()

    End Sub

    Private Sub P03_BlockParameterLesen()

        Dim filename As String
        Dim SR As System.IO.StreamReader
        Dim Als, Sp, Zl As Byte
        Dim Bezi As Double
        Dim Block_Ausr As Byte
        Dim Zeichenkette As String
        Dim Block_Gr As Single
        Dim Dateizusatz As String = "_W "

        ' The Mid statement overwrites the third character, so the file name suffix becomes "_WS".
        Mid(Dateizusatz, 3, 1) = "S"
        filename = Pfad_PlanEx + "Einstellungen\Blockparm" + Dateizusatz + ".txt"

        ' OpenText throws if the file is missing, and nothing here catches it.
        SR = System.IO.File.OpenText(filename)
        Do While SR.Peek() > -1
            Zeichenkette = SR.ReadLine
            ' Lines starting with "-" are skipped; every other line must follow the fixed column
            ' layout.
            If Mid(Zeichenkette, 1, 1) <> "-" Then
                ' Columns 1-2 give Als, column 4 gives Sp, and column 6 gives Zl minus one, so a
                ' 1-based digit becomes a zero-based index, e.g. "03 2 1" gives Als 3, Sp 2, Zl 0.
                Als = CByte(Mid(Zeichenkette, 1, 2))
                Sp = CByte(Mid(Zeichenkette, 4, 1))
                Zl = CByte(Mid(Zeichenkette, 6, 1)) - 1

                ' Columns 8-16 and 18-26 hold two nine-character numbers, which Convert.ToSingle
                ' parses with the current culture's number format.
                Block_Gr = Convert.ToSingle(Mid(Zeichenkette, 8, 9))
                SBlock_Adresse(Als, Sp, Zl) = Block_Gr

                Block_Gr = Convert.ToSingle(Mid(Zeichenkette, 18, 9))
                SBlock_Laenge(Als, Sp, Zl) = Block_Gr
            End If
        Loop
        SR.Close()

        filename = Pfad_PlanEx + "Einstellungen\Blockparm_STEU" + ".txt"
        SR = System.IO.File.OpenText(filename)

        Do While SR.Peek() > -1
            Zeichenkette = SR.ReadLine
            If Mid(Zeichenkette, 1, 1) <> "-" Then
                Als = CByte(Mid(Zeichenkette, 1, 2))
                ' In this file Sp comes from column 5 and Zl from column 10.
                Sp = CByte(Mid(Zeichenkette, 5, 1))
                Zl = CByte(Mid(Zeichenkette, 10, 1)) - 1
                ' Each field is one digit at a fixed column, so values run 0..9; a blank or
                ' non-digit there makes CByte throw.
                SBlock_LfdGlNr(Als, Sp, Zl) = CByte(Mid(Zeichenkette, 10, 1))
                SBlock_GleisTyp(Als, Sp, Zl) = CByte(Mid(Zeichenkette, 15, 1))
                SBlock_KzHoehe(Als, Sp, Zl) = CByte(Mid(Zeichenkette, 19, 1))
                SBlock_KzWinkel(Als, Sp, Zl) = CByte(Mid(Zeichenkette, 23, 1))
                SBlock_Kruemmung(Als, Sp, Zl) = CByte(Mid(Zeichenkette, 27, 1))
                SBlock_Ext_Anf(Als, Sp, Zl) = CByte(Mid(Zeichenkette, 32, 1))
                SBlock_Ext_End(Als, Sp, Zl) = CByte(Mid(Zeichenkette, 36, 1))
                SBlock_Int_Anf(Als, Sp, Zl) = CByte(Mid(Zeichenkette, 41, 1))
                SBlock_Int_End(Als, Sp, Zl) = CByte(Mid(Zeichenkette, 45, 1))
                SBlock_Int_Abz(Als, Sp, Zl) = CByte(Mid(Zeichenkette, 49, 1))
                SBlock_Int_Koa(Als, Sp, Zl) = CByte(Mid(Zeichenkette, 53, 1))
                SBlock_Fol_Anf(Als, Sp, Zl) = CByte(Mid(Zeichenkette, 58, 1))
                SBlock_Fol_End(Als, Sp, Zl) = CByte(Mid(Zeichenkette, 62, 1))
                SBlock_Fol_Abz(Als, Sp, Zl) = CByte(Mid(Zeichenkette, 66, 1))
                SBlock_Fol_Koa(Als, Sp, Zl) = CByte(Mid(Zeichenkette, 70, 1))
            End If
        Loop
        ' SParmWinkel takes the current GlAnl_Winkel once both files are read.
        SParmWinkel = GlAnl_Winkel
        SR.Close()
    End Sub

    Private Sub P04_GleisBloeckeGenerieren()
        'Angelehnt an MTK104 PlanEX

        Dim x As Byte
        Dim y As Byte
        Dim BlX_Low, BlX_High, BlY_Low, BlY_High As Byte

        ' Resets the SteuStr tables for columns 0..254 and rows 0..100; symbol 255 means empty, as
        ' in the GlAnl tables.
        For x = 0 To 254
            For y = 0 To 100
                SteuStr_Symbol(x, y) = 255
                SteuStr_Ausrichtung(x, y) = 0
                SteuStr_LfdGlId_TeilBl(x, y) = 0
                SteuStr_StrNr_SKS(x, y) = 0
                SteuStr_StrNr_SKR(x, y) = 0
                SteuStr_StrNr_SKM(x, y) = 0
                SteuStr_WchNr_SKS(x, y) = 0
                SteuStr_WchNr_SKR(x, y) = 0
                SteuStr_WchNr_SKM(x, y) = 0
            Next
        Next

        ' Only four bound slots exist, and the loop below reads slot x-1, so AnzBl above 4 would
        ' index past them.
        ReDim X_Low(3), X_High(3), Y_Low(3), Y_High(3)
        For x = 0 To 3
            X_Low(x) = 0
            X_High(x) = 0
            Y_Low(x) = 0
            Y_High(x) = 0
        Next

        ' The loop reads AnzBl and the four bound arrays after these calls, so they must come
        ' first.
        P63_WeichenNumerierung()
        P62_BlockAufteilungFestlegen(AnzBl, Glx_Low, Glx_High, Gly_Low, Gly_High)

        ProgressBar1.Maximum = AnzBl
        ' Writes the block count as two digits into positions 51-52 of Anlage_Version.
        Mid(Anlage_Version, 51, 2) = AnzBl.ToString("00")

        For x = 1 To AnzBl

            TextBox4.Text = x.ToString
            TextBox4.Refresh()
            BlX_Low = X_Low(x - 1)
            BlX_High = X_High(x - 1)
            BlY_Low = Y_Low(x - 1)
            BlY_High = Y_High(x - 1)

            ' Positions 2-3 of LfdBlockNr take the block number, e.g. block 3 gives "03"; P09
            ' appends this string to the .bl6 file name.
            Mid(LfdBlockNr, 2, 2) = x.ToString("00")

            P05_SymbolNumerierung(BlX_Low, BlX_High, BlY_Low, BlY_High)
            P09_GleisBlock(x, BlX_Low, BlX_High, BlY_Low, BlY_High, LfdBlockNr)
            ProgressBar1.Value = x
        Next

    End Sub

    Private Sub P05_SymbolNumerierung(ByRef xl As Byte, ByRef xh As Byte, ByRef yl As Byte, ByRef yh As Byte)
        'Angelehnt an mtk113 PlanEx
        Dim x, Y As Byte
        Dim Gleissymb As Byte
        Dim GleisId As Short = 1
        Dim SigDi As Short
        Dim i As Byte

        ' Here x runs over rows and Y over columns, so ids grow left to right, row by row.
        For x = yl To yh
            For Y = xl To xh
                Gleissymb = GlAnl_GleisSymbol(Y, x)

                ' Empty cells (255) and symbol 15 get no id.
                If Gleissymb <> 255 And Gleissymb <> 15 Then
                    GlAnl_LfdGlId_TeilBl(Y, x) = GleisId
                    ' Symbols below 12 advance the id by their GlSym_AnzGlTyp count. Others
                    ' advance by the count of leading non-zero GlSym_BahnstGlTeile entries, e.g.
                    ' parts 3,2,0 add 2.
                    If Gleissymb < 12 Then
                        GleisId += GlSym_AnzGlTyp(Gleissymb)
                    Else
                        For i = 0 To 9
                            If GlSym_BahnstGlTeile(i) = 0 Then Exit For
                            GleisId += 1
                        Next
                    End If
                End If
            Next
        Next


        ' One signal number is stored per id handed out. Signr steps by 60 and is not reset here,
        ' so numbering continues across blocks.
        For SigDi = 1 To GleisId - 1
            ' The array grows by 100 when SigDi reaches its next-to-last index, e.g. size 100
            ' grows to 200 at SigDi 99.
            If SigDi = Dim_LfdSigNr - 1 Then
                Dim_LfdSigNr += 100
                ReDim Preserve LfdSigNr(Dim_LfdSigNr)
            End If
            LfdSigNr(SigDi) = Signr
            Signr += 60
        Next
    End Sub

    '##################################
    Private Sub P09_GleisBlock(ByRef a As Byte, ByRef xl As Byte, ByRef xh As Byte, ByRef yl As Byte, ByRef yh As Byte, ByRef LfdBlockNr As String)
        'Datei für jeden Block speichern mit LfdBlockNr

        Dim xa, ya, w, ax, ac As Byte
        Dim gleissym As Byte
        Dim Ausricht As Byte
        Dim x As Single
        Dim y, xmove As Integer
        Dim km As Integer
        Dim i, i_Fl As Byte
        Dim bahngl As Boolean

        Dim Path_BlockName As String

        xmove = 0
        Path_BlockName = Pfad_EEP + "Blocks\Track_objects_Track\" + GlAnl_Name

        If System.IO.Directory.Exists(Path_BlockName) Then
        Else
            ' The block folder is named after the layout and is created if absent.
            System.IO.Directory.CreateDirectory(Path_BlockName)
        End If
        ' FileMode.Create overwrites any earlier file for this block.
        Dim fs As New System.IO.FileStream(Path_BlockName + "\" + GlAnl_Name + LfdBlockNr + ".bl6", IO.FileMode.Create)
        ' The writer is typed as Object, so each Write is late-bound and its overload is picked
        ' from the runtime type of the value; the field types therefore fix the byte layout.
        Dim datei As Object = New System.IO.BinaryWriter(fs)

        'Rahmengröße im Kopfsatz speichern
        ya = yh - yl + 1
        ' Height is 400 plus 450 for each further row, stored negative, e.g. 3 rows give -1300.
        Rahmen_Hoehe = 400 + (ya - 1) * 450
        Rahmen_Hoehe *= -1
        Anzahl_Gleise = 0
        ' The track count sums GlSym_AnzGlTyp over every non-empty cell, including symbols 12 and
        ' up.
        For ax = xl To xh
            For ac = yl To yh
                If GlAnl_GleisSymbol(ax, ac) <> 255 Then
                    gleissym = GlAnl_GleisSymbol(ax, ac)
                    Anzahl_Gleise += GlSym_AnzGlTyp(gleissym)
                End If
            Next
        Next

        ' Width comes from the first row only: 400, plus GlAnl_LaengeObj per normal or empty cell,
        ' plus 100 per unit of each part entry for platform cells. Zero entries add nothing, so
        ' summing all ten entries is fine.
        Rahmen_Breite = 400
        For ax = xl To xh
            If GlAnl_GleisSymbol(ax, yl) < 12 Or GlAnl_GleisSymbol(ax, yl) = 255 Then
                Rahmen_Breite += GlAnl_LaengeObj
            Else
                For i = 0 To 9
                    Rahmen_Breite += GlSym_BahnstGlTeile(i) * 100
                Next i
            End If
        Next

        ' When BauAuspraegung is below 1, one extra row is reserved for the item appended after
        ' the loop: 450 more height and one more track.
        If BauAuspraegung < 1 Then
            Rahmen_Hoehe -= 450
            Anzahl_Gleise += 1
        End If

        ' Textkennung für Datei Start
        datei.Write(Datei_Kennung)
        datei.Write(Rahmen_Breite)
        datei.Write(Rahmen_Hoehe)
        datei.Write(Anzahl_Immos)
        datei.Write(Anzahl_Gleise)

        If BauAuspraegung > 0 Then
            Gleisstil_ID = Convert.ToInt32(GlAnl_StilId)
            If GlAnl_Oberleitung = True Then
                Kz_Oberleit = 1
            Else
                Kz_Oberleit = 0
            End If
        Else
            Gleisstil_ID = Convert.ToInt32(TempGleisId)
            Kz_Oberleit = 0
        End If

        For ya = yl To yh
            TextBox1.Text = ya.ToString("000")
            TextBox1.Refresh()

            x = 200
            ' Each row starts at x 200. Example: with height -1300, the second row (offset 1) gets
            ' y = 1300 - 200 - 450 = 650.
            y = Rahmen_Hoehe * -1 - 200 - (ya - yl) * 450

            For xa = xl To xh
                TextBox2.Text = xa.ToString("000")
                TextBox2.Refresh()
                If GlAnl_GleisSymbol(xa, ya) <> 255 Then
                    If GlAnl_GleisSymbol(xa, ya) < 12 Then
                        gleissym = GlAnl_GleisSymbol(xa, ya)
                        Ausricht = GlAnl_Ausrichtung(xa, ya)

                        ' Wrapping x in parentheses passes a copy, so P10 cannot move the caller's
                        ' x; the advance is done on the next line.
                        P10_GleisParameter(fs, (x), y, xmove, gleissym, Ausricht, xa, ya, xl, xh, yl, yh)
                        x += GlAnl_LaengeObj

                    Else
                        gleissym = 0
                        Ausricht = 0

                        ' Symbol 15 writes nothing but still advances x by the platform width.
                        If GlAnl_GleisSymbol(xa, ya) <> 15 Then
                            P11_BahnstParameter(fs, (x), y, xmove, gleissym, Ausricht, xa, ya, xl, xh)
                        End If
                        For i = 0 To 9
                            If GlSym_BahnstGlTeile(i) = 0 Then Exit For
                            km = CInt(GlSym_BahnstGlTeile(i))
                            x += km * 100
                        Next
                    End If
                Else
                    ' For an empty cell, P13 sets bahngl. The gap is then either platform-wide or
                    ' one object long, keeping columns aligned with the other rows.
                    P13_BahnsteigCheck(xa, yl, yh, bahngl)

                    If bahngl = True Then
                        For i_Fl = 0 To 9
                            If GlSym_BahnstGlTeile(i_Fl) = 0 Then Exit For
                            km = CInt(GlSym_BahnstGlTeile(i_Fl))
                            x += km * 100
                        Next i_Fl
                    Else
                        x += GlAnl_LaengeObj
                    End If
                End If
            Next xa
        Next ya

        'Bahnübergang: einfügen nach Bahnsteig 
        If BauAuspraegung < 1 Then
            xa = xl
            ' yh is ByRef, so the caller's BlY_High is raised too. P04 reloads its bounds for each
            ' block.
            yh += 1
            ya = yh
            gleissym = 0
            ' The appended item uses symbol 0 and orientation 9 at the left edge of the extra row.
            Ausricht = 9
            y = Rahmen_Hoehe * -1 - 200 - (ya - yl) * 450
            P10_GleisParameter(fs, 200, y, xmove, gleissym, Ausricht, xa, ya, xl, xh, yl, yh)
        End If

        TextBox1.Text = ""
        TextBox2.Text = ""
        GroupBox8.Refresh()

        ' Flushing and closing the stream finishes the block file before the next block starts.
        fs.Flush()
        fs.Close()

    End Sub

End Class
