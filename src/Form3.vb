' Manages visitor records: it lists visitors that are not deleted, shows the chosen visitor's
' details and visit history, and searches by field or by visit date range. It also adds and edits
' visitors, saves a comment on one visit and previews two print layouts. Form3_Load fills the four
' combos from master tables, then ListBox1Load fills two parallel lists. Clicking a name runs
' GroupBox1Load, which sets VisitorCode from ListBox2, and then GroupBox2Load, which fills the
' grid for that code; a grid click sets HistoryIndex, which Button6 uses. The shared strXQuery and
' the SQL1/SQL2/SQL3 command, reader and connection objects are reused by each querying method, so
' every reader is closed before its objects are used again. Combo positions, not master keys, are
' what gets stored for area, hair, skin and allergy.
Imports System.Drawing.Printing


Public Class Form3
    ''' <summary>
    ''' Code of the visitor shown in the detail panel. GroupBox1Load copies it from ListBox2, and it
    ''' is read by the history queries, the update in Button5 and the print preview's choice of
    ''' layout. Button2 empties it.
    ''' </summary>
    Dim VisitorCode As String       'ビジターコード
    ''' <summary>
    ''' Row of DataGridView1 marked as the chosen visit, or -1 for none. GroupBox2Load resets it,
    ''' the grid click sets it, and Button6 writes the comment into that row.
    ''' </summary>
    Dim HistoryIndex As Integer     'ビジター来店履歴のインデックス
    ''' <summary>
    ''' Number of pages one print job emits; both PrintPage handlers stop asking for more pages once
    ''' PageCurrent reaches it.
    ''' </summary>
    Dim PageCounter As Integer      '印刷ページ数
    Dim PageCurrent As Integer      '印刷中のページ
    'リストボックス読み込み
    Public Sub ListBox1Load()
        'SQL文
        strXQuery = "select mb_cd,mb_name from Prinorex.TBL_Visitor where mb_del_flg = '0' order by id desc "
        'コマンドオブジェクト作成
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        '接続先設定
        SQL2cmd.Connection = SQL2cnn
        '接続
        SQL2rdr = SQL2cmd.ExecuteReader()
        'リストボックス初期化
        ListBox1.Items.Clear()
        ' ListBox2 is cleared and refilled together with ListBox1 so the two stay parallel: the
        ' name at index n in ListBox1 belongs to the code at index n in ListBox2. ListBox1_Click
        ' and GroupBox1Load rely on that pairing.
        ListBox2.Items.Clear()
        '一覧に顧客名をリストボックスに追加
        While SQL2rdr.Read()
            ' Only rows with mb_del_flg '0' arrive, in descending id order, and each row adds one
            ' entry to both lists.
            ListBox1.Items.Add(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_name")))
            ListBox2.Items.Add(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_cd")))
        End While
        '選択項目なし
        ListBox1.SelectedIndex = -1
        ' With both lists unselected, a following GroupBox1Load finds no SelectedItem and sets
        ' VisitorCode to Nothing, so no visitor is loaded until a name is clicked.
        ListBox2.SelectedIndex = -1
        'リーセット
        SQL2rdr.Close()
        ' The reader must be closed before any other command runs on SQL2cnn, because a SqlClient
        ' connection holds one open reader at a time unless multiple active result sets are
        ' enabled.
        SQL2cmd.Dispose()
    End Sub

    '顧客基本情報 初期化
    Public Sub GroupBox1Load()

        ' SelectedItem is the code at the index that ListBox1_Click copied into ListBox2. With no
        ' selection it is Nothing, and the If(VisitorCode, "") calls below turn that into an empty
        ' string parameter.
        VisitorCode = ListBox2.SelectedItem

        '顧客基本情報読み込み
        'SQL文
        strXQuery = "select * from Prinorex.TBL_Visitor where mb_cd = @mb_cd "

        'コマンドオブジェクトを作成
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Parameters.AddWithValue("@mb_cd", If(VisitorCode, ""))
        '接続先
        SQL2cmd.Connection = SQL2cnn
        '接続
        SQL2rdr = SQL2cmd.ExecuteReader()

        '読み込み
        While SQL2rdr.Read()
            '未入力チェック
            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_cd"))) = True Then
                ' Each column is tested for DBNull first, so a NULL clears its control instead of
                ' failing the conversion. If no row matches the code, the loop body never runs and
                ' every control keeps what it showed before.
                TextBox1.Text = ""
            Else
                TextBox1.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_cd"))
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_name"))) = True Then
                TextBox2.Text = ""
            Else
                TextBox2.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_name"))
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_furigana"))) = True Then
                TextBox3.Text = ""
            Else
                TextBox3.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_furigana"))
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_sex"))) = True Then
                RadioButton1.Checked = False
                RadioButton2.Checked = False
            Else
                ' Code 1 checks RadioButton1, 2 checks RadioButton2 and 0 clears both; any other
                ' value leaves both buttons as they were. Button1, Button4 and Button5 use the
                ' same 1/2/0 mapping.
                If SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_sex")) = 0 Then
                    RadioButton1.Checked = False
                    RadioButton2.Checked = False
                ElseIf SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_sex")) = 1 Then
                    RadioButton1.Checked = True
                    RadioButton2.Checked = False
                ElseIf SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_sex")) = 2 Then
                    RadioButton1.Checked = False
                    RadioButton2.Checked = True
                End If
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_area"))) = True Then
                ComboBox1.SelectedIndex = -1
            Else
                ' The stored number is used directly as the combo position, so it names the right
                ' area only while Form3_Load reads MST_Area in the same order as when the value
                ' was saved. A stored -1 selects nothing, and a number at or beyond the item count
                ' raises an error.
                ComboBox1.SelectedIndex = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_area"))
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_address1"))) = True Then
                TextBox4.Text = ""
            Else
                TextBox4.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_address1"))
            End If


            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_zipcode"))) = True Then
                MaskedTextBox1.Text = ""
            Else
                MaskedTextBox1.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_zipcode"))
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_address2"))) = True Then
                TextBox5.Text = ""
            Else
                TextBox5.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_address2"))
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_birthday"))) = True Then
                MaskedTextBox2.Text = ""
                TextBox6.Text = ""
            Else
                ' The age in TextBox6 comes from DateDiff with DateInterval.Year, which subtracts
                ' only the year parts. A birthday on the last day of a year gives 1 on the
                ' following day, so the value counts calendar years crossed rather than completed
                ' years.
                MaskedTextBox2.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_birthday"))
                '年齢計算
                TextBox6.Text = DateDiff(DateInterval.Year, DateTime.Parse(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_birthday"))), Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) & "歳"
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_tel"))) = True Then
                MaskedTextBox3.Text = ""
            Else
                MaskedTextBox3.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_tel"))
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_cel"))) = True Then
                MaskedTextBox4.Text = ""
            Else
                MaskedTextBox4.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_cel"))
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_mail"))) = True Then
                TextBox7.Text = ""
            Else
                TextBox7.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_mail"))
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_hair"))) = True Then
                ComboBox2.SelectedIndex = -1
            Else
                ' Hair, skin and allergy follow the same rule as area: the stored value is the
                ' position in the combo filled from its master table in Form3_Load.
                ComboBox2.SelectedIndex = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_hair"))
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_skin"))) = True Then
                ComboBox3.SelectedIndex = -1
            Else
                ComboBox3.SelectedIndex = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_skin"))
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_allergy"))) = True Then
                ComboBox4.SelectedIndex = -1
            Else
                ComboBox4.SelectedIndex = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_allergy"))
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_del_flg"))) = True Then
                CheckBox1.Checked = False
            Else
                ' Any nonzero flag, not just 1, checks the box. CheckBox1 is both the deleted
                ' filter for Button1 and the deleted flag written by Button5.
                If SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_del_flg")) = 0 Then
                    CheckBox1.Checked = False
                Else
                    CheckBox1.Checked = True
                End If
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_notice"))) = True Then
                TextBox8.Text = ""
            Else
                TextBox8.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_notice"))
            End If
        End While
        'リーセット
        SQL2rdr.Close()
        SQL2cmd.Dispose()
    End Sub

    '来店履歴 初期化
    Public Sub GroupBox2Load()

        Dim intRowNo As Integer  '行数
        ' Setting the row count to one first discards the rows left from the previous visitor
        ' before the new count is applied.
        DataGridView1.RowCount = 1  '一行に設定
        ' The rows are rebuilt, so an index kept from the previous visitor would point at a
        ' different visit; -1 means no visit is chosen.
        HistoryIndex = -1           'データグリッドビュー選択インデックスを初期化

        'データグリッドビュー(来店一覧)のカラムをサイズ変更不可に設定
        DataGridView1.Columns.Item(0).Resizable = DataGridViewTriState.[False]
        DataGridView1.Columns.Item(1).Resizable = DataGridViewTriState.[False]
        DataGridView1.Columns.Item(2).Resizable = DataGridViewTriState.[False]

        'SQL文
        strXQuery = "select count(*) from Prinorex.TRN_VisitorHistory where mbh_mb_cd = @mb_cd "

        'コマンドオブジェクト作成

        SQL1cmd = New SqlClient.SqlCommand(strXQuery)
        SQL1cmd.Parameters.AddWithValue("@mb_cd", If(VisitorCode, ""))

        ' The count runs on SQL1cnn, apart from the SQL2 and SQL3 connections used for the reads
        ' below.
        SQL1cmd.Connection = SQL1cnn

        ' ExecuteScalar returns the count. With 0 the grid keeps one blank row, and its empty
        ' staff cell makes the click and save handlers skip it.
        If SQL1cmd.ExecuteScalar() = 0 Then
            'データグリッドビュー(来店一覧)を一行に

            DataGridView1.RowCount = 1

            DataGridView1.Rows.Item(0).DefaultCellStyle = CcellstyleWhite

            DataGridView1.Rows.Item(0).Cells(0).Value = ""
            DataGridView1.Rows.Item(0).Cells(1).Value = ""
            DataGridView1.Rows.Item(0).Cells(2).Value = ""

            TextBox9.Text = ""

            SQL1cmd.Dispose()
        Else
            ' The count query runs a second time here to size the grid. With three visits the grid
            ' gets rows 0 to 2, which intRowNo fills as the reader advances.
            intRowNo = SQL1cmd.ExecuteScalar()
            'データグリッドビュー(来店一覧)の行数を件数に
            DataGridView1.RowCount = intRowNo
            SQL1cmd.Dispose()

            'SQL文
            strXQuery = "select * from Prinorex.TRN_VisitorHistory where mbh_mb_cd = @mb_cd "

            'コマンドオブジェクトを作成
            SQL2cmd = New SqlClient.SqlCommand(strXQuery)
            SQL2cmd.Parameters.AddWithValue("@mb_cd", If(VisitorCode, ""))
            '接続先設定
            SQL2cmd.Connection = SQL2cnn
            '接続
            SQL2rdr = SQL2cmd.ExecuteReader()

            intRowNo = 0

            ' Rows are filled in the order the server returns them, since the query has no order
            ' by.
            While SQL2rdr.Read()

                DataGridView1.Rows.Item(intRowNo).Resizable = DataGridViewTriState.[False]

                DataGridView1.Rows.Item(intRowNo).Cells(0).Value = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mbh_d"))

                strXQuery = "select stf_name from Prinorex.TBL_Staff where stf_cd = @stf_cd"

                SQL3cmd = New SqlClient.SqlCommand(strXQuery)
                ' The staff name lookup runs on SQL3cnn because the SQL2 reader over the history
                ' rows stays open for the whole loop.
                SQL3cmd.Parameters.AddWithValue("@stf_cd", SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mbh_stf_cd")))

                SQL3cmd.Connection = SQL3cnn

                SQL3rdr = SQL3cmd.ExecuteReader()

                ' If no staff row matches, cell 1 keeps its previous value. An empty or Nothing
                ' cell compares equal to "" in VB, so the click and save handlers then treat the
                ' row as blank.
                If SQL3rdr.Read() Then
                    DataGridView1.Rows.Item(intRowNo).Cells(1).Value = SQL3rdr.GetValue(SQL3rdr.GetOrdinal("stf_name"))
                End If

                SQL3rdr.Close()
                SQL3cmd.Dispose()

                DataGridView1.Rows.Item(intRowNo).Cells(2).Value = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mbh_comment"))

                DataGridView1.Rows.Item(intRowNo).DefaultCellStyle = CcellstyleWhite

                intRowNo += 1

            End While
            'リーセット
            SQL2rdr.Close()
            SQL2cmd.Dispose()

            ' Clearing CurrentCell removes the grid's own selection, so the row style set here and
            ' in the click handler is the only marker of a chosen visit.
            DataGridView1.CurrentCell = Nothing
        End If


    End Sub
    'データグリッドビュー クリック
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick

        TextBox9.Text = ""          'コメント初期化

        '前回選択のあったセルを初期色に
        If HistoryIndex <> -1 Then
            ' The previous highlight is set back to white before the newly selected rows are
            ' colored.
            DataGridView1.Rows.Item(HistoryIndex).DefaultCellStyle = CcellstyleWhite
        End If

        '選択されたセルの行を確認
        For i As Integer = 0 To sender.SelectedCells.Count - 1
            '選択に色を付ける
            DataGridView1.Rows.Item(sender.SelectedCells(i).RowIndex).DefaultCellStyle = CcellstyleSystem
            ' If selected cells span several rows, every such row is colored, but HistoryIndex
            ' ends on the row of the last entry in SelectedCells. With no selected cells it keeps
            ' its old value.
            HistoryIndex = sender.SelectedCells(i).RowIndex
        Next

        ' Rows whose staff cell is empty, such as the blank placeholder row, trigger no lookup, so
        ' TextBox9 stays cleared.
        If HistoryIndex <> -1 AndAlso DataGridView1.Rows.Item(HistoryIndex).Cells(1).Value <> "" Then

            strXQuery = "select * from Prinorex.TRN_VisitorHistory where mbh_mb_cd = @mb_cd and mbh_d = @mbh_d "
            'コマンドオブジェクトを作成
            SQL2cmd = New SqlClient.SqlCommand(strXQuery)
            SQL2cmd.Parameters.AddWithValue("@mb_cd", If(VisitorCode, ""))
            ' The date cell is parsed again and formatted to whole seconds so it can match mbh_d;
            ' the comment of the first row returned is shown.
            SQL2cmd.Parameters.AddWithValue("@mbh_d", DateTime.Parse(DataGridView1.Rows.Item(HistoryIndex).Cells(0).Value).ToString("yyyy/MM/dd HH:mm:ss"))
            '接続先設定
            SQL2cmd.Connection = SQL2cnn
            '接続
            SQL2rdr = SQL2cmd.ExecuteReader()
            If SQL2rdr.Read() Then
                TextBox9.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mbh_comment"))
            End If
            'リーセット
            SQL2rdr.Close()
            SQL2cmd.Dispose()
        End If

        ' Clearing CurrentCell here, as in GroupBox2Load, keeps the grid's selection from hiding
        ' the row color.
        sender.CurrentCell = Nothing
    End Sub
    Private Sub DataGridView1_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles DataGridView1.MouseDoubleClick
        ' A double click also clears the grid's selection so the row style stays the only marker.
        sender.CurrentCell = Nothing
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        '選択インデックスに変更がある場合、変更処理
        If HistoryIndex <> -1 AndAlso VisitorCode <> "" Then
            If DataGridView1.Rows.Item(HistoryIndex).Cells(1).Value <> "" Then
                strXQuery = "update Prinorex.TRN_VisitorHistory set mbh_comment = @mbh_comment where mbh_mb_cd = @mb_cd and mbh_d = @mbh_d "
                'コマンドオブジェクト生成
                SQL3cmd = New SqlClient.SqlCommand(strXQuery)
                SQL3cmd.Parameters.AddWithValue("@mbh_comment", TextBox9.Text)
                SQL3cmd.Parameters.AddWithValue("@mb_cd", VisitorCode)
                ' The visit is keyed exactly as in the click handler: visitor code plus the date
                ' cell formatted to seconds.
                SQL3cmd.Parameters.AddWithValue("@mbh_d", DateTime.Parse(DataGridView1.Rows.Item(HistoryIndex).Cells(0).Value).ToString("yyyy/MM/dd HH:mm:ss"))

                '接続先指定
                SQL3cmd.Connection = SQL3cnn

                '実行
                SQL3cmd.ExecuteNonQuery()

                SQL3cmd.Dispose()

                ' The grid cell is updated in place instead of reloading the history, so
                ' HistoryIndex and the highlight stay on the same row.
                DataGridView1.Rows.Item(HistoryIndex).Cells(2).Value = TextBox9.Text

            End If
        End If
    End Sub

    '事故、クレーム履歴 初期化
    Public Sub GroupBox3Load()


    End Sub

    Private Sub Form3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' From here on, a failing statement shows its description in a message box, and execution
        ' resumes at the statement after the one that failed. A failed master query therefore
        ' leaves that combo partly or wholly empty while loading continues.
        On Error GoTo perror

        ' Combo items are added in the order the master rows are read, and the queries have no
        ' order by. Visitors store the item positions, not master keys, so this read order must
        ' stay stable.
        ComboBox1.Items.Clear()
        'SQL文
        strXQuery = "select * from Prinorex.MST_Area"
        'コマンドオブジェクトを生成
        SQL3cmd = New SqlClient.SqlCommand(strXQuery)
        '接続先を指定
        SQL3cmd.Connection = SQL3cnn
        '接続
        SQL3rdr = SQL3cmd.ExecuteReader()
        '読み込み
        While SQL3rdr.Read()
            ' For example, the third area row read becomes item 2, and a visitor saved with that
            ' selection gets mb_area 2.
            ComboBox1.Items.Add(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("ar_nm")))
        End While
        '初期化
        ComboBox1.SelectedIndex = -1
        'リーセット
        SQL3rdr.Close()
        SQL3cmd.Dispose()

        ComboBox2.Items.Clear()
        'SQL文
        strXQuery = "select * from Prinorex.MST_Hair"
        'コマンドオブジェクトを生成
        SQL3cmd = New SqlClient.SqlCommand(strXQuery)
        '接続先を指定
        SQL3cmd.Connection = SQL3cnn
        '接続
        SQL3rdr = SQL3cmd.ExecuteReader()
        '読み込み
        While SQL3rdr.Read()
            ComboBox2.Items.Add(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("hr_nm")))
        End While
        '初期化
        ComboBox2.SelectedIndex = -1
        'リーセット
        SQL3rdr.Close()
        SQL3cmd.Dispose()

        ComboBox3.Items.Clear()
        'SQL文
        strXQuery = "select * from Prinorex.MST_Skin"
        'コマンドオブジェクトを生成
        SQL3cmd = New SqlClient.SqlCommand(strXQuery)
        '接続先を指定
        SQL3cmd.Connection = SQL3cnn
        '接続
        SQL3rdr = SQL3cmd.ExecuteReader()
        '読み込み
        While SQL3rdr.Read()
            ComboBox3.Items.Add(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sk_nm")))
        End While
        '初期化
        ComboBox3.SelectedIndex = -1
        'リーセット
        SQL3rdr.Close()
        SQL3cmd.Dispose()

        ComboBox4.Items.Clear()
        'SQL文
        strXQuery = "select * from Prinorex.MST_Allergy"
        'コマンドオブジェクトを生成
        SQL3cmd = New SqlClient.SqlCommand(strXQuery)
        '接続先を指定
        SQL3cmd.Connection = SQL3cnn
        '接続
        SQL3rdr = SQL3cmd.ExecuteReader()
        '読み込み
        While SQL3rdr.Read()
            ComboBox4.Items.Add(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("al_nm")))
        End While
        '初期化
        ComboBox4.SelectedIndex = -1
        'リーセット
        SQL3rdr.Close()
        SQL3cmd.Dispose()


        'リストボックス初期化
        ListBox1Load()

        '顧客基本情報初期化
        GroupBox1Load()

        ' Exit Sub keeps the normal path from running into the error handler.
        Exit Sub
perror:
        ' A nonzero Err.Number converts to True, so the message appears only when an error was
        ' raised.
        If Err.Number Then
            MsgBox(Err.Description, MsgBoxStyle.OkOnly, "BeautyParlor")
            Err.Clear()
        End If
        ' Resume Next continues with the statement after the one that failed.
        Resume Next

    End Sub

    'リストボックスのナマエがクリックされたとき
    Private Sub ListBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.Click

        ' Copying the index into ListBox2 lets GroupBox1Load read the matching code. The details
        ' must load before the history because GroupBox2Load uses the VisitorCode that
        ' GroupBox1Load sets.
        ListBox2.SelectedIndex = ListBox1.SelectedIndex

        TextBox9.Text = ""          'コメントボックスを初期化

        '顧客基本情報初期化
        GroupBox1Load()

        'グループボックス２初期化
        GroupBox2Load()

    End Sub

    '検索されたとき
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' flg stays 0 until the first condition is appended, and it decides whether the next
        ' condition starts with where or with and.
        Dim flg As Integer                                                  'フラグ(TrueOrFalse)

        'SQL文
        strXQuery = "select mb_cd,mb_name from Prinorex.TBL_Visitor "

        '検索値
        flg = 0

        'IDで検索
        If flg = 0 And TextBox1.Text <> "" Then
            'SQL文
            strXQuery = strXQuery & "where mb_cd like '%' + @mb_cd + '%' "
            '検索値
            flg = 1
        End If

        'ビジター名で検索
        If TextBox2.Text <> "" Then
            If flg = 0 Then                                                 '初検索
                'SQL文
                strXQuery = strXQuery & "where "
            Else                                                            '二回目以降
                strXQuery = strXQuery & "and "
            End If
            ' Text conditions match anywhere in the column: the value is passed as a parameter and
            ' wrapped in % on both sides by the server.
            strXQuery = strXQuery & "mb_name like '%' + @mb_name + '%' "
            '検索値
            flg = 1
        End If

        'ビジター仮名で検索
        If TextBox3.Text <> "" Then
            If flg = 0 Then                                                 '初検索
                'SQL文
                strXQuery = strXQuery & "where "
            Else                                                            '二回目以降
                strXQuery = strXQuery & "and "
            End If
            strXQuery = strXQuery & "mb_furigana like '%' + @mb_furigana + '%' "
            '検索値
            flg = 1
        End If

        '性別（女性）で検索
        If RadioButton1.Checked = True Then                 'チェックマークで検索
            If flg = 0 Then                                                 '初検索
                'SQL文
                strXQuery = strXQuery & "where "
            Else                                                            '二回目以降
                strXQuery = strXQuery & "and "
            End If
            ' RadioButton1 maps to mb_sex 1 and RadioButton2 to mb_sex 2, the same codes
            ' GroupBox1Load reads back.
            strXQuery = strXQuery & "mb_sex = 1 "
            '検索値
            flg = 1
        End If

        '性別（男性）で検索
        If RadioButton2.Checked = True Then                 'チェックマークで検索
            If flg = 0 Then                                                 '初検索
                'SQL文
                strXQuery = strXQuery & "where "
            Else                                                            '二回目以降
                strXQuery = strXQuery & "and "
            End If
            strXQuery = strXQuery & "mb_sex = 2 "
            '検索値
            flg = 1
        End If

        '地域で検索
        If ComboBox1.SelectedIndex <> -1 Then
            If flg = 0 Then                                                 '初検索
                'SQL文
                strXQuery = strXQuery & "where "
            Else                                                            '二回目以降
                strXQuery = strXQuery & "and "
            End If
            ' Combo conditions compare against the selected position, the same number that is
            ' stored when a visitor is saved.
            strXQuery = strXQuery & "mb_area = " & ComboBox1.SelectedIndex & " "
            '検索値
            flg = 1
        End If

        'お客さま住所で検索
        If TextBox4.Text <> "" Then
            If flg = 0 Then                                                 '初検索
                'SQL文
                strXQuery = strXQuery & "where "
            Else                                                            '二回目以降
                strXQuery = strXQuery & "and "
            End If
            strXQuery = strXQuery & "mb_address1 like '%' + @mb_address1 + '%' "
            '検索値
            flg = 1
        End If

        '郵便番号で検索
        If MaskedTextBox1.Text <> "   -" Then
            ' A masked box counts as unfilled while its text is only the mask's literals with
            ' spaces, as after Button2 clears it. Once anything is typed, the whole text, literals
            ' included, becomes the like pattern.
            If flg = 0 Then                                                 '初検索
                'SQL文
                strXQuery = strXQuery & "where "
            Else                                                            '二回目以降
                strXQuery = strXQuery & "and "
            End If
            strXQuery = strXQuery & "mb_zipcode like '%' + @mb_zipcode + '%' "
            '検索値
            flg = 1
        End If

        'お客さま２で検索
        If TextBox5.Text <> "" Then
            If flg = 0 Then                                                 '初検索
                'SQL文
                strXQuery = strXQuery & "where "
            Else                                                            '二回目以降
                strXQuery = strXQuery & "and "
            End If
            strXQuery = strXQuery & "mb_address2 like '%' + @mb_address2 + '%' "
            '検索値
            flg = 1
        End If

        '生年月日で検索
        If MaskedTextBox2.Text <> "    /  /" Then
            If flg = 0 Then                                                 '初検索
                'SQL文
                strXQuery = strXQuery & "where "
            Else                                                            '二回目以降
                strXQuery = strXQuery & "and "
            End If
            strXQuery = strXQuery & "mb_birthday like '%' + @mb_birthday + '%' "
            '検索値
            flg = 1
        End If

        '電話番号で検索
        If MaskedTextBox3.Text <> "     -    -" Then
            If flg = 0 Then                                                 '初検索
                'SQL文
                strXQuery = strXQuery & "where "
            Else                                                            '二回目以降
                strXQuery = strXQuery & "and "
            End If
            strXQuery = strXQuery & "mb_tel like '%' + @mb_tel + '%' "
            '検索値
            flg = 1
        End If

        '携帯番号で検索
        If MaskedTextBox4.Text <> "   -    -" Then
            If flg = 0 Then                                                 '初検索
                'SQL文
                strXQuery = strXQuery & "where "
            Else                                                            '二回目以降
                strXQuery = strXQuery & "and "
            End If
            strXQuery = strXQuery & "mb_cel like '%' + @mb_cel + '%' "
            '検索値
            flg = 1
        End If

        'Ｅメールアドレスで検索
        If TextBox7.Text <> "" Then
            If flg = 0 Then                                                 '初検索
                'SQL文
                strXQuery = strXQuery & "where "
            Else                                                            '二回目以降
                strXQuery = strXQuery & "and "
            End If
            strXQuery = strXQuery & "mb_mail like '%' + @mb_mail + '%' "
            '検索値
            flg = 1
        End If

        '髪質で検索
        If ComboBox2.SelectedIndex <> -1 Then
            If flg = 0 Then                                                 '初検索
                'SQL文
                strXQuery = strXQuery & "where "
            Else                                                            '二回目以降
                strXQuery = strXQuery & "and "
            End If
            strXQuery = strXQuery & "mb_hair = " & ComboBox2.SelectedIndex & " "
            '検索値
            flg = 1
        End If

        '肌質で検索
        If ComboBox3.SelectedIndex <> -1 Then
            If flg = 0 Then                                                 '初検索
                'SQL文
                strXQuery = strXQuery & "where "
            Else                                                            '二回目以降
                strXQuery = strXQuery & "and "
            End If
            strXQuery = strXQuery & "mb_skin = " & ComboBox3.SelectedIndex & " "
            '検索値
            flg = 1
        End If

        'アレルギーで検索
        If ComboBox4.SelectedIndex <> -1 Then
            If flg = 0 Then                                                 '初検索
                'SQL文
                strXQuery = strXQuery & "where "
            Else                                                            '二回目以降
                strXQuery = strXQuery & "and "
            End If
            strXQuery = strXQuery & "mb_allergy = " & ComboBox4.SelectedIndex & " "
            '検索値
            flg = 1
        End If

        '削除されたビジターで検索
        If CheckBox1.Checked = True Then
            If flg = 0 Then                                                 '初検索
                'SQL文
                strXQuery = strXQuery & "where "
            Else                                                            '二回目以降
                strXQuery = strXQuery & "and "
            End If
            ' Exactly one deleted-flag condition is always appended: checked limits results to '1'
            ' and unchecked to '0', so active and deleted visitors never appear together.
            strXQuery = strXQuery & "mb_del_flg = '1' "
        Else
            If flg = 0 Then                                                 '初検索
                'SQL文
                strXQuery = strXQuery & "where mb_del_flg = '0'"
            Else                                                            '二回目以降
                ' With only TextBox2 filled and RadioButton1 checked, the query ends in where
                ' mb_name like '%' + @mb_name + '%' and mb_sex = 1 and mb_del_flg = '0' order by
                ' id desc. The space before order by comes from the next line.
                strXQuery = strXQuery & "and mb_del_flg = '0'"
            End If
        End If

        'SQL文
        strXQuery = strXQuery & " order by id desc"

        'コマンドオブジェクトを作成
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        '接続先設定
        SQL2cmd.Connection = SQL2cnn
        '検索値をパラメーターに設定
        SQL2cmd.Parameters.AddWithValue("@mb_cd", TextBox1.Text)
        ' All ten parameters are added whether or not their placeholders were appended to the
        ' text.
        SQL2cmd.Parameters.AddWithValue("@mb_name", TextBox2.Text)
        SQL2cmd.Parameters.AddWithValue("@mb_furigana", TextBox3.Text)
        SQL2cmd.Parameters.AddWithValue("@mb_address1", TextBox4.Text)
        SQL2cmd.Parameters.AddWithValue("@mb_zipcode", MaskedTextBox1.Text)
        SQL2cmd.Parameters.AddWithValue("@mb_address2", TextBox5.Text)
        SQL2cmd.Parameters.AddWithValue("@mb_birthday", MaskedTextBox2.Text)
        SQL2cmd.Parameters.AddWithValue("@mb_tel", MaskedTextBox3.Text)
        SQL2cmd.Parameters.AddWithValue("@mb_cel", MaskedTextBox4.Text)
        SQL2cmd.Parameters.AddWithValue("@mb_mail", TextBox7.Text)
        '接続
        SQL2rdr = SQL2cmd.ExecuteReader()

        'リストボックス初期化
        ListBox1.Items.Clear()
        ' Results refill the same parallel name and code lists that ListBox1Load fills.
        ListBox2.Items.Clear()

        '一覧に顧客名をリストボックスに追加
        While SQL2rdr.Read()
            ListBox1.Items.Add(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_name")))
            ListBox2.Items.Add(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_cd")))
        End While

        '選択項目なし
        ListBox1.SelectedIndex = -1
        ' Nothing is selected afterwards, so the detail panel keeps showing the previous visitor
        ' until a name is clicked.
        ListBox2.SelectedIndex = -1

        'リーセット
        SQL2rdr.Close()
        SQL2cmd.Dispose()

    End Sub

    '検索条件クリア
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Clears every search and detail field, the visitor lists and the loaded visitor.
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        RadioButton1.Checked = False
        RadioButton2.Checked = False
        ComboBox1.SelectedIndex = -1
        TextBox4.Text = ""
        MaskedTextBox1.Text = ""
        TextBox5.Text = ""
        MaskedTextBox2.Text = ""
        TextBox6.Text = ""
        MaskedTextBox3.Text = ""
        MaskedTextBox4.Text = ""
        TextBox7.Text = ""
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        ComboBox4.SelectedIndex = -1
        TextBox8.Text = ""
        CheckBox1.Checked = False
        ' An empty VisitorCode makes the print preview pick PrintDocument1, blocks Button6, and
        ' sends an empty code to GroupBox2Load's queries.
        VisitorCode = ""

        ListBox1.Items.Clear()
        ListBox1.SelectedIndex = -1
        ListBox2.Items.Clear()
        ListBox2.SelectedIndex = -1

        ' Rebuilding the grid resets HistoryIndex, so no visit stays marked.
        GroupBox2Load()


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim StartDay As String
        Dim LastDay As String

        ' The range covers whole days: StartDay is the first picker's date at 00:00:00 and LastDay
        ' the second picker's at 23:59:59, both as zero-padded year/month/day text. Choosing the
        ' same day in both pickers covers that single day.
        StartDay = Format(DatePart("yyyy", DateTimePicker1.Value), "0000") & "/"
        StartDay = StartDay & Format(DatePart("m", DateTimePicker1.Value), "00") & "/"
        StartDay = StartDay & Format(DatePart("d", DateTimePicker1.Value), "00") & " 00:00:00"

        LastDay = Format(DatePart("yyyy", DateTimePicker2.Value), "0000") & "/"
        LastDay = LastDay & Format(DatePart("m", DateTimePicker2.Value), "00") & "/"
        LastDay = LastDay & Format(DatePart("d", DateTimePicker2.Value), "00") & " 23:59:59"

        'SQL文
        strXQuery = "select mbh_mb_cd from Prinorex.TRN_VisitorHistory where mbh_d >= '" & StartDay & "' and mbh_d <= '" & LastDay & "' group by mbh_mb_cd order by max(id) desc "
        'コマンドオブジェクトを作成
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        '接続先設定
        SQL2cmd.Connection = SQL2cnn
        '接続
        SQL2rdr = SQL2cmd.ExecuteReader()
        'リストボックス初期化
        ListBox1.Items.Clear()
        ' The history rows are grouped by visitor code and ordered by each code's highest history
        ' id, descending, so each visitor appears at most once.
        ListBox2.Items.Clear()
        '一覧に顧客名をリストボックスに追加
        While SQL2rdr.Read()

            'SQL文
            strXQuery = "select mb_name,mb_cd from Prinorex.TBL_Visitor where mb_cd = @mb_cd and mb_del_flg = '0' order by id desc "
            'コマンドオブジェクト生成
            SQL3cmd = New SqlClient.SqlCommand(strXQuery)
            ' Each code is looked up on SQL3cnn while the SQL2 reader stays open. Deleted visitors
            ' and codes without a visitor row are skipped, so the list can be shorter than the
            ' number of groups.
            SQL3cmd.Parameters.AddWithValue("@mb_cd", SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mbh_mb_cd")))
            '接続先
            SQL3cmd.Connection = SQL3cnn
            '接続
            SQL3rdr = SQL3cmd.ExecuteReader()
            If SQL3rdr.Read() Then
                ListBox1.Items.Add(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("mb_name")))
                ' Names and codes are added in pairs, keeping the two lists parallel for
                ' ListBox1_Click.
                ListBox2.Items.Add(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("mb_cd")))
            End If
            'リーセット
            SQL3rdr.Close()
            SQL3cmd.Dispose()

        End While
        '選択項目なし
        ListBox1.SelectedIndex = -1
        ListBox2.SelectedIndex = -1
        'リーセット
        SQL2rdr.Close()
        SQL2cmd.Dispose()

    End Sub
    '顧客基本情報表示時追加1
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim intMaxCodeNo As Integer = 0        '最大の顧客コード番号

        '顧客基本情報から最大の顧客コード番号を取得
        'SQL文
        strXQuery = "select max(substring(mb_cd, 3, 6)) from Prinorex.TBL_Visitor "
        'コマンドオブジェクトの生成
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        '接続先の指定
        SQL2cmd.Connection = SQL2cnn
        '最大の顧客コード番号取得
        If Not IsDBNull(SQL2cmd.ExecuteScalar()) Then
            ' max over substring(mb_cd, 3, 6) compares text, which gives the numeric maximum only
            ' because codes are zero-padded to six digits. On an empty table the result is DBNull,
            ' intMaxCodeNo stays 0 and the first code is BP000001.
            intMaxCodeNo = SQL2cmd.ExecuteScalar()
        End If
        'リーセット
        SQL2cmd.Dispose()

        'SQL文とユニークキーの生成

        If MaskedTextBox1.Text <> "   -" Then '郵便番号が元の値と違う場合
            ' The column list and the values list are built in step: each optional masked field
            ' adds its column here and its placeholder below under the same test. A field left
            ' unfilled is missing from both, so that column is not written.
            strXQuery = "insert into Prinorex.TBL_Visitor (mb_cd,mb_name,mb_furigana,mb_sex,mb_area,mb_address1,mb_zipcode, "
        Else
            strXQuery = "insert into Prinorex.TBL_Visitor (mb_cd,mb_name,mb_furigana,mb_sex,mb_area,mb_address1, "
        End If

        If MaskedTextBox2.Text <> "    /  /" Then '生年月日が元の値と違う場合
            strXQuery = strXQuery & "mb_address2,mb_birthday, "
        Else
            strXQuery = strXQuery & "mb_address2, "
        End If

        If MaskedTextBox3.Text <> "     -    -" Then '電話番号が元の値と違う場合
            strXQuery = strXQuery & "mb_tel, "
        Else
            ' The unfilled phone case appends only a space, so the column list stays aligned with
            ' the values built below.
            strXQuery = strXQuery & " "
        End If

        If MaskedTextBox4.Text <> "   -    -" Then '携帯番号が元の値と違う場合
            ' The closing parenthesis of the column list comes with the last fixed columns in both
            ' branches.
            strXQuery = strXQuery & "mb_cel,mb_mail,mb_hair,mb_skin,mb_allergy,mb_notice,mb_del_flg,mb_emp_cd) "
        Else
            strXQuery = strXQuery & "mb_mail,mb_hair,mb_skin,mb_allergy,mb_notice,mb_del_flg,mb_emp_cd) "
        End If

        strXQuery = strXQuery & "values ("

        ' The new customer code is "BP" plus the highest code's number plus one, padded to six
        ' digits, so a removed row frees no code for reuse. After BP000041 the new code is BP000042.
        strXQuery = strXQuery & "'BP" & Format((intMaxCodeNo + 1), "000000") & "',"

        strXQuery = strXQuery & "@mb_name,"

        strXQuery = strXQuery & "@mb_furigana,"

        If RadioButton1.Checked = True Then
            ' The sex code comes from the radio buttons: 1, 2, or 0 when neither is checked.
            strXQuery = strXQuery & "1,"
        ElseIf RadioButton2.Checked = True Then
            strXQuery = strXQuery & "2,"
        Else
            strXQuery = strXQuery & "0,"
        End If

        ' Combo positions are written as numbers. With nothing selected, -1 is stored, which
        ' GroupBox1Load later turns back into no selection.
        strXQuery = strXQuery & ComboBox1.SelectedIndex & ","

        strXQuery = strXQuery & "@mb_address1,"

        If MaskedTextBox1.Text <> "   -" Then '郵便番号が元の値と違う場合

            strXQuery = strXQuery & "@mb_zipcode,"

        End If

        strXQuery = strXQuery & "@mb_address2,"

        If MaskedTextBox2.Text <> "    /  /" Then '生年月日が元の値と違う場合
            strXQuery = strXQuery & "@mb_birthday,"
        End If

        If MaskedTextBox3.Text <> "     -    -" Then '電話番号が元の値と違う場合
            strXQuery = strXQuery & "@mb_tel,"
        End If

        If MaskedTextBox4.Text <> "   -    -" Then '携帯番号が元の値と違う場合
            strXQuery = strXQuery & "@mb_cel,"
        End If

        strXQuery = strXQuery & "@mb_mail,"

        strXQuery = strXQuery & ComboBox2.SelectedIndex & ","

        strXQuery = strXQuery & ComboBox3.SelectedIndex & ","

        strXQuery = strXQuery & ComboBox4.SelectedIndex & ","

        strXQuery = strXQuery & "@mb_notice,"

        ' A new visitor always starts with mb_del_flg '0', whatever CheckBox1 shows.
        strXQuery = strXQuery & "'0',"

        ' ManagerCd is written into mb_emp_cd as the last value, closing the values list.
        strXQuery = strXQuery & ManagerCd & ")"

        'コマンドオブジェクト生成
        SQL3cmd = New SqlClient.SqlCommand(strXQuery)

        '接続先指定
        SQL3cmd.Connection = SQL3cnn

        '入力値をパラメーターに設定
        SQL3cmd.Parameters.AddWithValue("@mb_name", TextBox2.Text)
        SQL3cmd.Parameters.AddWithValue("@mb_furigana", TextBox3.Text)
        SQL3cmd.Parameters.AddWithValue("@mb_address1", TextBox4.Text)
        ' The zipcode, birthday, phone and mobile parameters are always added, even when their
        ' placeholders were left out of the text above.
        SQL3cmd.Parameters.AddWithValue("@mb_zipcode", MaskedTextBox1.Text)
        SQL3cmd.Parameters.AddWithValue("@mb_address2", TextBox5.Text)
        SQL3cmd.Parameters.AddWithValue("@mb_birthday", MaskedTextBox2.Text)
        SQL3cmd.Parameters.AddWithValue("@mb_tel", MaskedTextBox3.Text)
        SQL3cmd.Parameters.AddWithValue("@mb_cel", MaskedTextBox4.Text)
        SQL3cmd.Parameters.AddWithValue("@mb_mail", TextBox7.Text)
        SQL3cmd.Parameters.AddWithValue("@mb_notice", TextBox8.Text)

        '実行
        SQL3cmd.ExecuteNonQuery()

        ' Reloading the list afterwards clears the selection, so the detail panel does not switch
        ' to the new visitor by itself.
        SQL3cmd.Dispose()

        'リストボックス初期化
        ListBox1Load()


    End Sub

    '顧客基本情報表示時修正
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' Updates the loaded visitor, matched by VisitorCode, from the detail fields.
        strXQuery = "update Prinorex.TBL_Visitor set "

        strXQuery = strXQuery & "mb_name = @mb_name,"

        strXQuery = strXQuery & "mb_furigana = @mb_furigana,"

        If RadioButton1.Checked = True Then
            strXQuery = strXQuery & "mb_sex = 1,"
        ElseIf RadioButton2.Checked = True Then
            strXQuery = strXQuery & "mb_sex = 2,"
        Else
            strXQuery = strXQuery & "mb_sex = 0,"
        End If

        strXQuery = strXQuery & "mb_area = " & ComboBox1.SelectedIndex & ","

        strXQuery = strXQuery & "mb_address1 = @mb_address1,"

        ' An unfilled masked box leaves its column as stored rather than clearing it, so emptying
        ' the phone box keeps the old number in the table.
        If MaskedTextBox1.Text <> "   -" Then '郵便番号が元の値と違う場合

            strXQuery = strXQuery & "mb_zipcode = @mb_zipcode,"

        End If

        strXQuery = strXQuery & "mb_address2 = @mb_address2,"

        If MaskedTextBox2.Text <> "    /  /" Then '生年月日が元の値と違う場合
            strXQuery = strXQuery & "mb_birthday = @mb_birthday,"
        End If

        If MaskedTextBox3.Text <> "     -    -" Then '電話番号が元の値と違う場合
            strXQuery = strXQuery & "mb_tel = @mb_tel,"
        End If

        If MaskedTextBox4.Text <> "   -    -" Then '携帯番号が元の値と違う場合
            strXQuery = strXQuery & "mb_cel = @mb_cel,"
        End If

        strXQuery = strXQuery & "mb_mail = @mb_mail,"

        strXQuery = strXQuery & "mb_hair = " & ComboBox2.SelectedIndex & ","

        strXQuery = strXQuery & "mb_skin = " & ComboBox3.SelectedIndex & ","

        strXQuery = strXQuery & "mb_allergy = " & ComboBox4.SelectedIndex & ","

        strXQuery = strXQuery & "mb_notice = @mb_notice,"


        ' CheckBox1 writes the deleted flag; after a save with it checked, the visitor drops out
        ' of ListBox1Load's list.
        If CheckBox1.Checked = False Then

            strXQuery = strXQuery & "mb_del_flg = '0', "

        Else

            strXQuery = strXQuery & "mb_del_flg = '1', "

        End If

        ' Every clause before this one ends with a comma, and this last assignment closes the set
        ' list before the where clause.
        strXQuery = strXQuery & "mb_emp_cd = " & ManagerCd & " where mb_cd = @mb_cd "

        'コマンドオブジェクト生成
        SQL3cmd = New SqlClient.SqlCommand(strXQuery)

        '接続先指定
        SQL3cmd.Connection = SQL3cnn

        '入力値をパラメーターに設定
        SQL3cmd.Parameters.AddWithValue("@mb_name", TextBox2.Text)
        SQL3cmd.Parameters.AddWithValue("@mb_furigana", TextBox3.Text)
        SQL3cmd.Parameters.AddWithValue("@mb_address1", TextBox4.Text)
        SQL3cmd.Parameters.AddWithValue("@mb_zipcode", MaskedTextBox1.Text)
        SQL3cmd.Parameters.AddWithValue("@mb_address2", TextBox5.Text)
        SQL3cmd.Parameters.AddWithValue("@mb_birthday", MaskedTextBox2.Text)
        SQL3cmd.Parameters.AddWithValue("@mb_tel", MaskedTextBox3.Text)
        SQL3cmd.Parameters.AddWithValue("@mb_cel", MaskedTextBox4.Text)
        SQL3cmd.Parameters.AddWithValue("@mb_mail", TextBox7.Text)
        SQL3cmd.Parameters.AddWithValue("@mb_notice", TextBox8.Text)
        ' VisitorCode of Nothing is sent as an empty string, the same as in the other queries
        ' keyed by the loaded visitor.
        SQL3cmd.Parameters.AddWithValue("@mb_cd", If(VisitorCode, ""))

        '実行
        SQL3cmd.ExecuteNonQuery()

        SQL3cmd.Dispose()

        'リストボックス初期化
        ListBox1Load()
    End Sub

    '印刷(未実装)
    Private Sub 印刷PToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 印刷PToolStripMenuItem.Click

    End Sub

    '印刷プレビュー
    Private Sub 印刷プレビューVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 印刷プレビューVToolStripMenuItem.Click

        Dim P As System.Drawing.Printing.PaperSize
        ' In VB, Nothing compares equal to "", so with no visitor loaded the address layout in
        ' PrintDocument1 is previewed; otherwise the visit history layout in PrintDocument2 is.
        If VisitorCode = "" Then
            ' PageCurrent starts at 0 and each PrintPage adds 1. With PageCounter 2 the preview
            ' shows two pages; PageCurrent is reset for every print job (BeginPrint).
            PageCounter = 2
            PageCurrent = 0
            ' The scan keeps the last A4 entry the printer reports; if the printer reports none,
            ' the paper size is left unchanged.
            For Each P In PrintDocument1.PrinterSettings.PaperSizes
                If P.Kind = PaperKind.A4 Then
                    PrintDocument1.DefaultPageSettings.PaperSize = P
                End If
            Next
            PrintDocument1.DefaultPageSettings.Landscape = False
            ' Margins are in hundredths of an inch, and the MarginBounds that PrintPage draws from
            ' is derived from them.
            PrintDocument1.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 85, 88)

            PrintPreviewDialog1.Document = PrintDocument1


        Else
            PageCounter = 2
            PageCurrent = 0
            For Each P In PrintDocument2.PrinterSettings.PaperSizes
                If P.Kind = PaperKind.A4 Then
                    PrintDocument2.DefaultPageSettings.PaperSize = P
                End If
            Next
            PrintDocument2.DefaultPageSettings.Landscape = False
            ' The history layout uses nearly equal margins on all sides, unlike the address
            ' layout.
            PrintDocument2.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(18, 17, 18, 17)

            PrintPreviewDialog1.Document = PrintDocument2

        End If


        ' The preview window size is set in pixels before it opens as a modal dialog.
        PrintPreviewDialog1.Width = 1024
        PrintPreviewDialog1.Height = 768
        PrintPreviewDialog1.ShowDialog()

    End Sub

    Private Sub PrintDocument_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint, PrintDocument2.BeginPrint
        ' Every print job, the preview's and the printer's, starts again from the first page.
        PageCurrent = 0
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim pen As New System.Drawing.Pen(System.Drawing.Color.Black, 0.5)
        pen.LineJoin = System.Drawing.Drawing2D.LineJoin.Round

        Dim Xfont As New System.Drawing.Font("ＭＳ Ｐ明朝", 12, System.Drawing.FontStyle.Bold)

        Dim intLeft As Integer
        Dim intTop As Integer

        ' All positions below are offsets from the top-left corner of MarginBounds, in the
        ' graphics' default page units of hundredths of an inch.
        intLeft = e.MarginBounds.X
        intTop = e.MarginBounds.Y

        e.Graphics.DrawRectangle(pen, e.MarginBounds)
        ' Draws a grid of 3 columns by 6 rows with cells of 280 by 166, 840 wide and 996 tall in
        ' all, starting at the margin corner.
        For y As Integer = 0 To 5
            For x As Integer = 0 To 2
                e.Graphics.DrawRectangle(pen, intLeft + (x * 280), intTop + (y * 166), 280, 166)
            Next
        Next

        ' The title is drawn 36 units above the top margin, inside the margin area.
        e.Graphics.DrawString("【宛名印刷】F18A4-1", Xfont, System.Drawing.Brushes.Black, intLeft, intTop - 36)

        For i As Integer = 0 To 54
            If i > 36 Then
                e.Graphics.DrawString("商品名台数金額" & i, Xfont, System.Drawing.Brushes.Black, intLeft + ((i - 37) * 18), intTop + (i * 18))
            Else
                e.Graphics.DrawString("商品名台数金額" & i, Xfont, System.Drawing.Brushes.Black, intLeft + (i * 18), intTop + (i * 18))
            End If
        Next

        ' PadLeft widens the timestamp to 21 characters, pushing shorter text to the right, at
        ' offset +612, +1008.
        e.Graphics.DrawString(Format(Now(), "General Date").PadLeft(21), Xfont, System.Drawing.Brushes.Black, intLeft + 612, intTop + 1008)

        ' PageCurrent counts the pages drawn so far in this job. When it reaches PageCounter,
        ' HasMorePages becomes False and the job ends.
        PageCurrent += 1
        If PageCounter > PageCurrent Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        ' The pen and font are created for each page, so they are disposed at the end of each
        ' page.
        pen.Dispose()
        Xfont.Dispose()
    End Sub

    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage

        Dim pen As New System.Drawing.Pen(System.Drawing.Color.Black, 0.5)
        pen.LineJoin = System.Drawing.Drawing2D.LineJoin.Round


        ' Xfont, bold, is used for headings, labels and some rows; YFont, regular, is used for
        ' most body rows.
        Dim Xfont As New System.Drawing.Font("ＭＳ Ｐゴシック", 12, System.Drawing.FontStyle.Bold)


        Dim YFont As New System.Drawing.Font("ＭＳ Ｐ明朝", 12, System.Drawing.FontStyle.Regular)

        Dim intLeft As Integer
        Dim intTop As Integer
        Dim intWidth As Integer

        intLeft = e.MarginBounds.X
        intTop = e.MarginBounds.Y
        intWidth = e.MarginBounds.Width

        ' Even values of i from 0 to 54 give 28 shaded bands, each 18 tall, on alternate lines
        ' starting 72 below the top. The striped area spans offsets 72 to 1062.
        For i As Integer = 0 To 54 '54行

            If i Mod 2 = 0 Then
                '背景色登録
                e.Graphics.FillRectangle(Brushes.PaleGreen, intLeft, intTop + 72 + i * 18, intWidth, 18)
            End If

        Next

        ' This 72-tall box starts at 72 + 990 = 1062, directly below the last striped line.
        e.Graphics.DrawRectangle(pen, intLeft, intTop + 72 + 990, intWidth, 72) '表

        ' The two approval boxes sit at +684 and +738, each 54 wide. Each has an 18-tall label
        ' cell over a 54-tall cell, filling the 72 units above the stripes.
        e.Graphics.DrawRectangle(pen, intLeft + 684, intTop, 54, 18)
        e.Graphics.DrawRectangle(pen, intLeft + 684, intTop + 18, 54, 54)

        e.Graphics.DrawRectangle(pen, intLeft + 738, intTop, 54, 18)
        e.Graphics.DrawRectangle(pen, intLeft + 738, intTop + 18, 54, 54)

        ' Text rows 0 to 62 are 18 apart. Row 0 holds the heading and both approval labels, and
        ' row 62 the timestamp at y +1116. Rows 1 to 4 and 59 to 61 use the bold font; the others
        ' use the regular one.
        For i As Integer = 0 To 62
            If i = 0 Then
                e.Graphics.DrawString("【来店履歴一覧】", Xfont, System.Drawing.Brushes.Black, intLeft + (i * 18), intTop + (i * 18))
                e.Graphics.DrawString("承認１", Xfont, System.Drawing.Brushes.Black, intLeft + 684, intTop)
                e.Graphics.DrawString("承認２", Xfont, System.Drawing.Brushes.Black, intLeft + 738, intTop)
            ElseIf i = 62 Then
                e.Graphics.DrawString(Format(Now(), "General Date").PadLeft(21), Xfont, System.Drawing.Brushes.Black, intLeft + 612, intTop + (i * 18))
            ElseIf i > 36 Then
                If i <= 58 Then
                    ' From row 37 the x offset starts again at 0, so row 59 lands at x +396, y
                    ' +1062, the top edge of the bottom box.
                    e.Graphics.DrawString("商品名台数金額" & i, YFont, System.Drawing.Brushes.Black, intLeft + ((i - 37) * 18), intTop + (i * 18))
                Else
                    e.Graphics.DrawString("商品名台数金額" & i, Xfont, System.Drawing.Brushes.Black, intLeft + ((i - 37) * 18), intTop + (i * 18))
                End If
            ElseIf i >= 5 Then
                e.Graphics.DrawString("商品名台数金額" & i, YFont, System.Drawing.Brushes.Black, intLeft + (i * 18), intTop + (i * 18))
            Else
                e.Graphics.DrawString("商品名台数金額" & i, Xfont, System.Drawing.Brushes.Black, intLeft + (i * 18), intTop + (i * 18))
            End If
        Next

        ' Page counting works as in PrintDocument1_PrintPage and shares PageCurrent, which
        ' BeginPrint resets.
        PageCurrent += 1
        If PageCounter > PageCurrent Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        pen.Dispose()
        Xfont.Dispose()
        YFont.Dispose()

    End Sub

    '閉じる
    Private Sub 終了XToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了XToolStripMenuItem.Click
        Close()
    End Sub
    'バージョン表示
    Private Sub バージョン情報AToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョン情報AToolStripMenuItem.Click
        ' Activate after Show brings the about box to the front if it was already open.
        AboutBox1.Show()
        AboutBox1.Activate()
    End Sub
End Class
