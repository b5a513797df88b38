' Builds the day board in DataGridView2, with one column per office-hours time slot and a pair of
' rows per staff shift. The grid is painted from shift and booking rows read over two SQL
' connections. The single method runs its steps in a fixed order. First the office-hours settings
' give the slot interval and the display start, and the selected calendar date or the current time
' fixes ForwardDate and the first visible slot. Then counts size the grid, and slots, shifts and
' bookings fill it. Shared fields carry the results to the rest of the form: TimeScale maps slot
' indexes to minutes, StaffPosition maps staff indexes to staff codes, and RsrvTable, StatusTable
' and CountTable hold per-cell state.
Imports System.Data.SqlClient

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "データ表示(給与データ設定)"

    ''' <summary>
    ''' Rebuilds the whole board for the date in MonthCalendar1 and needs SQL3cnn and SQL2cnn
    ''' already open. The ReDim statements reallocate the five shared tables with indexes 0 to 256.
    ''' ReDim without Preserve clears every value left from the previous date to the element default
    ''' before anything is painted.
    ''' </summary>
    Public Sub DataGrid2Load()

        '予約表
        ReDim RsrvTable(256, 256)
        '受付表のステータス
        ReDim StatusTable(256, 256)
        '予約をクリックした時の座標
        ReDim ClickPosition(256, 256)
        'スキャン時の行数
        ReDim CountTable(256)
        '順番
        ReDim StaffPosition(256)


        '営業開始時間と終了時間の属性を求める
        strXQuery = "select oh_span from Prinorex.MST_OfficeHours where oh_cd = 1 or oh_cd = 2 "
        ' SQL3cmd, SQL3rdr, SQL2cmd and SQL2rdr are shared fields reused by every query in this
        ' method. Each reader is closed and each command disposed before the field is assigned
        ' again.
        SQL3cmd = New SqlCommand(strXQuery)
        SQL3cmd.Connection = SQL3cnn
        SQL3rdr = SQL3cmd.ExecuteReader()

        '営業開始時刻時刻,終了時刻
        Dim TimeSpanS As Integer = 600      'Startが見つからないときは、標準の開始時間を10時(600分)とする
        Dim TimeSpanE As Integer

        ' Ret starts as the slot interval in minutes. If neither office-hours row is found, Ret
        ' stays 15 and TimeSpanS stays 600.
        Ret = 15      'Retを15分刻みの間隔に設定

        ' The rows for codes 1 and 2 are read in the order the server returns them. The first
        ' gives the start minute, and the difference to the second becomes the interval, e.g. 600
        ' and 615 give Ret = 15. With only one row, Ret keeps 15.
        If SQL3rdr.Read Then
            TimeSpanS = SQL3rdr.GetValue(SQL3rdr.GetOrdinal("oh_span"))
            If SQL3rdr.Read Then
                TimeSpanE = SQL3rdr.GetValue(SQL3rdr.GetOrdinal("oh_span"))
                Ret = TimeSpanE - TimeSpanS
            End If
        End If
        ' Minutes are shown as HH:mm, e.g. 600 shows 10:00 in ToolStripTextBox1, and an interval
        ' of 15 shows 00:15 in ToolStripTextBox3.
        ToolStripTextBox1.Text = Format((TimeSpanS \ 60), "00") & ":" & _
            Format((TimeSpanS Mod 60), "00")
        ToolStripTextBox3.Text = Format(Ret \ 60, "00") & ":" & _
            Format((Ret Mod 60), "00")

        SQL3rdr.Close()
        SQL3cmd.Dispose()

        ' 列数を求める(最後(16:15))
        strXQuery = "select max(oh_span) from Prinorex.MST_OfficeHours "
        SQL3cmd = New SqlCommand(strXQuery)
        SQL3cmd.Connection = SQL3cnn
        Dim TimeSpanMax As Integer = 1320      'Endが見つからないときいは標準の終了時間を22:00(1320分)とする
        ' max(oh_span) is NULL when the table has no rows, which keeps the default of 1320, shown
        ' as 22:00 in ToolStripTextBox2.
        If Not IsDBNull(SQL3cmd.ExecuteScalar()) Then
            TimeSpanMax = SQL3cmd.ExecuteScalar()
        End If
        ToolStripTextBox2.Text = Format((TimeSpanMax \ 60), "00") & ":" & _
            Format((TimeSpanMax Mod 60), "00")
        SQL3cmd.Dispose()

        ' DayNowPastFuture is the number of calendar days from today to the selected date:
        ' positive for a future day, negative for a past one and zero for today.
        DayNowPastFuture = DateDiff("d", Format(Now, "yyyy/MM/dd"), MonthCalendar1.SelectionStart.Date, vbSunday, vbFirstJan1)
        '日付が現在の時刻をもたないように
        If DayNowPastFuture > 0 Then
            ' For any other day, ForwardDate becomes that date at Ret*3 minutes past midnight,
            ' e.g. 00:45 for a 15-minute interval, so the shift back by three intervals below
            ' lands exactly on midnight. The ParseExact pattern needs the short date format to be
            ' yyyy/MM/dd; any other format makes it throw FormatException.
            ForwardDate = Date.Parse(MonthCalendar1.SelectionStart.Date)
            ForwardDate = Date.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) _
            & " " & Format((Ret * 3 \ 60), "00") & ":" & Format((Ret * 3 Mod 60), "00") & ":" & "00", "yyyy/MM/dd HH:mm:ss", Nothing)
        ElseIf DayNowPastFuture < 0 Then
            ForwardDate = Date.Parse(MonthCalendar1.SelectionStart.Date)
            ForwardDate = Date.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) _
            & " " & Format((Ret * 3 \ 60), "00") & ":" & Format((Ret * 3 Mod 60), "00") & ":" & "00", "yyyy/MM/dd HH:mm:ss", Nothing)
        Else

            ' For today, ForwardDate keeps the current time, so the board starts three intervals
            ' before now. A nonzero VirtualDate instead resets it to today at Ret*3 minutes, so
            ' today is handled like any other day.
            ForwardDate = Now

            'ずらし日が設定されていればその分だけ日付をずらす
            '仮想日付が設定されていれば
            If VirtualDate <> 0 Then
                ForwardDate = Date.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) _
                & " " & Format((Ret * 3 \ 60), "00") & ":" & Format((Ret * 3 Mod 60), "00") & ":" & "00", "yyyy/MM/dd HH:mm:ss", Nothing)
            End If

        End If

        '？来客数が営業時間外にある場合 
        ForwardDate = DateAdd(DateInterval.Minute, -(Ret * 3), ForwardDate)
        ' ForwardDate is now either midnight of the chosen day or now minus three intervals, and
        ' its date is the date every later query uses. Shortly after midnight the shift can move
        ' it to the previous day. The next statement turns Ret into minutes since midnight of that
        ' date, e.g. 0 for another day, or 14:30 minus 45 minutes = 825 for today with a 15-minute
        ' interval.
        BackwardDate = DateAdd("d", 1, ForwardDate)

        '利用者の日付と同じ年月日の00:00を求める
        Ret = DateDiff(DateInterval.Minute, Date.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) _
            & " " & "00:00:00", "yyyy/MM/dd HH:mm:ss", Nothing), ForwardDate, vbSunday, vbFirstJan1)

        'まず、データグリッドをクリアして、予約を表示する
        DataGridView2.ColumnCount = 1
        ' Shrinking the grid to a single cell first discards every row, value and style from the
        ' previous board.
        DataGridView2.RowCount = 1
        DataGridView2.Columns(0).Frozen = False
        DataGridView2.Rows(0).Frozen = False

        '列数を求める
        If Ret < 0 Then
            strXQuery = "select count(*) from Prinorex.MST_OfficeHours where ( oh_span > @span and oh_span < 0 ) "
        Else
            ' With Ret = 825, this counts the slots whose oh_span is above 825, e.g. from 840 on,
            ' plus every slot with a negative oh_span. The reader opened further down uses the
            ' same two filters, so this count matches the slot columns it fills.
            strXQuery = "select count(*) from Prinorex.MST_OfficeHours where ( oh_span > @span or oh_span < 0 ) "
        End If
        SQL3cmd = New SqlCommand(strXQuery)
        SQL3cmd.Connection = SQL3cnn
        SQL3cmd.Parameters.AddWithValue("@span", Ret)
        ' When another day or a virtual date is shown, three extra slot columns are reserved in
        ' front of the queried slots. TimeScale gives them the values 0, 1 and 2 further down.
        If DayNowPastFuture <> 0 Or VirtualDate <> 0 Then
            Ccount = SQL3cmd.ExecuteScalar
            Ccount = Ccount + 3
        Else
            Ccount = SQL3cmd.ExecuteScalar
        End If

        SQL3cmd.Dispose()

        '行数を求める
        strXQuery = "select count(*) from Prinorex.TRN_ShiftHours where sft_work_d = @work_d" _
            & " and sft_del_flg = '0'"

        SQL3cmd = New SqlCommand(strXQuery)
        SQL3cmd.Connection = SQL3cnn
        SQL3cmd.Parameters.AddWithValue("@work_d", FormatDateTime(ForwardDate, DateFormat.ShortDate))
        ' Rcount is the number of undeleted shifts on ForwardDate's date, and it sizes the rows.
        ' It is reused as a row pointer once the shifts are read.
        Rcount = SQL3cmd.ExecuteScalar
        SQL3cmd.Dispose()

        ' CountCol keeps the slot count, including any three reserved columns, as the bound of
        ' every slot loop below, because Ccount is reused as a column pointer.
        CountCol = Ccount
        '-------------------------------------
        '列数
        If Ccount < 3 Then
            ' At least five columns always exist, because columns 2 to 4 get widths and dividers
            ' and header cell 4 gets the clock time however many slots were found. Otherwise the
            ' grid has two header columns plus one per slot, so slot index i sits in grid column i
            ' + 2.
            DataGridView2.ColumnCount = 5
        Else
            DataGridView2.ColumnCount = Ccount + 2
        End If

        ' Freezing column 1 also freezes column 0, which keeps the name and hours columns in view
        ' while the slots scroll sideways.
        DataGridView2.Columns(1).Frozen = True

        'Wモード用のための仮設定
        '--------------------------------------
        '行数（スタッフ代、来客数）
        ' The grid has a header row, a visitor row, then a pair of rows per shift. With no shifts
        ' it still keeps the two rows that are frozen and written below.
        DataGridView2.RowCount = Rcount * 2 + 2
        ' Freezing row 1 also freezes row 0, which keeps the time header and the visitor-count row
        ' at the top.
        DataGridView2.Rows(1).Frozen = True
        DataGridView2.ReadOnly = True

        '営業開始時刻より前かどうか
        'テーブルから取得（時刻順）＝営業開始時刻以前があればスキャンそうでなければは0
        If Ret < 0 Then
            strXQuery = "select * from Prinorex.MST_OfficeHours where ( oh_span > @span and oh_span < 0 ) "
        Else
            strXQuery = "select * from Prinorex.MST_OfficeHours where ( oh_span > @span or oh_span < 0 ) "
        End If

        SQL3cmd = New SqlCommand(strXQuery)
        SQL3cmd.Connection = SQL3cnn
        SQL3cmd.Parameters.AddWithValue("@span", Ret)
        SQL3rdr = SQL3cmd.ExecuteReader()

        '時刻軸の列の幅＝６４
        DataGridView2.Columns(0).Width = 64
        DataGridView2.Columns(0).Resizable = DataGridViewTriState.False
        '来客数軸の列の幅＝48
        DataGridView2.Columns(1).Width = 48
        DataGridView2.Columns(1).Resizable = DataGridViewTriState.False

        '時刻表行の色＝水色
        DataGridView2.Rows(0).DefaultCellStyle = CcellstyleBlue

        ' Ccount becomes the grid column of the first queried slot: 5, behind the three reserved
        ' columns, or 2 when today is shown without a virtual date.
        If DayNowPastFuture <> 0 Or VirtualDate <> 0 Then
            Ccount = 5
            '前１＋１＋２時間分（＝実は3列めに）営業外のテーブルが設定されている。
            TimeScale(0) = 0
            TimeScale(1) = 1
            TimeScale(2) = 2
        Else
            Ccount = 2
        End If

        ' Columns 2 to 4 are sized here because the loop below sets widths only for column 5 and
        ' later.
        DataGridView2.Columns(2).Width = 34
        DataGridView2.Columns(3).Width = 35
        DataGridView2.Columns(4).Width = 35

        '??現在のビジネス時刻＜＝営業開始時刻時刻（＆終了時刻ではない）
        While SQL3rdr.Read()
            '5列目以降の横幅
            If Ccount > 4 Then
                DataGridView2.Columns(Ccount).Width = 34
            End If
            DataGridView2.Columns(Ccount).Resizable = DataGridViewTriState.False
            '時刻軸の表の初期値を表作成
            DataGridView2.Rows(0).Cells(Ccount).Value = SQL3rdr.GetValue(SQL3rdr.GetOrdinal("oh_time"))
            ' Each slot row writes its oh_time label into header row 0 and its oh_span minutes
            ' into TimeScale at the column minus 2. For example, the first queried slot goes to
            ' column 2 and TimeScale(0) for today, and to column 5 and TimeScale(3) otherwise.
            TimeScale(Ccount - 2) = SQL3rdr.GetValue(SQL3rdr.GetOrdinal("oh_span"))
            Ccount = Ccount + 1
        End While
        DataGridView2.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        'セルを一つずつ選択
        '＜セル選択の方法＞
        DataGridView2.SelectionMode = DataGridViewSelectionMode.CellSelect

        '最後にスキャンしたタイムスケールは０とする。
        TimeScale(Ccount - 2) = 0

        SQL3rdr.Close()
        SQL3cmd.Dispose()

        'FODRをキーにしてシフト表からデータを取得する（時刻順）
        '全てを取得
        strXQuery = "select * from Prinorex.TRN_ShiftHours where sft_work_d = @work_d" _
            & " and sft_del_flg = '0' order by sft_absence_flg, sft_earlier_flg, sft_start, sft_end"
        ' Shifts are ordered by sft_absence_flg, sft_earlier_flg, sft_start and sft_end, and that
        ' order becomes the order of staff rows on the board.
        SQL3cmd = New SqlCommand(strXQuery)
        SQL3cmd.Connection = SQL3cnn
        SQL3cmd.Parameters.AddWithValue("@work_d", FormatDateTime(ForwardDate, DateFormat.ShortDate))
        SQL3rdr = SQL3cmd.ExecuteReader()
        '&&時間予約ダイアログのコンボをクリア
        Dialog1.ComboBox1.Items.Clear()      '時間予約のコンボの清掃
        ' ComboBox1 receives names and ComboBox5 staff codes in the same order, so an index in one
        ' matches the other. Both are emptied first so that only this date's staff appear.
        Dialog1.ComboBox5.Items.Clear()      '時間予約のコンボの清掃

        '行数を現す。
        Rcount = 2
        '最初の行の属性を設定
        DataGridView2.Rows(0).Resizable = DataGridViewTriState.False
        DataGridView2.Rows(1).Resizable = DataGridViewTriState.False

        ' Staff index k owns grid rows 2k+2 (nickname and hours) and 2k+3 (sales total and count).
        ' Int((Rcount - 1) / 2) recovers k, e.g. Rcount 2 gives Int(0.5) = 0 and Rcount 4 gives
        ' Int(1.5) = 1. StaffPosition(k) stores the staff code that the booking loop later
        ' searches for.
        While SQL3rdr.Read()
            '行の設定
            DataGridView2.Rows(Rcount).Resizable = DataGridViewTriState.False
            DataGridView2.Rows(Rcount + 1).Resizable = DataGridViewTriState.False
            ' Rcount - 1 is the row just above this staff member's pair: the visitor row for the
            ' first staff member, otherwise the previous staff member's lower row. The thicker
            ' divider therefore separates the pairs.
            DataGridView2.Rows(Rcount - 1).Height = 22
            DataGridView2.Rows(Rcount - 1).DividerHeight = 2

            'スタッフの並びを表で保持するために、その順番も記憶する
            StaffPosition(Int((Rcount - 1) / 2)) = SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sft_stf_cd"))

            'スタッフニックネーム
            strXQuery = "select stf_nickname from Prinorex.TBL_Staff where stf_cd = @stf_cd"
            ' The lookups use SQL2cnn because SQL3rdr is still open on SQL3cnn. If no nickname is
            ' found, cell 0 stays empty.
            SQL2cmd = New SqlCommand(strXQuery)
            SQL2cmd.Connection = SQL2cnn
            SQL2cmd.Parameters.AddWithValue("@stf_cd", SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sft_stf_cd")))
            SQL2rdr = SQL2cmd.ExecuteReader()
            '名前を表示する表を作成（１列目のスタッフ名）
            If SQL2rdr.Read Then
                DataGridView2.Rows(Rcount).Cells(0).Value = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_nickname"))
            End If
            SQL2rdr.Close()
            SQL2cmd.Dispose()

            '当日の売上金額及び完了件数
            strXQuery = "select sum(uri_g_kingaku), count(*) from Prinorex.TRN_SalesDetails where uri_del_flg = '0' and uri_stf_cd = @stf_cd and " _
            & "uri_d = @uri_d and " _
            & "uri_status >= 3"
            ' Sums uri_g_kingaku and counts this staff member's undeleted sales rows on this date
            ' that have uri_status 3 or more.
            SQL2cmd = New SqlCommand(strXQuery)
            SQL2cmd.Connection = SQL2cnn
            SQL2cmd.Parameters.AddWithValue("@stf_cd", SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sft_stf_cd")))
            SQL2cmd.Parameters.AddWithValue("@uri_d", FormatDateTime(ForwardDate, DateFormat.ShortDate))
            SQL2rdr = SQL2cmd.ExecuteReader()
            If SQL2rdr.Read Then
                ' sum() is NULL when no row matches, and it is then shown as 0 next to a count of
                ' 0.
                If IsDBNull(SQL2rdr.GetValue(0)) = True Then
                    DataGridView2.Rows(Rcount + 1).Cells(0).Value = Format(0, "#,##0")
                Else
                    DataGridView2.Rows(Rcount + 1).Cells(0).Value = Format(SQL2rdr.GetValue(0), "#,##0")
                End If
                DataGridView2.Rows(Rcount + 1).Cells(1).Value = SQL2rdr.GetValue(1)
            End If
            SQL2rdr.Close()
            SQL2cmd.Dispose()

            '出勤時間と退勤時間を設定する表を作成（2列めのスタッフ名、売上、コメント）
            DataGridView2.Rows(Rcount).Cells(1).Value = Format(DatePart("h", SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sft_start"))), "00") _
                & "-" & Format(DatePart("h", SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sft_end"))), "00")

            '出勤時刻のmin属性を求めて時刻軸に一致するかどうか？
            '利用者は出勤時間は何時から可能かを知りたい
            'その対象の年月日を求め
            '利用者の日付と同じ年月日の00:00を求める
            'その時間を現在の時刻とみなして、min属性を求める。
            Ret1 = DateDiff(DateInterval.Minute, Date.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) _
            & " " & "00:00:00", "yyyy/MM/dd HH:mm:ss", Nothing), DateTime.Parse(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sft_start"))), vbSunday, vbFirstJan1)
            ' Ret1 and Ret2 are the shift's start and end in minutes after midnight of
            ' ForwardDate's date, e.g. 600 and 1170 for 10:00 to 19:30, whose hours cell above
            ' reads 10-19. A time on an earlier date gives a negative value.
            Ret2 = DateDiff(DateInterval.Minute, Date.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) _
            & " " & "00:00:00", "yyyy/MM/dd HH:mm:ss", Nothing), DateTime.Parse(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sft_end"))), vbSunday, vbFirstJan1)

            ' The scan stops at the first slot that passes the start test. The test accepts a
            ' positive slot no more than 9 minutes before the start, or any later one, so with
            ' 15-minute slots a start at 609 falls into slot 600 and one at 610 into slot 615. For
            ' a positive start, any negative slot also passes. If the end is already reached at
            ' that same slot, the first branch only whitens the name cells; otherwise the second
            ' branch paints the shift.
            For c = 0 To CountCol - 1
                '営業開始時刻より前のケース                                 '出勤と現在（Ret）2分までとの比較 
                If ((((Ret1 > 0 And TimeScale(c) >= Ret1 - 9) And (TimeScale(c) > 0)) Or ((Ret1 > 0 And TimeScale(c) <= Ret1 - 9) And (TimeScale(c) < 0))) Or _
                    (((Ret1 < 0 And TimeScale(c) >= Ret1 - 9) And (TimeScale(c) < 0)))) And _
                    ((((Ret2 > 0 And TimeScale(c) >= Ret2) And (TimeScale(c) > 0)) Or ((Ret2 > 0 And TimeScale(c) <= Ret2) And (TimeScale(c) < 0))) Or _
                    (((Ret2 < 0 And TimeScale(c) >= Ret2) And (TimeScale(c) < 0)))) Then

                    ' For example, today at 14:30 the first visible slot is 840, so a 10:00 shift
                    ' ending at 780 passes both tests there and only gets white name cells.
                    DataGridView2.Rows(Rcount).Cells(0).Style = CcellstyleWhite
                    DataGridView2.Rows(Rcount + 1).Cells(0).Style = CcellstyleWhite
                    DataGridView2.Rows(Rcount).Cells(1).Style = CcellstyleWhite
                    DataGridView2.Rows(Rcount + 1).Cells(1).Style = CcellstyleWhite
                    Exit For

                End If

                '正常
                If (((Ret1 > 0 And TimeScale(c) >= Ret1 - 9) And (TimeScale(c) > 0)) Or ((Ret1 > 0 And TimeScale(c) <= Ret1 - 9) And (TimeScale(c) < 0))) Or _
                    (((Ret1 < 0 And TimeScale(c) >= Ret1 - 9) And (TimeScale(c) < 0))) Then
                    '出勤時間かどうか
                    'ダイアログのコンボアイテムにスタッフ名を設定する。
                    Dialog1.ComboBox1.Items.Add(DataGridView2.Rows(Rcount).Cells(0).Value)      '時間予約のコンボの設定
                    ' Only staff whose shift reaches a visible slot before its end are offered in
                    ' the time-booking combos. A shift that passes no start test gets no entry and
                    ' no color.
                    Dialog1.ComboBox5.Items.Add(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sft_stf_cd")))      '時間予約のコンボの設定
                    '出勤時間なら、
                    '黒文字白背景にする。
                    If SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sft_absence_flg")) <> "0" Then
                        '休みの場合
                        DataGridView2.Rows(Rcount).Cells(0).Style = CcellstyleWhite
                        DataGridView2.Rows(Rcount + 1).Cells(0).Style = CcellstyleWhite
                    ElseIf SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sft_late_flg")) = "0" _
                        Or SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sft_earlier_flg")) <> "0" Then
                        '遅刻・早退している
                        DataGridView2.Rows(Rcount).Cells(0).Style = CcellstyleGray
                        ' The name-cell cases exclude each other. A sft_absence_flg other than "0"
                        ' gives white. Otherwise, a sft_late_flg of "0" or a sft_earlier_flg other
                        ' than "0" gives gray, and the remaining case gives blue.
                        DataGridView2.Rows(Rcount + 1).Cells(0).Style = CcellstyleGray
                    ElseIf SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sft_late_flg")) <> "0" _
                        And SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sft_earlier_flg")) = "0" Then
                        '遅早ではない連勤
                        DataGridView2.Rows(Rcount).Cells(0).Style = CcellstyleBlue
                        DataGridView2.Rows(Rcount + 1).Cells(0).Style = CcellstyleBlue
                    End If
                    'セルの背景色
                    For d = c To CountCol - 1
                        '退勤時刻との比較
                        If ((Ret2 > 0 And TimeScale(d) >= Ret2) And (TimeScale(d) > 0)) Or ((Ret2 < 0 And TimeScale(d) >= Ret2) And (TimeScale(d) < 0)) Then
                            ' The fill runs from the start slot up to, but not including, the
                            ' first slot at or after the end. For example, a shift from 600 to 660
                            ' with 15-minute slots fills 600, 615, 630 and 645 in grid columns d +
                            ' 2.
                            Exit For
                        End If
                        '退勤時刻より前＝出勤時間で設定
                        If SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sft_absence_flg")) <> "0" Then
                            '休みなら、範囲をすべて灰色にする
                            DataGridView2.Rows(Rcount + 1).Cells(d + 2).Style = CcellstyleGray
                        ElseIf SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sft_late_flg")) = "0" And SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sft_earlier_flg")) = "0" Then
                            '何も設定されていないなら、セルの背景色を水色にする
                            'RsrvTable=1
                            DataGridView2.Rows(Rcount + 1).Cells(d + 2).Style = CcellstyleBlue
                            ' A shift with both flags "0" colors only the lower row and stores 1
                            ' at (slot, staff index). A booking painted later over the same slot
                            ' replaces that value with its uri_ld_cd.
                            RsrvTable(d, Int((Rcount - 1) / 2)) = 1
                        ElseIf SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sft_late_flg")) <> "0" And SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sft_earlier_flg")) = "0" Then
                            '遅早ではない連勤ならセルの背景色を水色
                            'RsrvTable=2
                            DataGridView2.Rows(Rcount).Cells(d + 2).Style = CcellstyleBlue
                            DataGridView2.Rows(Rcount + 1).Cells(d + 2).Style = CcellstyleBlue
                            ' With sft_late_flg not "0", both rows turn blue and 2 is stored. When
                            ' both flags are not "0", the next branch colors both rows gray and
                            ' stores nothing, as the absence branch does.
                            RsrvTable(d, Int((Rcount - 1) / 2)) = 2
                        ElseIf SQL3rdr.GetValue(SQL3rdr.GetOrdinal("sft_earlier_flg")) <> "0" Then
                            '遅早ならセルの背景色をグレー
                            DataGridView2.Rows(Rcount).Cells(d + 2).Style = CcellstyleGray
                            DataGridView2.Rows(Rcount + 1).Cells(d + 2).Style = CcellstyleGray
                        End If
                    Next
                    Exit For
                End If
            Next
            ' Every shift read moves down two rows, even one that matched no slot.
            Rcount = Rcount + 2
        End While
        SQL3rdr.Close()
        SQL3cmd.Dispose()

        '予約の確認
        Dim GuestCount As Integer
        ' The visitor total counts undeleted sales rows on this date with a uri_rt_cd other than
        ' '0000' and a uri_status of 1 or more. Row 1 shows it as the count followed by 名.
        strXQuery = "select count(*) from Prinorex.TRN_SalesDetails where uri_del_flg = '0' and uri_d = @uri_d" _
        & " and uri_rt_cd != '0000' and uri_status >= 1 "
        SQL2cmd = New SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        SQL2cmd.Parameters.AddWithValue("@uri_d", FormatDateTime(ForwardDate, DateFormat.ShortDate))
        GuestCount = SQL2cmd.ExecuteScalar
        SQL2cmd.Dispose()

        DataGridView2.Rows(1).Cells(0).Value = "来客数"
        DataGridView2.Rows(1).Cells(1).Value = GuestCount & "名"

        'その日の全データ
        'とりあえず、全体のシフトを表示する
        'DataGridView2にある時間だけのデータを取得する
        strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_del_flg = '0' and uri_d = @uri_d "

        ' Bookings are read in no set order. When two cover the same cell of the same staff
        ' member, the later one overwrites the text, style and table entries, while CountTable
        ' counts both.
        SQL3cmd = New SqlCommand(strXQuery)
        SQL3cmd.Connection = SQL3cnn
        SQL3cmd.Parameters.AddWithValue("@uri_d", FormatDateTime(ForwardDate, DateFormat.ShortDate))
        SQL3rdr = SQL3cmd.ExecuteReader()

        '各行の展開処理
        While SQL3rdr.Read()
            'Xモード用の表予約開始
            Ret1 = DateDiff(DateInterval.Minute, Date.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) _
            & " " & "00:00:00", "yyyy/MM/dd HH:mm:ss", Nothing), DateTime.Parse(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_start"))), vbSunday, vbFirstJan1)
            ' Ret1 and Ret2 are uri_start and uri_end in minutes after midnight of ForwardDate's
            ' date, measured the same way as for shifts.
            Ret2 = DateDiff(DateInterval.Minute, Date.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) _
            & " " & "00:00:00", "yyyy/MM/dd HH:mm:ss", Nothing), DateTime.Parse(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_end"))), vbSunday, vbFirstJan1)

            '該当する施術者を見つけて行数を求める。
            For r = 0 To 256
                ' The first StaffPosition entry equal to uri_stf_cd gives the staff index r, whose
                ' rows are r*2+2 and r*2+3. If no entry matches, the booking is not drawn.
                If StaffPosition(r) = SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_stf_cd")) Then

                    '該当する列数を求める
                    For c = 0 To CountCol - 1
                        '営業開始時刻より前のケース                                 '未来時刻と現在（Ret）2分までとの比較 
                        If ((((Ret1 > 0 And TimeScale(c) >= Ret1 - 9) And (TimeScale(c) > 0)) Or ((Ret1 > 0 And TimeScale(c) <= Ret1 - 9) And (TimeScale(c) < 0))) Or _
                            (((Ret1 < 0 And TimeScale(c) >= Ret1 - 9) And (TimeScale(c) < 0)))) And _
                            ((((Ret2 > 0 And TimeScale(c) >= Ret2) And (TimeScale(c) > 0)) Or ((Ret2 > 0 And TimeScale(c) <= Ret2) And (TimeScale(c) < 0))) Or _
                            (((Ret2 < 0 And TimeScale(c) >= Ret2) And (TimeScale(c) < 0)))) Then

                            ' The same start and end tests as for shifts choose the first slot,
                            ' and a booking already over at that slot is skipped.
                            Exit For

                        End If

                        '表内のテーブルから時刻軸と一致するマスの列を取得して並び順の行に表の設定
                        '表を設定しないことには１対多は表現できない。
                        '表を設定したぶんだけ同じ色が塗られる。これを１対多という
                        If (((Ret1 > 0 And TimeScale(c) >= Ret1 - 9) And (TimeScale(c) > 0)) Or ((Ret1 > 0 And TimeScale(c) <= Ret1 - 9) And (TimeScale(c) < 0))) Or _
                            (((Ret1 < 0 And TimeScale(c) >= Ret1 - 9) And (TimeScale(c) < 0))) Then
                            '開始時刻より前の時刻の場合
                            For e = c To CountCol - 1
                                '終了時刻に達したら終わり
                                If ((Ret2 > 0 And TimeScale(e) >= Ret2) And (TimeScale(e) > 0)) Or ((Ret2 < 0 And TimeScale(e) >= Ret2) And (TimeScale(e) < 0)) Then
                                    Exit For
                                End If

                                ' At the booking's first slot, the upper row shows the course name
                                ' for uri_rt_cd and the lower row shows uri_mb_nm.
                                If e = c Then
                                    strXQuery = "select rt_nm from Prinorex.MST_Course where rt_cd = @rt_cd"
                                    SQL2cmd = New SqlCommand(strXQuery)
                                    SQL2cmd.Connection = SQL2cnn
                                    SQL2cmd.Parameters.AddWithValue("@rt_cd", SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_rt_cd")))
                                    SQL2rdr = SQL2cmd.ExecuteReader()
                                    If SQL2rdr.Read Then
                                        '２行めに部屋名を表示
                                        DataGridView2.Rows(r * 2 + 2).Cells(e + 2).Value = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_nm"))
                                    End If
                                    SQL2rdr.Close()
                                    SQL2cmd.Dispose()

                                    '２行めまたは３行目に会員名を表示
                                    DataGridView2.Rows(r * 2 + 3).Cells(e + 2).Value = SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_mb_nm"))
                                End If

                                ' For a booking that is not cancelled, the upper row of the second
                                ' covered slot is overwritten with the option name looked up by
                                ' uri_op_cd.
                                If SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_status")) <> RsrvStatus.Logical And e = c + 1 Then
                                    '                                   キャンセルではない
                                    strXQuery = "select op_nm from Prinorex.MST_Option where op_cd = @op_cd"
                                    SQL2cmd = New SqlCommand(strXQuery)
                                    SQL2cmd.Connection = SQL2cnn
                                    SQL2cmd.Parameters.AddWithValue("@op_cd", SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_op_cd")))
                                    SQL2rdr = SQL2cmd.ExecuteReader()
                                    If SQL2rdr.Read Then
                                        '２行めに部屋名を表示
                                        DataGridView2.Rows(r * 2 + 2).Cells(e + 2).Value = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_nm"))
                                    End If
                                    SQL2rdr.Close()
                                    SQL2cmd.Dispose()


                                End If

                                ' Colors by uri_status: Logical is cyan and not counted, Cancel is
                                ' red, CancelAfterFixing is magenta, Completion is yellow and
                                ' PointCard is green. Each counted booking adds 1 to CountTable
                                ' for every slot it covers.
                                If SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_status")) = RsrvStatus.Logical Then
                                    'キャンセルは空白
                                    DataGridView2.Rows(r * 2 + 2).Cells(e + 2).Style = CcellstyleCyan
                                    DataGridView2.Rows(r * 2 + 3).Cells(e + 2).Style = CcellstyleCyan
                                    ' For Logical, Completion and PointCard, the name cells are
                                    ' recolored only when the booking covers slot index 2, which
                                    ' is grid column 4.
                                    If e = 2 Then
                                        DataGridView2.Rows(r * 2 + 2).Cells(0).Style = CcellstyleCyan
                                        DataGridView2.Rows(r * 2 + 3).Cells(0).Style = CcellstyleCyan
                                    End If
                                ElseIf SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_status")) = RsrvStatus.Cancel Then
                                    'キャンセル待ちは赤
                                    DataGridView2.Rows(r * 2 + 2).Cells(e + 2).Style = CcellstyleRed
                                    DataGridView2.Rows(r * 2 + 3).Cells(e + 2).Style = CcellstyleRed
                                    CountTable(e) = CountTable(e) + 1

                                ElseIf SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_status")) = RsrvStatus.CancelAfterFixing Then
                                    'あってきたかどうか
                                    DataGridView2.Rows(r * 2 + 2).Cells(e + 2).Style = CcellstyleMagenta
                                    DataGridView2.Rows(r * 2 + 3).Cells(e + 2).Style = CcellstyleMagenta
                                    CountTable(e) = CountTable(e) + 1

                                ElseIf SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_status")) = RsrvStatus.Completion Then
                                    '完了かどうか
                                    DataGridView2.Rows(r * 2 + 2).Cells(e + 2).Style = CcellstyleYellow
                                    DataGridView2.Rows(r * 2 + 3).Cells(e + 2).Style = CcellstyleYellow
                                    CountTable(e) = CountTable(e) + 1
                                    If e = 2 Then
                                        DataGridView2.Rows(r * 2 + 2).Cells(0).Style = CcellstyleYellow
                                        DataGridView2.Rows(r * 2 + 3).Cells(0).Style = CcellstyleYellow
                                    End If

                                ElseIf SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_status")) = RsrvStatus.PointCard Then
                                    '何もしなければ、さらに処方行ったかどうか
                                    DataGridView2.Rows(r * 2 + 2).Cells(e + 2).Style = CcellstyleGreen
                                    DataGridView2.Rows(r * 2 + 3).Cells(e + 2).Style = CcellstyleGreen
                                    CountTable(e) = CountTable(e) + 1
                                    If e = 2 Then
                                        DataGridView2.Rows(r * 2 + 2).Cells(0).Style = CcellstyleGreen
                                        DataGridView2.Rows(r * 2 + 3).Cells(0).Style = CcellstyleGreen
                                    End If

                                Else

                                    DataGridView2.Rows(r * 2 + 2).Cells(e + 2).Style = CcellstyleGray
                                    DataGridView2.Rows(r * 2 + 3).Cells(e + 2).Style = CcellstyleGray
                                    ' Any other status is painted gray and counted unless it is 8.
                                    ' Covering slot index 0, 1 or 2 also turns the name cells
                                    ' green.
                                    If SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_status")) <> 8 Then
                                        '-1(キャンセル),0～6?以外（＝客以外）
                                        CountTable(e) = CountTable(e) + 1
                                        If e = 0 Or e = 1 Or e = 2 Then
                                            DataGridView2.Rows(r * 2 + 2).Cells(0).Style = CcellstyleGreen
                                            DataGridView2.Rows(r * 2 + 3).Cells(0).Style = CcellstyleGreen
                                        End If
                                    End If
                                End If

                                'ワーキングエリアのスタイル（色や大きさ）の読み込みのための配列（行列状態のｔテーブル）
                                'ラジオボタン（全体、各スタッフ）をクリックした時の処理に必要な２次元の配列
                                RsrvTable(e, r) = SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_ld_cd"))
                                'StatusTableメインの座欄作成?のための開始時刻
                                StatusTable(e, r) = SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_status"))
                            Next
                            ' For each covered slot, RsrvTable takes the booking's uri_ld_cd and
                            ' StatusTable its uri_status, both at (slot, staff index). After the
                            ' covered slots, the slot search ends, and the staff search ends at
                            ' the next Exit For.
                            Exit For
                        End If
                    Next
                    Exit For
                End If
            Next
        End While

        SQL3rdr.Close()
        SQL3cmd.Dispose()

        'スキャンする日毎にカウンタリセット
        CountRsrv = 0           '数

        PositionRsrv = 0       '位置(列)

        '列ごとの数を表示
        For c = 0 To CountCol - 1
            ' Row 1 shows how many counted bookings cover each slot column, e.g. CountTable(3) = 2
            ' writes 2 in grid column 5. Columns with a count of 0 stay blank.
            If CountTable(c) <> 0 Then
                DataGridView2.Rows(1).Cells(c + 2).Style = CcellstyleWhiteCenter
                DataGridView2.Rows(1).Cells(c + 2).Value = CountTable(c)
            End If
        Next

        ' Header cell 4 gets the current clock time in red, replacing any slot label written
        ' there.
        DataGridView2.Rows(0).Cells(4).Style = CcellstyleWhiteCharRed
        DataGridView2.Rows(0).Cells(4).Value = FormatDateTime(Now, DateFormat.ShortTime)

        ' The thicker dividers follow grid columns 3 and 4, which hold slot indexes 1 and 2.
        DataGridView2.Columns(3).DividerWidth = 2
        DataGridView2.Columns(4).DividerWidth = 2

        'フォーカスのあるセルが無いと管理が困難になる
        DataGridView2.CurrentCell = Nothing

        ' DataGridSelectStart runs only after the grid, TimeScale, StaffPosition and the per-cell
        ' tables hold this date's board.
        DataGridSelectStart()

    End Sub



#End Region


End Class
