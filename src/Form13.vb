Public Class Form13
    Private P As PlanEx_Main = New PlanEx_Main

    Private KzBauplan As Boolean

    Private Sub Form13_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Offsets are kept on PlanEx_Main so positions can be shifted against the 1024x768 layout;
        ' a 1280-pixel-wide picture gives DiffBreite 256.
        PlanEx_Main.DiffBreite = PlanEx_Main.BildBreite - 1024  'Breite im Vergleich zum Normwert 1024
        PlanEx_Main.DiffHöhe = PlanEx_Main.BildHöhe - 768       'Höhe im Vergleich zum Normwert 768

        Dim pos As System.Drawing.Point  'Position zur Anzeige des Fensters
        ' The x coordinate grows with the extra width, so the window keeps its place relative to
        ' the right edge; with DiffBreite 256 it opens at x = 680, y = 200.
        pos = New Point(424 + PlanEx_Main.DiffBreite, 200)  'Anzeige fast rechts
        Me.Location = pos                       'Anzeige an die neue Posi
        '---------------------------------------------------------------------

        P01_AnzeigenVorbereiten()
        ' The list columns must exist before P02 adds rows, because P03 sets the alignment of
        ' columns 1 and 2.
        P02_AnzeigeDurchfuehren()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' KzBauplan is set only by P02, so Form14 opens only when the shown cell is built; for a
        ' free cell the click just beeps.
        If KzBauplan = False Then
            Beep()
            Exit Sub
        End If

        ' Using disposes the modal Form14 once its dialog closes.
        Using Wechsel As Form14 = New Form14
            Wechsel.ShowDialog()
        End Using
    End Sub

    Private Sub P01_AnzeigenVorbereiten()
        With Me.ListView1
            .Clear()
            ' The first column has zero width, so the row number that P03 stores as the item text
            ' stays hidden and only the two named columns show.
            .Columns.Add("", 0, HorizontalAlignment.Center)
            .Columns.Add("Eigenschaft", 0220, HorizontalAlignment.Center)
            .Columns.Add("Wert", 0221, HorizontalAlignment.Center)
        End With
    End Sub

    Private Sub P02_AnzeigeDurchfuehren()
        Dim i, z, j, k, kz As Byte
        Dim dz As Decimal
        Dim st As String
        Dim w As Short
        Dim Ziffer As Short
        Dim Eigenschaft, Wert As String
        Dim SymbolTyp As Byte

        'Anzeigen der Plankoordinaten:
        Dim Posx, Posy As Byte

        Posx = PlanEx_Main.Posx
        Posy = PlanEx_Main.Posy

        ' Combines the coordinates into one number at 101 per row; Posy 3 and Posx 7 give 310.
        Ziffer = Posy * 101 + Posx
        Me.TextBox3.Text = Ziffer.ToString
        Me.TextBox1.Text = PlanEx_Main.Posx.ToString
        Me.TextBox2.Text = PlanEx_Main.Posy.ToString

        '------------------------------------------------------------------------
        Eigenschaft = "Status"
        '----------------------------------------------
        If PlanEx_Main.GlAnl_GleisSymbol(Posx, Posy) <> 255 Then
            ' A symbol value other than 255 marks the cell as built, which enables Button2's
            ' dialog and shows its text in black.
            Wert = "bebaut"
            KzBauplan = True
            Me.Button2.ForeColor = Color.Black
        Else
            ' For a free cell only the status row is written and the method returns early, so no
            ' other property rows appear and Button2 is greyed out.
            Wert = "f r e i, unbebaut"
            P03_ZeileEinfuegen(1, Eigenschaft, Wert)
            KzBauplan = False
            Me.Button2.ForeColor = Color.Gray
            Exit Sub
        End If
        P03_ZeileEinfuegen(1, Eigenschaft, Wert)
        '------------------------------------------------------------------------
        Eigenschaft = "Symbol"
        '----------------------------------------------
        Wert = PlanEx_Main.GlAnl_GleisSymbol(Posx, Posy).ToString
        P03_ZeileEinfuegen(2, Eigenschaft, Wert)
        '------------------------------------------------------------------------
        Eigenschaft = "Ausrichtung"
        '----------------------------------------------
        Wert = PlanEx_Main.GlAnl_Ausrichtung(Posx, Posy).ToString
        ' Only values 0, 1 and 2 get their own label; any other value is shown as east/left.
        Select Case (PlanEx_Main.GlAnl_Ausrichtung(Posx, Posy))
            Case 0
                Wert = Wert + " (west/links)"
            Case 1
                Wert = Wert + " (west/rechts)"
            Case 2
                Wert = Wert + " (ost/rechts)"
            Case Else
                Wert = Wert + " (ost/links)"
        End Select
        P03_ZeileEinfuegen(3, Eigenschaft, Wert)
        '------------------------------------------------------------------------
        Eigenschaft = "Start-Ziel-Gleis"
        '----------------------------------------------
        If PlanEx_Main.GlAnl_StartZiel(Posx, Posy) = 255 Then
            Wert = "nein"
        Else
            Dim stz As Byte
            ' Adding 65 turns index 0 into character code 65, so 0 shows as "A", 1 as "B" and so
            ' on; 255 means no start/target track.
            stz = PlanEx_Main.GlAnl_StartZiel(Posx, Posy) + 65
            Wert = Chr(stz)
        End If
        P03_ZeileEinfuegen(4, Eigenschaft, Wert)
        '------------------------------------------------------------------------
        Eigenschaft = "Start-Ziel-Gleis zugeordnet"
        '----------------------------------------------
        If PlanEx_Main.GlAnl_Ziel(Posx, Posy) = False Then
            Wert = "nein"
        Else
            Wert = "ja"
        End If
        P03_ZeileEinfuegen(5, Eigenschaft, Wert)
        '------------------------------------------------------------------------
        Eigenschaft = "Gleis-Nummer(n)"
        '---------------------------------------------------
        Wert = PlanEx_Main.GlAnl_GleisNummer(Posx, Posy).ToString
        ' w starts at the cell's first track number and is raised by one for each further number
        ' listed.
        w = PlanEx_Main.GlAnl_GleisNummer(Posx, Posy)
        ' Symbols below 12 take their track count from GlSym_AnzGlTyp; with first number 20 and a
        ' count of 3 the row shows "20,21,22".
        If PlanEx_Main.GlAnl_GleisSymbol(Posx, Posy) < 12 Then
            For i = 1 To PlanEx_Main.GlSym_AnzGlTyp(PlanEx_Main.GlAnl_GleisSymbol(Posx, Posy)) - 1
                w = w + 1
                Wert = Wert + ","
                Wert = Wert + w.ToString
            Next i
        Else
            ' Other symbols add one number for each leading non-zero entry of GlSym_BahnstGlTeile,
            ' stopping at the first zero; entries 1 and 2 set and entry 3 zero give "20,21,22".
            For i = 1 To 9
                If PlanEx_Main.GlSym_BahnstGlTeile(i) = 0 Then
                    Exit For
                End If
                w = w + 1
                Wert = Wert + ","
                Wert = Wert + w.ToString
            Next i
        End If
        P03_ZeileEinfuegen(6, Eigenschaft, Wert)
        '------------------------------------------------------------------------
        Eigenschaft = "Weiche-Nr."
        '---------------------------------------------------
        If PlanEx_Main.GlAnl_LfdWeicheId(Posx, Posy) = 0 Then
            Wert = "keine Weiche"
        Else
            w = PlanEx_Main.GlAnl_LfdWeicheId(Posx, Posy)
            ' The symbol minus 4 picks how many consecutive switch numbers belong to the cell:
            ' symbols 4 to 7 have one, symbol 9 has two, and any other symbol has four.
            Select Case (PlanEx_Main.GlAnl_GleisSymbol(Posx, Posy) - 4)
                Case 0, 1, 2, 3
                    kz = 1
                Case 5
                    kz = 2
                Case Else
                    kz = 4
            End Select

            ' With Id 15 and symbol 9 the row reads "15,16"; when kz is 1 the loop below does not
            ' run and only the Id is shown.
            Wert = PlanEx_Main.GlAnl_LfdWeicheId(Posx, Posy).ToString
            '-------------------------------------------------------------
            For i = 2 To kz
                w = w + 1
                Wert = Wert + ","
                Wert = Wert + w.ToString
            Next i
        End If
        P03_ZeileEinfuegen(7, Eigenschaft, Wert)
        '------------------------------------------------------------------------
        Eigenschaft = "WeichenStrasse"
        '---------------------------------------------------
        If PlanEx_Main.GlAnl_ZielKonflikt(Posx, Posy) = True Then
            Wert = "ja"
        Else
            Wert = "nein"
        End If
        P03_ZeileEinfuegen(8, Eigenschaft, Wert)
        '------------------------------------------------------------------------
        Eigenschaft = "Kontakt-Pos. bei WeichenStrasse"
        ' This row shows fixed text that does not depend on the cell.
        Wert = "im Konflikt auslösenden Ziel"
        '---------------------------------------------------
        P03_ZeileEinfuegen(9, Eigenschaft, Wert)
        '------------------------------------------------------------------------
        Eigenschaft = "Rel. Start-Adresse Länge"
        '---------------------------------------------------
        k = Posx - PlanEx_Main.Glx_Low
        ' The column offset from Glx_Low is multiplied by GlAnl_LaengeObj and divided by 100; a
        ' length of 250 and offset 4 give 10.00.
        dz = (PlanEx_Main.GlAnl_LaengeObj * k) / 100
        ' The format always shows two decimal places.
        Wert = dz.ToString("###0.00")
        P03_ZeileEinfuegen(10, Eigenschaft, Wert)
        '------------------------------------------------------------------------
        Eigenschaft = "Rel. Start-Adresse Breite"
        '---------------------------------------------------
        k = Posy - PlanEx_Main.Gly_Low
        ' Each row below Gly_Low adds 4.5, so an offset of 2 gives 9.00.
        dz = 4.5 * k
        Wert = dz.ToString("###0.00")
        P03_ZeileEinfuegen(11, Eigenschaft, Wert)
        '------------------------------------------------------------------------
        Eigenschaft = "Fehler-Nr."
        '---------------------------------------------------
        If PlanEx_Main.GlAnl_FehlerNr(Posx, Posy) = 0 Then
            Wert = "fehlerfrei"
        Else
            Wert = PlanEx_Main.GlAnl_FehlerNr(Posx, Posy).ToString
        End If
        P03_ZeileEinfuegen(12, Eigenschaft, Wert)
        '------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Adds one row: z becomes the item text in the hidden first column, and the two strings fill
    ''' the property and value columns; the arguments are only read.
    ''' </summary>
    Private Sub P03_ZeileEinfuegen(ByRef z As Byte, ByRef SpEigenschaft As String, ByRef SpWert As String)
        With Me.ListView1
            Dim zeile As New ListViewItem(CStr(z))

            ' Columns 1 and 2 are created centered in P01 and are switched to left alignment here,
            ' on every row added.
            Me.ListView1.Columns(1).TextAlign = HorizontalAlignment.Left
            Me.ListView1.Columns(2).TextAlign = HorizontalAlignment.Left

            zeile.SubItems.Add(SpEigenschaft)
            zeile.SubItems.Add(SpWert)
            Me.ListView1.Items.Add(zeile)
        End With
    End Sub

    ''' <summary>
    ''' Splits KontaktBits into its set bits 1, 2, 4, 8, 16 and 32, marks them as positions 1 to 6
    ''' and appends those positions to Liste, separated by commas; Liste is not cleared first.
    ''' </summary>
    Private Sub P04_KontaktPositionenErmitteln(ByVal KontaktBits As Byte, ByRef Liste As String)
        Dim i, j As Byte
        Dim Zeichen As Integer
        ' Only indices 1 to 6 are used, one flag for each bit value.
        Dim ka(6) As Boolean
        ' j counts the positions already written, so a comma is put only between entries.
        j = 0
        For i = 1 To 6
            ka(i) = False
        Next i

        Do
            Zeichen = KontaktBits
            ' The largest remaining bit value is taken off first; 37 becomes 5 after 32, then 1
            ' after 4, then 0, which marks positions 6, 3 and 1.
            If Zeichen > 31 Then
                ka(6) = True
                KontaktBits = KontaktBits - 32
            ElseIf Zeichen > 15 Then
                ka(5) = True
                KontaktBits = KontaktBits - 16
            ElseIf Zeichen > 7 Then
                ka(4) = True
                KontaktBits = KontaktBits - 8
            ElseIf Zeichen > 3 Then
                ka(3) = True
                KontaktBits = KontaktBits - 4
            ElseIf Zeichen > 1 Then
                ka(2) = True
                KontaktBits = KontaktBits - 2
            Else
                ka(1) = True
                KontaktBits = KontaktBits - 1
            End If
        Loop Until KontaktBits = 0

        ' Positions are written in rising order whatever order the bits were found in, so 37
        ' yields "1,3,6".
        For i = 1 To 6
            If ka(i) = True Then
                If j > 0 Then
                    Liste = Liste + ","
                End If
                Liste = Liste + i.ToString
                j = j + 1
            End If
        Next i
    End Sub


End Class
