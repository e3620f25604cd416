Imports System.Reflection

''' <summary>
''' Answers the modal windows the program opens while a test runs, in the order they appear: a
''' DialogResult closes a message box or dialog with it, a String is the file name typed into a
''' file dialog, and an Action(Of Form) gets the window itself (and must close it). Seen keeps the
''' text of each window answered: the message of a message box, the title of any other.
''' </summary>
Class Dialogs
    Implements IDisposable

    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly answers As New Queue(Of Object)
    Private ReadOnly answered As New HashSet(Of Form)
    Private WithEvents timer As New Timer With {.Interval = 50}
    Private Const all As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Sub New(ParamArray answers() As Object)
        For Each answer As Object In answers
            Me.answers.Enqueue(answer)
        Next
        timer.Start()
    End Sub

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        For Each window As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not window.Modal OrElse Not window.Visible OrElse answered.Contains(window) Then Continue For
            answered.Add(window)
            Dim message As FieldInfo = window.GetType.GetField("msgbox_text", all)
            Seen.Add(If(message Is Nothing, window.Text, message.GetValue(window)))
            Dim answer As Object = If(answers.Count > 0, answers.Dequeue, DialogResult.Cancel)
            If TypeOf answer Is String Then
                Dim dialog As Object = window.GetType.GetField("owner", all).GetValue(window)
                Dim fileName As FieldInfo = GetType(FileDialog).GetField("fileNameComboBox", all)
                CType(fileName.GetValue(dialog), ComboBox).Text = answer
                GetType(FileDialog).GetMethod("OnClickOpenSaveButton", all).Invoke(dialog, {Nothing, EventArgs.Empty})
            ElseIf TypeOf answer Is Action(Of Form) Then
                CType(answer, Action(Of Form))(window)
            Else
                window.DialogResult = answer
            End If
        Next
    End Sub

    ''' <summary>The answers no window took.</summary>
    ReadOnly Property Left As Integer
        Get
            Return answers.Count
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
