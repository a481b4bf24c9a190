' Generates the complete set of standard contacts for the export in one long method. It reads the
' planning entries (DiPla_ tables), the target and conflict flags ZielTab and ZielKonfliktTab, the
' track grid GlAnl_, and the switch and street grids of the S, R and M circles. Each section fills
' the shared Kon_ fields and then takes one of two routes: it calls P72_NaechsteKontaktAdr for
' StrNr and AdrInGleis and passes them to P73_StandardKontaktEinfuegen, or it sets the position
' itself and calls P71_KontaktEinfuegen. Other P7x and P8x helpers supply filter lists, track
' ends, signal positions and switch numbers, and WeichenGrundSt_SKM and WeichenGrundSt_SKS are
' rebuilt to record which streets start in basic position A. The sections run in a fixed order:
' GlAnl_Start is cleared and re-marked just before the beginning contacts and is read again by the
' switch-off section, and the numbered control contacts come last.
Partial Public Class Form10_Export
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no parameters and returns nothing; all input comes from the form's shared tables and
    ''' all output leaves through the Kon_ fields and the insert helpers. Once KzFehler is set after
    ''' an address lookup, the method returns and no later section runs. SzW_Zaehler and
    ''' SteuKontakt_Zaehler are locals, so each call numbers its switch-off and control contacts
    ''' from 9001 and 9101 again.
    ''' </summary>
    Private Sub P70_KontakteGenerieren()
        ' Generierung aller Standardkontakte
        Dim AdrInGleis As Single
        Dim Bahnsteig_x As Byte
        Dim WegA_Alt As Char
        Dim AdrOffset As Short
        Dim Vorsignal As Char
        Dim SigArt As Char
        Dim SignalPosOstWest As Char
        Dim GleisEndeOstWest As Char
        Dim BahnsteigLaenge As Single
        Dim AkWeg As Byte
        Dim WegEingang, WegW_Alt As Char
        Dim WchNr As Short
        Dim ZielMax_Alt As Byte
        Dim Zaehler As Short
        Dim WegAusr As Byte
        Dim DiPla_Index_Gl As Byte
        Dim FilterNr As Byte
        Dim StrNr As Short
        Dim i As Byte
        ' Target numbers for switch-off contacts on symbol-3 tracks start at 9001 and rise by one
        ' per such track, so three such tracks receive 9001, 9002 and 9003.
        Dim SzW_Zaehler As Short = 9001
        Dim ZielLauf As Short
        Dim GlZielAusr, GlZielSymbol As Byte
        ' Target numbers for the stop-circle and auto-release control contacts start at 9101: the
        ' three stop-circle contacts take 9101 to 9103, and each group of three release contacts
        ' shares the next number.
        Dim SteuKontakt_Zaehler As Short = 9101
        ' These are Bytes, so grid coordinates, slot numbers and path positions must stay within 0
        ' to 255; the code uses 255 and 128 as markers in the tables these variables read.
        Dim ZielX, ZielY, StartX, WegSymbol, Lauf As Byte
        Dim ZielZaehler As Short
        Dim GlAnl_X, GlAnl_Y As Byte
        Dim ZielMax, ZielMaxGrenze, ZielGlX As Byte

        'Gleis-, WeichenkreisKapazität berechnen
        '***************************************

        Select Case GlAnl_Winkel
            ' Three capacity sets are chosen by GlAnl_Winkel. Angle 0 gives 80 for a plain track
            ' and 12.3 and 68 for the two switch values, 1 gives 40, 9.5 and 30, and every other
            ' angle falls to the smallest set, 25, 4.9 and 20. They are written into shared fields
            ' before any helper in this method runs.
            Case 0
                GleisKapGleis = 80
                GleisKapWeicheA = 12.3
                GleisKapWeicheB = 68
            Case 1
                GleisKapGleis = 40
                GleisKapWeicheA = 9.5
                GleisKapWeicheB = 30
            Case Else
                GleisKapGleis = 25
                GleisKapWeicheA = 4.9
                GleisKapWeicheB = 20
        End Select

        'Weicheninit
        '***********

        ReDim WeichenGrundSt_SKM(AnzStrassen_SKM)
        ReDim WeichenGrundSt_SKS(AnzStrassen_SKS)

        ' Every switch street starts with basic position F. Later sections overwrite single
        ' entries with A: the S start switch, the active M priority switch, and the later targets
        ' in the S/SW follow-target section.
        For Zaehler = 0 To AnzStrassen_SKM
            WeichenGrundSt_SKM(Zaehler) = "F"
        Next Zaehler

        For Zaehler = 0 To AnzStrassen_SKS
            WeichenGrundSt_SKS(Zaehler) = "F"
        Next Zaehler
        ' Tak_Index is reset before the first contact is written and is not touched again in this
        ' method.
        Tak_Index = 0

        'Kontakt Selbstkreis S/SW
        '************************
        KontaktPhase = 1
        ' KontaktPhase starts at 1 here and is raised by one at most section headers. Several
        ' follow-on sections keep the number of the section before them, such as the follow-target
        ' and conflict sections of S/SW and R/SW.
        Kon_ZielTyp = "S"
        ' Kon_ZielTyp takes S, R, M or G in this method, matching whether the target was read from
        ' the SKS, SKR or SKM grids or from the track grid. Kon_Typ is W in the switch sections, S
        ' in the track-signal sections and X for the control contacts at the end.
        Kon_Typ = "W"

        ' The start switch of the S circle is read from the same cell of two SKS grids:
        ' SteuStr_WchNr_SKS gives the target number and SteuStr_StrNr_SKS gives the street, which
        ' also indexes WeichenGrundSt_SKS.
        Kon_ZielNr = SteuStr_WchNr_SKS(Log_SKS_WchNrStart_X, Log_SKS_WchNrStart_Y)
        Kon_ZielAdresse = SteuStr_StrNr_SKS(Log_SKS_WchNrStart_X, Log_SKS_WchNrStart_Y)
        ' This is the only P73_StandardKontaktEinfuegen call that is not preceded by
        ' P72_NaechsteKontaktAdr. StrNr is the street at the StrSchlStart cell and the position is
        ' fixed at 1, while AdrInGleis itself is not yet set. StrNr is overwritten by the next
        ' lookup.
        StrNr = SteuStr_StrNr_SKS(Log_SKS_StrSchlStart_X, Log_SKS_StrSchlStart_Y)
        P73_StandardKontaktEinfuegen("S", StrNr, 1, "A")
        ' Marks the start switch's street as basic position A, matching the A passed to P73 just
        ' above.
        WeichenGrundSt_SKS(Kon_ZielAdresse) = "A"

        'Kontakt prioritäre Weiche im Selbstkreis S/SW
        '*********************************************
        KontaktPhase = KontaktPhase + 1
        ' Priority sections run only when KzPrio is set, but KontaktPhase is still raised before
        ' them, so later phase numbers are the same whether or not priority is active.
        If KzPrio Then
            Kon_ZielTyp = "S"
            Kon_Typ = "W"
            Kon_ZielNr = SteuStr_WchNr_SKS(Log_SKS_WchNrPrio_X, Log_SKS_WchNrPrio_Y)
            Kon_ZielAdresse = SteuStr_StrNr_SKS(Log_SKS_WchNrPrio_X, Log_SKS_WchNrPrio_Y)
            ' P72_NaechsteKontaktAdr takes the circle the contact is placed in, a kind letter (P
            ' for the priority cases), a DiPla index, a target index, and StrNr and AdrInGleis.
            ' The last two are then handed on to P73 together with the basic position.
            P72_NaechsteKontaktAdr("S", "P", 0, 0, StrNr, AdrInGleis)
            If KzFehler Then Exit Sub
            P73_StandardKontaktEinfuegen("S", StrNr, AdrInGleis, "F")
        End If

        'Kontakt Zielweichen im Selbstkreis S/SW
        '***************************************
        KontaktPhase = KontaktPhase + 1
        ' ZielTab has one flag per target track index from 0 to 25. Each set flag yields one
        ' contact for the S-circle target switch found at that index in the Log_SKS_WchNrZiel
        ' coordinate lists.
        For ZielLauf = 0 To 25
            If ZielTab(ZielLauf) Then
                Kon_ZielTyp = "S"
                Kon_Typ = "W"
                ZielX = Log_SKS_WchNrZiel_X(ZielLauf)
                ZielY = Log_SKS_WchNrZiel_Y(ZielLauf)
                Kon_ZielNr = SteuStr_WchNr_SKS(ZielX, ZielY)
                Kon_ZielAdresse = SteuStr_StrNr_SKS(ZielX, ZielY)
                ' Kind Z and the target index ZielLauf go to P72. The DiPla index is passed as 0
                ' because this loop runs over targets, not over planning entries.
                P72_NaechsteKontaktAdr("S", "Z", 0, ZielLauf, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                P73_StandardKontaktEinfuegen("S", StrNr, AdrInGleis, "F")
            End If
        Next ZielLauf

        'Kontakt Konfliktweichen im Selbstkreis S/SW
        '********************************************
        KontaktPhase = KontaktPhase + 1
        ' ZielKonfliktTab is indexed by start track times 26 plus target track, as the split in
        ' the Zielkonflikte section further down shows. For example, ZielLauf 53 is start track 2
        ' with target track 1.
        For ZielLauf = 0 To 676
            If ZielKonfliktTab(ZielLauf) Then
                Kon_ZielTyp = "S"
                Kon_Typ = "W"
                ZielX = Log_SKS_WchNrZielKonflikt_X(ZielLauf)
                ZielY = Log_SKS_WchNrZielKonflikt_Y(ZielLauf)
                Kon_ZielNr = SteuStr_WchNr_SKS(ZielX, ZielY)
                Kon_ZielAdresse = SteuStr_StrNr_SKS(ZielX, ZielY)
                ' Kind K is used for conflict switches, with the combined start-target index
                ' passed as the target index.
                P72_NaechsteKontaktAdr("S", "K", 0, ZielLauf, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                P73_StandardKontaktEinfuegen("S", StrNr, AdrInGleis, "F")
            End If
        Next ZielLauf

        'Kontakt prioritäre Weiche im Selbstkreis R/SW
        '*********************************************
        KontaktPhase = KontaktPhase + 1
        ' Same priority pattern as in S/SW, but the switch comes from the R grids and the contact
        ' is placed in the R circle with F.
        If KzPrio Then
            Kon_ZielTyp = "R"
            Kon_Typ = "W"
            Kon_ZielNr = SteuStr_WchNr_SKR(Log_SKR_WchNrPrio_X, Log_SKR_WchNrPrio_Y)
            Kon_ZielAdresse = SteuStr_StrNr_SKR(Log_SKR_WchNrPrio_X, Log_SKR_WchNrPrio_Y)
            P72_NaechsteKontaktAdr("R", "P", 0, 0, StrNr, AdrInGleis)
            If KzFehler Then Exit Sub
            P73_StandardKontaktEinfuegen("R", StrNr, AdrInGleis, "F")
        End If

        'Kontakt Zielweichen im Selbstkreis R/SW
        '***************************************
        KontaktPhase = KontaktPhase + 1
        ' R-circle target switches for each flagged target track, read from Log_SKR_WchNrZiel and
        ' placed in R with F.
        For ZielLauf = 0 To 25
            If ZielTab(ZielLauf) Then
                Kon_ZielTyp = "R"
                Kon_Typ = "W"
                ZielX = Log_SKR_WchNrZiel_X(ZielLauf)
                ZielY = Log_SKR_WchNrZiel_Y(ZielLauf)
                Kon_ZielNr = SteuStr_WchNr_SKR(ZielX, ZielY)
                Kon_ZielAdresse = SteuStr_StrNr_SKR(ZielX, ZielY)
                P72_NaechsteKontaktAdr("R", "Z", 0, ZielLauf, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                P73_StandardKontaktEinfuegen("R", StrNr, AdrInGleis, "F")
            End If
        Next ZielLauf

        'Kontakt Konfliktzielweichen im Selbstkreis R/SW
        '************************************************
        KontaktPhase = KontaktPhase + 1
        ' R-circle conflict switches, one per flagged start-target pair, read from the
        ' Log_SKR_WchNrZielKonflikt lists.
        For ZielLauf = 0 To 676
            If ZielKonfliktTab(ZielLauf) Then
                Kon_ZielTyp = "R"
                Kon_Typ = "W"
                ZielX = Log_SKR_WchNrZielKonflikt_X(ZielLauf)
                ZielY = Log_SKR_WchNrZielKonflikt_Y(ZielLauf)
                Kon_ZielNr = SteuStr_WchNr_SKR(ZielX, ZielY)
                Kon_ZielAdresse = SteuStr_StrNr_SKR(ZielX, ZielY)
                P72_NaechsteKontaktAdr("R", "K", 0, ZielLauf, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                P73_StandardKontaktEinfuegen("R", StrNr, AdrInGleis, "F")
            End If
        Next ZielLauf

        'Kontakt prioritäre Weiche im Selbstkreis M/SW
        '*********************************************
        KontaktPhase = KontaktPhase + 1
        ' The active M priority switch gets a contact in M with A, and its street is marked A in
        ' WeichenGrundSt_SKM. Apart from this, only the S/SW follow-target section marks M
        ' switches.
        If KzPrio Then
            Kon_ZielTyp = "M"
            Kon_Typ = "W"
            Kon_ZielNr = SteuStr_WchNr_SKM(Log_SKM_WchNrPrioAktiv_X, Log_SKM_WchNrPrioAktiv_Y)
            Kon_ZielAdresse = SteuStr_StrNr_SKM(Log_SKM_WchNrPrioAktiv_X, Log_SKM_WchNrPrioAktiv_Y)
            P72_NaechsteKontaktAdr("M", "P", 0, 0, StrNr, AdrInGleis)
            If KzFehler Then Exit Sub
            P73_StandardKontaktEinfuegen("M", StrNr, AdrInGleis, "A")
            WeichenGrundSt_SKM(Kon_ZielAdresse) = "A"
        End If

        'Kontakt Zielweichen im Selbstkreis M/SW
        '***************************************
        KontaktPhase = KontaktPhase + 1
        ' Under the M/SW heading, this section and the next read the R circle's waiting lists
        ' Log_SKR_WchNrWaitZiel and set Kon_ZielTyp to R. They differ from the R/SW sections above
        ' only by using the waiting switches and basic position A.
        For ZielLauf = 0 To 25
            If ZielTab(ZielLauf) Then
                Kon_ZielTyp = "R"
                Kon_Typ = "W"
                ZielX = Log_SKR_WchNrWaitZiel_X(ZielLauf)
                ZielY = Log_SKR_WchNrWaitZiel_Y(ZielLauf)
                Kon_ZielNr = SteuStr_WchNr_SKR(ZielX, ZielY)
                Kon_ZielAdresse = SteuStr_StrNr_SKR(ZielX, ZielY)
                P72_NaechsteKontaktAdr("R", "Z", 0, ZielLauf, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                P73_StandardKontaktEinfuegen("R", StrNr, AdrInGleis, "A")
            End If
        Next ZielLauf

        'Kontakt Konfliktweichen im Selbstkreis M/SW
        '***************************************
        KontaktPhase = KontaktPhase + 1
        For ZielLauf = 0 To 676
            If ZielKonfliktTab(ZielLauf) Then
                Kon_ZielTyp = "R"
                Kon_Typ = "W"
                ZielX = Log_SKR_WchNrWaitZielKonflikt_X(ZielLauf)
                ZielY = Log_SKR_WchNrWaitZielKonflikt_Y(ZielLauf)
                Kon_ZielNr = SteuStr_WchNr_SKR(ZielX, ZielY)
                Kon_ZielAdresse = SteuStr_StrNr_SKR(ZielX, ZielY)
                P72_NaechsteKontaktAdr("R", "K", 0, ZielLauf, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                P73_StandardKontaktEinfuegen("R", StrNr, AdrInGleis, "A")
            End If
        Next ZielLauf

        'Kontakt prioritäre Weiche im Selbstkreis M/SW umgekehrt
        '*******************************************************
        KontaktPhase = KontaktPhase + 1
        If KzPrio Then
            ' For each planning entry without priority, the reversing priority switch at
            ' Log_SKM_WchNrPrioUmg gets an S-circle contact with A; entries with priority are
            ' skipped. The same switch gets an R-circle contact with F in the R/SW reversed
            ' section further down.
            For DiPla_Index_Gl = 0 To DiPla_Index - 1
                If Not DiPla_Prioritaet(DiPla_Index_Gl) Then
                    Kon_ZielTyp = "M"
                    Kon_Typ = "W"
                    ZielX = Log_SKM_WchNrPrioUmg_X(DiPla_Index_Gl)
                    ZielY = Log_SKM_WchNrPrioUmg_Y(DiPla_Index_Gl)
                    Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                    Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                    P72_NaechsteKontaktAdr("S", "P", 0, 0, StrNr, AdrInGleis)
                    If KzFehler Then Exit Sub
                    P73_StandardKontaktEinfuegen("S", StrNr, AdrInGleis, "A")
                End If
            Next DiPla_Index_Gl
        End If

        'Kontakt Folgeziel in S/SW
        '*************************
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            ' DiPla_ZielGleise holds up to eight target track indices per planning entry. The
            ' first 255 ends the scan for that entry, so an entry whose slot 0 is 255 gets no
            ' contact here.
            For ZielMax = 0 To 7
                If DiPla_ZielGleise(DiPla_Index_Gl, ZielMax) = 255 Then Exit For
                Kon_ZielTyp = "M"
                Kon_Typ = "W"
                ' With ZielGleisPlus set, slot 1 is the follow-up target, and its switch comes
                ' from the single Log_SKM_WchNrFolgeZiel cell of the entry. Every other slot uses
                ' the per-slot Log_SKM_WchNrZiel lists.
                If DiPla_ZielGleisPlus(DiPla_Index_Gl) And ZielMax = 1 Then
                    ZielX = Log_SKM_WchNrFolgeZiel_X(DiPla_Index_Gl)
                    ZielY = Log_SKM_WchNrFolgeZiel_Y(DiPla_Index_Gl)
                    Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                    Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                Else
                    ZielX = Log_SKM_WchNrZiel_X(DiPla_Index_Gl, ZielMax)
                    ZielY = Log_SKM_WchNrZiel_Y(DiPla_Index_Gl, ZielMax)
                    Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                    Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                    ' Only slots above 0 in this branch mark their M switch street as A. Slot 0,
                    ' and slot 1 of a Plus entry, leave WeichenGrundSt_SKM untouched.
                    If ZielMax > 0 Then WeichenGrundSt_SKM(Kon_ZielAdresse) = "A"
                End If
                ' The target index passed to P72 is the target track number stored in
                ' DiPla_ZielGleise, not the slot number ZielMax.
                P72_NaechsteKontaktAdr("S", "Z", 0, DiPla_ZielGleise(DiPla_Index_Gl, ZielMax), StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                ' Not binds tighter than And, so the test reads (not Plus) and (slot above 0). For
                ' example, an ordinary entry with three targets writes A, F, F here and F, A, A in
                ' the mirrored R/SW section. A Plus entry writes A for both slots here and F for
                ' both there.
                If Not DiPla_ZielGleisPlus(DiPla_Index_Gl) And ZielMax > 0 Then
                    WegA_Alt = "F"
                Else
                    WegA_Alt = "A"
                End If
                P73_StandardKontaktEinfuegen("S", StrNr, AdrInGleis, WegA_Alt)
            Next ZielMax
        Next DiPla_Index_Gl

        'Kontakt Konfliktweichen in S/SW
        '********************************
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            ZielMax = 0
            ' DiPla_GemWeiStraKonflikte lists the common conflict indices of an entry and ends at
            ' 999 or at AnzZielKonflikte. Each index yields an S-circle contact with A for the M
            ' switch at the matching Log_SKM_WchNrGemWeiStraKonflikte cell.
            For Lauf = 0 To AnzZielKonflikte
                If DiPla_GemWeiStraKonflikte(DiPla_Index_Gl, Lauf) = 999 Then Exit For
                Kon_ZielTyp = "M"
                Kon_Typ = "W"
                ' Kon_KontaktAdresseTyp is set explicitly in the conflict sections. Sections that
                ' do not set it leave whatever value the previous contact used.
                Kon_KontaktAdresseTyp = "S"
                ZielX = Log_SKM_WchNrGemWeiStraKonflikte_X(DiPla_Index_Gl, Lauf)
                ZielY = Log_SKM_WchNrGemWeiStraKonflikte_Y(DiPla_Index_Gl, Lauf)
                Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                P72_NaechsteKontaktAdr("S", "K", 0, DiPla_GemWeiStraKonflikte(DiPla_Index_Gl, Lauf), StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                P73_StandardKontaktEinfuegen("S", StrNr, AdrInGleis, "A")
            Next Lauf
        Next DiPla_Index_Gl

        'Kontakt Konfliktweichen zweite Wegseite in Selbstkreis S/SW
        '************************************************************
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            ' Only entries with a second path side have a Weg2 conflict list; it ends at 999, and
            ' each entry in it gets an S-circle contact with F.
            If DiPla_ZweitWeg(DiPla_Index_Gl) Then
                ZielMax = 0
                For Lauf = 0 To AnzZielKonflikte
                    If DiPla_WeiStraKonflikteWeg2(DiPla_Index_Gl, Lauf) = 999 Then Exit For
                    Kon_ZielTyp = "M"
                    Kon_Typ = "W"
                    Kon_KontaktAdresseTyp = "S"
                    ZielX = Log_SKM_WchNrWeiStraWeg2_X(DiPla_Index_Gl, Lauf)
                    ZielY = Log_SKM_WchNrWeiStraWeg2_Y(DiPla_Index_Gl, Lauf)
                    Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                    Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                    P72_NaechsteKontaktAdr("S", "K", 0, DiPla_WeiStraKonflikteWeg2(DiPla_Index_Gl, Lauf), StrNr, AdrInGleis)
                    If KzFehler Then Exit Sub
                    WegA_Alt = "F"
                    P73_StandardKontaktEinfuegen("S", StrNr, AdrInGleis, WegA_Alt)
                Next Lauf
            End If
        Next DiPla_Index_Gl

        'Kontakt Folgeziele in S/SW
        '***************************
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            For ZielMax = 0 To 7
                If DiPla_ZielGleise(DiPla_Index_Gl, ZielMax) = 255 Then Exit For
                For Lauf = 0 To AnzZielKonflikte
                    ' An entry with a second path side takes its conflicts from the single Weg1
                    ' list; other entries use the per-slot list DiPla_WeiStraKonflikte. Both lists
                    ' end at 999, and both read the switch cell from Log_SKM_WchNrWeiStra for the
                    ' current slot and position.
                    If DiPla_ZweitWeg(DiPla_Index_Gl) Then
                        'zweite Fahrtrichtung auswerten
                        If DiPla_WeiStraKonflikteWeg1(DiPla_Index_Gl, Lauf) = 999 Then Exit For
                        Kon_ZielTyp = "M"
                        Kon_Typ = "W"
                        Kon_KontaktAdresseTyp = "S"
                        ZielX = Log_SKM_WchNrWeiStra_X(DiPla_Index_Gl, ZielMax, Lauf)
                        ZielY = Log_SKM_WchNrWeiStra_Y(DiPla_Index_Gl, ZielMax, Lauf)
                        Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                        Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                        P72_NaechsteKontaktAdr("S", "K", 0, DiPla_WeiStraKonflikteWeg1(DiPla_Index_Gl, Lauf), StrNr, AdrInGleis)
                        If KzFehler Then Exit Sub
                        P73_StandardKontaktEinfuegen("S", StrNr, AdrInGleis, "A")
                    Else
                        'erste Fahrtrichtung auswerten
                        If DiPla_WeiStraKonflikte(DiPla_Index_Gl, ZielMax, Lauf) = 999 Then Exit For
                        Kon_ZielTyp = "M"
                        Kon_Typ = "W"
                        Kon_KontaktAdresseTyp = "S"
                        ZielX = Log_SKM_WchNrWeiStra_X(DiPla_Index_Gl, ZielMax, Lauf)
                        ZielY = Log_SKM_WchNrWeiStra_Y(DiPla_Index_Gl, ZielMax, Lauf)
                        Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                        Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                        P72_NaechsteKontaktAdr("S", "K", 0, DiPla_WeiStraKonflikte(DiPla_Index_Gl, ZielMax, Lauf), StrNr, AdrInGleis)
                        If KzFehler Then Exit Sub
                        P73_StandardKontaktEinfuegen("S", StrNr, AdrInGleis, "A")
                    End If
                Next Lauf
            Next ZielMax
        Next DiPla_Index_Gl

        'Kontakt prioritäre Weiche im Selbstkreis R/SW umgekehrt
        '*******************************************************
        KontaktPhase = KontaktPhase + 1
        ' Mirror of the M/SW reversed section above: the same non-priority entries and the same
        ' PrioUmg switch, but the contact is placed in the R circle with F.
        If KzPrio Then
            For DiPla_Index_Gl = 0 To DiPla_Index - 1
                If Not DiPla_Prioritaet(DiPla_Index_Gl) Then
                    Kon_ZielTyp = "M"
                    Kon_Typ = "W"
                    ZielX = Log_SKM_WchNrPrioUmg_X(DiPla_Index_Gl)
                    ZielY = Log_SKM_WchNrPrioUmg_Y(DiPla_Index_Gl)
                    Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                    Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                    P72_NaechsteKontaktAdr("R", "P", 0, 0, StrNr, AdrInGleis)
                    If KzFehler Then Exit Sub
                    P73_StandardKontaktEinfuegen("R", StrNr, AdrInGleis, "F")
                End If
            Next DiPla_Index_Gl
        End If

        'Kontakt Folgeziel in R/SW
        '**************************
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            For ZielMax = 0 To 7
                If DiPla_ZielGleise(DiPla_Index_Gl, ZielMax) = 255 Then Exit For
                Kon_ZielTyp = "M"
                Kon_Typ = "W"
                ' Mirror of the S/SW follow-target section with the basic position inverted. This
                ' section does not mark WeichenGrundSt_SKM.
                If DiPla_ZielGleisPlus(DiPla_Index_Gl) And ZielMax = 1 Then
                    ZielX = Log_SKM_WchNrFolgeZiel_X(DiPla_Index_Gl)
                    ZielY = Log_SKM_WchNrFolgeZiel_Y(DiPla_Index_Gl)
                    Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                    Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                Else
                    ZielX = Log_SKM_WchNrZiel_X(DiPla_Index_Gl, ZielMax)
                    ZielY = Log_SKM_WchNrZiel_Y(DiPla_Index_Gl, ZielMax)
                    Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                    Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                End If
                P72_NaechsteKontaktAdr("R", "Z", 0, DiPla_ZielGleise(DiPla_Index_Gl, ZielMax), StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                If Not DiPla_ZielGleisPlus(DiPla_Index_Gl) And ZielMax > 0 Then
                    WegA_Alt = "A"
                Else
                    WegA_Alt = "F"
                End If
                P73_StandardKontaktEinfuegen("R", StrNr, AdrInGleis, WegA_Alt)
            Next ZielMax
        Next DiPla_Index_Gl

        'Kontakt gemeinsame Konfliktweichen in R/SW
        '******************************************
        For ZielLauf = 0 To 676
            ' For each flagged conflict pair, every planning entry whose common conflict list
            ' contains that pair's index gets an R-circle contact with F. The Lauf scan does not
            ' depend on ZielMax, so a matching entry yields one such contact per listed target
            ' slot.
            If ZielKonfliktTab(ZielLauf) Then
                For DiPla_Index_Gl = 0 To DiPla_Index - 1
                    For ZielMax = 0 To 7
                        If DiPla_ZielGleise(DiPla_Index_Gl, ZielMax) = 255 Then Exit For
                        For Lauf = 0 To 25
                            If DiPla_GemWeiStraKonflikte(DiPla_Index_Gl, Lauf) = 999 Then Exit For
                            If DiPla_GemWeiStraKonflikte(DiPla_Index_Gl, Lauf) = ZielLauf Then
                                Kon_ZielTyp = "M"
                                Kon_Typ = "W"
                                ZielX = Log_SKM_WchNrGemWeiStraKonflikte_X(DiPla_Index_Gl, Lauf)
                                ZielY = Log_SKM_WchNrGemWeiStraKonflikte_Y(DiPla_Index_Gl, Lauf)
                                Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                                Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                                P72_NaechsteKontaktAdr("R", "K", 0, ZielLauf, StrNr, AdrInGleis)
                                If KzFehler Then Exit Sub
                                P73_StandardKontaktEinfuegen("R", StrNr, AdrInGleis, "F")
                            End If
                        Next Lauf
                    Next ZielMax
                Next DiPla_Index_Gl
            End If
        Next ZielLauf

        'Kontakt Konfliktweichen zweite Wegseite in R/SW
        '************************************************
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            ' R-side mirror of the second-side conflict section: the same Weg2 list, but with
            ' contact address type R and basic position A instead of F.
            If DiPla_ZweitWeg(DiPla_Index_Gl) Then
                ZielMax = 0
                For Lauf = 0 To AnzZielKonflikte
                    If DiPla_WeiStraKonflikteWeg2(DiPla_Index_Gl, Lauf) = 999 Then Exit For
                    Kon_ZielTyp = "M"
                    Kon_Typ = "W"
                    Kon_KontaktAdresseTyp = "R"
                    ZielX = Log_SKM_WchNrWeiStraWeg2_X(DiPla_Index_Gl, Lauf)
                    ZielY = Log_SKM_WchNrWeiStraWeg2_Y(DiPla_Index_Gl, Lauf)
                    Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                    Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                    P72_NaechsteKontaktAdr("R", "K", 0, DiPla_WeiStraKonflikteWeg2(DiPla_Index_Gl, Lauf), StrNr, AdrInGleis)
                    If KzFehler Then Exit Sub
                    WegA_Alt = "A"
                    P73_StandardKontaktEinfuegen("R", StrNr, AdrInGleis, WegA_Alt)
                Next Lauf
            End If
        Next DiPla_Index_Gl

        'Kontakt Konfliktweichen in R/SW
        '********************************
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            For ZielMax = 0 To 7
                If DiPla_ZielGleise(DiPla_Index_Gl, ZielMax) = 255 Then Exit For

                'zweite Fahrtrichtung auswerten
                If DiPla_ZweitWeg(DiPla_Index_Gl) Then
                    For Lauf = 0 To AnzZielKonflikte
                        If DiPla_WeiStraKonflikteWeg1(DiPla_Index_Gl, Lauf) = 999 Then Exit For
                        Kon_ZielTyp = "M"
                        Kon_Typ = "W"
                        Kon_KontaktAdresseTyp = "R"
                        ZielX = Log_SKM_WchNrWeiStra_X(DiPla_Index_Gl, ZielMax, Lauf)
                        ZielY = Log_SKM_WchNrWeiStra_Y(DiPla_Index_Gl, ZielMax, Lauf)
                        Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                        Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                        P72_NaechsteKontaktAdr("R", "K", 0, DiPla_WeiStraKonflikteWeg1(DiPla_Index_Gl, Lauf), StrNr, AdrInGleis)
                        If KzFehler Then Exit Sub
                        P73_StandardKontaktEinfuegen("R", StrNr, AdrInGleis, "F")
                    Next Lauf
                Else
                    'erste Fahrtrichtung auswerten
                    For Lauf = 0 To AnzZielKonflikte
                        If DiPla_WeiStraKonflikte(DiPla_Index_Gl, ZielMax, Lauf) = 999 Then Exit For
                        Kon_ZielTyp = "M"
                        Kon_Typ = "W"
                        Kon_KontaktAdresseTyp = "R"
                        ZielX = Log_SKM_WchNrWeiStra_X(DiPla_Index_Gl, ZielMax, Lauf)
                        ZielY = Log_SKM_WchNrWeiStra_Y(DiPla_Index_Gl, ZielMax, Lauf)
                        Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                        Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                        P72_NaechsteKontaktAdr("R", "K", 0, DiPla_WeiStraKonflikte(DiPla_Index_Gl, ZielMax, Lauf), StrNr, AdrInGleis)
                        If KzFehler Then Exit Sub
                        P73_StandardKontaktEinfuegen("R", StrNr, AdrInGleis, "F")
                    Next Lauf
                End If
            Next ZielMax
        Next DiPla_Index_Gl

        'Kontakt Wartende:
        'Wartenden nur einfügen, wenn Ziel noch nicht belegt ist!!"
        '**********************************************************
        KontaktPhase = KontaktPhase + 1
        ' Waiting switches: one S-circle contact per target slot, asked for with kind E; for a
        ' Plus entry, only slot 0. For example, an entry with targets 3 and 9 and no Plus gets two
        ' contacts, and with Plus it gets one.
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            For ZielMax = 0 To 7
                If DiPla_ZielGleise(DiPla_Index_Gl, ZielMax) = 255 Then Exit For
                If DiPla_ZielGleisPlus(DiPla_Index_Gl) And ZielMax > 0 Then Exit For
                Kon_ZielTyp = "M"
                Kon_Typ = "W"
                ZielX = Log_SKM_WchNrWait_X(DiPla_Index_Gl, ZielMax)
                ZielY = Log_SKM_WchNrWait_Y(DiPla_Index_Gl, ZielMax)
                Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                P72_NaechsteKontaktAdr("S", "E", 0, 0, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                P73_StandardKontaktEinfuegen("S", StrNr, AdrInGleis, "F")

                'zweite Fahrtrichtung
                If DiPla_ZweitWeg(DiPla_Index_Gl) And ZielMax = 0 Then
                    Kon_ZielTyp = "M"
                    Kon_Typ = "W"
                    ZielX = Log_SKM_WchNrWaitWeg2_X(DiPla_Index_Gl, ZielMax)
                    ZielY = Log_SKM_WchNrWaitWeg2_Y(DiPla_Index_Gl, ZielMax)
                    Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                    Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                    P72_NaechsteKontaktAdr("S", "E", 0, 0, StrNr, AdrInGleis)
                    If KzFehler Then Exit Sub
                    P73_StandardKontaktEinfuegen("S", StrNr, AdrInGleis, "F")
                End If
            Next ZielMax
        Next DiPla_Index_Gl

        'Kontakt Anmeldung (Phase 1)
        '***************************
        KontaktPhase = KontaktPhase + 1
        ' Registration contacts for each entry's M-circle Anmeld switch, asked for with kind D,
        ' the entry index and the slot, and placed in M with F. A Plus entry stops after slot 0.
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            For ZielMax = 0 To 7
                If DiPla_ZielGleise(DiPla_Index_Gl, ZielMax) = 255 Then Exit For
                If DiPla_ZielGleisPlus(DiPla_Index_Gl) And ZielMax > 0 Then Exit For
                Kon_ZielTyp = "M"
                Kon_Typ = "W"
                ZielX = Log_SKM_WchNrAnmeld_X(DiPla_Index_Gl)
                ZielY = Log_SKM_WchNrAnmeld_Y(DiPla_Index_Gl)
                Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                P72_NaechsteKontaktAdr("M", "D", DiPla_Index_Gl, ZielMax, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                P73_StandardKontaktEinfuegen("M", StrNr, AdrInGleis, "F")
            Next ZielMax
            ' After the slot loop, an entry with a second path side gets one more contact for the
            ' same Anmeld switch, asked for with kind Z and slot 0.
            If DiPla_ZweitWeg(DiPla_Index_Gl) Then
                Kon_ZielTyp = "M"
                Kon_Typ = "W"
                ZielX = Log_SKM_WchNrAnmeld_X(DiPla_Index_Gl)
                ZielY = Log_SKM_WchNrAnmeld_Y(DiPla_Index_Gl)
                Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                P72_NaechsteKontaktAdr("M", "Z", DiPla_Index_Gl, 0, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                P73_StandardKontaktEinfuegen("M", StrNr, AdrInGleis, "F")
            End If
        Next DiPla_Index_Gl

        'Kontakt Prioritäre (Phase 2)
        '****************************
        KontaktPhase = KontaktPhase + 1
        ' Zaehler counts the priority entries seen so far, so Log_SKM_WchNrPrioErfuellt is indexed
        ' by rank among priority entries. For example, if entries 0 and 2 have priority and entry
        ' 1 does not, entry 0 reads index 0 and entry 2 reads index 1.
        Zaehler = 0
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            For ZielMax = 0 To 7
                ' Or joins the two tests, so a non-priority entry leaves the slot loop at once.
                ' Only priority entries get contacts here, one per slot, or slot 0 only for a Plus
                ' entry.
                If DiPla_ZielGleise(DiPla_Index_Gl, ZielMax) = 255 Or Not DiPla_Prioritaet(DiPla_Index_Gl) Then Exit For
                If DiPla_ZielGleisPlus(DiPla_Index_Gl) And ZielMax > 0 Then Exit For
                Kon_ZielTyp = "M"
                Kon_Typ = "W"
                ZielX = Log_SKM_WchNrPrioErfuellt_X(Zaehler)
                ZielY = Log_SKM_WchNrPrioErfuellt_Y(Zaehler)
                Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                Kon_KontaktAdresseTyp = "M"
                P72_NaechsteKontaktAdr("M", "D", DiPla_Index_Gl, ZielMax, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                P73_StandardKontaktEinfuegen("M", StrNr, AdrInGleis, "F")
            Next ZielMax
            ' Zaehler is raised after the slot loop, so all slots of one entry share the same
            ' PrioErfuellt switch.
            If DiPla_Prioritaet(DiPla_Index_Gl) Then Zaehler = Zaehler + 1
        Next DiPla_Index_Gl

        'Kontakt Prioritäre im Konfliktkreis R
        '*************************************
        KontaktPhase = KontaktPhase + 1
        ' The R-circle priority switch gets a further contact, placed in M with A.
        If KzPrio Then
            Kon_ZielTyp = "R"
            Kon_Typ = "W"
            Kon_ZielNr = SteuStr_WchNr_SKR(Log_SKR_WchNrPrio_X, Log_SKR_WchNrPrio_Y)
            Kon_ZielAdresse = SteuStr_StrNr_SKR(Log_SKR_WchNrPrio_X, Log_SKR_WchNrPrio_Y)
            P72_NaechsteKontaktAdr("M", "P", 0, 0, StrNr, AdrInGleis)
            If KzFehler Then Exit Sub
            P73_StandardKontaktEinfuegen("M", StrNr, AdrInGleis, "A")
        End If

        'Kontakt prioritäre Weiche im Konfliktkreis M
        '*********************************************
        KontaktPhase = KontaktPhase + 1
        ' The active M priority switch gets a further contact, placed in S with F.
        If KzPrio Then
            Kon_ZielTyp = "M"
            Kon_Typ = "W"
            Kon_ZielNr = SteuStr_WchNr_SKM(Log_SKM_WchNrPrioAktiv_X, Log_SKM_WchNrPrioAktiv_Y)
            Kon_ZielAdresse = SteuStr_StrNr_SKM(Log_SKM_WchNrPrioAktiv_X, Log_SKM_WchNrPrioAktiv_Y)
            P72_NaechsteKontaktAdr("S", "P", 0, 0, StrNr, AdrInGleis)
            If KzFehler Then Exit Sub
            P73_StandardKontaktEinfuegen("S", StrNr, AdrInGleis, "F")
        End If

        'Kontakt wartende Weiche R/SW
        '****************************
        KontaktPhase = KontaktPhase + 1
        ' The R waiting switch of each flagged target track gets a contact in S with F.
        For ZielLauf = 0 To 25
            If ZielTab(ZielLauf) Then
                Kon_ZielTyp = "R"
                Kon_Typ = "W"
                ZielX = Log_SKR_WchNrWaitZiel_X(ZielLauf)
                ZielY = Log_SKR_WchNrWaitZiel_Y(ZielLauf)
                Kon_ZielNr = SteuStr_WchNr_SKR(ZielX, ZielY)
                Kon_ZielAdresse = SteuStr_StrNr_SKR(ZielX, ZielY)
                P72_NaechsteKontaktAdr("S", "Z", 0, ZielLauf, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                P73_StandardKontaktEinfuegen("S", StrNr, AdrInGleis, "F")
            End If
        Next ZielLauf

        'Kontakt Konfliktweichen R/SW
        '*****************************
        KontaktPhase = KontaktPhase + 1
        ' Each flagged conflict pair gets two S-circle contacts, one for the R waiting-conflict
        ' switch and one for the R conflict switch. Both use F and both ask P72 with the same kind
        ' and index.
        For ZielLauf = 0 To 676
            If ZielKonfliktTab(ZielLauf) Then
                Kon_ZielTyp = "R"
                Kon_Typ = "W"
                ZielX = Log_SKR_WchNrWaitZielKonflikt_X(ZielLauf)
                ZielY = Log_SKR_WchNrWaitZielKonflikt_Y(ZielLauf)
                Kon_ZielNr = SteuStr_WchNr_SKR(ZielX, ZielY)
                Kon_ZielAdresse = SteuStr_StrNr_SKR(ZielX, ZielY)
                P72_NaechsteKontaktAdr("S", "K", 0, ZielLauf, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                P73_StandardKontaktEinfuegen("S", StrNr, AdrInGleis, "F")

                Kon_ZielTyp = "R"
                Kon_Typ = "W"
                ZielX = Log_SKR_WchNrZielKonflikt_X(ZielLauf)
                ZielY = Log_SKR_WchNrZielKonflikt_Y(ZielLauf)
                Kon_ZielNr = SteuStr_WchNr_SKR(ZielX, ZielY)
                Kon_ZielAdresse = SteuStr_StrNr_SKR(ZielX, ZielY)
                P72_NaechsteKontaktAdr("S", "K", 0, ZielLauf, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                P73_StandardKontaktEinfuegen("S", StrNr, AdrInGleis, "F")
            End If
        Next ZielLauf

        'Kontakt Anmeldung (Phase 1)
        '****************************
        KontaktPhase = KontaktPhase + 1
        ' For each target slot, the R waiting switch of that slot's target track gets an M-circle
        ' contact with A, asked for with kind D.
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            For ZielMax = 0 To 7
                If DiPla_ZielGleise(DiPla_Index_Gl, ZielMax) = 255 Then Exit For
                Kon_ZielTyp = "R"
                Kon_Typ = "W"
                ZielX = Log_SKR_WchNrWaitZiel_X(DiPla_ZielGleise(DiPla_Index_Gl, ZielMax))
                ZielY = Log_SKR_WchNrWaitZiel_Y(DiPla_ZielGleise(DiPla_Index_Gl, ZielMax))
                Kon_ZielNr = SteuStr_WchNr_SKR(ZielX, ZielY)
                Kon_ZielAdresse = SteuStr_StrNr_SKR(ZielX, ZielY)
                ' ZielMax_Alt folds every slot of a Plus entry to 0 for P72, while the switch is
                ' still read for the slot's own target track. Several later sections repeat this
                ' pattern.
                If DiPla_ZielGleisPlus(DiPla_Index_Gl) Then
                    ZielMax_Alt = 0
                Else : ZielMax_Alt = ZielMax
                End If
                P72_NaechsteKontaktAdr("M", "D", DiPla_Index_Gl, ZielMax_Alt, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                P73_StandardKontaktEinfuegen("M", StrNr, AdrInGleis, "A")
                ' On slot 0, an entry with a second path side repeats the same switch with kind Z.
                If DiPla_ZweitWeg(DiPla_Index_Gl) And ZielMax = 0 Then
                    Kon_ZielTyp = "R"
                    Kon_Typ = "W"
                    ZielX = Log_SKR_WchNrWaitZiel_X(DiPla_ZielGleise(DiPla_Index_Gl, ZielMax))
                    ZielY = Log_SKR_WchNrWaitZiel_Y(DiPla_ZielGleise(DiPla_Index_Gl, ZielMax))
                    Kon_ZielNr = SteuStr_WchNr_SKR(ZielX, ZielY)
                    Kon_ZielAdresse = SteuStr_StrNr_SKR(ZielX, ZielY)
                    P72_NaechsteKontaktAdr("M", "Z", DiPla_Index_Gl, 0, StrNr, AdrInGleis)
                    If KzFehler Then Exit Sub
                    P73_StandardKontaktEinfuegen("M", StrNr, AdrInGleis, "A")
                End If
            Next ZielMax
        Next DiPla_Index_Gl

        'Kontakt Wartende Konfliktweichen (Phase 4)
        '************************************************
        KontaktPhase = KontaktPhase + 1
        ' For each conflict index in a slot's per-target list, the R waiting-conflict switch gets
        ' an M-circle contact with A.
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            For ZielMax = 0 To 7
                If DiPla_ZielGleise(DiPla_Index_Gl, ZielMax) = 255 Then Exit For
                For Lauf = 0 To 25
                    If DiPla_WeiStraKonflikte(DiPla_Index_Gl, ZielMax, Lauf) = 999 Then Exit For
                    Kon_ZielTyp = "R"
                    Kon_Typ = "W"
                    ZielX = Log_SKR_WchNrWaitZielKonflikt_X(DiPla_WeiStraKonflikte(DiPla_Index_Gl, ZielMax, Lauf))
                    ZielY = Log_SKR_WchNrWaitZielKonflikt_Y(DiPla_WeiStraKonflikte(DiPla_Index_Gl, ZielMax, Lauf))
                    ' An X coordinate of 255 marks a conflict pair without a waiting switch; such
                    ' indices are passed over without a contact.
                    If Not (ZielX = 255) Then
                        Kon_ZielNr = SteuStr_WchNr_SKR(ZielX, ZielY)
                        Kon_ZielAdresse = SteuStr_StrNr_SKR(ZielX, ZielY)
                        P72_NaechsteKontaktAdr("M", "D", DiPla_Index_Gl, ZielMax, StrNr, AdrInGleis)
                        If KzFehler Then Exit Sub
                        P73_StandardKontaktEinfuegen("M", StrNr, AdrInGleis, "A")
                    End If
                Next Lauf
            Next ZielMax
        Next DiPla_Index_Gl

        'Kontakt wartende Weiche zweite Wegseite (Phase 4a)
        '*******************************************
        KontaktPhase = KontaktPhase + 1
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            ' Only the conflicts of the second path side are wanted here, so the conflicting steps
            ' of the first side are counted before reading.
            If DiPla_ZweitWeg(DiPla_Index_Gl) Then
                ZielMax = 0
                Zaehler = 0
                ' The path is walked up to the separator 128. Each step whose DiPla_Weg_K is not
                ' 999 counts once, so Zaehler ends as the number of conflict entries on the first
                ' side.
                For GlAnl_X = 0 To DiPla_DimWeg
                    If DiPla_Weg_X(DiPla_Index_Gl, ZielMax, GlAnl_X) = 128 Then Exit For
                    If Not (DiPla_Weg_K(DiPla_Index_Gl, ZielMax, GlAnl_X) = 999) Then Zaehler = Zaehler + 1
                Next GlAnl_X

                'eigene Wegseite Wartende
                For Lauf = Zaehler To AnzZielKonflikte
                    ' The second side's own entries start after the counted ones. Example: three
                    ' counted elements give Zaehler 3, so reading starts at index 3.
                    If DiPla_WeiStraKonflikte(DiPla_Index_Gl, ZielMax, Lauf) = 999 Then Exit For
                    Kon_ZielTyp = "R"
                    Kon_Typ = "W"
                    ZielX = Log_SKR_WchNrWaitZielKonflikt_X(DiPla_WeiStraKonflikte(DiPla_Index_Gl, ZielMax, Lauf))
                    ZielY = Log_SKR_WchNrWaitZielKonflikt_Y(DiPla_WeiStraKonflikte(DiPla_Index_Gl, ZielMax, Lauf))
                    Kon_ZielNr = SteuStr_WchNr_SKR(ZielX, ZielY)
                    Kon_ZielAdresse = SteuStr_StrNr_SKR(ZielX, ZielY)
                    P72_NaechsteKontaktAdr("M", "Z", DiPla_Index_Gl, 0, StrNr, AdrInGleis)
                    If KzFehler Then Exit Sub
                    P73_StandardKontaktEinfuegen("M", StrNr, AdrInGleis, "A")
                Next Lauf
            End If
        Next DiPla_Index_Gl

        'Kontakt Wartende Allgemeingleis
        '********************************
        KontaktPhase = KontaktPhase + 1
        ' And binds tighter than Or, so the test reads (end marker) or (Plus and slot above 0).
        ' Each remaining slot gets a contact for the S-circle start switch, placed in M with F.
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            For ZielMax = 0 To 7
                If DiPla_ZielGleise(DiPla_Index_Gl, ZielMax) = 255 Or DiPla_ZielGleisPlus(DiPla_Index_Gl) And ZielMax > 0 Then Exit For
                Kon_ZielTyp = "S"
                Kon_Typ = "W"
                Kon_ZielNr = SteuStr_WchNr_SKS(Log_SKS_WchNrStart_X, Log_SKS_WchNrStart_Y)
                Kon_ZielAdresse = SteuStr_StrNr_SKS(Log_SKS_WchNrStart_X, Log_SKS_WchNrStart_Y)
                P72_NaechsteKontaktAdr("M", "D", DiPla_Index_Gl, ZielMax, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                P73_StandardKontaktEinfuegen("M", StrNr, AdrInGleis, "F")

                'zweite Fahrtrichtung
                If DiPla_ZweitWeg(DiPla_Index_Gl) And ZielMax = 0 Then
                    Kon_ZielTyp = "S"
                    Kon_Typ = "W"
                    Kon_ZielNr = SteuStr_WchNr_SKS(Log_SKS_WchNrStart_X, Log_SKS_WchNrStart_Y)
                    Kon_ZielAdresse = SteuStr_StrNr_SKS(Log_SKS_WchNrStart_X, Log_SKS_WchNrStart_Y)
                    P72_NaechsteKontaktAdr("M", "Z", DiPla_Index_Gl, 0, StrNr, AdrInGleis)
                    If KzFehler Then Exit Sub
                    P73_StandardKontaktEinfuegen("M", StrNr, AdrInGleis, "F")
                End If
            Next ZielMax
        Next DiPla_Index_Gl

        'Kontakt wartende Weiche in M/SW
        '********************************
        KontaktPhase = KontaktPhase + 1
        ' The M waiting switch of each slot, the same cells the Wartende section used, now placed
        ' in M with A and asked for with kind D instead of E.
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            For ZielMax = 0 To 7
                If DiPla_ZielGleise(DiPla_Index_Gl, ZielMax) = 255 Then Exit For
                If DiPla_ZielGleisPlus(DiPla_Index_Gl) And ZielMax > 0 Then Exit For
                Kon_ZielTyp = "M"
                Kon_Typ = "W"
                ZielX = Log_SKM_WchNrWait_X(DiPla_Index_Gl, ZielMax)
                ZielY = Log_SKM_WchNrWait_Y(DiPla_Index_Gl, ZielMax)
                Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                P72_NaechsteKontaktAdr("M", "D", DiPla_Index_Gl, ZielMax, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                P73_StandardKontaktEinfuegen("M", StrNr, AdrInGleis, "A")
                If DiPla_ZweitWeg(DiPla_Index_Gl) And ZielMax = 0 Then
                    Kon_ZielTyp = "M"
                    Kon_Typ = "W"
                    ZielX = Log_SKM_WchNrWaitWeg2_X(DiPla_Index_Gl, ZielMax)
                    ZielY = Log_SKM_WchNrWaitWeg2_Y(DiPla_Index_Gl, ZielMax)
                    Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                    Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                    P72_NaechsteKontaktAdr("M", "Z", DiPla_Index_Gl, 0, StrNr, AdrInGleis)
                    If KzFehler Then Exit Sub
                    P73_StandardKontaktEinfuegen("M", StrNr, AdrInGleis, "A")
                End If
            Next ZielMax
        Next DiPla_Index_Gl

        'Kontakt Wartende Zielweiche in S/SW
        '************************************
        KontaktPhase = KontaktPhase + 1
        ' The S-circle target switch of each slot's target track gets an M-circle contact with A.
        ' A Plus entry passes slot 0 to P72 for every slot.
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            For ZielMax = 0 To 7
                If DiPla_ZielGleise(DiPla_Index_Gl, ZielMax) = 255 Then Exit For
                Kon_ZielTyp = "S"
                Kon_Typ = "W"
                ZielX = Log_SKS_WchNrZiel_X(DiPla_ZielGleise(DiPla_Index_Gl, ZielMax))
                ZielY = Log_SKS_WchNrZiel_Y(DiPla_ZielGleise(DiPla_Index_Gl, ZielMax))
                Kon_ZielNr = SteuStr_WchNr_SKS(ZielX, ZielY)
                Kon_ZielAdresse = SteuStr_StrNr_SKS(ZielX, ZielY)
                If DiPla_ZielGleisPlus(DiPla_Index_Gl) Then
                    ZielMax_Alt = 0
                Else : ZielMax_Alt = ZielMax
                End If
                P72_NaechsteKontaktAdr("M", "D", DiPla_Index_Gl, ZielMax_Alt, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                P73_StandardKontaktEinfuegen("M", StrNr, AdrInGleis, "A")
                If DiPla_ZweitWeg(DiPla_Index_Gl) And ZielMax = 0 Then
                    Kon_ZielTyp = "S"
                    Kon_Typ = "W"
                    ZielX = Log_SKS_WchNrZiel_X(DiPla_ZielGleise(DiPla_Index_Gl, ZielMax))
                    ZielY = Log_SKS_WchNrZiel_Y(DiPla_ZielGleise(DiPla_Index_Gl, ZielMax))
                    Kon_ZielNr = SteuStr_WchNr_SKS(ZielX, ZielY)
                    Kon_ZielAdresse = SteuStr_StrNr_SKS(ZielX, ZielY)
                    P72_NaechsteKontaktAdr("M", "Z", DiPla_Index_Gl, 0, StrNr, AdrInGleis)
                    If KzFehler Then Exit Sub
                    P73_StandardKontaktEinfuegen("M", StrNr, AdrInGleis, "A")
                End If
            Next ZielMax
        Next DiPla_Index_Gl

        'Kontakt Konfliktraumkontakte mit eindeutigen Zugspitzen vorbelegen
        '******************************************************************
        KontaktPhase = KontaktPhase + 1
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            For ZielMax = 0 To 7
                If DiPla_ZielGleise(DiPla_Index_Gl, ZielMax) = 255 Then Exit For
                ' Only slots whose per-target conflict list is not empty at position 0 get a
                ' contact here.
                If Not (DiPla_WeiStraKonflikte(DiPla_Index_Gl, ZielMax, 0) = 999) Then
                    ' ZielZaehler rebuilds the start-times-26-plus-target index into the conflict
                    ' coordinate lists. For example, start track 3 with target 12 gives 3 * 26 +
                    ' 12 = 90. A Plus entry always adds its slot 1 target, so both of its slots
                    ' read the same pair.
                    ZielZaehler = DiPla_StartGleis(DiPla_Index_Gl) * 26
                    If DiPla_ZielGleisPlus(DiPla_Index_Gl) Then
                        ZielZaehler = ZielZaehler + DiPla_ZielGleise(DiPla_Index_Gl, 1)
                    Else
                        ZielZaehler = ZielZaehler + DiPla_ZielGleise(DiPla_Index_Gl, ZielMax)
                    End If
                    Kon_ZielTyp = "S"
                    Kon_Typ = "W"
                    ZielX = Log_SKS_WchNrZielKonflikt_X(ZielZaehler)
                    ZielY = Log_SKS_WchNrZielKonflikt_Y(ZielZaehler)
                    Kon_ZielNr = SteuStr_WchNr_SKS(ZielX, ZielY)
                    Kon_ZielAdresse = SteuStr_StrNr_SKS(ZielX, ZielY)
                    P72_NaechsteKontaktAdr("M", "D", DiPla_Index_Gl, ZielMax, StrNr, AdrInGleis)
                    If KzFehler Then Exit Sub
                    P73_StandardKontaktEinfuegen("M", StrNr, AdrInGleis, "A")
                End If
            Next ZielMax
        Next DiPla_Index_Gl

        'Kontakt Wartende Konfliktweiche zweite Wegseite in Selbstkreis S/SW
        '*********************************************************************
        KontaktPhase = KontaktPhase + 1
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            ' As in the second-side waiting section, the conflicts of the first side are counted,
            ' so position Zaehler in the slot 0 conflict list is the first entry of the second
            ' side. If that entry is 999, the second side has no conflict and no contact is
            ' written.
            If DiPla_ZweitWeg(DiPla_Index_Gl) Then
                ZielMax = 0
                Zaehler = 0
                For GlAnl_X = 0 To DiPla_DimWeg
                    If DiPla_Weg_X(DiPla_Index_Gl, ZielMax, GlAnl_X) = 128 Then Exit For
                    If Not (DiPla_Weg_K(DiPla_Index_Gl, ZielMax, GlAnl_X) = 999) Then Zaehler = Zaehler + 1
                Next GlAnl_X
                If Not (DiPla_WeiStraKonflikte(DiPla_Index_Gl, ZielMax, Zaehler) = 999) Then
                    ' Uses the start track with the slot 0 target, at 26 per start track, as in
                    ' the section above.
                    ZielZaehler = DiPla_StartGleis(DiPla_Index_Gl) * 26
                    ZielZaehler = ZielZaehler + DiPla_ZielGleise(DiPla_Index_Gl, ZielMax)
                    Kon_ZielTyp = "S"
                    Kon_Typ = "W"
                    ZielX = Log_SKS_WchNrZielKonflikt_X(ZielZaehler)
                    ZielY = Log_SKS_WchNrZielKonflikt_Y(ZielZaehler)
                    Kon_ZielNr = SteuStr_WchNr_SKS(ZielX, ZielY)
                    Kon_ZielAdresse = SteuStr_StrNr_SKS(ZielX, ZielY)
                    P72_NaechsteKontaktAdr("M", "Z", DiPla_Index_Gl, 0, StrNr, AdrInGleis)
                    If KzFehler Then Exit Sub
                    P73_StandardKontaktEinfuegen("M", StrNr, AdrInGleis, "A")
                End If
            End If
        Next DiPla_Index_Gl

        'Kontakt Anmeldung mit Filtern am Startgleis
        '*******************************************
        KontaktPhase = KontaktPhase + 1
        ' Zaehler again ranks priority entries and is raised only at the end of a priority entry's
        ' block. It therefore picks the PrioErfuellt switches in the same order as the Phase 2
        ' section.
        Zaehler = 0
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            ' An entry with StandFilter gets FilterTab from P81_FilterAufbereiten; any other entry
            ' builds it here from DiPla_Filter.
            If DiPla_StandFilter(DiPla_Index_Gl) Then
                P81_FilterAufbereiten(DiPla_Index_Gl)
            Else
                ZielMax = 0
                ' Up to 151 filter names are read. The first name that is blank after RTrim ends
                ' the list and writes the terminator *END* into the current FilterTab slot.
                For FilterNr = 0 To 150
                    If RTrim(DiPla_Filter(DiPla_Index_Gl, FilterNr)) = "" Then
                        FilterTab(ZielMax) = "*END*"
                        Exit For
                    End If
                    If DiPla_RoutenFilter(DiPla_Index_Gl) Then
                        ' Each entry is prefixed with the start track as a letter, Chr(65 +
                        ' index), followed by R$ for route filters or I$ otherwise. For example,
                        ' start track 2 with filter name X7 gives CR$X7 or CI$X7.
                        FilterTab(ZielMax) = Chr(DiPla_StartGleis(DiPla_Index_Gl) + 65) & "R$" & RTrim(DiPla_Filter(DiPla_Index_Gl, FilterNr))
                    Else
                        FilterTab(ZielMax) = Chr(DiPla_StartGleis(DiPla_Index_Gl) + 65) & "I$" & RTrim(DiPla_Filter(DiPla_Index_Gl, FilterNr))
                    End If
                    ' The write slot ZielMax is passed to P82_NaechsterFilterPlatz after each
                    ' entry; this loop never raises it itself.
                    P82_NaechsterFilterPlatz(ZielMax)
                Next FilterNr
            End If
            ' One registration contact is written for each FilterTab entry before *END*. Its
            ' position on the start track comes from P74_NaechsteKontaktAdrStartGleis, and the
            ' AkWeg value after that call becomes the direction.
            Kon_ZielTyp = "M"
            Kon_Typ = "W"
            ZielX = Log_SKM_WchNrAnmeld_X(DiPla_Index_Gl)
            ZielY = Log_SKM_WchNrAnmeld_Y(DiPla_Index_Gl)
            Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
            Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
            For ZielLauf = 0 To FilterTabDim
                If FilterTab(ZielLauf) = "*END*" Then Exit For
                P74_NaechsteKontaktAdrStartGleis(DiPla_Index_Gl, StrNr, AdrInGleis, AkWeg)
                If KzFehler Then Exit Sub
                ' These contacts bypass P73 and set every field themselves: address type G for a
                ' track, function A at the start end, and delay and reversal taken from the
                ' planning entry.
                Kon_KontaktAdresseTyp = "G"
                Kon_KontaktAdresse = StrNr
                Kon_AdrInGleis = AdrInGleis
                Kon_Richtung = AkWeg
                Kon_Funktion = "A"
                Kon_AnfangOderEnde = "A"
                Kon_Verzoegerung = DiPla_Verzoegerung(DiPla_Index_Gl)
                Kon_Umkehr = DiPla_RichtUmkehr(DiPla_Index_Gl)
                ' A route filter goes into Kon_Route and a plain filter into Kon_Filter. The other
                ' field is cleared so that no value carries over from the previous contact.
                If DiPla_RoutenFilter(DiPla_Index_Gl) Then
                    Kon_Route = FilterTab(ZielLauf)
                    Kon_Filter = ""
                Else
                    Kon_Filter = FilterTab(ZielLauf)
                    Kon_Route = ""
                End If
                P71_KontaktEinfuegen()
            Next ZielLauf

            ' A priority entry gets two more filter-contact sets on the start track: one for the
            ' S-circle priority switch and one for its PrioErfuellt switch in M.
            If KzPrio Then
                If DiPla_Prioritaet(DiPla_Index_Gl) Then
                    Kon_ZielTyp = "S"
                    Kon_Typ = "W"
                    Kon_ZielNr = SteuStr_WchNr_SKS(Log_SKS_WchNrPrio_X, Log_SKS_WchNrPrio_Y)
                    Kon_ZielAdresse = SteuStr_StrNr_SKS(Log_SKS_WchNrPrio_X, Log_SKS_WchNrPrio_Y)
                    For ZielLauf = 0 To FilterTabDim
                        If FilterTab(ZielLauf) = "*END*" Then Exit For
                        P74_NaechsteKontaktAdrStartGleis(DiPla_Index_Gl, StrNr, AdrInGleis, AkWeg)
                        If KzFehler Then Exit Sub
                        Kon_KontaktAdresseTyp = "G"
                        Kon_KontaktAdresse = StrNr
                        Kon_AdrInGleis = AdrInGleis
                        Kon_Richtung = AkWeg
                        Kon_Funktion = "A"
                        Kon_AnfangOderEnde = "A"
                        Kon_Verzoegerung = DiPla_Verzoegerung(DiPla_Index_Gl)
                        Kon_Umkehr = DiPla_RichtUmkehr(DiPla_Index_Gl)
                        If DiPla_RoutenFilter(DiPla_Index_Gl) Then
                            Kon_Route = FilterTab(ZielLauf)
                            Kon_Filter = ""
                        Else
                            Kon_Filter = FilterTab(ZielLauf)
                            Kon_Route = ""
                        End If
                        P71_KontaktEinfuegen()
                    Next ZielLauf

                    Kon_ZielTyp = "M"
                    Kon_Typ = "W"
                    ZielX = Log_SKM_WchNrPrioErfuellt_X(Zaehler)
                    ZielY = Log_SKM_WchNrPrioErfuellt_Y(Zaehler)
                    Kon_ZielNr = SteuStr_WchNr_SKM(ZielX, ZielY)
                    Kon_ZielAdresse = SteuStr_StrNr_SKM(ZielX, ZielY)
                    For ZielLauf = 0 To FilterTabDim
                        If FilterTab(ZielLauf) = "*END*" Then Exit For
                        P74_NaechsteKontaktAdrStartGleis(DiPla_Index_Gl, StrNr, AdrInGleis, AkWeg)
                        If KzFehler Then Exit Sub
                        Kon_KontaktAdresseTyp = "G"
                        Kon_KontaktAdresse = StrNr
                        Kon_AdrInGleis = AdrInGleis
                        Kon_Richtung = AkWeg
                        Kon_Funktion = "A"
                        Kon_AnfangOderEnde = "A"
                        Kon_Verzoegerung = DiPla_Verzoegerung(DiPla_Index_Gl)
                        Kon_Umkehr = DiPla_RichtUmkehr(DiPla_Index_Gl)
                        If DiPla_RoutenFilter(DiPla_Index_Gl) Then
                            Kon_Route = FilterTab(ZielLauf)
                            Kon_Filter = ""
                        Else
                            Kon_Filter = FilterTab(ZielLauf)
                            Kon_Route = ""
                        End If
                        P71_KontaktEinfuegen()
                    Next ZielLauf
                    Zaehler = Zaehler + 1
                End If
            End If
        Next DiPla_Index_Gl

        'Kontakt Zielgleise
        '******************
        KontaktPhase = KontaktPhase + 1
        ' Filter and route are cleared before the grid scan because the filter section above
        ' leaves its last entry in them.
        Kon_Filter = ""
        Kon_Route = ""
        ' Scans the track grid for target tracks that carry a start-target index other than 255.
        ' Each gets an end contact for the R-circle target switch of that index.
        For GlAnl_X = Glx_Low To Glx_High
            For GlAnl_Y = Gly_Low To Gly_High
                If GlAnl_Ziel(GlAnl_X, GlAnl_Y) And Not (GlAnl_StartZiel(GlAnl_X, GlAnl_Y) = 255) Then
                    ZielLauf = GlAnl_StartZiel(GlAnl_X, GlAnl_Y)
                    GleisSymbol = GlAnl_GleisSymbol(GlAnl_X, GlAnl_Y)
                    GleisAusr = GlAnl_Ausrichtung(GlAnl_X, GlAnl_Y)
                    ' Neighbour orientations are read from the columns to either side. Columns 100
                    ' and 0 use 0 instead, so the lookup does not step past that X range.
                    If GlAnl_X = 100 Then
                        GleisAusrPlus = 0
                    Else
                        GleisAusrPlus = GlAnl_Ausrichtung(GlAnl_X + 1, GlAnl_Y)
                    End If
                    If GlAnl_X = 0 Then
                        GleisAusrMinus = 0
                    Else
                        GleisAusrMinus = GlAnl_Ausrichtung(GlAnl_X - 1, GlAnl_Y)
                    End If
                    StrNr = GlAnl_GleisNummer(GlAnl_X, GlAnl_Y)
                    Kon_ZielTyp = "R"
                    Kon_Typ = "W"
                    ZielX = Log_SKR_WchNrZiel_X(ZielLauf)
                    ZielY = Log_SKR_WchNrZiel_Y(ZielLauf)
                    Kon_ZielNr = SteuStr_WchNr_SKR(ZielX, ZielY)
                    Kon_ZielAdresse = SteuStr_StrNr_SKR(ZielX, ZielY)
                    ' P76_AdrGleisZiele supplies AkWeg, Vorsignal, GleisEndeOstWest and AdrOffset,
                    ' which decide the contact's street and its position along it below.
                    P76_AdrGleisZiele(GlAnl_X, GlAnl_Y, GleisSymbol, AkWeg, Vorsignal, GleisEndeOstWest, AdrOffset)

                    'Kontaktadresse und Distanz festlegen
                    Kon_KontaktAdresseTyp = "G"
                    Kon_KontaktAdresse = StrNr + AdrOffset
                    ' Case N puts the contact at position 1 when Vorsignal is A; otherwise it goes
                    ' one short of the GleisKap left by P85_GleisendenFestlegen. Case O moves to
                    ' the last platform part: the scan stops at the first zero in
                    ' GlSym_BahnstGlTeile, so parts 8, 8, 5, 0 give i = 3, address plus 2 and
                    ' position 5 - 1 = 4. Case W uses position 1.
                    Select Case GleisEndeOstWest
                        Case "N"
                            If Vorsignal = "A" Then
                                Kon_AdrInGleis = 1
                            Else
                                P85_GleisendenFestlegen(GleisSymbol, "A")
                                Kon_AdrInGleis = GleisKap - 1
                            End If
                        Case "O"
                            For i = 0 To 9
                                If GlSym_BahnstGlTeile(i) = 0 Then Exit For
                            Next i
                            Kon_KontaktAdresse = Kon_KontaktAdresse + (i - 1)
                            Kon_AdrInGleis = GlSym_BahnstGlTeile(i - 1) - 1
                        Case "W"
                            Kon_AdrInGleis = 1
                    End Select
                    Kon_Richtung = AkWeg
                    Kon_Funktion = "A"
                    Kon_AnfangOderEnde = "E"
                    Kon_Verzoegerung = 0
                    Kon_Umkehr = False
                    Kon_Filter = ""
                    Kon_Route = ""

                    'Kontakt schreiben
                    P71_KontaktEinfuegen()

                    ' A platform track (symbol above 11) with an N end gets a second contact at
                    ' the end of its last part, with direction 0, built on the address StrNr plus
                    ' AdrOffset.
                    If GleisEndeOstWest = "N" Then
                        If GleisSymbol > 11 Then
                            For i = 0 To 9
                                If GlSym_BahnstGlTeile(i) = 0 Then Exit For
                            Next i
                            Kon_KontaktAdresse = Kon_KontaktAdresse + (i - 1)
                            Kon_AdrInGleis = GlSym_BahnstGlTeile(i - 1) - 1
                            Kon_Richtung = 0
                            P71_KontaktEinfuegen()
                        End If
                    End If
                End If
            Next GlAnl_Y
        Next GlAnl_X

        'Kontakt Zielkonflikte
        '*********************
        KontaktPhase = KontaktPhase + 1
        ' Each flagged start-target pair gets one end contact for its R-circle conflict switch,
        ' placed on the target track.
        For ZielLauf = 0 To 676
            If ZielKonfliktTab(ZielLauf) Then
                ' The combined index is split back: ZielLauf \ 26 is the start track, whose X
                ' column goes to StartX, and ZielLauf Mod 26 is the target track. For example, 57
                ' gives start 2 and target 5.
                i = ZielLauf \ 26
                StartX = StaZi_Gleis_X(i)
                i = ZielLauf Mod 26
                GlAnl_X = StaZi_Gleis_X(i)
                GlAnl_Y = StaZi_Gleis_Y(i)
                GleisSymbol = GlAnl_GleisSymbol(GlAnl_X, GlAnl_Y)
                GleisAusr = GlAnl_Ausrichtung(GlAnl_X, GlAnl_Y)
                If GlAnl_X = 100 Then
                    GleisAusrPlus = 0
                Else
                    GleisAusrPlus = GlAnl_Ausrichtung(GlAnl_X + 1, GlAnl_Y)
                End If
                If GlAnl_X = 0 Then
                    GleisAusrMinus = 0
                Else
                    GleisAusrMinus = GlAnl_Ausrichtung(GlAnl_X - 1, GlAnl_Y)
                End If
                StrNr = GlAnl_GleisNummer(GlAnl_X, GlAnl_Y)
                Kon_ZielTyp = "R"
                Kon_Typ = "W"
                ZielX = Log_SKR_WchNrZielKonflikt_X(ZielLauf)
                ZielY = Log_SKR_WchNrZielKonflikt_Y(ZielLauf)
                Kon_ZielNr = SteuStr_WchNr_SKR(ZielX, ZielY)
                Kon_ZielAdresse = SteuStr_StrNr_SKR(ZielX, ZielY)
                P77_AdrGleisZielKonflikte(GlAnl_X, GlAnl_Y, GleisSymbol, AkWeg, Vorsignal, GleisEndeOstWest, AdrOffset)
                Kon_KontaktAdresseTyp = "G"
                Kon_KontaktAdresse = StrNr + AdrOffset
                ' Here the contact sits 4 from the track end instead of 1, and P75_KontaktVersatz
                ' is called with the end side. For a platform end, parts 6, 6, 0 give i = 2,
                ' address plus 1 and position 6 - 4 = 2.
                Select Case GleisEndeOstWest
                    Case "N"
                        If Vorsignal = "A" Then
                            Kon_AdrInGleis = 1
                        Else
                            P85_GleisendenFestlegen(GleisSymbol, "A")
                            Kon_AdrInGleis = GleisKap - 1
                        End If
                    Case "O"
                        For i = 0 To 9
                            If GlSym_BahnstGlTeile(i) = 0 Then Exit For
                        Next i
                        Kon_KontaktAdresse = Kon_KontaktAdresse + (i - 1)
                        Kon_AdrInGleis = GlSym_BahnstGlTeile(i - 1) - 4
                        P75_KontaktVersatz("O", AkWeg)
                    Case "W"
                        Kon_AdrInGleis = 4
                        P75_KontaktVersatz("W", AkWeg)
                    Case "B"
                        ' Case B picks the end facing the start. A start column to the left of the
                        ' target, say 10 against 25, uses the west end with direction 0; otherwise
                        ' the contact goes at the east end of the last platform part with
                        ' direction 1.
                        If StartX < GlAnl_X Then
                            Kon_AdrInGleis = 4
                            AkWeg = 0
                            P75_KontaktVersatz("W", AkWeg)
                        Else
                            For i = 0 To 9
                                If GlSym_BahnstGlTeile(i) = 0 Then Exit For
                            Next i
                            Kon_KontaktAdresse = Kon_KontaktAdresse + (i - 1)
                            Kon_AdrInGleis = GlSym_BahnstGlTeile(i - 1) - 4
                            AkWeg = 1
                            P75_KontaktVersatz("O", AkWeg)
                        End If
                End Select
                Kon_Richtung = AkWeg
                Kon_Funktion = "A"
                Kon_AnfangOderEnde = "E"
                Kon_Verzoegerung = 0
                Kon_Umkehr = False
                Kon_Filter = ""
                Kon_Route = ""
                P71_KontaktEinfuegen()
            End If
        Next ZielLauf

        'Kontakt Weichen entlang des Fahrwegs
        '************************************
        KontaktPhase = KontaktPhase + 1
        ' Path switch contacts: each path step marked A or V in DiPla_Weg_V gets a contact for the
        ' switch that P78_WchGleisNrErmitteln derives from the step's cell, symbol, orientation,
        ' direction and entry side.
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            ' A Plus entry handles only slots 0 and 1, its own target and its follow target; other
            ' entries handle slots up to 7.
            ZielMaxGrenze = 7
            If DiPla_ZielGleisPlus(DiPla_Index_Gl) Then ZielMaxGrenze = 1
            For ZielMax = 0 To ZielMaxGrenze
                If DiPla_ZielGleise(DiPla_Index_Gl, ZielMax) = 255 Then Exit For
                If DiPla_ZielGleisPlus(DiPla_Index_Gl) And ZielMax > 1 Then Exit For
                For Lauf = 0 To DiPla_DimWeg
                    ' A path ends at 255. With a second path side, the value 128 separates the
                    ' first side from the second and ends this loop as well.
                    If DiPla_Weg_X(DiPla_Index_Gl, ZielMax, Lauf) = 128 And DiPla_ZweitWeg(DiPla_Index_Gl) Then Exit For
                    If DiPla_Weg_X(DiPla_Index_Gl, ZielMax, Lauf) = 255 Then Exit For
                    If DiPla_Weg_V(DiPla_Index_Gl, ZielMax, Lauf) = "A" Or DiPla_Weg_V(DiPla_Index_Gl, ZielMax, Lauf) = "V" Then
                        Kon_ZielTyp = "G"
                        Kon_Typ = "W"
                        WegSymbol = GlAnl_GleisSymbol(DiPla_Weg_X(DiPla_Index_Gl, ZielMax, Lauf), DiPla_Weg_Y(DiPla_Index_Gl, ZielMax, Lauf))
                        WegAusr = GlAnl_Ausrichtung(DiPla_Weg_X(DiPla_Index_Gl, ZielMax, Lauf), DiPla_Weg_Y(DiPla_Index_Gl, ZielMax, Lauf))
                        ' GlZielSymbol and GlZielAusr are read from the entry's start track for
                        ' every step, not from the step's own cell.
                        GlZielSymbol = GlAnl_GleisSymbol(StaZi_Gleis_X(DiPla_StartGleis(DiPla_Index_Gl)), StaZi_Gleis_Y(DiPla_StartGleis(DiPla_Index_Gl)))
                        GlZielAusr = GlAnl_Ausrichtung(StaZi_Gleis_X(DiPla_StartGleis(DiPla_Index_Gl)), StaZi_Gleis_Y(DiPla_StartGleis(DiPla_Index_Gl)))
                        ' The previous step's W value is passed to P79_WegEingangErmitteln; the
                        ' first step passes M.
                        If Not (Lauf = 0) Then
                            WegW_Alt = DiPla_Weg_W(DiPla_Index_Gl, ZielMax, Lauf - 1)
                        Else
                            WegW_Alt = "M"
                        End If
                        ' The path to the follow target of a Plus entry is passed to P79 as
                        ' position 1 instead of Lauf.
                        If DiPla_ZielGleisPlus(DiPla_Index_Gl) And Not (ZielMax = 0) Then
                            P79_WegEingangErmitteln(1, GlZielSymbol, GlZielAusr, DiPla_Weg_R(DiPla_Index_Gl, ZielMax, Lauf), WegW_Alt, WegEingang)
                        Else
                            P79_WegEingangErmitteln(Lauf, GlZielSymbol, GlZielAusr, DiPla_Weg_R(DiPla_Index_Gl, ZielMax, Lauf), WegW_Alt, WegEingang)
                        End If
                        ' After P78_WchGleisNrErmitteln, WchNr, StrNr and WegA_Alt are used as the
                        ' target number, the target address and the basic position handed to P73.
                        P78_WchGleisNrErmitteln(DiPla_Weg_X(DiPla_Index_Gl, ZielMax, Lauf), DiPla_Weg_Y(DiPla_Index_Gl, ZielMax, Lauf), WegSymbol, WegAusr, DiPla_Weg_R(DiPla_Index_Gl, ZielMax, Lauf), WegEingang, DiPla_Weg_W(DiPla_Index_Gl, ZielMax, Lauf), WchNr, StrNr, WegA_Alt)
                        Kon_ZielNr = WchNr
                        Kon_ZielAdresse = StrNr
                        If DiPla_ZielGleisPlus(DiPla_Index_Gl) Then
                            ZielMax_Alt = 0
                        Else : ZielMax_Alt = ZielMax
                        End If
                        P72_NaechsteKontaktAdr("M", "D", DiPla_Index_Gl, ZielMax_Alt, StrNr, AdrInGleis)
                        If KzFehler Then Exit Sub
                        P73_StandardKontaktEinfuegen("M", StrNr, AdrInGleis, WegA_Alt)
                    End If
                Next Lauf
            Next ZielMax
        Next DiPla_Index_Gl

        If KzFehler Then Exit Sub

        'Kontakt Weichen entlang der zweiten Wegseite
        '********************************************
        KontaktPhase = KontaktPhase + 1
        ' Second path side: the Do loop finds the separator 128, starting its test at index 1. The
        ' steps after the separator are handled like the first side, but with kind Z and the real
        ' slot.
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            If Not DiPla_ZweitWeg(DiPla_Index_Gl) Then Continue For
            ZielMax = 0
            i = 0
            Do
                i = i + 1
            Loop Until DiPla_Weg_X(DiPla_Index_Gl, ZielMax, i) = 128
            For Lauf = i + 1 To DiPla_DimWeg
                If DiPla_Weg_X(DiPla_Index_Gl, ZielMax, Lauf) = 128 And DiPla_ZweitWeg(DiPla_Index_Gl) Then Exit For
                If DiPla_Weg_X(DiPla_Index_Gl, ZielMax, Lauf) = 255 Then Exit For
                If DiPla_Weg_V(DiPla_Index_Gl, ZielMax, Lauf) = "A" Or DiPla_Weg_V(DiPla_Index_Gl, ZielMax, Lauf) = "V" Then
                    Kon_ZielTyp = "G"
                    Kon_Typ = "W"
                    WegSymbol = GlAnl_GleisSymbol(DiPla_Weg_X(DiPla_Index_Gl, ZielMax, Lauf), DiPla_Weg_Y(DiPla_Index_Gl, ZielMax, Lauf))
                    WegAusr = GlAnl_Ausrichtung(DiPla_Weg_X(DiPla_Index_Gl, ZielMax, Lauf), DiPla_Weg_Y(DiPla_Index_Gl, ZielMax, Lauf))
                    GlZielSymbol = GlAnl_GleisSymbol(StaZi_Gleis_X(DiPla_StartGleis(DiPla_Index_Gl)), StaZi_Gleis_Y(DiPla_StartGleis(DiPla_Index_Gl)))
                    GlZielAusr = GlAnl_Ausrichtung(StaZi_Gleis_X(DiPla_StartGleis(DiPla_Index_Gl)), StaZi_Gleis_Y(DiPla_StartGleis(DiPla_Index_Gl)))
                    ' The first step after the separator is passed to P79 as position 0, like the
                    ' start of a path; later steps pass their own index and the previous W value.
                    If Lauf = i + 1 Then
                        P79_WegEingangErmitteln(0, GlZielSymbol, GlZielAusr, DiPla_Weg_R(DiPla_Index_Gl, ZielMax, Lauf), WegW_Alt, WegEingang)
                    Else
                        WegW_Alt = DiPla_Weg_W(DiPla_Index_Gl, ZielMax, Lauf - 1)
                        P79_WegEingangErmitteln(Lauf, GlZielSymbol, GlZielAusr, DiPla_Weg_R(DiPla_Index_Gl, ZielMax, Lauf), WegW_Alt, WegEingang)
                    End If
                    P78_WchGleisNrErmitteln(DiPla_Weg_X(DiPla_Index_Gl, ZielMax, Lauf), DiPla_Weg_Y(DiPla_Index_Gl, ZielMax, Lauf), WegSymbol, WegAusr, DiPla_Weg_R(DiPla_Index_Gl, ZielMax, Lauf), WegEingang, DiPla_Weg_W(DiPla_Index_Gl, ZielMax, Lauf), WchNr, StrNr, WegA_Alt)
                    Kon_ZielNr = WchNr
                    Kon_ZielAdresse = StrNr
                    P72_NaechsteKontaktAdr("M", "Z", DiPla_Index_Gl, ZielMax, StrNr, AdrInGleis)
                    If KzFehler Then Exit Sub
                    P73_StandardKontaktEinfuegen("M", StrNr, AdrInGleis, WegA_Alt)
                End If
            Next Lauf
        Next DiPla_Index_Gl

        If KzFehler Then Exit Sub

        'Kontakt Signale am Startgleis
        '*****************************
        KontaktPhase = KontaktPhase + 1
        ' Signal contacts on each entry's start track. The target number is the start track plus
        ' 1; on a platform track (symbol above 11) whose path begins towards O it is raised by 26,
        ' and the address moves to the last platform part. For example, start track 4 gives 5, or
        ' 31 at the far end.
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            GlAnl_X = StaZi_Gleis_X(DiPla_StartGleis(DiPla_Index_Gl))
            GlAnl_Y = StaZi_Gleis_Y(DiPla_StartGleis(DiPla_Index_Gl))
            GlZielSymbol = GlAnl_GleisSymbol(GlAnl_X, GlAnl_Y)
            GlZielAusr = GlAnl_Ausrichtung(GlAnl_X, GlAnl_Y)
            Kon_ZielTyp = "G"
            Kon_Typ = "S"
            Kon_ZielNr = DiPla_StartGleis(DiPla_Index_Gl) + 1
            Kon_ZielAdresse = GlAnl_GleisNummer(StaZi_Gleis_X(DiPla_StartGleis(DiPla_Index_Gl)), StaZi_Gleis_Y(DiPla_StartGleis(DiPla_Index_Gl)))
            If GlZielSymbol > 11 Then
                If DiPla_Weg_R(DiPla_Index_Gl, 0, 0) = "O" Then
                    For i = 0 To 9
                        If GlSym_BahnstGlTeile(i) = 0 Then Exit For
                    Next i
                    Kon_ZielNr = Kon_ZielNr + 26
                    Kon_ZielAdresse = Kon_ZielAdresse + (i - 1)
                End If
            End If
            For ZielMax = 0 To 7
                If DiPla_ZielGleise(DiPla_Index_Gl, ZielMax) = 255 Then Exit For
                If DiPla_ZielGleisPlus(DiPla_Index_Gl) And ZielMax > 0 Then Exit For
                ZielGlX = StaZi_Gleis_X(DiPla_ZielGleise(DiPla_Index_Gl, ZielMax))
                ' A symbol-3 start track takes its signal from the neighbour one column east when
                ' the path begins towards O, otherwise from the west neighbour. The target address
                ' shifts by one, and that neighbour's symbol and orientation go to
                ' P84_AdrGleisSignale.
                If GlZielSymbol = 3 Then
                    If DiPla_Weg_R(DiPla_Index_Gl, 0, 0) = "O" Then
                        Kon_ZielAdresse = Kon_ZielAdresse + 1
                        GlZielSymbol = GlAnl_GleisSymbol(GlAnl_X + 1, GlAnl_Y)
                        GlZielAusr = GlAnl_Ausrichtung(GlAnl_X + 1, GlAnl_Y)
                        P84_AdrGleisSignale(GlAnl_X, GlAnl_Y, GlZielSymbol, GlZielAusr, ZielGlX, AkWeg, Vorsignal)
                    Else
                        Kon_ZielAdresse = Kon_ZielAdresse - 1
                        GlZielSymbol = GlAnl_GleisSymbol(GlAnl_X - 1, GlAnl_Y)
                        GlZielAusr = GlAnl_Ausrichtung(GlAnl_X - 1, GlAnl_Y)
                        P84_AdrGleisSignale(GlAnl_X, GlAnl_Y, GlZielSymbol, GlZielAusr, ZielGlX, AkWeg, Vorsignal)
                    End If
                Else
                    P84_AdrGleisSignale(GlAnl_X, GlAnl_Y, GlZielSymbol, GlZielAusr, ZielGlX, AkWeg, Vorsignal)
                End If
                If DiPla_ZielGleisPlus(DiPla_Index_Gl) Then
                    ZielMax_Alt = 0
                Else : ZielMax_Alt = ZielMax
                End If
                ' Kind S asks P72 for the position of the signal contact, which is placed in M
                ' with function F and direction 0.
                P72_NaechsteKontaktAdr("M", "S", DiPla_Index_Gl, ZielMax_Alt, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                Kon_KontaktAdresseTyp = "M"
                Kon_KontaktAdresse = StrNr
                Kon_AdrInGleis = AdrInGleis
                Kon_Richtung = 0
                Kon_Funktion = "F"
                Kon_AnfangOderEnde = "A"
                Kon_Verzoegerung = 0
                Kon_Umkehr = False
                Kon_Filter = ""
                Kon_Route = ""
                P71_KontaktEinfuegen()
            Next ZielMax
            ' An entry with a second path side adds one more signal contact, asked for with kind X
            ' and the slot value left by the loop.
            If DiPla_ZweitWeg(DiPla_Index_Gl) Then
                P72_NaechsteKontaktAdr("M", "X", DiPla_Index_Gl, ZielMax_Alt, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                Kon_KontaktAdresseTyp = "M"
                Kon_KontaktAdresse = StrNr
                Kon_AdrInGleis = AdrInGleis
                Kon_Richtung = 0
                Kon_Funktion = "F"
                Kon_AnfangOderEnde = "A"
                Kon_Verzoegerung = 0
                Kon_Umkehr = False
                Kon_Filter = ""
                Kon_Route = ""
                P71_KontaktEinfuegen()
            End If
        Next DiPla_Index_Gl

        'Signale am Folgezielgleis
        For DiPla_Index_Gl = 0 To DiPla_Index - 1
            ' A Plus entry also gets a signal contact on its slot 0 target track, built like the
            ' start track's. Whether the +26 case applies is decided by the direction of the start
            ' path.
            If DiPla_ZielGleisPlus(DiPla_Index_Gl) Then
                ZielMax = 0
                GlAnl_X = StaZi_Gleis_X(DiPla_ZielGleise(DiPla_Index_Gl, ZielMax))
                GlAnl_Y = StaZi_Gleis_Y(DiPla_ZielGleise(DiPla_Index_Gl, ZielMax))
                GlZielSymbol = GlAnl_GleisSymbol(GlAnl_X, GlAnl_Y)
                GlZielAusr = GlAnl_Ausrichtung(GlAnl_X, GlAnl_Y)
                Kon_ZielTyp = "G"
                Kon_Typ = "S"
                Kon_ZielNr = DiPla_ZielGleise(DiPla_Index_Gl, ZielMax) + 1
                Kon_ZielAdresse = GlAnl_GleisNummer(StaZi_Gleis_X(DiPla_ZielGleise(DiPla_Index_Gl, ZielMax)), StaZi_Gleis_Y(DiPla_ZielGleise(DiPla_Index_Gl, ZielMax)))
                If GlZielSymbol > 11 Then
                    If DiPla_Weg_R(DiPla_Index_Gl, 0, 0) = "O" Then
                        For i = 0 To 9
                            If GlSym_BahnstGlTeile(i) = 0 Then Exit For
                        Next i
                        Kon_ZielNr = Kon_ZielNr + 26
                        Kon_ZielAdresse = Kon_ZielAdresse + (i - 1)
                    End If
                End If
                ZielGlX = StaZi_Gleis_X(DiPla_ZielGleise(DiPla_Index_Gl, ZielMax))
                P84_AdrGleisSignale(GlAnl_X, GlAnl_Y, GlZielSymbol, GlZielAusr, ZielGlX, AkWeg, Vorsignal)
                P72_NaechsteKontaktAdr("M", "S", DiPla_Index_Gl, 0, StrNr, AdrInGleis)
                If KzFehler Then Exit Sub
                Kon_KontaktAdresseTyp = "M"
                Kon_KontaktAdresse = StrNr
                Kon_AdrInGleis = AdrInGleis
                Kon_Richtung = 0
                Kon_Funktion = "F"
                Kon_AnfangOderEnde = "A"
                Kon_Verzoegerung = 0
                Kon_Umkehr = False
                Kon_Filter = ""
                Kon_Route = ""
                P71_KontaktEinfuegen()
            End If
        Next DiPla_Index_Gl

        'Kontakt Signale G-Kontakte Beginnkontakte -> muss zuerst passieren für End-Design
        '**********************************************************************************
        KontaktPhase = KontaktPhase + 1
        ' GlAnl_Start is cleared over the whole scanned area and then rebuilt: 1 marks a start
        ' track, and adding 2 marks a follow-target track, so a track that is both ends at 3.
        For GlAnl_X = Glx_Low To Glx_High
            For GlAnl_Y = Gly_Low To Gly_High

                'Initialisieren der Gleise für Kontakterzeugung
                GlAnl_Start(GlAnl_X, GlAnl_Y) = 0

            Next
        Next

        If DiPla_Index <> 0 Then
            For DiPla_Index_Gl = 0 To DiPla_Index - 1
                GlAnl_X = StaZi_Gleis_X(DiPla_StartGleis(DiPla_Index_Gl))
                GlAnl_Y = StaZi_Gleis_Y(DiPla_StartGleis(DiPla_Index_Gl))
                GlAnl_Start(GlAnl_X, GlAnl_Y) = 1
            Next
        End If

        'Dient zur Kontrolle der Start- und Zielgleise
        If DiPla_Index <> 0 Then   'Ziel- und Startgleise markieren für Kontakterzeugung
            For DiPla_Index_Gl = 0 To DiPla_Index - 1
                If DiPla_ZielGleisPlus(DiPla_Index_Gl) Then
                    GlAnl_X = StaZi_Gleis_X(DiPla_ZielGleise(DiPla_Index_Gl, 0))
                    GlAnl_Y = StaZi_Gleis_Y(DiPla_ZielGleise(DiPla_Index_Gl, 0))
                    ' The below-2 test keeps a track named as follow target by several entries
                    ' from being raised twice: 1 becomes 3, 0 becomes 2, and 2 or 3 stay as they
                    ' are.
                    If GlAnl_Start(GlAnl_X, GlAnl_Y) < 2 Then GlAnl_Start(GlAnl_X, GlAnl_Y) = GlAnl_Start(GlAnl_X, GlAnl_Y) + 2
                End If
            Next
        End If

        'Kontakt G-Kontakte Beginnkontakte je Gleis Richtung Ost
        '*******************************************************
        For GlAnl_X = Glx_Low To Glx_High
            For GlAnl_Y = Gly_Low To Gly_High
                ' Marked tracks with symbol 0 or 2 get one H end contact. P86_EndGleisOstOderWest
                ' picks the end, and P87_SignalPosUndRichtung gives the direction and Vorsignal.
                If GlAnl_Start(GlAnl_X, GlAnl_Y) > 0 And (GlAnl_GleisSymbol(GlAnl_X, GlAnl_Y) = 0 Or GlAnl_GleisSymbol(GlAnl_X, GlAnl_Y) = 2) Then
                    GlZielSymbol = GlAnl_GleisSymbol(GlAnl_X, GlAnl_Y)
                    GlZielAusr = GlAnl_Ausrichtung(GlAnl_X, GlAnl_Y)
                    Kon_ZielTyp = "G"
                    Kon_Typ = "S"
                    Kon_ZielNr = GlAnl_StartZiel(GlAnl_X, GlAnl_Y) + 1
                    Kon_ZielAdresse = GlAnl_GleisNummer(GlAnl_X, GlAnl_Y)
                    P86_EndGleisOstOderWest(GlAnl_X, GlAnl_Y, SignalPosOstWest)
                    P87_SignalPosUndRichtung(GlZielAusr, SignalPosOstWest, AkWeg, Vorsignal)

                    'Kontaktadresse und Distanz festlegen
                    Kon_KontaktAdresseTyp = "G"
                    Kon_KontaktAdresse = Kon_ZielAdresse

                    ' Vorsignal A puts the contact at position 1; otherwise it sits one short of
                    ' the GleisKap left by P85_GleisendenFestlegen.
                    If Vorsignal = "A" Then
                        Kon_AdrInGleis = 1
                    Else
                        P85_GleisendenFestlegen(GlZielSymbol, "")
                        Kon_AdrInGleis = GleisKap - 1
                    End If

                    Kon_Richtung = AkWeg
                    Kon_Funktion = "H"
                    Kon_AnfangOderEnde = "E"
                    Kon_Verzoegerung = 0
                    Kon_Umkehr = False
                    Kon_Filter = ""
                    Kon_Route = ""

                    'Kontakt schreiben
                    P71_KontaktEinfuegen()
                End If
            Next
        Next

        'West
        '*****
        For GlAnl_X = Glx_Low To Glx_High
            For GlAnl_Y = Gly_Low To Gly_High
                ' Marked platform tracks with symbols 12 to 14 get contacts according to the
                ' SigArt from P88_BahnsteigArtFeststellen. D writes both a W contact at the far
                ' part (target number +26, address plus Bahnsteig_x, direction 0) and an O contact
                ' at BahnsteigLaenge - 1 with direction 1. W and O write only their own contact,
                ' with reversal set.
                If GlAnl_Start(GlAnl_X, GlAnl_Y) > 0 And GlAnl_GleisSymbol(GlAnl_X, GlAnl_Y) > 11 And GlAnl_GleisSymbol(GlAnl_X, GlAnl_Y) < 15 Then
                    GlZielSymbol = GlAnl_GleisSymbol(GlAnl_X, GlAnl_Y)
                    GlZielAusr = GlAnl_Ausrichtung(GlAnl_X, GlAnl_Y)

                    Kon_ZielTyp = "G"
                    Kon_Typ = "S"

                    'Bahnsteiggleis -> tiefer gelegte Kontakt positionieren
                    '******************************************
                    P88_BahnsteigArtFeststellen(GlAnl_X, GlAnl_Y, SigArt, Bahnsteig_x, BahnsteigLaenge)

                    'Kontaktadresse und Distanz festlegen
                    Kon_KontaktAdresseTyp = "G"
                    Select Case SigArt

                        Case "D"
                            Kon_ZielNr = GlAnl_StartZiel(GlAnl_X, GlAnl_Y) + 1 + 26
                            Kon_ZielAdresse = GlAnl_GleisNummer(GlAnl_X, GlAnl_Y) + Bahnsteig_x
                            Kon_KontaktAdresse = Kon_ZielAdresse
                            Kon_AdrInGleis = 1
                            Kon_Richtung = 0
                            Kon_Umkehr = False
                            Kon_Funktion = "W"
                            Kon_AnfangOderEnde = "E"
                            Kon_Verzoegerung = 0
                            Kon_Filter = ""
                            Kon_Route = ""
                            P71_KontaktEinfuegen()

                            Kon_ZielNr = GlAnl_StartZiel(GlAnl_X, GlAnl_Y) + 1
                            Kon_ZielAdresse = GlAnl_GleisNummer(GlAnl_X, GlAnl_Y)
                            Kon_KontaktAdresse = Kon_ZielAdresse
                            Kon_AdrInGleis = BahnsteigLaenge - 1
                            Kon_Richtung = 1
                            Kon_Umkehr = False
                            Kon_Funktion = "O"
                            Kon_AnfangOderEnde = "E"
                            Kon_Verzoegerung = 0
                            Kon_Filter = ""
                            Kon_Route = ""
                            P71_KontaktEinfuegen()

                        Case "W"
                            Kon_ZielNr = GlAnl_StartZiel(GlAnl_X, GlAnl_Y) + 1 + 26
                            Kon_ZielAdresse = GlAnl_GleisNummer(GlAnl_X, GlAnl_Y) + Bahnsteig_x
                            Kon_KontaktAdresse = Kon_ZielAdresse
                            Kon_AdrInGleis = 1
                            Kon_Richtung = 0
                            Kon_Umkehr = True
                            Kon_Funktion = "W"
                            Kon_AnfangOderEnde = "E"
                            Kon_Verzoegerung = 0
                            Kon_Filter = ""
                            Kon_Route = ""
                            P71_KontaktEinfuegen()

                        Case "O"
                            Kon_ZielNr = GlAnl_StartZiel(GlAnl_X, GlAnl_Y) + 1
                            Kon_ZielAdresse = GlAnl_GleisNummer(GlAnl_X, GlAnl_Y)
                            Kon_KontaktAdresse = Kon_ZielAdresse
                            Kon_AdrInGleis = BahnsteigLaenge - 1
                            Kon_Richtung = 1
                            Kon_Umkehr = True
                            Kon_Funktion = "O"
                            Kon_AnfangOderEnde = "E"
                            Kon_Verzoegerung = 0
                            Kon_Filter = ""
                            Kon_Route = ""
                            P71_KontaktEinfuegen()

                    End Select

                End If

            Next
        Next

        'Kontakt G-Kontakte Beginnkontakte je Gleis Teil2 Richtung West und Kehren
        '*************************************************************************
        For GlAnl_X = Glx_Low To Glx_High
            For GlAnl_Y = Gly_Low To Gly_High
                ' Marked symbol-3 tracks take a neighbour's street: orientation 0 or 1 looks west
                ' at X - 1, any other orientation looks east at X + 1, and that neighbour's
                ' orientation goes to P87.
                If GlAnl_Start(GlAnl_X, GlAnl_Y) > 0 And GlAnl_GleisSymbol(GlAnl_X, GlAnl_Y) = 3 Then
                    GlZielSymbol = GlAnl_GleisSymbol(GlAnl_X, GlAnl_Y)
                    GlZielAusr = GlAnl_Ausrichtung(GlAnl_X, GlAnl_Y)
                    Kon_ZielTyp = "G"
                    Kon_Typ = "S"
                    Kon_ZielNr = GlAnl_StartZiel(GlAnl_X, GlAnl_Y) + 1
                    Kon_ZielAdresse = GlAnl_GleisNummer(GlAnl_X, GlAnl_Y)
                    If GlZielAusr = 0 Or GlZielAusr = 1 Then
                        Kon_ZielAdresse = Kon_ZielAdresse - 1
                        GlZielAusr = GlAnl_Ausrichtung(GlAnl_X - 1, GlAnl_Y)
                        SignalPosOstWest = "W"
                    Else
                        Kon_ZielAdresse = Kon_ZielAdresse + 1
                        GlZielAusr = GlAnl_Ausrichtung(GlAnl_X + 1, GlAnl_Y)
                        SignalPosOstWest = "O"
                    End If

                    P87_SignalPosUndRichtung(GlZielAusr, SignalPosOstWest, AkWeg, Vorsignal)

                    'Kontaktadresse und Distanz festlegen
                    Kon_KontaktAdresseTyp = "G"
                    Kon_KontaktAdresse = Kon_ZielAdresse
                    If Vorsignal = "A" Then
                        Kon_AdrInGleis = 1
                    Else
                        ' Unlike the symbol 0 and 2 section, the case without Vorsignal asks P85
                        ' with symbol 0 and uses the full GleisKap rather than GleisKap - 1;
                        ' reversal is set.
                        P85_GleisendenFestlegen(0, "A")
                        Kon_AdrInGleis = GleisKap
                    End If
                    Kon_Richtung = AkWeg
                    Kon_Funktion = "H"
                    Kon_AnfangOderEnde = "E"
                    Kon_Verzoegerung = 0
                    Kon_Umkehr = True
                    Kon_Filter = ""
                    Kon_Route = ""

                    'Kontakt schreiben
                    P71_KontaktEinfuegen()

                End If
            Next
        Next

        'Kontakt Abschaltkontakte S-Kontakte
        '***********************************
        KontaktPhase = KontaktPhase + 1
        For GlAnl_X = Glx_Low To Glx_High
            For GlAnl_Y = Gly_Low To Gly_High
                ' Every symbol-3 track in the area, marked or not, gets a switch-off contact with
                ' its own number from SzW_Zaehler.
                If GlAnl_GleisSymbol(GlAnl_X, GlAnl_Y) = 3 Then
                    Kon_ZielTyp = "G"
                    Kon_Typ = "S"
                    Kon_ZielNr = SzW_Zaehler
                    SzW_Zaehler = SzW_Zaehler + 1
                    Kon_ZielAdresse = GlAnl_GleisNummer(GlAnl_X, GlAnl_Y)
                    Kon_KontaktAdresseTyp = "G"
                    Kon_KontaktAdresse = GlAnl_GleisNummer(GlAnl_X, GlAnl_Y)
                    Kon_AdrInGleis = 1
                    Kon_Richtung = 0
                    ' The contact becomes a reversing U contact with delay WendeVerzAuswahl when
                    ' either neighbour column holds platform symbol 12 to 14 or the track is
                    ' marked in GlAnl_Start. Otherwise it is a plain K contact without delay.
                    If (GlAnl_GleisSymbol(GlAnl_X + 1, GlAnl_Y) > 11 And GlAnl_GleisSymbol(GlAnl_X + 1, GlAnl_Y) < 15) Or (GlAnl_GleisSymbol(GlAnl_X - 1, GlAnl_Y) > 11 And GlAnl_GleisSymbol(GlAnl_X - 1, GlAnl_Y) < 15) Or GlAnl_Start(GlAnl_X, GlAnl_Y) > 0 Then
                        Kon_Funktion = "U"
                        Kon_Umkehr = True
                        Kon_Verzoegerung = WendeVerzAuswahl
                    Else
                        Kon_Funktion = "K"
                        Kon_Umkehr = False
                        Kon_Verzoegerung = 0
                    End If

                    Kon_AnfangOderEnde = "A"
                    Kon_Filter = ""
                    Kon_Route = ""
                    P71_KontaktEinfuegen()
                End If
            Next
        Next

        '*******************************************************************************
        'Setzen comm Kontakte --> besser im BRIMELIA für Havarieneingabemöglichkeiten über
        'Rechnernachbarschaft vorständig generieren!!!!!!!!
        'Jeder Rechner bekommt einen Setz- und Rückfallkontakt
        'Damit können Befehle aus Havariesituation (andere Stellwerksseite) gesetzt werden)
        'Aus G-Kontakten erzeugt. Deswegen zeitliche Positionierung hier .............
        '*******************************************************************************

        Kon_ZielTyp = "S"
        ' One K contact is written per circle S, R and M on its SigStopKreis street, each with its
        ' own number from SteuKontakt_Zaehler. After the third contact the counter stands at 9104.
        Kon_Typ = "X"
        Kon_ZielNr = SteuKontakt_Zaehler
        SteuKontakt_Zaehler = SteuKontakt_Zaehler + 1
        Kon_ZielAdresse = SteuStr_StrNr_SKS(Log_SKS_SigStopKreis_X, Log_SKS_SigStopKreis_Y)
        Kon_KontaktAdresseTyp = "S"
        Kon_KontaktAdresse = Kon_ZielAdresse
        Kon_AdrInGleis = 1
        Kon_Richtung = 0
        Kon_Funktion = "K"
        Kon_Umkehr = False
        Kon_Verzoegerung = 0
        Kon_AnfangOderEnde = "A"
        Kon_Filter = ""
        Kon_Route = ""
        P71_KontaktEinfuegen()

        Kon_ZielTyp = "R"
        Kon_Typ = "X"
        Kon_ZielNr = SteuKontakt_Zaehler
        SteuKontakt_Zaehler = SteuKontakt_Zaehler + 1
        Kon_ZielAdresse = SteuStr_StrNr_SKR(Log_SKR_SigStopKreis_X, Log_SKR_SigStopKreis_Y)
        Kon_KontaktAdresseTyp = "R"
        Kon_KontaktAdresse = Kon_ZielAdresse
        Kon_AdrInGleis = 1
        Kon_Richtung = 0
        Kon_Funktion = "K"
        Kon_Umkehr = False
        Kon_Verzoegerung = 0
        Kon_AnfangOderEnde = "A"
        Kon_Filter = ""
        Kon_Route = ""
        P71_KontaktEinfuegen()

        Kon_ZielTyp = "M"
        Kon_Typ = "X"
        Kon_ZielNr = SteuKontakt_Zaehler
        SteuKontakt_Zaehler = SteuKontakt_Zaehler + 1
        Kon_ZielAdresse = SteuStr_StrNr_SKM(Log_SKM_SigStopKreis_X, Log_SKM_SigStopKreis_Y)
        Kon_KontaktAdresseTyp = "M"
        Kon_KontaktAdresse = Kon_ZielAdresse
        Kon_AdrInGleis = 1
        Kon_Richtung = 0
        Kon_Funktion = "K"
        Kon_Umkehr = False
        Kon_Verzoegerung = 0
        Kon_AnfangOderEnde = "A"
        Kon_Filter = ""
        Kon_Route = ""
        P71_KontaktEinfuegen()

        ' With auto-release in S, three groups follow for the streets SigSteu1, SigSteu2 and
        ' SigSteu3. Each group shares one number: an X contact on its own street, an H contact on
        ' the street at its own X - 4, and an F contact at X - 4 of another street. SigSteu1 uses
        ' SigSteu3, SigSteu2 uses SigSteu1, and SigSteu3 uses SigSteu2.
        If SAutoAbloes_SKS Then
            Kon_ZielTyp = "S"
            Kon_Typ = "X"
            Kon_ZielNr = SteuKontakt_Zaehler
            Kon_ZielAdresse = SteuStr_StrNr_SKS(Log_SKS_SigSteu1_X, Log_SKS_SigSteu1_Y)
            Kon_KontaktAdresseTyp = "S"
            Kon_KontaktAdresse = Kon_ZielAdresse
            Kon_AdrInGleis = 1
            Kon_Richtung = 0
            Kon_Funktion = "X"
            Kon_Umkehr = False
            Kon_Verzoegerung = 0
            Kon_AnfangOderEnde = "E"
            Kon_Filter = ""
            Kon_Route = ""
            P71_KontaktEinfuegen()

            Kon_ZielTyp = "S"
            Kon_Typ = "X"
            Kon_ZielNr = SteuKontakt_Zaehler
            Kon_ZielAdresse = SteuStr_StrNr_SKS(Log_SKS_SigSteu1_X, Log_SKS_SigSteu1_Y)
            Kon_KontaktAdresseTyp = "S"
            Kon_KontaktAdresse = SteuStr_StrNr_SKS(Log_SKS_SigSteu1_X - 4, Log_SKS_SigSteu1_Y)
            Kon_AdrInGleis = 1
            Kon_Richtung = 0
            Kon_Funktion = "H"
            Kon_Umkehr = False
            Kon_Verzoegerung = 0
            Kon_AnfangOderEnde = "E"
            Kon_Filter = ""
            Kon_Route = ""
            P71_KontaktEinfuegen()

            Kon_ZielTyp = "S"
            Kon_Typ = "X"
            Kon_ZielNr = SteuKontakt_Zaehler
            Kon_ZielAdresse = SteuStr_StrNr_SKS(Log_SKS_SigSteu1_X, Log_SKS_SigSteu1_Y)
            Kon_KontaktAdresseTyp = "S"
            Kon_KontaktAdresse = SteuStr_StrNr_SKS(Log_SKS_SigSteu3_X - 4, Log_SKS_SigSteu3_Y)
            Kon_AdrInGleis = 1
            Kon_Richtung = 0
            Kon_Funktion = "F"
            Kon_Umkehr = False
            Kon_Verzoegerung = 0
            Kon_AnfangOderEnde = "E"
            Kon_Filter = ""
            Kon_Route = ""
            P71_KontaktEinfuegen()

            'zweiter Strang
            SteuKontakt_Zaehler = SteuKontakt_Zaehler + 1
            ' The number is raised only between groups. With every auto-release option on, the S
            ' groups get 9104, 9105 and 9106, the R groups 9107 to 9109, and the M groups 9110 to
            ' 9112.
            Kon_ZielTyp = "S"
            Kon_Typ = "X"
            Kon_ZielNr = SteuKontakt_Zaehler
            Kon_ZielAdresse = SteuStr_StrNr_SKS(Log_SKS_SigSteu2_X, Log_SKS_SigSteu2_Y)
            Kon_KontaktAdresseTyp = "S"
            Kon_KontaktAdresse = Kon_ZielAdresse
            Kon_AdrInGleis = 1
            Kon_Richtung = 0
            Kon_Funktion = "X"
            Kon_Umkehr = False
            Kon_Verzoegerung = 0
            Kon_AnfangOderEnde = "E"
            Kon_Filter = ""
            Kon_Route = ""
            P71_KontaktEinfuegen()

            Kon_ZielTyp = "S"
            Kon_Typ = "X"
            Kon_ZielNr = SteuKontakt_Zaehler
            Kon_ZielAdresse = SteuStr_StrNr_SKS(Log_SKS_SigSteu2_X, Log_SKS_SigSteu2_Y)
            Kon_KontaktAdresseTyp = "S"
            Kon_KontaktAdresse = SteuStr_StrNr_SKS(Log_SKS_SigSteu2_X - 4, Log_SKS_SigSteu2_Y)
            Kon_AdrInGleis = 1
            Kon_Richtung = 0
            Kon_Funktion = "H"
            Kon_Umkehr = False
            Kon_Verzoegerung = 0
            Kon_AnfangOderEnde = "E"
            Kon_Filter = ""
            Kon_Route = ""
            P71_KontaktEinfuegen()

            Kon_ZielTyp = "S"
            Kon_Typ = "X"
            Kon_ZielNr = SteuKontakt_Zaehler
            Kon_ZielAdresse = SteuStr_StrNr_SKS(Log_SKS_SigSteu2_X, Log_SKS_SigSteu2_Y)
            Kon_KontaktAdresseTyp = "S"
            Kon_KontaktAdresse = SteuStr_StrNr_SKS(Log_SKS_SigSteu1_X - 4, Log_SKS_SigSteu1_Y)
            Kon_AdrInGleis = 1
            Kon_Richtung = 0
            Kon_Funktion = "F"
            Kon_Umkehr = False
            Kon_Verzoegerung = 0
            Kon_AnfangOderEnde = "E"
            Kon_Filter = ""
            Kon_Route = ""
            P71_KontaktEinfuegen()

            SteuKontakt_Zaehler = SteuKontakt_Zaehler + 1
            Kon_ZielTyp = "S"
            Kon_Typ = "X"
            Kon_ZielNr = SteuKontakt_Zaehler
            Kon_ZielAdresse = SteuStr_StrNr_SKS(Log_SKS_SigSteu3_X, Log_SKS_SigSteu3_Y)
            Kon_KontaktAdresseTyp = "S"
            Kon_KontaktAdresse = Kon_ZielAdresse
            Kon_AdrInGleis = 1
            Kon_Richtung = 0
            Kon_Funktion = "X"
            ' The third group's X contact is the only X contact among the S groups with reversal
            ' set.
            Kon_Umkehr = True
            Kon_Verzoegerung = 0
            Kon_AnfangOderEnde = "E"
            Kon_Filter = ""
            Kon_Route = ""
            P71_KontaktEinfuegen()

            Kon_ZielTyp = "S"
            Kon_Typ = "X"
            Kon_ZielNr = SteuKontakt_Zaehler
            Kon_ZielAdresse = SteuStr_StrNr_SKS(Log_SKS_SigSteu3_X, Log_SKS_SigSteu3_Y)
            Kon_KontaktAdresseTyp = "S"
            Kon_KontaktAdresse = SteuStr_StrNr_SKS(Log_SKS_SigSteu3_X - 4, Log_SKS_SigSteu3_Y)
            Kon_AdrInGleis = 1
            Kon_Richtung = 0
            Kon_Funktion = "H"
            Kon_Umkehr = False
            Kon_Verzoegerung = 0
            Kon_AnfangOderEnde = "E"
            Kon_Filter = ""
            Kon_Route = ""
            P71_KontaktEinfuegen()

            Kon_ZielTyp = "S"
            Kon_Typ = "X"
            Kon_ZielNr = SteuKontakt_Zaehler
            Kon_ZielAdresse = SteuStr_StrNr_SKS(Log_SKS_SigSteu3_X, Log_SKS_SigSteu3_Y)
            Kon_KontaktAdresseTyp = "S"
            Kon_KontaktAdresse = SteuStr_StrNr_SKS(Log_SKS_SigSteu2_X - 4, Log_SKS_SigSteu2_Y)
            Kon_AdrInGleis = 1
            Kon_Richtung = 0
            Kon_Funktion = "F"
            Kon_Umkehr = False
            Kon_Verzoegerung = 0
            Kon_AnfangOderEnde = "E"
            Kon_Filter = ""
            Kon_Route = ""
            P71_KontaktEinfuegen()

            SteuKontakt_Zaehler = SteuKontakt_Zaehler + 1
        End If

        ' Same three-group layout for the R circle, read from the SKR grids; with S auto-release
        ' off, the numbering here starts at 9104.
        If SAutoAbloes_SKR Then
            Kon_ZielTyp = "R"
            Kon_Typ = "X"
            Kon_ZielNr = SteuKontakt_Zaehler
            Kon_ZielAdresse = SteuStr_StrNr_SKR(Log_SKR_SigSteu1_X, Log_SKR_SigSteu1_Y)
            Kon_KontaktAdresseTyp = "R"
            Kon_KontaktAdresse = Kon_ZielAdresse
            Kon_AdrInGleis = 1
            Kon_Richtung = 0
            Kon_Funktion = "X"
            Kon_Umkehr = False
            Kon_Verzoegerung = 0
            Kon_AnfangOderEnde = "E"
            Kon_Filter = ""
            Kon_Route = ""
            P71_KontaktEinfuegen()

            Kon_ZielTyp = "R"
            Kon_Typ = "X"
            Kon_ZielNr = SteuKontakt_Zaehler
            Kon_ZielAdresse = SteuStr_StrNr_SKR(Log_SKR_SigSteu1_X, Log_SKR_SigSteu1_Y)
            Kon_KontaktAdresseTyp = "R"
            Kon_KontaktAdresse = SteuStr_StrNr_SKR(Log_SKR_SigSteu1_X - 4, Log_SKR_SigSteu1_Y)
            Kon_AdrInGleis = 1
            Kon_Richtung = 0
            Kon_Funktion = "H"
            Kon_Umkehr = False
            Kon_Verzoegerung = 0
            Kon_AnfangOderEnde = "E"
            Kon_Filter = ""
            Kon_Route = ""
            P71_KontaktEinfuegen()

            Kon_ZielTyp = "R"
            Kon_Typ = "X"
            Kon_ZielNr = SteuKontakt_Zaehler
            Kon_ZielAdresse = SteuStr_StrNr_SKR(Log_SKR_SigSteu1_X, Log_SKR_SigSteu1_Y)
            Kon_KontaktAdresseTyp = "R"
            Kon_KontaktAdresse = SteuStr_StrNr_SKR(Log_SKR_SigSteu3_X - 4, Log_SKR_SigSteu3_Y)
            Kon_AdrInGleis = 1
            Kon_Richtung = 0
            Kon_Funktion = "F"
            Kon_Umkehr = False
            Kon_Verzoegerung = 0
            Kon_AnfangOderEnde = "E"
            Kon_Filter = ""
            Kon_Route = ""
            P71_KontaktEinfuegen()
            SteuKontakt_Zaehler = SteuKontakt_Zaehler + 1

            Kon_ZielTyp = "R"
            Kon_Typ = "X"
            Kon_ZielNr = SteuKontakt_Zaehler
            Kon_ZielAdresse = SteuStr_StrNr_SKR(Log_SKR_SigSteu2_X, Log_SKR_SigSteu2_Y)
            Kon_KontaktAdresseTyp = "R"
            Kon_KontaktAdresse = Kon_ZielAdresse
            Kon_AdrInGleis = 1
            Kon_Richtung = 0
            Kon_Funktion = "X"
            Kon_Umkehr = False
            Kon_Verzoegerung = 0
            Kon_AnfangOderEnde = "E"
            Kon_Filter = ""
            Kon_Route = ""
            P71_KontaktEinfuegen()

            Kon_ZielTyp = "R"
            Kon_Typ = "X"
            Kon_ZielNr = SteuKontakt_Zaehler
            Kon_ZielAdresse = SteuStr_StrNr_SKR(Log_SKR_SigSteu2_X, Log_SKR_SigSteu2_Y)
            Kon_KontaktAdresseTyp = "R"
            Kon_KontaktAdresse = SteuStr_StrNr_SKR(Log_SKR_SigSteu2_X - 4, Log_SKR_SigSteu2_Y)
            Kon_AdrInGleis = 1
            Kon_Richtung = 0
            Kon_Funktion = "H"
            Kon_Umkehr = False
            Kon_Verzoegerung = 0
            Kon_AnfangOderEnde = "E"
            Kon_Filter = ""
            Kon_Route = ""
            P71_KontaktEinfuegen()

            Kon_ZielTyp = "R"
            Kon_Typ = "X"
            Kon_ZielNr = SteuKontakt_Zaehler
            Kon_ZielAdresse = SteuStr_StrNr_SKR(Log_SKR_SigSteu2_X, Log_SKR_SigSteu2_Y)
            Kon_KontaktAdresseTyp = "R"
            Kon_KontaktAdresse = SteuStr_StrNr_SKR(Log_SKR_SigSteu1_X - 4, Log_SKR_SigSteu1_Y)
            Kon_AdrInGleis = 1
            Kon_Richtung = 0
            Kon_Funktion = "F"
            Kon_Umkehr = False
            Kon_Verzoegerung = 0
            Kon_AnfangOderEnde = "E"
            Kon_Filter = ""
            Kon_Route = ""
            P71_KontaktEinfuegen()
            SteuKontakt_Zaehler = SteuKontakt_Zaehler + 1

            Kon_ZielTyp = "R"
            Kon_Typ = "X"
            Kon_ZielNr = SteuKontakt_Zaehler
            Kon_ZielAdresse = SteuStr_StrNr_SKR(Log_SKR_SigSteu3_X, Log_SKR_SigSteu3_Y)
            Kon_KontaktAdresseTyp = "R"
            Kon_KontaktAdresse = Kon_ZielAdresse
            Kon_AdrInGleis = 1
            Kon_Richtung = 0
            Kon_Funktion = "X"
            Kon_Umkehr = True
            Kon_Verzoegerung = 0
            Kon_AnfangOderEnde = "E"
            Kon_Filter = ""
            Kon_Route = ""
            P71_KontaktEinfuegen()

            Kon_ZielTyp = "R"
            Kon_Typ = "X"
            Kon_ZielNr = SteuKontakt_Zaehler
            Kon_ZielAdresse = SteuStr_StrNr_SKR(Log_SKR_SigSteu3_X, Log_SKR_SigSteu3_Y)
            Kon_KontaktAdresseTyp = "R"
            Kon_KontaktAdresse = SteuStr_StrNr_SKR(Log_SKR_SigSteu3_X - 4, Log_SKR_SigSteu3_Y)
            Kon_AdrInGleis = 1
            Kon_Richtung = 0
            Kon_Funktion = "H"
            Kon_Umkehr = False
            Kon_Verzoegerung = 0
            Kon_AnfangOderEnde = "E"
            Kon_Filter = ""
            Kon_Route = ""
            P71_KontaktEinfuegen()

            Kon_ZielTyp = "R"
            Kon_Typ = "X"
            Kon_ZielNr = SteuKontakt_Zaehler
            Kon_ZielAdresse = SteuStr_StrNr_SKR(Log_SKR_SigSteu3_X, Log_SKR_SigSteu3_Y)
            Kon_KontaktAdresseTyp = "R"
            Kon_KontaktAdresse = SteuStr_StrNr_SKR(Log_SKR_SigSteu2_X - 4, Log_SKR_SigSteu2_Y)
            Kon_AdrInGleis = 1
            Kon_Richtung = 0
            Kon_Funktion = "F"
            Kon_Umkehr = False
            Kon_Verzoegerung = 0
            Kon_AnfangOderEnde = "E"
            Kon_Filter = ""
            Kon_Route = ""
            P71_KontaktEinfuegen()

            SteuKontakt_Zaehler = SteuKontakt_Zaehler + 1
        End If

        ' Without auto-release in M the method ends here; otherwise the three M groups follow.
        If Not SAutoAbloes_SKM Then Exit Sub
        Kon_ZielTyp = "M"
        Kon_Typ = "X"
        Kon_ZielNr = SteuKontakt_Zaehler
        Kon_ZielAdresse = SteuStr_StrNr_SKM(Log_SKM_SigSteu1_X, Log_SKM_SigSteu1_Y)
        Kon_KontaktAdresseTyp = "M"
        Kon_KontaktAdresse = Kon_ZielAdresse
        Kon_AdrInGleis = 1
        Kon_Richtung = 0
        Kon_Funktion = "X"
        Kon_Umkehr = False
        Kon_Verzoegerung = 0
        Kon_AnfangOderEnde = "E"
        Kon_Filter = ""
        Kon_Route = ""
        P71_KontaktEinfuegen()

        Kon_ZielTyp = "M"
        Kon_Typ = "X"
        Kon_ZielNr = SteuKontakt_Zaehler
        Kon_ZielAdresse = SteuStr_StrNr_SKM(Log_SKM_SigSteu1_X, Log_SKM_SigSteu1_Y)
        Kon_KontaktAdresseTyp = "M"
        ' For M, the H contact of SigSteu1 uses X - 4 when the main grid spans fewer than 15 rows,
        ' and Y - 4 otherwise. For example, Y from 0 to 12 is 13 rows, so X - 4 is used.
        If SteuStr_MainY_High - SteuStr_MainY_Low + 1 < 15 Then
            Kon_KontaktAdresse = SteuStr_StrNr_SKM(Log_SKM_SigSteu1_X - 4, Log_SKM_SigSteu1_Y)
        Else : Kon_KontaktAdresse = SteuStr_StrNr_SKM(Log_SKM_SigSteu1_X, Log_SKM_SigSteu1_Y - 4)
        End If
        Kon_AdrInGleis = 1
        Kon_Richtung = 0
        Kon_Funktion = "H"
        Kon_Umkehr = False
        Kon_Verzoegerung = 0
        Kon_AnfangOderEnde = "E"
        Kon_Filter = ""
        Kon_Route = ""
        P71_KontaktEinfuegen()

        Kon_ZielTyp = "M"
        Kon_Typ = "X"
        Kon_ZielNr = SteuKontakt_Zaehler
        Kon_ZielAdresse = SteuStr_StrNr_SKM(Log_SKM_SigSteu1_X, Log_SKM_SigSteu1_Y)
        Kon_KontaktAdresseTyp = "M"
        Kon_KontaktAdresse = SteuStr_StrNr_SKM(Log_SKM_SigSteu3_X - 4, Log_SKM_SigSteu3_Y)
        Kon_AdrInGleis = 1
        Kon_Richtung = 0
        Kon_Funktion = "F"
        Kon_Umkehr = False
        Kon_Verzoegerung = 0
        Kon_AnfangOderEnde = "E"
        Kon_Filter = ""
        Kon_Route = ""
        P71_KontaktEinfuegen()
        SteuKontakt_Zaehler = SteuKontakt_Zaehler + 1

        Kon_ZielTyp = "M"
        Kon_Typ = "X"
        Kon_ZielNr = SteuKontakt_Zaehler
        Kon_ZielAdresse = SteuStr_StrNr_SKM(Log_SKM_SigSteu2_X, Log_SKM_SigSteu2_Y)
        Kon_KontaktAdresseTyp = "M"
        Kon_KontaktAdresse = Kon_ZielAdresse
        Kon_AdrInGleis = 1
        Kon_Richtung = 0
        Kon_Funktion = "X"
        Kon_Umkehr = False
        Kon_Verzoegerung = 0
        Kon_AnfangOderEnde = "E"
        Kon_Filter = ""
        Kon_Route = ""
        P71_KontaktEinfuegen()

        Kon_ZielTyp = "M"
        Kon_Typ = "X"
        Kon_ZielNr = SteuKontakt_Zaehler
        Kon_ZielAdresse = SteuStr_StrNr_SKM(Log_SKM_SigSteu2_X, Log_SKM_SigSteu2_Y)
        Kon_KontaktAdresseTyp = "M"
        Kon_KontaktAdresse = SteuStr_StrNr_SKM(Log_SKM_SigSteu2_X - 4, Log_SKM_SigSteu2_Y)
        Kon_AdrInGleis = 1
        Kon_Richtung = 0
        Kon_Funktion = "H"
        Kon_Umkehr = False
        Kon_Verzoegerung = 0
        Kon_AnfangOderEnde = "E"
        Kon_Filter = ""
        Kon_Route = ""
        P71_KontaktEinfuegen()

        Kon_ZielTyp = "M"
        Kon_Typ = "X"
        Kon_ZielNr = SteuKontakt_Zaehler
        Kon_ZielAdresse = SteuStr_StrNr_SKM(Log_SKM_SigSteu2_X, Log_SKM_SigSteu2_Y)
        Kon_KontaktAdresseTyp = "M"
        ' The second group's F contact refers to SigSteu1, with the same row-count choice as that
        ' street's H contact.
        If SteuStr_MainY_High - SteuStr_MainY_Low + 1 < 15 Then
            Kon_KontaktAdresse = SteuStr_StrNr_SKM(Log_SKM_SigSteu1_X - 4, Log_SKM_SigSteu1_Y)
        Else : Kon_KontaktAdresse = SteuStr_StrNr_SKM(Log_SKM_SigSteu1_X, Log_SKM_SigSteu1_Y - 4)
        End If
        Kon_AdrInGleis = 1
        Kon_Richtung = 0
        Kon_Funktion = "F"
        Kon_Umkehr = False
        Kon_Verzoegerung = 0
        Kon_AnfangOderEnde = "E"
        Kon_Filter = ""
        Kon_Route = ""
        P71_KontaktEinfuegen()
        SteuKontakt_Zaehler = SteuKontakt_Zaehler + 1

        Kon_ZielTyp = "M"
        Kon_Typ = "X"
        Kon_ZielNr = SteuKontakt_Zaehler
        Kon_ZielAdresse = SteuStr_StrNr_SKM(Log_SKM_SigSteu3_X, Log_SKM_SigSteu3_Y)
        Kon_KontaktAdresseTyp = "M"
        Kon_KontaktAdresse = Kon_ZielAdresse
        Kon_AdrInGleis = 1
        Kon_Richtung = 0
        Kon_Funktion = "X"
        Kon_Umkehr = True
        Kon_Verzoegerung = 0
        Kon_AnfangOderEnde = "E"
        Kon_Filter = ""
        Kon_Route = ""
        P71_KontaktEinfuegen()

        Kon_ZielTyp = "M"
        Kon_Typ = "X"
        Kon_ZielNr = SteuKontakt_Zaehler
        Kon_ZielAdresse = SteuStr_StrNr_SKM(Log_SKM_SigSteu3_X, Log_SKM_SigSteu3_Y)
        Kon_KontaktAdresseTyp = "M"
        Kon_KontaktAdresse = SteuStr_StrNr_SKM(Log_SKM_SigSteu3_X - 4, Log_SKM_SigSteu3_Y)
        Kon_AdrInGleis = 1
        Kon_Richtung = 0
        Kon_Funktion = "H"
        Kon_Umkehr = False
        Kon_Verzoegerung = 0
        Kon_AnfangOderEnde = "E"
        Kon_Filter = ""
        Kon_Route = ""
        P71_KontaktEinfuegen()

        Kon_ZielTyp = "M"
        Kon_Typ = "X"
        Kon_ZielNr = SteuKontakt_Zaehler
        Kon_ZielAdresse = SteuStr_StrNr_SKM(Log_SKM_SigSteu3_X, Log_SKM_SigSteu3_Y)
        ' The third group's F contact is placed at SigSteu2_X - 4, with no row-count choice.
        Kon_KontaktAdresseTyp = "M"
        Kon_KontaktAdresse = SteuStr_StrNr_SKM(Log_SKM_SigSteu2_X - 4, Log_SKM_SigSteu2_Y)
        Kon_AdrInGleis = 1
        Kon_Richtung = 0
        Kon_Funktion = "F"
        Kon_Umkehr = False
        Kon_Verzoegerung = 0
        Kon_AnfangOderEnde = "E"
        Kon_Filter = ""
        Kon_Route = ""
        P71_KontaktEinfuegen()
        SteuKontakt_Zaehler = SteuKontakt_Zaehler + 1

    End Sub

End Class
