''' <summary>
''' Meldung zur Versionskontrolle (P96): Text nach Form12_Automatic.Ftext, Details (Form25) nur bei
''' FDetails.
''' </summary>
Public Class Form24

    ''' <summary>
    ''' Builds the version-check message from the code in Form12_Automatic.Ftext, always appends the
    ''' closing sentence, and shows the details button only when Form12_Automatic.FDetails is set;
    ''' that button opens Form25 modally.
    ''' </summary>
    Private Sub Form24_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Bloecke() As String = {"Gleis", "Signal/Kennlicht", "Steuer", "Segment-Router"}
        Select Case Form12_Automatic.Ftext
            Case 1
                Label1.Text = "Die geladene Anlage wurde nicht exportiert! Nur exportierte Anlagen lassen sich automatisieren."
            Case 2 To 5
                ' Codes 2 to 5 map to Bloecke 0 to 3, so code 3 names "Signal/Kennlicht" blocks.
                Label1.Text = "In der EEP-Anlage sind nicht so viele Versionskontrollen für " & Bloecke(Form12_Automatic.Ftext - 2) & "-Blöcke vorhanden, wie exportiert wurden!"
            Case 6 To 9
                ' Codes 6 to 9 map to Bloecke 0 to 3 the same way, so code 9 names
                ' "Segment-Router".
                Label1.Text = "Die Versionskontrolle eines " & Bloecke(Form12_Automatic.Ftext - 6) & "-Blockes in der EEP-Anlage passt nicht zur geladenen Anlage!"
        End Select
        ' Any code outside 1 to 9 gets this sentence after whatever text Label1 already held.
        Label1.Text &= " Eine Automatisierung ist so nicht möglich."
        Button2.Visible = Form12_Automatic.FDetails
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim F25 As New Form25
        F25.ShowDialog()
    End Sub

End Class
