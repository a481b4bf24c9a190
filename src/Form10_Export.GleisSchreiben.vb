Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.io
Partial Public Class Form10_Export
	Inherits System.Windows.Forms.Form
	
    '------------------------------------------------------------------------------------
    '   G L E I S D A T E I globale Datei-Variable
    '   Block-Datei

    '   Gleisdaten 

    '   G l e i s s t i l -   / O b e r l e i t u n g s - D a t e n

    '    K o o r d i n a t e n

    '   G l e i s - G e o m e t r i e     Füellen

    '   G a t t u n g s - G r e n z e   Füellen mit / CLS_ID

    '   G l e i s - P o s i t i o n        Füellen

    '   G l e i s - A u s r i c h t u n g        Füellen


    '   Signatur LZB / GLEISINFO.eigenschaft

    '   Gleis ID VB

    '   V e r b u n d e n e   S i g n a t u r e n   L Z B

	
	
    '------------------------------------------------------------------------------------
    '   G L E I S S C H R E I B E N

    Private Sub P12_GleisSchreiben(ByRef BlockBinary As System.IO.FileStream)
        ' The write order below is the record layout of the block file, so fields must not be
        ' moved, added or dropped without changing the reader. With 21 Integer and 16 Single
        ' fields at 4 bytes each, one track record is 148 bytes.
        Dim filewrite As Object = New BinaryWriter(BlockBinary)

        filewrite.Write(Gleisstil_ID)
        filewrite.Write(Kz_Oberleit)

        ' The 16-byte GUID is stored as four consecutive 4-byte Integers, bytes 1-4 first.
        filewrite.Write(GUID1_4)
        filewrite.Write(GUID5_8)
        filewrite.Write(GUID9_12)
        filewrite.Write(GUID13_16)

        filewrite.Write(Kruemmung)
        filewrite.Write(Torsion)
        filewrite.Write(Fuehrungsv)
        filewrite.Write(Laenge)

        filewrite.Write(AnfClsId)

        filewrite.Write(Pos_X)
        filewrite.Write(Pos_Y)
        filewrite.Write(Pos_Z)

        filewrite.Write(Dir_X)
        filewrite.Write(Dir_Y)
        filewrite.Write(Dir_Z)
        filewrite.Write(Nor_X)
        filewrite.Write(Nor_Y)
        filewrite.Write(Nor_Z)
        filewrite.Write(Bin_X)
        filewrite.Write(Bin_Y)
        filewrite.Write(Bin_Z)

        filewrite.Write(Signatur)

        filewrite.Write(Gleis_ID)

        ' Each linked signature is written as a triple: signature, ID, then its ErstFolge value.
        ' The four triples go in the order start, end, branch, then Koa.
        filewrite.Write(VerbAnf_Sig)
        filewrite.Write(VerbAnf_ID)
        filewrite.Write(ErstFolge1)

        filewrite.Write(VerbEnd_Sig)
        filewrite.Write(VerbEnd_ID)
        filewrite.Write(ErstFolge2)

        filewrite.Write(VerbAbz_Sig)
        filewrite.Write(VerbAbz_ID)
        filewrite.Write(ErstFolge3)

        filewrite.Write(VerbKoa_Sig)
        filewrite.Write(VerbKoa_ID)
        filewrite.Write(ErstFolge4)
    End Sub

    '------------------------------------------------------------------------------------

    Private Sub P13_BahnsteigCheck(ByRef x As Byte, ByRef yl As Byte, ByRef yh As Byte, ByRef KzBahnsteig As Boolean)
        ' Symbols 12 to 16 in column x between rows yl and yh mark a platform. The search stops at
        ' the first hit. If yl is greater than yh, the result stays False. yh must stay below 255,
        ' because the Byte counter steps past yh before the loop ends.
        Dim y As Byte

        KzBahnsteig = False

        For y = yl To yh
            If PlanEx_Main.GlAnl_GleisSymbol(x, y) > 11 And PlanEx_Main.GlAnl_GleisSymbol(x, y) < 17 Then
                KzBahnsteig = True
                Exit Sub
            End If
        Next
    End Sub

    '------------------------------------------------------------------------------------
    '   K O R R   F O L G E   A N F A N G

    Private Sub P14_KorrFolgeAnf(ByRef s As Byte, ByRef r As Byte, ByRef l As Byte, ByRef ans_s As Byte, ByRef ans_r As Byte, ByRef ap As Byte, ByRef KorrFolgeAnf As Byte)

        ' The default is 2. It drops to 1 only when the track and the following track point in
        ' opposite directions. Switch routes (ans_s above 14) keep the default.
        KorrFolgeAnf = 2

        '   soll Weichenstraße ?
        If ans_s > 14 Then Exit Sub


        Dim Winkel, y As Char
        Dim kl As Byte


        '   soll Gleis testen ob RICHTUNG nach Osten, oder nach Westen ?

        If s > 11 Then
            ' Sections above 11 count as east without looking up an angle flag.
            Winkel = "O"
        Else
            ' Angle flags 0, 2 and 3 mean east, and any other value means west.
            If PlanEx_Main.GBlock_KzWinkel(s, r, l) = 0 Or PlanEx_Main.GBlock_KzWinkel(s, r, l) = 2 Or PlanEx_Main.GBlock_KzWinkel(s, r, l) = 3 Then
                Winkel = "O"
            Else
                Winkel = "W"
            End If
        End If

        '   soll Gleis testen ob RICHTUNG nach Osten, oder nach Westen ?

        If ans_s > 11 Then
            y = "O"
        Else
            ' The following track's angle is read through its track number from GlNrTab, not
            ' through ap directly.
            kl = PlanEx_Main.GlNrTab(ans_s, ans_r, ap)
            If PlanEx_Main.GBlock_KzWinkel(ans_s, ans_r, kl) = 0 Or PlanEx_Main.GBlock_KzWinkel(ans_s, ans_r, kl) = 2 Or PlanEx_Main.GBlock_KzWinkel(ans_s, ans_r, kl) = 3 Then
                y = "O"
            Else
                y = "W"
            End If
        End If


        '   testen ob Anfang von Fahrstrasse und Gleis-Winkel und nachfolgend belegtes Gleis
        '   (und guter Weichen-Ausrichtung) in Richtung Westen oder Osten (Konfliktbetrach)  

        Select Case Winkel
            Case "O"
                If y = "W" Then
                    KorrFolgeAnf = 1
                End If

            Case "W"
                If y = "O" Then
                    KorrFolgeAnf = 1
                End If
        End Select

    End Sub

    '------------------------------------------------------------------------------------
    '   K O R R   F O L G E   E N D E

    Private Sub P15_KorrFolgeEnd(ByRef s As Byte, ByRef r As Byte, ByRef l As Byte, ByRef ans_s As Byte, ByRef ans_r As Byte, ByRef ap As Byte, ByRef KorrFolgeEnd As Byte)

        ' This mirrors P14 with the values swapped. The default is 1, and it becomes 2 when the
        ' directions differ. For example, this track "O" with the following track "W" gives 2.
        KorrFolgeEnd = 1

        '   soll Weichenstraße ?
        If ans_s > 14 Then Exit Sub


        Dim Winkel, y As Char
        Dim kl As Byte


        '   soll Gleis testen ob RICHTUNG nach Osten, oder nach Westen ?

        If s > 11 Then
            Winkel = "O"
        Else
            If PlanEx_Main.GBlock_KzWinkel(s, r, l) = 0 Or PlanEx_Main.GBlock_KzWinkel(s, r, l) = 2 Or PlanEx_Main.GBlock_KzWinkel(s, r, l) = 3 Then
                Winkel = "O"
            Else
                Winkel = "W"
            End If
        End If

        '   soll Gleis testen ob RICHTUNG nach Osten, oder nach Westen ?


        If ans_s > 11 Then
            y = "O"
        Else
            kl = PlanEx_Main.GlNrTab(ans_s, ans_r, ap)
            If PlanEx_Main.GBlock_KzWinkel(ans_s, ans_r, kl) = 0 Or PlanEx_Main.GBlock_KzWinkel(ans_s, ans_r, kl) = 2 Or PlanEx_Main.GBlock_KzWinkel(ans_s, ans_r, kl) = 3 Then
                y = "O"
            Else
                y = "W"
            End If
        End If


        '   testen ob Anfang von Fahrstrasse und Gleis-Winkel und nachfolgend belegtes Gleis
        '   (und guter Weichen-Ausrichtung) in Richtung Westen oder Osten (Konfliktbetrach)  

        Select Case Winkel
            Case "O"
                If y = "W" Then
                    KorrFolgeEnd = 2
                End If

            Case "W"
                If y = "O" Then
                    KorrFolgeEnd = 2
                End If
        End Select

    End Sub


    '------------------------------------------------------------------------------------
    '   S T E U E R   S T R E C K E N

    Private Sub P20_SteuerStrecken()

        '   E R M I T T E L N :     Alle möglichen "Ziele" und "Konflikt-Ziele" zur "Anzeige"  
        '                           und "Kalkulation" definieren

        PlanEx_Main.P62_ZielKonflikteErmitteln()

        '   E R M I T T E L N :     Alle "Ziele" und "Konflikt-Ziele" zur "Kalkulation" definieren  
        P21_ZieleUndKonflikteErmitteln()

        '   E R M I T T E L N :     Anzahl der Steuerstrecken mit  Prioritäts-Status = TRUE  
        '                           entspricht der Anzahl der Steueraufträge (muß vor "SteuerStr". definiert werden)  
        P22_AnzPrioErmitteln()

        '   D E F I N I E R E N:    SteuerStrecke in BESETZT - Statusbereich  
        P23_BesetztSchleifeDefinieren()
        ' A failed busy loop stops the chain, so the release steps and the display never run on
        ' incomplete data.
        If KzFehler = True Then Exit Sub

        '   D E F I N I E R E N:    FreigabeSchleife in FREIGABE - Statusbereich  
        P24_FreigabeSchleifeDefinieren()

        '   D E F I N I E R E N:    SteuerStrecke in FREIGABE - Statusbereich  
        P25_SteuerStreckeDefinieren()
        If KzFehler = True Then Exit Sub

        '   A N Z E I G E N      der BLOCK - STEUERSTRECKEN

        P40_AnzeigeSteuStr()

    End Sub

    '------------------------------------------------------------------------------------
    '   E R M I T T E L N :     Alle "Ziele" und "Konflikt-Ziele" zur "Kalkulation" definieren  
    '                           Anzahl der "Ziele" und deren Konfliktziele und "Ziel-Gleise" festlegen

    Private Sub P21_ZieleUndKonflikteErmitteln()

        ' This collects the distinct targets and conflict targets over all DiPla entries. Each
        ' newly seen target gets the next consecutive track index. Entries already set to
        ' something other than 255 keep their number.
        Dim StaKonflTabIndex As Int16
        Dim StaKonflGleisIndex As Byte
        Dim StaKonflGleisIndexK As Byte
        Dim StaKonfliktIndex As Int16

        Dim u1, u2 As Byte

        StaKonflGleisIndex = 0
        StaKonflGleisIndexK = 0
        PlanEx_Main.AnzZiele = 0
        PlanEx_Main.AnzZielKonflikte = 0

        ' The tables hold 26 targets (0 to 25) and 677 conflict targets (0 to 676), so the
        ' incoming indices must stay within these ranges.
        For StaKonfliktIndex = 0 To 25
            ZielTab(StaKonfliktIndex) = False
        Next StaKonfliktIndex

        For StaKonfliktIndex = 0 To 676
            ZielKonfliktTab(StaKonfliktIndex) = False
        Next StaKonfliktIndex

        For u1 = 0 To PlanEx_Main.DiPla_Index - 1
            For u2 = 0 To 7
                ' 255 ends an entry's target list, which allows at most 8 targets per entry.
                If PlanEx_Main.DiPla_ZielGleise(u1, u2) = 255 Then Exit For

                StaKonflTabIndex = PlanEx_Main.DiPla_ZielGleise(u1, u2)

                ' Counting happens only on first sight. For example, targets 3, 7, 3 give AnzZiele
                ' = 2 and track indices 0 and 1.
                If ZielTab(StaKonflTabIndex) = False Then PlanEx_Main.AnzZiele = PlanEx_Main.AnzZiele + 1
                ZielTab(StaKonflTabIndex) = True

                If PlanEx_Main.StaZi_Gleis_S(StaKonflTabIndex) = 255 Then
                    PlanEx_Main.StaZi_Gleis_S(StaKonflTabIndex) = StaKonflGleisIndex
                    StaKonflGleisIndex = StaKonflGleisIndex + 1
                End If

                For StaKonfliktIndex = 0 To 25
                    ' 999 ends a target's conflict list, which allows at most 26 conflicts.
                    If PlanEx_Main.DiPla_WeiStraKonflikte(u1, u2, StaKonfliktIndex) = 999 Then Exit For

                    StaKonflTabIndex = PlanEx_Main.DiPla_WeiStraKonflikte(u1, u2, StaKonfliktIndex)

                    If ZielKonfliktTab(StaKonflTabIndex) = False Then PlanEx_Main.AnzZielKonflikte = PlanEx_Main.AnzZielKonflikte + 1
                    ZielKonfliktTab(StaKonflTabIndex) = True

                    If PlanEx_Main.StaZi_Gleis_K(StaKonflTabIndex) = 255 Then
                        PlanEx_Main.StaZi_Gleis_K(StaKonflTabIndex) = StaKonflGleisIndexK
                        StaKonflGleisIndexK = StaKonflGleisIndexK + 1
                    End If
                Next StaKonfliktIndex
            Next u2
        Next u1

    End Sub

    '------------------------------------------------------------------------------------
    '   E R M I T T E L N :     Anzahl der Steuerstrecken mit  Prioritäts-Status = TRUE  
    '                           entspricht der Anzahl der Steueraufträge (muß vor "SteuerStr". definiert werden)

    Private Sub P22_AnzPrioErmitteln()

        Dim u3 As Byte

        ' This must run before the control sections are defined, because AnzPrio gives the number
        ' of control jobs.
        AnzPrio = 0

        For u3 = 0 To PlanEx_Main.DiPla_Index - 1
            If PlanEx_Main.DiPla_Prioritaet(u3) = True Then
                AnzPrio = AnzPrio + 1
            End If
        Next u3

        ' KzPrio is only ever set to True here. If it was already True, it stays True even when no
        ' priority route is found.
        If AnzPrio > 0 Then PlanEx_Main.KzPrio = True

    End Sub

End Class
