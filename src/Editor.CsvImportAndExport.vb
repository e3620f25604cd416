' Moves the editor's shape list, rectAngs, between files and Excel. Button9_Click picks a file and
' hands an .xls workbook to xlsOpen; any other file is decoded as Shift_JIS text, parsed into
' rows, and copied into rectAngs until the first row with a blank first cell, after which the form
' redraws and closes. Button12_Click goes the other way: it copies every rectAngs entry into a
' 31-column DataTable, flattens that into a two-dimensional string array, and pastes it into a new
' Excel worksheet through COM interop in a single range assignment. The COM references are then
' released in a Finally block.
Imports System.IO
Imports System.Text
Imports System
Imports System.Windows.Forms
Imports System.Collections


Partial Public Class Editor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One entry per shape in rectAngs. A text import fills only the first seventeen fields, ix
    ''' through co, so af and every later field keep their default values until something else sets
    ''' them; export writes all 31 fields.
    ''' </summary>
    Private Structure rectInfo
        Dim ix As Single
        Dim tp As Single
        Dim le As Single
        Dim wi As Single
        Dim he As Single
        Dim lw As Single
        Dim st As String
        Dim fk As String
        Dim fs As Single
        Dim fl As String
        Dim fc As Boolean
        Dim vh As Boolean
        Dim zi As Boolean
        Dim gl As Short
        Dim ex As Boolean
        Dim gr As String
        Dim co As Boolean
        Dim af As String
        Dim gc As Short
        Dim lc As Short
        Dim sc As Short
        Dim ra As Single
        Dim id As Boolean
        Dim iu As Boolean
        Dim ic As Boolean
        Dim cg As Integer
        Dim lk As String
        Dim nl As Boolean
        Dim ci As Integer
        Dim rc As Boolean
        Dim ft As String
    End Structure

    Public Structure excelInfo
        Dim sc As Short
        Dim ec As Short
        Dim tr As Boolean
        Dim co As String
        Dim ts As String
        Dim da As Boolean
    End Structure

    Public Structure dispSubstance
        Dim wm As Single
        Dim hm As Single
        Dim ra As Single
    End Structure

    Public Structure graphicInfo
        Dim wi As Short
        Dim he As Short
    End Structure

    ''' <summary>
    ''' Replaced as a whole by Button9_Click on a text import and read entry by entry by
    ''' Button12_Click on export.
    ''' </summary>
    Private rectAngs() As rectInfo

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim otp As New ArrayList
        otp.Add("エクセルfiles (*.csv)|*.csv")
        otp.Add("エクセルfiles (*.xls)|*.xls")
        otp.Add("すべてのfiles (*.*)|*.*")
        Dim fname As String
        ' fileOperate returns an empty name when nothing is chosen, and the check below treats
        ' that as a cancel.
        fname = fileOperate("read", otp, "", "openexcel")

        Dim bUnicode As New clsBinary
        Dim allstr As String
        Dim sr As StreamReader
        Dim garr As ArrayList
        Dim exten As String

        If fname = "" Then Exit Sub
        ' A workbook picked through the .xls filter is read as エクセル読み込み reads it.
        If Path.GetExtension(fname) = ".xls" Then
            ' The extension test is case-sensitive, so a file ending in .XLS skips this branch and
            ' is read as Shift_JIS text instead.
            Call xlsOpen(fname)
            Call drawRectang()
            Exit Sub
        End If
        ' Any other file is decoded as Shift_JIS, whatever its extension, before parsing.
        sr = New StreamReader(fname, System.Text.Encoding.GetEncoding("shift_jis"))
        allstr = sr.ReadToEnd()
        sr.Close()
        exten = Path.GetExtension(fname)
        ' garr holds one entry per parsed row, and each entry is indexed by column from 0.
        garr = CsvToArrayList1(allstr)
        If exten = ".csv" Then
            Call getCsv(fname, True)
        End If
        ' A file with no rows gives -1 here, which leaves rectAngs empty and skips the loop.
        Dim gcount As Integer = garr.Count - 1
        ReDim rectAngs(gcount)
        For ii As Integer = 0 To gcount
            ' A blank first cell ends the data, and any rows after it are ignored. For example, if
            ' row 3 is blank, rectAngs is cut to indices 0 to 2. If the very first row is blank,
            ' ReDim to -1 leaves an empty array.
            If garr(ii)(0) = "" Then
                ReDim Preserve rectAngs(ii - 1)
                Exit For
            End If
            ' Each cell's text reaches its field through Visual Basic's implicit conversion, so a
            ' cell that does not parse as Single, Short or Boolean throws here.
            rectAngs(ii).ix = garr(ii)(0)
            rectAngs(ii).tp = garr(ii)(1)
            rectAngs(ii).le = garr(ii)(2)
            rectAngs(ii).wi = garr(ii)(3)
            rectAngs(ii).he = garr(ii)(4)
            rectAngs(ii).lw = garr(ii)(5)
            rectAngs(ii).st = garr(ii)(6)
            rectAngs(ii).fk = garr(ii)(7)
            rectAngs(ii).fs = garr(ii)(8)
            rectAngs(ii).fl = garr(ii)(9)
            rectAngs(ii).fc = garr(ii)(10)
            rectAngs(ii).vh = garr(ii)(11)
            rectAngs(ii).zi = garr(ii)(12)
            rectAngs(ii).gl = garr(ii)(13)
            rectAngs(ii).ex = garr(ii)(14)
            rectAngs(ii).gr = garr(ii)(15)
            rectAngs(ii).co = garr(ii)(16)
        Next
        ' Redrawing happens only after the whole array is filled, and before getDatum and closing
        ' the form.
        Call drawRectang()
        Call getDatum()
        ' Closed rather than hidden: under Mono a hidden modal dialog leaves Form2 disabled.
        Me.Close()
    End Sub

    Public Class clsxlsHand
        Public Sub MRComObject(ByRef objCom As Object)
            Try
                System.Runtime.InteropServices.Marshal.ReleaseComObject(objCom)
            Catch
            Finally
                objCom = Nothing
            End Try
        End Sub

    End Class


    ''' <summary>
    ''' Exports rectAngs to a new, visible Excel workbook with one row per shape and 31 columns in A
    ''' to AE order, starting at cell A1.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Dim csvData As New DataTable
        Dim Key As DataColumn = Nothing
        With csvData
            .PrimaryKey = New DataColumn() {Key}
        End With
        ' Columns are created with uppercase names, but the rows below set them by lowercase
        ' names. DataTable column lookup falls back to a case-insensitive match, so those lookups
        ' still find these columns.
        Key = csvData.Columns.Add("A", Type.GetType("System.Single"))
        csvData.Columns.Add("B", Type.GetType("System.String"))
        csvData.Columns.Add("C", Type.GetType("System.Single"))
        csvData.Columns.Add("D", Type.GetType("System.Single"))
        csvData.Columns.Add("E", Type.GetType("System.Single"))
        csvData.Columns.Add("F", Type.GetType("System.Single"))
        csvData.Columns.Add("G", Type.GetType("System.Single"))
        csvData.Columns.Add("H", Type.GetType("System.Int16"))
        csvData.Columns.Add("I", Type.GetType("System.Single"))
        csvData.Columns.Add("J", Type.GetType("System.String"))
        csvData.Columns.Add("K", Type.GetType("System.String"))
        csvData.Columns.Add("L", Type.GetType("System.String"))
        csvData.Columns.Add("M", Type.GetType("System.Single"))
        csvData.Columns.Add("N", Type.GetType("System.String"))
        csvData.Columns.Add("O", Type.GetType("System.Int16"))
        csvData.Columns.Add("P", Type.GetType("System.Boolean"))
        csvData.Columns.Add("Q", Type.GetType("System.Boolean"))
        csvData.Columns.Add("R", Type.GetType("System.Boolean"))
        csvData.Columns.Add("S", Type.GetType("System.Boolean"))
        csvData.Columns.Add("T", Type.GetType("System.Boolean"))
        csvData.Columns.Add("U", Type.GetType("System.Boolean"))
        csvData.Columns.Add("V", Type.GetType("System.Boolean"))
        csvData.Columns.Add("W", Type.GetType("System.Int16"))
        csvData.Columns.Add("X", Type.GetType("System.Boolean"))
        csvData.Columns.Add("Y", Type.GetType("System.String"))
        csvData.Columns.Add("Z", Type.GetType("System.Boolean"))
        csvData.Columns.Add("AA", Type.GetType("System.Int16"))
        csvData.Columns.Add("AB", Type.GetType("System.Int32"))
        csvData.Columns.Add("AC", Type.GetType("System.Int32"))

        csvData.Columns.Add("AD", Type.GetType("System.Boolean"))
        csvData.Columns.Add("AE", Type.GetType("System.String"))

        ' Only a placeholder: it is re-dimensioned to the table's real shape after the rows are
        ' built.
        Dim xlsData(rectAngs.Length - 1, 16) As String
        For ii As Integer = 0 To rectAngs.Length - 1
            Dim csvRow As DataRow = csvData.NewRow()
            csvRow.Item("a") = rectAngs(ii).ix
            csvRow.Item("b") = rectAngs(ii).af
            csvRow.Item("c") = rectAngs(ii).tp
            csvRow.Item("d") = rectAngs(ii).le
            csvRow.Item("e") = rectAngs(ii).wi
            csvRow.Item("f") = rectAngs(ii).he
            csvRow.Item("g") = rectAngs(ii).lw
            csvRow.Item("h") = rectAngs(ii).lc
            csvRow.Item("i") = rectAngs(ii).ra
            ' lk is turned from Nothing into an empty string in rectAngs itself, not only in the
            ' row, so later reads of that entry see "".
            If rectAngs(ii).lk Is Nothing Then rectAngs(ii).lk = ""
            csvRow.Item("j") = rectAngs(ii).lk
            csvRow.Item("k") = rectAngs(ii).st
            csvRow.Item("l") = rectAngs(ii).fk
            csvRow.Item("m") = rectAngs(ii).fs
            csvRow.Item("n") = rectAngs(ii).fl
            csvRow.Item("o") = rectAngs(ii).sc
            ' Booleans go in as "True" or "False" text, which the Boolean columns convert back to
            ' Boolean values.
            csvRow.Item("p") = rectAngs(ii).fc.ToString
            csvRow.Item("q") = rectAngs(ii).id.ToString
            csvRow.Item("r") = rectAngs(ii).iu.ToString
            csvRow.Item("s") = rectAngs(ii).ic.ToString
            csvRow.Item("t") = rectAngs(ii).vh.ToString
            csvRow.Item("u") = rectAngs(ii).nl.ToString
            csvRow.Item("v") = rectAngs(ii).zi.ToString

            csvRow.Item("w") = rectAngs(ii).gl.ToString
            csvRow.Item("x") = rectAngs(ii).ex.ToString
            csvRow.Item("y") = rectAngs(ii).gr
            csvRow.Item("z") = rectAngs(ii).co.ToString

            csvRow.Item("aa") = rectAngs(ii).gc.ToString

            csvRow.Item("ab") = rectAngs(ii).cg
            csvRow.Item("ac") = rectAngs(ii).ci
            csvRow.Item("ad") = rectAngs(ii).rc
            csvRow.Item("ae") = rectAngs(ii).ft
            csvData.Rows.Add(csvRow)
        Next
        ' Sized from the table rather than from rectAngs. Three shapes give xlsData(2, 30), which
        ' is 3 rows by 31 columns.
        ReDim xlsData(csvData.Rows.Count - 1, csvData.Columns.Count - 1)
        For jj As Integer = 0 To csvData.Rows.Count - 1
            For kk As Integer = 0 To csvData.Columns.Count - 1
                ' Every cell becomes text, so the sheet receives strings rather than typed
                ' numbers.
                xlsData(jj, kk) = csvData.Rows(jj).Item(kk).ToString
            Next
        Next

        Dim xlsApp As Microsoft.Office.Interop.Excel.Application = New Microsoft.Office.Interop.Excel.ApplicationClass()
        Dim xlsBooks As Microsoft.Office.Interop.Excel.Workbook
        xlsBooks = xlsApp.Workbooks.Add
        Dim xSheet As Microsoft.Office.Interop.Excel.Worksheet
        xSheet = xlsBooks.Worksheets.Item(1)
        Dim xRange1 As Microsoft.Office.Interop.Excel.Range = Nothing
        Dim xRange2 As Microsoft.Office.Interop.Excel.Range = Nothing
        Dim xRange As Microsoft.Office.Interop.Excel.Range = Nothing
        Try
            ' 開始位置XY、長さ幅を指定する
            Dim baseCol As Integer = 1  '開始位置　列
            Dim baseRow As Integer = 1  '開始位置　行
            ' 開始から貼付終了までの範囲指定を作成する
            xRange1 = xSheet.Cells.Item(baseRow, baseCol)
            ' This is the bottom-right corner. For three rows it is Cells(1 + 2, 1 + 30), so the
            ' range runs from A1 to AE3 and matches the array's shape exactly.
            xRange2 = xSheet.Cells.Item(baseRow + UBound(xlsData, 1), baseCol + UBound(xlsData, 2))
            xRange = xSheet.Range(xRange1, xRange2)
            ' 範囲を指定して、一気に入力する
            xRange.Value = xlsData

            ' Excel is shown with the unsaved workbook. Nothing here saves it or quits Excel.
            xlsApp.Visible = True

        Catch
            ' Rethrowing keeps the caller informed of the error, while the Finally block still
            ' releases every COM reference.
            Throw

        Finally

            ' References are released from the innermost object outward: the ranges first, then
            ' the sheet, the workbook and the application.
            If Not xRange Is Nothing Then
                Form3.MRComObject(xRange)
                xRange = Nothing
            End If
            If Not xRange1 Is Nothing Then
                Form3.MRComObject(xRange1)
                xRange1 = Nothing
            End If

            If Not xRange2 Is Nothing Then
                Form3.MRComObject(xRange2)
                xRange2 = Nothing
            End If

            If Not xSheet Is Nothing Then
                Form3.MRComObject(xSheet)
                xSheet = Nothing
            End If
            If Not xlsBooks Is Nothing Then
                Form3.MRComObject(xlsBooks)
                xlsBooks = Nothing
            End If
            If Not xlsApp Is Nothing Then
                Form3.MRComObject(xlsApp)
                xlsApp = Nothing
            End If

            ' Chained calls such as xlsApp.Workbooks.Add and xSheet.Cells create wrappers that are
            ' never stored in a variable. A collection lets those wrappers be finalized too.
            System.GC.Collect()

        End Try

    End Sub

    Private Sub GroupBox10_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RadioButton20_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton20.CheckedChanged

    End Sub

    Private Sub RadioButton18_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton18.CheckedChanged

    End Sub
End Class

''' <summary>
''' Releases a COM wrapper and always sets the caller's variable to Nothing through ByRef. Any
''' exception from the release, for example when the object is not a COM object, is swallowed.
''' </summary>
Public Class clsxlsHand
    Public Sub MRComObject(ByRef objCom As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(objCom)
        Catch
        Finally
            objCom = Nothing
        End Try
    End Sub

End Class
