''' <summary>
''' Reads and writes a whole file as Shift_JIS text, and cuts text by Shift_JIS bytes, for the .dat
''' layouts whose headers count their fields in bytes.
''' </summary>
Public Class clsBinary
    Private ReadOnly enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

    ''' <summary>
    ''' readFlg True returns the text of the file at path; False writes text there and returns it.
    ''' </summary>
    Public Function binaryAcccess(ByVal readFlg As Boolean, ByVal text As String, ByVal path As String) As String
        If readFlg Then Return enc.GetString(System.IO.File.ReadAllBytes(path))
        System.IO.File.WriteAllBytes(path, enc.GetBytes(text))
        Return text
    End Function

    ''' <summary>
    ''' The length bytes of text from byte start, counted from 0, or what is left of them.
    ''' </summary>
    Public Function s_MidB(ByVal text As String, ByVal start As Integer, ByVal length As Integer) As String
        Dim bytes As Byte() = enc.GetBytes(text)
        If start >= bytes.Length Or length <= 0 Then Return ""
        Return enc.GetString(bytes, start, Math.Min(length, bytes.Length - start))
    End Function
End Class
