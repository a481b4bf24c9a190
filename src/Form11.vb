''' <summary>
''' Shows the result of an export and opens details for one control circuit at a time. The load
''' handler builds the label text once from shared values. Three buttons each pass a circuit letter
''' to P01, which stores it in a shared field before opening Form15 modally.
''' </summary>
Public Class Form11

    ''' <summary>
    ''' Was der Export geschrieben hat: Gleisblöcke (Anlage_Version 51), Steuerblöcke je Kreis, Kontakte.
    ''' </summary>
    Private Sub Form11_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = "Die Anlage """ & GlAnl_Name & """ wurde exportiert." & vbCrLf & vbCrLf &
            "Gleisblöcke: " & Mid(Anlage_Version, 51, 2) & vbCrLf &
            "Steuerblöcke: SKS " & AnzBl_SKS & ", SKR " & AnzBl_SKR & ", SKM " & AnzBl_Main & vbCrLf &
            "Kontakte: " & Tak_Index
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>Details eines Steuerkreises in Form15: "S" stellen, "R" lösen, "M" Master.</summary>
    Private Sub P01_DetailsZeigen(ByVal Kreis As Char)
        ' The letter goes through a shared field rather than a parameter, so it is written before
        ' Form15 is created. ShowDialog then blocks until that form closes.
        AnzSKDetails = Kreis
        Dim DialogBox15 As New Form15
        DialogBox15.ShowDialog()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        P01_DetailsZeigen("S"c)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        P01_DetailsZeigen("R"c)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        P01_DetailsZeigen("M"c)
    End Sub

End Class
