Public Class Form27

    ''' <summary>
    ''' Widersprüche, die P71 "G" in DiWid_* gesammelt hat: je Zeile Quelle gegen Ziel.
    ''' </summary>
    Private Sub Form27_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListBox1.Items.Clear()
        For i As Integer = 0 To DiWid_Index - 1
            ListBox1.Items.Add("Zeile " & DiWid_DiPlaZeiQ(i) & " [" & DiWid_DiPlaFilQ(i) & "]  -  Zeile " & DiWid_DiPlaZeiZ(i) & " [" & DiWid_DiPlaFilZ(i) & "]")
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class
