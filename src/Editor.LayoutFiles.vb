' Saves and restores the editor's layout areas held in rectAngs, loads linked database rows into
' tabelDatum, and handles several menu, print and option controls of the Editor form. fileSave
' flattens every area into one text: a comma-separated list of Shift_JIS byte lengths, a
' semicolon, then all field values run together with no separators. fileOpen reverses this by
' reading 31 lengths per area and cutting each field out of the detail text at a running byte
' offset, then redraws and calls getDatum. getDatum opens the Access file named in the first
' area's gr field and copies the rows of the Q_日記帳 query into tabelDatum. The field order in
' fileSave and the c branches in fileOpen must stay identical, or every later field is read into
' the wrong member.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports filer
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Partial Public Class Editor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rows of the Q_日記帳 query as filled by getDatum, indexed (row, column) in the query's column
    ''' order, with rows sorted by ID.
    ''' </summary>
    Public tabelDatum As Object(,)

    Private Sub fileSave()
        ' With no areas there is nothing to write, so no save dialog is shown.
        If rectAngs Is Nothing Then Exit Sub

        '[rectAngs] Dumping
        Dim i%
        Dim Header As String
        Dim data As String
        Dim Dst As Integer
        Dim e, dim1 As Short
        Dim enc As System.Text.Encoding = _
                    System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim Temp(4) As Integer
        Dim f As Integer
        Dim stPath As String
        Dim savSele As dataOperates
        Dim rslt As String
        Dim bin As clsBinary
        ' Each area adds 31 values to data and 31 byte counts to Header, so the header of n areas
        ' holds 31 × n numbers.
        For e = 0 To rectAngs.Length - 1

            ' The first area starts both strings without a leading comma, so Header never begins
            ' with an empty entry that fileOpen would misread as a length.
            If e = 0 Then
                data = rectAngs(0).ix.ToString
                ' Lengths are Shift_JIS byte counts rather than character counts because fileOpen
                ' slices the detail text by bytes; for example ix = 12 adds "12" to data and "2"
                ' to Header, while a two-character Japanese title in st counts as 4.
                Dst = enc.GetByteCount(rectAngs(0).ix.ToString)
                Header = Dst.ToString

            Else
                data = data & rectAngs(e).ix.ToString
                Header = Header & "," & enc.GetByteCount(rectAngs(e).ix.ToString).ToString
            End If


            ' From here the order af, tp, le ... ft must match branches c = 1 to 30 in fileOpen.
            data = data & rectAngs(e).af.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).af.ToString).ToString
            data = data & rectAngs(e).tp.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).tp.ToString).ToString
            data = data & rectAngs(e).le.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).le.ToString).ToString
            data = data & rectAngs(e).wi.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).wi.ToString).ToString
            data = data & rectAngs(e).he.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).he.ToString).ToString
            data = data & rectAngs(e).lw.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).lw.ToString).ToString
            data = data & rectAngs(e).lc.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).lc.ToString).ToString
            data = data & rectAngs(e).ra.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).ra.ToString).ToString
            data = data & rectAngs(e).lk.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).lk.ToString).ToString
            data = data & rectAngs(e).st
            ' In VB, comparing with "" is also true for Nothing, so this branch writes a 0 length
            ' without passing a Nothing st to GetByteCount, which throws on a null string.
            If Not rectAngs(e).st = "" Then
                Header = Header & "," & enc.GetByteCount(rectAngs(e).st).ToString
            Else
                Header = Header & ",0"
            End If
            data = data & rectAngs(e).fk
            Header = Header & "," & enc.GetByteCount(rectAngs(e).fk.ToString)
            data = data & rectAngs(e).fs.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).fs.ToString).ToString
            data = data & rectAngs(e).fl
            Header = Header & "," & enc.GetByteCount(rectAngs(e).fl.ToString).ToString
            data = data & rectAngs(e).sc.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).sc.ToString).ToString
            data = data & rectAngs(e).fc.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).fc.ToString).ToString
            data = data & rectAngs(e).id.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).id.ToString).ToString
            data = data & rectAngs(e).iu.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).iu.ToString).ToString
            data = data & rectAngs(e).ic.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).ic.ToString).ToString
            data = data & rectAngs(e).vh.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).vh.ToString).ToString
            data = data & rectAngs(e).nl.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).nl.ToString).ToString
            data = data & rectAngs(e).zi.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).zi.ToString).ToString
            data = data & rectAngs(e).gl.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).gl.ToString).ToString
            data = data & rectAngs(e).ex.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).ex.ToString).ToString
            data = data & rectAngs(e).gr
            Header = Header & "," & enc.GetByteCount(rectAngs(e).gr).ToString
            data = data & rectAngs(e).co.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).co.ToString).ToString
            data = data & rectAngs(e).gc.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).gc.ToString).ToString
            data = data & rectAngs(e).cg.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).cg.ToString).ToString
            data = data & rectAngs(e).ci.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).ci.ToString).ToString
            data = data & rectAngs(e).rc.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).rc.ToString).ToString
            data = data & rectAngs(e).ft.ToString
            Header = Header & "," & enc.GetByteCount(rectAngs(e).ft.ToString).ToString

        Next e


        ' The dialog opens in the application folder with a single .dat filter and the default
        ' name 無題.
        savSele = New dataOperates

        stPath = System.Windows.Forms.Application.StartupPath & "\"
        Dim arry As New ArrayList
        arry.Add("データfiles/dat")

        Dim fl As String = savSele.saveFile(arry, "無題", stPath)
        ' An empty result means no file name was chosen, so the user is told and nothing is
        ' written.
        If fl = "" Then
            MessageBox.Show("保存するファイル名を指定ください", "保存できません", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        bin = New clsBinary
        ' binaryAcccess with False writes the combined text to the chosen file; fileOpen calls it
        ' with True to read the same text back.
        rslt = bin.binaryAcccess(False, Header & ";" & data, fl)
    End Sub
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        fileOpen()

    End Sub
    Private Sub databaseRead()

        Dim arry As New ArrayList
        arry.Add("データfiles (*.mdb)|*.mdb")
        arry.Add("データfiles (*.mde)|*.mde")
        ' The path returned for the chosen .mdb or .mde file is shown in TextBox15, the same box
        ' getDatum fills from the first area's gr.
        Dim rslt As String = fileOperate("read", arry, "", "databaseread")
        TextBox15.Text = rslt

    End Sub
    Private Sub fileOpen()

        Dim arry As New ArrayList
        arry.Add("データfiles (*.dat)|*.dat")
        Dim rslt As String = fileOperate("read", arry, "", "openbinary")
        Dim res As String
        Dim bin As New clsBinary
        Dim index As Integer
        Dim tmp As String
        If rslt = "" Then Exit Sub
        ' The file's whole text comes back as one string in the header;detail layout written by
        ' fileSave.
        res = bin.binaryAcccess(True, "", rslt)
        Dim c As Short
        Dim col As Integer
        Dim rec As Short
        ' The current areas are discarded first, so the loaded file fully replaces the layout.
        Erase rectAngs
        Dim headerEnd As Integer  'end of the master text-sheet
        ' The first semicolon is always the separator because the header holds only digits and
        ' commas, so field values after it may contain semicolons.
        headerEnd = res.IndexOf(";")
        Dim detail As String = res.Substring(headerEnd + 1)
        Dim header As String = res.Substring(0, headerEnd)

        ' Each header entry is one field length, and c cycles 0 to 30 through them; with 62
        ' entries, cols 0 to 30 fill area 0 and cols 31 to 61 fill area 1.
        Dim str() As String = header.Split(",")
        For col = 0 To str.Length - 1
            ' The array grows by one slot only when a new area starts (c = 0), so each area is
            ' allocated exactly once.
            If rectAngs Is Nothing Then
                ReDim rectAngs(0)
            ElseIf c = 0 Then
                ReDim Preserve rectAngs(rectAngs.Length)
            End If
            If c = 0 Then
                Dim length As Short = Val(str(col))
                ' An empty slice for the first field of an area means the detail text is used up;
                ' the unfilled last slot is trimmed off and reading stops early.
                If bin.s_MidB(detail, index, length) = "" Then
                    ReDim Preserve rectAngs(rec - 1)
                    GoTo breakPoint
                End If

                ' Each branch takes length bytes at the running offset and then advances the
                ' offset by the same header value, keeping every later slice aligned.
                rectAngs(rec).ix = bin.s_MidB(detail, index, length)
                ' index counts bytes through the whole detail part, which many areas take past 32767.
                index = index + Val(str(col))

            ElseIf c = 1 Then
                Dim length As Short = Val(str(col))

                rectAngs(rec).af = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 2 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).tp = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 3 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).le = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 4 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).wi = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 5 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).he = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 6 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).lw = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 7 Then
                Dim length As Short = Val(str(col))
                ' lc and cg are converted to Single explicitly; the other fields take the text
                ' slice through VB's implicit conversion to the member's type.
                rectAngs(rec).lc = CSng(bin.s_MidB(detail, index, length))
                index = index + Val(str(col))
            ElseIf c = 8 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).ra = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 9 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).lk = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 10 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).st = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 11 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).fk = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 12 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).fs = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 13 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).fl = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 14 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).sc = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 15 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).fc = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 16 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).id = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 17 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).iu = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 18 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).ic = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 19 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).vh = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 20 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).nl = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 21 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).zi = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 22 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).gl = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 23 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).ex = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 24 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).gr = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 25 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).co = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 26 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).gc = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 27 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).cg = CSng(bin.s_MidB(detail, index, length))
                index = index + Val(str(col))
            ElseIf c = 28 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).ci = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 29 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).rc = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
            ElseIf c = 30 Then
                Dim length As Short = Val(str(col))
                rectAngs(rec).ft = bin.s_MidB(detail, index, length)
                index = index + Val(str(col))
                ' After the 31st field, c is set to -1 so the increment below brings it back to 0,
                ' and rec moves to the next area.
                c = -1
                rec = rec + 1
            End If
            c = c + 1
        Next
breakPoint:

        ' The areas are redrawn before getDatum, which reads rectAngs(0) for the database path and
        ' page size.
        drawRectang()

        getDatum()
    End Sub
    Public Sub getDatum()
        'データベースの読
        Dim Connection As OleDbConnection
        Dim columCount%, rowCount%
        Dim CommandText As String
        Dim strConnection As String
        Dim Command As OleDbCommand
        Dim Adapter As OleDbDataAdapter
        Dim Builder As OleDbCommandBuilder
        Dim Table As DataTable
        Dim row, column As Integer
        If strConnection Is Nothing Then Exit Sub
        ' The provider is chosen from the extension of the first area's gr path; the comparison is
        ' exact, so an upper-case extension matches neither branch and strConnection stays unset.
        Dim extension As String = System.IO.Path.GetExtension(rectAngs(0).gr)

        If extension = ".mde" Or extension = ".mdb" Then
            strConnection = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & rectAngs(0).gr
        ElseIf extension = ".accdb" Then
            strConnection = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & rectAngs(0).gr
        End If
        CommandText = "Q_日記帳"

        Connection = New OleDbConnection(strConnection)
        Command = Connection.CreateCommand()
        Adapter = New OleDbDataAdapter(Command)
        Builder = New OleDbCommandBuilder(Adapter)
        Table = New DataTable()

        ' Sorting by ID fixes the row order of tabelDatum, so a row index there corresponds to
        ' ascending ID.
        Command.CommandText = "SELECT * FROM " & CommandText & " ORDER BY ID"

        '問い合わせて結果をテーブルにセットする
        Adapter.Fill(Table)
        rowCount = Table.Rows.Count
        columCount = Table.Columns.Count
        ' Upper bounds are count minus one, so an empty result gives an array with no elements
        ' rather than failing.
        ReDim tabelDatum(rowCount - 1, columCount - 1)


        For row = 0 To rowCount - 1
            For column = 0 To columCount - 1
                ' Values are copied as returned, so database nulls arrive as DBNull.Value rather
                ' than Nothing.
                tabelDatum(row, column) = Table.Rows(row).Item(column)
            Next
        Next
        ' tableRow keeps the row count alongside tabelDatum for code that walks the rows.
        tableRow = Table.Rows.Count

        ' The first area carries the layout-wide width, height and database path shown in these
        ' boxes.
        TextBox9.Text = rectAngs(0).wi.ToString
        TextBox10.Text = rectAngs(0).he.ToString
        TextBox15.Text = rectAngs(0).gr



    End Sub
    Private Function FolderName(ByVal c As Integer, ByVal IndexMethod As filer.FolderDelegate) As String
        ' The delegate maps the index c to a folder name, and a backslash is appended so the
        ' result can be joined directly to a file name.
        FolderName = IndexMethod(c) & "\"
    End Function

    Private Sub RadioButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.Click
        ' Choosing this option sets NumericUpDown1 to 9 and then asks for an image file.
        NumericUpDown1.Value = 9
        Dim strPath As String
        Dim OFD As New System.Windows.Forms.OpenFileDialog()
        Dim Fld As filer.IndexClass
        Fld = New filer.IndexClass
        strPath = GetSetting(regName, "Path", "inputName", "")
        ' The dialog starts in the image folder under the application path, with bitmap as the
        ' first filter.
        OFD.InitialDirectory = GetAppPath() & "image\"
        OFD.Filter = _
           "Bitmap (*.bmp)|*.bmp|" & _
           "JPEG (*.jpg;*.jpeg;*.jpe;*.jfif)|*.jpg;*.jpeg;*.jpe;*.jfif|" & _
           "GIF (*.gif)|*.gif|" & _
           "TIFF (*.tif)|*.tif|" & _
           "すべて (*.*)|*.*"
        OFD.FilterIndex = 1
        OFD.RestoreDirectory = True
        Dim fldOp As New filer.clsFileOperate
        If OFD.ShowDialog() = DialogResult.OK Then

            ' Only the file name without its folder is kept in TextBox5.
            TextBox5.Text = fldOp.fileonlyName(OFD.FileName)
        End If
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' TextBox6 and TextBox15 are enabled and disabled together by RadioButton1 and
        ' RadioButton2.
        TextBox6.Enabled = True
        TextBox15.Enabled = True
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        TextBox6.Enabled = False
        TextBox15.Enabled = False
    End Sub

    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        testPrint()
    End Sub
    Private Sub testPrint()
        ' testFlg is set before printing so the print handler can tell this is a test print.
        testFlg = True
        ' prin_PrintPage2 is attached for this single Print call and detached right after; Print
        ' runs synchronously, so the handler does not stay on prin for later prints.
        AddHandler prin.PrintPage, AddressOf prin_PrintPage2
        prin.Print()
        RemoveHandler prin.PrintPage, AddressOf prin_PrintPage2
        ' After printing, Form12 opens modally over this form with the registry name in
        ' tuningName.
        Dim prv As New Form12 With {.tuningName = regName}
        Refresh()
        prv.ShowDialog(Me)
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        Dim dlg As New PrintDialog()
        ' Because the dialog is bound to prin, the chosen printer settings are written into prin
        ' itself, so nothing else is needed on OK.
        dlg.Document = prin
        If dlg.ShowDialog() = DialogResult.OK Then
        End If


    End Sub

    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        Dim PS As New System.Windows.Forms.PageSetupDialog
        ' The page setup dialog likewise writes its margins and paper choice into prin's
        ' DefaultPageSettings.
        PS.Document = prin
        If PS.ShowDialog() = DialogResult.OK Then
        End If

    End Sub

    Private Sub Button8_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs)

        Dim ps As System.Drawing.Printing.PageSettings
        Dim c As Object = ps.Bounds.Height


        c = prin.DefaultPageSettings.PaperSize.Kind
        ' PaperSize Height and Width are given in hundredths of an inch.
        c = prin.DefaultPageSettings.PaperSize.Height
        c = prin.DefaultPageSettings.PaperSize.Width

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
