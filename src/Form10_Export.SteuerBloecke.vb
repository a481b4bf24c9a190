' Paints identification tiles into PictureBox2's image and numbers the elements of the
' control-section grids for the three control types SKS, SKR and Main. P41 builds 12x12 tiles,
' either by recolouring red letter templates or through P42, which cuts digits out of a coloured
' digit strip, and draws each tile at a tile column and row times 12 pixels. P50 calls P51 in the
' fixed order S, R, M and stops as soon as KzFehler is set. For each block, P51 runs P52, P53, P64
' and P54 in that order. StrassenNr and WeichenNr restart at 1 for each type but keep counting
' across that type's blocks, and Signr keeps counting across every call.
Partial Public Class Form10_Export
    Inherits System.Windows.Forms.Form


    Private Sub P41_KennzeichnungSteuStr()

        Dim ETZGrafik As Graphics
        ETZGrafik = Graphics.FromImage(PictureBox2.Image)

        Dim Zahl As Bitmap
        Dim YPos_B As Byte
        Dim XPos_P As Short
        Dim YPos_P As Short
        Dim Buchst As Bitmap
        Dim BTxt As String
        Dim SteuerBit As Boolean
        Dim BuchstTrenner As Byte
        Dim Bx As Byte
        Dim By As Byte
        Dim zz As Short
        Dim xz As Integer
        Dim SteuBit As Byte
        Dim AnzZiele As Byte

        Dim RoBlock As Bitmap
        Dim BlBlock As Bitmap
        Dim GnBlock As Bitmap
        Dim ZiffBlock As Bitmap
        Dim x_vl As Byte


        'Kennzeichnen Steuer- und Startstreckennr, Signale

        ' normale Steuerstrecke mit gezeichnetem Feld

        BuchstTrenner = 2

        ' Row just above SteuStr_LoeseY_Low, in tile units. Because x_vl is a Byte, a
        ' SteuStr_LoeseY_Low of 0 cannot be stepped below and makes this line throw.
        x_vl = PlanEx_Main.SteuStr_LoeseY_Low - 1

        ' When KzPrio is off, the red tile "15" is not drawn and only one extra column of gap is
        ' left. When KzPrio is on, the tile goes at column 2 and the cursor then moves 3 columns.
        SteuerBit = Not PlanEx_Main.KzPrio  'kein Kz. mit Steuer- und Startst.

        If SteuerBit Then
            BuchstTrenner += 1

        Else

            BTxt = "15"
            Buchst = Image.FromFile(PlanEx_Main.Pfad_PlanEx & "Symbole\Buchst12_" & BTxt & ".bmp")
            Zahl = Image.FromFile(PlanEx_Main.Pfad_PlanEx & "Symbole\SymNorm12_Grund.bmp")

            ' Every pixel of the 12x12 base tile is overwritten: pixels that are pure red in the
            ' template become red, and all others become white. Both images must be at least
            ' 12x12.
            For Bx = 0 To 11
                For By = 0 To 11
                    If Buchst.GetPixel(Bx, By).ToArgb = Color.Red.ToArgb Then Zahl.SetPixel(Bx, By, Color.Red)
                    If Buchst.GetPixel(Bx, By).ToArgb <> Color.Red.ToArgb Then Zahl.SetPixel(Bx, By, Color.White)

                Next By
            Next Bx

            ' Columns and rows count in 12-pixel tiles, so column 2 starts at pixel 24.
            XPos_P = BuchstTrenner * 12
            YPos_P = x_vl * 12
            ETZGrafik.DrawImage(Zahl, XPos_P, YPos_P)
            Buchst.Dispose()
            Zahl.Dispose()

            BuchstTrenner += 3

        End If

        ' Zielgleis der Steuerstrecken Buchstaben ermitteln und anzeigen 

        For zz = 0 To 25

            ' Each set ZielTab entry becomes a green letter tile loaded from a two-digit file
            ' index, for example zz=3 loads Buchst12_03.bmp. Tiles are placed 2 columns apart.
            If ZielTab(zz) Then

                BTxt = zz.ToString("00")

                Buchst = Image.FromFile(PlanEx_Main.Pfad_PlanEx & "Symbole\Buchst12_" & BTxt & ".bmp")
                Zahl = Image.FromFile(PlanEx_Main.Pfad_PlanEx & "Symbole\SymNorm12_Grund.bmp")

                For Bx = 0 To 11
                    For By = 0 To 11
                        If Buchst.GetPixel(Bx, By).ToArgb = Color.Red.ToArgb Then Zahl.SetPixel(Bx, By, Color.Green)
                        If Buchst.GetPixel(Bx, By).ToArgb <> Color.Red.ToArgb Then Zahl.SetPixel(Bx, By, Color.White)

                    Next By
                Next Bx

                XPos_P = BuchstTrenner * 12
                YPos_P = x_vl * 12
                ETZGrafik.DrawImage(Zahl, XPos_P, YPos_P)
                Buchst.Dispose()
                Zahl.Dispose()

                BuchstTrenner += 2

            End If

        Next zz

        ' Verhalten bei Konflikt von 2 Zielgleisen anzeigen Teil1 ... Steuerstreckennr
        For zz = 0 To 676

            ' Each ZielKonfliktTab index encodes a pair of letters, zz \ 26 and zz Mod 26. For
            ' example, zz=55 draws file 02 in red and then file 03 in blue in the next column, so
            ' the pair takes two columns with no gap.
            If Not ZielKonfliktTab(zz) Then GoTo nx01_kzStrNum   ' alle Steuerstr.nr zw. 0 ... 676 

            xz = zz \ 26
            BTxt = xz.ToString("00")

            Buchst = Image.FromFile(PlanEx_Main.Pfad_PlanEx & "Symbole\Buchst12_" & BTxt & ".bmp")
            Zahl = Image.FromFile(PlanEx_Main.Pfad_PlanEx & "Symbole\SymNorm12_Grund.bmp")

            For Bx = 0 To 11
                For By = 0 To 11
                    If Buchst.GetPixel(Bx, By).ToArgb = Color.Red.ToArgb Then Zahl.SetPixel(Bx, By, Color.Red)
                    ' Template pixels that are pure blue are left as they are on the base tile
                    ' rather than whitened. Red pixels are forced to red and everything else to
                    ' white.
                    If Buchst.GetPixel(Bx, By).ToArgb <> Color.Red.ToArgb And Buchst.GetPixel(Bx, By).ToArgb <> Color.Blue.ToArgb Then Zahl.SetPixel(Bx, By, Color.White)
                Next By
            Next Bx

            XPos_P = BuchstTrenner * 12
            YPos_P = x_vl * 12
            ETZGrafik.DrawImage(Zahl, XPos_P, YPos_P)
            Buchst.Dispose()
            Zahl.Dispose()

            BuchstTrenner += 1

            xz = zz Mod 26
            BTxt = xz.ToString("00")

            Buchst = Image.FromFile(PlanEx_Main.Pfad_PlanEx & "Symbole\Buchst12_" & BTxt & ".bmp")
            Zahl = Image.FromFile(PlanEx_Main.Pfad_PlanEx & "Symbole\SymNorm12_Grund.bmp")

            For Bx = 0 To 11
                For By = 0 To 11
                    If Buchst.GetPixel(Bx, By).ToArgb = Color.Red.ToArgb Then Zahl.SetPixel(Bx, By, Color.Blue)
                    If Buchst.GetPixel(Bx, By).ToArgb <> Color.Red.ToArgb And Buchst.GetPixel(Bx, By).ToArgb <> Color.Blue.ToArgb Then Zahl.SetPixel(Bx, By, Color.White)

                Next By
            Next Bx

            XPos_P = BuchstTrenner * 12
            YPos_P = x_vl * 12
            ETZGrafik.DrawImage(Zahl, XPos_P, YPos_P)
            Buchst.Dispose()
            Zahl.Dispose()

            BuchstTrenner += 1

nx01_kzStrNum:
        Next zz


        ' Verhalten bei Konflikt von 2 Zielgleisen anzeigen Teil2 --> Setze- oder Löschesteuerstreckennr

        RoBlock = Image.FromFile(PlanEx_Main.Pfad_PlanEx & "Symbole\Ziffern12_Rot.bmp")
        ' The three digit strips stay open until the end of this method. ZiffBlock only refers to
        ' one of them, so it must not be disposed inside the loops.
        BlBlock = Image.FromFile(PlanEx_Main.Pfad_PlanEx & "Symbole\Ziffern12_Blau.bmp")
        GnBlock = Image.FromFile(PlanEx_Main.Pfad_PlanEx & "Symbole\Ziffern12_Gruen.bmp")

        BuchstTrenner = 2
        ' One green number per DiPla entry is drawn on row SteuStr_MainY_Low, numbered from 1.
        YPos_B = PlanEx_Main.SteuStr_MainY_Low


        ' die Steuerstrecken über alle DispoSekt kennzeichnen
        For Bx = 0 To PlanEx_Main.DiPla_Index - 1

            ZiffBlock = GnBlock
            ' P42 puts a new bitmap into Zahl through ByRef, so every call must be followed by
            ' drawing it and disposing it, as is done here.
            P42_SteuerStreckenKennzeichnen(ZiffBlock, Zahl, Bx + 1)

            XPos_P = BuchstTrenner * 12
            YPos_P = YPos_B * 12
            ETZGrafik.DrawImage(Zahl, XPos_P, YPos_P)
            Zahl.Dispose()


            ' Spacing after each number: an entry with ZweitWeg set takes 5 columns, and any other
            ' entry takes 2 plus 3 per alternative target track. With 2 targets, the cursor moves
            ' 8 columns.
            If PlanEx_Main.DiPla_ZweitWeg(Bx) Then
                BuchstTrenner += 5
            Else
                AnzZiele = PlanEx_Main.DiPla_AnzAltZielGleise(Bx)
                BuchstTrenner += 2 + (PlanEx_Main.DiPla_AnzAltZielGleise(Bx) * 3)
            End If

        Next Bx

        ' Setze- Löschestreckennummer der Bezirkssteuerung kennzeichnen

        YPos_B = 0 ' Bezirkssteuerung
        ' Row 0 gets the numbers 1 to 254 in columns 1 to 254, red for odd numbers and blue for
        ' even ones. The loop variable is both the number and the column.
        SteuBit = 255

        For BuchstTrenner = 1 To 254

            SteuBit = BuchstTrenner Mod 2

            If SteuBit = 0 Then

                ZiffBlock = BlBlock

            Else

                ZiffBlock = RoBlock

            End If

            P42_SteuerStreckenKennzeichnen(ZiffBlock, Zahl, BuchstTrenner)

            XPos_P = BuchstTrenner * 12
            YPos_P = YPos_B * 12
            ETZGrafik.DrawImage(Zahl, XPos_P, YPos_P)
            Zahl.Dispose()

        Next BuchstTrenner

        'Ziffern der Steuerstreckennummer

        BuchstTrenner = 0

        ' Column 0, rows 1 to 100, gets blue numbers equal to the row.
        For YPos_B = 1 To 100

            ZiffBlock = BlBlock
            P42_SteuerStreckenKennzeichnen(ZiffBlock, Zahl, YPos_B)

            XPos_P = BuchstTrenner * 12
            YPos_P = YPos_B * 12
            ETZGrafik.DrawImage(Zahl, XPos_P, YPos_P)
            Zahl.Dispose()

        Next YPos_B

        RoBlock.Dispose()
        BlBlock.Dispose()
        GnBlock.Dispose()
        ETZGrafik.Dispose()

    End Sub

    ''' <summary>
    ''' Builds a fresh 12x12 tile in Zahl that holds the decimal digits of AnzNummer, copied from a
    ''' strip where digit d occupies a cell 4 pixels wide starting at x = d*4. Digits are placed at
    ''' x=5 for one digit, at x=2 and 7 for two digits, and at x=1, 5 and 9 for three digits. For
    ''' example, 47 copies strip x=16 to x=2 and strip x=28 to x=7.
    ''' </summary>
    Private Sub P42_SteuerStreckenKennzeichnen(ByRef ZiffernBlock As Bitmap, ByRef Zahl As Bitmap, ByRef AnzNummer As Byte)

        Dim ErsteZiffer As Byte
        Dim ZweiteZiffer As Byte
        Dim DritteZiffer As Byte
        Dim BuchstText As String
        Dim XKoor As Byte
        Dim YKoor As Byte
        Dim YStartBlock As Byte
        Dim SteuBlockX As Byte
        Dim SteuBlockY As Byte
        Dim TeilKoor As Byte
        Dim ZiffBreite As Byte
        Dim Graf As Graphics


        ' The implicit conversion gives the decimal text, and Mid then returns single characters
        ' that are converted back to Byte. Since AnzNummer is a Byte, there are never more than
        ' three digits, and 0 takes the one-digit path.
        BuchstText = AnzNummer

        Select Case AnzNummer
            Case Is < 10
                ErsteZiffer = Mid(BuchstText, 1, 1)
                YStartBlock = 5
                SteuBlockX = 0
            Case Is < 100
                ErsteZiffer = Mid(BuchstText, 1, 1)
                ZweiteZiffer = Mid(BuchstText, 2, 1)
                YStartBlock = 2
                SteuBlockX = 2
            Case Else
                ErsteZiffer = Mid(BuchstText, 1, 1)
                ZweiteZiffer = Mid(BuchstText, 2, 1)
                DritteZiffer = Mid(BuchstText, 3, 1)
                YStartBlock = 1
                SteuBlockX = 1
        End Select

        ' Kennzeichnung wählen

        Zahl = Image.FromFile(PlanEx_Main.Pfad_PlanEx & "Symbole\SymNorm12_Grund.bmp")

        SteuBlockY = 12
        TeilKoor = 12
        ZiffBreite = 3

        ' die zu verwendeten Ziffern (1,2 u 3) in Zahl übertragen

        Graf = Graphics.FromImage(Zahl)
        ' The digit cell is one pixel wider than ZiffBreite, so neighbouring digits overlap by one
        ' pixel when they are 3 apart.
        Graf.DrawImage(ZiffernBlock, YStartBlock, 0, New Rectangle(ErsteZiffer * (ZiffBreite + 1), 0, ZiffBreite + 1, TeilKoor), GraphicsUnit.Pixel)

        If AnzNummer < 10 Then GoTo nx02_ZiffZehner

        Graf.DrawImage(ZiffernBlock, YStartBlock + ZiffBreite + SteuBlockX, 0, New Rectangle(ZweiteZiffer * (ZiffBreite + 1), 0, ZiffBreite + 1, TeilKoor), GraphicsUnit.Pixel)

        If AnzNummer < 100 Then GoTo nx02_ZiffZehner

        Graf.DrawImage(ZiffernBlock, YStartBlock + (ZiffBreite * 2) + (SteuBlockX * 2), 0, New Rectangle(DritteZiffer * (ZiffBreite + 1), 0, ZiffBreite + 1, TeilKoor), GraphicsUnit.Pixel)

nx02_ZiffZehner:
        Graf.Dispose()

        ' Only pixels that are exactly red, blue or green are kept. Everything else, including
        ' blended strip edges and the base tile's own pixels, becomes white.
        For XKoor = 0 To 11
            For YKoor = 0 To 11
                If Zahl.GetPixel(XKoor, YKoor).ToArgb = Color.Red.ToArgb Then Zahl.SetPixel(XKoor, YKoor, Color.Red)
                If Zahl.GetPixel(XKoor, YKoor).ToArgb = Color.Blue.ToArgb Then Zahl.SetPixel(XKoor, YKoor, Color.Blue)
                If Zahl.GetPixel(XKoor, YKoor).ToArgb = Color.Green.ToArgb Then Zahl.SetPixel(XKoor, YKoor, Color.Green)
                If Zahl.GetPixel(XKoor, YKoor).ToArgb <> Color.Red.ToArgb And Zahl.GetPixel(XKoor, YKoor).ToArgb <> Color.Blue.ToArgb And Zahl.GetPixel(XKoor, YKoor).ToArgb <> Color.Green.ToArgb Then
                    Zahl.SetPixel(XKoor, YKoor, Color.White)
                End If
            Next YKoor
        Next XKoor


    End Sub

    ''' <summary>
    ''' Counts the entries of DiPla_ZielGleise(d, 1..7) that come before the first 255 and stores
    ''' the count in AnzZieleProDie and DiPla_AnzAltZielGleise(d). For example, 4, 9, 255 gives 2,
    ''' and seven real entries give 7.
    ''' </summary>
    Private Sub P43_ErmittelnAnzahlZiele(ByRef d As Byte)

        Dim X As Byte


        AnzZieleProDie = 0

        If PlanEx_Main.DiPla_ZielGleisPlus(d) Then

            ' If ZielGleisPlus is set, AnzZieleProDie stays 0 and DiPla_AnzAltZielGleise(d) is
            ' left unchanged.
            Exit Sub    ' modifiziertes Anzziel durch Prioliste später!!!

        End If

        For X = 1 To 7

            If PlanEx_Main.DiPla_ZielGleise(d, X) = 255 Then Exit For

            AnzZieleProDie = AnzZieleProDie + 1

        Next X

        PlanEx_Main.DiPla_AnzAltZielGleise(d) = AnzZieleProDie

    End Sub

    ''' <summary>
    ''' Grows PrioTab before the increment, so PrioTab(PrioInd) is in range after the call. For
    ''' example, with PrioTabDim=10 and PrioInd=10, the table is resized to upper bound 20 and
    ''' PrioInd becomes 11.
    ''' </summary>
    Private Sub P48_PrioIndErhoehen()

        If PrioInd > PrioTabDim - 1 Then

            PrioTabDim += 10
            ReDim Preserve PrioTab(PrioTabDim)
        End If

        PrioInd += 1

    End Sub

    Private Sub P50_SteuerBloeckeGenerieren()
        ' Pascal Procedure partial3

        ' In dieser Prozedur werden die verschiedenen Steuerungstypen SKS, SKR und SKM generiert.


        'Steuerstreckenblock "Signalsteuerung stellen" generieren

        ' Die Prozedur P51 gilt für einen Steuertyp (SKS,SKR oder SKM).

        P61_AnzStrassenElemente()

        TextBox9.Text = "SKS"
        TextBox9.Refresh()

        ' The progress bar is split into 0 to 2000 for SKS, 2000 to 4000 for SKR and 4000 to 10000
        ' for Main. The block count goes in ByRef, and its value after the call is the one
        ' recorded below.
        P51_EinzelStrassenBlock("S", PlanEx_Main.GlAnl_Name & "_SKS", PlanEx_Main.AnzBl_SKS, PlanEx_Main.AnzSK_Setze, PlanEx_Main.SteuStr_SetzeX_Low, PlanEx_Main.SteuStr_SetzeX_High, PlanEx_Main.SteuStr_SetzeY_Low, PlanEx_Main.SteuStr_SetzeY_High)

        If KzFehler Then Exit Sub

        ' The Mid statement overwrites fixed characters of Anlage_Version with a two-digit block
        ' count: 57 to 58 for SKS, 60 to 61 for SKR and 54 to 55 for Main. The string must already
        ' reach those positions.
        Mid(PlanEx_Main.Anlage_Version, 57, 2) = PlanEx_Main.AnzBl_SKS.ToString("00")

        TextBox9.Text = "SKR"
        TextBox9.Refresh()

        P51_EinzelStrassenBlock("R", PlanEx_Main.GlAnl_Name & "_SKR", PlanEx_Main.AnzBl_SKR, PlanEx_Main.AnzSK_Loese, PlanEx_Main.SteuStr_LoeseX_Low, PlanEx_Main.SteuStr_LoeseX_High, PlanEx_Main.SteuStr_LoeseY_Low, PlanEx_Main.SteuStr_LoeseY_High)

        If KzFehler Then Exit Sub


        Mid(PlanEx_Main.Anlage_Version, 60, 2) = PlanEx_Main.AnzBl_SKR.ToString("00")


        'Prozeßanzeige führen


        TextBox9.Text = "Main"
        TextBox9.Refresh()


        P51_EinzelStrassenBlock("M", PlanEx_Main.GlAnl_Name & "_Main", PlanEx_Main.AnzBl_Main, PlanEx_Main.AnzSK_Main, PlanEx_Main.SteuStr_MainX_Low, PlanEx_Main.SteuStr_MainX_High, PlanEx_Main.SteuStr_MainY_Low, PlanEx_Main.SteuStr_MainY_High)
        If KzFehler Then Exit Sub

        Mid(PlanEx_Main.Anlage_Version, 54, 2) = PlanEx_Main.AnzBl_Main.ToString("00")

        ' Forces the bar to full, even if integer steps left it short.
        ProgressBar2.Value = 10000


    End Sub

    Private Sub P51_EinzelStrassenBlock(ByRef SteuBlock_Typ As Char, ByRef SteuBlock_Name As String, ByRef AnzBloecke As Byte, ByRef AnzStrassen As Integer, ByRef Blx_low As Byte, ByRef Blx_High As Byte, ByRef Bly_low As Byte, ByRef Bly_High As Byte)

        Dim Bl_Nr As Byte
        Dim Lx As Byte
        Dim Hx As Byte
        Dim Ly As Byte
        Dim Hy As Byte
        Dim AnzStr As Integer



        'Strassenblockabgrenzung nullsetzen

        For Bl_Nr = 0 To 3

            ' All four bound slots are cleared before P62 fills them, so a block that P62 does not
            ' set has an empty range.
            X_Low(Bl_Nr) = 0
            X_High(Bl_Nr) = 0
            Y_Low(Bl_Nr) = 0
            Y_High(Bl_Nr) = 0

        Next Bl_Nr

        P62_BlockAufteilungFestlegen(AnzBloecke, Blx_low, Blx_High, Bly_low, Bly_High)

        ' Prozessanzeige führen

        Select Case SteuBlock_Typ

            Case "S"

                ProBarTeil = 0
                ' The step is truncated, so 3 blocks give 666 each, and block 2 of SKS shows 1332.
                ProBarStep = Int(2000 / AnzBloecke)


            Case "R"

                ProBarTeil = 2000
                ProBarStep = Int(2000 / AnzBloecke)


            Case "M"

                ProBarTeil = 4000
                ProBarStep = Int(6000 / AnzBloecke)


        End Select

        ' Street and switch numbers restart for each control type and then run on through all of
        ' its blocks.
        StrassenNr = 1
        WeichenNr = 1

        ' Strassenblöcke der Reihe nach generieren

        For Bl_Nr = 1 To AnzBloecke

            TextBox5.Text = Bl_Nr.ToString
            TextBox5.Refresh()

            ' Block Bl_Nr takes its bounds from slot Bl_Nr - 1.
            Lx = X_Low(Bl_Nr - 1)
            Hx = X_High(Bl_Nr - 1)
            Ly = Y_Low(Bl_Nr - 1)
            Hy = Y_High(Bl_Nr - 1)

            ' Characters 2 to 3 of LfdBlockNr carry the two-digit block number that is passed on
            ' to P54.
            Mid(LfdBlockNr, 2, 2) = Bl_Nr.ToString("00")

            P52_SymbolNumerierung(SteuBlock_Typ, Lx, Hx, Ly, Hy)
            P53_WeichenNumerierung(SteuBlock_Typ, Lx, Hx, Ly, Hy)
            P64_AnzStrImTeilBlock(Lx, Hx, Ly, Hy, AnzStr)
            P54_GleisBlock(SteuBlock_Typ, SteuBlock_Name, Bl_Nr, Lx, Hx, Ly, Hy, LfdBlockNr, AnzStr)

            ' Rounding and overlapping ranges can push the sum past 10000, which is the bar's
            ' upper limit, so the value is clamped.
            If ProBarTeil + (ProBarStep * Bl_Nr) > 10000 Then

                ProgressBar2.Value = 10000

            Else
                ProgressBar2.Value = ProBarTeil + (ProBarStep * Bl_Nr)

            End If


        Next Bl_Nr

    End Sub

    ''' <summary>
    ''' Scans the inclusive rectangle row by row and skips cells holding 255. Each cell is stamped
    ''' with the type-wide StrassenNr and the block-local Lfd_SignNr, and then both counters advance
    ''' by the symbol's width. For example, symbols 0, 6, 7 get 1, 2 and 4, and the next cell would
    ''' get 8. Symbol values outside 0 to 11 do not advance the counters, so the next cell shares
    ''' their number.
    ''' </summary>
    Private Sub P52_SymbolNumerierung(ByRef SteuBlock_Typ As Char, ByRef xl As Byte, ByRef xh As Byte, ByRef yl As Byte, ByRef yh As Byte)

        ' Pascal Procedure Partial3

        '  Im Modul Partial3 (PASCAL) wird sämtliche Symbolen im Blockbereich nummeriert. Schreibweise in PASCAL: (xl,yl) - (xh,ph)
        '  In Pascal war es möglich einen Teilblock abzugrenzen. Es gab demenstprechend eine Index (von - bis) und keine Index
        '  Begrenzungen durch den LowerBound und den UpperBound.

        Dim x, y As Byte
        Dim Symbol As Byte
        Dim Lfd_SignNr, SymNr As Short


        Lfd_SignNr = 1

        For y = yl To yh
            For x = xl To xh

                Symbol = PlanEx_Main.SteuStr_Symbol(x, y)

                If Symbol = 255 Then GoTo nx_03

                ' Strassennummer kennzeichnen

                Select Case SteuBlock_Typ
                    Case "S"
                        PlanEx_Main.SteuStr_StrNr_SKS(x, y) = StrassenNr
                    Case "R"
                        PlanEx_Main.SteuStr_StrNr_SKR(x, y) = StrassenNr
                    Case "M"
                        PlanEx_Main.SteuStr_StrNr_SKM(x, y) = StrassenNr
                End Select

                ' Symbolnummer kennzeichnen

                PlanEx_Main.SteuStr_LfdGlId_TeilBl(x, y) = Lfd_SignNr

                ' Anzahl der Symbole innerhalb eines Strassenblocks inkrementieren
                ' Anzahl der Gesamt-Strassen für das Stellwerk lt. Pasa.pas aus DispoSktNr inkr.

                Select Case Symbol

                    Case 0, 1, 2, 3, 4, 5   'Start- Ziel- Annahme und Abfahrsignal sowie Durchfahrt

                        Lfd_SignNr = Lfd_SignNr + 1
                        StrassenNr = StrassenNr + 1

                    Case 6 ' Kreuz

                        Lfd_SignNr = Lfd_SignNr + 2
                        StrassenNr = StrassenNr + 2

                    Case 7, 8, 9, 10   'Bahngeschwindigkeitsmesser und Zugbeeinflussungssymbol u. Weichensymbol (oben und unten)


                        Lfd_SignNr = Lfd_SignNr + 4
                        StrassenNr = StrassenNr + 4

                    Case 11 ' Kurzzug

                        Lfd_SignNr = Lfd_SignNr + 8
                        StrassenNr = StrassenNr + 8

                End Select

nx_03:
            Next x
        Next y

        ' Hauptstrassennummer und Steuerstreckennummer kennzeichnen

        ' Vormerkung der Strassen- und Steuerstreckennummern für den letzten Strassenblock.

        If SteuBlock_Typ = "M" Then PlanEx_Main.AnzStrassen_SKM = StrassenNr
        If SteuBlock_Typ = "S" Then PlanEx_Main.AnzStrassen_SKS = StrassenNr


        ' Gives each slot numbered in this block a Signr value in steps of 60, for example 100,
        ' 160, 220. Indexing starts at 1 in every block, so each block overwrites the previous
        ' block's entries, while Signr keeps counting.
        For SymNr = 1 To Lfd_SignNr - 1
            ' Tabelle vergrössern
            If SymNr = Dim_LfdSigNrSK - 1 Then

                Dim_LfdSigNrSK = Dim_LfdSigNrSK + 100
                ReDim Preserve LfdSigNrSK(Dim_LfdSigNrSK)
            End If
            LfdSigNrSK(SymNr) = Signr
            Signr = Signr + 60

        Next SymNr


    End Sub

    ''' <summary>
    ''' Uses the same scan order as P52, but only symbols 7 to 10 receive a number, taken from the
    ''' type-wide WeichenNr. Three such cells after earlier blocks that ended at 5 would get 5, 6
    ''' and 7.
    ''' </summary>
    Private Sub P53_WeichenNumerierung(ByRef SteuBlock_Typ As Char, ByRef xl As Byte, ByRef xh As Byte, ByRef yl As Byte, ByRef yh As Byte)


        Dim weiche, x, y As Byte
        Dim Lfd_WeichenNr As Short


        'Weichennummer 

        Lfd_WeichenNr = 1

        For y = yl To yh

            For x = xl To xh

                weiche = PlanEx_Main.SteuStr_Symbol(x, y)


                If weiche < 11 And weiche > 6 Then


                    Select Case SteuBlock_Typ

                        Case "S"
                            PlanEx_Main.SteuStr_WchNr_SKS(x, y) = WeichenNr

                        Case "R"
                            PlanEx_Main.SteuStr_WchNr_SKR(x, y) = WeichenNr

                        Case "M"
                            PlanEx_Main.SteuStr_WchNr_SKM(x, y) = WeichenNr

                    End Select

                    WeichenNr = WeichenNr + 1

                End If


            Next x

        Next y


    End Sub


End Class
