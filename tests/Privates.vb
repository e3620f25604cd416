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
End Module
