' Turns one grid cell of the track plan into track records in the block binary stream.
' P10_GleisParameter handles a block of up to eight ordinary tracks, and P11_BahnstParameter
' handles a station cell built from up to ten track parts. Both fill the same shared record
' fields, namely GUID parts, curvature, length, position, the three axis vectors, ID, signature
' and four link slots, and then call P12_GleisSchreiben. Every field must therefore be set before
' that call. LfdIdNr passes through both by reference as the running ID counter. A link to another
' track is that cell's first ID from GlAnl_LfdGlId_TeilBl plus an offset, which assumes a cell's
' tracks carry consecutive IDs from that value. AnzBahnstGleise is set at the end of P11 and is
' read by later calls that link into a station cell.
Imports System.IO


Partial Public Class Form10_Export
    Inherits System.Windows.Forms.Form

#Region "Private Variables and Definitions"
    'BlocksDef'Dateien"""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
#End Region

#Region "Subroutinen zum Erzeugen der Daten für die MemoryViewBinary"
    ''' <summary>
    ''' Writes one record per track of block (s, r) placed at cell (x, y), with i choosing the track
    ''' within the block. xl..xh and yl..yh bound the cells that a start or end link may reach
    ''' outside this cell. LfdIdNr rises by one for each written track and stays raised for the
    ''' caller.
    ''' </summary>
    Private Sub P10_GleisParameter(ByRef BlockBinary As FileStream, ByRef Adr_Breite_imSymbol As Single,
                                   ByRef Adr_Hoehe As Integer, ByRef LfdIdNr As Integer,
                                   ByRef s As Byte, ByRef r As Byte, ByRef x As Byte, ByRef y As Byte,
                                   ByRef xl As Byte, ByRef xh As Byte, ByRef yl As Byte, ByRef yh As Byte)
        Dim X_Adr As Byte
        Dim Y_Adr As Byte
        Dim WinkelZahl As String
        Dim i As Byte
        Dim KonAnfAusr As Byte
        Dim Gleissymbol As Byte
        Dim KonAdr As Byte
        Dim KonAdrEnd As Byte
        Dim WinHilf As Single
        Dim WerZuord As Short   'Hilfszuordnung
        Dim UrAdrAusricht As Byte
        Dim UrAdr As Byte
        Dim SchienenHoehe0 As Boolean
        Dim SchienenHoehe As Single

        ' Row 9 marks a bridge track. r is reset to 0, and because it is ByRef the caller sees
        ' this too, so row 0 of the block supplies the track data. The rail height comes from
        ' fixed character positions in Anlage_Version.
        If r = 9 Then                         'Brückengleis?
            r = 0
            SchienenHoehe0 = True
            WinHilf = Convert.ToSingle(Mid(Anlage_Version, 31, 2))
            SchienenHoehe = WinHilf
            ' The fraction is a*10 + b*10 + c from the two-digit fields at positions 42, 45 and
            ' 48, padded to three digits and placed behind "0,". For example, 5, 3 and 2 give 82,
            ' then "0,082", then 0.082, so a whole part of 12 yields 12.082. The parse treats the
            ' comma as a decimal separator only under a culture that uses one.
            WinHilf = Convert.ToSingle(Mid(Anlage_Version, 42, 2)) * 10
            WinHilf = WinHilf + Convert.ToSingle(Mid(Anlage_Version, 45, 2)) * 10
            WinHilf = WinHilf + Convert.ToSingle(Mid(Anlage_Version, 48, 2))
            WinkelZahl = "0,   "
            Mid(WinkelZahl, 3, 3) = WinHilf.ToString("000")
            WinHilf = Convert.ToSingle(WinkelZahl)
            SchienenHoehe = SchienenHoehe + WinHilf
        Else
            SchienenHoehe0 = False
        End If

        ' A zero serial number ends the block's list, so slots after the first empty one are never
        ' read.
        For i = 0 To 7                        'Prüfen, ob Gleis in der Anlage eingebaut ist.
            If GBlock_LfdGlNr(s, r, i) = 0 Then Exit For
            GUID1_4 = GBlock_GUID1_4(GBlock_GleisTyp(s, r, i))   'Schreiben der Gleisparameter
            GUID5_8 = GBlock_GUID5_8(GBlock_GleisTyp(s, r, i))
            GUID9_12 = GBlock_GUID9_12(GBlock_GleisTyp(s, r, i))
            GUID13_16 = GBlock_GUID13_16(GBlock_GleisTyp(s, r, i))

            ' Curvature, the height step in Pos_Y and the direction vectors all come from tables
            ' indexed first by the plan angle GlAnl_Winkel and then by the track's own code.
            Kruemmung = BlockTab_Kruemmung(GlAnl_Winkel,
                                           GBlock_Kruemmung(s, r, i))

            Torsion = 0
            Fuehrungsv = 0
            Laenge = GBlock_Laenge(s, r, i)
            AnfClsId = GBlock_GUID1_4(GBlock_GleisTyp(s, r, i))
            Pos_X = Adr_Breite_imSymbol + GBlock_Adresse(s, r, i)
            Pos_Y = Adr_Hoehe + BlockTab_HoehenDiff(GlAnl_Winkel, GBlock_KzHoehe(s, r, i))

            ' Z is chosen in priority order: the bridge height times 100 (12.082 becomes 1208.2),
            ' then the plan track height when BauAuspraegung is positive, otherwise a running
            ' reference counter.
            If SchienenHoehe0 Then
                Pos_Z = SchienenHoehe * 100
            Else
                If BauAuspraegung > 0 Then
                    Pos_Z = GlAnl_GlHoehe
                Else
                    ' RefNr_Anl drops by one after each use, also across calls, so successive
                    ' tracks get Z values 0.1 apart. For example, -1005 gives -100.5 and the next
                    ' track gets -100.6.
                    Pos_Z = RefNr_Anl / 10
                    WerZuord = RefNr_Anl * -1 - 1000
                    RefNr_Anl = RefNr_Anl - 1
                End If
            End If

            ' Direction and normal lie flat (Z = 0), and the binormal points straight up.
            Dir_X = BlockTab_AbzwWinkel(GlAnl_Winkel, GBlock_KzWinkel(s, r, i), 0)
            Dir_Y = BlockTab_AbzwWinkel(GlAnl_Winkel, GBlock_KzWinkel(s, r, i), 1)
            Dir_Z = 0
            Nor_X = BlockTab_AbzwWinkel(GlAnl_Winkel, GBlock_KzWinkel(s, r, i), 2)
            Nor_Y = BlockTab_AbzwWinkel(GlAnl_Winkel, GBlock_KzWinkel(s, r, i), 3)
            Nor_Z = 0
            Bin_X = 0
            Bin_Y = 0
            Bin_Z = 1

            ' ID and signature are taken after the increment, so the first track gets the
            ' counter's start value plus one.
            LfdIdNr = LfdIdNr + 1
            Gleis_ID = LfdIdNr
            Signatur = LfdSigNr(LfdIdNr)

            ' These are block defaults; the external-link branches below overwrite the start and
            ' end values.
            ErstFolge1 = GBlock_Fol_Anf(s, r, i)           'OK
            ErstFolge2 = GBlock_Fol_End(s, r, i)           'OK
            ErstFolge3 = GBlock_Fol_Abz(s, r, i)           'OK
            ErstFolge4 = GBlock_Fol_Koa(s, r, i)           'OK

            ' An internal link is a 1-based track number within this cell. For example, with the
            ' cell's first ID 40, Int_Anf = 3 gives ID 42. Zero means the link leaves the cell and
            ' is resolved through Ext_Anf instead.
            If Not GBlock_Int_Anf(s, r, i) = 0 Then
                VerbAnf_ID = GBlock_Int_Anf(s, r, i) - 1 + GlAnl_LfdGlId_TeilBl(x, y)
                VerbAnf_Sig = LfdSigNr(VerbAnf_ID)
            Else
                ' Ext_Anf is a 1-based neighbour code. Codes 1 to 3 look at x + 1 with y + 1, y
                ' and y - 1, and codes 4 to 6 look at x - 1 in the same y order. UrAdrAusricht
                ' keeps the 0-based code for the table lookup and the sequence correction.
                UrAdr = GBlock_Ext_Anf(s, r, i) - 1
                Select Case UrAdr
                    Case 0
                        X_Adr = x + 1
                        Y_Adr = y + 1
                        UrAdrAusricht = 0
                    Case 1
                        X_Adr = x + 1
                        Y_Adr = y
                        UrAdrAusricht = 1
                    Case 2
                        X_Adr = x + 1
                        Y_Adr = y - 1
                        UrAdrAusricht = 2
                    Case 3
                        X_Adr = x - 1
                        Y_Adr = y + 1
                        UrAdrAusricht = 3
                    Case 4
                        X_Adr = x - 1
                        Y_Adr = y
                        UrAdrAusricht = 4
                    Case Else
                        X_Adr = x - 1
                        Y_Adr = y - 1
                        UrAdrAusricht = 5
                End Select

                ' A coordinate above 100 counts as outside the plan. A neighbour is linked only if
                ' its cell holds a symbol other than 255 and lies inside xl..xh and yl..yh.
                ' Otherwise the start link and its sequence value are cleared.
                If X_Adr > 100 Or Y_Adr > 100 Then            'Externe Verbindung ist nicht im Gleisplan vorhanden !
                    VerbAnf_ID = 0
                    VerbAnf_Sig = 0
                    ErstFolge1 = 0
                ElseIf Not GlAnl_GleisSymbol(X_Adr, Y_Adr) = 255 And
                   X_Adr <= xh And X_Adr >= xl And
                   Y_Adr <= yh And Y_Adr >= yl Then
                    Gleissymbol = GlAnl_GleisSymbol(X_Adr, Y_Adr)
                    KonAnfAusr = GlAnl_Ausrichtung(X_Adr, Y_Adr)
                    If Gleissymbol >= 12 And UrAdrAusricht = 4 Then       'Unterscheidung Bahnhof- / Weichengleis
                        ' Reaching a station cell from its east side, the start links to the last
                        ' part of its station track. That relies on AnzBahnstGleise from the P11
                        ' call for that cell, just before this one in the row.
                        VerbAnf_ID = GlAnl_LfdGlId_TeilBl(X_Adr, Y_Adr) + (AnzBahnstGleise - 1)
                    Else
                        ' GlNrTab gives the offset of the neighbour's track that meets this side,
                        ' looked up by symbol, the neighbour's alignment and the direction of
                        ' approach.
                        VerbAnf_ID = GlAnl_LfdGlId_TeilBl(X_Adr, Y_Adr) + GlNrTab(Gleissymbol, KonAnfAusr, UrAdrAusricht)
                    End If

                    VerbAnf_Sig = LfdSigNr(VerbAnf_ID)
                    ' P14_KorrFolgeAnf receives the same symbol, alignment and direction, and
                    ' hands back the start sequence value through KonAdr.
                    P14_KorrFolgeAnf(s, r, i, Gleissymbol, KonAnfAusr, UrAdrAusricht, KonAdr)
                    ErstFolge1 = KonAdr
                Else
                    VerbAnf_ID = 0
                    VerbAnf_Sig = 0
                    ErstFolge1 = 0
                End If
            End If

            ' The end link follows the start's pattern: an internal number first, otherwise a
            ' neighbour picked by Ext_End with the same six codes and the same plan and range
            ' checks.
            If Not GBlock_Int_End(s, r, i) = 0 Then
                VerbEnd_ID = GBlock_Int_End(s, r, i) - 1 + GlAnl_LfdGlId_TeilBl(x, y)
                VerbEnd_Sig = LfdSigNr(VerbEnd_ID)
            Else
                UrAdr = GBlock_Ext_End(s, r, i) - 1
                Select Case UrAdr
                    Case 0
                        X_Adr = x + 1
                        Y_Adr = y + 1
                        UrAdrAusricht = 0
                    Case 1
                        X_Adr = x + 1
                        Y_Adr = y
                        UrAdrAusricht = 1
                    Case 2
                        X_Adr = x + 1
                        Y_Adr = y - 1
                        UrAdrAusricht = 2
                    Case 3
                        X_Adr = x - 1
                        Y_Adr = y + 1
                        UrAdrAusricht = 3
                    Case 4
                        X_Adr = x - 1
                        Y_Adr = y
                        UrAdrAusricht = 4
                    Case Else
                        X_Adr = x - 1
                        Y_Adr = y - 1
                        UrAdrAusricht = 5
                End Select

                If X_Adr > 100 Or Y_Adr > 100 Then
                    VerbEnd_ID = 0
                    VerbEnd_Sig = 0
                    ErstFolge2 = 0
                ElseIf Not GlAnl_GleisSymbol(X_Adr, Y_Adr) = 255 And
                   X_Adr <= xh And X_Adr >= xl And
                   Y_Adr <= yh And Y_Adr >= yl Then
                    'End-Verbindung ist zu setzen
                    Gleissymbol = GlAnl_GleisSymbol(X_Adr, Y_Adr)
                    KonAnfAusr = GlAnl_Ausrichtung(X_Adr, Y_Adr)
                    ' Symbols 15 and up take signature entry 0, 12 to 14 reached from their east
                    ' side link to the last station part, and all others use the GlNrTab offset
                    ' (0, the first part, on a station's west side).
                    If Gleissymbol < 15 Then
                        If Gleissymbol < 12 Or UrAdrAusricht = 1 Then                    'Unterscheidung Bahnhof- / Weichengleis
                            VerbEnd_ID = GlAnl_LfdGlId_TeilBl(X_Adr, Y_Adr) + GlNrTab(Gleissymbol, KonAnfAusr, UrAdrAusricht)
                        Else
                            VerbEnd_ID = GlAnl_LfdGlId_TeilBl(X_Adr, Y_Adr) + (AnzBahnstGleise - 1)
                        End If
                        VerbEnd_Sig = LfdSigNr(VerbEnd_ID)
                    Else
                        ' For symbols from 15 up, only the signature is set here, taken from entry
                        ' 0 of LfdSigNr.
                        VerbEnd_Sig = LfdSigNr(0)
                    End If
                    ' This runs for every linked neighbour, station or not, and returns the end
                    ' sequence value through KonAdrEnd.
                    P15_KorrFolgeEnd(s, r, i, Gleissymbol, KonAnfAusr, UrAdrAusricht, KonAdrEnd)
                    ErstFolge2 = KonAdrEnd
                Else
                    VerbEnd_ID = 0
                    VerbEnd_Sig = 0
                    ErstFolge2 = 0
                End If
            End If

            ' Branch and counter links only connect within the cell. Without an internal number,
            ' both links and their sequence values are cleared.
            If Not GBlock_Int_Abz(s, r, i) = 0 Then
                VerbAbz_ID = GBlock_Int_Abz(s, r, i) - 1 + GlAnl_LfdGlId_TeilBl(x, y)
                VerbAbz_Sig = LfdSigNr(VerbAbz_ID)
            Else
                VerbAbz_ID = 0
                VerbAbz_Sig = 0
                ErstFolge3 = 0
            End If

            If Not GBlock_Int_Koa(s, r, i) = 0 Then
                VerbKoa_ID = GBlock_Int_Koa(s, r, i) - 1 + GlAnl_LfdGlId_TeilBl(x, y)
                VerbKoa_Sig = LfdSigNr(VerbKoa_ID)
            Else
                VerbKoa_ID = 0
                VerbKoa_Sig = 0
                ErstFolge4 = 0
            End If

            BlockPfadName = Pfad_EEP & "Blocks\Track_objects_Track\" & GlAnl_Name & LfdBlockNr & ".bl6"
            ' All shared record fields now describe this track, and P12_GleisSchreiben writes them
            ' to BlockBinary.
            P12_GleisSchreiben(BlockBinary)
        Next
    End Sub

    ''' <summary>
    ''' Writes one record per part of a station track. GlSym_BahnstGlTeile lists up to ten part
    ''' lengths in grid units, and the first zero ends the list. Because i stays 0, every part takes
    ''' its type, curvature and angle from track 0 of block (s, r). The parts lie one after another
    ''' along X, and links look only at x-neighbours, bounded by xl and xh.
    ''' </summary>
    Private Sub P11_BahnstParameter(ByRef BlockBinary As FileStream, ByRef Adr_Breite_imSymbol As Single,
                                    ByRef Adr_Hoehe As Integer, ByRef LfdIdNr As Integer,
                                    ByRef s As Byte, ByRef r As Byte, ByRef x As Byte, ByRef y As Byte,
                                    ByRef xl As Byte, ByRef xh As Byte)
        Dim X_Adr As Byte        'X-Adresse der Geländezelle
        Dim Y_Adr As Byte        'Y-Adresse der Geländezelle
        Dim KonAnfAusr As Byte   'Konfiguration aus dem Gleisplan, Ausrichtung
        Dim Gleissymbol As Byte  'Konfiguration aus dem Gleisplan, Gleissymbol
        Dim i As Byte
        Dim j As Byte
        Dim WerZuord As Short   'Hilfszuordnung

        i = 0
        For j = 0 To 9
            If GlSym_BahnstGlTeile(j) = 0 Then Exit For
            GUID1_4 = GBlock_GUID1_4(GBlock_GleisTyp(s, r, i))   'Schreiben der Gleisparameter
            GUID5_8 = GBlock_GUID5_8(GBlock_GleisTyp(s, r, i))
            GUID9_12 = GBlock_GUID9_12(GBlock_GleisTyp(s, r, i))
            GUID13_16 = GBlock_GUID13_16(GBlock_GleisTyp(s, r, i))

            Kruemmung = BlockTab_Kruemmung(GlAnl_Winkel,
                                           GBlock_Kruemmung(s, r, i))

            Torsion = 0
            Fuehrungsv = 0
            ' For example, parts of 3 and 2 give lengths 300 and 200.
            Laenge = GlSym_BahnstGlTeile(j) * 100
            AnfClsId = GBlock_GUID1_4(GBlock_GleisTyp(s, r, i))
            ' Each part starts where the previous one ended. With a start of A and parts 3 and 2,
            ' the second part sits at A + 300. Being ByRef, the moved start stays visible to the
            ' caller.
            If j > 0 Then Adr_Breite_imSymbol = Adr_Breite_imSymbol + GlSym_BahnstGlTeile(j - 1) * 100
            Pos_X = Adr_Breite_imSymbol
            Pos_Y = Adr_Hoehe

            ' This is the same Z rule as for ordinary tracks, without the bridge case. Each part
            ' uses up one RefNr_Anl step.
            If BauAuspraegung > 0 Then
                Pos_Z = GlAnl_GlHoehe
            Else
                Pos_Z = RefNr_Anl / 10
                WerZuord = RefNr_Anl * -1 - 1000
                RefNr_Anl = RefNr_Anl - 1
            End If

            Dir_X = BlockTab_AbzwWinkel(GlAnl_Winkel, GBlock_KzWinkel(s, r, i), 0)
            Dir_Y = BlockTab_AbzwWinkel(GlAnl_Winkel, GBlock_KzWinkel(s, r, i), 1)
            Dir_Z = 0
            Nor_X = BlockTab_AbzwWinkel(GlAnl_Winkel, GBlock_KzWinkel(s, r, i), 2)
            Nor_Y = BlockTab_AbzwWinkel(GlAnl_Winkel, GBlock_KzWinkel(s, r, i), 3)
            Nor_Z = 0
            Bin_X = 0
            Bin_Y = 0
            Bin_Z = 1

            LfdIdNr = LfdIdNr + 1
            Gleis_ID = LfdIdNr
            Signatur = LfdSigNr(LfdIdNr)

            ' Start and end sequence values come from track 0. P14 or P15 replaces them when a
            ' neighbour is found, and station parts never carry branch or counter links.
            ErstFolge1 = GBlock_Fol_Anf(s, r, i)           'nicht okay
            ErstFolge2 = GBlock_Fol_End(s, r, i)           'nicht okay
            VerbAbz_Sig = 0
            VerbAbz_ID = 0
            ErstFolge3 = 0
            VerbKoa_Sig = 0
            VerbKoa_ID = 0
            ErstFolge4 = 0

            ' Every cell except the leftmost one looks for a predecessor in the cell to its left.
            ' The first part links into that cell from direction 4, and later parts link to the
            ' part just written. Without a neighbour, the first part has no start link.
            VerbAnf_ID = 0
            VerbAnf_Sig = 0
            If j > 0 Then
                VerbAnf_ID = Gleis_ID - 1
                VerbAnf_Sig = LfdSigNr(VerbAnf_ID)
            End If
            If Not x = xl Then
                'Bei der ersten X-Zelle eines Gleises muss der Vorgänger gesucht werden:
                X_Adr = x - 1
                Y_Adr = y
                If Not GlAnl_GleisSymbol(X_Adr, Y_Adr) = 255 Then
                    ' Only the first part links into the western neighbour. For later parts, P14
                    ' is given symbol 12 with alignment 0 instead of the neighbour's values.
                    If j = 0 Then
                        Gleissymbol = GlAnl_GleisSymbol(X_Adr, Y_Adr)
                        KonAnfAusr = GlAnl_Ausrichtung(X_Adr, Y_Adr)
                        ' The direction is fixed at 4 (neighbour at x - 1), the same code P10 uses
                        ' for that side.
                        If Gleissymbol >= 12 Then
                            ' A station cell to the west ends on this side with its last part.
                            VerbAnf_ID = GlAnl_LfdGlId_TeilBl(X_Adr, Y_Adr) + (AnzBahnstGleise - 1)
                        Else
                            VerbAnf_ID = GlAnl_LfdGlId_TeilBl(X_Adr, Y_Adr) + GlNrTab(Gleissymbol, KonAnfAusr, 4) + j
                        End If
                    Else
                        Gleissymbol = 12
                        KonAnfAusr = 0
                        VerbAnf_ID = Gleis_ID - 1  'Vorgänger in gleichem Block
                    End If
                    VerbAnf_Sig = LfdSigNr(VerbAnf_ID)
                    P14_KorrFolgeAnf(s, r, i, Gleissymbol, KonAnfAusr, 4, ErstFolge1)
                End If

            End If
            ' Without a neighbour to the right, the last part has no end link and earlier parts link
            ' to the next part.
            VerbEnd_ID = 0
            VerbEnd_Sig = 0
            ' AndAlso keeps j + 1 from being read past slot 9.
            If j < 9 AndAlso Not GlSym_BahnstGlTeile(j + 1) = 0 Then
                VerbEnd_ID = Gleis_ID + 1
                VerbEnd_Sig = LfdSigNr(VerbEnd_ID)
            End If
            If Not x = xh Then
                'Bei der letzten X-Zelle eines Gleises muss der Nachbarblock des Nachfolgers gesucht werden:
                X_Adr = x + 1
                Y_Adr = y
                ' For later parts, the lookup uses symbol 12 with alignment 0 rather than the
                ' neighbour's values. A neighbour's track is linked only for the last part,
                ' through direction 1 (neighbour at x + 1).
                If j = 0 Then
                    Gleissymbol = GlAnl_GleisSymbol(X_Adr, Y_Adr)
                    KonAnfAusr = GlAnl_Ausrichtung(X_Adr, Y_Adr)
                Else
                    Gleissymbol = 12
                    KonAnfAusr = 0
                End If
                If Not GlAnl_GleisSymbol(X_Adr, Y_Adr) = 255 Then
                    If GlSym_BahnstGlTeile(j + 1) = 0 Or j > 9 Then
                        VerbEnd_ID = GlAnl_LfdGlId_TeilBl(X_Adr, Y_Adr) + GlNrTab(Gleissymbol, KonAnfAusr, 1)
                    Else
                        ' The next part of this station track.
                        VerbEnd_ID = Gleis_ID + 1
                    End If
                    VerbEnd_Sig = LfdSigNr(VerbEnd_ID)
                    P15_KorrFolgeEnd(s, r, i, Gleissymbol, KonAnfAusr, 1, ErstFolge2)
                End If
            End If
            P12_GleisSchreiben(BlockBinary)
        Next
        ' After the loop, j equals the number of parts written: the index of the first zero entry,
        ' or 10 when all ten slots are filled. Later P10 and P11 calls read this to link to the
        ' last part of this station.
        AnzBahnstGleise = j
    End Sub

#End Region

End Class
