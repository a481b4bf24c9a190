' Loads a layout file line by line into the shared fields of PlanEx_Main and then refreshes the
' derived display data. P45_ParmSeparieren splits each line into a parameter name and a value, and
' a Select Case on that name routes the value to the header fields, the track grid, the service
' plan, the switchbox tables, the contact tables or the log addresses. Most values are
' fixed-column text cut out with Mid, which is 1-based. The existing service plan is cleared
' before reading, and the file is closed in a Finally block. After the loop, corner points,
' platforms and track count are recalculated, and the target counters and the changed flag are
' reset. An unknown parameter or an unreadable LaengeObj stops loading and sets KzGeneralStop, so
' callers must check that flag.
Partial Public Class PlanEx_Main


    ''' <summary>
    ''' P53_AnlaName is passed unchanged to File.OpenText as the full file path. A missing file
    ''' throws before the Try block and is not caught here.
    ''' </summary>
    Public Shared Sub P53_AnlagenLaden(ByVal P53_AnlaName As String)

        '----------------------------------------------------------------------------------
        'Subroutine zum Einlesen der PlanEx-Anlage aus der ASCII-Datei "Anlage.txt"    
        '-----------------------------------------------------------------------------------
        Dim StreamRead As System.IO.StreamReader
        Dim MyFile As String
        Dim Zeile, Typ, Wert As String
        ' Next free slot in StaZi_Gleis_X/Y; it starts at 0 and advances only for StaZiGleis lines
        ' that are actually stored.
        Dim I As Byte
        Dim Int_Wert As Integer
        Dim KzLadeDP As Boolean

        ' AlteX holds the service-plan index of the previous DienstPlan line. Its start value of
        ' 255 makes the first record with any other index trigger the per-entry reset.
        Dim MaxX, AlteX As Byte
        Dim GemZielAnz, WeiStraRouAnz As Byte
        ' ZielStraAnzAlt plays the same role for the target index inside ZielGl lines, so the
        ' first target also resets the conflict counter.
        Dim ZielStraAnz, ZielStraAnzAlt As Byte
        Dim StartLenk As Byte
        Dim GrAnz, ZstNr As Object
        Dim IntWert As Short

        GemZielAnz = 0
        ZielStraAnz = 0
        WeiStraRouAnz = 0
        AlteX = 255
        ZielStraAnzAlt = 255

        I = 0

        MyFile = P53_AnlaName 'Gleis-Datei mit Namens-Ergänzung (analog oder digit.)

        'Vorbereitungen für die Einlese-Options-Fenster 
        KzLadeDP = False
        'Dienst-Plan, Wege und Kontakte löschen
        P55_DienstPlanLoeschen()

        'Anlagen-Datei öffnen,einlesen
        StreamRead = System.IO.File.OpenText(MyFile)

        Try
        ' Peek returns -1 at end of stream, so every line is processed once in file order.
        While (StreamRead.Peek > -1)
            'Zeile lesen
            Zeile = StreamRead.ReadLine()

            'Parameter und Wert aus der Zeile holen
            P45_ParmSeparieren(Zeile, Typ, Wert)


            Select Case Typ
                'Anlagen-Kopf
                Case "Name" : GlAnl_Name = Wert
                Case "Stil" : GlAnl_Stil = Wert
                Case "StilId" : GlAnl_StilId = Wert 'ID der Gleis-Anlage
                Case "Oberleitung"
                    'Fahrleitung vorhanden ?
                    If Wert = "True" Then GlAnl_Oberleitung = True Else GlAnl_Oberleitung = False
                Case "GlHoehe" : GlAnl_GlHoehe = Wert
                Case "Winkel" : GlAnl_Winkel = Wert
                Case "LaengeObj" '14.03.08
                    'Komma-Punkt-Wandlung  (04.12.2007)
                    P54_KommaPunktWandlung(Wert)
                    Try
                        GlAnl_LaengeObj = Convert.ToDecimal(Wert) / 100 '14.03.08
                    Catch
                        Int_Wert = Len(Wert)
                        MessageBox.Show("Test-Stop: ParmInhalt = " & Wert & _
                                        " Länge = " & Int_Wert.ToString & _
                                        " Dez.-Trenn = " & DezTrenn, "Test-Stop", MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                        KzGeneralStop = True
                        StreamRead.Close()
                        Exit Sub
                    End Try
                Case "LaengeBahnst"
                    P54_KommaPunktWandlung(Wert)
                    ' Convert.ToInt16 rounds to the nearest even number: 1250 gives 12.5 and
                    ' becomes 12, while 1350 gives 13.5 and becomes 14.
                    GlAnl_LaengeBahnst = Convert.ToInt16(Convert.ToDecimal(Wert) / 100) 'Integer !
                Case "LaengeMax"
                    'Komma-Punkt-Wandlung  (04.12.2007)
                    P54_KommaPunktWandlung(Wert)
                    GlAnl_LaengeMax = Convert.ToDecimal(Wert) / 100
                Case "LaengeWarnKz"
                    If Wert = "True" Then GlAnl_LaengeWarnKz = True Else GlAnl_LaengeWarnKz = False
                Case "LaengeWarnung"
                    'Komma-Punkt-Wandlung  (04.12.2007)
                    P54_KommaPunktWandlung(Wert)
                    GlAnl_LaengeWarnung = Convert.ToDecimal(Wert) / 100
                Case "BreiteMax"
                    'Komma-Punkt-Wandlung  (04.12.2007)
                    P54_KommaPunktWandlung(Wert)
                    GlAnl_BreiteMax = Convert.ToDecimal(Wert) / 100
                Case "BreiteWarnKZ"
                    If Wert = "True" Then GlAnl_BreiteWarnKz = True Else GlAnl_BreiteWarnKz = False
                Case "BreiteWarnung"
                    'Komma-Punkt-Wandlung  (04.12.2007)
                    P54_KommaPunktWandlung(Wert)
                    GlAnl_BreiteWarnung = Convert.ToDecimal(Wert) / 100
                Case "GlxLow" : Glx_Low = Wert
                Case "GlxHigh" : Glx_High = Wert
                Case "GlyLow" : Gly_Low = Wert
                Case "GlyHigh" : Gly_High = Wert
                Case "Posx" : Posx = Wert
                Case "Posy" : Posy = Wert
                Case "PosxAlt" : Posx_Alt = Wert
                Case "PosyAlt" : Posy_Alt = Wert
                Case "AnzGleiseAkt" 'Anzahl der Gleise auf einer Gleistabellen-Seite (9 od. 3)
                    GlAnl_AnzGleiseAkt = Wert 'Short !
                Case "LaengeAkt"
                    'Komma-Punkt-Wandlung  (04.12.2007)
                    P54_KommaPunktWandlung(Wert)
                    ' This value is scaled by 1000, unlike the lengths above, so 12500 becomes
                    ' 12.5.
                    GlAnl_LaengeAkt = Convert.ToDecimal(Wert) / 1000 'Gleis-Länge des gesamten Rasters
                Case "BreiteAkt"
                    'Komma-Punkt-Wandlung  (04.12.2007)
                    P54_KommaPunktWandlung(Wert)
                    GlAnl_BreiteAkt = Convert.ToDecimal(Wert) / 1000 'Gleis-Breite des gesamten Rasters
                Case "AnzBahnst"
                    GlAnl_AnzBahnst_XAchse = Wert 'Anzahl der Bahnsteige auf der x-Achse (die oberen Zeilen der Anlage)

                Case "AnzSKS"
                    AnzSK_Setze = Convert.ToInt32(Wert)
                Case "AnzSKR"
                    AnzSK_Loese = Convert.ToInt32(Wert)
                Case "AnzSKM"
                    AnzSK_Main = Convert.ToInt32(Wert)

                Case "GrAnzElemente" 'Größtes Array wird später noch bestimmt !
                    GrAnz = CByte(Wert)

                Case "BauAuspraegung"
                    BauAuspraegung = Wert

                Case "Version" '09.01.09
                    Anlage_Version = Wert
                    ' A value starting with "V" gets the prefix "MTS000-", so "V2" becomes
                    ' "MTS000-V2". The MTS001 check in the route records reads this field, so the
                    ' Version line must come before the DienstPlan lines.
                    If Mid(Wert, 1, 1) = "V" Then Anlage_Version = "MTS000-" & Wert Else Anlage_Version = Wert

                    '------------------------
                    'Gleis-Anlagen-Datensätze
                    '------------------------
                Case "GleisSymbol"
                    'der Index wird in Teil-Strings zerlegt und in die Variablen:
                    'Xi = ZeilenNr, Yi = SpaltenNr geschrieben.
                    'Dies muß einheitlich geschehen, damit die Rümpfe der MTS-Programme gleiches Anlagendatenformat erhalten
                    Dim Xi, Yi As Byte
                    ' Row and column are taken from columns 3-5 and 9-11 and converted to Byte, so
                    ' both grid indices lie between 0 and 255.
                    Xi = Mid(Wert, 3, 3)
                    Yi = Mid(Wert, 9, 3)
                    GlAnl_GleisSymbol(Xi, Yi) = Mid(Wert, 17, 3)
                    GlAnl_Ausrichtung(Xi, Yi) = Mid(Wert, 25, 1)
                    GlAnl_Markiert(Xi, Yi) = Mid(Wert, 32, 1)
                    GlAnl_FehlerNr(Xi, Yi) = Mid(Wert, 39, 3)
                    GlAnl_StartZiel(Xi, Yi) = Mid(Wert, 53, 3)
                    ' Flag columns hold "1" for True; any other character gives False.
                    If Mid(Wert, 74, 1) = "1" Then GlAnl_Ziel(Xi, Yi) = True Else GlAnl_Ziel(Xi, Yi) = False
                    If Mid(Wert, 89, 1) = "1" Then GlAnl_ZielKonflikt(Xi, Yi) = True Else GlAnl_ZielKonflikt(Xi, Yi) = False
                    GlAnl_LfdWeicheId(Xi, Yi) = Mid(Wert, 100, 3)
                    GlAnl_Start(Xi, Yi) = Mid(Wert, 122, 1)

                    'EndGleise (Lösch-Bedingung)
                Case "EndGleiseOst"
                    Dim Xi As Byte 'Arbeits-Index
                    ' The index is in columns 1-3 and the value in columns 5-7.
                    Xi = Mid(Wert, 1, 3) '07.01.09
                    GlAnl_EndGleiseOst(Xi) = Mid(Wert, 5, 3)
                Case "EndGleiseWest"
                    Dim Xi As Byte 'Arbeits-Index
                    Xi = Mid(Wert, 1, 3)
                    GlAnl_EndGleiseWest(Xi) = Mid(Wert, 5, 3)

                    'Stamm-Zielgleise
                Case "StaZiGleis"
                    'Merker für das Schreiben des Dienstplan-Datensatzes
                    KzLadeDP = True

                    ' KzLadeDP is set even when no form needs the targets; the coordinates are
                    ' stored only while the service-plan, export or auto form is active.
                    If KzDienstForm Or KzExportForm Or KzAutoForm Then
                        StaZi_Gleis_X(I) = Mid(Wert, 3, 3)
                        StaZi_Gleis_Y(I) = Mid(Wert, 9, 3)
                        I = I + 1
                    End If

                    '-----------------------
                    'Schaltkästen-Datensätze
                    '-----------------------
                Case "AnzStrassenSKM"
                    IntWert = Wert
                    ' ReDim without Preserve discards earlier entries and creates slots 0 through
                    ' IntWert. The count line must therefore come before the WchenGrdSt lines, or
                    ' their marks are lost.
                    ReDim WeichenGrundSt_SKM(IntWert)
                    AnzStrassen_SKM = IntWert
                Case "AnzStrassenSKS"
                    IntWert = Wert
                    ReDim WeichenGrundSt_SKS(IntWert)
                    AnzStrassen_SKS = IntWert
                Case "WchenGrdStMFuer"
                    IntWert = Wert
                    ' The index must be within the bound set by the ReDim above, otherwise the
                    ' assignment throws.
                    WeichenGrundSt_SKM(IntWert) = "A"c
                Case "WchenGrdStSFuer"
                    IntWert = Wert
                    WeichenGrundSt_SKS(IntWert) = "A"c

                    '-----------------
                    'Dienst-Plan-Index
                    '-----------------
                Case "DienstPlanNextIndex"
                    'Merker für das Schreiben des Dienstplan-Datensatzes
                    KzLadeDP = True

                    'Edit-Form bereits leergelöscht 17.09.08
                    If KzEditForm = False Then
                        ' In the editor the plan was already cleared, so plan records are skipped
                        ' but still set KzLadeDP for the warning at the end.
                        DiPla_Index = Wert
                    End If

                Case "DienstPlan"
                    'Merker für das Schreiben des Dienstplan-Datensatzes
                    KzLadeDP = True

                    'Edit-Form bereits leergelöscht 17.09.08
                    If KzEditForm = False Then

                        ' Columns 7-9 give the plan entry. All lines of one entry must be
                        ' consecutive, because any change of index resets the counters and calls
                        ' P67 for that entry.
                        MaxX = Mid(Wert, 7, 3)

                        If AlteX <> MaxX Then
                            StartLenk = 0
                            GemZielAnz = 0
                            ZielStraAnz = 0
                            WeiStraRouAnz = 0
                            P67_WegeTabelleGrundstellen(MaxX)
                        End If

                        AlteX = MaxX

                        ' The first six characters of the record type, starting at column 11,
                        ' select the field; the "True" text sits in a different column for each
                        ' subtype.
                        Select Case Mid(Wert, 11, 6) 'Typ aus dem Dienstplan-Datensatz
                            Case "StartG" : DiPla_StartGleis(MaxX) = Mid(Wert, 22, 3)
                            Case "RichtU"
                                If Mid(Wert, 23, 4) = "True" Then DiPla_RichtUmkehr(MaxX) = True Else DiPla_RichtUmkehr(MaxX) = False
                            Case "Priori"
                                If Mid(Wert, 22, 4) = "True" Then DiPla_Prioritaet(MaxX) = True Else DiPla_Prioritaet(MaxX) = False
                            Case "Standa"
                                If Mid(Wert, 26, 4) = "True" Then DiPla_StandFilter(MaxX) = True Else DiPla_StandFilter(MaxX) = False
                            Case "Routen"
                                If Mid(Wert, 24, 4) = "True" Then DiPla_RoutenFilter(MaxX) = True Else DiPla_RoutenFilter(MaxX) = False
                            Case "Verzoe"
                                DiPla_Verzoegerung(MaxX) = Mid(Wert, 24, 4)

                            Case "GemZie"
                                ZstNr = CByte(Mid(Wert, 28, 2))
                                GemZielAnz = GemZielAnz + 1

                            Case "Weg2Zi"
                                ZstNr = CByte(Mid(Wert, 29, 2))
                                ZielStraAnz = ZielStraAnz + 1

                            Case "ZielGl"
                                '03.01.2007 Plus-Gleise und Konfliktzielgleise
                                Select Case Mid(Wert, 20, 4)

                                    'ZielGleisPlus-KZ lesen
                                    Case "Plus"
                                        If Mid(Wert, 25, 4) = "True" Then DiPla_ZielGleisPlus(MaxX) = True Else DiPla_ZielGleisPlus(MaxX) = False
                                    Case "Inde"
                                        'mehrfach vorkommenden Zieldingens- Konflikt-Index
                                        Dim Zielding As Byte
                                        ' Columns 26-28 give the target. When it changes,
                                        ' WeiStraRouAnz restarts at 0 so that each target's
                                        ' conflict list begins at slot 0.
                                        Zielding = Mid(Wert, 26, 3)

                                        If Zielding <> ZielStraAnzAlt Then
                                            WeiStraRouAnz = 0
                                            ZielStraAnzAlt = Zielding
                                        End If

                                        If Mid(Wert, 30, 3) = "Zie" Then
                                            DiPla_ZielGleise(MaxX, Zielding) = Mid(Wert, 40, 3)
                                        End If

                                        If Mid(Wert, 30, 3) = "Kon" Then
                                            'Konfliktziele werden im Dienstplan-Rahmen als Weg-Konflikt-Tabelle geführt 03.01.09
                                            DiPla_WeiStraKonflikte(MaxX, Zielding, WeiStraRouAnz) = Mid(Wert, 44, 3)
                                            ' Conflicts are appended in file order: the first goes
                                            ' to slot 0 and the second to slot 1.
                                            WeiStraRouAnz = WeiStraRouAnz + 1
                                        End If


                                        'Wege mit Dimension überprüfen bzw. vergrößern und schreiben
                                        If Mid(Wert, 30, 3) = "Weg" Then
                                            Dim WeiStrRou As Byte

                                            'WeiStrRou-Dimension anpassen ?
                                            WeiStrRou = Mid(Wert, 39, 3)
                                            ' Route steps must arrive in ascending order, so the
                                            ' array grows before the index can exceed it. With
                                            ' DiPla_DimWeg at 20, P60 runs when step 18 is
                                            ' reached.
                                            If WeiStrRou = DiPla_DimWeg - 2 Then
                                                Call P60_DimDiAnpassenWege()
                                            End If
                                            DiPla_Weg_X(MaxX, Zielding, WeiStrRou) = Mid(Wert, 45, 3)
                                            DiPla_Weg_Y(MaxX, Zielding, WeiStrRou) = Mid(Wert, 51, 3)
                                            If Mid(Wert, 57, 1) = "1" Then DiPla_Weg_N(MaxX, Zielding, WeiStrRou) = True Else DiPla_Weg_N(MaxX, Zielding, WeiStrRou) = False
                                            If Mid(Wert, 61, 1) = "1" Then DiPla_Weg_M(MaxX, Zielding, WeiStrRou) = True Else DiPla_Weg_M(MaxX, Zielding, WeiStrRou) = False
                                            If Mid(Wert, 65, 1) = "1" Then DiPla_Weg_S(MaxX, Zielding, WeiStrRou) = True Else DiPla_Weg_S(MaxX, Zielding, WeiStrRou) = False
                                            DiPla_Weg_V(MaxX, Zielding, WeiStrRou) = Mid(Wert, 69, 1)
                                            DiPla_Weg_W(MaxX, Zielding, WeiStrRou) = Mid(Wert, 73, 1)
                                            DiPla_Weg_R(MaxX, Zielding, WeiStrRou) = Mid(Wert, 77, 1)
                                            DiPla_Weg_K(MaxX, Zielding, WeiStrRou) = Mid(Wert, 81, 3)
                                            'MTS001-Kompatibilität
                                            If Mid(Anlage_Version, 1, 6) = "MTS001" Then
                                                ' For MTS001 files, a K value of 255 is stored as
                                                ' 999.
                                                If DiPla_Weg_K(MaxX, Zielding, WeiStrRou) = 255 Then DiPla_Weg_K(MaxX, Zielding, WeiStrRou) = 999
                                            End If
                                        End If
                                End Select

                            Case "ZweitW"
                                If Mid(Wert, 20, 4) = "True" Then DiPla_ZweitWeg(MaxX) = True Else DiPla_ZweitWeg(MaxX) = False

                            Case "Filter"
                                ' Up to 30 characters from column 18 are stored with trailing
                                ' blanks removed. StartLenk restarts at 0 for each plan entry, and
                                ' P61 enlarges the array when StartLenk reaches DiPla_DimFilter -
                                ' 2.
                                DiPla_Filter(MaxX, StartLenk) = RTrim(Mid(Wert, 18, 30))
                                StartLenk = StartLenk + 1
                                If StartLenk = DiPla_DimFilter - 2 Then P61_DimDiAnpassenFilter()
                        End Select

                    End If

                    '----------------
                    'Kontakt-Tabellen
                    '----------------
                Case "Kontakt"
                    'Kontakt-Parameter
                    Tak_Index = Mid(Wert, 4, 4)

                    'Kontakt-Dimension überschritten ?
                    If Tak_Index > Tak_Dimension Then P69_KontaktTabelleDimensionieren()

                    'Kontakte mit Leben erfüllen
                    Tak_ZielTyp(Tak_Index) = Mid(Wert, 17, 1)
                    Tak_Typ(Tak_Index) = Mid(Wert, 27, 1)
                    Tak_ZielNr(Tak_Index) = Mid(Wert, 36, 4)
                    Tak_ZielAdresse(Tak_Index) = Mid(Wert, 49, 4)
                    Tak_KontaktAdresseTyp(Tak_Index) = Mid(Wert, 65, 1)
                    Tak_KontaktAdresse(Tak_Index) = Mid(Wert, 75, 4)
                    Tak_AdrInGleis(Tak_Index) = Convert.ToSingle(Mid(Wert, 88, 5))
                    Tak_Richtung(Tak_Index) = Mid(Wert, 100, 1)

                    Tak_Funktion(Tak_Index) = Mid(Wert, 108, 1)
                    Tak_AnfangOderEnde(Tak_Index) = Mid(Wert, 117, 1)
                    Tak_Verzoegerung(Tak_Index) = Mid(Wert, 124, 4)

                    ' Only "J" sets the reversal flag.
                    If Mid(Wert, 136, 1) = "J" Then Tak_Umkehr(Tak_Index) = True Else Tak_Umkehr(Tak_Index) = False

                    'Filter lesen
                    If Mid(Wert, 138, 7) = "Filter=" Then
                        ' The text after the marker runs to the end of the line. For a
                        ' 150-character value, Len - 144 = 6 characters are taken from column 145.
                        Tak_Filter(Tak_Index) = RTrim(Mid(Wert, 145, Len(Wert) - 144))
                    End If

                    'Route lesen
                    If Mid(Wert, 138, 6) = "Route=" Then
                        ' Column 138 holds either a "Filter=" or a "Route=" marker, so at most one
                        ' of the two fields is filled per line.
                        Tak_Route(Tak_Index) = RTrim(Mid(Wert, 144, Len(Wert) - 143))
                    End If

                    '19.02.2008
                    Tak_EEPKontaktZiel(Tak_Index) = 0

                    '-------------------
                    'Logbuch-Einstellung
                    '-------------------
                Case "SchAutos"
                    ' The six addresses are four characters each, spaced ten columns apart.
                    Log_SKS_AdrSchaAut1 = Mid(Wert, 6, 4)
                    Log_SKS_AdrSchaAut2 = Mid(Wert, 16, 4)
                    Log_SKR_AdrSchaAut1 = Mid(Wert, 26, 4)
                    Log_SKR_AdrSchaAut2 = Mid(Wert, 36, 4)
                    Log_SKM_AdrSchaAut1 = Mid(Wert, 46, 4)
                    Log_SKM_AdrSchaAut2 = Mid(Wert, 56, 4)

                    '------------------------
                    'kein passender Datensatz
                    '------------------------
                Case Else
                    ' Exit While leaves only the loop. The Finally block closes the file, and the
                    ' display recalculation below still runs with whatever was read.
                    MessageBox.Show("Die Gleis-Anlage enthält ungültige Datensätze! Sie ist in dieser Form nicht verarbeitbar!" & _
                                    "Ungültiger Parameter: " & "[" & RTrim(Typ) & "]", "Fehler", MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    KzGeneralStop = True
                    Exit While
            End Select

        End While
        Finally
        'Anlage-Datei schließen
        StreamRead.Close()
        End Try

        'Spuren des Dienstplanes im Bearbeitungs-Modus wieder anzeigen False > True
        KzEckpunkte = True

        'Anlage anzeigen
        Call P18_EckpunkteErmitteln(0)
        ' Platforms are computed after the corner points, and the track count is refreshed once
        ' the whole grid has been read.
        Call P24_BahnstBerechnen()
        'Anzahl der Gleise ermitteln weil zu Beginn oder nach dem Laden die Anzahl
        'der Gleise noch nicht bekannt sind, damit alle Gleise bearbeitbar sind.
        Call P59_AnzGleiseAktualisieren()

        'Ziele sind noch nicht vorhanden
        AnzZiele = 0
        ' Targets are counted later, so both counters start at zero after a load.
        AnzZielKonflikte = 0

        ' A freshly loaded layout counts as unchanged.
        KzVeraendert = False

        'Warn-Meldung, wenn die PlanEx Anlage einen Dienstplan enthält und im Editor geladen wird
        If KzLadeDP = True And KzEditForm = True Then
            ' The warning appears only in the editor and only when the file contained StaZiGleis
            ' or service-plan lines.
            MessageBox.Show("Die soeben eingelesene Gleis-Anlage enthält bereits einen Dienstplan! " & _
                            "Wenn Sie diese Gleis-Anlage hier ändern und speichern, und/oder zur " & _
                            "Weiterbearbeitung dieser Gleis-Anlage in die Dienstplan-Funktion wechseln, " & _
                            "wird der vorhandene Dienst-Plan zu dieser Gleis-Anlage vollständig gelöscht!", _
                            "Warnung", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

        End If

    End Sub

End Class
