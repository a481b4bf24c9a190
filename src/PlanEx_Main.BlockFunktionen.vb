' Performs rectangular block operations on the track plan grid, plus two setup routines. A block
' edit runs across three calls of P30_BlockEdit. The first and second calls set the corner cells.
' The third sets a target, opens a dialog, and then moves, copies or mirrors the block. Corners
' and target live in class-level fields where 255 means unset, and P37/P38 fill the GlTab_ arrays
' that P39/P40 and the mirror routines then rewrite. The model arrays GlAnl_ and the PictureBox8
' image are updated together, cell by cell, at GrPlanQua pixels per cell, while the setup region
' reads the screen working area size and picks the background colour.
Imports System
Imports System.Drawing
Partial Public Class PlanEx_Main

#Region "Blockfunktionen" 'red. Große Teile 22.02.2011

    ''' <summary>
    ''' Each call advances a three-step sequence, decided by which of Blockx_Low, Blockx_High and
    ''' BloZix still hold 255. The first call stores one corner, the second the opposite corner, and
    ''' the third the target cell, followed by the dialog and the operation. Posx and Posy hold the
    ''' clicked cell on entry and are overwritten during the operation.
    ''' </summary>
    Public Shared Sub P30_BlockEdit(ByRef MyForm As Form1_EditMain)
        '*******************************************************************
        'Blockadresse 'A'ls A oder 
        'Blockadresse 'B'ls B eingeben
        '*******************************************************************
        Dim MyForm6 As Form6
        Dim Blo_Grafiksegment As Graphics, Bloy As Short, Bloz As Short
        Dim Glx As Short, Gly As Short
        Dim GlSymTyp As Byte
        Dim GlSymTypAlt As Byte
        Dim GlAusrichtung As Byte
        Dim BloZx As Byte, BloZy As Byte
        Dim GlRecord As Short

        ' These three calls run on every click, whichever step follows.
        P04_SymboleAuswahlGrundst(MyForm)
        P09_KopierSymboleGrundst(MyForm)
        P14_DrehSymboleGrundst(MyForm)

        ' 255 is the unset marker; P33 writes it back after a finished or cancelled operation.
        If Blockx_Low = 255 Then
            Blockx_Low = Posx
            Blocky_Low = Posy
            P31_BlockMarkSetzen(MyForm, Posx, Posy)
            MyForm.PictureBox8.Refresh()
            Exit Sub
        Else
            If Blockx_High = 255 Then
                ' The corners are sorted so Low <= High on each axis. Example: first click x=8,
                ' second click x=3 gives Low=3 and High=8.
                If Posx < Blockx_Low Then
                    Blockx_High = Blockx_Low
                    Blockx_Low = Posx
                Else : Blockx_High = Posx
                End If
                If Posy < Blocky_Low Then
                    Blocky_High = Blocky_Low
                    Blocky_Low = Posy
                Else : Blocky_High = Posy
                End If
                P34_BlockGesamtMarkieren(MyForm)
                ' With the block fully marked, delete mode and mirror flags 2 and 3 are switched
                ' on; P32 switches flags 2 and 3 off again.
                KzLoeschen = True
                MyForm.Button16.Image = Sym_Loesch_Aktiv
                MyForm.Button19.Image = DrSym_KippHori
                MyForm.Button20.Image = DrSym_KippVert
                DrSym_KzAktiviert(2) = True
                DrSym_KzAktiviert(3) = True
                MyForm.PictureBox8.Refresh()
                Exit Sub
            Else
                ' A further target click while BloZix is already set only shows the error and
                ' leaves all state as it is.
                If BloZix <> 255 Then 'Doppeltes Block.Ziel
                    MessageBox.Show("Block-Ziel ist bereits markiert! ", "Fehler", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    BloZix = Posx
                    BloZiy = Posy
                    P31_BlockMarkSetzen(MyForm, Posx, Posy)
                    MyForm.PictureBox8.Refresh()

                    ' The dialog receives the source rectangle and the target cell as text. After
                    ' it closes, Block_Funkt, Block_ZielBerLoeschen and the BloZiel rectangle are
                    ' read to choose the operation.
                    MyForm6 = New Form6
                    MyForm6.TextBox1.Text = Blockx_Low.ToString("##0")
                    MyForm6.TextBox2.Text = Blockx_High.ToString("##0")
                    MyForm6.TextBox3.Text = Blocky_Low.ToString("##0")
                    MyForm6.TextBox4.Text = Blocky_High.ToString("##0")
                    MyForm6.TextBox5.Text = BloZix.ToString("##0")
                    MyForm6.TextBox6.Text = BloZiy.ToString("##0")
                    MyForm6.ShowDialog()
                    MyForm6.Dispose()

                    ' Marks are removed before the grid changes, while the block corners still
                    ' describe the marked area.
                    P32_BlockMarkLoeschen(MyForm)

                    ' Block_Funkt 0 skips every change and goes straight to the common end, which
                    ' clears the block addresses.
                    If Block_Funkt = 0 Then GoTo P30_Block_M1
                    If Block_ZielBerLoeschen Then 'red.
                        ' Clears the whole target rectangle first, updating statistics per cell
                        ' with the cell's symbol as it stands after P17.
                        For BloZx = BloZielx_Low To BloZielx_High
                            For BloZy = BloZiely_Low To BloZiely_High
                                Posx = BloZx
                                Posy = BloZy
                                P17_LoeschenPlanQuadrat(MyForm)
                                P19_EditStatistik(MyForm, GlAnl_GleisSymbol(BloZx, BloZy))
                            Next
                        Next
                    End If

                    ' Offsets from source to target are computed in Short, so a target left of or
                    ' above the source gives a negative value. Example: block x 3..5 with target
                    ' low x 10 gives Bloy = 7, so cell x 4 lands on x 11.
                    Bloy = BloZielx_Low
                    Bloy = Bloy - Blockx_Low
                    Bloz = BloZiely_Low
                    Bloz = Bloz - Blocky_Low
                    ' P38 stores the block in the GlTab_ arrays and empties those cells in the
                    ' model. The first loop then paints the base image over each source cell that
                    ' held a symbol.
                    P37_AuslagerungsTabelleDimensionieren()
                    P38_BlockAuslagern()
                    For GlRecord = 0 To GlTab_X.Length - 1
                        If GlTab_Symbol(GlRecord) <> 255 Then
                            GlSymTyp = GlTab_Symbol(GlRecord)
                            GlAusrichtung = GlTab_Ausrichtung(GlRecord)
                            Posx = GlTab_X(GlRecord)
                            Posy = GlTab_Y(GlRecord)
                            Glx = Posx * GrPlanQua
                            Gly = Posy * GrPlanQua
                            Blo_Grafiksegment = Graphics.FromImage(MyForm.PictureBox8.Image)
                            Blo_Grafiksegment.DrawImage(GlSym_Grund(ZoomStufe), Glx, Gly)
                            Blo_Grafiksegment.Dispose()
                        End If
                    Next

                    ' The second pass places every stored symbol at its offset position, turned
                    ' from Symbol_Ausrichtung to its stored orientation when they differ.
                    For GlRecord = 0 To GlTab_X.Length - 1
                        If GlTab_Symbol(GlRecord) <> 255 Then
                            GlSymTyp = GlTab_Symbol(GlRecord)
                            GlAusrichtung = GlTab_Ausrichtung(GlRecord)
                            Dim g As Graphics = Graphics.FromImage(GlSym_Temp(ZoomStufe))
                            g.DrawImage(GlSym_Bild(ZoomStufe, GlSymTyp, 0), 0, 0)
                            g.Dispose()
                            If GlAusrichtung <> Symbol_Ausrichtung Then
                                P03_SymbolDrehen(Symbol_Ausrichtung, GlAusrichtung, ZoomStufe)
                            End If
                            Posx = GlTab_X(GlRecord) + Bloy
                            Posy = GlTab_Y(GlRecord) + Bloz
                            ' An overwritten target symbol has its track count taken off
                            ' GlAnl_AnzGleiseAkt.
                            If GlAnl_GleisSymbol(Posx, Posy) <> 255 Then
                                GlSymTypAlt = GlAnl_GleisSymbol(Posx, Posy)
                                GlAnl_AnzGleiseAkt = GlAnl_AnzGleiseAkt - GlSym_AnzGlTyp(GlSymTypAlt)
                            End If
                            Glx = Posx * GrPlanQua
                            Gly = Posy * GrPlanQua
                            Blo_Grafiksegment = Graphics.FromImage(MyForm.PictureBox8.Image)
                            Blo_Grafiksegment.DrawImage(GlSym_Temp(ZoomStufe), Glx, Gly)
                            Blo_Grafiksegment.Dispose()
                            GlAnl_GleisSymbol(Posx, Posy) = GlSymTyp
                            GlAnl_Ausrichtung(Posx, Posy) = GlAusrichtung
                            P19_EditStatistik(MyForm, GlAnl_GleisSymbol(Posx, Posy))

                            ' Values above 4 keep the source. The symbol is written back at its
                            ' original cell and its count is added, since it is now an extra
                            ' track. A cell already taken by a placed target is left as it is.
                            If Block_Funkt > 4 AndAlso GlAnl_GleisSymbol(GlTab_X(GlRecord), GlTab_Y(GlRecord)) = 255 Then
                                Posx = GlTab_X(GlRecord)
                                Posy = GlTab_Y(GlRecord)
                                Glx = Posx * GrPlanQua
                                Gly = Posy * GrPlanQua
                                Blo_Grafiksegment = Graphics.FromImage(MyForm.PictureBox8.Image)
                                Blo_Grafiksegment.DrawImage(GlSym_Temp(ZoomStufe), Glx, Gly)
                                Blo_Grafiksegment.Dispose()
                                GlAnl_GleisSymbol(Posx, Posy) = GlSymTyp
                                GlAnl_Ausrichtung(Posx, Posy) = GlAusrichtung
                                GlAnl_AnzGleiseAkt = GlAnl_AnzGleiseAkt + GlSym_AnzGlTyp(GlSymTyp)
                                P19_EditStatistik(MyForm, GlAnl_GleisSymbol(Posx, Posy))
                            End If
                        End If
                    Next
                    P18_EckpunkteErmitteln(0)

                    ' Values 1 and 5 end here, with no mirroring.
                    If Block_Funkt = 1 Or Block_Funkt = 5 Then
                        GoTo P30_Block_M1
                    End If

                    ' The mirror routines work on the Blockx/Blocky fields, so the target
                    ' rectangle becomes the block before they run.
                    Blockx_Low = BloZielx_Low
                    Blockx_High = BloZielx_High
                    Blocky_Low = BloZiely_Low
                    Blocky_High = BloZiely_High
                    ' 2 and 6 use P35, 3 and 7 use P36. Any other value reaching here (such as 4
                    ' or 8) applies both, reversing the block on both axes.
                    Select Case Block_Funkt
                        Case 2, 6
                            P35_BlockHorizontalSpiegeln(MyForm)
                        Case 3, 7
                            P36_BlockVertikalSpiegeln(MyForm)
                        Case Else
                            P35_BlockHorizontalSpiegeln(MyForm)
                            P36_BlockVertikalSpiegeln(MyForm)
                    End Select
                    P32_BlockMarkLoeschen(MyForm)
' Common end for every operation and for the cancel case: recount tracks, refresh, reset block
' addresses to 255 and flag the plan as changed.
P30_Block_M1:
                    P46_AnzGleiseErmitteln()
                    P19_EditStatistik(MyForm, 0)
                    MyForm.Refresh()

                    P33_BlockAdressenLoeschen()
                    KzVeraendert = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Draws the marked look of one cell: the block image for an empty cell, otherwise variant 2 of
    ''' its symbol turned to its stored orientation. GlSym_Temp is a scratch image whose content is
    ''' replaced on each call.
    ''' </summary>
    Public Shared Sub P31_BlockMarkSetzen(ByRef MyForm As Form1_EditMain, ByVal P31_Posx As Byte, ByVal P31_Posy As Byte)
        '***************************************************************
        Dim GrafiksegmentSymMk As Graphics
        Dim GlAusrichtung As Byte
        Dim GlSymTyp As Byte
        Dim Glx As Short
        Dim Gly As Short

        ' Pixel origin of the cell. Example: with GrPlanQua 20, cell (3,4) starts at (60,80).
        Glx = P31_Posx * GrPlanQua
        Gly = P31_Posy * GrPlanQua
        GlSymTyp = GlAnl_GleisSymbol(P31_Posx, P31_Posy)
        GlAusrichtung = GlAnl_Ausrichtung(P31_Posx, P31_Posy)
        Dim g As Graphics = Graphics.FromImage(GlSym_Temp(ZoomStufe))
        If GlSymTyp = 255 Then '.. kein Gleis vorhanden
            g.DrawImage(GlSym_Block(ZoomStufe), 0, 0)
        Else
            g.DrawImage(GlSym_Bild(ZoomStufe, GlSymTyp, 2), 0, 0)
            If GlAusrichtung <> Symbol_Ausrichtung Then
                P03_SymbolDrehen(Symbol_Ausrichtung, GlAusrichtung, ZoomStufe)
            End If
        End If
        g.Dispose()
        GrafiksegmentSymMk = Graphics.FromImage(MyForm.PictureBox8.Image)
        GrafiksegmentSymMk.DrawImage(GlSym_Temp(ZoomStufe), Glx, Gly)
        GrafiksegmentSymMk.Dispose()

    End Sub

    ''' <summary>
    ''' Unmarks a rectangle built from the block corners, using Glx_High/Gly_High when the second
    ''' corner is unset. That rectangle is then widened to cover the Glx_Low..Glx_High and
    ''' Gly_Low..Gly_High range, so cells in that range outside the block are unmarked too.
    ''' </summary>
    Public Shared Sub P32_BlockMarkLoeschen(ByRef MyForm As Form1_EditMain)
        '********************************************************************
        Dim AdrXLow, AdrYLow, AdrXHigh, AdrYHigh As Byte
        Dim AdrX, AdrY As Byte

        ' Nothing has been marked while the first corner is unset.
        If Blockx_Low = 255 Then Exit Sub 'red. 22.02.2011

        AdrXLow = Blockx_Low
        If Blockx_High = 255 Then 'red.
            AdrXHigh = Glx_High
        Else
            AdrXHigh = Blockx_High
        End If

        AdrYLow = Blocky_Low
        If Blocky_High = 255 Then 'red.
            AdrYHigh = Gly_High
        Else
            AdrYHigh = Blocky_High
        End If

        If Glx_Low < AdrXLow Then AdrXLow = Glx_Low
        If Glx_High > AdrXHigh Then AdrXHigh = Glx_High
        If Gly_Low < AdrYLow Then AdrYLow = Gly_Low
        If Gly_High > AdrYHigh Then AdrYHigh = Gly_High

        For AdrX = AdrXLow To AdrXHigh
            For AdrY = AdrYLow To AdrYHigh
                P08_QuadMarkAendern(MyForm, AdrX, AdrY, 0) 'all Markierungen löschen
            Next
        Next

        ' The target cell lies outside the cleared rectangle's rule, so it is unmarked on its own.
        If BloZix <> 255 Then 'Blockziel-Markierung löschen
            P08_QuadMarkAendern(MyForm, BloZix, BloZiy, 0)
        End If

        ' Mirror functions 2 and 3 go inactive once the marks are gone.
        DrSym_KzAktiviert(2) = False 'red. 23.02.2011
        DrSym_KzAktiviert(3) = False

    End Sub

    ''' <summary>
    ''' Returns all corner and target fields to the 255 unset state, so the next P30 call starts a
    ''' new block.
    ''' </summary>
    Public Shared Sub P33_BlockAdressenLoeschen()
        '******************************************
        Blockx_Low = 255 'red. 23.02.2011
        Blockx_High = 255 'red. 23.02.2011
        Blocky_Low = 255
        Blocky_High = 255
        BloZix = 255 'red. 23.02.2011
        BloZiy = 255

    End Sub

    ''' <summary>
    ''' Marks every cell of the inclusive block rectangle, empty or not.
    ''' </summary>
    Public Shared Sub P34_BlockGesamtMarkieren(ByVal MyForm As Form1_EditMain)
        '*********************************************************************
        Dim X As Byte
        Dim Y As Byte
        For X = Blockx_Low To Blockx_High
            For Y = Blocky_Low To Blocky_High
                P31_BlockMarkSetzen(MyForm, X, Y)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Reverses the block's y order in place via P40 and swaps orientations 0 with 1 and 2 with 3.
    ''' Only cells that held a symbol are redrawn and written back; the rest stay empty after P38.
    ''' </summary>
    Public Shared Sub P35_BlockHorizontalSpiegeln(ByVal MyForm As Form1_EditMain)
        '*******************************************************************
        Dim Aus As Byte
        Dim GlRecord As Short
        Dim BloSymGleis As Graphics, Glx As Short, Gly As Short
        Dim GlSymTyp As Byte

        P37_AuslagerungsTabelleDimensionieren()
        P38_BlockAuslagern()
        P40_YAchseKonvertieren()
        For GlRecord = 0 To GlTab_X.Length - 1
            If GlTab_Symbol(GlRecord) <> 255 Then
                GlSymTyp = GlTab_Symbol(GlRecord)
                Dim g As Graphics = Graphics.FromImage(GlSym_Temp(ZoomStufe))
                g.DrawImage(GlSym_Bild(ZoomStufe, GlSymTyp, 1), 0, 0)
                g.Dispose()
                ' Any orientation other than 0, 1 or 2 becomes 2.
                Select Case GlTab_Ausrichtung(GlRecord)
                    Case 0
                        Aus = 1
                    Case 1
                        Aus = 0
                    Case 2
                        Aus = 3
                    Case Else
                        Aus = 2
                End Select
                ' Rotation always runs here, from Symbol_Ausrichtung to the new orientation.
                P03_SymbolDrehen(Symbol_Ausrichtung, Aus, ZoomStufe)
                Posx = GlTab_X(GlRecord)
                Posy = GlTab_Y(GlRecord)
                Glx = Posx * GrPlanQua
                Gly = Posy * GrPlanQua
                BloSymGleis = Graphics.FromImage(MyForm.PictureBox8.Image)
                BloSymGleis.DrawImage(GlSym_Temp(ZoomStufe), Glx, Gly)
                BloSymGleis.Dispose()
                GlAnl_GleisSymbol(Posx, Posy) = GlSymTyp
                GlAnl_Ausrichtung(Posx, Posy) = Aus
            End If
        Next

    End Sub

    ''' <summary>
    ''' Reverses the block's x order via P39, swapping orientations 0 with 2 and 1 with 3, while any
    ''' other value becomes 1.
    ''' </summary>
    Public Shared Sub P36_BlockVertikalSpiegeln(ByRef MyForm As Form1_EditMain)
        '********************************************************************
        Dim Aus As Byte
        Dim GlRecord As Short
        Dim BloSymGleis As Graphics, Glx As Short, Gly As Short
        Dim GlSymTyp As Byte

        P37_AuslagerungsTabelleDimensionieren()
        P38_BlockAuslagern()
        P39_XAchseKonvertieren()
        For GlRecord = 0 To GlTab_X.Length - 1
            If GlTab_Symbol(GlRecord) <> 255 Then
                GlSymTyp = GlTab_Symbol(GlRecord)
                Dim g As Graphics = Graphics.FromImage(GlSym_Temp(ZoomStufe))
                g.DrawImage(GlSym_Bild(ZoomStufe, GlSymTyp, 1), 0, 0)
                g.Dispose()
                Select Case GlTab_Ausrichtung(GlRecord)
                    Case 0
                        Aus = 2
                    Case 2
                        Aus = 0
                    Case 1
                        Aus = 3
                    Case Else
                        Aus = 1
                End Select
                P03_SymbolDrehen(Symbol_Ausrichtung, Aus, ZoomStufe)
                Posx = GlTab_X(GlRecord)
                Posy = GlTab_Y(GlRecord)
                Glx = Posx * GrPlanQua
                Gly = Posy * GrPlanQua
                BloSymGleis = Graphics.FromImage(MyForm.PictureBox8.Image)
                BloSymGleis.DrawImage(GlSym_Temp(ZoomStufe), Glx, Gly)
                BloSymGleis.Dispose()
                GlAnl_GleisSymbol(Posx, Posy) = GlSymTyp
                GlAnl_Ausrichtung(Posx, Posy) = Aus
            End If
        Next

    End Sub

    ''' <summary>
    ''' Sizes the four GlTab_ arrays to one record per block cell, discarding old content. Example:
    ''' block x 2..4, y 5..6 gives 3*2 = 6 records, indices 0 to 5.
    ''' </summary>
    Public Shared Sub P37_AuslagerungsTabelleDimensionieren()
        '**************************************************************
        Dim Glx, Gly, MaxRecord As Short

        Glx = Blockx_High - Blockx_Low + 1
        Gly = Blocky_High - Blocky_Low + 1
        MaxRecord = Glx * Gly - 1
        ReDim GlTab_X(MaxRecord)
        ReDim GlTab_Y(MaxRecord)
        ReDim GlTab_Symbol(MaxRecord)
        ReDim GlTab_Ausrichtung(MaxRecord)
    End Sub

    ''' <summary>
    ''' Copies the block column by column (x outer, y inner) into GlTab_ and resets each source cell
    ''' to empty: symbol 255, start/target 255, the other fields 0. P39 and P40 rely on this order,
    ''' and callers must write the symbols back themselves.
    ''' </summary>
    Public Shared Sub P38_BlockAuslagern()
        '***************************************************
        Dim LfdNrGleis As Short
        Dim Glx, Gly As Byte

        LfdNrGleis = 0
        For Glx = Blockx_Low To Blockx_High
            For Gly = Blocky_Low To Blocky_High
                GlTab_X(LfdNrGleis) = Glx
                GlTab_Y(LfdNrGleis) = Gly
                GlTab_Symbol(LfdNrGleis) = GlAnl_GleisSymbol(Glx, Gly)
                GlTab_Ausrichtung(LfdNrGleis) = GlAnl_Ausrichtung(Glx, Gly)
                GlAnl_GleisSymbol(Glx, Gly) = 255
                GlAnl_Ausrichtung(Glx, Gly) = 0
                GlAnl_Markiert(Glx, Gly) = 0
                GlAnl_FehlerNr(Glx, Gly) = 0
                GlAnl_StartZiel(Glx, Gly) = 255
                GlAnl_Start(Glx, Gly) = 0
                LfdNrGleis = LfdNrGleis + 1
            Next
        Next
    End Sub

    ''' <summary>
    ''' Mirrors x positions using P38's column grouping: the first column gets +(High-Low) and each
    ''' later column 2 less. Example: x 3..5 gives +2, 0, -2, so columns 3, 4, 5 become 5, 4, 3.
    ''' </summary>
    Public Shared Sub P39_XAchseKonvertieren()
        '**********************************************************
        Dim GlXZaehl As Short
        Dim XDiff As Short
        Dim GlXAkt As Byte

        XDiff = Blockx_High - Blockx_Low
        ' Reads record 0, so at least one record must exist; P37 gives one when High equals Low.
        GlXAkt = GlTab_X(0)
        For GlXZaehl = 0 To GlTab_X.Length - 1
            If GlTab_X(GlXZaehl) <> GlXAkt Then
                GlXAkt = GlTab_X(GlXZaehl)
                XDiff = XDiff - 2
            End If
            GlTab_X(GlXZaehl) = GlTab_X(GlXZaehl) + XDiff
        Next
    End Sub

    ''' <summary>
    ''' Mirrors y positions within each column: the difference restarts at High-Low at each new x
    ''' and drops by 2 per record. Example: y 2..4 gives +2, 0, -2, so 2, 3, 4 become 4, 3, 2.
    ''' </summary>
    Public Shared Sub P40_YAchseKonvertieren()
        '**********************************************************
        Dim GlXZaehl As Short
        Dim YDiff As Short
        Dim GlXAkt As Byte

        ' 255 forces a restart on the first record.
        GlXAkt = 255
        For GlXZaehl = 0 To GlTab_X.Length - 1
            If GlTab_X(GlXZaehl) <> GlXAkt Then
                YDiff = Blocky_High - Blocky_Low
                GlXAkt = GlTab_X(GlXZaehl)
            End If
            GlTab_Y(GlXZaehl) = GlTab_Y(GlXZaehl) + YDiff
            YDiff = YDiff - 2
        Next
    End Sub

#End Region '.................................................................................................

#Region "Grundeinstellungen" 'red. 23.02.2011

    ''' <summary>
    ''' Reads the working area size from the text form of a Rectangle, such as
    ''' "{X=0,Y=0,Width=1920,Height=1040}", taking up to four characters after Width= and Height=.
    ''' </summary>
    Public Shared Sub P41_BildschirmAufloesung()
        '******************************************
        Dim bildschirm As Screen
        Dim bildschirmstring As String
        Dim BW As String = "      "
        Dim BH As String = "      "
        Dim Merker As Byte

        ' The string is overwritten per screen, so the last screen in Screen.AllScreens decides
        ' the result.
        For Each bildschirm In Screen.AllScreens 'red. 23.02.2011
            bildschirmstring = bildschirm.WorkingArea.ToString()
        Next

        For Merker = 1 To Len(bildschirmstring)
            If Mid(bildschirmstring, Merker, 6) = "Width=" Then
                BW = Mid(bildschirmstring, Merker + 6, 4)
            End If
            If Mid(bildschirmstring, Merker, 7) = "Height=" Then
                BH = Mid(bildschirmstring, Merker + 7, 4)
            End If
        Next

        ' Non-digits become spaces. Example: "800," turns into "800 ", which Convert.ToInt16 reads
        ' as 800 because trailing white space is allowed.
        For Merker = 1 To Len(BW)
            If Mid(BW, Merker, 1) > "9" Or Mid(BW, Merker, 1) < "0" Then Mid(BW, Merker, 1) = " "
        Next

        For Merker = 1 To Len(BH)
            If Mid(BH, Merker, 1) > "9" Or Mid(BH, Merker, 1) < "0" Then Mid(BH, Merker, 1) = " "
        Next

        BildBreite = Convert.ToInt16(BW)
        BildHöhe = Convert.ToInt16(BH)

    End Sub

    ''' <summary>
    ''' Sets GrundFarbe from palette number GrundFarbeNr 1 to 8. When that number is 0 or less, it
    ''' uses EigColor instead, either as a colour name or as red;green;blue text.
    ''' </summary>
    Public Shared Sub P42_GrundfarbenEinstellen()
        '*******************************************************

        Dim WAlpha As Byte = 255

        Dim WRot As Byte 'red. Variable 23.02.2011
        Dim WGreen As Byte
        Dim WBlue As Byte

        Dim ZB As Byte
        Dim ZC As Byte
        Dim ZD As Byte
        Dim ZE As String

        If GrundFarbeNr > 0 Then

            Select Case GrundFarbeNr
                Case 1
                    GrundFarbe = System.Drawing.Color.FromArgb(WAlpha, 224, 224, 224)
                Case 2
                    GrundFarbe = System.Drawing.Color.FromArgb(WAlpha, 192, 255, 255)
                Case 3
                    GrundFarbe = System.Drawing.Color.FromArgb(WAlpha, 255, 255, 255)
                Case 4
                    GrundFarbe = System.Drawing.Color.FromArgb(WAlpha, 255, 192, 255)
                Case 5
                    GrundFarbe = System.Drawing.Color.FromArgb(WAlpha, 192, 192, 255)
                Case 6
                    GrundFarbe = System.Drawing.Color.FromArgb(WAlpha, 192, 255, 192)
                Case 7
                    GrundFarbe = System.Drawing.Color.FromArgb(WAlpha, 255, 255, 192)
                Case 8
                    GrundFarbe = System.Drawing.Color.FromArgb(WAlpha, 0, 192, 0)
                ' Numbers above 8 use the zero-initialised components, giving opaque black.
                Case Else
                    GrundFarbe = System.Drawing.Color.FromArgb(WAlpha, WRot, WGreen, WBlue)
            End Select

        Else 'Sonderfarben ab 23.02.2011
            Select Case EigColor
                Case "Green"
                    WRot = 0
                    WGreen = 255
                    WBlue = 0
                Case "Red"
                    WRot = 255
                    WGreen = 0
                    WBlue = 0
                Case "Blue"
                    WRot = 0
                    WGreen = 0
                    WBlue = 255
                Case "Aqua"
                    WRot = 0
                    WGreen = 255
                    WBlue = 255
                Case "Yellow"
                    WRot = 255
                    WGreen = 255
                    WBlue = 0
                Case "Black"
                    WRot = 0
                    WGreen = 0
                    WBlue = 0
                Case "White"
                    WRot = 255
                    WGreen = 255
                    WBlue = 255 'red.
                ' Custom text is split at ';' into three fields, keeping only digits. Example:
                ' "12;34;56" gives red 12, green 34, blue 56.
                Case Else

                    'RED Green Blue
                    ZE = "      "
                    ' The first field copies each digit to the same position in ZE, while later
                    ' fields pack digits from position 1 using ZD; Val skips the blanks either
                    ' way.
                    For ZB = 1 To Len(EigColor)
                        If Mid(EigColor, ZB, 1) = ";" Then Exit For
                        If Asc(Mid(EigColor, ZB, 1)) <> 32 And Asc(Mid(EigColor, ZB, 1)) > 47 And Asc(Mid(EigColor, ZB, 1)) < 58 Then
                            Mid(ZE, ZB, 1) = Mid(EigColor, ZB, 1)
                        End If
                    Next

                    ' ZB stops on the ';', so the next field starts just after it.
                    ZC = ZB + 1
                    ' Conversion of the digit text to Byte; blank text gives 0.
                    WRot = CByte(Val(ZE))
                    ZE = "      "

                    ZD = 1
                    For ZB = ZC To Len(EigColor)
                        If Mid(EigColor, ZB, 1) = ";" Then Exit For
                        If Asc(Mid(EigColor, ZB, 1)) <> 32 And Asc(Mid(EigColor, ZB, 1)) > 47 And Asc(Mid(EigColor, ZB, 1)) < 58 Then
                            Mid(ZE, ZD, 1) = Mid(EigColor, ZB, 1)
                            ZD = ZD + 1
                        End If
                    Next
                    ZC = ZB + 1
                    WGreen = CByte(Val(ZE))

                    ZE = "      "

                    ZD = 1
                    For ZB = ZC To Len(EigColor)
                        If Mid(EigColor, ZB, 1) = ";" Then Exit For
                        If Asc(Mid(EigColor, ZB, 1)) <> 32 And Asc(Mid(EigColor, ZB, 1)) > 47 And Asc(Mid(EigColor, ZB, 1)) < 58 Then
                            Mid(ZE, ZD, 1) = Mid(EigColor, ZB, 1)
                            ZD = ZD + 1
                        End If
                    Next
                    ZC = ZB + 1
                    ' A field above 255 makes CByte throw an OverflowException, as for red and
                    ' green.
                    WBlue = CByte(Val(ZE))
            End Select
            ' Runs for names and custom text alike.
            GrundFarbe = System.Drawing.Color.FromArgb(WAlpha, WRot, WGreen, WBlue)
        End If

        ' Runs after both branches, so P43 always sees the new GrundFarbe.
        P43_GrundfarbenUebernehmen()

    End Sub

#End Region

End Class
