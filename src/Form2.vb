Public Class Form2
    ''' <summary>
    ''' Set once closing has handed over to Form1.Ender, whose own Form2.Close comes back here.
    ''' </summary>
    Dim leaving As Boolean = False

    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        NumericUpDown1.Maximum = Screen.AllScreens.Length - 1
        NumericUpDown1.Value = Form1.primary
    End Sub

    Private Sub TickRate_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged
        ' Starter applies the new rate when it next builds the scene.
        If RadioButton1.Checked Then Form1.Fps3612 = 1
        If RadioButton2.Checked Then Form1.Fps3612 = 2
        If RadioButton3.Checked Then Form1.Fps3612 = 3
    End Sub

    Private Sub Order_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged, RadioButton5.CheckedChanged, RadioButton6.CheckedChanged
        If RadioButton4.Checked Then Form1.randm = 0
        If RadioButton5.Checked Then Form1.randm = 1
        If RadioButton6.Checked Then Form1.randm = 2
    End Sub

    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        ' The screen is chosen when Form1 starts, so a change shows from the next start.
        Form1.primary = NumericUpDown1.Value
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        FontDialog1.Font = Form1.tb.Font
        If FontDialog1.ShowDialog(Me) = DialogResult.OK Then Form1.tb.Font = FontDialog1.Font
    End Sub

    Private Sub Form2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Form1 is disabled in config mode, so closing this form is the way out: Ender saves the
        ' settings and ends the program.
        If leaving Then Exit Sub
        leaving = True
        Form1.Ender()
    End Sub
End Class
