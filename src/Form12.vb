''' <summary>
''' The tuning dialog shown after a test print: how far the printed square lies off its place, in
''' millimetres. clsPrint and the Editor add "tuning" x and y to the printer margins, each under
''' its own registry name.
''' </summary>
Public Class Form12
    ''' <summary>The registry name of the part that opened the dialog: the Editor sets its own.</summary>
    Friend tuningName As String = regName

    Private Sub Form12_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NumericUpDown1.Value = Val(GetSetting(tuningName, "tuning", "x", 0))
        NumericUpDown2.Value = Val(GetSetting(tuningName, "tuning", "y", 0))
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SaveSetting(tuningName, "tuning", "x", CStr(NumericUpDown1.Value))
        SaveSetting(tuningName, "tuning", "y", CStr(NumericUpDown2.Value))
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
