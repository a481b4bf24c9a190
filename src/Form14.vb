''' <summary>
''' Shows, for the plan cell Posx/Posy, its symbol and orientation, the sides ValiTab marks as
''' connected, and one list line per single track with number, type and length read for symbol s,
''' orientation a and track index i; Button1 closes the form.
''' </summary>
Public Class Form14

    ''' <summary>
    ''' Einzelgleise des bebauten Plan-Feldes Posx/Posy (aus Form13): Anschlüsse (ValiTab) und je
    ''' Einzelgleis Gleis-Nummer, Gleis-Typ und Länge aus den Block-Parametern.
    ''' </summary>
    Private Sub Form14_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim s As Byte = GlAnl_GleisSymbol(Posx, Posy)
        Dim a As Byte = GlAnl_Ausrichtung(Posx, Posy)
        Dim Seiten As String = ""
        Dim Anzahl As Integer = 1
        Dim k As Integer
        Dim i As Integer
        ' Each k from 0 to 5 names one side; an entry above zero adds that side.
        For k = 0 To 5
            If ValiTab(s, a, k) > 0 Then
                Select Case k
                    Case 0 : Seiten = Seiten & " West-Nord"
                    Case 1 : Seiten = Seiten & " West"
                    Case 2 : Seiten = Seiten & " West-Süd"
                    Case 3 : Seiten = Seiten & " Ost-Nord"
                    Case 4 : Seiten = Seiten & " Ost"
                    Case 5 : Seiten = Seiten & " Ost-Süd"
                End Select
            End If
        Next
        ListBox1.Items.Add("Feld " & Posx & "/" & Posy & ": Symbol " & s & ", Ausrichtung " & a)
        ListBox1.Items.Add("Anschlüsse:" & Seiten)
        ' Symbols 12 and above keep Anzahl at 1, so one track is listed.
        If s < 12 Then Anzahl = GlSym_AnzGlTyp(s)
        For i = 0 To Anzahl - 1
            ' Numbers count up from the cell's track number, e.g. 40 with Anzahl 3 gives 40, 41,
            ' 42.
            ListBox1.Items.Add("Gleis-Nr. " & (GlAnl_GleisNummer(Posx, Posy) + i) & ": Typ " & GBlock_GleisTyp(s, a, i) & ", Länge " & GBlock_Laenge(s, a, i))
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class
