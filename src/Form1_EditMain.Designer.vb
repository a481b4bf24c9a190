<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1_EditMain
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.HScrollBar3 = New System.Windows.Forms.HScrollBar
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.Button16 = New System.Windows.Forms.Button
        Me.Button17 = New System.Windows.Forms.Button
        Me.Button18 = New System.Windows.Forms.Button
        Me.Button19 = New System.Windows.Forms.Button
        Me.Button20 = New System.Windows.Forms.Button
        Me.Button25 = New System.Windows.Forms.Button
        Me.Button26 = New System.Windows.Forms.Button
        Me.Button27 = New System.Windows.Forms.Button
        Me.Button28 = New System.Windows.Forms.Button
        Me.Button33 = New System.Windows.Forms.Button
        Me.Button34 = New System.Windows.Forms.Button
        Me.Button35 = New System.Windows.Forms.Button
        Me.Button36 = New System.Windows.Forms.Button
        Me.Button37 = New System.Windows.Forms.Button
        Me.Button38 = New System.Windows.Forms.Button
        Me.Button39 = New System.Windows.Forms.Button
        Me.Button40 = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Text = "GroupBox4"
        '
        'GroupBox5
        '
        Me.GroupBox5.Location = New System.Drawing.Point(12, 40)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Text = "GroupBox5"
        '
        'PictureBox8
        '
        Me.PictureBox8.Location = New System.Drawing.Point(12, 68)
        Me.PictureBox8.Name = "PictureBox8"
        '
        'HScrollBar3
        '
        Me.HScrollBar3.Location = New System.Drawing.Point(12, 96)
        Me.HScrollBar3.Name = "HScrollBar3"
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Location = New System.Drawing.Point(12, 124)
        Me.VScrollBar1.Name = "VScrollBar1"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 152)
        Me.Button1.Name = "Button1"
        Me.Button1.Text = "Button1"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(12, 180)
        Me.Button2.Name = "Button2"
        Me.Button2.Text = "Button2"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(12, 208)
        Me.Button3.Name = "Button3"
        Me.Button3.Text = "Button3"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(12, 236)
        Me.Button4.Name = "Button4"
        Me.Button4.Text = "Button4"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(12, 264)
        Me.Button5.Name = "Button5"
        Me.Button5.Text = "Button5"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(12, 292)
        Me.Button6.Name = "Button6"
        Me.Button6.Text = "Button6"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(12, 320)
        Me.Button7.Name = "Button7"
        Me.Button7.Text = "Button7"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(12, 348)
        Me.Button8.Name = "Button8"
        Me.Button8.Text = "Button8"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(12, 376)
        Me.Button9.Name = "Button9"
        Me.Button9.Text = "Button9"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(12, 404)
        Me.Button10.Name = "Button10"
        Me.Button10.Text = "Button10"
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(12, 432)
        Me.Button11.Name = "Button11"
        Me.Button11.Text = "Button11"
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(12, 460)
        Me.Button12.Name = "Button12"
        Me.Button12.Text = "Button12"
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(12, 488)
        Me.Button16.Name = "Button16"
        Me.Button16.Text = "Button16"
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(12, 516)
        Me.Button17.Name = "Button17"
        Me.Button17.Text = "Button17"
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(12, 544)
        Me.Button18.Name = "Button18"
        Me.Button18.Text = "Button18"
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(12, 572)
        Me.Button19.Name = "Button19"
        Me.Button19.Text = "Button19"
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(12, 600)
        Me.Button20.Name = "Button20"
        Me.Button20.Text = "Button20"
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(12, 628)
        Me.Button25.Name = "Button25"
        Me.Button25.Text = "Button25"
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(12, 656)
        Me.Button26.Name = "Button26"
        Me.Button26.Text = "Button26"
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(12, 684)
        Me.Button27.Name = "Button27"
        Me.Button27.Text = "Button27"
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(12, 712)
        Me.Button28.Name = "Button28"
        Me.Button28.Text = "Button28"
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(12, 740)
        Me.Button33.Name = "Button33"
        Me.Button33.Text = "Button33"
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(12, 768)
        Me.Button34.Name = "Button34"
        Me.Button34.Text = "Button34"
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(12, 796)
        Me.Button35.Name = "Button35"
        Me.Button35.Text = "Button35"
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(12, 824)
        Me.Button36.Name = "Button36"
        Me.Button36.Text = "Button36"
        '
        'Button37
        '
        Me.Button37.Location = New System.Drawing.Point(12, 852)
        Me.Button37.Name = "Button37"
        Me.Button37.Text = "Button37"
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(12, 880)
        Me.Button38.Name = "Button38"
        Me.Button38.Text = "Button38"
        '
        'Button39
        '
        Me.Button39.Location = New System.Drawing.Point(12, 908)
        Me.Button39.Name = "Button39"
        Me.Button39.Text = "Button39"
        '
        'Button40
        '
        Me.Button40.Location = New System.Drawing.Point(12, 936)
        Me.Button40.Name = "Button40"
        Me.Button40.Text = "Button40"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 964)
        Me.TextBox1.Name = "TextBox1"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(12, 992)
        Me.TextBox2.Name = "TextBox2"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(12, 1020)
        Me.TextBox3.Name = "TextBox3"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(12, 1048)
        Me.TextBox4.Name = "TextBox4"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(12, 1076)
        Me.TextBox5.Name = "TextBox5"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(12, 1104)
        Me.TextBox6.Name = "TextBox6"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(12, 1132)
        Me.TextBox7.Name = "TextBox7"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(12, 1160)
        Me.TextBox8.Name = "TextBox8"
        '
        'Form1_EditMain
        '
        Me.ClientSize = New System.Drawing.Size(400, 1200)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.PictureBox8)
        Me.Controls.Add(Me.HScrollBar3)
        Me.Controls.Add(Me.VScrollBar1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.Button20)
        Me.Controls.Add(Me.Button25)
        Me.Controls.Add(Me.Button26)
        Me.Controls.Add(Me.Button27)
        Me.Controls.Add(Me.Button28)
        Me.Controls.Add(Me.Button33)
        Me.Controls.Add(Me.Button34)
        Me.Controls.Add(Me.Button35)
        Me.Controls.Add(Me.Button36)
        Me.Controls.Add(Me.Button37)
        Me.Controls.Add(Me.Button38)
        Me.Controls.Add(Me.Button39)
        Me.Controls.Add(Me.Button40)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox8)
        Me.Name = "Form1_EditMain"
        Me.Text = "Gleisplan-Editor"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents HScrollBar3 As System.Windows.Forms.HScrollBar
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents Button26 As System.Windows.Forms.Button
    Friend WithEvents Button27 As System.Windows.Forms.Button
    Friend WithEvents Button28 As System.Windows.Forms.Button
    Friend WithEvents Button33 As System.Windows.Forms.Button
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents Button35 As System.Windows.Forms.Button
    Friend WithEvents Button36 As System.Windows.Forms.Button
    Friend WithEvents Button37 As System.Windows.Forms.Button
    Friend WithEvents Button38 As System.Windows.Forms.Button
    Friend WithEvents Button39 As System.Windows.Forms.Button
    Friend WithEvents Button40 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
End Class
