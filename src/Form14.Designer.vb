<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form14
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim MenuStrip1 As New System.Windows.Forms.MenuStrip
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.プリンタPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ヘルプToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.シートを保存SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.シートを読込LToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.実行AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ページ設定SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.プリンタ設定WToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.テストプリントTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.プリンタPToolStripMenuItem, Me.ヘルプToolStripMenuItem})
        MenuStrip1.Location = New System.Drawing.Point(0, 0)
        MenuStrip1.Name = "MenuStrip1"
        MenuStrip1.Size = New System.Drawing.Size(484, 24)
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.シートを保存SToolStripMenuItem, Me.シートを読込LToolStripMenuItem})
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
        '
        'シートを保存SToolStripMenuItem
        '
        Me.シートを保存SToolStripMenuItem.Name = "シートを保存SToolStripMenuItem"
        Me.シートを保存SToolStripMenuItem.Text = "シートを保存(&S)"
        '
        'シートを読込LToolStripMenuItem
        '
        Me.シートを読込LToolStripMenuItem.Name = "シートを読込LToolStripMenuItem"
        Me.シートを読込LToolStripMenuItem.Text = "シートを読込(&L)"
        '
        'プリンタPToolStripMenuItem
        '
        Me.プリンタPToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.実行AToolStripMenuItem, Me.ページ設定SToolStripMenuItem, Me.プリンタ設定WToolStripMenuItem, Me.テストプリントTToolStripMenuItem})
        Me.プリンタPToolStripMenuItem.Name = "プリンタPToolStripMenuItem"
        Me.プリンタPToolStripMenuItem.Text = "プリンタ(&P)"
        '
        '実行AToolStripMenuItem
        '
        Me.実行AToolStripMenuItem.Name = "実行AToolStripMenuItem"
        Me.実行AToolStripMenuItem.Text = "実行(&A)"
        '
        'ページ設定SToolStripMenuItem
        '
        Me.ページ設定SToolStripMenuItem.Name = "ページ設定SToolStripMenuItem"
        Me.ページ設定SToolStripMenuItem.Text = "ページ設定(&S)"
        '
        'プリンタ設定WToolStripMenuItem
        '
        Me.プリンタ設定WToolStripMenuItem.Name = "プリンタ設定WToolStripMenuItem"
        Me.プリンタ設定WToolStripMenuItem.Text = "プリンタ設定(&W)"
        '
        'テストプリントTToolStripMenuItem
        '
        Me.テストプリントTToolStripMenuItem.Name = "テストプリントTToolStripMenuItem"
        Me.テストプリントTToolStripMenuItem.Text = "テストプリント(&T)"
        '
        'ヘルプToolStripMenuItem
        '
        Me.ヘルプToolStripMenuItem.Name = "ヘルプToolStripMenuItem"
        Me.ヘルプToolStripMenuItem.Text = "ヘルプ"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 35)
        Me.Label1.Name = "Label1"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(170, 35)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "年 月 日"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "メニュー名"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(250, 63)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "選手名"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 91)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "担当者"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(250, 91)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "コーチ名"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 375)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "特記事項"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(50, 32)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(30, 19)
        Me.TextBox1.TabIndex = 0
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(90, 32)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(30, 19)
        Me.TextBox7.TabIndex = 1
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(130, 32)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(30, 19)
        Me.TextBox8.TabIndex = 2
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(80, 60)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(160, 19)
        Me.TextBox2.TabIndex = 3
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(310, 60)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(160, 19)
        Me.TextBox3.TabIndex = 4
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(80, 88)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(160, 19)
        Me.TextBox5.TabIndex = 5
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(310, 88)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(160, 19)
        Me.TextBox6.TabIndex = 6
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.Location = New System.Drawing.Point(12, 115)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(460, 250)
        Me.DataGridView1.TabIndex = 7
        '
        'TextBox4
        '
        Me.TextBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox4.Location = New System.Drawing.Point(12, 395)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(460, 55)
        Me.TextBox4.TabIndex = 8
        '
        'Form14
        '
        Me.ClientSize = New System.Drawing.Size(484, 462)
        Me.Controls.Add(MenuStrip1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.TextBox4)
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MainMenuStrip = MenuStrip1
        Me.Name = "Form14"
        Me.Text = "印刷"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        MenuStrip1.ResumeLayout(False)
        MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
