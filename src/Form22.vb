Public Class Form22

    ' Zeigt Programmname und Version, wie das Programm sie selbst führt.
    Private Sub Form22_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = PlanEx_Main.Pgm_Version
        Label2.Text = "Anlagen-Version: " & Mid(PlanEx_Main.Anlage_Version, 1, 15)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class
