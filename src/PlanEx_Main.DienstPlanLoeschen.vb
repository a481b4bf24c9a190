' Holds helpers that reset and save the shared state of PlanEx_Main. One swaps a decimal separator
' in a string, one clears the schedule tables and statistics, and one writes the current layout to
' a .plx text file. Apart from the string and the row number they take, they read and write shared
' fields of the class. Track numbers and coordinates use 255 as the empty marker, and conflict and
' route entries use 999. The save routine relies on that 255 marker to skip empty grid cells and
' end tracks.
Partial Public Class PlanEx_Main

#Region "P54_KommaPunktWandlung"

    ''' <summary>
    ''' Swaps only the first separator found in Feld, then returns: the first comma becomes a dot,
    ''' or the first dot becomes a comma, and the caller's string changes through ByRef. For example
    ''' "1.234,5" becomes "1,234,5". An empty string stays as it is because the loop does not run.
    ''' </summary>
    Public Shared Sub P54_KommaPunktWandlung(ByRef Feld As String)
        Dim LenStr As Byte

        For LenStr = 1 To Len(Feld)
            If Mid(Feld, LenStr, 1) = "," Then
                Mid(Feld, LenStr, 1) = "."
                Exit Sub
            ElseIf Mid(Feld, LenStr, 1) = "." Then
                Mid(Feld, LenStr, 1) = ","
                Exit Sub
            End If
        Next LenStr
    End Sub

#End Region

#Region "P55_DienstPlanLoeschen"

    ''' <summary>
    ''' Resets the whole schedule to its empty state: rows 0 to 100 are cleared through
    ''' P55_DienstPlanZeileLoeschen, the statistics tables are filled with 255, and the three
    ''' counters go back to zero.
    ''' </summary>
    Public Shared Sub P55_DienstPlanLoeschen()
        Dim dp, zg, st As Short

        'Dienstplandaten löschen
        For dp = 0 To 100
            P55_DienstPlanZeileLoeschen(dp)
        Next dp


        'Statistikdaten löschen
        For zg = 0 To 25
            ' 255 is the same empty marker that the row clear uses for track numbers and
            ' coordinates.
            StaZi_Gleis_X(zg) = 255
            StaZi_Gleis_Y(zg) = 255
            StaZi_Gleis_S(zg) = 255
        Next zg

        For st = 0 To 676
            StaZi_Gleis_K(st) = 255
        Next st

        '####################################################
        '# Programm-relevante Index    # Unter Standardwert
        DiPla_Index = 0
        AnzZiele = 0
        AnzZielKonflikte = 0
    End Sub

    ''' <summary>Setzt eine Zeile des Dienstplans auf die Leerwerte (von P55 und vom Dienstplan-Editor genutzt).</summary>
    Public Shared Sub P55_DienstPlanZeileLoeschen(ByVal dp As Short)
        Dim i, j As Byte
        ' Track numbers use 255, flags False and the delay 0, so a row cleared on its own matches
        ' a row after P55_DienstPlanLoeschen.
        DiPla_StartGleis(dp) = 255
        DiPla_ZielGleisPlus(dp) = False
        DiPla_ZweitWeg(dp) = False
        DiPla_RichtUmkehr(dp) = False
        DiPla_Verzoegerung(dp) = 0
        DiPla_Prioritaet(dp) = False
        DiPla_StandFilter(dp) = False
        DiPla_RoutenFilter(dp) = False

        ' Each row has eight target slots (0 to 7), and each slot has its own route of
        ' DiPla_DimWeg + 1 steps; unused steps get "X" in their character fields and 999 in K.
        For i = 0 To 7
            DiPla_ZielGleise(dp, i) = 255

            For j = 0 To DiPla_DimWeg
                DiPla_Weg_X(dp, i, j) = 255
                DiPla_Weg_Y(dp, i, j) = 255
                DiPla_Weg_N(dp, i, j) = False
                DiPla_Weg_M(dp, i, j) = False
                DiPla_Weg_S(dp, i, j) = False
                DiPla_Weg_V(dp, i, j) = "X"c
                DiPla_Weg_W(dp, i, j) = "X"c
                DiPla_Weg_R(dp, i, j) = "X"c
                DiPla_Weg_K(dp, i, j) = 999
            Next j

            For j = 0 To 25
                DiPla_WeiStraKonflikte(dp, i, j) = 999
                ' The Weg1, Weg2 and common conflict tables are indexed only by row and j, so
                ' every pass of i writes 999 into the same cells again.
                DiPla_WeiStraKonflikteWeg1(dp, j) = 999
                DiPla_WeiStraKonflikteWeg2(dp, j) = 999
                DiPla_GemWeiStraKonflikte(dp, j) = 999
            Next j
        Next i

        ' Filter entries are reset to eight spaces, not to an empty string.
        For j = 0 To DiPla_DimFilter
            DiPla_Filter(dp, j) = "        "
        Next j
    End Sub

#End Region

#Region "P56_EditTeileAusgeben"

    ''' <summary>
    ''' Saves the current layout as a text file of key=value lines, with grid cells and end tracks
    ''' written after the header values.
    ''' </summary>
    Public Shared Sub P56_EditTeileAusgeben()
        Dim FuStream As System.IO.FileStream
        Dim FuWriter As Object
        Dim ReschrTxt As String
        Dim i, j As Byte

        ' Both counts are refreshed first because the AnzBahnst and AnzGleiseAkt lines below write
        ' the values these calls compute.
        P24_BahnstBerechnen()   'GlAnl_AnzBahnst --> Anzahl Bahnsteige
        P59_AnzGleiseAktualisieren()    'GlAnl_AnzGleiseAkt --> Gesamtzahl aller ggf. Segmentweise neu angeordneten Gleise (doppelt gezählt)

        GlAnl_PfadName = Pfad_PlanEx & "Anlagen\" & GlAnl_Name & ".plx"

        ' The Mid statement overwrites the start of Anlage_Version in place; it replaces no more
        ' than 26 characters and no more than the length of Pgm_Version, so the rest of the
        ' version text stays.
        Mid(Anlage_Version, 1, 26) = Pgm_Version

        ' FileMode.Create replaces an existing file, so an earlier save under the same layout name
        ' is overwritten.
        FuStream = New System.IO.FileStream(GlAnl_PfadName, IO.FileMode.Create)
        FuWriter = New System.IO.StreamWriter(FuStream)

        'Allgemeines
        ReschrTxt = "Name=" & GlAnl_Name
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "Stil=" & GlAnl_Stil
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "StilId=" & GlAnl_StilId
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "Oberleitung=" & GlAnl_Oberleitung
        FuWriter.WriteLine(ReschrTxt)

        ' Fixed numeric formats keep field widths stable; in patterns such as "0000.00" the
        ' decimal point is written with the current culture's separator.
        ReschrTxt = "GlHoehe=" & GlAnl_GlHoehe.ToString("000000")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "Winkel=" & GlAnl_Winkel.ToString("0")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "LaengeObj=" & GlAnl_LaengeObj.ToString("0000.00")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "LaengeBahnst=" & GlAnl_LaengeBahnst.ToString("0000.00")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "LaengeMax=" & GlAnl_LaengeMax.ToString("0000.00")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "LaengeWarnKz=" & GlAnl_LaengeWarnKz
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "LaengeWarnung=" & GlAnl_LaengeWarnung.ToString("0000.00")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "BreiteMax=" & GlAnl_BreiteMax.ToString("0000.00")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "BreiteWarnKZ=" & GlAnl_BreiteWarnKz
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "BreiteWarnung=" & GlAnl_BreiteWarnung.ToString("0000.00")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "GlxLow=" & Glx_Low.ToString("000")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "GlxHigh=" & Glx_High.ToString("000")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "GlyLow=" & Gly_Low.ToString("000")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "GlyHigh=" & Gly_High.ToString("000")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "Posx=" & Posx.ToString("000")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "Posy=" & Posy.ToString("000")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "PosxAlt=" & Posx_Alt.ToString("000")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "PosyAlt=" & Posy_Alt.ToString("000")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "AnzGleiseAkt=" & GlAnl_AnzGleiseAkt.ToString("0000")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "LaengeAkt=" & GlAnl_LaengeAkt.ToString("0000.000")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "BreiteAkt=" & GlAnl_BreiteAkt.ToString("0000.000")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "AnzBahnst=" & GlAnl_AnzBahnst_XAchse.ToString("000")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "AnzSKS=" & AnzSK_Setze.ToString("0000")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "AnzSKR=" & AnzSK_Loese.ToString("0000")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "AnzSKM=" & AnzSK_Main.ToString("0000")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "BauAuspraegung=" & BauAuspraegung.ToString("0")
        FuWriter.WriteLine(ReschrTxt)

        ReschrTxt = "Version=" & Anlage_Version
        FuWriter.WriteLine(ReschrTxt)

        'Gleissymbole und Weichenzuordnung
        ReschrTxt = "GleisSymbol=X=nnn,Y=nnn,Sym=nn,Ausr=n,Mark=n,Fehl=nnn,StartZiel=nnn,AlsZielDefiniert=n,ZielKonflikt=n,WeicheNr=nnn,AlsStartDefiniert=n"
        ' The template has its placeholders at fixed positions (X at 15, Y at 21, Sym at 29, and
        ' so on up to 134) and is reused for every cell; each Mid call overwrites one placeholder.
        ' Cell 3,12 with symbol 7 gives "X=003,Y=012,Sym=07".
        For i = 0 To 100
            For j = 0 To 100
                ' 255 marks an empty grid cell, and an empty cell gets no line.
                If GlAnl_GleisSymbol(i, j) = 255 Then
                Else
                    Mid(ReschrTxt, 15, 3) = i.ToString("000")
                    Mid(ReschrTxt, 21, 3) = j.ToString("000")
                    Mid(ReschrTxt, 29, 2) = GlAnl_GleisSymbol(i, j).ToString("00")
                    Mid(ReschrTxt, 37, 1) = GlAnl_Ausrichtung(i, j).ToString("0")
                    Mid(ReschrTxt, 44, 1) = GlAnl_Markiert(i, j).ToString("0")
                    ' Mid writes at most three characters here, so a value with more digits keeps
                    ' only its first three.
                    Mid(ReschrTxt, 51, 3) = GlAnl_FehlerNr(i, j).ToString("000")
                    Mid(ReschrTxt, 65, 3) = GlAnl_StartZiel(i, j).ToString("000")
                    If GlAnl_Ziel(i, j) = True Then
                        Mid(ReschrTxt, 86, 1) = "1"
                    Else
                        Mid(ReschrTxt, 86, 1) = "0"
                    End If
                    If GlAnl_ZielKonflikt(i, j) = True Then
                        Mid(ReschrTxt, 101, 1) = "1"
                    Else
                        Mid(ReschrTxt, 101, 1) = "0"
                    End If
                    Mid(ReschrTxt, 112, 3) = GlAnl_LfdWeicheId(i, j).ToString("000")
                    ' Start is written as 1 for any value above zero, not as the value itself.
                    If GlAnl_Start(i, j) > 0 Then
                        Mid(ReschrTxt, 134, 1) = "1"
                    Else
                        Mid(ReschrTxt, 134, 1) = "0"
                    End If
                    FuWriter.WriteLine(ReschrTxt)
                End If
            Next j
        Next i

        For j = 0 To 100
            ' Each end track other than 255 is written as its index and track number, for example
            ' "EndGleiseOst=005,012".
            If GlAnl_EndGleiseOst(j) = 255 Then
            Else
                ReschrTxt = "EndGleiseOst=" & j.ToString("000") & "," & GlAnl_EndGleiseOst(j).ToString("000")
                FuWriter.WriteLine(ReschrTxt)
            End If
        Next j

        For j = 0 To 100
            If GlAnl_EndGleiseWest(j) = 255 Then
            Else
                ReschrTxt = "EndGleiseWest=" & j.ToString("000") & "," & GlAnl_EndGleiseWest(j).ToString("000")
                FuWriter.WriteLine(ReschrTxt)
            End If
        Next j


        ' Closing the writer flushes the buffered lines to the file.
        FuWriter.Close()

        ' The changed flag is cleared only after the file has been written and closed, so an
        ' exception earlier leaves it set.
        KzVeraendert = False
    End Sub

#End Region


End Class
