Imports System.Reflection

''' <summary>
''' Reaches the program's private handlers and fields, so tests go through the forms' own code.
''' </summary>
Module Privates
    Private Const all As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    Function Run(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Dim type As Type = If(TypeOf target Is Type, target, target.GetType)
        Do Until type.GetMethod(name, all) IsNot Nothing
            type = type.BaseType
        Loop
        Try
            Return type.GetMethod(name, all).Invoke(If(TypeOf target Is Type, Nothing, target), args)
        Catch ex As TargetInvocationException
            System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Return Nothing
        End Try
    End Function

    Function Field(ByVal target As Object, ByVal name As String) As Object
        Dim type As Type = target.GetType
        Do Until type.GetField(name, all) IsNot Nothing OrElse type.GetProperty(name, all) IsNot Nothing
            type = type.BaseType
        Loop
        If type.GetField(name, all) IsNot Nothing Then Return type.GetField(name, all).GetValue(target)
        Return type.GetProperty(name, all).GetValue(target)
    End Function

    ''' <summary>
    ''' Runs action with a browser that writes down each address it is handed, and returns them
    ''' once the first has come, or none after 5 seconds.
    ''' </summary>
    Function Browsed(ByVal action As Action) As String()
        Dim browser As String = IO.Path.Combine(IO.Path.GetTempPath, "browser-" & Guid.NewGuid.ToString)
        IO.Directory.CreateDirectory(browser)
        IO.File.WriteAllText(IO.Path.Combine(browser, "xdg-open"), "#!/bin/sh" & vbLf & "printf '%s\n' ""$1"" >> """ & browser & "/url""" & vbLf)
        Process.Start("chmod", "+x " & IO.Path.Combine(browser, "xdg-open")).WaitForExit()
        Dim searchPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", browser & ":" & searchPath)
        action()
        Environment.SetEnvironmentVariable("PATH", searchPath)
        Dim url As String = IO.Path.Combine(browser, "url")
        For wait As Integer = 1 To 50
            If IO.File.Exists(url) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Threading.Thread.Sleep(200)
        Return If(IO.File.Exists(url), IO.File.ReadAllLines(url), {})
    End Function

    ''' <summary>
    ''' Answers the printer dialog that action opens with its OK button. The document prints into
    ''' the controller returned instead of the printer, so a test sees what would be printed.
    ''' </summary>
    Function PrinterChosen(ByVal action As Action) As Drawing.Printing.PreviewPrintController
        Dim printer As New Drawing.Printing.PreviewPrintController
        prin.PrintController = printer
        Using New Dialogs(New Action(Of Form)(Sub(window) Run(Field(window, "owner"), "OnClickOkButton", Nothing, EventArgs.Empty)))
            action()
        End Using
        Return printer
    End Function
End Module
