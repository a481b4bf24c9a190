' Lays out one block on the SteuStr grid, framed by a head row, a right edge, a bottom row and a
' left edge, with one or more columns per DiPla entry between them, and records the X/Y cell of
' each placed element in the PlanEx_Main.Log_SKM_* arrays. A Byte cursor (SpeicherKopfX,
' SpeicherKopfY) moves right column by column; every column restarts at SteuStr_MainY_Low and
' grows downward, while AdrHoechsteY_InSKM keeps the lowest row any column reached so the right
' edge can be drawn past it. The P30xx to P34xx helpers are called with the current cursor cell
' and the cursor is advanced here after each call, so the order of calls and increments fixes the
' layout. Each entry becomes alternative-target columns, a first-way/second-way pair, or one
' standard column. Passing column 253 ends the run with a capacity message and KzFehler set.
Option Strict Off
Option Explicit On
Partial Public Class Form10_Export
	Inherits System.Windows.Forms.Form

    Private Sub P25_SteuerStreckeDefinieren()

        Dim Zl As Short, Sp As Short
        ' X is a Byte, and every rightward step is paired with a test against 253 that jumps to
        ' label 888.
        Dim SpeicherKopfX As Byte
        Dim SpeicherKopfY As Byte
        Dim Index_1 As Byte
        Dim KzGemZielKonflikt As Boolean
        Dim Weich As Short, WeiStra As Short, KopfY As Byte
        Dim IndizeAnr As Byte
        Dim SteuStrBeg As Byte
        Dim KopfRechtsUnten As Byte


        ' ReDim without Preserve discards earlier contents, so every Log_SKM slot starts at zero
        ' for this run; these arrays run from 0 to DiPla_Index, one slot more than the entries the
        ' loop visits.
        ReDim PlanEx_Main.Log_SKM_WchNrAnmeld_X(PlanEx_Main.DiPla_Index)
        ReDim PlanEx_Main.Log_SKM_WchNrAnmeld_Y(PlanEx_Main.DiPla_Index) '23.08.02
        ReDim PlanEx_Main.Log_SKM_WchNrPrioUmg_X(PlanEx_Main.DiPla_Index)
        ReDim PlanEx_Main.Log_SKM_WchNrPrioUmg_Y(PlanEx_Main.DiPla_Index)
        ' The second dimension (0 to 7) is the target index IndizeAnr, so at most eight targets
        ' per entry can be recorded; the third (0 to 25) matches the 26-slot conflict lists
        ' scanned below.
        ReDim PlanEx_Main.Log_SKM_WchNrZiel_X(PlanEx_Main.DiPla_Index, 7)
        ReDim PlanEx_Main.Log_SKM_WchNrZiel_Y(PlanEx_Main.DiPla_Index, 7)
        ReDim PlanEx_Main.Log_SKM_WchNrFolgeZiel_X(PlanEx_Main.DiPla_Index)
        ReDim PlanEx_Main.Log_SKM_WchNrFolgeZiel_Y(PlanEx_Main.DiPla_Index)
        ReDim PlanEx_Main.Log_SKM_WchNrWeiStra_X(PlanEx_Main.DiPla_Index, 7, 25)
        ReDim PlanEx_Main.Log_SKM_WchNrWeiStra_Y(PlanEx_Main.DiPla_Index, 7, 25)
        ReDim PlanEx_Main.Log_SKM_WchNrWeiStraWeg2_X(PlanEx_Main.DiPla_Index, 25)
        ReDim PlanEx_Main.Log_SKM_WchNrWeiStraWeg2_Y(PlanEx_Main.DiPla_Index, 25)
        ReDim PlanEx_Main.Log_SKM_WchNrGemWeiStraKonflikte_X(PlanEx_Main.DiPla_Index, 25)
        ReDim PlanEx_Main.Log_SKM_WchNrGemWeiStraKonflikte_Y(PlanEx_Main.DiPla_Index, 25)
        ReDim PlanEx_Main.Log_SKM_WchNrWait_X(PlanEx_Main.DiPla_Index, 7)
        ReDim PlanEx_Main.Log_SKM_WchNrWait_Y(PlanEx_Main.DiPla_Index, 7)
        ReDim PlanEx_Main.Log_SKM_WchNrWaitWeg2_X(PlanEx_Main.DiPla_Index, 7)
        ReDim PlanEx_Main.Log_SKM_WchNrWaitWeg2_Y(PlanEx_Main.DiPla_Index, 7)
        ReDim PlanEx_Main.Log_SKM_WchNrPrioErfuellt_X(PlanEx_Main.DiPla_Index)
        ReDim PlanEx_Main.Log_SKM_WchNrPrioErfuellt_Y(PlanEx_Main.DiPla_Index)

        ' These StrNr arrays run from 0 to DiPla_Index - 1, exactly the entries visited; they are
        ' only cleared here and not filled in this method.
        ReDim PlanEx_Main.Log_SKM_StrNrKontakt_X(0 To PlanEx_Main.DiPla_Index - 1, 7)
        ReDim PlanEx_Main.Log_SKM_StrNrKontakt_Y(0 To PlanEx_Main.DiPla_Index - 1, 7)
        ReDim PlanEx_Main.Log_SKM_StrNrSignal_X(0 To PlanEx_Main.DiPla_Index - 1, 7)
        ReDim PlanEx_Main.Log_SKM_StrNrSignal_Y(0 To PlanEx_Main.DiPla_Index - 1, 7)
        ReDim PlanEx_Main.Log_SKM_StrNrSignalWeg2_X(0 To PlanEx_Main.DiPla_Index - 1)
        ReDim PlanEx_Main.Log_SKM_StrNrSignalWeg2_Y(0 To PlanEx_Main.DiPla_Index - 1)
        ReDim PlanEx_Main.Log_SKM_StrNrKontaktWeg2_X(0 To PlanEx_Main.DiPla_Index - 1)
        ReDim PlanEx_Main.Log_SKM_StrNrKontaktWeg2_Y(0 To PlanEx_Main.DiPla_Index - 1)

        ' Presets every conflict-slot X to 255; the loops below overwrite only slots before a
        ' list's 999 terminator, so an unused slot keeps 255 while its Y stays 0.
        For Weich = 0 To PlanEx_Main.DiPla_Index - 1
            For WeiStra = 0 To 7
                For Sp = 0 To 25
                    PlanEx_Main.Log_SKM_WchNrWeiStra_X(Weich, WeiStra, Sp) = 255
                Next Sp
            Next WeiStra
        Next Weich

        ' Runs after the arrays are reset and before any cell is laid out.
        P29_PrioKonfliktFeststellen()

        ' The block starts in column 1, two rows below SteuStr_LoeseY_High; every column restarts
        ' at this MainY_Low row.
        PlanEx_Main.SteuStr_MainX_Low = 1
        PlanEx_Main.SteuStr_MainY_Low = PlanEx_Main.SteuStr_LoeseY_High + 2

        '        Kopf Links oben

        SpeicherKopfX = PlanEx_Main.SteuStr_MainX_Low
        SpeicherKopfY = PlanEx_Main.SteuStr_MainY_Low
        P3001_Kopf_LinksOben(SpeicherKopfX, SpeicherKopfY)

        ' The head occupies column 1, so entry columns begin at X = 2.
        SpeicherKopfX = SpeicherKopfX + 1
        If SpeicherKopfX > 253 Then GoTo 888

        Index_1 = 0

        ' One pass per DiPla entry; the test sits at the end, so the body runs once even when
        ' DiPla_Index is 0. Each shape leaves X at the next free column and Y back at MainY_Low.
        Do

            ' Reset so that the count left by P26 belongs to this entry; it is stored at the end
            ' of the shared-conflict rows and reused by the follow and end columns.
            AnzGemZielKonflikt = 0
            P43_ErmittelnAnzahlZiele(Index_1)
            ' AnzZieleProDie, read after P43 for this entry, picks the shape: zero goes to the
            ' second-way or standard paths at 555, anything else builds alternative-target columns
            ' here.
            If AnzZieleProDie = 0 Then GoTo 555

            '        Kopf Alternativstart
            P3003_Kopf_AlternatStart(SpeicherKopfX, SpeicherKopfY)
            '        Wichtung Anmeldung
            PlanEx_Main.Log_SKM_WchNrAnmeld_X(Index_1) = SpeicherKopfX
            ' The registration weight is recorded one row below the head cell; the head takes two
            ' rows, hence Y + 2.
            PlanEx_Main.Log_SKM_WchNrAnmeld_Y(Index_1) = SpeicherKopfY + 1
            SpeicherKopfY = SpeicherKopfY + 2
            '        Prio umgehung
            If PlanEx_Main.KzPrio = True Then
                ' With priority mode on, only non-priority entries get a bypass row; the entry
                ' index is written to PrioTab at PrioInd before P48_PrioIndErhoehen is called, so
                ' PrioTab collects these entries in loop order.
                If PlanEx_Main.DiPla_Prioritaet(Index_1) = False Then
                    P3201_Bedingung_Standard(SpeicherKopfX, SpeicherKopfY)
                    PlanEx_Main.Log_SKM_WchNrPrioUmg_X(Index_1) = SpeicherKopfX
                    PlanEx_Main.Log_SKM_WchNrPrioUmg_Y(Index_1) = SpeicherKopfY
                    PrioTab(PrioInd) = Index_1
                    P48_PrioIndErhoehen()
                    SpeicherKopfY = SpeicherKopfY + 1
                End If
            End If

            P26_GemeinsameZielKonflikteFeststellen(Index_1, KzGemZielKonflikt)

            If KzGemZielKonflikt = False Then GoTo 777

            KopfY = SpeicherKopfY

            For Sp = 0 To 25

                ' A list ends at its first 999; a full list uses all 26 slots with no terminator.
                If PlanEx_Main.DiPla_GemWeiStraKonflikte(Index_1, Sp) = 999 Then Exit For

                P3201_Bedingung_Standard(SpeicherKopfX, SpeicherKopfY)
                PlanEx_Main.Log_SKM_WchNrGemWeiStraKonflikte_X(Index_1, Sp) = SpeicherKopfX
                PlanEx_Main.Log_SKM_WchNrGemWeiStraKonflikte_Y(Index_1, Sp) = SpeicherKopfY
                SpeicherKopfY = SpeicherKopfY + 1

            Next Sp

            ' Stored only when shared conflicts exist; the follow and end columns each add this
            ' many P3204 rows.
            PlanEx_Main.DiPla_AnzGemAltZielKonflikte(Index_1) = AnzGemZielKonflikt


            '        Anzahl Konflikte 1. Alternativ-Ziel ermitteln
777:

            ' KzWeiStraKonflikt, read right after P27 for target 0, chooses between a single
            ' target row and a target row followed by conflict rows.
            P27_ErmittelnWeichenstrassenKonflikte(Index_1, 0)

            If KzWeiStraKonflikt = False Then

                P3104_Einzige_AlternatStart(SpeicherKopfX, SpeicherKopfY)
                PlanEx_Main.Log_SKM_WchNrZiel_X(Index_1, 0) = SpeicherKopfX
                PlanEx_Main.Log_SKM_WchNrZiel_Y(Index_1, 0) = SpeicherKopfY
                SpeicherKopfY = SpeicherKopfY + 1

            Else
                '            Bedingungen 1. Alternativziel

                P3101_Erste_AlternatStart(SpeicherKopfX, SpeicherKopfY)
                PlanEx_Main.Log_SKM_WchNrZiel_X(Index_1, 0) = SpeicherKopfX
                PlanEx_Main.Log_SKM_WchNrZiel_Y(Index_1, 0) = SpeicherKopfY
                SpeicherKopfY = SpeicherKopfY + 1

                For Sp = 0 To 25

                    If (PlanEx_Main.DiPla_WeiStraKonflikte(Index_1, 0, Sp) = 999) Then Exit For

                    ' The last conflict row uses P3203 and earlier ones P3202; testing Sp = 25
                    ' first with OrElse keeps slot 26, which does not exist, from being read.
                    ' Example: slots 0 and 1 filled and slot 2 = 999 give P3202 at slot 0 and
                    ' P3203 at slot 1.
                    If (Sp = 25) OrElse (PlanEx_Main.DiPla_WeiStraKonflikte(Index_1, 0, Sp + 1) = 999) Then
                        P3203_LetzteBedingung_BeiAlternatZiel(SpeicherKopfX, SpeicherKopfY)
                    Else
                        P3202_Bedingung_BeiAlternatZiel(SpeicherKopfX, SpeicherKopfY)
                    End If

                    PlanEx_Main.Log_SKM_WchNrWeiStra_X(Index_1, 0, Sp) = SpeicherKopfX
                    PlanEx_Main.Log_SKM_WchNrWeiStra_Y(Index_1, 0, Sp) = SpeicherKopfY
                    SpeicherKopfY = SpeicherKopfY + 1

                Next Sp

            End If

            '        Freischaltungen
            P3301_FreiSchalten(SpeicherKopfX, SpeicherKopfY, Index_1, 0, ChrW(0))

            ' The wait cell is recorded one column right and one row below the cursor left after
            ' P3301; two more rows close the column and the lowest-row mark is updated.
            PlanEx_Main.Log_SKM_WchNrWait_X(Index_1, 0) = SpeicherKopfX + 1
            PlanEx_Main.Log_SKM_WchNrWait_Y(Index_1, 0) = SpeicherKopfY + 1
            SpeicherKopfY = SpeicherKopfY + 2
            If SpeicherKopfY > AdrHoechsteY_InSKM Then AdrHoechsteY_InSKM = SpeicherKopfY
            '        Fortsetzungen Alternativziele im Kopf rechts ausführen
            '        Im Falle von Alternativ-Zielen
            SpeicherKopfY = PlanEx_Main.SteuStr_MainY_Low
            ' The start column is three columns wide; the test comes before the addition.
            If SpeicherKopfX + 3 > 253 Then GoTo 888
            SpeicherKopfX = SpeicherKopfX + 3
            '        Kopf, allgemeine wenn mehrere Ziele
            If AnzZieleProDie < 2 Then
                IndizeAnr = 1
            Else

                IndizeAnr = 1
Loop_AnzZi:

                ' Each follow column begins with its own two-row head.
                P3004_Kopf_AlternatFolge(SpeicherKopfX, SpeicherKopfY)
                SpeicherKopfY = SpeicherKopfY + 2
                '        Prio umgehung
                If PlanEx_Main.KzPrio = True Then
                    ' A P3204 row stands in for the start column's bypass row, under the same
                    ' KzPrio and DiPla_Prioritaet test.
                    If PlanEx_Main.DiPla_Prioritaet(Index_1) = False Then
                        P3204_Zwischenschritt_BeiAlternat(SpeicherKopfX, SpeicherKopfY)
                        SpeicherKopfY = SpeicherKopfY + 1
                    End If
                End If

                ' One P3204 row per AnzGemZielKonflikt, standing in for the start column's
                ' shared-conflict rows.
                If AnzGemZielKonflikt <> 0 Then
                    For Sp = 1 To AnzGemZielKonflikt
                        P3204_Zwischenschritt_BeiAlternat(SpeicherKopfX, SpeicherKopfY)
                        SpeicherKopfY = SpeicherKopfY + 1
                    Next
                End If
                '        Anzahl Konflikte Alternativ-Ziel ermitteln
                P27_ErmittelnWeichenstrassenKonflikte(Index_1, IndizeAnr)

                If KzWeiStraKonflikt = False Then
                    '            Keine Konflikte

                    P3105_Einzige_AlternatFolge(SpeicherKopfX, SpeicherKopfY)
                    PlanEx_Main.Log_SKM_WchNrZiel_X(Index_1, IndizeAnr) = SpeicherKopfX
                    PlanEx_Main.Log_SKM_WchNrZiel_Y(Index_1, IndizeAnr) = SpeicherKopfY
                    SpeicherKopfY = SpeicherKopfY + 1

                Else

                    P3102_Erste_AlternatFolge(SpeicherKopfX, SpeicherKopfY)
                    PlanEx_Main.Log_SKM_WchNrZiel_X(Index_1, IndizeAnr) = SpeicherKopfX
                    PlanEx_Main.Log_SKM_WchNrZiel_Y(Index_1, IndizeAnr) = SpeicherKopfY
                    SpeicherKopfY = SpeicherKopfY + 1

                    For Sp = 0 To 25

                        If PlanEx_Main.DiPla_WeiStraKonflikte(Index_1, IndizeAnr, Sp) = 999 Then Exit For

                        ' Same last-row rule as the start column: P3203 for the final conflict,
                        ' P3202 before it.
                        If (Sp = 25) OrElse (PlanEx_Main.DiPla_WeiStraKonflikte(Index_1, IndizeAnr, Sp + 1) = 999) Then
                            P3203_LetzteBedingung_BeiAlternatZiel(SpeicherKopfX, SpeicherKopfY)
                        Else
                            P3202_Bedingung_BeiAlternatZiel(SpeicherKopfX, SpeicherKopfY)
                        End If

                        PlanEx_Main.Log_SKM_WchNrWeiStra_X(Index_1, IndizeAnr, Sp) = SpeicherKopfX
                        PlanEx_Main.Log_SKM_WchNrWeiStra_Y(Index_1, IndizeAnr, Sp) = SpeicherKopfY
                        SpeicherKopfY = SpeicherKopfY + 1

                    Next Sp

                End If


                P3301_FreiSchalten(SpeicherKopfX, SpeicherKopfY, Index_1, IndizeAnr, ChrW(0))

                PlanEx_Main.Log_SKM_WchNrWait_X(Index_1, IndizeAnr) = SpeicherKopfX + 1
                PlanEx_Main.Log_SKM_WchNrWait_Y(Index_1, IndizeAnr) = SpeicherKopfY + 1

                SpeicherKopfY = SpeicherKopfY + 2
                If SpeicherKopfY > AdrHoechsteY_InSKM Then AdrHoechsteY_InSKM = SpeicherKopfY

                SpeicherKopfY = PlanEx_Main.SteuStr_MainY_Low
                ' Each follow column is three columns wide; the label loop repeats while targets
                ' remain.
                SpeicherKopfX = SpeicherKopfX + 3
                If SpeicherKopfX > 253 Then GoTo 888

                IndizeAnr = IndizeAnr + 1
                If IndizeAnr < AnzZieleProDie Then GoTo Loop_AnzZi
            End If

            ' The end column handles target IndizeAnr with the same filler rows as the follow
            ' columns, but marks every conflict row with P3201, with no distinct last row.
            P3005_Kopf_AlternatEnde(SpeicherKopfX, SpeicherKopfY)
            SpeicherKopfY = SpeicherKopfY + 2
            '        Prio umgehung
            If PlanEx_Main.KzPrio = True Then
                If PlanEx_Main.DiPla_Prioritaet(Index_1) = False Then
                    P3204_Zwischenschritt_BeiAlternat(SpeicherKopfX, SpeicherKopfY)
                    SpeicherKopfY = SpeicherKopfY + 1
                End If
            End If

            If AnzGemZielKonflikt <> 0 Then
                For Sp = 1 To AnzGemZielKonflikt
                    P3204_Zwischenschritt_BeiAlternat(SpeicherKopfX, SpeicherKopfY)
                    SpeicherKopfY = SpeicherKopfY + 1
                Next
            End If
            '        Anzahl Konflikte letztes Alternativ-Ziel ermitteln
            P27_ErmittelnWeichenstrassenKonflikte(Index_1, IndizeAnr)

            If KzWeiStraKonflikt = False Then
                '            Keine Konflikte

                P3106_Einzige_AlternatEnde(SpeicherKopfX, SpeicherKopfY)
                PlanEx_Main.Log_SKM_WchNrZiel_X(Index_1, IndizeAnr) = SpeicherKopfX
                PlanEx_Main.Log_SKM_WchNrZiel_Y(Index_1, IndizeAnr) = SpeicherKopfY
                SpeicherKopfY = SpeicherKopfY + 1
            Else

                P3103_Erste_AlternatEnde(SpeicherKopfX, SpeicherKopfY)
                PlanEx_Main.Log_SKM_WchNrZiel_X(Index_1, IndizeAnr) = SpeicherKopfX
                PlanEx_Main.Log_SKM_WchNrZiel_Y(Index_1, IndizeAnr) = SpeicherKopfY
                SpeicherKopfY = SpeicherKopfY + 1

                For Sp = 0 To 25

                    If PlanEx_Main.DiPla_WeiStraKonflikte(Index_1, IndizeAnr, Sp) = 999 Then Exit For

                    P3201_Bedingung_Standard(SpeicherKopfX, SpeicherKopfY)
                    PlanEx_Main.Log_SKM_WchNrWeiStra_X(Index_1, IndizeAnr, Sp) = SpeicherKopfX
                    PlanEx_Main.Log_SKM_WchNrWeiStra_Y(Index_1, IndizeAnr, Sp) = SpeicherKopfY
                    SpeicherKopfY = SpeicherKopfY + 1

                Next Sp

            End If

            P3301_FreiSchalten(SpeicherKopfX, SpeicherKopfY, Index_1, IndizeAnr, ChrW(0))

            PlanEx_Main.Log_SKM_WchNrWait_X(Index_1, IndizeAnr) = SpeicherKopfX + 1
            PlanEx_Main.Log_SKM_WchNrWait_Y(Index_1, IndizeAnr) = SpeicherKopfY + 1
            SpeicherKopfY = SpeicherKopfY + 2
            If SpeicherKopfY > AdrHoechsteY_InSKM Then AdrHoechsteY_InSKM = SpeicherKopfY
            SpeicherKopfY = PlanEx_Main.SteuStr_MainY_Low

            ' The end column is two columns wide; GoTo 9999 skips the other two shapes.
            SpeicherKopfX = SpeicherKopfX + 2
            If SpeicherKopfX > 253 Then GoTo 888
            GoTo 9999

555:
            ' Entries without alternative targets: P27 for target 0 runs first, then a second way,
            ' if DiPla_ZweitWeg is set, is weighed by P28.
            P27_ErmittelnWeichenstrassenKonflikte(Index_1, 0)

            If PlanEx_Main.DiPla_ZweitWeg(Index_1) = False Then GoTo 666

            P28_ErmWeiStrKonfErstUndZweit(Index_1)
            ' A first-way/second-way pair is built only when the two ways' conflicts differ and
            ' the first way has conflicts; otherwise the entry falls back to one standard column.
            If ErstUndZweitKonfliktGleich = True Or KzWeiStraKonfliktErstweg = False Then GoTo 666

            '        Kopf Alternativstart
            P3003_Kopf_AlternatStart(SpeicherKopfX, SpeicherKopfY)
            '        Wichtung Anmeldung
            PlanEx_Main.Log_SKM_WchNrAnmeld_X(Index_1) = SpeicherKopfX
            PlanEx_Main.Log_SKM_WchNrAnmeld_Y(Index_1) = SpeicherKopfY + 1
            SpeicherKopfY = SpeicherKopfY + 2
            '        Prio umgehung
            If PlanEx_Main.KzPrio = True Then
                If PlanEx_Main.DiPla_Prioritaet(Index_1) = False Then
                    P3201_Bedingung_Standard(SpeicherKopfX, SpeicherKopfY)
                    PlanEx_Main.Log_SKM_WchNrPrioUmg_X(Index_1) = SpeicherKopfX
                    PlanEx_Main.Log_SKM_WchNrPrioUmg_Y(Index_1) = SpeicherKopfY
                    PrioTab(PrioInd) = Index_1
                    P48_PrioIndErhoehen()
                    SpeicherKopfY = SpeicherKopfY + 1
                End If
            End If

            ' Target row of the first way; its conflicts come from DiPla_WeiStraKonflikteWeg1,
            ' each placed with P3104 but recorded in the target-0 WchNrWeiStra slots.
            P3201_Bedingung_Standard(SpeicherKopfX, SpeicherKopfY)
            PlanEx_Main.Log_SKM_WchNrZiel_X(Index_1, 0) = SpeicherKopfX
            PlanEx_Main.Log_SKM_WchNrZiel_Y(Index_1, 0) = SpeicherKopfY
            SpeicherKopfY = SpeicherKopfY + 1

            For Sp = 0 To 25

                If PlanEx_Main.DiPla_WeiStraKonflikteWeg1(Index_1, Sp) = 999 Then Exit For

                P3104_Einzige_AlternatStart(SpeicherKopfX, SpeicherKopfY)
                PlanEx_Main.Log_SKM_WchNrWeiStra_X(Index_1, 0, Sp) = SpeicherKopfX
                PlanEx_Main.Log_SKM_WchNrWeiStra_Y(Index_1, 0, Sp) = SpeicherKopfY
                SpeicherKopfY = SpeicherKopfY + 1

            Next Sp

            P3301_FreiSchalten(SpeicherKopfX, SpeicherKopfY, Index_1, 0, ChrW(0))

            PlanEx_Main.Log_SKM_WchNrWait_X(Index_1, 0) = SpeicherKopfX + 1
            PlanEx_Main.Log_SKM_WchNrWait_Y(Index_1, 0) = SpeicherKopfY + 1
            SpeicherKopfY = SpeicherKopfY + 2
            If SpeicherKopfY > AdrHoechsteY_InSKM Then AdrHoechsteY_InSKM = SpeicherKopfY
            SpeicherKopfY = PlanEx_Main.SteuStr_MainY_Low
            ' The first-way column is three columns wide.
            SpeicherKopfX = SpeicherKopfX + 3
            If SpeicherKopfX > 253 Then GoTo 888

            P3005_Kopf_AlternatEnde(SpeicherKopfX, SpeicherKopfY)
            SpeicherKopfY = SpeicherKopfY + 2
            '        Prio umgehung
            If PlanEx_Main.KzPrio = True Then
                If PlanEx_Main.DiPla_Prioritaet(Index_1) = False Then
                    P3204_Zwischenschritt_BeiAlternat(SpeicherKopfX, SpeicherKopfY)
                    SpeicherKopfY = SpeicherKopfY + 1
                End If
            End If

            ' When slot 1 already holds 999, slot 0 is the only second-way conflict and gets
            ' P3106; otherwise slot 0 gets P3103 and slots 1 onward P3201 up to the 999. Without
            ' the second-way conflict flag, one P3107 row is placed and nothing is recorded.
            If KzWeiStraKonfliktZweitweg = True Then
                If PlanEx_Main.DiPla_WeiStraKonflikteWeg2(Index_1, 1) = 999 Then
                    P3106_Einzige_AlternatEnde(SpeicherKopfX, SpeicherKopfY)
                    PlanEx_Main.Log_SKM_WchNrWeiStraWeg2_X(Index_1, 0) = SpeicherKopfX
                    PlanEx_Main.Log_SKM_WchNrWeiStraWeg2_Y(Index_1, 0) = SpeicherKopfY
                    SpeicherKopfY = SpeicherKopfY + 1
                Else
                    P3103_Erste_AlternatEnde(SpeicherKopfX, SpeicherKopfY)
                    PlanEx_Main.Log_SKM_WchNrWeiStraWeg2_X(Index_1, 0) = SpeicherKopfX
                    PlanEx_Main.Log_SKM_WchNrWeiStraWeg2_Y(Index_1, 0) = SpeicherKopfY
                    SpeicherKopfY = SpeicherKopfY + 1

                    For Sp = 1 To 25

                        If PlanEx_Main.DiPla_WeiStraKonflikteWeg2(Index_1, Sp) = 999 Then Exit For

                        P3201_Bedingung_Standard(SpeicherKopfX, SpeicherKopfY)
                        PlanEx_Main.Log_SKM_WchNrWeiStraWeg2_X(Index_1, Sp) = SpeicherKopfX
                        PlanEx_Main.Log_SKM_WchNrWeiStraWeg2_Y(Index_1, Sp) = SpeicherKopfY
                        SpeicherKopfY = SpeicherKopfY + 1

                    Next Sp
                End If
            Else
                P3107_Keine_AlternatEnde(SpeicherKopfX, SpeicherKopfY)
                SpeicherKopfY = SpeicherKopfY + 1
            End If

            ' This release passes "Z" where the other P3301 calls pass character 0, and its wait
            ' cell goes into the WaitWeg2 arrays instead of Wait.
            P3301_FreiSchalten(SpeicherKopfX, SpeicherKopfY, Index_1, 0, "Z"c)

            PlanEx_Main.Log_SKM_WchNrWaitWeg2_X(Index_1, 0) = SpeicherKopfX + 1
            PlanEx_Main.Log_SKM_WchNrWaitWeg2_Y(Index_1, 0) = SpeicherKopfY + 1
            SpeicherKopfY = SpeicherKopfY + 2
            If SpeicherKopfY > AdrHoechsteY_InSKM Then AdrHoechsteY_InSKM = SpeicherKopfY
            SpeicherKopfY = PlanEx_Main.SteuStr_MainY_Low
            ' The second-way column is two columns wide.
            SpeicherKopfX = SpeicherKopfX + 2
            If SpeicherKopfX > 253 Then GoTo 888
            GoTo 9999

666:
            ' Standard column: two-row head, optional bypass row, target row for target 0 with its
            ' conflicts, then, when DiPla_ZielGleisPlus is set, a follow-target row with the
            ' conflicts of target 1.
            P3002_Kopf_Standard(SpeicherKopfX, SpeicherKopfY)
            PlanEx_Main.Log_SKM_WchNrAnmeld_X(Index_1) = SpeicherKopfX
            PlanEx_Main.Log_SKM_WchNrAnmeld_Y(Index_1) = SpeicherKopfY + 1
            SpeicherKopfY = SpeicherKopfY + 2
            '        Prio umgehung
            If PlanEx_Main.KzPrio = True Then
                If PlanEx_Main.DiPla_Prioritaet(Index_1) = False Then
                    P3201_Bedingung_Standard(SpeicherKopfX, SpeicherKopfY)
                    PlanEx_Main.Log_SKM_WchNrPrioUmg_X(Index_1) = SpeicherKopfX
                    PlanEx_Main.Log_SKM_WchNrPrioUmg_Y(Index_1) = SpeicherKopfY
                    PrioTab(PrioInd) = Index_1
                    P48_PrioIndErhoehen()
                    SpeicherKopfY = SpeicherKopfY + 1
                End If
            End If

            P3201_Bedingung_Standard(SpeicherKopfX, SpeicherKopfY)
            PlanEx_Main.Log_SKM_WchNrZiel_X(Index_1, 0) = SpeicherKopfX
            PlanEx_Main.Log_SKM_WchNrZiel_Y(Index_1, 0) = SpeicherKopfY
            SpeicherKopfY = SpeicherKopfY + 1

            ' KzWeiStraKonflikt is read right after this call for target 0.
            P27_ErmittelnWeichenstrassenKonflikte(Index_1, 0)

            If KzWeiStraKonflikt = True Then
                For Sp = 0 To 25

                    If PlanEx_Main.DiPla_WeiStraKonflikte(Index_1, 0, Sp) = 999 Then Exit For

                    P3201_Bedingung_Standard(SpeicherKopfX, SpeicherKopfY)
                    PlanEx_Main.Log_SKM_WchNrWeiStra_X(Index_1, 0, Sp) = SpeicherKopfX
                    PlanEx_Main.Log_SKM_WchNrWeiStra_Y(Index_1, 0, Sp) = SpeicherKopfY
                    SpeicherKopfY = SpeicherKopfY + 1

                Next Sp
            End If

            ' The follow target's row goes into FolgeZiel and its conflicts into the target-1
            ' WchNrWeiStra slots.
            If PlanEx_Main.DiPla_ZielGleisPlus(Index_1) = True Then
                P3201_Bedingung_Standard(SpeicherKopfX, SpeicherKopfY)
                PlanEx_Main.Log_SKM_WchNrFolgeZiel_X(Index_1) = SpeicherKopfX
                PlanEx_Main.Log_SKM_WchNrFolgeZiel_Y(Index_1) = SpeicherKopfY
                SpeicherKopfY = SpeicherKopfY + 1

                P27_ErmittelnWeichenstrassenKonflikte(Index_1, 1)

                If KzWeiStraKonflikt = True Then
                    For Sp = 0 To 25

                        If PlanEx_Main.DiPla_WeiStraKonflikte(Index_1, 1, Sp) = 999 Then Exit For

                        P3201_Bedingung_Standard(SpeicherKopfX, SpeicherKopfY)
                        PlanEx_Main.Log_SKM_WchNrWeiStra_X(Index_1, 1, Sp) = SpeicherKopfX
                        PlanEx_Main.Log_SKM_WchNrWeiStra_Y(Index_1, 1, Sp) = SpeicherKopfY
                        SpeicherKopfY = SpeicherKopfY + 1

                    Next Sp
                End If
            End If

            P3301_FreiSchalten(SpeicherKopfX, SpeicherKopfY, Index_1, 0, ChrW(0))

            PlanEx_Main.Log_SKM_WchNrWait_X(Index_1, 0) = SpeicherKopfX + 1
            PlanEx_Main.Log_SKM_WchNrWait_Y(Index_1, 0) = SpeicherKopfY + 1
            SpeicherKopfY = SpeicherKopfY + 2
            If SpeicherKopfY > AdrHoechsteY_InSKM Then AdrHoechsteY_InSKM = SpeicherKopfY
            SpeicherKopfY = PlanEx_Main.SteuStr_MainY_Low
            ' The standard column is two columns wide.
            SpeicherKopfX = SpeicherKopfX + 2
            If SpeicherKopfX > 253 Then GoTo 888

9999:

            ' All three shapes arrive here.
            Index_1 = Index_1 + 1
        Loop While Index_1 < PlanEx_Main.DiPla_Index

        ' Right-hand head in the column after the last entry; it takes two rows.
        P3006_Kopf_RechtsOben(SpeicherKopfX, SpeicherKopfY)
        SpeicherKopfY = SpeicherKopfY + 2
        ' AnzPrio = 0 skips the priority-release column. Otherwise P3401 is recorded as
        ' PrioErfuellt(0), P3402 rows 1 to AnzPrio - 1 as PrioErfuellt(1) onward, and the last
        ' P3402 row as PrioAktiv, with StrNrPrioAktiv one row below. Example: AnzPrio = 3 records
        ' PrioErfuellt 0, 1 and 2, and PrioAktiv on the third P3402 row.
        If AnzPrio = 0 Then GoTo 111
        '        Sperrung Prio-Anfang
        P3401_PrioAufhebungAnfang(SpeicherKopfX, SpeicherKopfY)
        PlanEx_Main.Log_SKM_WchNrPrioErfuellt_X(0) = SpeicherKopfX
        PlanEx_Main.Log_SKM_WchNrPrioErfuellt_Y(0) = SpeicherKopfY
        SpeicherKopfY = SpeicherKopfY + 1

        For Zl = 1 To AnzPrio

            P3402_PrioAufhebungMitte(SpeicherKopfX, SpeicherKopfY)
            If Zl = AnzPrio Then
                PlanEx_Main.Log_SKM_WchNrPrioAktiv_X = SpeicherKopfX
                PlanEx_Main.Log_SKM_WchNrPrioAktiv_Y = SpeicherKopfY
                PlanEx_Main.Log_SKM_StrNrPrioAktiv_X = SpeicherKopfX
                PlanEx_Main.Log_SKM_StrNrPrioAktiv_Y = SpeicherKopfY + 1
            Else
                PlanEx_Main.Log_SKM_WchNrPrioErfuellt_X(Zl) = SpeicherKopfX
                PlanEx_Main.Log_SKM_WchNrPrioErfuellt_Y(Zl) = SpeicherKopfY
            End If
            SpeicherKopfY = SpeicherKopfY + 1

        Next

        P3403_PrioAufhebungEnde(SpeicherKopfX, SpeicherKopfY)
        ' P3403 takes three rows.
        SpeicherKopfY = SpeicherKopfY + 3

111:
        ' Fills the right edge down past the lowest row any column reached; the body runs once
        ' even when the cursor is already lower, so the corner lands at AdrHoechsteY_InSKM + 1 or
        ' one row below the starting cursor, whichever is lower.
        Do
            P3404_VerlZumEnde(SpeicherKopfX, SpeicherKopfY)
            SpeicherKopfY = SpeicherKopfY + 1
        Loop Until SpeicherKopfY > AdrHoechsteY_InSKM
        P3405_EckeRechtsUnten(SpeicherKopfX, SpeicherKopfY)

        ' In priority mode MainX_High counts three more columns, but the bottom row still starts
        ' at the corner column, so X is moved back first.
        If PlanEx_Main.KzPrio = True Then
            SpeicherKopfX = SpeicherKopfX + 3
            If SpeicherKopfX > 253 Then GoTo 888
        End If
        PlanEx_Main.SteuStr_MainX_High = SpeicherKopfX
        PlanEx_Main.SteuStr_MainY_High = SpeicherKopfY

        If PlanEx_Main.KzPrio = True Then SpeicherKopfX = SpeicherKopfX - 3
        KopfRechtsUnten = SpeicherKopfX

        ' Bottom row from KopfRechtsUnten - 1 leftward to column MainX_Low + 1 (column 2), each
        ' cell Symbol 0 with Ausrichtung 1; the exit leaves X at column 1 for the bottom-left
        ' corner.
        Do
            SpeicherKopfX = SpeicherKopfX - 1
            If SpeicherKopfX < PlanEx_Main.SteuStr_MainX_Low + 1 Then Exit Do

            PlanEx_Main.SteuStr_Symbol(SpeicherKopfX, SpeicherKopfY) = 0
            PlanEx_Main.SteuStr_Ausrichtung(SpeicherKopfX, SpeicherKopfY) = 1

        Loop

        P3406_EckeLinksUnten(SpeicherKopfX, SpeicherKopfY)

        ' SteuStrBeg keeps the bottom row for the signal cells set at 999.
        SteuStrBeg = SpeicherKopfY
        Do

            ' These four cells in column 1 are rewritten with the same values on every pass.
            PlanEx_Main.Log_SKM_SigStopKreis_X = SpeicherKopfX
            PlanEx_Main.Log_SKM_SigStopKreis_Y = PlanEx_Main.SteuStr_MainY_Low + 5
            PlanEx_Main.Log_SKM_SchaAut1_X = SpeicherKopfX
            PlanEx_Main.Log_SKM_SchaAut1_Y = PlanEx_Main.SteuStr_MainY_Low + 6

            SpeicherKopfY = SpeicherKopfY - 1
            ' Left edge from the row above the bottom up to MainY_Low + 2, each cell Symbol 1 with
            ' Ausrichtung 0; leaving by GoTo 999 jumps over the capacity message.
            If SpeicherKopfY < (PlanEx_Main.SteuStr_MainY_Low + 2) Then GoTo 999

            PlanEx_Main.SteuStr_Symbol(SpeicherKopfX, SpeicherKopfY) = 1
            PlanEx_Main.SteuStr_Ausrichtung(SpeicherKopfX, SpeicherKopfY) = 0

        Loop

888:
        ' Reached only from the 253 checks, all of which come before KopfRechtsUnten is assigned,
        ' so it is still 0 when this path falls through to 999 and the first branch there runs.
        MessageBox.Show("Der Dienstplan-Größe übersteigt die derzeitige PlanEx-Kapazität! Die Ursache ist nicht nur in der Anzahl der Dienstanweisungen, sondern auch von deren Komplexität (Anzahl Alternativ-Ziele, Zweitwege) zu suchen. Versuchen Sie, den Dienstplan zu straffen.", "Kapazitätsgrenze überschritten", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
        KzFehler = True

999:
        ' A corner left of column 21 means no SAutoAbloes_SKM signals. Otherwise the height
        ' MainY_High - MainY_Low + 1 picks the placement: under 15 rows puts SigSteu1, SchaAut2
        ' and SigSteu2 on the bottom row at columns 6, 7 and 12, inside its span of columns 2 to
        ' at least 20; taller blocks put SigSteu1 and SchaAut2 at MainY_Low + 12 and + 13, inside
        ' the left edge. Example: MainY_Low 10 and MainY_High 22 give 13 rows, the bottom-row
        ' case.
        If KopfRechtsUnten < 21 Then
            PlanEx_Main.SAutoAbloes_SKM = False
            PlanEx_Main.Log_SKM_SchaAut2_X = 0
            PlanEx_Main.Log_SKM_SchaAut2_Y = 0
        Else

            PlanEx_Main.SAutoAbloes_SKM = True

            If (PlanEx_Main.SteuStr_MainY_High - PlanEx_Main.SteuStr_MainY_Low + 1) < 15 Then
                PlanEx_Main.Log_SKM_SigSteu1_X = 6
                PlanEx_Main.Log_SKM_SigSteu1_Y = SteuStrBeg
                PlanEx_Main.Log_SKM_SigSteu2_X = 12
                PlanEx_Main.Log_SKM_SigSteu2_Y = SteuStrBeg
                PlanEx_Main.Log_SKM_SchaAut2_X = 7
                PlanEx_Main.Log_SKM_SchaAut2_Y = SteuStrBeg
            Else
                PlanEx_Main.Log_SKM_SigSteu1_X = 1
                PlanEx_Main.Log_SKM_SigSteu1_Y = PlanEx_Main.SteuStr_MainY_Low + 12
                PlanEx_Main.Log_SKM_SigSteu2_X = 6
                PlanEx_Main.Log_SKM_SigSteu2_Y = SteuStrBeg
                PlanEx_Main.Log_SKM_SchaAut2_X = 1
                PlanEx_Main.Log_SKM_SchaAut2_Y = PlanEx_Main.SteuStr_MainY_Low + 13
            End If

            ' SigSteu3 sits on the bottom row one column left of the corner in both cases.
            PlanEx_Main.Log_SKM_SigSteu3_X = KopfRechtsUnten - 1
            PlanEx_Main.Log_SKM_SigSteu3_Y = SteuStrBeg

        End If

    End Sub

End Class
