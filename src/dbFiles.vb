''' <summary>
''' The database file list of Form14's Button6, which no menu or button reaches.
''' </summary>
Public Class dbFiles
    Inherits System.Windows.Forms.Form
End Class
