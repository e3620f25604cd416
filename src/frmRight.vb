''' <summary>
''' The version information of ヘルプ > バージョン情報, taken from the assembly.
''' </summary>
Public Class frmRight

    Private Sub frmRight_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With My.Application.Info
            Label1.Text = .ProductName & vbCrLf & "バージョン " & .Version.ToString & vbCrLf & .Copyright
        End With
    End Sub
End Class
