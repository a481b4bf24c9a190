Public Class Form14

    ''' <summary>
    ''' Einzelgleise des bebauten Plan-Feldes Posx/Posy (aus Form13): Anschlüsse (ValiTab) und je
    ''' Einzelgleis Gleis-Nummer, Gleis-Typ und Länge aus den Block-Parametern.
    ''' </summary>
    Private Sub Form14_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim s As Byte = GlAnl_GleisSymbol(Posx, Posy), a As Byte = GlAnl_Ausrichtung(Posx, Posy)
        Dim Seiten As String = ""
        For k As Integer = 0 To 5
            If ValiTab(s, a, k) > 0 Then Seiten &= " " & {"West-Nord", "West", "West-Süd", "Ost-Nord", "Ost", "Ost-Süd"}(k)
        Next
        ListBox1.Items.Add("Feld " & Posx & "/" & Posy & ": Symbol " & s & ", Ausrichtung " & a)
        ListBox1.Items.Add("Anschlüsse:" & Seiten)
        For i As Integer = 0 To If(s < 12, GlSym_AnzGlTyp(s), 1) - 1
            ListBox1.Items.Add("Gleis-Nr. " & (GlAnl_GleisNummer(Posx, Posy) + i) & ": Typ " & GBlock_GleisTyp(s, a, i) & ", Länge " & GBlock_Laenge(s, a, i))
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class
