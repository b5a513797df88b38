' Lists active staff, shows the selected member's details, and draws a month grid of that member's
' shifts for the month picked in MonthCalendar1. ListBox1 holds nicknames and ListBox2 holds codes
' at the same indexes; a click on a nickname copies its index to ListBox2, and GroupBox1Load and
' DataGrid3Load read StaffCode from there. Grid clicks insert, soft-delete or restore shift rows,
' and the buttons add or update staff or stamp today's clock-in, clock-out or absence, then
' refresh Form1's grid. Each query closes its reader and disposes its command before the shared
' variables are reused. Print preview picks one of two documents by how the chosen month compares
' with today.
Imports System.Drawing.Printing
Public Class Form2
    ' シフト勤怠入力

    Dim StaffCode As String         ' スタッフコード

    ''' <summary>
    ''' Rewritten by DataGrid3Load and the print preview handler. DateDiff with "m" counts month
    ''' boundaries and ignores days, so selecting the 1st of next month on the last day of this
    ''' month gives 1. Negative values make the grid read-only in DataGridView1_MouseClick, and
    ''' positive values select PrintDocument2 for preview.
    ''' </summary>
    Dim MonthNowPastFuture As Integer       ' 該当月と現在月との比較（月数差）

    ''' <summary>
    ''' Both counters are shared by the two PrintPage handlers, which read and advance them in turn.
    ''' </summary>
    Dim PageCounter As Integer              ' 印刷ページ数
    Dim PageCurrent As Integer              ' 印刷中

    ''' <summary>
    ''' Fills two parallel lists from staff rows with stf_del_flg '0', newest id first. The nickname
    ''' at index i in ListBox1 belongs to the code at index i in ListBox2, and ListBox1_Click relies
    ''' on that pairing.
    ''' </summary>
    Public Sub ListBox2Load()

        strXQuery = "select stf_cd,stf_nickname from Prinorex.TBL_Staff where stf_del_flg = '0' order by id desc "
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        SQL2rdr = SQL2cmd.ExecuteReader
        ' Both lists are cleared together so their indexes stay aligned with the rows about to be
        ' read.
        ListBox1.Items.Clear()
        ListBox2.Items.Clear()
        Do While (SQL2rdr.Read = True)
            ListBox1.Items.Add(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_nickname")))
            ListBox2.Items.Add(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_cd")))
        Loop
        ' After any reload nothing is selected, so the user must pick again before GroupBox1Load
        ' or DataGrid3Load finds a staff code in ListBox2.
        ListBox1.SelectedIndex = -1
        ListBox2.SelectedIndex = -1
        ' The reader is closed before the command is disposed, because SQL2cnn cannot run another
        ' command while a reader is open on it.
        SQL2rdr.Close()
        SQL2cmd.Dispose()

    End Sub

    ''' <summary>
    ''' Loads the selected member's row into the entry fields. A NULL column becomes empty text, or
    ''' an unchecked box. StaffCode is set here, and later clicks and buttons use it to choose their
    ''' target.
    ''' </summary>
    Public Sub GroupBox1Load()

        ' With nothing selected, StaffCode is Nothing and "" is sent. No row matches, so the
        ' fields keep what they showed before.
        StaffCode = ListBox2.SelectedItem

        ' Only non-deleted rows match. If several rows share a code, the loop below leaves the
        ' fields showing the last one read.
        strXQuery = "select * from Prinorex.TBL_Staff where stf_cd = @stf_cd and stf_del_flg = '0'"
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Parameters.AddWithValue("@stf_cd", If(StaffCode, ""))
        SQL2cmd.Connection = SQL2cnn
        SQL2rdr = SQL2cmd.ExecuteReader
        Do While (SQL2rdr.Read = True)
            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_nickname"))) Then
                TextBox1.Text = ""
            Else
                TextBox1.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_nickname"))
            End If
            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_name"))) Then
                TextBox2.Text = ""
            Else
                TextBox2.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_name"))
            End If
            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_furigana"))) Then
                TextBox3.Text = ""
            Else
                TextBox3.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_furigana"))
            End If
            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_address"))) Then
                TextBox4.Text = ""
            Else
                TextBox4.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_address"))
            End If
            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_zipcode"))) Then
                MaskedTextBox1.Text = ""
            Else
                MaskedTextBox1.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_zipcode"))
            End If
            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_tel"))) Then
                MaskedTextBox2.Text = ""
            Else
                MaskedTextBox2.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_tel"))
            End If
            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_cel"))) Then
                MaskedTextBox3.Text = ""
            Else
                MaskedTextBox3.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_cel"))
            End If
            ' A NULL birthday empties both the date field and the age field, so no stale age stays
            ' on screen.
            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_birthday"))) Then
                MaskedTextBox4.Text = ""
                TextBox5.Text = ""
            Else
                MaskedTextBox4.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_birthday"))
                ' Completed years: the yyyyMMdd numbers differ by less than 10000 before this
                ' year's birthday.
                TextBox5.Text = (CInt(Format(Now, "yyyyMMdd")) - CInt(Format(Date.Parse(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_birthday"))), "yyyyMMdd"))) \ 10000 & "歳"  ' 年齢
            End If
            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_entering"))) Then
                MaskedTextBox5.Text = ""
            Else
                MaskedTextBox5.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_entering"))
            End If
            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_registration"))) Then
                MaskedTextBox6.Text = ""
            Else
                MaskedTextBox6.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_registration"))
            End If
            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_prefecture"))) Then
                TextBox6.Text = ""
            Else
                TextBox6.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_prefecture"))
            End If
            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_license"))) Then
                TextBox7.Text = ""
            Else
                TextBox7.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_license"))
            End If
            ' The query already requires stf_del_flg '0', so for any row it returns, the branches
            ' below leave CheckBox1 unchecked.
            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_del_flg"))) Then
                CheckBox1.Checked = False
            Else
                ' The stored flag is compared numerically here, so '0' and 0 are treated the same
                ' way.
                If SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_del_flg")) = 0 Then
                    CheckBox1.Checked = False
                Else
                    CheckBox1.Checked = True
                End If
            End If
        Loop
        SQL2rdr.Close()
        SQL2cmd.Dispose()

    End Sub

    ''' <summary>
    ''' Rebuilds DataGridView1 for the selected month. Row 0 holds the time headings and column 0
    ''' holds the day labels. Column k from 1 upward stands for office-hour row k, and its value is
    ''' kept in TimeScale(k-1). For each day it then reads StaffCode's active shifts and colours the
    ''' cells from the start slot up to the end slot.
    ''' </summary>
    Public Sub DataGrid3Load()

        Dim WorkDay As String
        Dim WorkDate As Date

        MonthNowPastFuture = DateDiff("m", Now.ToString("yyyy/MM/dd"), MonthCalendar1.SelectionStart.Date, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)    ' 該当月と現在月との比較（月数差）

        ' Shrinking to one row and one column first drops the previous month's extra rows, columns
        ' and cell styles, so the grid is rebuilt from a blank state.
        DataGridView1.ColumnCount = 1
        DataGridView1.RowCount = 1

        ' DateSerial with day 0 of the next month gives the last day of this month. For a 30-day
        ' month the gap is 29, and adding 2 gives 31 rows: the header plus one row per day.
        Dim DayCount As Long = DateDiff(DateInterval.Day, _
                        DateSerial(DatePart(DateInterval.Year, MonthCalendar1.SelectionStart), _
                                    DatePart(DateInterval.Month, MonthCalendar1.SelectionStart), 1), _
                        DateSerial(DatePart(DateInterval.Year, _
                                    MonthCalendar1.SelectionStart), _
                                    DatePart(DateInterval.Month, MonthCalendar1.SelectionStart) + 1, 0), _
                            FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 2

        ' Row y, from 1 to DayCount-1, is day y of the month. The click handler and the colouring
        ' loop both depend on that mapping.
        DataGridView1.RowCount = DayCount
        DataGridView1.Rows(0).Frozen = True
        DataGridView1.Rows(0).DefaultCellStyle = CcellstyleBlue ' セルの色付け
        DataGridView1.Rows(0).Resizable = DataGridViewTriState.False

        '１列目に日付を表示する
        For y As Integer = 1 To DayCount - 1
            DataGridView1.Rows(y).Resizable = DataGridViewTriState.False
            ' Shows, for example, 5 followed by the first character of the current culture's
            ' weekday name for the 5th, in brackets.
            DataGridView1.Rows(y).Cells(0).Value = y _
                    & "日（" & Mid(WeekdayName(Weekday(DateSerial(DatePart(DateInterval.Year, _
                                MonthCalendar1.SelectionStart), DatePart(DateInterval.Month, _
                                MonthCalendar1.SelectionStart), y), FirstDayOfWeek.Sunday)), 1, 1) & "）"
        Next

        ' Stays 1 when the office-hours table is empty, so the grid keeps only the day column.
        Dim Last As Integer = 1

        strXQuery = "select count(*) from Prinorex.MST_OfficeHours "
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        If Not SQL2cmd.ExecuteScalar = 0 Then
            ' The count is read a second time. With 20 office-hour rows the grid gets 21 columns,
            ' one per slot plus the day column.
            Last = SQL2cmd.ExecuteScalar + 1                    ' Last = 開店時間枠の最初の位置
            DataGridView1.ColumnCount = Last                    ' その位置を含め列数に設定する
        End If
        SQL2cmd.Dispose()

        DataGridView1.Columns(0).Frozen = True   ' スクロールしても1列目を表示したままにする
        DataGridView1.ReadOnly = True            ' 編集禁止

        'ヘッダー行（時間）に開店時間（項目）を表示する
        strXQuery = "select * from Prinorex.MST_OfficeHours "
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        SQL2rdr = SQL2cmd.ExecuteReader
        DataGridView1.Columns(0).Width = 64
        DataGridView1.Columns(0).DefaultCellStyle = CcellstyleBlue ' セルの色付け
        DataGridView1.Columns(0).Resizable = DataGridViewTriState.False
        DataGridView1.Rows(0).DividerHeight = 2             ' 行仕切り幅
        DataGridView1.Columns(0).DividerWidth = 2           ' 列仕切り幅

        ' Reset so Last walks the columns again from 1 as each slot row is read.
        Last = 1
        Do While (SQL2rdr.Read = True)

            DataGridView1.Columns(Last).Width = 34                          ' 列の初期化付け
            DataGridView1.Columns(Last).Resizable = DataGridViewTriState.False

            ' oh_time becomes the visible heading, and oh_span goes into the 0-based TimeScale.
            ' The colouring loop compares oh_span with minute offsets from midnight.
            DataGridView1.Rows(0).Cells(Last).Value = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("oh_time")) ' ヘッダー（時間）に値を代入する
            TimeScale(Last - 1) = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("oh_span"))                     ' 時間枠
            Last = Last + 1

        Loop
        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None    ' 幅の自動調整を停止する
        DataGridView1.SelectionMode = DataGridViewSelectionMode.CellSelect          ' マス目を選択する
        ' After this step Last equals the number of slots read, which is the upper bound of the
        ' slot loops below.
        Last = Last - 1
        SQL2rdr.Close()
        SQL2cmd.Dispose()

        ' Read again, so a rebuild caused by a calendar change still uses whichever code is
        ' selected at that moment.
        StaffCode = ListBox2.SelectedItem   ' SELECT WHERE条件

        For x As Integer = 1 To DayCount - 1

            ' Builds a yyyy/MM/dd string for day x. Day 5 ends in "/05", matching the two-digit
            ' form used by the click handler.
            WorkDay = Format(DatePart("yyyy", MonthCalendar1.SelectionStart, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), "0000") & "/"
            WorkDay = WorkDay & Format(DatePart("m", MonthCalendar1.SelectionStart, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), "00") & "/"
            WorkDay = WorkDay & Format(x, "00")

            ' FormatDateTime returns the current culture's short date string, which is then
            ' converted back to a Date.
            WorkDate = FormatDateTime(WorkDay, DateFormat.ShortDate)

            strXQuery = "select * from Prinorex.TRN_ShiftHours where sft_work_d = @work_d and sft_stf_cd = @stf_cd and sft_del_flg = '0'"
            SQL2cmd = New SqlClient.SqlCommand(strXQuery)
            SQL2cmd.Parameters.AddWithValue("@work_d", FormatDateTime(WorkDate, DateFormat.ShortDate))
            SQL2cmd.Parameters.AddWithValue("@stf_cd", If(StaffCode, ""))
            SQL2cmd.Connection = SQL2cnn
            SQL2rdr = SQL2cmd.ExecuteReader
            ' Every active shift row for the day is painted. When there are several rows, later
            ' ones can overwrite the styles of earlier ones.
            Do While (SQL2rdr.Read = True)

                ' Ret1 and Ret2 are the start and end times in minutes after the day's midnight,
                ' so 10:30 gives 630. ParseExact needs the short date to come out as yyyy/MM/dd,
                ' or it throws.
                Ret1 = DateDiff(DateInterval.Minute, DateTime.ParseExact(FormatDateTime(WorkDate, DateFormat.ShortDate) & " 00:00:00", _
                                            "yyyy/MM/dd HH:mm:ss", Nothing), _
                                            Date.Parse(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("sft_start"))), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)   ' 開始時間(分)
                Ret2 = DateDiff(DateInterval.Minute, DateTime.ParseExact(FormatDateTime(WorkDate, DateFormat.ShortDate) & " 00:00:00", "yyyy/MM/dd HH:mm:ss", Nothing), Date.Parse(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("sft_end"))), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)  ' 終了時間(分)

                ' Finds the first slot i that reaches the start. If that same slot already reaches
                ' the end, nothing is painted. Otherwise slots from i onward are painted until one
                ' reaches the end. With slots 600, 630, 660, 690, start 630 and end 690, columns 2
                ' and 3 are coloured.
                For i As Integer = 0 To Last - 1
                    ' Positive and negative values are tested separately. A positive offset is
                    ' reached by a positive slot at or above it, or by any negative slot. A
                    ' negative offset is reached by a negative slot at or above it. A start of
                    ' exactly 0 reaches no slot, so that row stays unpainted.
                    If ((Ret1 > 0 And TimeScale(i) >= Ret1 And TimeScale(i) > 0) Or _
                        (Ret1 > 0 And TimeScale(i) <= Ret1 And TimeScale(i) < 0) Or _
                        (Ret1 < 0 And TimeScale(i) >= Ret1 And TimeScale(i) < 0)) And _
                       ((Ret2 > 0 And TimeScale(i) >= Ret2 And TimeScale(i) > 0) Or _
                        (Ret2 > 0 And TimeScale(i) <= Ret2 And TimeScale(i) < 0) Or _
                        (Ret2 < 0 And TimeScale(i) >= Ret2 And TimeScale(i) < 0)) Then
                        Exit For
                    End If
                    If (Ret1 > 0 And TimeScale(i) >= Ret1 And TimeScale(i) > 0) Or _
                       (Ret1 > 0 And TimeScale(i) <= Ret1 And TimeScale(i) < 0) Or _
                       (Ret1 < 0 And TimeScale(i) >= Ret1 And TimeScale(i) < 0) Then

                        ' The end test has only two clauses. For a positive end, negative slots do
                        ' not stop the painting, unlike in the start test above.
                        For j As Integer = i To Last - 1
                            If (Ret2 > 0 And TimeScale(j) >= Ret2 And TimeScale(j) > 0) Or _
                               (Ret2 < 0 And TimeScale(j) >= Ret2 And TimeScale(j) < 0) Then
                                Exit For
                            End If
                            ' The colour depends on the day compared with today. For past days,
                            ' And binds tighter than Or: magenta when both the late and early
                            ' flags are 0, or when absence is set, and gray otherwise. Today is
                            ' yellow and future days are green.
                            If DateDiff("d", Now.ToString("yyyy/MM/dd"), WorkDay, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                                If SQL2rdr.GetValue(SQL2rdr.GetOrdinal("sft_late_flg")) = 0 And _
                                SQL2rdr.GetValue(SQL2rdr.GetOrdinal("sft_earlier_flg")) = 0 _
                                Or SQL2rdr.GetValue(SQL2rdr.GetOrdinal("sft_absence_flg")) <> 0 Then
                                    ' The column index is j+1 because column 0 holds the day
                                    ' labels, while TimeScale and j start at 0.
                                    DataGridView1.Rows(x).Cells(j + 1).Style = CcellstyleMagenta
                                Else
                                    DataGridView1.Rows(x).Cells(j + 1).Style = CcellstyleGray
                                End If
                            ElseIf DateDiff("d", Now.ToString("yyyy/MM/dd"), WorkDay, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) = 0 Then
                                DataGridView1.Rows(x).Cells(j + 1).Style = CcellstyleYellow
                            ElseIf DateDiff("d", Now.ToString("yyyy/MM/dd"), WorkDay, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 Then
                                DataGridView1.Rows(x).Cells(j + 1).Style = CcellstyleGreen
                            End If
                        Next
                        ' Stops after painting once, so each shift row colours a single run of
                        ' slots.
                        Exit For
                    End If
                Next

            Loop
            SQL2rdr.Close()
            SQL2cmd.Dispose()
        Next

        ' Clearing the current cell removes the default highlight, so the colours show as painted.
        DataGridView1.CurrentCell = Nothing ' なにも選択したままにしない

    End Sub

    ''' <summary>
    ''' Runs the three loaders in order: first the lists, then the fields, then the grid. Right
    ''' after load no list item is selected, so the fields and grid are filled with no staff code.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When a loader raises an error, the handler shows its description, and Resume Next
        ' carries on with the call after the failing one, so the later loaders still run.
        On Error GoTo ERR
        ListBox2Load()
        GroupBox1Load()
        DataGrid3Load()
        Exit Sub
ERR:    If Not Err.Number = 0 Then
            MsgBox(Err.Description, MsgBoxStyle.OkOnly, "BeautyParlor")
            Err.Clear()
        End If
        Resume Next ' 次の行
    End Sub

    ''' <summary>
    ''' A calendar change rebuilds only the grid. The staff fields and lists are not reread.
    ''' </summary>
    Private Sub MonthCalendar1_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        DataGrid3Load()

    End Sub

    Private Sub MonthCalendar1_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected

    End Sub

    Private Sub ListBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Click

        ' Keeps ListBox2 on the same index as the clicked nickname. Clicking empty space copies
        ' -1, so the loaders then find no code.
        ListBox2.SelectedIndex = ListBox1.SelectedIndex
        GroupBox1Load()
        DataGrid3Load()

    End Sub

    ''' <summary>
    ''' Toggles the shift for each selected day of StaffCode. If no row exists, one is inserted with
    ''' the times from MaskedTextBox7 and MaskedTextBox8. An active row is soft-deleted, and a
    ''' soft-deleted row is restored with the new times and cleared flags. Any column from 1 upward
    ''' acts on the whole day of its row.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        Dim WorkDay As String
        ' StaffCode is Nothing until a staff member is loaded, and in VB Nothing = "" is True, so
        ' that case beeps too. Past months (negative difference) are read-only.
        If Not StaffCode = "" And MonthNowPastFuture >= 0 Then
            ' sender is typed Object, so SelectedCells and CurrentCell are resolved by late
            ' binding at run time.
            For x As Integer = 0 To sender.SelectedCells.Count - 1
                ' Cells in header row 0 or the day-label column are skipped.
                If sender.SelectedCells(x).ColumnIndex >= 1 And sender.SelectedCells(x).RowIndex >= 1 Then
                    ' In the current month, a day before today beeps and stops the loop. Days
                    ' already handled stay saved, and the grid is still rebuilt below.
                    If MonthNowPastFuture = 0 Then ' 現在月シフト勤務
                        WorkDay = Format(DatePart("yyyy", MonthCalendar1.SelectionStart, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), "0000") & "/"
                        WorkDay = WorkDay & Format(DatePart("m", MonthCalendar1.SelectionStart, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), "00") & "/"
                        ' The row index is the day number, so row 7 becomes day 07 at midnight for
                        ' the comparison with Now.
                        WorkDay = WorkDay & Format(sender.SelectedCells(x).RowIndex, "00") & " 00:00:00"
                        If DateDiff("d", Now, DateTime.ParseExact(WorkDay, "yyyy/MM/dd HH:mm:ss", Nothing), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Hand)
                            sender.CurrentCell = Nothing
                            Exit For
                        End If
                    End If
                    WorkDay = Format(DatePart("yyyy", MonthCalendar1.SelectionStart, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), "0000") & "/"
                    WorkDay = WorkDay & Format(DatePart("m", MonthCalendar1.SelectionStart, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), "00") & "/"
                    WorkDay = WorkDay & Format(sender.SelectedCells(x).RowIndex, "00")
                    ' There is no stf_del_flg or sft_del_flg filter, so a soft-deleted row also
                    ' counts and is restored below instead of being inserted again.
                    strXQuery = "select count(*) from Prinorex.TRN_ShiftHours where sft_work_d = @work_d and sft_stf_cd = @stf_cd "
                    SQL2cmd = New SqlClient.SqlCommand(strXQuery)
                    SQL2cmd.Parameters.AddWithValue("@work_d", WorkDay)
                    SQL2cmd.Parameters.AddWithValue("@stf_cd", StaffCode)
                    SQL2cmd.Connection = SQL2cnn
                    If SQL2cmd.ExecuteScalar = 0 Then
                        ' All three status flags start at '0'. sft_emp_cd is written as
                        ' ManagerCd's text, not as a parameter.
                        strXQuery = "insert into Prinorex.TRN_ShiftHours (sft_work_d,sft_start,sft_end,sft_stf_cd,sft_late_flg,sft_earlier_flg,sft_absence_flg,sft_del_flg,sft_emp_cd) "
                        strXQuery = strXQuery & "values ("
                        strXQuery = strXQuery & "@work_d,"
                        strXQuery = strXQuery & "@start,"
                        strXQuery = strXQuery & "@end,"
                        strXQuery = strXQuery & "@stf_cd,'"
                        strXQuery = strXQuery & "0','"         ' sft_late_flg
                        strXQuery = strXQuery & "0','"         ' sft_earlier_flg
                        strXQuery = strXQuery & "0','"         ' sft_absence_flg
                        strXQuery = strXQuery & "0',"          ' sft_del_flg
                        strXQuery = strXQuery & ManagerCd & ")"
                        SQL3cmd = New SqlClient.SqlCommand(strXQuery)
                        SQL3cmd.Parameters.AddWithValue("@work_d", WorkDay)
                        ' Start and end are stored as the day string plus whatever text the masked
                        ' boxes hold.
                        SQL3cmd.Parameters.AddWithValue("@start", WorkDay & " " & MaskedTextBox7.Text)
                        SQL3cmd.Parameters.AddWithValue("@end", WorkDay & " " & MaskedTextBox8.Text)
                        SQL3cmd.Parameters.AddWithValue("@stf_cd", StaffCode)
                        ' Writes go through SQL3cnn, kept separate from the connections used to
                        ' read.
                        SQL3cmd.Connection = SQL3cnn
                        SQL3cmd.ExecuteNonQuery()
                        SQL3cmd.Dispose()
                    Else
                        strXQuery = "select sft_del_flg from Prinorex.TRN_ShiftHours where sft_work_d = @work_d and sft_stf_cd = @stf_cd "
                        ' This read runs on SQL1cnn, and the update below runs on SQL3cnn, because
                        ' a connection cannot run a second command while its reader is still open.
                        SQL1cmd = New SqlClient.SqlCommand(strXQuery)
                        SQL1cmd.Parameters.AddWithValue("@work_d", WorkDay)
                        SQL1cmd.Parameters.AddWithValue("@stf_cd", StaffCode)
                        SQL1cmd.Connection = SQL1cnn
                        SQL1rdr = SQL1cmd.ExecuteReader
                        ' Only the first matching row decides between deletion and restoration.
                        If SQL1rdr.Read = True Then
                            ' An active row is only flagged as deleted, and its times and flags
                            ' are kept.
                            If SQL1rdr.GetValue(SQL1rdr.GetOrdinal("sft_del_flg")) = 0 Then
                                strXQuery = "update Prinorex.TRN_ShiftHours set "
                                strXQuery = strXQuery & "sft_del_flg = '1'," ' sft_del_flg change
                                strXQuery = strXQuery & "sft_emp_cd = " & ManagerCd & _
                                             " where sft_work_d = @work_d and sft_stf_cd = @stf_cd "
                            Else
                                ' Restoring overwrites the times and resets all three status
                                ' flags, so any earlier attendance stamps no longer count.
                                strXQuery = "update Prinorex.TRN_ShiftHours set "
                                strXQuery = strXQuery & "sft_start = @start,"
                                strXQuery = strXQuery & "sft_end = @end,"

                                strXQuery = strXQuery & "sft_late_flg = '0',"         ' sft_late_flg
                                strXQuery = strXQuery & "sft_earlier_flg = '0',"      ' sft_earlier_flg
                                strXQuery = strXQuery & "sft_absence_flg = '0',"      ' sft_absence_flg
                                strXQuery = strXQuery & "sft_del_flg = '0',"          ' sft_del_flg change
                                strXQuery = strXQuery & "sft_emp_cd = " & ManagerCd & _
                                             " where sft_work_d = @work_d and sft_stf_cd = @stf_cd "
                            End If
                            SQL3cmd = New SqlClient.SqlCommand(strXQuery)
                            SQL3cmd.Parameters.AddWithValue("@work_d", WorkDay)
                            SQL3cmd.Parameters.AddWithValue("@start", WorkDay & " " & MaskedTextBox7.Text)
                            SQL3cmd.Parameters.AddWithValue("@end", WorkDay & " " & MaskedTextBox8.Text)
                            SQL3cmd.Parameters.AddWithValue("@stf_cd", StaffCode)
                            SQL3cmd.Connection = SQL3cnn
                            SQL3cmd.ExecuteNonQuery()
                            SQL3cmd.Dispose()
                        End If
                        SQL1rdr.Close()
                        SQL1cmd.Dispose()
                    End If
                    SQL2cmd.Dispose()
                End If
            Next
            ' Rebuilds this grid and Form1's grid once every selected day is done, so both show the
            ' change; a rebuild inside the loop would clear the selection it walks.
            DataGrid3Load()
            Form1.DataGrid2Load()
        Else
            ' Beeps when no staff member is loaded or the month is in the past, and nothing is
            ' written.
            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Hand)
        End If
        ' Clearing the current cell stops the clicked cell's highlight from hiding its new colour.
        sender.CurrentCell = Nothing
    End Sub

    Private Sub DataGridView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDoubleClick
        ' A double-click also raises MouseClick. This handler only clears the highlight and writes
        ' nothing itself.
        sender.CurrentCell = Nothing
    End Sub

    ''' <summary>
    ''' Inserts a new staff row from the entry fields and then reloads the lists. The code is BPS
    ''' plus ten times one more than the count of all rows, deleted ones included, so 12 rows give
    ''' BPS00130.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim StaffCount As Integer = 0

        strXQuery = "select count(*) from Prinorex.TBL_Staff "
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        ' An empty table leaves StaffCount at 0, giving BPS00010.
        If Not SQL2cmd.ExecuteScalar = 0 Then
            ' The count is read again and used for the new code.
            StaffCount = SQL2cmd.ExecuteScalar                 ' 数値
        End If
        SQL2cmd.Dispose()

        strXQuery = "insert into Prinorex.TBL_Staff (stf_cd,stf_name,stf_nickname,stf_furigana,stf_address,"
        ' An untouched masked box holds only its literals, such as "   -" for the postal code.
        ' Each such field is left out of both the column list and the value list. The two If
        ' chains must stay in the same order so that columns and values line up.
        If Not MaskedTextBox1.Text = "   -" Then strXQuery = strXQuery & "stf_zipcode, " ' 郵便番号
        If Not MaskedTextBox2.Text = "     -    -" Then strXQuery = strXQuery & "stf_tel, " ' 電話番号
        If Not MaskedTextBox3.Text = "   -    -" Then strXQuery = strXQuery & "stf_cel, " ' 携帯番号
        If Not MaskedTextBox4.Text = "    /  /" Then strXQuery = strXQuery & "stf_birthday, " ' 生年月日
        If Not MaskedTextBox5.Text = "    /  /" Then strXQuery = strXQuery & "stf_entering, " ' 入社日
        If Not MaskedTextBox6.Text = "    /  /" Then strXQuery = strXQuery & "stf_registration, " ' 登録日
        strXQuery = strXQuery & "stf_prefecture,stf_license,stf_del_flg,stf_emp_cd) "
        strXQuery = strXQuery & "values ('"
        ' The code is embedded as literal text, while the other entered values go in as
        ' parameters.
        strXQuery = strXQuery & "BPS" & Format((StaffCount + 1) * 10, "00000") & "',"
        strXQuery = strXQuery & "@stf_name,"
        strXQuery = strXQuery & "@stf_nickname,"
        strXQuery = strXQuery & "@stf_furigana,"
        strXQuery = strXQuery & "@stf_address,"
        If Not MaskedTextBox1.Text = "   -" Then strXQuery = strXQuery & "@stf_zipcode," ' 郵便番号
        If Not MaskedTextBox2.Text = "     -    -" Then strXQuery = strXQuery & "@stf_tel," ' 電話番号
        If Not MaskedTextBox3.Text = "   -    -" Then strXQuery = strXQuery & "@stf_cel," ' 携帯番号
        If Not MaskedTextBox4.Text = "    /  /" Then strXQuery = strXQuery & "@stf_birthday," ' 生年月日
        If Not MaskedTextBox5.Text = "    /  /" Then strXQuery = strXQuery & "@stf_entering," ' 入社日
        If Not MaskedTextBox6.Text = "    /  /" Then strXQuery = strXQuery & "@stf_registration," ' 登録日
        strXQuery = strXQuery & "@stf_prefecture,"
        strXQuery = strXQuery & "@stf_license,'"
        strXQuery = strXQuery & "0',"
        ' The row starts with stf_del_flg '0' and records ManagerCd as stf_emp_cd.
        strXQuery = strXQuery & ManagerCd & ")"
        SQL3cmd = New SqlClient.SqlCommand(strXQuery)
        ' Parameters are added for every field, even when their placeholders were left out of the
        ' statement text.
        SQL3cmd.Parameters.AddWithValue("@stf_name", TextBox2.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_nickname", TextBox1.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_furigana", TextBox3.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_address", TextBox4.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_zipcode", MaskedTextBox1.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_tel", MaskedTextBox2.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_cel", MaskedTextBox3.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_birthday", MaskedTextBox4.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_entering", MaskedTextBox5.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_registration", MaskedTextBox6.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_prefecture", TextBox6.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_license", TextBox7.Text)
        SQL3cmd.Connection = SQL3cnn
        SQL3cmd.ExecuteNonQuery()
        SQL3cmd.Dispose()

        ' Reloading clears both selections, but StaffCode keeps the last loaded code until
        ' GroupBox1Load runs again.
        ListBox2Load()

    End Sub

    ''' <summary>
    ''' Updates the row for StaffCode. An empty masked field keeps its stored value instead of
    ''' clearing it. Checking CheckBox1 sets stf_del_flg 1, which drops the staff member from the
    ''' list after the reload.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        strXQuery = "update Prinorex.TBL_Staff set "
        strXQuery = strXQuery & "stf_name = @stf_name, "
        strXQuery = strXQuery & "stf_nickname = @stf_nickname, "
        strXQuery = strXQuery & "stf_furigana = @stf_furigana, "
        strXQuery = strXQuery & "stf_address = @stf_address, "
        ' A masked box holding only its literals is skipped, so the stored column keeps its value.
        If Not MaskedTextBox1.Text = "   -" Then strXQuery = strXQuery & "stf_zipcode = @stf_zipcode, " ' 郵便番号
        If Not MaskedTextBox2.Text = "     -    -" Then strXQuery = strXQuery & "stf_tel = @stf_tel, " ' 電話番号
        If Not MaskedTextBox3.Text = "   -    -" Then strXQuery = strXQuery & "stf_cel = @stf_cel, " ' 携帯番号
        If Not MaskedTextBox4.Text = "    /  /" Then strXQuery = strXQuery & "stf_birthday = @stf_birthday, " ' 生年月日
        If Not MaskedTextBox5.Text = "    /  /" Then strXQuery = strXQuery & "stf_entering = @stf_entering, " ' 入社日
        If Not MaskedTextBox6.Text = "    /  /" Then strXQuery = strXQuery & "stf_registration = @stf_registration, " ' 登録日
        strXQuery = strXQuery & "stf_prefecture = @stf_prefecture, "
        strXQuery = strXQuery & "stf_license = @stf_license, "
        ' The flag follows CheckBox1. GroupBox1Load leaves the box unchecked, so deleting a member
        ' needs an explicit tick before clicking.
        If CheckBox1.Checked = False Then
            strXQuery = strXQuery & "stf_del_flg = '0', "
        Else
            strXQuery = strXQuery & "stf_del_flg = '1', "
        End If

        ' When StaffCode is Nothing, an empty code is sent, which matches no row, so nothing is
        ' updated.
        strXQuery = strXQuery & "stf_emp_cd = " & ManagerCd & _
                     " where stf_cd = @stf_cd"
        SQL3cmd = New SqlClient.SqlCommand(strXQuery)
        SQL3cmd.Parameters.AddWithValue("@stf_name", TextBox2.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_nickname", TextBox1.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_furigana", TextBox3.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_address", TextBox4.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_zipcode", MaskedTextBox1.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_tel", MaskedTextBox2.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_cel", MaskedTextBox3.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_birthday", MaskedTextBox4.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_entering", MaskedTextBox5.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_registration", MaskedTextBox6.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_prefecture", TextBox6.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_license", TextBox7.Text)
        SQL3cmd.Parameters.AddWithValue("@stf_cd", If(StaffCode, ""))
        SQL3cmd.Connection = SQL3cnn
        SQL3cmd.ExecuteNonQuery()
        SQL3cmd.Dispose()

        ' The reload drops a member just set to deleted from both lists and clears the selection.
        ListBox2Load()

    End Sub

    ''' <summary>
    ''' Clears the entry fields only. CheckBox1 and StaffCode are untouched, so a later Button2
    ''' click still targets the last loaded staff member.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        TextBox2.Text = "" ' なまえ
        TextBox1.Text = "" ' ニックネーム
        TextBox3.Text = "" ' ふりがな
        TextBox4.Text = "" ' じゅうしょ
        ' An emptied masked box shows only its literals, which Button1 and Button2 treat as no
        ' value and so leave out.
        MaskedTextBox1.Text = "" ' ゆうびんばんごう
        MaskedTextBox2.Text = "" ' でんわばんごう
        MaskedTextBox3.Text = "" ' けいたいばんごう
        MaskedTextBox4.Text = "" ' せいねんがっぴ
        TextBox5.Text = "" ' ねんれい
        MaskedTextBox5.Text = "" ' にゅうしゃび
        MaskedTextBox6.Text = "" ' とうろくび
        TextBox6.Text = "" ' とうろくとどうふけん
        TextBox7.Text = "" ' とうろくばんごう
    End Sub

    ''' <summary>
    ''' Records today's clock-in for StaffCode on today's active shift. It is allowed only while the
    ''' late and absence flags are both 0. The time goes into sft_shukin, and the late flag is set
    ''' to 1 when on time or 9 when late.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        strXQuery = "select * from Prinorex.TRN_ShiftHours where sft_stf_cd = @stf_cd and sft_work_d = @work_d and sft_del_flg = '0'"
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Parameters.AddWithValue("@stf_cd", If(StaffCode, ""))
        SQL2cmd.Parameters.AddWithValue("@work_d", FormatDateTime(Now, DateFormat.ShortDate))
        SQL2cmd.Connection = SQL2cnn
        SQL2rdr = SQL2cmd.ExecuteReader
        ' Only the first matching row is checked, but the update changes every active row of that
        ' staff member for today.
        If SQL2rdr.Read = True Then
            If SQL2rdr.GetValue(SQL2rdr.GetOrdinal("sft_late_flg")) = 0 And _
            SQL2rdr.GetValue(SQL2rdr.GetOrdinal("sft_absence_flg")) = 0 Then
                ' DateDiff counts minute boundaries from Now to the start. With a 10:00 start,
                ' clocking in at 09:55 gives 5 and flag 1, while 10:05 gives -5 and flag 9.
                If DateDiff(DateInterval.Minute, Now, Date.Parse(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("sft_start"))), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) >= 0 Then
                    strXQuery = "update Prinorex.TRN_ShiftHours set "
                    strXQuery = strXQuery & "sft_shukin = @shukin,"
                    strXQuery = strXQuery & "sft_late_flg = '1'," ' sft_late_flg change
                    strXQuery = strXQuery & "sft_emp_cd = " & ManagerCd & _
                                 " where sft_stf_cd = @stf_cd and sft_work_d = @work_d and sft_del_flg = '0'"
                Else

                    strXQuery = "update Prinorex.TRN_ShiftHours set "
                    strXQuery = strXQuery & "sft_shukin = @shukin,"
                    strXQuery = strXQuery & "sft_late_flg = '9'," ' sft_late_flg change
                    strXQuery = strXQuery & "sft_emp_cd = " & ManagerCd & _
                                 " where sft_stf_cd = @stf_cd and sft_work_d = @work_d and sft_del_flg = '0'"
                End If

            Else
                ' Each early exit closes the reader and disposes the command first, so SQL2cnn is
                ' free for the next query.
                SQL2rdr.Close()
                SQL2cmd.Dispose()
                MsgBox(vbCrLf & "出勤/欠勤処理が既に行われています。" & vbCrLf, MsgBoxStyle.OkOnly, "BeautyParlor")
                Exit Sub
            End If
            ' The update runs on SQL3cnn because the reader on SQL2cnn is still open at this
            ' point.
            SQL3cmd = New SqlClient.SqlCommand(strXQuery)
            SQL3cmd.Parameters.AddWithValue("@shukin", Now.ToString("yyyy/MM/dd HH:mm:ss"))
            SQL3cmd.Parameters.AddWithValue("@stf_cd", If(StaffCode, ""))
            SQL3cmd.Parameters.AddWithValue("@work_d", FormatDateTime(Now, DateFormat.ShortDate))
            SQL3cmd.Connection = SQL3cnn
            SQL3cmd.ExecuteNonQuery()
            SQL3cmd.Dispose()
        Else
            SQL2rdr.Close()
            SQL2cmd.Dispose()
            MsgBox(vbCrLf & "本日の勤務予定は登録されていません。" & vbCrLf, MsgBoxStyle.OkOnly, "BeautyParlor")
            Exit Sub
        End If
        SQL2rdr.Close()
        SQL2cmd.Dispose()

        ' Form1's grid is refreshed only after a successful stamp. This grid is not rebuilt.
        Form1.DataGrid2Load()

    End Sub

    ''' <summary>
    ''' Records today's clock-out. A nonzero late flag is taken as proof of clock-in, and the early
    ''' and absence flags must still be 0. The time goes into sft_taikin.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        strXQuery = "select * from Prinorex.TRN_ShiftHours where sft_stf_cd = @stf_cd and sft_work_d = @work_d and sft_del_flg = '0'"
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Parameters.AddWithValue("@stf_cd", If(StaffCode, ""))
        SQL2cmd.Parameters.AddWithValue("@work_d", FormatDateTime(Now, DateFormat.ShortDate))
        SQL2cmd.Connection = SQL2cnn
        SQL2rdr = SQL2cmd.ExecuteReader
        If SQL2rdr.Read = True Then
            If SQL2rdr.GetValue(SQL2rdr.GetOrdinal("sft_late_flg")) <> 0 Then
                If SQL2rdr.GetValue(SQL2rdr.GetOrdinal("sft_earlier_flg")) = 0 And _
                SQL2rdr.GetValue(SQL2rdr.GetOrdinal("sft_absence_flg")) = 0 Then
                    ' Minutes from the shift end to Now. With an 18:00 end, 18:02 gives 2 and flag
                    ' 1, while 17:50 gives -10 and flag 9.
                    If DateDiff(DateInterval.Minute, Date.Parse(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("sft_end"))), Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) >= 0 Then
                        strXQuery = "update Prinorex.TRN_ShiftHours set "
                        strXQuery = strXQuery & "sft_taikin = @taikin,"
                        strXQuery = strXQuery & "sft_earlier_flg = '1'," ' sft_earlier_flg change
                        strXQuery = strXQuery & "sft_emp_cd = " & ManagerCd & _
                                     " where sft_stf_cd = @stf_cd and sft_work_d = @work_d and sft_del_flg = '0'"
                    Else
                        strXQuery = "update Prinorex.TRN_ShiftHours set "
                        strXQuery = strXQuery & "sft_taikin = @taikin,"
                        strXQuery = strXQuery & "sft_earlier_flg = '9'," ' sft_earlier_flg change
                        strXQuery = strXQuery & "sft_emp_cd = " & ManagerCd & _
                                     " where sft_stf_cd = @stf_cd and sft_work_d = @work_d and sft_del_flg = '0'"
                    End If
                Else
                    SQL2rdr.Close()
                    SQL2cmd.Dispose()
                    MsgBox(vbCrLf & "退勤/欠勤処理が既に行われています。" & vbCrLf, MsgBoxStyle.OkOnly, "BeautyParlor")
                    Exit Sub
                End If
                ' As in Button4, the reader on SQL2cnn is still open, so the write goes through
                ' SQL3cnn.
                SQL3cmd = New SqlClient.SqlCommand(strXQuery)
                SQL3cmd.Parameters.AddWithValue("@taikin", Now.ToString("yyyy/MM/dd HH:mm:ss"))
                SQL3cmd.Parameters.AddWithValue("@stf_cd", If(StaffCode, ""))
                SQL3cmd.Parameters.AddWithValue("@work_d", FormatDateTime(Now, DateFormat.ShortDate))
                SQL3cmd.Connection = SQL3cnn
                SQL3cmd.ExecuteNonQuery()
                SQL3cmd.Dispose()
            Else
                SQL2rdr.Close()
                SQL2cmd.Dispose()
                MsgBox(vbCrLf & "出勤処理が行われていません。" & vbCrLf, MsgBoxStyle.OkOnly, "BeautyParlor")
                Exit Sub
            End If
        Else
            SQL2rdr.Close()
            SQL2cmd.Dispose()
            MsgBox(vbCrLf & "本日の勤務予定は登録されていません。" & vbCrLf, MsgBoxStyle.OkOnly, "BeautyParlor")
            Exit Sub
        End If
        SQL2rdr.Close()
        SQL2cmd.Dispose()

        Form1.DataGrid2Load()

    End Sub

    ''' <summary>
    ''' Marks today's shift as absent with flag 9. This is allowed only while none of the late,
    ''' early or absence flags is set, so it cannot follow a clock-in.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        strXQuery = "select * from Prinorex.TRN_ShiftHours where sft_stf_cd = @stf_cd and sft_work_d = @work_d and sft_del_flg = '0'"
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Parameters.AddWithValue("@stf_cd", If(StaffCode, ""))
        SQL2cmd.Parameters.AddWithValue("@work_d", FormatDateTime(Now, DateFormat.ShortDate))
        SQL2cmd.Connection = SQL2cnn
        SQL2rdr = SQL2cmd.ExecuteReader
        If SQL2rdr.Read = True Then
            If SQL2rdr.GetValue(SQL2rdr.GetOrdinal("sft_late_flg")) = 0 And _
            SQL2rdr.GetValue(SQL2rdr.GetOrdinal("sft_earlier_flg")) = 0 And _
            SQL2rdr.GetValue(SQL2rdr.GetOrdinal("sft_absence_flg")) = 0 Then
                strXQuery = "update Prinorex.TRN_ShiftHours set "
                strXQuery = strXQuery & "sft_absence_flg = '9'," ' sft_absence_flg change
                strXQuery = strXQuery & "sft_emp_cd = " & ManagerCd & _
                             " where sft_stf_cd = @stf_cd and sft_work_d = @work_d and sft_del_flg = '0'"
                ' Only the absence flag and sft_emp_cd change, and no time is stored.
                SQL3cmd = New SqlClient.SqlCommand(strXQuery)
                SQL3cmd.Parameters.AddWithValue("@stf_cd", If(StaffCode, ""))
                SQL3cmd.Parameters.AddWithValue("@work_d", FormatDateTime(Now, DateFormat.ShortDate))
                SQL3cmd.Connection = SQL3cnn
                SQL3cmd.ExecuteNonQuery()
                SQL3cmd.Dispose()
            Else
                SQL2rdr.Close()
                SQL2cmd.Dispose()
                MsgBox(vbCrLf & "出勤/退勤/欠勤処理が既に行われています。" & vbCrLf, MsgBoxStyle.OkOnly, "BeautyParlor")
                Exit Sub
            End If
        Else
            SQL2rdr.Close()
            SQL2cmd.Dispose()
            MsgBox(vbCrLf & "本日の勤務予定は登録されていません。" & vbCrLf, MsgBoxStyle.OkOnly, "BeautyParlor")
            Exit Sub
        End If
        SQL2rdr.Close()
        SQL2cmd.Dispose()

        Form1.DataGrid2Load()

    End Sub

    ' 印刷
    Private Sub 印刷PToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 印刷PToolStripMenuItem.Click
        ' 実装なし
    End Sub

    ' 印刷プレビュー
    Private Sub 印刷プレビューVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 印刷プレビューVToolStripMenuItem.Click

        ' The month difference is computed again here, so preview depends on the calendar's
        ' current selection, not on when the grid was last built.
        MonthNowPastFuture = DateDiff("m", Now.ToString("yyyy/MM/dd"), MonthCalendar1.SelectionStart.Date, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)    ' 該当月と現在月との比較（月数差）

        ' Future months preview PrintDocument2, with the shift plan heading. The current and past
        ' months preview PrintDocument1, with the actual work record heading.
        If MonthNowPastFuture > 0 Then
            ' PrintPage adds one per page and stops once PageCurrent reaches PageCounter, so the
            ' counter is reset before each print job (BeginPrint). With 2, page 1 continues and page
            ' 2 ends.
            PageCounter = 2
            PageCurrent = 0

            Dim size As PaperSize
            ' The last A4 entry found wins. If the printer has none, its default paper size is
            ' kept.
            For Each size In PrintDocument2.PrinterSettings.PaperSizes
                If size.Kind = PaperKind.A4 Then
                    PrintDocument2.DefaultPageSettings.PaperSize = size
                End If
            Next
            ' 用紙配置
            PrintDocument2.DefaultPageSettings.Landscape = True               ' A4横長
            ' Margins are in hundredths of an inch: left 18, right 17, top 18, bottom 17.
            PrintDocument2.DefaultPageSettings.Margins = New Printing.Margins(18, 17, 18, 17)
            '印刷設定
            PrintPreviewDialog1.Document = PrintDocument2
        ElseIf MonthNowPastFuture <= 0 Then
            PageCounter = 2
            PageCurrent = 0

            Dim size As PaperSize
            For Each size In PrintDocument1.PrinterSettings.PaperSizes
                If size.Kind = PaperKind.A4 Then
                    PrintDocument1.DefaultPageSettings.PaperSize = size
                End If
            Next
            ' 用紙配置
            PrintDocument1.DefaultPageSettings.Landscape = True               ' A4横長
            PrintDocument1.DefaultPageSettings.Margins = New Printing.Margins(18, 17, 18, 17)
            '印刷設定
            PrintPreviewDialog1.Document = PrintDocument1
        End If

        ' The fixed size is set before every ShowDialog.
        PrintPreviewDialog1.Width = 1024
        PrintPreviewDialog1.Height = 768

        PrintPreviewDialog1.ShowDialog()

    End Sub

    Private Sub PrintDocument_BeginPrint(ByVal sender As Object, ByVal e As Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint, PrintDocument2.BeginPrint
        ' Every print job, the preview's and the printer's, starts again from the first page.
        PageCurrent = 0
    End Sub

    ''' <summary>
    ''' Draws one page of the monthly work record. The page has alternating green bands, a box below
    ''' them, two sign-off boxes at the top right, the heading, a print timestamp, numbered
    ''' placeholder strings and one label per day. All positions are offsets in the same units as
    ''' MarginBounds, measured from its top-left corner.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        '線引き
        Dim fpen As Pen = New Pen(Color.Black, 0.5)
        fpen.LineJoin = Drawing2D.LineJoin.Round
        '見出し
        Dim fontTitle = New Font("ＭＳ Ｐゴシック", 12, FontStyle.Bold)
        '明細
        Dim fontText = New Font("ＭＳ Ｐ明朝", 12, FontStyle.Regular)
        Dim left As Integer = e.MarginBounds.X
        Dim top As Integer = e.MarginBounds.Y
        Dim width As Integer = e.MarginBounds.Width

        '縞模様色付け描画
        For i As Integer = 0 To 34
            If (i Mod 2) = 0 Then
                e.Graphics.FillRectangle(Brushes.PaleGreen, left, top + 72 + (i * 18), width, 18)
            End If
        Next

        '格子描画
        e.Graphics.DrawRectangle(fpen, left, top + 72 + 648, width, 72)
        ' 承認欄描画
        e.Graphics.DrawRectangle(fpen, left + 1026, top + 0, 54, 18)
        e.Graphics.DrawRectangle(fpen, left + 1026, top + 18, 54, 54)

        e.Graphics.DrawRectangle(fpen, left + 1080, top + 0, 54, 18)
        e.Graphics.DrawRectangle(fpen, left + 1080, top + 18, 54, 54)

        ' A4ROWS:55
        For i As Integer = 0 To 55
            If i = 0 Then
                e.Graphics.DrawString("【" & Format(MonthCalendar1.SelectionStart.Date, "yy年MM月度　") & "月次勤務実績表】", fontTitle, Brushes.Black, left + (i * 18), top + (i * 18))
            ElseIf i = 44 Then
                e.Graphics.DrawString("承　認", fontTitle, Brushes.Black, left + 1026, top)
                e.Graphics.DrawString("確　認", fontTitle, Brushes.Black, left + 1080, top)
            ElseIf i = 43 Then
                e.Graphics.DrawString(Format(Now, "General Date").PadLeft(21), fontTitle, Brushes.Black, left + 954, top + (i * 18))
            ElseIf i > 43 Then
                If i < 49 Then
                    e.Graphics.DrawString("商品名台数金額" & i, fontTitle, Brushes.Black, left + (i * 18), top + (i - 44) * 18)
                Else
                    e.Graphics.DrawString("商品名台数金額" & i, fontText, Brushes.Black, left + (i * 18), top + (i - 44) * 18)
                End If
            ElseIf i >= 5 And i <= 39 Then
            Else
                e.Graphics.DrawString("商品名台数金額" & i, fontTitle, Brushes.Black, left + (i * 18), top + (i * 18))
            End If
        Next

        ' This is the same day count as in DataGrid3Load. For a 31-day month it gives 32, so the
        ' loop below draws days 1 to 31.
        Dim DayCount As Long = DateDiff(DateInterval.Day, _
                        DateSerial(DatePart(DateInterval.Year, MonthCalendar1.SelectionStart), _
                                    DatePart(DateInterval.Month, MonthCalendar1.SelectionStart), 1), _
                        DateSerial(DatePart(DateInterval.Year, _
                                    MonthCalendar1.SelectionStart), _
                                    DatePart(DateInterval.Month, MonthCalendar1.SelectionStart) + 1, 0), _
                            FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 2

        '１列目に日付を表示する
        For y As Integer = 1 To DayCount - 1
            ' Day y is drawn at (y+4)*18. Day 1 lands at 90, the first unfilled band, and day 31
            ' at 630, inside the striped area.
            e.Graphics.DrawString(Convert.ToString(y).PadLeft(2) & "日（" & Mid(WeekdayName(Weekday(DateSerial(DatePart(DateInterval.Year, _
                                MonthCalendar1.SelectionStart), DatePart(DateInterval.Month, _
                                MonthCalendar1.SelectionStart), y), FirstDayOfWeek.Sunday)), 1, 1) & "）", fontText, Brushes.Black, left + (0), top + ((y + 4) * 18))
        Next

        '印刷ページ数
        PageCurrent = PageCurrent + 1
        If PageCounter > PageCurrent Then
            e.HasMorePages = True ' 次ページあり
        Else
            e.HasMorePages = False ' 停止
        End If
        ' The pen and fonts are created on every page and disposed here. The stock Brushes are not
        ' disposed.
        fpen.Dispose()
        fontTitle.Dispose()
        fontText.Dispose()

    End Sub

    ''' <summary>
    ''' Uses the same layout, coordinates and page counting as PrintDocument1_PrintPage, with only
    ''' the heading changed. A layout change must be made in both handlers to keep the two reports
    ''' alike.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        '線引き
        Dim fpen As Pen = New Pen(Color.Black, 0.5)
        fpen.LineJoin = Drawing2D.LineJoin.Round
        '見出し
        Dim fontTitle = New Font("ＭＳ Ｐゴシック", 12, FontStyle.Bold)
        '明細
        Dim fontText = New Font("ＭＳ Ｐ明朝", 12, FontStyle.Regular)
        Dim left As Integer = e.MarginBounds.X
        Dim top As Integer = e.MarginBounds.Y
        Dim width As Integer = e.MarginBounds.Width

        '縞模様色付け描画
        For i As Integer = 0 To 34
            If (i Mod 2) = 0 Then
                e.Graphics.FillRectangle(Brushes.PaleGreen, left, top + 72 + (i * 18), width, 18)
            End If
        Next

        '格子描画
        e.Graphics.DrawRectangle(fpen, left, top + 72 + 648, width, 72)
        ' 承認欄描画
        e.Graphics.DrawRectangle(fpen, left + 1026, top + 0, 54, 18)
        e.Graphics.DrawRectangle(fpen, left + 1026, top + 18, 54, 54)

        e.Graphics.DrawRectangle(fpen, left + 1080, top + 0, 54, 18)
        e.Graphics.DrawRectangle(fpen, left + 1080, top + 18, 54, 54)

        ' A4ROWS:55
        For i As Integer = 0 To 55
            If i = 0 Then
                e.Graphics.DrawString("【" & Format(MonthCalendar1.SelectionStart.Date, "yy年MM月度　") & "勤務シフト予定表】", fontTitle, Brushes.Black, left + (i * 18), top + (i * 18))
            ElseIf i = 44 Then
                e.Graphics.DrawString("承　認", fontTitle, Brushes.Black, left + 1026, top)
                e.Graphics.DrawString("確　認", fontTitle, Brushes.Black, left + 1080, top)
            ElseIf i = 43 Then
                ' The timestamp is padded to 21 characters and drawn at x 954, on the row for i=43
                ' at y 774.
                e.Graphics.DrawString(Format(Now, "General Date").PadLeft(21), fontTitle, Brushes.Black, left + 954, top + (i * 18))
            ElseIf i > 43 Then
                If i < 49 Then
                    e.Graphics.DrawString("商品名台数金額" & i, fontTitle, Brushes.Black, left + (i * 18), top + (i - 44) * 18)
                Else
                    e.Graphics.DrawString("商品名台数金額" & i, fontText, Brushes.Black, left + (i * 18), top + (i - 44) * 18)
                End If
            ElseIf i >= 5 And i <= 39 Then
            Else
                e.Graphics.DrawString("商品名台数金額" & i, fontTitle, Brushes.Black, left + (i * 18), top + (i * 18))
            End If
        Next

        Dim DayCount As Long = DateDiff(DateInterval.Day, _
                        DateSerial(DatePart(DateInterval.Year, MonthCalendar1.SelectionStart), _
                                    DatePart(DateInterval.Month, MonthCalendar1.SelectionStart), 1), _
                        DateSerial(DatePart(DateInterval.Year, _
                                    MonthCalendar1.SelectionStart), _
                                    DatePart(DateInterval.Month, MonthCalendar1.SelectionStart) + 1, 0), _
                            FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 2

        '１列目に日付を表示する
        For y As Integer = 1 To DayCount - 1
            e.Graphics.DrawString(Convert.ToString(y).PadLeft(2) & "日（" & Mid(WeekdayName(Weekday(DateSerial(DatePart(DateInterval.Year, _
                                MonthCalendar1.SelectionStart), DatePart(DateInterval.Month, _
                                MonthCalendar1.SelectionStart), y), FirstDayOfWeek.Sunday)), 1, 1) & "）", fontText, Brushes.Black, left + (0), top + ((y + 4) * 18))
        Next

        '印刷ページ数
        PageCurrent = PageCurrent + 1
        If PageCounter > PageCurrent Then
            e.HasMorePages = True ' 次ページあり
        Else
            e.HasMorePages = False ' 停止
        End If
        fpen.Dispose()
        fontTitle.Dispose()
        fontText.Dispose()

    End Sub

    ' 終了
    Private Sub 終了XToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了XToolStripMenuItem.Click
        ' Closing goes through the form's normal close events.
        Me.Close() ' 閉じる
    End Sub

    ' バージョン情報
    Private Sub バージョン情報AToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョン情報AToolStripMenuItem.Click

        ' Activate brings the about box to the front when it is already open.
        AboutBox1.Show()
        AboutBox1.Activate()

    End Sub

End Class
