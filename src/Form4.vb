Public Class Form4

    ''' <summary>
    ''' Grunddaten, die der Export liest, nur für diesen Export: Gleisstil, Höhe, Wendeverzögerung,
    ''' Winkel, Oberleitung. Form10 liest die Blockparameter danach neu, wenn der Winkel anders ist.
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
        If Not Short.TryParse(TextBox1.Text, Id) Or Not Short.TryParse(TextBox2.Text, Hoehe) Or Not Short.TryParse(TextBox3.Text, Verz) Or Id < 0 Or Verz < 0 Then
            Beep()
            Exit Sub
        End If
        GlAnl_StilId = Id.ToString("0000")
        GlAnl_GlHoehe = Hoehe
        WendeVerzAuswahl = Verz
        GlAnl_Winkel = CByte(ComboBox1.SelectedIndex)
        GlAnl_Oberleitung = CheckBox1.Checked
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
