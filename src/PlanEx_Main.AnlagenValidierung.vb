' Checks a 101-by-101 track layout grid (indices 0 to 100), held in shared arrays, and reports
' every rule violation. GlAnl_GleisSymbol holds each cell's symbol, with 255 meaning empty, and
' GlAnl_Ausrichtung holds its orientation. The method first loads the connector table ValiTab
' through P58_ValidierungsTabEinlesen, then finds each row's western start and eastern end cell,
' which several later checks read, so those scans must run first. Each violation is written into
' the per-cell code array GlAnl_FehlerNr and into a local list of code and coordinates, and it
' sets KzSaveStop. If any error was found, every listed cell is marked on the form and the list is
' shown in a modal Form7 dialog.
Option Strict Off
Option Explicit On

Partial Public Class PlanEx_Main

    '*******************************************************
    '* Gleisanlagen                                        *
    '*******************************************************

    '************************************************************************
    '*  Funktionsbeschreibung des Unterprogramms:                            *
    '*                                                                       *
    '*  Überprüfung der Validität der gezeichneten Gleis-Anlagen             *
    '*                                                                       *
    '************************************************************************
    Public Overloads Shared Sub P52_AnlagenValidierung(ByRef MyForm As Form1_EditMain)

        ' i is a Short so the eastern scan can count down to -1 to end its loop; j is a Byte and
        ' only runs from 0 to 100.
        Dim i As Short, j As Byte
        Dim LF_FehlerIdx As Byte
        Dim LF_Dummy As Byte
        ' The six neighbour slots hold, in order, (x-1,y-1), (x-1,y), (x-1,y+1), (x+1,y-1),
        ' (x+1,y), (x+1,y+1), so slot d of a cell faces slot 5-d of the neighbour it points to.
        Dim FlNachbar(5), FlNachbarAusrichtung(5) As Byte

        '*****************************************************
        '* Array für Anlagenvalidität mit Einlesen befüllen  *
        '*****************************************************
        Call P58_ValidierungsTabEinlesen()

        Dim LF_Stuffing As String = "   "


        '********************************************  Deutlich schneller als „Clear“!!!!!!!
        '* Fehlertabelle initialisieren / löschen   *                   Deutlich schneller als „Clear“!!!!!!!
        '********************************************  Deutlich schneller als „Clear“!!!!!!!


        Dim FehlerNr(100) As Byte
        ' The local error list has 101 slots (0 to 100); FehlerNr value 255 marks the end of the
        ' list when it is read back for display.
        Dim LF_FehlerX(100) As Byte
        Dim LF_FehlerY(100) As Byte

        LF_FehlerIdx = 0
        Do
            ' Every slot starts as 255 so the display loop stops at the first slot no check has
            ' filled.
            FehlerNr(LF_FehlerIdx) = 255
            LF_FehlerX(LF_FehlerIdx) = 0
            LF_FehlerY(LF_FehlerIdx) = 0
            LF_FehlerIdx = LF_FehlerIdx + 1
        Loop Until LF_FehlerIdx > 100

        ' LF_FehlerIdx from here on is the next free list slot.
        LF_FehlerIdx = 0
        i = 0
        Do
            ' 255 means no start or end was found in row i; the diagonal, edge and neighbour
            ' checks below test for it.
            GlAnl_EndGleiseWest(i) = 255
            GlAnl_EndGleiseOst(i) = 255
            i = i + 1
        Loop Until i > 100

        i = 0
        Do
            j = 0
            Do
                ' Per-cell code 0 means no error; marks left from an earlier run are cleared here.
                GlAnl_FehlerNr(i, j) = 0
                j = j + 1
            Loop Until j > 100
            i = i + 1
        Loop Until i > 100



        ' KzSaveStop is reset; any recorded error sets it True, so after the call it tells whether
        ' the layout failed.
        KzSaveStop = False

        Dim LF_GleisSimbol As Byte
        Dim LF_GleisSimbolWest As Byte
        Dim LF_GleisSimbolOst As Byte
        Dim LF_Ausrichtung As Byte

        '*******************************************
        '* Ermittlung der westlichen Gleisanfänge  *
        '*******************************************
        j = 0
        ' For each row j, walk x eastward from 0 past empty cells. The first cell that qualifies
        ' stores x in GlAnl_EndGleiseWest(j): symbol 0 always, a curve (2) only when its western
        ' diagonal cell is empty, a signal (3) only with orientation 2 or 3. A curve or signal
        ' that does not qualify is passed over; any other symbol ends the row's walk and leaves
        ' 255.
        Do
            i = 0
            Do
                LF_GleisSimbolWest = GlAnl_GleisSymbol(i, j)

                '***************************************************************************************
                '*  0 = Bahnstein      1 = Gleis-Gerade         2 = Gleis-Kurve     3 = Eisenbahn-Signal *
                '***************************************************************************************

                If LF_GleisSimbolWest = 255 Then
                    '**********
                    '* nothin *
                    '**********
                ElseIf LF_GleisSimbolWest = 0 Then
                    GlAnl_EndGleiseWest(j) = i
                    Exit Do
                ElseIf LF_GleisSimbolWest = 2 Then

                    '**************************************
                    '* nördlich ausgerichtete Gleis-Kurve *
                    '**************************************
                    If i > 0 And j > 0 Then
                        ' Orientation 1 or 2 qualifies when (x-1,y-1) is empty; the guard above
                        ' keeps the index on the grid, so a curve in column 0 or row 0 never
                        ' qualifies this way.
                        If GlAnl_Ausrichtung(i, j) = 1 Or GlAnl_Ausrichtung(i, j) = 2 Then
                            If GlAnl_GleisSymbol(i - 1, j - 1) = 255 Then
                                GlAnl_EndGleiseWest(j) = i
                                Exit Do
                            End If
                        End If
                    End If

                    '**************************************
                    '* südlich ausgerichtete Gleis-Kurve  *
                    '**************************************
                    If i > 0 And j < 100 Then
                        ' Orientation 0 or 3 qualifies when (x-1,y+1) is empty; a curve in column
                        ' 0 or row 100 never qualifies this way.
                        If GlAnl_Ausrichtung(i, j) = 0 Or GlAnl_Ausrichtung(i, j) = 3 Then
                            If GlAnl_GleisSymbol(i - 1, j + 1) = 255 Then
                                GlAnl_EndGleiseWest(j) = i
                                Exit Do
                            End If
                        End If
                    End If
                ElseIf LF_GleisSimbolWest = 3 Then

                    '*******************
                    '* Eisenbahn-Signal*
                    '*******************
                    If GlAnl_Ausrichtung(i, j) = 2 Or GlAnl_Ausrichtung(i, j) = 3 Then
                        ' Signals with orientation 2 or 3 count as western starts; orientation 0
                        ' or 1 is treated as an eastern end in the scan below.
                        GlAnl_EndGleiseWest(j) = i
                        Exit Do
                    End If
                Else
                    ' Symbol 1 or any other symbol not handled above ends the walk, so that row
                    ' gets no western start.
                    Exit Do
                End If


                i = i + 1
            Loop Until i > 100
            j = j + 1
        Loop Until j > 100


        '**********************************************
        '* Ermittlung der östlichen Gleisenden        *
        '**********************************************
        j = 0
        ' Mirror of the western scan: walk x from 100 down to 0, ending when i reaches -1.
        Do
            i = 100
            Do
                LF_GleisSimbolOst = GlAnl_GleisSymbol(i, j)

                '***************************************************************************************
                '*  0 = Bahnstein      1 = Gleis-Gerade         2 = Gleis-Kurve     3 = Eisenbahn-Signal *
                '***************************************************************************************

                If LF_GleisSimbolOst = 255 Then
                    '**********
                    '* nothin *
                    '**********
                ElseIf LF_GleisSimbolOst = 0 Then
                    GlAnl_EndGleiseOst(j) = i
                    Exit Do
                ElseIf LF_GleisSimbolOst = 2 Then

                    '**************************************
                    '* nordöstlich ausgerichtete Gleis-Kurve *
                    '**************************************
                    If i < 100 And j < 100 Then
                        ' Orientation 1 or 2 qualifies when (x+1,y+1) is empty; curves in column
                        ' 100 or row 100 are not tested.
                        If GlAnl_Ausrichtung(i, j) = 1 Or GlAnl_Ausrichtung(i, j) = 2 Then
                            If GlAnl_GleisSymbol(i + 1, j + 1) = 255 Then
                                GlAnl_EndGleiseOst(j) = i
                                Exit Do
                            End If
                        End If
                    End If

                    '**************************************
                    '* südöstlich ausgerichtete Gleis-Kurve  *
                    '**************************************
                    If i < 100 And j > 0 Then
                        ' Orientation 0 or 3 qualifies when (x+1,y-1) is empty; curves in column
                        ' 100 or row 0 are not tested.
                        If GlAnl_Ausrichtung(i, j) = 0 Or GlAnl_Ausrichtung(i, j) = 3 Then
                            If GlAnl_GleisSymbol(i + 1, j - 1) = 255 Then
                                GlAnl_EndGleiseOst(j) = i
                                Exit Do
                            End If
                        End If
                    End If
                ElseIf LF_GleisSimbolOst = 3 Then

                    '*******************
                    '* Eisenbahn-Signal*
                    '*******************
                    If GlAnl_Ausrichtung(i, j) = 0 Or GlAnl_Ausrichtung(i, j) = 1 Then
                        ' Signals with orientation 0 or 1 end a row on the east side.
                        GlAnl_EndGleiseOst(j) = i
                        Exit Do
                    End If
                Else
                    ' Any other symbol stops the walk with no eastern end, leaving 255.
                    Exit Do
                End If

                i = i - 1
            Loop Until i < 0

            j = j + 1
        Loop Until j > 100


        '************************************************************************************************************************************************
        '************************************************************************************************************************************************
        '************************************************************************************************************************************************
        '* Validierung der nicht angeschlossenen Gleise, werden andere Symbole überzeichnet bzw. umgekehrt, werden die Anlagen-Kontaktpunkte nicht mehr  *
        '* richtig berechnet. Ergo, nicht angeschlossene Anlagen, egal welcher Art, sind für die Produktion verloren, da nicht mehr aufzufinden                      !!!   
        '************************************************************************************************************************************************
        '************************************************************************************************************************************************
        '************************************************************************************************************************************************



        '******************************************************++
        '* Diogonaler nicht angeschlossener Gleisverlauf West *
        '******************************************************
        j = 0
        Do
            ' 255 (no start) is skipped, and so is x = 100, because the checks below read x+1.
            If GlAnl_EndGleiseWest(j) < 100 Then

                ' A platform or signal start must have an occupied cell directly east. Example:
                ' start at x=4 in row 7 with (5,7) empty gives error 2 at (4,7).
                If GlAnl_GleisSymbol(GlAnl_EndGleiseWest(j), j) = 0 Or GlAnl_GleisSymbol(GlAnl_EndGleiseWest(j), j) = 3 Then
                    If GlAnl_GleisSymbol(GlAnl_EndGleiseWest(j) + 1, j) = 255 Then
                        GlAnl_FehlerNr(GlAnl_EndGleiseWest(j), j) = 2
                        FehlerNr(LF_FehlerIdx) = 2
                        LF_FehlerX(LF_FehlerIdx) = GlAnl_EndGleiseWest(j)
                        LF_FehlerY(LF_FehlerIdx) = j
                        ' The index stops at 100, so after 100 errors each further error
                        ' overwrites slot 100; GlAnl_FehlerNr still receives every cell.
                        If LF_FehlerIdx < 100 Then LF_FehlerIdx = LF_FehlerIdx + 1
                        KzSaveStop = True
                    End If

                ElseIf GlAnl_Ausrichtung(GlAnl_EndGleiseWest(j), j) = 0 Or GlAnl_Ausrichtung(GlAnl_EndGleiseWest(j), j) = 3 Then

                    ' A curve start with orientation 0 or 3 must continue into (x+1,y-1); AndAlso
                    ' skips the lookup in row 0, where this case is never flagged.
                    If j > 0 AndAlso GlAnl_GleisSymbol(GlAnl_EndGleiseWest(j) + 1, j - 1) = 255 Then
                        GlAnl_FehlerNr(GlAnl_EndGleiseWest(j), j) = 2
                        FehlerNr(LF_FehlerIdx) = 2
                        LF_FehlerX(LF_FehlerIdx) = GlAnl_EndGleiseWest(j)
                        LF_FehlerY(LF_FehlerIdx) = j
                        If LF_FehlerIdx < 100 Then LF_FehlerIdx = LF_FehlerIdx + 1
                        KzSaveStop = True
                    End If
                Else

                    ' Other curve orientations must continue into (x+1,y+1); row 100 is skipped
                    ' the same way.
                    If j < 100 AndAlso GlAnl_GleisSymbol(GlAnl_EndGleiseWest(j) + 1, j + 1) = 255 Then
                        GlAnl_FehlerNr(GlAnl_EndGleiseWest(j), j) = 2
                        FehlerNr(LF_FehlerIdx) = 2
                        LF_FehlerX(LF_FehlerIdx) = GlAnl_EndGleiseWest(j)
                        LF_FehlerY(LF_FehlerIdx) = j
                        If LF_FehlerIdx < 100 Then LF_FehlerIdx = LF_FehlerIdx + 1
                        KzSaveStop = True
                    End If
                End If
            End If
            j = j + 1
        Loop Until j > 100

        '******************************************************++
        '* Diogonaler nicht angeschlossener Gleisverlauf Ost *
        '******************************************************
        j = 0
        Do
            ' 255 means the row has no eastern end.
            If Not GlAnl_EndGleiseOst(j) = 255 Then
                ' An end at x = 0 is skipped because the checks below read x-1.
                If Not GlAnl_EndGleiseOst(j) = 0 Then

                    ' Same pattern as the western check, looking west: an empty (x-1,y) beside a
                    ' platform or signal end gives error 3.
                    If GlAnl_GleisSymbol(GlAnl_EndGleiseOst(j), j) = 0 Or GlAnl_GleisSymbol(GlAnl_EndGleiseOst(j), j) = 3 Then
                        If GlAnl_GleisSymbol(GlAnl_EndGleiseOst(j) - 1, j) = 255 Then
                            GlAnl_FehlerNr(GlAnl_EndGleiseOst(j), j) = 3
                            FehlerNr(LF_FehlerIdx) = 3
                            LF_FehlerX(LF_FehlerIdx) = GlAnl_EndGleiseOst(j)
                            LF_FehlerY(LF_FehlerIdx) = j
                            If LF_FehlerIdx < 100 Then LF_FehlerIdx = LF_FehlerIdx + 1
                            KzSaveStop = True
                        End If
                    ElseIf GlAnl_Ausrichtung(GlAnl_EndGleiseOst(j), j) = 0 Or GlAnl_Ausrichtung(GlAnl_EndGleiseOst(j), j) = 3 Then

                        ' A curve end with orientation 0 or 3 must continue into (x-1,y+1); row
                        ' 100 is never flagged here.
                        If j < 100 AndAlso GlAnl_GleisSymbol(GlAnl_EndGleiseOst(j) - 1, j + 1) = 255 Then
                            GlAnl_FehlerNr(GlAnl_EndGleiseOst(j), j) = 3
                            FehlerNr(LF_FehlerIdx) = 3
                            LF_FehlerX(LF_FehlerIdx) = GlAnl_EndGleiseOst(j)
                            LF_FehlerY(LF_FehlerIdx) = j
                            If LF_FehlerIdx < 100 Then LF_FehlerIdx = LF_FehlerIdx + 1
                            KzSaveStop = True
                        End If
                    Else

                        ' Other curve orientations must continue into (x-1,y-1); row 0 is never
                        ' flagged here.
                        If j > 0 AndAlso GlAnl_GleisSymbol(GlAnl_EndGleiseOst(j) - 1, j - 1) = 255 Then
                            GlAnl_FehlerNr(GlAnl_EndGleiseOst(j), j) = 3
                            FehlerNr(LF_FehlerIdx) = 3
                            LF_FehlerX(LF_FehlerIdx) = GlAnl_EndGleiseOst(j)
                            LF_FehlerY(LF_FehlerIdx) = j
                            If LF_FehlerIdx < 100 Then LF_FehlerIdx = LF_FehlerIdx + 1
                            KzSaveStop = True
                        End If
                    End If

                End If
            End If
            j = j + 1
        Loop Until j > 100


        '********************************************
        '* Verbot mehre Symbole auf einer Y-Achse   *
        '********************************************
        i = 0
        ' Each column x is scanned top to bottom, tracking whether a symbol above 11 or one below
        ' 12 has appeared so far.
        Do
            ' A Dim with an initializer inside the loop body runs again on every pass, so both
            ' flags start False for each column.
            Dim LoopTypeVorhanden As Boolean = False
            Dim LoopGleisVorhanden As Boolean = False
            j = 0
            Do
                If Not GlAnl_GleisSymbol(i, j) = 255 Then
                    If GlAnl_GleisSymbol(i, j) > 11 Then
                        LoopTypeVorhanden = True
                        If LoopGleisVorhanden Then
                            ' Every cell of one kind found after the other kind gets error 1.
                            ' Example: column 5 holds 1 at row 3 and 12 at row 7, so (5,7) is
                            ' flagged; a further 1 at row 9 is flagged too.
                            GlAnl_FehlerNr(i, j) = 1
                            FehlerNr(LF_FehlerIdx) = 1
                            LF_FehlerX(LF_FehlerIdx) = i
                            LF_FehlerY(LF_FehlerIdx) = j
                            If LF_FehlerIdx < 100 Then LF_FehlerIdx = LF_FehlerIdx + 1
                            KzSaveStop = True
                        End If
                    End If

                    If GlAnl_GleisSymbol(i, j) < 12 Then
                        LoopGleisVorhanden = True
                        If LoopTypeVorhanden Then
                            GlAnl_FehlerNr(i, j) = 1
                            FehlerNr(LF_FehlerIdx) = 1
                            LF_FehlerX(LF_FehlerIdx) = i
                            LF_FehlerY(LF_FehlerIdx) = j
                            If LF_FehlerIdx < 100 Then LF_FehlerIdx = LF_FehlerIdx + 1
                            KzSaveStop = True
                        End If
                    End If
                End If
                j = j + 1
            Loop Until j > 100
            i = i + 1
        Loop Until i > 100

        '************************
        '* Nordspitze validieren*
        '************************
        i = 0
        ' Row 0 is the northern edge. ValiTab directions 0 and 3 lead to row -1, so a piece whose
        ' table entry is 1 in either direction gets error 4.
        Do
            If Not GlAnl_GleisSymbol(i, 0) = 255 Then
                If ValiTab(GlAnl_GleisSymbol(i, 0), GlAnl_Ausrichtung(i, 0), 0) = 1 Or ValiTab(GlAnl_GleisSymbol(i, 0), GlAnl_Ausrichtung(i, 0), 3) = 1 Then
                    GlAnl_FehlerNr(i, 0) = 4
                    FehlerNr(LF_FehlerIdx) = 4
                    LF_FehlerX(LF_FehlerIdx) = i
                    LF_FehlerY(LF_FehlerIdx) = 0
                    If LF_FehlerIdx < 100 Then LF_FehlerIdx = LF_FehlerIdx + 1
                    KzSaveStop = True
                End If
            End If

            i = i + 1
        Loop Until i > 100

        '********************************************
        '* Verbot der Bebaunung der Randzeilen der Y-Achse SÜD    *
        '********************************************
        i = 0
        ' Row 100 is the southern edge; directions 2 and 5 lead to row 101, which gives error 5.
        Do
            If Not GlAnl_GleisSymbol(i, 100) = 255 Then
                If ValiTab(GlAnl_GleisSymbol(i, 100), GlAnl_Ausrichtung(i, 100), 2) = 1 Or ValiTab(GlAnl_GleisSymbol(i, 100), GlAnl_Ausrichtung(i, 100), 5) = 1 Then
                    GlAnl_FehlerNr(i, 100) = 5
                    FehlerNr(LF_FehlerIdx) = 5
                    LF_FehlerX(LF_FehlerIdx) = i
                    LF_FehlerY(LF_FehlerIdx) = 100
                    If LF_FehlerIdx < 100 Then LF_FehlerIdx = LF_FehlerIdx + 1
                    KzSaveStop = True
                End If
            End If

            i = i + 1
        Loop Until i > 100

        '********************************************
        '* Verbot der Bebaunung der Randzeilen der X-Achse WEST   *
        '********************************************
        j = 0
        Do
            ' Column 0: directions 0, 1 and 2 all lead to x = -1. The check applies only to rows
            ' with no western start; a row whose start was found anywhere is exempt here.
            If Not GlAnl_GleisSymbol(0, j) = 255 And GlAnl_EndGleiseWest(j) = 255 Then
                If ValiTab(GlAnl_GleisSymbol(0, j), GlAnl_Ausrichtung(0, j), 0) = 1 Or ValiTab(GlAnl_GleisSymbol(0, j), GlAnl_Ausrichtung(0, j), 1) = 1 Or ValiTab(GlAnl_GleisSymbol(0, j), GlAnl_Ausrichtung(0, j), 2) = 1 Then
                    GlAnl_FehlerNr(0, j) = 6
                    FehlerNr(LF_FehlerIdx) = 6
                    LF_FehlerX(LF_FehlerIdx) = 0
                    LF_FehlerY(LF_FehlerIdx) = j
                    If LF_FehlerIdx < 100 Then LF_FehlerIdx = LF_FehlerIdx + 1
                    KzSaveStop = True
                End If
            End If
            j = j + 1
        Loop Until j > 100

        '********************************************
        '* Verbot der Bebaunung der Randzeilen der X-Achse OST    *
        '********************************************
        j = 0
        Do
            ' Column 100: directions 3, 4 and 5 lead off the grid. The check applies only to rows
            ' with no eastern end; otherwise the error is 7.
            If Not GlAnl_GleisSymbol(100, j) = 255 And GlAnl_EndGleiseOst(j) = 255 Then
                If ValiTab(GlAnl_GleisSymbol(100, j), GlAnl_Ausrichtung(100, j), 3) = 1 Or ValiTab(GlAnl_GleisSymbol(100, j), GlAnl_Ausrichtung(100, j), 4) = 1 Or ValiTab(GlAnl_GleisSymbol(100, j), GlAnl_Ausrichtung(100, j), 5) = 1 Then
                    GlAnl_FehlerNr(100, j) = 7
                    FehlerNr(LF_FehlerIdx) = 7
                    LF_FehlerX(LF_FehlerIdx) = 100
                    LF_FehlerY(LF_FehlerIdx) = j
                    If LF_FehlerIdx < 100 Then LF_FehlerIdx = LF_FehlerIdx + 1
                    KzSaveStop = True
                End If
            End If
            j = j + 1
        Loop Until j > 100


        '*****************************************************
        '* Umhüllung der Anlagenteile validieren             *
        '*****************************************************

        '****************************************************************************
        '*  0 = Bahnstein      1 = Gleis-Gerade         2 = Gleis-Kurve             *
        '*  5 = West-Ost-Weiche usw.                                               *
        '****************************************************************************
        i = 1
        ' Only interior cells 1 to 99 are checked, so all six neighbours exist; border cells are
        ' left to the edge checks above.
        Do
            j = 1
            Do

                ' Skipped are empty cells, symbols 12 to 14, and the row's own start and end
                ' cells, whose outward side is meant to stay open. CByte turns the Short column
                ' into a Byte for the comparison.
                If Not GlAnl_GleisSymbol(i, j) = 255 And Not GlAnl_GleisSymbol(i, j) = 12 And Not GlAnl_GleisSymbol(i, j) = 13 And Not GlAnl_GleisSymbol(i, j) = 14 And Not GlAnl_EndGleiseWest(j) = CByte(i) And Not GlAnl_EndGleiseOst(j) = CByte(i) Then

                    LF_GleisSimbol = GlAnl_GleisSymbol(i, j)
                    LF_Ausrichtung = GlAnl_Ausrichtung(i, j)


                    ' An empty neighbour is looked up in ValiTab as symbol 15 with orientation 0,
                    ' so the table's entries for 15 decide what an empty side must match.
                    If GlAnl_GleisSymbol(i - 1, j - 1) = 255 Then
                        FlNachbar(0) = 15
                        FlNachbarAusrichtung(0) = 0
                    Else
                        FlNachbar(0) = GlAnl_GleisSymbol(i - 1, j - 1)
                        FlNachbarAusrichtung(0) = GlAnl_Ausrichtung(i - 1, j - 1)
                    End If

                    If GlAnl_GleisSymbol(i - 1, j) = 255 Then
                        FlNachbar(1) = 15
                        FlNachbarAusrichtung(1) = 0
                    Else
                        FlNachbar(1) = GlAnl_GleisSymbol(i - 1, j)
                        FlNachbarAusrichtung(1) = GlAnl_Ausrichtung(i - 1, j)
                    End If

                    If GlAnl_GleisSymbol(i - 1, j + 1) = 255 Then
                        FlNachbar(2) = 15
                        FlNachbarAusrichtung(2) = 0
                    Else
                        FlNachbar(2) = GlAnl_GleisSymbol(i - 1, j + 1)
                        FlNachbarAusrichtung(2) = GlAnl_Ausrichtung(i - 1, j + 1)
                    End If

                    If GlAnl_GleisSymbol(i + 1, j - 1) = 255 Then
                        FlNachbar(3) = 15
                        FlNachbarAusrichtung(3) = 0
                    Else
                        FlNachbar(3) = GlAnl_GleisSymbol(i + 1, j - 1)
                        FlNachbarAusrichtung(3) = GlAnl_Ausrichtung(i + 1, j - 1)
                    End If

                    If GlAnl_GleisSymbol(i + 1, j) = 255 Then
                        FlNachbar(4) = 15
                        FlNachbarAusrichtung(4) = 0
                    Else
                        FlNachbar(4) = GlAnl_GleisSymbol(i + 1, j)
                        FlNachbarAusrichtung(4) = GlAnl_Ausrichtung(i + 1, j)
                    End If

                    If GlAnl_GleisSymbol(i + 1, j + 1) = 255 Then
                        FlNachbar(5) = 15
                        FlNachbarAusrichtung(5) = 0
                    Else
                        FlNachbar(5) = GlAnl_GleisSymbol(i + 1, j + 1)
                        FlNachbarAusrichtung(5) = GlAnl_Ausrichtung(i + 1, j + 1)
                    End If


                    ' Each side d of the cell must carry the same ValiTab value as the neighbour's
                    ' side 5-d facing back. Example: cell (10,10) with 1 in direction 4 and a
                    ' neighbour at (11,10) with 0 in direction 1 fails, giving error 8 at (10,10).
                    If Not ValiTab(LF_GleisSimbol, LF_Ausrichtung, 0) = ValiTab(FlNachbar(0), FlNachbarAusrichtung(0), 5) Or
                           Not ValiTab(LF_GleisSimbol, LF_Ausrichtung, 1) = ValiTab(FlNachbar(1), FlNachbarAusrichtung(1), 4) Or
                           Not ValiTab(LF_GleisSimbol, LF_Ausrichtung, 2) = ValiTab(FlNachbar(2), FlNachbarAusrichtung(2), 3) Or
                           Not ValiTab(LF_GleisSimbol, LF_Ausrichtung, 3) = ValiTab(FlNachbar(3), FlNachbarAusrichtung(3), 2) Or
                           Not ValiTab(LF_GleisSimbol, LF_Ausrichtung, 4) = ValiTab(FlNachbar(4), FlNachbarAusrichtung(4), 1) Or
                           Not ValiTab(LF_GleisSimbol, LF_Ausrichtung, 5) = ValiTab(FlNachbar(5), FlNachbarAusrichtung(5), 0) Then

                        GlAnl_FehlerNr(i, j) = 8
                        FehlerNr(LF_FehlerIdx) = 8
                        LF_FehlerX(LF_FehlerIdx) = i
                        LF_FehlerY(LF_FehlerIdx) = j
                        If LF_FehlerIdx < 100 Then LF_FehlerIdx = LF_FehlerIdx + 1
                        KzSaveStop = True
                    End If
                End If

                j = j + 1
            Loop Until j > 99
            i = i + 1
        Loop Until i > 99


        '***********************************************************
        '* Kopfgleis muss eine Gerade oder ein Bahnsteig folgen    *
        '***********************************************************
        j = 0
        ' Every signal (3) must have symbol 0, 12, 13 or 14 beside it: to the west for orientation
        ' 0 or 1, otherwise to the east. AndAlso keeps off-grid cells from being read, so such a
        ' signal in column 0 (or, in the second case, column 100) is always flagged with error 9.
        Do
            i = 0
            Do
                If GlAnl_GleisSymbol(i, j) = 3 Then
                    If GlAnl_Ausrichtung(i, j) = 0 Or GlAnl_Ausrichtung(i, j) = 1 Then
                        If i > 0 AndAlso ((GlAnl_GleisSymbol(i - 1, j) = 0) Or GlAnl_GleisSymbol(i - 1, j) = 12 Or GlAnl_GleisSymbol(i - 1, j) = 13 Or GlAnl_GleisSymbol(i - 1, j) = 14) Then
                            '**********
                            '* nothin *
                            '**********
                            LF_Dummy = 0
                        Else
                            GlAnl_FehlerNr(i, j) = 9
                            FehlerNr(LF_FehlerIdx) = 9
                            LF_FehlerX(LF_FehlerIdx) = i
                            LF_FehlerY(LF_FehlerIdx) = j
                            If LF_FehlerIdx < 100 Then LF_FehlerIdx = LF_FehlerIdx + 1
                            KzSaveStop = True
                        End If
                    Else
                        If i < 100 AndAlso ((GlAnl_GleisSymbol(i + 1, j) = 0) Or GlAnl_GleisSymbol(i + 1, j) = 12 Or GlAnl_GleisSymbol(i + 1, j) = 13 Or GlAnl_GleisSymbol(i + 1, j) = 14) Then
                            '**********
                            '* nothin *
                            '**********
                            LF_Dummy = 0
                        Else
                            GlAnl_FehlerNr(i, j) = 9
                            FehlerNr(LF_FehlerIdx) = 9
                            LF_FehlerX(LF_FehlerIdx) = i
                            LF_FehlerY(LF_FehlerIdx) = j
                            If LF_FehlerIdx < 100 Then LF_FehlerIdx = LF_FehlerIdx + 1
                            KzSaveStop = True
                        End If
                    End If
                End If
                i = i + 1
            Loop Until i > 100

            j = j + 1
        Loop Until j > 100

        '***********************************************************
        '* Abbruch wenn sich 2 Bahnstein-Symbole berühren          *
        '***********************************************************
        j = 0
        ' Starting at x=1, each cell is compared with its western neighbour; two adjacent symbols
        ' in the range 12 to 254 flag the eastern one. Example: 12 at (4,7) and 13 at (5,7) give
        ' error 10 at (5,7); three in a row give two errors.
        Do
            i = 1
            Do
                If GlAnl_GleisSymbol(i, j) < 255 And GlAnl_GleisSymbol(i, j) > 11 Then
                    If GlAnl_GleisSymbol(i - 1, j) < 255 And GlAnl_GleisSymbol(i - 1, j) > 11 Then
                        GlAnl_FehlerNr(i, j) = 10
                        FehlerNr(LF_FehlerIdx) = 10
                        LF_FehlerX(LF_FehlerIdx) = i
                        LF_FehlerY(LF_FehlerIdx) = j
                        If LF_FehlerIdx < 100 Then LF_FehlerIdx = LF_FehlerIdx + 1
                        KzSaveStop = True
                    End If
                End If
                i = i + 1
            Loop Until i > 100

            j = j + 1
        Loop Until j > 100


        '******************************************************************
        '* wenn Symbol-Fehler dann Abbruch der Validierung resp. Funktion *
        '******************************************************************
        If KzSaveStop = False Then
        Else
            ' Fixed-position template reused for every entry: the code goes at characters 4 to 6,
            ' X at 10 to 12, Y at 16 to 18, and the message from character 20 for 50 characters.
            Dim LF_Zeile As String = "Nr.nnn;X=nnn;Y=nnn;                                                  "

            '****************************************
            '* neues Formmular/Popup aufbauen       *
            '****************************************
            Dim FormNew As New Form7
            '*****************************************************
            '* Bearbeitungsschleife bis alle Fehler abgearbeitet *
            '*****************************************************
            LF_FehlerIdx = 0
            ' Reads the list until the 255 end marker or until all 101 slots are read.
            Do
                If FehlerNr(LF_FehlerIdx) = 255 Then Exit Do

                i = LF_FehlerX(LF_FehlerIdx)
                j = LF_FehlerY(LF_FehlerIdx)
                ' Marks the faulty cell on the form; the refresh after each mark makes it appear
                ' while the list is still being built.
                Call P08_QuadMarkAendern(MyForm, i, j, 3)
                MyForm.PictureBox8.Refresh()

                ' Numbers are zero-padded to three digits. Example: code 8 at (23,7) gives
                ' "Nr.008;X=023;Y=007;". A Mid statement gives LF_Zeile a new string, so entries
                ' already added to the list box keep their own text.
                Mid(LF_Zeile, 4, 3) = FehlerNr(LF_FehlerIdx).ToString("000")
                Mid(LF_Zeile, 10, 3) = LF_FehlerX(LF_FehlerIdx).ToString("000")
                Mid(LF_Zeile, 16, 3) = LF_FehlerY(LF_FehlerIdx).ToString("000")


                ' The message texts carry trailing spaces up to 50 characters so that no part of
                ' the previous entry's message stays in the reused line.
                Select Case FehlerNr(LF_FehlerIdx)
                    Case 1 : Mid(LF_Zeile, 20, 50) = "Bahnsteig- und Gleis-Objekte auf einer Y-Achse!   "
                    Case 2 : Mid(LF_Zeile, 20, 50) = "Nicht angeschlossenes, westliches End-Gleis!      "
                    Case 3 : Mid(LF_Zeile, 20, 50) = "Nicht angeschlossenes, östliches End-Gleis!       "
                    Case 4 : Mid(LF_Zeile, 20, 50) = "Diogonaler Gleisverlauf über den nördlichen Rand! "
                    Case 5 : Mid(LF_Zeile, 20, 50) = "Diogonaler Gleisverlauf über den südlichen Rand!  "
                    Case 6 : Mid(LF_Zeile, 20, 50) = "Gleisverlauf über den westlichen Rand hinaus!     "
                    Case 7 : Mid(LF_Zeile, 20, 50) = "Gleisverlauf über den östlichen Rand hinaus!      "
                    Case 8 : Mid(LF_Zeile, 20, 50) = "Gleisübergang ist nicht kompatibel!               "
                    Case 9 : Mid(LF_Zeile, 20, 50) = "Kopfgleis muss eine Gerade, oder Bahnst. folgen!  "
                    Case 10 : Mid(LF_Zeile, 20, 50) = "Bahnst.darf nicht unmittelbar einem Bahnst.folgen!"
                    Case Else : Mid(LF_Zeile, 20, 50) = "Unbekannter Fehler                                "

                End Select


                '********************************
                '* Popup,  aufbauen  Popup_Text *
                '********************************
                FormNew.ListBox1.Items.Add(LF_Zeile)


                ' Advances to the next entry; the loop also ends after slot 100.
                LF_FehlerIdx = LF_FehlerIdx + 1

            Loop Until LF_FehlerIdx > 100

            ' Shown modally, so the method returns only after the dialog is closed; it is then
            ' disposed.
            FormNew.ShowDialog()
            FormNew.Dispose()
        End If


    End Sub


End Class
