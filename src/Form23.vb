Public Class Form23

    ''' <summary>
    ''' Gleislänge in m: je Gleiszelle GlAnl_LaengeObj (cm), je Bahnsteigzelle die Summe der
    ''' Bahnsteigteile GlSym_BahnstGlTeile (m), wie P03 die Rahmenbreite rechnet.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim Gleise, Bahnst As Integer
        If Not Integer.TryParse(TextBox1.Text, Gleise) Or Not Integer.TryParse(TextBox2.Text, Bahnst) Then
            Beep()
            Exit Sub
        End If
        Dim Teile As Decimal = 0
        For i As Integer = 0 To 9
            Teile += GlSym_BahnstGlTeile(i)
        Next
        TextBox3.Text = ((Gleise * GlAnl_LaengeObj + Bahnst * Teile * 100) / 100).ToString("0.00")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class
