Public Class Form6

    ''' <summary>
    ''' Block dialog of P30, which fills TextBox1-6 (source x/y range, target cell) before
    ''' ShowDialog. Closing without "Ausführen" leaves Block_Funkt 0: nothing is changed.
    ''' </summary>
    Private Sub Form6_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Block_Funkt = 0
        Block_ZielBerLoeschen = False
    End Sub

    ''' <summary>
    ''' Block_Funkt: 1 move, 5 copy; plus 1 horizontal mirror (P35), plus 2 vertical mirror (P36),
    ''' plus 3 both. The target range has the size of the source, starting at the target cell.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Funkt As Byte

        ' Der Zielbereich muss im Gleisplan (0..100) liegen
        If BloZix + Blockx_High - Blockx_Low > 100 Or BloZiy + Blocky_High - Blocky_Low > 100 Then
            MessageBox.Show("Der Zielbereich liegt nicht vollständig im Gleisplan!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        BloZielx_Low = BloZix
        BloZielx_High = CByte(BloZix + Blockx_High - Blockx_Low)
        BloZiely_Low = BloZiy
        BloZiely_High = CByte(BloZiy + Blocky_High - Blocky_Low)

        If RadioButton1.Checked Then Funkt = 1 Else Funkt = 5
        If CheckBox1.Checked Then Funkt = CByte(Funkt + 1)
        If CheckBox2.Checked Then Funkt = CByte(Funkt + 2)
        Block_Funkt = Funkt
        Block_ZielBerLoeschen = CheckBox3.Checked
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Block_Funkt = 0
        Me.Close()
    End Sub

End Class
