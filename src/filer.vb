' Groups helpers for a Windows Forms program: a half-width to full-width katakana converter, path
' splitting, special-folder lookup, a reader that pulls a byte slice out of a file along with its
' last write date, and a byte-pattern scorer that guesses a Japanese text encoding. The
' special-folder lookup can be called directly through IndexFld, or through FolderName, which
' takes any FolderDelegate (either IndexFld fits it) and appends a backslash; the folderName enum
' supplies index 3 for the desktop. getfileCont reads the whole file, copies the requested slice,
' passes it to GetCode and decodes it as code page 932, then formats the write date through
' dateFormat. The public rectAngs array of rectInfo is module-level state shared by every caller.
Imports Microsoft.Office.Interop
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Text
Module filer
#Region"Excel用構造体"
    ''' <summary>
    ''' Value type whose fields are only declared here; because it is a Structure, reading an
    ''' element out of rectAngs copies all its fields, so a change made to that copy has to be
    ''' written back into the array slot.
    ''' </summary>
    Public Structure rectInfo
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
        Dim gl As Int16
        Dim ex As Boolean
        Dim gr As String
        Dim co As Boolean
        Dim af As String
        Dim gc As Int16
        Dim lc As Int16
        Dim sc As Int16
        Dim ra As Single
    End Structure
    ''' <summary>
    ''' Public and module-level, so one array is shared by all callers; it stays Nothing until
    ''' something sizes it with ReDim.
    ''' </summary>
    Public rectAngs() As rectInfo
#End Region
    ''' <summary>
    ''' Walks the string once, copying each character that is not half-width kana straight to the
    ''' output and widening each unbroken run of half-width kana with a single StrConv call; for
    ''' example "ｱｲA" buffers "ｱｲ", flushes it as "アイ" when "A" arrives, and returns "アイA". A string
    ''' with no half-width kana comes back unchanged and the loop is skipped.
    ''' </summary>
    Public Function fKanaHan2Zen(ByVal myString As String) As String
        'カタカナの半角文字を全角に変換
        Dim yomiSuji As String
        Dim katakanaWork As String = ""
        Dim strs As String
        Dim charPos As Integer
        Dim intCode As Integer
        ' The Like range ｡ to ﾟ spans the half-width katakana block, so this is a cheap pre-check
        ' that decides whether the per-character scan is needed at all.
        If myString Like "*[｡-ﾟ]*" Then    '半角カナが含まれる場合
            For charPos = 0 To myString.Length - 1
                '1文字取り出す
                strs = myString.Chars(charPos)
                ' Asc gives the character's code in the system ANSI code page; the 161 to 223 test
                ' matches the single-byte half-width kana range of Shift_JIS, so the test relies
                ' on the system running that code page.
                intCode = Asc(strs)
                If 161 <= intCode _
                   AndAlso intCode <= 223 Then    '半角カナの場合
                    '跡で一気に変換するため、とりあえず貯めておく
                    katakanaWork &= strs
                Else    '半角カナではない場合
                    'まず、溜まっている半角があればここで一気に全角にする
                    If katakanaWork.Length > 0 Then
                        ' Flushing the buffered run before appending the current character keeps
                        ' the output in the same order as the input.
                        yomiSuji &= StrConv(katakanaWork, VbStrConv.Wide)
                        katakanaWork = ""
                    End If
                    '次に今回取り出した文字を格納
                    yomiSuji &= strs
                End If
            Next
            'まだ残っている半角があればここで一気に全角にする
            If katakanaWork.Length > 0 Then
                ' Handles a kana run that reaches the end of the string, which the Else branch
                ' above never gets to flush.
                yomiSuji &= StrConv(katakanaWork, VbStrConv.Wide)
            End If
            ' yomiSuji starts as Nothing, and VB's & operator treats Nothing as an empty string,
            ' so the first append works without initialising it.
            Return yomiSuji
        Else
            Return myString
        End If
    End Function
    ''' <summary>
    ''' Maps 1 to 14 to Environment special folders; any other number falls out of the Select with
    ''' no Return, so the function yields Nothing.
    ''' </summary>
    Public Class IndexClass
        Public Function IndexFld(ByVal c As Integer) As String
            '指定されたインデックス番号の特殊フォルダーのパスを返す
            Select Case c
                Case 1
                    '共通プログラムファイルのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)
                Case 2
                    'Cookieのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.Cookies)
                Case 3
                    'デスクトップのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
                Case 4
                    'よく使うアイテムのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.Favorites)
                Case 5
                    'インターネット履歴のパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.History)
                Case 6
                    'インターネットの一時ファイルのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.InternetCache)
                Case 7
                    '「マイドキュメント」のパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                Case 8
                    'C:\Program Filesのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
                Case 9
                    'スタートメニューのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.StartMenu)
                Case 10
                    'スタートメニュー\プログラムのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.Programs)
                Case 11
                    'スタートアップのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.Startup)
                Case 12
                    '「最近使った」のパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.Recent)
                Case 13
                    '「送る」のパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.SendTo)
                Case 14
                    'システムディレクトリのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.System)
            End Select
        End Function
    End Class
    ''' <summary>
    ''' Holds no fields, so one instance can serve any number of calls.
    ''' </summary>
    Public Class clsFileOperate
        ''' <summary>
        ''' With openMode False, returns the folder part of fileStr with a trailing backslash
        ''' without touching the disk: "C:\dir\a.txt" splits into C:, dir and a.txt, and all but the
        ''' last are rejoined to give "C:\dir\". With openMode True the path goes through GetAttr,
        ''' which raises an error if it does not exist; cutFlg True then returns only the last
        ''' segment ("a.txt", or a folder's name plus "\"), and cutFlg False returns a folder path
        ''' plus "\" or a file's folder part as above.
        ''' </summary>
        Public Function fileCut(ByVal fileStr As String, ByVal cutFlg As Boolean, ByVal openMode As Boolean) As String
            Dim fileBuf As String
            Dim fileSlpStr() As String
            Dim fileLoop As Integer
            Dim fileVal As Object
            If openMode = True Then
                If cutFlg = True Then
                    If GetAttr(fileStr) = FileAttribute.Directory Then
                        'ファイルがディレクトリの場合
                        If InStr(fileStr, "\") = 0 Then
                            fileSlpStr = Split(fileStr, ":")
                            fileBuf = fileSlpStr(UBound(fileSlpStr)) & "\"
                        Else
                            fileSlpStr = Split(fileStr, "\")
                            fileBuf = fileSlpStr(UBound(fileSlpStr)) & "\"
                        End If
                    Else
                        'ファイル名がある場合
                        If InStr(fileStr, "\") = 0 Then
                            fileSlpStr = Split(fileStr, ":")
                            fileBuf = fileSlpStr(UBound(fileSlpStr))
                        Else
                            fileSlpStr = Split(fileStr, "\")
                            fileBuf = fileSlpStr(UBound(fileSlpStr))
                        End If

                    End If
                Else
                    If GetAttr(fileStr) = FileAttribute.Directory Then
                        ' A folder is returned whole with "\" appended, giving the same
                        ' trailing-separator form as the file case below.
                        fileBuf = fileStr & "\"
                    Else
                        'ファイル名を除いたパス部分を抽出
                        If InStr(fileStr, "\") = 0 Then
                            fileSlpStr = Split(fileStr, ":")
                            fileBuf = fileSlpStr(0)
                            If UBound(fileSlpStr) > 0 Then
                                For fileLoop = 1 To UBound(fileSlpStr) - 1
                                    fileBuf = fileBuf & ":" & fileSlpStr(fileLoop)
                                Next
                            End If
                            ' "C:a.txt" gives "C:", and a bare file name gives "", its folder being
                            ' the current one.
                            fileBuf = If(UBound(fileSlpStr) > 0, fileBuf & ":", "")
                        Else
                            fileSlpStr = Split(fileStr, "\")
                            fileBuf = fileSlpStr(0)
                            If UBound(fileSlpStr) > 0 Then
                                fileVal = UBound(fileSlpStr)
                                ' The loop stops one short of UBound, which drops the file name;
                                ' the "\" appended afterwards lets a file name be concatenated
                                ' straight onto the result.
                                For fileLoop = 1 To UBound(fileSlpStr) - 1
                                    fileBuf = fileBuf & "\" & fileSlpStr(fileLoop)
                                Next
                            End If
                            fileBuf = fileBuf & "\"
                        End If

                    End If

                End If
            Else
                ' Same splitting as the file case above, but with no GetAttr call, so fileStr is
                ' treated as a file path whether or not it exists, and a folder path loses its
                ' last segment.
                If InStr(fileStr, "\") = 0 Then
                    fileSlpStr = Split(fileStr, ":")
                    fileBuf = fileSlpStr(0)
                    If UBound(fileSlpStr) > 0 Then
                        For fileLoop = 1 To UBound(fileSlpStr) - 1
                            fileBuf = fileBuf & ":" & fileSlpStr(fileLoop)
                        Next
                    End If
                    fileBuf = If(UBound(fileSlpStr) > 0, fileBuf & ":", "")
                Else
                    fileSlpStr = Split(fileStr, "\")
                    fileBuf = fileSlpStr(0)
                    If UBound(fileSlpStr) > 0 Then
                        fileVal = UBound(fileSlpStr)
                        For fileLoop = 1 To UBound(fileSlpStr) - 1
                            fileBuf = fileBuf & "\" & fileSlpStr(fileLoop)
                        Next
                    End If
                    fileBuf = fileBuf & "\"
                End If
            End If
            Return fileBuf
        End Function

        ''' <summary>
        ''' Same 1 to 14 mapping as IndexClass.IndexFld, returning Nothing for other numbers; its
        ''' signature matches FolderDelegate, so it can be passed to FolderName.
        ''' </summary>
        Public Function IndexFld(ByVal c As Integer) As String
            '指定されたインデックス番号の特殊フォルダーのパスを返す
            Select Case c
                Case 1
                    '共通プログラムファイルのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)
                Case 2
                    'Cookieのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.Cookies)
                Case 3
                    'デスクトップのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
                Case 4
                    'よく使うアイテムのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.Favorites)
                Case 5
                    'インターネット履歴のパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.History)
                Case 6
                    'インターネットの一時ファイルのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.InternetCache)
                Case 7
                    '「マイドキュメント」のパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                Case 8
                    'C:\Program Filesのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
                Case 9
                    'スタートメニューのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.StartMenu)
                Case 10
                    'スタートメニュー\プログラムのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.Programs)
                Case 11
                    'スタートアップのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.Startup)
                Case 12
                    '「最近使った」のパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.Recent)
                Case 13
                    '「送る」のパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.SendTo)
                Case 14
                    'システムディレクトリのパスを返す
                    Return Environment.GetFolderPath(Environment.SpecialFolder.System)
            End Select
        End Function
        ''' <summary>
        ''' Calls whichever lookup it is given and appends "\"; for example
        ''' FolderName(folderName.desktop, AddressOf IndexFld) asks for index 3 and returns the
        ''' desktop path ending in "\". When the lookup returns Nothing, String + treats it as empty
        ''' and the result is just "\".
        ''' </summary>
        Public Function FolderName(ByVal c As Integer, ByVal IndexMethod As FolderDelegate) As String
            Return IndexMethod.Invoke(c) + "\"
        End Function
        ''' <summary>
        ''' Returns the full path of the running executable, including its file name, not the name
        ''' alone.
        ''' </summary>
        Public Function appFull() As String
            'アプリケーション名を返す
            Return System.Windows.Forms.Application.ExecutablePath
        End Function
        Public Function fileonlyName(ByVal filePath As String) As String
            'ディレクトリを除くファイル名を返す
            Return System.IO.Path.GetFileName(filePath)
        End Function
        Public Function extName(ByVal filePath As String) As String
            '拡張子のみを返す
            Return System.IO.Path.GetExtension(filePath)
        End Function
        Public Function mainName(ByVal filePath As String) As String
            '拡張子を除くファイル名を返す
            Return System.IO.Path.GetFileNameWithoutExtension(filePath)
        End Function
        Public Function absName(ByVal filePath As String) As String
            System.Diagnostics.Debug.WriteLine(System.IO.Path.GetFullPath("test.txt"))
            System.Diagnostics.Debug.WriteLine(System.IO.Path.GetFullPath("../../"))
        End Function
        Public Sub changeExt(ByRef filePath As String, ByVal newExt As String)
            ' newExt is given without the dot, which is added here; because filePath is ByRef the
            ' caller's variable is replaced, so "a.txt" with "csv" becomes "a.csv".
            filePath = System.IO.Path.ChangeExtension(filePath, "." + newExt)
        End Sub

    End Class

    ''' <summary>
    ''' desktop = 3 matches Case 3 of IndexFld, the DesktopDirectory folder.
    ''' </summary>
    Public Enum folderName
        desktop = 3
    End Enum

    ''' <summary>
    ''' The signature shared by both IndexFld methods, which lets FolderName accept either one.
    ''' </summary>
    Public Delegate Function FolderDelegate(ByVal c As Integer) As String

    ''' <summary>
    ''' Returns a two-item ArrayList: first the slice of distanceBite bytes starting at byte offset
    ''' startBites, decoded as code page 932, then the file's last write time as a short date
    ''' string. For startBites 10 and distanceBite 4, bytes 10 to 13 are copied into positions 0 to
    ''' 3. When the file does not exist the If is skipped and the function returns Nothing.
    ''' </summary>
    Public Function getfileCont(ByVal fileName As String, ByVal distanceBite As Integer, ByVal startBites As Integer) As ArrayList
        If System.IO.File.Exists(fileName) Then
            Dim fs As System.IO.FileStream
            Dim balBite As Byte()
            Dim mbBite As Byte()
            ' readPos and roopCnt are Short, so offsets above 32767 overflow.
            Dim roopCnt As Short
            Dim readPos As Short
            'ファイルを読み込みアクセスで開く
            fs = New System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)

            'サイズ分のバイト型配列を作る
            balBite = New Byte((fs.Length - 1)) {}

            'バイト配列に読み込む
            fs.Read(balBite, 0, CInt(fs.Length))

            'ファイルを閉じる
            fs.Close()

            ' The slice must lie inside the file; if startBites + distanceBite exceeds the file
            ' length, balBite(readPos) goes out of range.
            mbBite = New Byte(distanceBite - 1) {}

            'バイト配列の読み取り開始位置を指定(startBites)
            For readPos = startBites To startBites + distanceBite - 1
                ' roopCnt starts at its default of 0, so the copy fills mbBite from the front.
                mbBite(roopCnt) = balBite(readPos)
                roopCnt += 1
            Next

            Dim result As ArrayList = New ArrayList
            Dim cdType As Encoding = GetCode(mbBite)
            result.Add(System.Text.Encoding.GetEncoding(932).GetString(mbBite))
            Dim alpDateTime As DateTime = System.IO.File.GetLastWriteTime(fileName)
            Debug.WriteLine(alpDateTime)
            ' The "d" standard format gives the short date pattern of the current culture.
            result.Add(dateFormat(alpDateTime, "d"))
            Return result
            End If
    End Function
    ''' <summary>
    ''' A thin wrapper over DateTime.ToString, so formatKind accepts any .NET standard or custom
    ''' date format string.
    ''' </summary>
    Public Function dateFormat(ByVal dateData As DateTime, ByVal formatKind As String) As String
        Return dateData.ToString(formatKind)
    End Function
    ''' <summary>
    ''' Guesses the encoding in two stages. Any JIS escape sequence ends the search at once with
    ''' code page 50220. Otherwise three separate passes score the byte pairs and triples that fit
    ''' Shift_JIS, EUC and UTF-8, and the encoding with the strictly highest score wins. Ties, and
    ''' arrays with no matching bytes (an empty array included), return Nothing.
    ''' </summary>
    Public Function GetCode(ByVal bytes As Byte()) As Encoding
        Dim len As Integer = bytes.Length

        'JISコードのエスケープシーケンスをチェック
        For roop As Integer = 0 To len - 3
            Dim c1 As Byte = bytes(roop)
            Dim c2 As Byte = bytes(roop + 1)
            Dim c3 As Byte = bytes(roop + 2)

            If c1 = &H1B Then
                If c2 = &H24 AndAlso c3 = &H40 Then
                    'JIS (ESC $@)
                    Return Encoding.GetEncoding(50220)
                End If
                If c2 = &H24 AndAlso c3 = &H42 Then
                    'JIS (ESC $B)
                    Return Encoding.GetEncoding(50220)
                End If
                If c2 = &H28 AndAlso (c3 = &H42 OrElse c3 = &H4A) Then
                    'JIS (ESC (B, ESC (J)
                    Return System.Text.Encoding.GetEncoding(50220)
                End If
                If c2 = &H28 AndAlso c3 = &H49 Then
                    'JIS X 0201 カタカナ (JIS X 0201 Katakana) (0x1B 0x28 0x49)
                    Return System.Text.Encoding.GetEncoding(50220)
                End If

                'ISO-2022-JP-2 (ISO-2022-JP + JIS X 0212-1990 (0x1B 0x24 0x28 0x44))
                If roop < len - 3 Then
                    ' The enclosing If guarantees that a fourth byte exists; the six-byte ESC & @
                    ' ESC $ B test adds its own roop < len - 5 guard.
                    Dim c4 As Byte = bytes(roop + 3)
                    If c2 = &H24 AndAlso c3 = &H28 AndAlso c4 = &H44 Then
                        Return System.Text.Encoding.GetEncoding(50220)
                    End If
                    If roop < len - 5 AndAlso c2 = &H26 AndAlso c3 = &H40 AndAlso c4 = &H1B AndAlso bytes(roop + 4) = &H24 AndAlso bytes(roop + 5) = &H42 Then
                        'JIS X 0208 の照合(ESC & @ ESC $ B)
                        Return System.Text.Encoding.GetEncoding(50220)
                    End If
                End If

            End If
        Next

        '日本語のEUCコード、Shift_jis（CP932)コード、UTF-8コードであればEUC,UTF-8のバイト配列特有領域
        '双方に漢字OR半角カナコードが含まれる場合も含めてエンコードカウンタを作成
        Dim sjis As Integer = 0
        ' Each pass scans the whole array independently, so the same bytes can add to more than
        ' one counter.
        Dim euc As Integer = 0
        Dim utf8 As Integer = 0

        For roop As Integer = 0 To len - 2
            Dim c1 As Byte = bytes(roop)
            Dim c2 As Byte = bytes(roop + 1)
            If (&H81 <= c1 AndAlso c1 <= &H9F) OrElse (&HE0 <= c1 AndAlso c1 <= &HFC) Then
                'Shift_JIS (0x81-0x9F, 0xE0-0xFC)
                If (&H40 <= c2 AndAlso c2 <= &H7E) OrElse (&H80 <= c2 AndAlso c2 <= &HFC) Then
                    'Shift_JISは 0x40-0x7E, 0x80-0xFCの2バイト
                    sjis += 2
                    ' Skipping the trail byte stops it from being read again as the lead byte of
                    ' another pair.
                    roop += 1
                End If
            End If
        Next
        For roop As Integer = 0 To len - 2

            Dim c1 As Byte = bytes(roop)
            Dim c2 As Byte = bytes(roop + 1)

            If (&HA1 <= c1 AndAlso c1 <= &HFE) AndAlso (&HA1 <= c2 AndAlso c2 <= &HFE) _
            OrElse c1 = &H8E AndAlso (&HA1 <= c2 AndAlso c2 <= &HDF) Then
                'EUC (0xA1-0xFE 0xA1-0xFE)
                'EUC (0x8E 0xA1-0xDF)
                euc += 2
                roop += 1

            ElseIf roop < len - 2 Then
                Dim c3 As Byte = bytes(roop + 2)

                If c1 = &H8F AndAlso (&HA1 <= c2 AndAlso c2 <= &HFE) AndAlso (&HA1 <= c3 AndAlso c3 <= &HFE) Then
                    '0x8F 0xA1-0xFE 0xA1-0xFE
                    euc += 3
                    ' Skips both trail bytes of the three-byte 0x8F form.
                    roop += 2

                End If
            End If
        Next
        For roop As Integer = 0 To len - 2
            Dim c1 As Byte = bytes(roop)
            Dim c2 As Byte = bytes(roop + 1)
            If (&HC0 <= c1 AndAlso c1 <= &HDF) AndAlso (&H80 <= c2 AndAlso c2 <= &HBF) Then
                'UTF-8 (C0-DF 80-BF)
                utf8 += 2
                roop += 1
            ElseIf roop < len - 2 Then
                Dim c3 As Byte = bytes(roop + 2)
                ' A three-byte sequence is tried only when the two-byte form fails and a third
                ' byte exists.
                If (&HE0 <= c1 AndAlso c1 <= &HEF) AndAlso (&H80 <= c2 AndAlso c2 <= &HBF) AndAlso (&H80 <= c3 AndAlso c3 <= &HBF) Then
                    '(E0-EF 80-BF 80-BF)
                    utf8 += 3
                    roop += 2
                End If
            End If
        Next


        System.Diagnostics.Debug.WriteLine(String.Format("sjis = {0}, euc = {1}, utf8 = {2}", sjis, euc, utf8))

        ' For the bytes E3 81 82, the Shift_JIS pass counts E3 81 as a pair (sjis 2), the EUC pass
        ' finds nothing (euc 0), and the UTF-8 pass matches all three bytes (utf8 3), so UTF-8 is
        ' returned; had sjis and utf8 both been 2, no branch would hold.
        If euc > sjis AndAlso euc > utf8 Then
            '日本語EUCであれば日本語EUCを返す。
            Return System.Text.Encoding.GetEncoding(51932)
        ElseIf sjis > euc AndAlso sjis > utf8 Then
            'Shift_JIS であれば Shift_JISを返す
            Return System.Text.Encoding.GetEncoding(932)
        ElseIf utf8 > euc AndAlso utf8 > sjis Then
            'UTF-8であればUTF-8を返す
            Return System.Text.Encoding.UTF8
        End If
        '該当しないから分からない
        Return Nothing
    End Function


End Module
