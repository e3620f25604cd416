''' <summary>
''' The registration dialog. OK stores the ID typed in under regName; Form2, Form14 and clsPrint
''' compare it with regNo.
''' </summary>
Public Class frmReg

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SaveSetting(regName, "editReg", "ID", TextBox1.Text)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
