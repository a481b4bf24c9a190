Public Class Form4

    ''' <summary>
    ''' Grunddaten, die der Export liest, nur für diesen Export: Gleisstil, Höhe, Wendeverzögerung,
    ''' Winkel, Oberleitung. Ein anderer Winkel bringt seine Zellenlänge und Blockparameter (P65) mit;
    ''' Form10 liest danach seine Steuerblock-Tabellen neu.
    ''' </summary>
    Private Sub Form4_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = GlAnl_StilId
        TextBox2.Text = GlAnl_GlHoehe.ToString
        TextBox3.Text = WendeVerzAuswahl.ToString
        ComboBox1.SelectedIndex = GlAnl_Winkel
        CheckBox1.Checked = GlAnl_Oberleitung
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Id, Hoehe, Verz As Short
        Dim StilIdx As Short
        If Not Short.TryParse(TextBox1.Text, Id) Or Not Short.TryParse(TextBox2.Text, Hoehe) Or Not Short.TryParse(TextBox3.Text, Verz) Or Id < 0 Or Verz < 0 Then
            Beep()
            Exit Sub
        End If
        GlAnl_StilId = Id.ToString("0000")
        P68_GleisStilBezErmitteln(GlAnl_StilId, GlAnl_Stil, StilIdx)
        GlAnl_GlHoehe = Hoehe
        WendeVerzAuswahl = Verz
        If GlAnl_Winkel <> CByte(ComboBox1.SelectedIndex) Then
            ' Wie bei einer neuen Anlage (P23): Zellenlänge und Blockparameter gehören zum Winkel.
            GlAnl_Winkel = CByte(ComboBox1.SelectedIndex)
            Select Case GlAnl_Winkel
                Case 0 : GlAnl_LaengeObj = 8048.84D
                Case 1 : GlAnl_LaengeObj = 4011.84D
                Case Else : GlAnl_LaengeObj = 2660.56D
            End Select
            P65_BlockParameterLesen()
        End If
        GlAnl_Oberleitung = CheckBox1.Checked
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
