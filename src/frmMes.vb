' A settings form for eight sound file paths and twelve numeric timing values, all kept in the
' per-user settings store under regName. On load it restores the window bounds, paths and timings
' from that store, using the wav1Defolt to wav8Defolt and timming Defolt values when nothing is
' stored. Browse buttons fill a path box through getfileName, and clear buttons blank one. The
' resize handler stretches the path boxes and moves their buttons. saveSeting writes everything
' from the save menu or Button17, paths 7 and 8 are also written as soon as they are picked, and
' the window bounds are written on every close.
Option Explicit On

Public Class frmMes
    ''' <summary>
    ''' Starts True and is cleared only at the end of frmMes_Load; saveSeting exits at once while it
    ''' is True, so a partly filled form is never written to the store.
    ''' </summary>
    Dim loadingFlg As Boolean = True

    ''' <summary>
    ''' Turns entries of the form "label/extension" into an OpenFileDialog filter and returns the
    ''' chosen path, or "" when the dialog is cancelled. For example "Sound/wav" becomes "Sound
    ''' (*.wav)|*.wav", and an extension of "*" gives "(*.*)|*.*". Item(0) is read unconditionally,
    ''' so the list must not be empty, and every entry needs a slash or Split(...)(1) throws.
    ''' </summary>
    Private Function getfileName(ByVal fileKind As ArrayList, ByVal initFolder As String) As String
        Dim index As Short
        Dim kind, filterString As String

        kind = fileKind.Item(0)
        ' The first entry is written without a leading "|"; the loop adds the separator in front
        ' of each later entry, so pairs stay as description|pattern.
        filterString = kind.Split("/")(0) & " (*." & kind.Split("/")(1) & ")|*." & kind.Split("/")(1)

        ' With a single entry the range 1 To 0 is empty and the filter holds only the first pair.
        For index = 1 To fileKind.Count - 1
            kind = fileKind.Item(index)
            filterString = filterString & "|" & kind.Split("/")(0) & " (*." & kind.Split("/")(1) & ")|*." & kind.Split("/")(1)
        Next

        Dim ファイル選択ダイア As OpenFileDialog = New OpenFileDialog
        ファイル選択ダイア.Filter = filterString
        ファイル選択ダイア.FilterIndex = 1 'ここで指定したFilterが初期表示される
        ファイル選択ダイア.InitialDirectory = initFolder
        ファイル選択ダイア.RestoreDirectory = True 'これをしないと別のフォルダを見に行ったときに初期表示が移動先になってしまう

        ' Any result other than OK falls through to the "" return, which every caller treats as no
        ' choice made.
        If ファイル選択ダイア.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Return ファイル選択ダイア.FileName
        End If

        Return ""

    End Function

    ''' <summary>
    ''' Offers WAV first, then MP3, then all files, starting in the application folder. A cancelled
    ''' dialog leaves TextBox1 unchanged, and the new path reaches the store only when saveSeting
    ''' runs.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim filterList As ArrayList = New ArrayList
        filterList.Add("WAVファイル/wav")
        filterList.Add("MP3ファイル/mp3")
        filterList.Add("すべてのファイル/*")

        Dim filename As String
        filename = Me.getfileName(filterList, Application.StartupPath & "\")

        If filename <> "" Then
            TextBox1.Text = filename
        End If
    End Sub

    ''' <summary>
    ''' Same as Button1_Click, for TextBox2.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim filterList As ArrayList = New ArrayList
        filterList.Add("WAVファイル/wav")
        filterList.Add("MP3ファイル/mp3")
        filterList.Add("すべてのファイル/*")

        Dim filename As String
        filename = Me.getfileName(filterList, Application.StartupPath & "\")

        If filename <> "" Then
            TextBox2.Text = filename
        End If
    End Sub

    ''' <summary>
    ''' Same as Button1_Click, for TextBox3.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim filterList As ArrayList = New ArrayList
        filterList.Add("WAVファイル/wav")
        filterList.Add("MP3ファイル/mp3")
        filterList.Add("すべてのファイル/*")

        Dim filename As String
        filename = Me.getfileName(filterList, Application.StartupPath & "\")

        If filename <> "" Then
            TextBox3.Text = filename
        End If
    End Sub

    ''' <summary>
    ''' Same as Button1_Click, for TextBox4.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim filterList As ArrayList = New ArrayList
        filterList.Add("WAVファイル/wav")
        filterList.Add("MP3ファイル/mp3")
        filterList.Add("すべてのファイル/*")

        Dim filename As String
        filename = Me.getfileName(filterList, Application.StartupPath & "\")

        If filename <> "" Then
            TextBox4.Text = filename
        End If
    End Sub

    ''' <summary>
    ''' Same as Button1_Click, for TextBox5.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim filterList As ArrayList = New ArrayList
        filterList.Add("WAVファイル/wav")
        filterList.Add("MP3ファイル/mp3")
        filterList.Add("すべてのファイル/*")

        Dim filename As String
        filename = Me.getfileName(filterList, Application.StartupPath & "\")

        If filename <> "" Then
            TextBox5.Text = filename
        End If
    End Sub

    ''' <summary>
    ''' Same as Button1_Click, for TextBox6.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim filterList As ArrayList = New ArrayList
        filterList.Add("WAVファイル/wav")
        filterList.Add("MP3ファイル/mp3")
        filterList.Add("すべてのファイル/*")

        Dim filename As String
        filename = Me.getfileName(filterList, Application.StartupPath & "\")

        If filename <> "" Then
            TextBox6.Text = filename
        End If
    End Sub

    ''' <summary>
    ''' Runs for every way the form closes, including the close paths that skip saveSeting, so the
    ''' bounds are stored even when the other settings are not.
    ''' </summary>
    Private Sub frmMes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A minimized form stands off screen, so the bounds it had before are stored.
        Dim place As Rectangle = IIf(Me.WindowState = FormWindowState.Minimized, Me.RestoreBounds, Me.Bounds)
        ' Stored as text under section "frmMes" with keys x, y, w and h, which frmMes_Load reads
        ' back.
        SaveSetting(regName, "frmMes", "x", CStr(place.Left))
        SaveSetting(regName, "frmMes", "y", CStr(place.Top))
        SaveSetting(regName, "frmMes", "w", CStr(place.Width))
        SaveSetting(regName, "frmMes", "h", CStr(place.Height))
    End Sub

    Private Sub frmMes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Without stored values the form opens at 100,100 and is 860 by 480. The stored strings
        ' are converted implicitly to Integer. Setting Width and Height raises Resize, which lays
        ' out the path rows.
        Me.Top = GetSetting(regName, "frmMes", "y", CStr(100))
        Me.Left = GetSetting(regName, "frmMes", "x", CStr(100))
        Me.Width = GetSetting(regName, "frmMes", "w", CStr(860))
        Me.Height = GetSetting(regName, "frmMes", "h", CStr(480))

        TextBox1.Text = GetSetting(regName, "file", "wav1", wav1Defolt)
        TextBox2.Text = GetSetting(regName, "file", "wav2", wav2Defolt)
        TextBox3.Text = GetSetting(regName, "file", "wav3", wav3Defolt)
        TextBox4.Text = GetSetting(regName, "file", "wav4", wav4Defolt)
        TextBox5.Text = GetSetting(regName, "file", "wav5", wav5Defolt)
        TextBox6.Text = GetSetting(regName, "file", "wav6", wav6Defolt)
        TextBox7.Text = GetSetting(regName, "file", "wav7", wav7Defolt)
        TextBox8.Text = GetSetting(regName, "file", "wav8", wav8Defolt)

        ' Stored text is converted implicitly to Decimal. A value outside a control's Minimum and
        ' Maximum makes the Value setter throw. NumericUpDown12 holds timming10_s and
        ' NumericUpDown11 holds timming11, so this pairing must match saveSeting.
        NumericUpDown1.Value = GetSetting(regName, "set", "timming1", CStr(timming1Defolt))
        NumericUpDown2.Value = GetSetting(regName, "set", "timming2", CStr(timming2Defolt))
        NumericUpDown3.Value = GetSetting(regName, "set", "timming3", CStr(timming3Defolt))
        NumericUpDown4.Value = GetSetting(regName, "set", "timming4", CStr(timming4Defolt))
        NumericUpDown5.Value = GetSetting(regName, "set", "timming5", CStr(timming5Defolt))
        NumericUpDown6.Value = GetSetting(regName, "set", "timming6", CStr(timming6Defolt))
        NumericUpDown7.Value = GetSetting(regName, "set", "timming7", CStr(timming7Defolt))
        NumericUpDown8.Value = GetSetting(regName, "set", "timming8", CStr(timming8Defolt))
        NumericUpDown9.Value = GetSetting(regName, "set", "timming9", CStr(timming9Defolt))
        NumericUpDown10.Value = GetSetting(regName, "set", "timming10_m", CStr(timming10_mDefolt))
        NumericUpDown12.Value = GetSetting(regName, "set", "timming10_s", CStr(timming10_sDefolt))
        NumericUpDown11.Value = GetSetting(regName, "set", "timming11", CStr(timming11Defolt))

        ' Reached only if every value above loaded. If one of those lines throws, the flag stays
        ' True and saveSeting writes nothing.
        loadingFlg = False
    End Sub

    Private Sub frmMes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' GroupBox1 takes the width left after GroupBox2, less a 70-pixel margin.
        GroupBox1.Width = Me.Width - (GroupBox2.Width + 70)
        Dim buttonWidth, boxLeft, boxWidth As Integer
        buttonWidth = Me.Button1.Width
        ' The path box gets the group width minus the 178-pixel left part, two buttons and 5 plus
        ' 35 pixels of gaps. For example, a group 600 wide with 75-wide buttons gives 600 - (178 +
        ' 75 + 5 + 75 + 35) = 232.
        boxWidth = GroupBox1.Width - (178 + buttonWidth + 5 + buttonWidth + 35)
        boxLeft = Me.TextBox1.Left

        ' Every row uses TextBox1.Left and Button1.Width, so all rows line up. In each row the
        ' browse button sits 6 pixels right of the box, and the clear button follows it.
        Me.TextBox1.Width = boxWidth
        Me.Button1.Left = boxLeft + boxWidth + 6
        Me.Button7.Left = boxLeft + boxWidth + buttonWidth + 5

        Me.TextBox2.Width = boxWidth
        Me.Button2.Left = boxLeft + boxWidth + 6
        Me.Button8.Left = boxLeft + boxWidth + buttonWidth + 5

        ' Rows 7 and 8 pair TextBox7 with Button14 for browse and Button13 for clear, and TextBox8
        ' with Button16 and Button15.
        Me.TextBox7.Width = boxWidth
        Me.Button14.Left = boxLeft + boxWidth + 6
        Me.Button13.Left = boxLeft + boxWidth + buttonWidth + 5

        Me.TextBox8.Width = boxWidth
        Me.Button16.Left = boxLeft + boxWidth + 6
        Me.Button15.Left = boxLeft + boxWidth + buttonWidth + 5

        Me.TextBox3.Width = boxWidth
        Me.Button3.Left = boxLeft + boxWidth + 6
        Me.Button9.Left = boxLeft + boxWidth + buttonWidth + 5

        Me.TextBox4.Width = boxWidth
        Me.Button4.Left = boxLeft + boxWidth + 6
        Me.Button10.Left = boxLeft + boxWidth + buttonWidth + 5

        Me.TextBox5.Width = boxWidth
        Me.Button5.Left = boxLeft + boxWidth + 6
        Me.Button11.Left = boxLeft + boxWidth + buttonWidth + 5

        Me.TextBox6.Width = boxWidth
        Me.Button6.Left = boxLeft + boxWidth + 6
        Me.Button12.Left = boxLeft + boxWidth + buttonWidth + 5
    End Sub

    ''' <summary>
    ''' Writes all settings but leaves the form open.
    ''' </summary>
    Private Sub 保存SToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 保存SToolStripMenuItem.Click
        saveSeting()
    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        ' Saving comes first; closing then raises FormClosing, which stores the window bounds.
        saveSeting()
        ' Closed rather than hidden: under Mono a hidden modal dialog leaves Form2 disabled.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the same sections and keys that frmMes_Load reads, so each control's value comes back
    ''' on the next load. A key renamed here but not there would reload the default.
    ''' </summary>
    Private Sub saveSeting()
        If loadingFlg Then Exit Sub
        SaveSetting(regName, "set", "timming1", CStr(NumericUpDown1.Value))
        SaveSetting(regName, "set", "timming2", CStr(NumericUpDown2.Value))
        SaveSetting(regName, "set", "timming3", CStr(NumericUpDown3.Value))
        SaveSetting(regName, "set", "timming4", CStr(NumericUpDown4.Value))
        SaveSetting(regName, "set", "timming5", CStr(NumericUpDown5.Value))
        SaveSetting(regName, "set", "timming6", CStr(NumericUpDown6.Value))
        SaveSetting(regName, "set", "timming7", CStr(NumericUpDown7.Value))
        SaveSetting(regName, "set", "timming8", CStr(NumericUpDown8.Value))
        SaveSetting(regName, "set", "timming9", CStr(NumericUpDown9.Value))
        SaveSetting(regName, "set", "timming10_m", CStr(NumericUpDown10.Value))
        SaveSetting(regName, "set", "timming10_s", CStr(NumericUpDown12.Value))
        SaveSetting(regName, "set", "timming11", CStr(NumericUpDown11.Value))

        SaveSetting(regName, "file", "wav1", TextBox1.Text)
        SaveSetting(regName, "file", "wav2", TextBox2.Text)
        SaveSetting(regName, "file", "wav3", TextBox3.Text)
        SaveSetting(regName, "file", "wav4", TextBox4.Text)
        SaveSetting(regName, "file", "wav5", TextBox5.Text)
        SaveSetting(regName, "file", "wav6", TextBox6.Text)
        SaveSetting(regName, "file", "wav7", TextBox7.Text)
        SaveSetting(regName, "file", "wav8", TextBox8.Text)
    End Sub

    ''' <summary>
    ''' Only blanks the box. The old path stays in the store until saveSeting runs, including for
    ''' TextBox7 and TextBox8, whose browse buttons write at once.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Me.TextBox1.Text = ""
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Me.TextBox2.Text = ""
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Me.TextBox3.Text = ""
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Me.TextBox4.Text = ""
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Me.TextBox5.Text = ""
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Me.TextBox6.Text = ""
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Me.TextBox7.Text = ""
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Me.TextBox8.Text = ""
    End Sub

    ''' <summary>
    ''' Lists MP3 first, so FilterIndex 1 shows MP3 files initially, unlike the other browse
    ''' buttons.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        Dim filterList As ArrayList = New ArrayList
        filterList.Add("MP3ファイル/mp3")
        filterList.Add("WAVファイル/wav")
        filterList.Add("すべてのファイル/*")

        Dim filename As String
        filename = Me.getfileName(filterList, Application.StartupPath & "\")

        ' wav7 is written at once when a file is picked, without waiting for saveSeting.
        If filename <> "" Then
            TextBox7.Text = filename
            SaveSetting(regName, "file", "wav7", filename)
        End If
    End Sub

    ''' <summary>
    ''' Same as Button14_Click, for TextBox8 and key wav8.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        Dim filterList As ArrayList = New ArrayList
        filterList.Add("MP3ファイル/mp3")
        filterList.Add("WAVファイル/wav")
        filterList.Add("すべてのファイル/*")

        Dim filename As String
        filename = Me.getfileName(filterList, Application.StartupPath & "\")

        ' wav8 is written at once when a file is picked, without waiting for saveSeting.
        If filename <> "" Then
            TextBox8.Text = filename
            SaveSetting(regName, "file", "wav8", filename)
        End If
    End Sub

    ''' <summary>
    ''' Closes the form without saving, unlike Button17.
    ''' </summary>
    Private Sub 閉じるToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 閉じるToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Like the close menu item, this closes without calling saveSeting, so only the window bounds
    ''' are stored.
    ''' </summary>
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        Me.Close()
    End Sub

    Private Sub NumericUpDown10_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown10.ValueChanged

    End Sub

    Private Sub GroupBox3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox3.Enter

    End Sub
End Class
