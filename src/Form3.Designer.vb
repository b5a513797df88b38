<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer


    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form3))
Me.GroupBox3 = New System.Windows.Forms.GroupBox()
Me.TextBox8 = New System.Windows.Forms.TextBox()
Me.GroupBox2 = New System.Windows.Forms.GroupBox()
Me.TextBox9 = New System.Windows.Forms.TextBox()
Me.ListBox2 = New System.Windows.Forms.ListBox()
Me.Label17 = New System.Windows.Forms.Label()
Me.Button6 = New System.Windows.Forms.Button()
Me.DataGridView1 = New System.Windows.Forms.DataGridView()
Me.Button5 = New System.Windows.Forms.Button()
Me.Label7 = New System.Windows.Forms.Label()
Me.Label6 = New System.Windows.Forms.Label()
Me.Label5 = New System.Windows.Forms.Label()
Me.Button1 = New System.Windows.Forms.Button()
Me.Button2 = New System.Windows.Forms.Button()
Me.Label1 = New System.Windows.Forms.Label()
Me.Label2 = New System.Windows.Forms.Label()
Me.Label3 = New System.Windows.Forms.Label()
Me.Label4 = New System.Windows.Forms.Label()
Me.ListBox1 = New System.Windows.Forms.ListBox()
Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
Me.GroupBox1 = New System.Windows.Forms.GroupBox()
Me.Label16 = New System.Windows.Forms.Label()
Me.Label15 = New System.Windows.Forms.Label()
Me.CheckBox1 = New System.Windows.Forms.CheckBox()
Me.Button4 = New System.Windows.Forms.Button()
Me.Button3 = New System.Windows.Forms.Button()
Me.MaskedTextBox4 = New System.Windows.Forms.MaskedTextBox()
Me.TextBox7 = New System.Windows.Forms.TextBox()
Me.Label14 = New System.Windows.Forms.Label()
Me.Label13 = New System.Windows.Forms.Label()
Me.Label12 = New System.Windows.Forms.Label()
Me.ComboBox4 = New System.Windows.Forms.ComboBox()
Me.TextBox6 = New System.Windows.Forms.TextBox()
Me.Label11 = New System.Windows.Forms.Label()
Me.MaskedTextBox3 = New System.Windows.Forms.MaskedTextBox()
Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
Me.RadioButton2 = New System.Windows.Forms.RadioButton()
Me.RadioButton1 = New System.Windows.Forms.RadioButton()
Me.ComboBox3 = New System.Windows.Forms.ComboBox()
Me.ComboBox2 = New System.Windows.Forms.ComboBox()
Me.ComboBox1 = New System.Windows.Forms.ComboBox()
Me.TextBox5 = New System.Windows.Forms.TextBox()
Me.MaskedTextBox2 = New System.Windows.Forms.MaskedTextBox()
Me.MaskedTextBox1 = New System.Windows.Forms.MaskedTextBox()
Me.TextBox4 = New System.Windows.Forms.TextBox()
Me.TextBox3 = New System.Windows.Forms.TextBox()
Me.TextBox2 = New System.Windows.Forms.TextBox()
Me.TextBox1 = New System.Windows.Forms.TextBox()
Me.Label10 = New System.Windows.Forms.Label()
Me.Label9 = New System.Windows.Forms.Label()
Me.Label8 = New System.Windows.Forms.Label()
Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.新規作成NToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.開くOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
Me.上書き保存SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.名前を付けて保存AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
Me.印刷PToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.印刷プレビューVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
Me.終了XToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.編集EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.元に戻すUToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.やり直しRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.toolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
Me.切り取りTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.コピーCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.貼り付けPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.toolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
Me.すべて選択AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.ツールTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.カスタマイズCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.オプションOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.内容CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.インデックスIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.検索SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
Me.バージョン情報AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.GroupBox3.SuspendLayout()
Me.GroupBox2.SuspendLayout()
CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
Me.GroupBox1.SuspendLayout()
Me.TableLayoutPanel1.SuspendLayout()
Me.MenuStrip1.SuspendLayout()
Me.SuspendLayout()
'
'GroupBox3
'
Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
Me.GroupBox3.Controls.Add(Me.TextBox8)
Me.GroupBox3.Location = New System.Drawing.Point(12, 358)
Me.GroupBox3.Name = "GroupBox3"
Me.GroupBox3.Size = New System.Drawing.Size(663, 364)
Me.GroupBox3.TabIndex = 4
Me.GroupBox3.TabStop = False
Me.GroupBox3.Text = "事故・クレーム履歴"
'
'TextBox8
'
Me.TextBox8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
Me.TextBox8.ImeMode = System.Windows.Forms.ImeMode.[On]
Me.TextBox8.Location = New System.Drawing.Point(6, 18)
Me.TextBox8.MaxLength = 32767
Me.TextBox8.Multiline = True
Me.TextBox8.Name = "TextBox8"
Me.TextBox8.Size = New System.Drawing.Size(651, 340)
Me.TextBox8.TabIndex = 15
'
'GroupBox2
'
Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.GroupBox2.Controls.Add(Me.TextBox9)
Me.GroupBox2.Controls.Add(Me.ListBox2)
Me.GroupBox2.Controls.Add(Me.Label17)
Me.GroupBox2.Controls.Add(Me.Button6)
Me.GroupBox2.Controls.Add(Me.DataGridView1)
Me.GroupBox2.Location = New System.Drawing.Point(681, 27)
Me.GroupBox2.Name = "GroupBox2"
Me.GroupBox2.Size = New System.Drawing.Size(323, 695)
Me.GroupBox2.TabIndex = 3
Me.GroupBox2.TabStop = False
Me.GroupBox2.Text = "来店記録"
'
'TextBox9
'
Me.TextBox9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.TextBox9.ImeMode = System.Windows.Forms.ImeMode.[On]
Me.TextBox9.Location = New System.Drawing.Point(8, 398)
Me.TextBox9.MaxLength = 32767
Me.TextBox9.Multiline = True
Me.TextBox9.Name = "TextBox9"
Me.TextBox9.Size = New System.Drawing.Size(309, 264)
Me.TextBox9.TabIndex = 16
'
'ListBox2
'
Me.ListBox2.FormattingEnabled = True
Me.ListBox2.ItemHeight = 12
Me.ListBox2.Location = New System.Drawing.Point(6, 18)
Me.ListBox2.Name = "ListBox2"
Me.ListBox2.Size = New System.Drawing.Size(137, 148)
Me.ListBox2.TabIndex = 52
Me.ListBox2.Visible = False
'
'Label17
'
Me.Label17.AutoSize = True
Me.Label17.Location = New System.Drawing.Point(6, 383)
Me.Label17.Name = "Label17"
Me.Label17.Size = New System.Drawing.Size(38, 12)
Me.Label17.TabIndex = 52
Me.Label17.Text = "コメント"
'
'Button6
'
Me.Button6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.Button6.Location = New System.Drawing.Point(247, 668)
Me.Button6.Name = "Button6"
Me.Button6.Size = New System.Drawing.Size(70, 21)
Me.Button6.TabIndex = 27
Me.Button6.Text = "追加・変更"
Me.Button6.UseVisualStyleBackColor = True
'
'DataGridView1
'
Me.DataGridView1.AllowUserToAddRows = False
Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
Me.DataGridView1.Location = New System.Drawing.Point(6, 18)
Me.DataGridView1.Name = "DataGridView1"
DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
Me.DataGridView1.RowHeadersVisible = False
Me.DataGridView1.RowTemplate.Height = 21
Me.DataGridView1.Size = New System.Drawing.Size(311, 362)
Me.DataGridView1.TabIndex = 25
'
'Button5
'
Me.Button5.Location = New System.Drawing.Point(590, 295)
Me.Button5.Name = "Button5"
Me.Button5.Size = New System.Drawing.Size(67, 21)
Me.Button5.TabIndex = 26
Me.Button5.Text = "変更"
Me.Button5.UseVisualStyleBackColor = True
'
'Label7
'
Me.Label7.AutoSize = True
Me.Label7.Location = New System.Drawing.Point(22, 148)
Me.Label7.Name = "Label7"
Me.Label7.Size = New System.Drawing.Size(53, 12)
Me.Label7.TabIndex = 9
Me.Label7.Text = "生年月日"
'
'Label6
'
Me.Label6.AutoSize = True
Me.Label6.Location = New System.Drawing.Point(151, 123)
Me.Label6.Name = "Label6"
Me.Label6.Size = New System.Drawing.Size(29, 12)
Me.Label6.TabIndex = 8
Me.Label6.Text = "建物"
'
'Label5
'
Me.Label5.AutoSize = True
Me.Label5.Location = New System.Drawing.Point(22, 123)
Me.Label5.Name = "Label5"
Me.Label5.Size = New System.Drawing.Size(53, 12)
Me.Label5.TabIndex = 7
Me.Label5.Text = "郵便番号"
'
'Button1
'
Me.Button1.Location = New System.Drawing.Point(372, 17)
Me.Button1.Name = "Button1"
Me.Button1.Size = New System.Drawing.Size(67, 21)
Me.Button1.TabIndex = 19
Me.Button1.Text = "検索"
Me.Button1.UseVisualStyleBackColor = True
'
'Button2
'
Me.Button2.Location = New System.Drawing.Point(372, 44)
Me.Button2.Name = "Button2"
Me.Button2.Size = New System.Drawing.Size(67, 21)
Me.Button2.TabIndex = 20
Me.Button2.Text = "クリア"
Me.Button2.UseVisualStyleBackColor = True
'
'Label1
'
Me.Label1.AutoSize = True
Me.Label1.Location = New System.Drawing.Point(34, 21)
Me.Label1.Name = "Label1"
Me.Label1.Size = New System.Drawing.Size(41, 12)
Me.Label1.TabIndex = 21
Me.Label1.Text = "顧客ＩＤ"
'
'Label2
'
Me.Label2.AutoSize = True
Me.Label2.Location = New System.Drawing.Point(19, 47)
Me.Label2.Name = "Label2"
Me.Label2.Size = New System.Drawing.Size(56, 12)
Me.Label2.TabIndex = 22
Me.Label2.Text = "お客さま名"
'
'Label3
'
Me.Label3.AutoSize = True
Me.Label3.Location = New System.Drawing.Point(7, 72)
Me.Label3.Name = "Label3"
Me.Label3.Size = New System.Drawing.Size(68, 12)
Me.Label3.TabIndex = 23
Me.Label3.Text = "お客さま仮名"
'
'Label4
'
Me.Label4.AutoSize = True
Me.Label4.Location = New System.Drawing.Point(46, 97)
Me.Label4.Name = "Label4"
Me.Label4.Size = New System.Drawing.Size(29, 12)
Me.Label4.TabIndex = 24
Me.Label4.Text = "住所"
'
'ListBox1
'
Me.ListBox1.FormattingEnabled = True
Me.ListBox1.ItemHeight = 12
Me.ListBox1.Location = New System.Drawing.Point(513, 18)
Me.ListBox1.Name = "ListBox1"
Me.ListBox1.Size = New System.Drawing.Size(137, 148)
Me.ListBox1.TabIndex = 30
'
'DateTimePicker1
'
Me.DateTimePicker1.Location = New System.Drawing.Point(405, 175)
Me.DateTimePicker1.Name = "DateTimePicker1"
Me.DateTimePicker1.Size = New System.Drawing.Size(108, 19)
Me.DateTimePicker1.TabIndex = 25
'
'GroupBox1
'
Me.GroupBox1.Controls.Add(Me.Label16)
Me.GroupBox1.Controls.Add(Me.Button5)
Me.GroupBox1.Controls.Add(Me.Label15)
Me.GroupBox1.Controls.Add(Me.CheckBox1)
Me.GroupBox1.Controls.Add(Me.Button4)
Me.GroupBox1.Controls.Add(Me.Button3)
Me.GroupBox1.Controls.Add(Me.MaskedTextBox4)
Me.GroupBox1.Controls.Add(Me.TextBox7)
Me.GroupBox1.Controls.Add(Me.Label14)
Me.GroupBox1.Controls.Add(Me.Label13)
Me.GroupBox1.Controls.Add(Me.Label12)
Me.GroupBox1.Controls.Add(Me.ComboBox4)
Me.GroupBox1.Controls.Add(Me.TextBox6)
Me.GroupBox1.Controls.Add(Me.Label11)
Me.GroupBox1.Controls.Add(Me.MaskedTextBox3)
Me.GroupBox1.Controls.Add(Me.DateTimePicker2)
Me.GroupBox1.Controls.Add(Me.TableLayoutPanel1)
Me.GroupBox1.Controls.Add(Me.ComboBox3)
Me.GroupBox1.Controls.Add(Me.ComboBox2)
Me.GroupBox1.Controls.Add(Me.ComboBox1)
Me.GroupBox1.Controls.Add(Me.TextBox5)
Me.GroupBox1.Controls.Add(Me.MaskedTextBox2)
Me.GroupBox1.Controls.Add(Me.MaskedTextBox1)
Me.GroupBox1.Controls.Add(Me.TextBox4)
Me.GroupBox1.Controls.Add(Me.TextBox3)
Me.GroupBox1.Controls.Add(Me.TextBox2)
Me.GroupBox1.Controls.Add(Me.TextBox1)
Me.GroupBox1.Controls.Add(Me.Label10)
Me.GroupBox1.Controls.Add(Me.Label9)
Me.GroupBox1.Controls.Add(Me.Label8)
Me.GroupBox1.Controls.Add(Me.DateTimePicker1)
Me.GroupBox1.Controls.Add(Me.Label1)
Me.GroupBox1.Controls.Add(Me.Label4)
Me.GroupBox1.Controls.Add(Me.ListBox1)
Me.GroupBox1.Controls.Add(Me.Label3)
Me.GroupBox1.Controls.Add(Me.Label2)
Me.GroupBox1.Controls.Add(Me.Button2)
Me.GroupBox1.Controls.Add(Me.Button1)
Me.GroupBox1.Controls.Add(Me.Label7)
Me.GroupBox1.Controls.Add(Me.Label5)
Me.GroupBox1.Controls.Add(Me.Label6)
Me.GroupBox1.Location = New System.Drawing.Point(12, 27)
Me.GroupBox1.Name = "GroupBox1"
Me.GroupBox1.Size = New System.Drawing.Size(663, 325)
Me.GroupBox1.TabIndex = 0
Me.GroupBox1.TabStop = False
Me.GroupBox1.Text = "顧客基本情報"
'
'Label16
'
Me.Label16.AutoSize = True
Me.Label16.Location = New System.Drawing.Point(536, 204)
Me.Label16.Name = "Label16"
Me.Label16.Size = New System.Drawing.Size(41, 12)
Me.Label16.TabIndex = 51
Me.Label16.Text = "来店日"
'
'Label15
'
Me.Label15.AutoSize = True
Me.Label15.Location = New System.Drawing.Point(519, 178)
Me.Label15.Name = "Label15"
Me.Label15.Size = New System.Drawing.Size(17, 12)
Me.Label15.TabIndex = 50
Me.Label15.Text = "～"
'
'CheckBox1
'
Me.CheckBox1.AutoSize = True
Me.CheckBox1.Location = New System.Drawing.Point(463, 298)
Me.CheckBox1.Name = "CheckBox1"
Me.CheckBox1.Size = New System.Drawing.Size(48, 16)
Me.CheckBox1.TabIndex = 18
Me.CheckBox1.Text = "削除"
Me.CheckBox1.UseVisualStyleBackColor = True
'
'Button4
'
Me.Button4.Location = New System.Drawing.Point(517, 295)
Me.Button4.Name = "Button4"
Me.Button4.Size = New System.Drawing.Size(67, 21)
Me.Button4.TabIndex = 20
Me.Button4.Text = "追加"
Me.Button4.UseVisualStyleBackColor = True
'
'Button3
'
Me.Button3.Location = New System.Drawing.Point(583, 200)
Me.Button3.Name = "Button3"
Me.Button3.Size = New System.Drawing.Size(67, 21)
Me.Button3.TabIndex = 19
Me.Button3.Text = "抽出"
Me.Button3.UseVisualStyleBackColor = True
'
'MaskedTextBox4
'
Me.MaskedTextBox4.Location = New System.Drawing.Point(81, 195)
Me.MaskedTextBox4.Mask = "000-0000-0000"
Me.MaskedTextBox4.Name = "MaskedTextBox4"
Me.MaskedTextBox4.Size = New System.Drawing.Size(96, 19)
Me.MaskedTextBox4.TabIndex = 13
'
'TextBox7
'
Me.TextBox7.ImeMode = System.Windows.Forms.ImeMode.Off
Me.TextBox7.Location = New System.Drawing.Point(81, 220)
Me.TextBox7.MaxLength = 30
Me.TextBox7.Name = "TextBox7"
Me.TextBox7.Size = New System.Drawing.Size(192, 19)
Me.TextBox7.TabIndex = 14
'
'Label14
'
Me.Label14.AutoSize = True
Me.Label14.Location = New System.Drawing.Point(22, 300)
Me.Label14.Name = "Label14"
Me.Label14.Size = New System.Drawing.Size(53, 12)
Me.Label14.TabIndex = 49
Me.Label14.Text = "アレルギー"
'
'Label13
'
Me.Label13.AutoSize = True
Me.Label13.Location = New System.Drawing.Point(46, 274)
Me.Label13.Name = "Label13"
Me.Label13.Size = New System.Drawing.Size(29, 12)
Me.Label13.TabIndex = 48
Me.Label13.Text = "肌質"
'
'Label12
'
Me.Label12.AutoSize = True
Me.Label12.Location = New System.Drawing.Point(46, 248)
Me.Label12.Name = "Label12"
Me.Label12.Size = New System.Drawing.Size(29, 12)
Me.Label12.TabIndex = 47
Me.Label12.Text = "髪質"
'
'ComboBox4
'
Me.ComboBox4.FormattingEnabled = True
Me.ComboBox4.Location = New System.Drawing.Point(81, 297)
Me.ComboBox4.Name = "ComboBox4"
Me.ComboBox4.Size = New System.Drawing.Size(96, 20)
Me.ComboBox4.TabIndex = 17
'
'TextBox6
'
Me.TextBox6.Location = New System.Drawing.Point(218, 145)
Me.TextBox6.Name = "TextBox6"
Me.TextBox6.ReadOnly = True
Me.TextBox6.Size = New System.Drawing.Size(64, 19)
Me.TextBox6.TabIndex = 11
Me.TextBox6.TabStop = False
'
'Label11
'
Me.Label11.AutoSize = True
Me.Label11.Location = New System.Drawing.Point(6, 223)
Me.Label11.Name = "Label11"
Me.Label11.Size = New System.Drawing.Size(69, 12)
Me.Label11.TabIndex = 44
Me.Label11.Text = "メールアドレス"
'
'MaskedTextBox3
'
Me.MaskedTextBox3.Location = New System.Drawing.Point(81, 170)
Me.MaskedTextBox3.Mask = "99900-9990-0000"
Me.MaskedTextBox3.Name = "MaskedTextBox3"
Me.MaskedTextBox3.Size = New System.Drawing.Size(96, 19)
Me.MaskedTextBox3.TabIndex = 12
'
'DateTimePicker2
'
Me.DateTimePicker2.Location = New System.Drawing.Point(542, 175)
Me.DateTimePicker2.Name = "DateTimePicker2"
Me.DateTimePicker2.Size = New System.Drawing.Size(108, 19)
Me.DateTimePicker2.TabIndex = 42
'
'TableLayoutPanel1
'
Me.TableLayoutPanel1.ColumnCount = 1
Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
Me.TableLayoutPanel1.Controls.Add(Me.RadioButton2, 0, 1)
Me.TableLayoutPanel1.Controls.Add(Me.RadioButton1, 0, 0)
Me.TableLayoutPanel1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
Me.TableLayoutPanel1.Location = New System.Drawing.Point(183, 44)
Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
Me.TableLayoutPanel1.RowCount = 2
Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
Me.TableLayoutPanel1.Size = New System.Drawing.Size(52, 44)
Me.TableLayoutPanel1.TabIndex = 41
'
'RadioButton2
'
Me.RadioButton2.AutoSize = True
Me.RadioButton2.Location = New System.Drawing.Point(3, 25)
Me.RadioButton2.Name = "RadioButton2"
Me.RadioButton2.Size = New System.Drawing.Size(47, 16)
Me.RadioButton2.TabIndex = 5
Me.RadioButton2.TabStop = True
Me.RadioButton2.Text = "男性"
Me.RadioButton2.UseVisualStyleBackColor = True
'
'RadioButton1
'
Me.RadioButton1.AutoSize = True
Me.RadioButton1.Checked = True
Me.RadioButton1.Location = New System.Drawing.Point(3, 3)
Me.RadioButton1.Name = "RadioButton1"
Me.RadioButton1.Size = New System.Drawing.Size(47, 16)
Me.RadioButton1.TabIndex = 4
Me.RadioButton1.TabStop = True
Me.RadioButton1.Text = "女性"
Me.RadioButton1.UseVisualStyleBackColor = True
'
'ComboBox3
'
Me.ComboBox3.FormattingEnabled = True
Me.ComboBox3.Location = New System.Drawing.Point(81, 271)
Me.ComboBox3.Name = "ComboBox3"
Me.ComboBox3.Size = New System.Drawing.Size(96, 20)
Me.ComboBox3.TabIndex = 16
'
'ComboBox2
'
Me.ComboBox2.FormattingEnabled = True
Me.ComboBox2.Location = New System.Drawing.Point(81, 245)
Me.ComboBox2.Name = "ComboBox2"
Me.ComboBox2.Size = New System.Drawing.Size(144, 20)
Me.ComboBox2.TabIndex = 15
'
'ComboBox1
'
Me.ComboBox1.FormattingEnabled = True
Me.ComboBox1.Location = New System.Drawing.Point(81, 94)
Me.ComboBox1.Name = "ComboBox1"
Me.ComboBox1.Size = New System.Drawing.Size(96, 20)
Me.ComboBox1.TabIndex = 6
'
'TextBox5
'
Me.TextBox5.ImeMode = System.Windows.Forms.ImeMode.[On]
Me.TextBox5.Location = New System.Drawing.Point(186, 120)
Me.TextBox5.MaxLength = 15
Me.TextBox5.Name = "TextBox5"
Me.TextBox5.Size = New System.Drawing.Size(192, 19)
Me.TextBox5.TabIndex = 9
'
'MaskedTextBox2
'
Me.MaskedTextBox2.Location = New System.Drawing.Point(81, 145)
Me.MaskedTextBox2.Mask = "0000/00/00"
Me.MaskedTextBox2.Name = "MaskedTextBox2"
Me.MaskedTextBox2.Size = New System.Drawing.Size(96, 19)
Me.MaskedTextBox2.TabIndex = 10
Me.MaskedTextBox2.ValidatingType = GetType(Date)
'
'MaskedTextBox1
'
Me.MaskedTextBox1.Location = New System.Drawing.Point(81, 120)
Me.MaskedTextBox1.Mask = "000-0000"
Me.MaskedTextBox1.Name = "MaskedTextBox1"
Me.MaskedTextBox1.Size = New System.Drawing.Size(64, 19)
Me.MaskedTextBox1.TabIndex = 8
'
'TextBox4
'
Me.TextBox4.ImeMode = System.Windows.Forms.ImeMode.[On]
Me.TextBox4.Location = New System.Drawing.Point(183, 94)
Me.TextBox4.MaxLength = 25
Me.TextBox4.Name = "TextBox4"
Me.TextBox4.Size = New System.Drawing.Size(256, 19)
Me.TextBox4.TabIndex = 7
'
'TextBox3
'
Me.TextBox3.ImeMode = System.Windows.Forms.ImeMode.[On]
Me.TextBox3.Location = New System.Drawing.Point(81, 69)
Me.TextBox3.MaxLength = 15
Me.TextBox3.Name = "TextBox3"
Me.TextBox3.Size = New System.Drawing.Size(96, 19)
Me.TextBox3.TabIndex = 3
'
'TextBox2
'
Me.TextBox2.ImeMode = System.Windows.Forms.ImeMode.[On]
Me.TextBox2.Location = New System.Drawing.Point(81, 44)
Me.TextBox2.MaxLength = 15
Me.TextBox2.Name = "TextBox2"
Me.TextBox2.Size = New System.Drawing.Size(96, 19)
Me.TextBox2.TabIndex = 2
'
'TextBox1
'
Me.TextBox1.ImeMode = System.Windows.Forms.ImeMode.Off
Me.TextBox1.Location = New System.Drawing.Point(81, 18)
Me.TextBox1.MaxLength = 8
Me.TextBox1.Name = "TextBox1"
Me.TextBox1.Size = New System.Drawing.Size(64, 19)
Me.TextBox1.TabIndex = 1
'
'Label10
'
Me.Label10.AutoSize = True
Me.Label10.Location = New System.Drawing.Point(46, 198)
Me.Label10.Name = "Label10"
Me.Label10.Size = New System.Drawing.Size(29, 12)
Me.Label10.TabIndex = 28
Me.Label10.Text = "携帯"
'
'Label9
'
Me.Label9.AutoSize = True
Me.Label9.Location = New System.Drawing.Point(46, 173)
Me.Label9.Name = "Label9"
Me.Label9.Size = New System.Drawing.Size(29, 12)
Me.Label9.TabIndex = 27
Me.Label9.Text = "電話"
'
'Label8
'
Me.Label8.AutoSize = True
Me.Label8.Location = New System.Drawing.Point(183, 148)
Me.Label8.Name = "Label8"
Me.Label8.Size = New System.Drawing.Size(29, 12)
Me.Label8.TabIndex = 26
Me.Label8.Text = "年齢"
'
'MenuStrip1
'
Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.編集EToolStripMenuItem, Me.ツールTToolStripMenuItem, Me.ヘルプHToolStripMenuItem})
Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
Me.MenuStrip1.Name = "MenuStrip1"
Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
Me.MenuStrip1.Size = New System.Drawing.Size(1016, 24)
Me.MenuStrip1.TabIndex = 5
Me.MenuStrip1.Text = "MenuStrip1"
'
'ファイルFToolStripMenuItem
'
Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新規作成NToolStripMenuItem, Me.開くOToolStripMenuItem, Me.toolStripSeparator, Me.上書き保存SToolStripMenuItem, Me.名前を付けて保存AToolStripMenuItem, Me.toolStripSeparator1, Me.印刷PToolStripMenuItem, Me.印刷プレビューVToolStripMenuItem, Me.toolStripSeparator2, Me.終了XToolStripMenuItem})
Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
Me.ファイルFToolStripMenuItem.Size = New System.Drawing.Size(66, 20)
Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
'
'新規作成NToolStripMenuItem
'
Me.新規作成NToolStripMenuItem.Enabled = False
Me.新規作成NToolStripMenuItem.Image = CType(resources.GetObject("新規作成NToolStripMenuItem.Image"), System.Drawing.Image)
Me.新規作成NToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
Me.新規作成NToolStripMenuItem.Name = "新規作成NToolStripMenuItem"
Me.新規作成NToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
Me.新規作成NToolStripMenuItem.Text = "新規作成(&N)"
'
'開くOToolStripMenuItem
'
Me.開くOToolStripMenuItem.Enabled = False
Me.開くOToolStripMenuItem.Image = CType(resources.GetObject("開くOToolStripMenuItem.Image"), System.Drawing.Image)
Me.開くOToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
Me.開くOToolStripMenuItem.Name = "開くOToolStripMenuItem"
Me.開くOToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
Me.開くOToolStripMenuItem.Text = "開く(&O)"
'
'toolStripSeparator
'
Me.toolStripSeparator.Name = "toolStripSeparator"
Me.toolStripSeparator.Size = New System.Drawing.Size(171, 6)
'
'上書き保存SToolStripMenuItem
'
Me.上書き保存SToolStripMenuItem.Enabled = False
Me.上書き保存SToolStripMenuItem.Image = CType(resources.GetObject("上書き保存SToolStripMenuItem.Image"), System.Drawing.Image)
Me.上書き保存SToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
Me.上書き保存SToolStripMenuItem.Name = "上書き保存SToolStripMenuItem"
Me.上書き保存SToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
Me.上書き保存SToolStripMenuItem.Text = "上書き保存(&S)"
'
'名前を付けて保存AToolStripMenuItem
'
Me.名前を付けて保存AToolStripMenuItem.Enabled = False
Me.名前を付けて保存AToolStripMenuItem.Name = "名前を付けて保存AToolStripMenuItem"
Me.名前を付けて保存AToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
Me.名前を付けて保存AToolStripMenuItem.Text = "名前を付けて保存(&A)"
'
'toolStripSeparator1
'
Me.toolStripSeparator1.Name = "toolStripSeparator1"
Me.toolStripSeparator1.Size = New System.Drawing.Size(171, 6)
'
'印刷PToolStripMenuItem
'
Me.印刷PToolStripMenuItem.Enabled = False
Me.印刷PToolStripMenuItem.Image = CType(resources.GetObject("印刷PToolStripMenuItem.Image"), System.Drawing.Image)
Me.印刷PToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
Me.印刷PToolStripMenuItem.Name = "印刷PToolStripMenuItem"
Me.印刷PToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
Me.印刷PToolStripMenuItem.Text = "印刷(&P)"
'
'印刷プレビューVToolStripMenuItem
'
Me.印刷プレビューVToolStripMenuItem.Enabled = False
Me.印刷プレビューVToolStripMenuItem.Image = CType(resources.GetObject("印刷プレビューVToolStripMenuItem.Image"), System.Drawing.Image)
Me.印刷プレビューVToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
Me.印刷プレビューVToolStripMenuItem.Name = "印刷プレビューVToolStripMenuItem"
Me.印刷プレビューVToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
Me.印刷プレビューVToolStripMenuItem.Text = "印刷プレビュー(&V)"
'
'toolStripSeparator2
'
Me.toolStripSeparator2.Name = "toolStripSeparator2"
Me.toolStripSeparator2.Size = New System.Drawing.Size(171, 6)
'
'終了XToolStripMenuItem
'
Me.終了XToolStripMenuItem.Name = "終了XToolStripMenuItem"
Me.終了XToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
Me.終了XToolStripMenuItem.Text = "閉じる(&C)"
'
'編集EToolStripMenuItem
'
Me.編集EToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.元に戻すUToolStripMenuItem, Me.やり直しRToolStripMenuItem, Me.toolStripSeparator3, Me.切り取りTToolStripMenuItem, Me.コピーCToolStripMenuItem, Me.貼り付けPToolStripMenuItem, Me.toolStripSeparator4, Me.すべて選択AToolStripMenuItem})
Me.編集EToolStripMenuItem.Enabled = False
Me.編集EToolStripMenuItem.Name = "編集EToolStripMenuItem"
Me.編集EToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
Me.編集EToolStripMenuItem.Text = "編集(&E)"
'
'元に戻すUToolStripMenuItem
'
Me.元に戻すUToolStripMenuItem.Name = "元に戻すUToolStripMenuItem"
Me.元に戻すUToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
Me.元に戻すUToolStripMenuItem.Text = "元に戻す(&U)"
'
'やり直しRToolStripMenuItem
'
Me.やり直しRToolStripMenuItem.Name = "やり直しRToolStripMenuItem"
Me.やり直しRToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
Me.やり直しRToolStripMenuItem.Text = "やり直し(&R)"
'
'toolStripSeparator3
'
Me.toolStripSeparator3.Name = "toolStripSeparator3"
Me.toolStripSeparator3.Size = New System.Drawing.Size(136, 6)
'
'切り取りTToolStripMenuItem
'
Me.切り取りTToolStripMenuItem.Image = CType(resources.GetObject("切り取りTToolStripMenuItem.Image"), System.Drawing.Image)
Me.切り取りTToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
Me.切り取りTToolStripMenuItem.Name = "切り取りTToolStripMenuItem"
Me.切り取りTToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
Me.切り取りTToolStripMenuItem.Text = "切り取り(&T)"
'
'コピーCToolStripMenuItem
'
Me.コピーCToolStripMenuItem.Image = CType(resources.GetObject("コピーCToolStripMenuItem.Image"), System.Drawing.Image)
Me.コピーCToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
Me.コピーCToolStripMenuItem.Name = "コピーCToolStripMenuItem"
Me.コピーCToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
Me.コピーCToolStripMenuItem.Text = "コピー(&C)"
'
'貼り付けPToolStripMenuItem
'
Me.貼り付けPToolStripMenuItem.Image = CType(resources.GetObject("貼り付けPToolStripMenuItem.Image"), System.Drawing.Image)
Me.貼り付けPToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
Me.貼り付けPToolStripMenuItem.Name = "貼り付けPToolStripMenuItem"
Me.貼り付けPToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
Me.貼り付けPToolStripMenuItem.Text = "貼り付け(&P)"
'
'toolStripSeparator4
'
Me.toolStripSeparator4.Name = "toolStripSeparator4"
Me.toolStripSeparator4.Size = New System.Drawing.Size(136, 6)
'
'すべて選択AToolStripMenuItem
'
Me.すべて選択AToolStripMenuItem.Name = "すべて選択AToolStripMenuItem"
Me.すべて選択AToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
Me.すべて選択AToolStripMenuItem.Text = "すべて選択(&A)"
'
'ツールTToolStripMenuItem
'
Me.ツールTToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.カスタマイズCToolStripMenuItem, Me.オプションOToolStripMenuItem})
Me.ツールTToolStripMenuItem.Enabled = False
Me.ツールTToolStripMenuItem.Name = "ツールTToolStripMenuItem"
Me.ツールTToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
Me.ツールTToolStripMenuItem.Text = "ツール(&T)"
'
'カスタマイズCToolStripMenuItem
'
Me.カスタマイズCToolStripMenuItem.Name = "カスタマイズCToolStripMenuItem"
Me.カスタマイズCToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
Me.カスタマイズCToolStripMenuItem.Text = "カスタマイズ(&C)"
'
'オプションOToolStripMenuItem
'
Me.オプションOToolStripMenuItem.Name = "オプションOToolStripMenuItem"
Me.オプションOToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
Me.オプションOToolStripMenuItem.Text = "オプション(&O)"
'
'ヘルプHToolStripMenuItem
'
Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.内容CToolStripMenuItem, Me.インデックスIToolStripMenuItem, Me.検索SToolStripMenuItem, Me.toolStripSeparator5, Me.バージョン情報AToolStripMenuItem})
Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
'
'内容CToolStripMenuItem
'
Me.内容CToolStripMenuItem.Enabled = False
Me.内容CToolStripMenuItem.Name = "内容CToolStripMenuItem"
Me.内容CToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
Me.内容CToolStripMenuItem.Text = "内容(&C)"
'
'インデックスIToolStripMenuItem
'
Me.インデックスIToolStripMenuItem.Enabled = False
Me.インデックスIToolStripMenuItem.Name = "インデックスIToolStripMenuItem"
Me.インデックスIToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
Me.インデックスIToolStripMenuItem.Text = "インデックス(&I)"
'
'検索SToolStripMenuItem
'
Me.検索SToolStripMenuItem.Enabled = False
Me.検索SToolStripMenuItem.Name = "検索SToolStripMenuItem"
Me.検索SToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
Me.検索SToolStripMenuItem.Text = "検索(&S)"
'
'toolStripSeparator5
'
Me.toolStripSeparator5.Name = "toolStripSeparator5"
Me.toolStripSeparator5.Size = New System.Drawing.Size(158, 6)
'
'バージョン情報AToolStripMenuItem
'
Me.バージョン情報AToolStripMenuItem.Name = "バージョン情報AToolStripMenuItem"
Me.バージョン情報AToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
Me.バージョン情報AToolStripMenuItem.Text = "バージョン情報(&A)..."
'
'PrintDocument1
'
'
'PrintPreviewDialog1
'
Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
Me.PrintPreviewDialog1.Enabled = True
Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
Me.PrintPreviewDialog1.Visible = False
'
'PrintDocument2
'
'
'Column1
'
Me.Column1.HeaderText = "来店日時"
Me.Column1.Name = "Column1"
Me.Column1.Width = 102
'
'Column2
'
Me.Column2.HeaderText = "担当者"
Me.Column2.Name = "Column2"
Me.Column2.Width = 96
'
'Column3
'
Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
Me.Column3.HeaderText = "コメント"
Me.Column3.Name = "Column3"
'
'Form3
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.ClientSize = New System.Drawing.Size(1016, 734)
Me.Controls.Add(Me.GroupBox1)
Me.Controls.Add(Me.GroupBox3)
Me.Controls.Add(Me.GroupBox2)
Me.Controls.Add(Me.MenuStrip1)
Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
Me.MainMenuStrip = Me.MenuStrip1
Me.Name = "Form3"
Me.Text = "ビジター登録 - ビューティーパーラー「BeautyParlor」"
Me.GroupBox3.ResumeLayout(False)
Me.GroupBox3.PerformLayout()
Me.GroupBox2.ResumeLayout(False)
Me.GroupBox2.PerformLayout()
CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
Me.GroupBox1.ResumeLayout(False)
Me.GroupBox1.PerformLayout()
Me.TableLayoutPanel1.ResumeLayout(False)
Me.TableLayoutPanel1.PerformLayout()
Me.MenuStrip1.ResumeLayout(False)
Me.MenuStrip1.PerformLayout()
Me.ResumeLayout(False)
Me.PerformLayout()

End Sub
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents MaskedTextBox2 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MaskedTextBox1 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents MaskedTextBox3 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents MaskedTextBox4 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 新規作成NToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 開くOToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 上書き保存SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 名前を付けて保存AToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 印刷PToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 印刷プレビューVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 終了XToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 編集EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 元に戻すUToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents やり直しRToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 切り取りTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents コピーCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 貼り付けPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents すべて選択AToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ツールTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents カスタマイズCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents オプションOToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 内容CToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents インデックスIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 検索SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents バージョン情報AToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
