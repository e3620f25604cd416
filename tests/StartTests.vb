<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    <Fact>
    Public Sub StartOpensForm2AndItsSettingsFromTheRegistry()
        Dim app As New WindowsApplication1.My.MyApplication
        Run(app, "OnCreateMainForm")
        Assert.IsType(Of Form2)(Field(app, "MainForm"))
        Assert.Equal(12, Form2.makemessTable.Rows.Count)
    End Sub
End Class
