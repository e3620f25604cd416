' Stand-in for HTML Help (hhctrl.ocx), the Windows DLL that shows .chm help files, which does not
' exist here. It hands the help file to the desktop as openPage hands a web page, and opens no
' help window of its own.
Friend Module hhctrl
    ''' <summary>Returns 0, as HtmlHelp does when it opens no window.</summary>
    Friend Function HTMLHelp(ByVal hwndCaller As Integer, ByVal pszFile As String, ByVal uCommand As Integer, ByVal dwData As Integer) As Integer
        openPage(pszFile)
        Return 0
    End Function
End Module
