Imports System.Reflection

''' <summary>
''' Drives the staff window, Form2, the way a user does, and checks both what it writes to
''' Prinorex.TBL_Staff and TRN_ShiftHours and what Form1's board then shows. Each test seeds rows
''' through Db or Shop, opens the window with ShowStaff, moves its calendar with Month and selects a
''' member with Pick before pressing buttons or clicking the shift grid. In that grid row 0 holds
''' slot labels and row d holds day d of the shown month, so Cell(d, c) reads one day's slot colour.
''' ShiftOf reads back a member's single shift row.
''' </summary>
Public Class StaffTests

    ''' <summary>
    ''' The 10th of next month always lies after today, so shift clicks on it are never treated as a
    ''' past day.
    ''' </summary>
    Private Shared ReadOnly Day10 As Date = New Date(Date.Today.Year, Date.Today.Month, 10).AddMonths(1)
    ''' <summary>
    ''' Same yyyy/MM/dd text that shift rows store in sft_work_d and put before their start and end
    ''' times.
    ''' </summary>
    Private Shared ReadOnly Today As String = Shop.Today

    ''' <summary>
    ''' xUnit builds an instance for each test, so every test begins from emptied tables and the
    ''' hours 10:00 to 20:00 in one-hour steps, which fix the slot columns and the times a clicked
    ''' shift gets.
    ''' </summary>
    Public Sub New()
        Shop.Open()
        Shop.Hours("10:00", "20:00", "01:00")
    End Sub

    ''' <summary>Opens the staff window from Form1's menu, or reloads its list as the program does after a change.</summary>
    Private Shared Sub ShowStaff()
        Ui.Run(Sub()
                   ' When an earlier step left the window shown, only its list is reloaded instead
                   ' of opening it again.
                   If Ui.Forms.Form2.Visible Then
                       Ui.Forms.Form2.ListBox2Load()
                   Else
                       Ui.Forms.Form1.カスタマイズCToolStripMenuItem.PerformClick()
                   End If
               End Sub)
    End Sub

    ''' <summary>Picks a staff member as a click on the list does.</summary>
    Private Shared Sub Pick(ByVal index As Integer)
        Ui.Run(Sub()
                   Ui.Forms.Form2.ListBox1.SelectedIndex = index
                   ' Setting SelectedIndex does not raise Click, and the tests rely on Click to
                   ' fill the member's fields, so OnClick is invoked through reflection.
                   GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ui.Forms.Form2.ListBox1, {EventArgs.Empty})
               End Sub)
    End Sub

    Private Shared Sub Month(ByVal day As Date)
        Ui.Run(Sub() Ui.Forms.Form2.MonthCalendar1.SetDate(day))
    End Sub

    Private Shared Function Cell(ByVal row As Integer, ByVal column As Integer) As Color
        ' A cell that was never coloured reads Color.Empty, which the tests take as no shift.
        Return Ui.Eval(Function() Ui.Forms.Form2.DataGridView1.Rows(row).Cells(column).Style.BackColor)
    End Function

    ''' <summary>The background of a staff member's name cell on Form1's board.</summary>
    Private Shared Function OnBoard(ByVal nickname As String) As Color?
        Return Ui.Eval(Function()
                           For Each row As DataGridViewRow In Ui.Forms.Form1.DataGridView2.Rows
                               ' Returns Nothing when no board row's first cell holds the
                               ' nickname, so Assert.Null means the member has no row on the shown
                               ' day.
                               If Convert.ToString(row.Cells(0).Value) = nickname Then Return CType(row.Cells(0).Style.BackColor, Color?)
                           Next
                           Return CType(Nothing, Color?)
                       End Function)
    End Function

    ''' <summary>A shift for today from 00:01 to 00:30 tomorrow: clocking in is late and clocking out early at any hour.</summary>
    Private Shared Sub ShiftToday(ByVal code As String)
        ' With a start of 00:01 and an end of 00:30 the next day, any clock-in today is after the
        ' start and any clock-out is before the end, whatever hour the test runs.
        Db.Exec("insert into Prinorex.TRN_ShiftHours (sft_work_d,sft_start,sft_end,sft_stf_cd,sft_late_flg,sft_earlier_flg,sft_absence_flg,sft_del_flg,sft_emp_cd) " &
                "values (@p0,@p1,@p2,@p3,'0','0','0','0',0)", Today, Today & " 00:01", Date.Today.AddDays(1).ToString("yyyy/MM/dd") & " 00:30", code)
    End Sub

    Private Shared Function ShiftOf(ByVal code As String) As Object()
        ' Single throws unless exactly one row exists. Columns 0 to 8 are day, start, end, delete,
        ' late, early and absence flags, then the clock-in and clock-out times.
        Return Db.Rows("select sft_work_d, sft_start, sft_end, sft_del_flg, sft_late_flg, sft_earlier_flg, sft_absence_flg, sft_shukin, sft_taikin from Prinorex.TRN_ShiftHours where sft_stf_cd = @p0", code).Single()
    End Function

    <Fact>
    Public Sub ListShowsProfileAndTheMonthsShiftsAndFollowsTheMonth()
        ' Written directly so that furigana and birthday are set, which Shop.Staff leaves out.
        Db.Exec("insert into Prinorex.TBL_Staff (stf_cd,stf_name,stf_furigana,stf_nickname,stf_birthday,stf_del_flg) values ('0001','佐藤美紀','さとうみき','ミキ','1990/12/31','0')")
        Shop.Staff("0002", "ユイ")
        Shop.Shift("0001", Day10.ToString("yyyy/MM/dd"), "12:00", "15:00")
        ShowStaff()
        Month(Day10)
        ' ユイ is listed before ミキ, so Pick(1) below selects 0001.
        Assert.Equal({"ユイ", "ミキ"}, Ui.Eval(Function() Ui.Forms.Form2.ListBox1.Items.Cast(Of String)().ToArray()))
        Pick(1)

        ' The age counts completed years: 1990/12/31 is reached only on the year's last day.
        Assert.Equal({"ミキ", "佐藤美紀", "さとうみき", "1990/12/31", Date.Today.AddDays(1).Year - 1991 & "歳"},
                     Ui.Eval(Function() {Ui.Forms.Form2.TextBox1.Text, Ui.Forms.Form2.TextBox2.Text, Ui.Forms.Form2.TextBox3.Text, Ui.Forms.Form2.MaskedTextBox4.Text, Ui.Forms.Form2.TextBox5.Text}))
        ' The 10th of the following month minus ten days is the last day of Day10's month; for a
        ' 30-day month that is the 30th, so the grid has 31 rows.
        Dim last = Day10.AddMonths(1).AddDays(-Day10.Day)
        Assert.Equal(last.Day + 1, Ui.Eval(Function() Ui.Forms.Form2.DataGridView1.RowCount))
        Assert.Equal({"10日（" & Day10.ToString("ddd") & "）", last.Day & "日（" & last.ToString("ddd") & "）"},
                     Ui.Eval(Function() {Ui.Forms.Form2.DataGridView1.Rows(10).Cells(0).Value, Ui.Forms.Form2.DataGridView1.Rows(last.Day).Cells(0).Value}))
        ' Row 0, column 3 reads 12:00: the opening time 10:00 sits in column 1 and each column
        ' adds an hour.
        Assert.Equal("12:00", Ui.Eval(Function() Ui.Forms.Form2.DataGridView1.Rows(0).Cells(3).Value))
        ' The 12:00 to 15:00 shift colours columns 3 to 5 (12, 13 and 14 o'clock), while columns 2
        ' and 6 stay empty, so the end slot is not coloured.
        Assert.Equal({Color.Empty, Color.LightGreen, Color.LightGreen, Color.LightGreen, Color.Empty}, {Cell(10, 2), Cell(10, 3), Cell(10, 4), Cell(10, 5), Cell(10, 6)})
        Assert.Equal(Color.Empty, Cell(11, 3))

        ' In the following month row 10 is another day, which has no shift.
        Month(Day10.AddMonths(1))
        Assert.Equal(Date.DaysInMonth(Day10.AddMonths(1).Year, Day10.AddMonths(1).Month) + 1, Ui.Eval(Function() Ui.Forms.Form2.DataGridView1.RowCount))
        Assert.Equal(Color.Empty, Cell(10, 3))

        ' A selection over a month's end shows the month it starts in.
        Ui.Run(Sub() Ui.Forms.Form2.MonthCalendar1.SelectionRange = New SelectionRange(last, last.AddDays(1)))
        ' A range from the month's last day into the next keeps the grid on Day10's month, so row
        ' 10 shows the shift again.
        Assert.Equal(last.Day + 1, Ui.Eval(Function() Ui.Forms.Form2.DataGridView1.RowCount))
        Assert.Equal(Color.LightGreen, Cell(10, 3))
    End Sub

    <Fact>
    Public Sub AddChangeDeleteAndClearStaff()
        ShowStaff()
        Ui.Run(Sub()
                   Dim form = Ui.Forms.Form2
                   ' Button3 empties the form first, and the delete box CheckBox1 is left
                   ' unchecked so the member is added as active.
                   form.Button3.PerformClick()
                   form.CheckBox1.Checked = False
                   form.TextBox1.Text = "ユイ"
                   form.TextBox2.Text = "山本結衣"
                   form.TextBox3.Text = "やまもとゆい"
                   form.MaskedTextBox4.Text = "1995/08/15"
                   form.Button1.PerformClick()
               End Sub)
        ' The program assigns the code BPS00010 itself and stores the birthday as a date.
        Assert.Equal(New Object() {"BPS00010", "山本結衣", "ユイ", "やまもとゆい", New Date(1995, 8, 15), "0"},
                     Db.Rows("select stf_cd, stf_name, stf_nickname, stf_furigana, stf_birthday, stf_del_flg from Prinorex.TBL_Staff").Single())
        Assert.Equal({"ユイ"}, Ui.Eval(Function() Ui.Forms.Form2.ListBox1.Items.Cast(Of String)().ToArray()))

        ' Picking the member first makes Button2 update this row instead of adding another.
        Pick(0)
        Ui.Run(Sub()
                   Ui.Forms.Form2.TextBox2.Text = "山本由依"
                   Ui.Forms.Form2.Button2.PerformClick()
               End Sub)
        Assert.Equal("山本由依", Db.Scalar("select stf_name from Prinorex.TBL_Staff where stf_cd = 'BPS00010'"))

        Pick(0)
        ' Picking again reloads the fields from the table, which shows that the change was saved.
        Assert.Equal("山本由依", Ui.Eval(Function() Ui.Forms.Form2.TextBox2.Text))
        Ui.Run(Sub()
                   Ui.Forms.Form2.CheckBox1.Checked = True
                   Ui.Forms.Form2.Button2.PerformClick()
               End Sub)
        Assert.Equal("1", Db.Scalar("select stf_del_flg from Prinorex.TBL_Staff where stf_cd = 'BPS00010'"))
        ' The list reloaded after the update leaves deleted members out.
        Assert.Empty(Ui.Eval(Function() Ui.Forms.Form2.ListBox1.Items.Cast(Of String)().ToArray()))

        Ui.Run(Sub() Ui.Forms.Form2.Button3.PerformClick())
        Assert.Equal({"", "", "", ""}, Ui.Eval(Function() {Ui.Forms.Form2.TextBox1.Text, Ui.Forms.Form2.TextBox2.Text, Ui.Forms.Form2.TextBox3.Text, Ui.Forms.Form2.TextBox5.Text}))
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub ShiftClickAddsCancelsAndRevivesTheDayAndTheBoardFollows()
        Shop.Staff("0001", "ミキ")
        Shop.Day(Day10)
        ShowStaff()
        Month(Day10)
        Pick(0)

        ' A click in any slot of a day without a shift adds a whole-day shift from 10:00 to 20:00,
        ' not only the clicked hour.
        Shop.Click(Function() Ui.Forms.Form2.DataGridView1, 10, 3)
        Assert.Equal(New Object() {Day10, Day10.AddHours(10), Day10.AddHours(20), "0"}, ShiftOf("0001").Take(4).ToArray())
        Assert.Equal(Color.LightGreen, Cell(10, 1))
        Assert.NotNull(OnBoard("ミキ"))

        Shop.Click(Function() Ui.Forms.Form2.DataGridView1, 10, 5)
        ' A click on the same day in another slot cancels by setting sft_del_flg to '1', so
        ' ShiftOf still finds the row and the board drops the member.
        Assert.Equal("1", ShiftOf("0001")(3))
        Assert.Equal(Color.Empty, Cell(10, 1))
        Assert.Null(OnBoard("ミキ"))

        Shop.Click(Function() Ui.Forms.Form2.DataGridView1, 10, 3)
        ' Clicking the cancelled day revives the same row and resets its delete, late, early and
        ' absence flags to '0'.
        Assert.Equal(New Object() {"0", "0", "0", "0"}, ShiftOf("0001").Skip(3).Take(4).ToArray())
        Assert.Equal(Color.LightGreen, Cell(10, 1))
        Assert.NotNull(OnBoard("ミキ"))

        ' A drag down the next two days adds a shift on each.
        Ui.Run(Sub()
                   Dim grid = Ui.Forms.Form2.DataGridView1
                   grid.ClearSelection()
                   grid.Rows(11).Cells(3).Selected = True
                   grid.Rows(12).Cells(3).Selected = True
                   ' Two cells selected before one MouseClick, as a drag leaves them, make that
                   ' click act on every selected day.
                   GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
               End Sub)
        ' Three active shifts: Day10's revived one plus one each on days 11 and 12.
        Assert.Equal(3, Db.Scalar("select count(*) from Prinorex.TRN_ShiftHours where sft_del_flg = '0'"))
        Assert.Equal({Color.LightGreen, Color.LightGreen}, {Cell(11, 1), Cell(12, 1)})
    End Sub

    <Fact>
    Public Sub ShiftClickOnAPastDayWritesNothing()
        Dim yesterday = Date.Today.AddDays(-1)
        Shop.Staff("0001", "ミキ")
        ShowStaff()
        ' Yesterday may fall in last month, so Month shows its month and its row is its day of the
        ' month.
        Month(yesterday)
        Pick(0)
        Shop.Click(Function() Ui.Forms.Form2.DataGridView1, yesterday.Day, 3)
        Assert.Equal(0, Db.Scalar("select count(*) from Prinorex.TRN_ShiftHours"))
        Assert.Equal(Color.Empty, Cell(yesterday.Day, 3))
    End Sub

    <Fact>
    Public Sub ClockInClockOutAndAbsentForToday()
        Shop.Staff("0001", "ミキ")
        Shop.Staff("0002", "ユイ")
        ShiftToday("0001")
        ShiftToday("0002")
        Shop.Day(Date.Today)
        ShowStaff()
        Month(Date.Today)
        ' A member with a shift today who has not clocked in has a light gray name cell.
        Assert.Equal(Color.LightGray, OnBoard("ミキ"))

        Pick(1)
        Ui.Run(Sub() Ui.Forms.Form2.Button4.PerformClick())
        Dim shift = ShiftOf("0001")
        ' Clocking in after the 00:01 start sets the late flag to '9' and stores the time in
        ' sft_shukin; the name cell turns light sky blue.
        Assert.Equal("9", shift(4))
        Assert.InRange(CDate(shift(7)), Date.Now.AddMinutes(-1), Date.Now)
        Assert.Equal(Color.LightSkyBlue, OnBoard("ミキ"))

        Ui.Run(Sub() Ui.Forms.Form2.Button5.PerformClick())
        shift = ShiftOf("0001")
        ' Clocking out before the 00:30 end sets the early flag to '9' and stores sft_taikin; the
        ' name cell turns gray again.
        Assert.Equal("9", shift(5))
        Assert.InRange(CDate(shift(8)), Date.Now.AddMinutes(-1), Date.Now)
        Assert.Equal(Color.LightGray, OnBoard("ミキ"))

        Pick(0)
        Ui.Run(Sub() Ui.Forms.Form2.Button6.PerformClick())
        ' Marking ユイ absent sets only the absence flag, and her name cell turns white.
        Assert.Equal(New Object() {"0", "0", "9"}, ShiftOf("0002").Skip(4).Take(3).ToArray())
        Assert.Equal(Color.White, OnBoard("ユイ"))
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub AttendanceOutOfTurnIsRefusedWithItsMessage()
        Shop.Staff("0001", "ミキ")
        Shop.Staff("0002", "ユイ")
        ShiftToday("0001")
        ShowStaff()
        Pick(1)
        ' ミキ has not clocked in, so clocking out is refused and sft_taikin stays null.
        Ui.Run(Sub() Ui.Forms.Form2.Button5.PerformClick())
        Assert.Equal(DBNull.Value, ShiftOf("0001")(8))
        Ui.Run(Sub() Ui.Forms.Form2.Button4.PerformClick())
        ' The time is kept to show that the refused calls below leave it unchanged.
        Dim clockedIn = ShiftOf("0001")(7)
        Ui.Run(Sub()
                   Ui.Forms.Form2.Button4.PerformClick()
                   Ui.Forms.Form2.Button6.PerformClick()
               End Sub)
        ' Only the late flag from the one clock-in is set, so the second clock-in and the absence
        ' were both refused.
        Assert.Equal(New Object() {"9", "0", "0", clockedIn}, ShiftOf("0001").Skip(4).Take(4).ToArray())
        Pick(0)
        Ui.Run(Sub() Ui.Forms.Form2.Button4.PerformClick())
        ' One message for each refusal, in the order the buttons were pressed; the last is for ユイ,
        ' who has no shift today.
        Assert.Equal({vbCrLf & "出勤処理が行われていません。" & vbCrLf,
                      vbCrLf & "出勤/欠勤処理が既に行われています。" & vbCrLf,
                      vbCrLf & "出勤/退勤/欠勤処理が既に行われています。" & vbCrLf,
                      vbCrLf & "本日の勤務予定は登録されていません。" & vbCrLf}, Ui.Messages)
    End Sub

End Class
