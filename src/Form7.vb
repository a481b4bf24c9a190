Public Class Form7

    ''' <summary>
    ''' Fault list of P52: ListBox1 holds one line per fault, filled before ShowDialog.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class
