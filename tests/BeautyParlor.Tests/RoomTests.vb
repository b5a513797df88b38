Imports System.Reflection

Public Class RoomTests

    Public Sub New()
        Shop.Open()
        Shop.Staff("0001", "ミキ")
        Shop.Course("0001", "カット", 60, 4000)
        Shop.Option("0001", "ヘッドスパ", 30, 2000)
        Shop.Room(1, "A室")
        Shop.Room(2, "B室")
        ' Reload runs after the rooms are written, so the grid starts with A室 and B室.
        Shop.Reload()
        ' No room chosen, as after the start: a room chosen by an earlier test would take the next click as a move.
        Ui.Run(Sub() GetType(Form1).GetField("RoomPosition", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Ui.Forms.Form1, -1))
    End Sub

    ''' <summary>
    ''' A booking of today as Dialog1 writes it, in room position room (uri_rm_cd, -1 for none),
    ''' ending minutes from now; its group code uri_ld_cd is 100 + room.
    ''' </summary>
    Friend Shared Sub Booking(ByVal room As Integer, ByVal status As Integer, ByVal minutes As Double, Optional ByVal member As String = "", Optional ByVal course As String = "0001", Optional ByVal [option] As String = "0001")
        ' A negative minutes gives an end time already past, which the finished-room test uses.
        ' The start is always 10:00 on Shop.Today.
        Dim finish = Date.Now.AddMinutes(minutes).ToString("yyyy/MM/dd HH:mm:ss")
        ' room 1 stores uri_rm_cd "1" and uri_ld_cd "101". Staff 0001, flag '00', the name 山田 and
        ' uri_del_flg '0' are fixed.
        Db.Exec("insert into Prinorex.TRN_SalesDetails (uri_d,uri_start,uri_end,uri_status,uri_rt_cd,uri_op_cd,uri_rm_cd,uri_stf_cd,uri_shimei_flg,uri_mb_cd,uri_mb_nm,uri_ld_cd,uri_del_flg) " &
                "values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,'0001','00',@p7,'山田',@p8,'0')", Shop.Today, Shop.Today & " 10:00:00", finish, status, course, [option], CStr(room), member, CStr(100 + room))
        Shop.Reload()
    End Sub

    Private Shared Function Row(ByVal room As Integer) As Object()
        ' The booking is found by its group code, which a move leaves unchanged while uri_rm_cd
        ' changes. (0) takes the first row.
        Return Db.Rows("select uri_status, uri_rm_cd from Prinorex.TRN_SalesDetails where uri_ld_cd = @p0", CStr(100 + room))(0)
    End Function

    ''' <summary>The text of a room grid cell.</summary>
    Private Shared Function Cell(ByVal r As Integer, ByVal c As Integer) As String
        ' Convert.ToString turns Nothing into "", so an empty cell compares equal to "".
        Return Ui.Eval(Function() Convert.ToString(Ui.Forms.Form1.DataGridView1.Rows(r).Cells(c).Value))
    End Function

    Private Shared Sub Tick()
        ' Invoking Timer's protected OnTick raises Tick once, straight away, without waiting for
        ' the interval.
        Ui.Run(Sub() GetType(Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ui.Forms.Form1.Timer1, {EventArgs.Empty}))
    End Sub

    ''' <summary>
    ''' Double-clicks a room grid cell (a click, then MouseDoubleClick) and answers Dialog2 with a
    ''' button. Timer1, restarted by the program, is stopped again, and the watcher is given time to
    ''' see the dialog closed, as Dialog2 is one form shown again and again.
    ''' </summary>
    Private Shared Sub DoubleClick(ByVal column As Integer, ByVal button As Func(Of Dialog2, Button))
        ' The answer is registered before the double click because Dialog2 blocks until a button
        ' closes it.
        Ui.OnDialog(Of Dialog2)(Sub(d) button(d).PerformClick())
        Shop.Click(Function() Ui.Forms.Form1.DataGridView1, 0, column)
        Ui.Run(Sub()
                   ' A MouseEventArgs with a click count of 2 stands for the second click.
                   ' Stopping Timer1 afterwards keeps ticks from changing the cells before the
                   ' assertions.
                   GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ui.Forms.Form1.DataGridView1, {New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
                   Ui.Forms.Form1.Timer1.Stop()
               End Sub)
    End Sub

    <Fact>
    Public Sub RoomGridShowsTodaysBookingsAndTimer1CountsDown()
        Booking(0, 2, 90)
        Booking(1, 3, 90.25)
        ' Each room takes two columns. Row 0 holds the room and course, row 1 the staff and
        ' option, and row 4 the member and either the status or the time left.
        Assert.Equal({"A室", "カット", "ミキ", "ヘッドスパ", "山田", "スタンバイ"}, {Cell(0, 0), Cell(0, 1), Cell(1, 0), Cell(1, 1), Cell(4, 0), Cell(4, 1)})
        ' 90.25 minutes shows as 01:30. The extra quarter minute keeps it from falling to 01:29
        ' while the test runs.
        Assert.Equal({"B室", "カット", "01:30"}, {Cell(0, 2), Cell(0, 3), Cell(4, 3)})
        Db.Exec("update Prinorex.TRN_SalesDetails set uri_end = @p0 where uri_ld_cd = '101'", Date.Now.AddMinutes(20.25).ToString("yyyy/MM/dd HH:mm:ss"))
        Tick()
        ' One tick after the end moves to 20.25 minutes shows 00:20, so Tick updates the text
        ' without a Reload.
        Assert.Equal("00:20", Cell(4, 3))
    End Sub

    <Fact>
    Public Sub Timer1StepsAFinishedRoomFrom9To8TwentySecondsAfterItsEnd()
        Booking(0, 9, -0.5)
        Booking(1, 9, -0.1)
        Assert.Equal("終了中", Cell(4, 1))
        Tick()
        ' Room 0 ended 30 seconds ago, more than 20, so it goes to status 8 and room "0". Room 1
        ' ended 6 seconds ago, so it stays at 9 in room "1".
        Assert.Equal(New Object() {8, "0"}, Row(0))
        Assert.Equal(New Object() {9, "1"}, Row(1))
        Assert.Equal({"", "", ""}, {Cell(0, 1), Cell(4, 0), Cell(4, 1)})
        Assert.Equal("終了中", Cell(4, 3))
    End Sub

    <Fact>
    Public Sub ClicksOnTwoRoomsMoveTheBookingAfterConfirmation()
        Booking(0, 2, 60)
        ' The first confirmation gets No, so the booking stays in room "0". The second move, with
        ' nothing queued, goes through.
        Ui.Answers.Enqueue(DialogResult.No)
        Shop.Click(Function() Ui.Forms.Form1.DataGridView1, 0, 0)
        ' Column 0 picks room A's booking and column 2, room B's name column, picks the target.
        Shop.Click(Function() Ui.Forms.Form1.DataGridView1, 0, 2)
        Assert.Equal(New Object() {2, "0"}, Row(0))
        Shop.Click(Function() Ui.Forms.Form1.DataGridView1, 0, 0)
        ' Column 3 is room B's second column and also selects it as the target.
        Shop.Click(Function() Ui.Forms.Form1.DataGridView1, 0, 3)
        Assert.Equal({vbCrLf & "場所の移動を行います。" & vbCrLf & "実行しますか？" & vbCrLf, vbCrLf & "場所の移動を行います。" & vbCrLf & "実行しますか？" & vbCrLf}, Ui.Messages)
        Assert.Equal(New Object() {2, "1"}, Row(0))
        Assert.Equal({"", "", "山田", "スタンバイ"}, {Cell(4, 0), Cell(4, 1), Cell(4, 2), Cell(4, 3)})
        ' DataGridView1(column, row) is indexed column first. Room A's cell turns White and room
        ' B's cell turns Khaki.
        Assert.Equal({Color.White, Color.Khaki}, Ui.Eval(Function() {Ui.Forms.Form1.DataGridView1(0, 0).Style.BackColor, Ui.Forms.Form1.DataGridView1(2, 0).Style.BackColor}))
    End Sub

    <Fact>
    Public Sub RoomStatusDialogStartsAndFinishesTheBooking()
        Booking(0, 2, 0, "M001")
        DoubleClick(0, Function(d) d.OK_Button)
        Dim started = Db.Rows("select uri_status, uri_u_course, uri_u_kingaku, uri_g_kingaku, timestampdiff(minute, uri_start, uri_end) from Prinorex.TRN_SalesDetails")(0)
        ' Starting sets status 3 and a total of 6000, which is カット 4000 plus ヘッドスパ 2000. The end
        ' becomes the start plus 60 + 30 = 90 minutes.
        Assert.Equal(New Object() {3, 6000, 6000, 6000, 90}, started)
        Assert.Equal(New Object() {"M001", "0001"}, Db.Rows("select mbh_mb_cd, mbh_stf_cd from Prinorex.TRN_VisitorHistory where mbh_del_flg = '0'")(0))
        ' The time left shows 01:29 or 01:30, depending on where the second falls.
        Assert.Matches("^01:(29|30)$", Cell(4, 1))
        DoubleClick(1, Function(d) d.Button1)
        Assert.Equal(9, Db.Scalar("select uri_status from Prinorex.TRN_SalesDetails"))
        Assert.Equal("終了中", Cell(4, 1))
    End Sub

    <Fact>
    Public Sub DialogButtonsActOnlyOnTheStatusesTheyRequire()
        Booking(0, 3, 30)
        Booking(1, 2, 30)
        Dim times = Function() Db.Rows("select uri_start, uri_end from Prinorex.TRN_SalesDetails where uri_ld_cd = '100'")(0)
        Dim running = times()
        ' OK does not act on a running booking (status 3), and Button1 and Cancel do not act on a
        ' standby booking (status 2). The times stay the same and no history row is written.
        DoubleClick(0, Function(d) d.OK_Button)
        DoubleClick(2, Function(d) d.Button1)
        DoubleClick(2, Function(d) d.Cancel_Button)
        Assert.Equal({New Object() {3, "0"}, New Object() {2, "1"}}, {Row(0), Row(1)})
        Assert.Equal(running, times())
        Assert.Equal(0, Db.Scalar("select count(*) from Prinorex.TRN_VisitorHistory"))
        DoubleClick(0, Function(d) d.Button2)
        DoubleClick(2, Function(d) d.Button2)
        ' Button2 sets both bookings to status 1 and room "-1", and their cells empty.
        Assert.Equal({New Object() {1, "-1"}, New Object() {1, "-1"}}, {Row(0), Row(1)})
        Assert.Equal({"", "", "", ""}, {Cell(4, 0), Cell(4, 1), Cell(4, 2), Cell(4, 3)})
        ' A finished booking put back in room A stays at status 9 in room "0" when Button2 is
        ' clicked.
        Db.Exec("update Prinorex.TRN_SalesDetails set uri_status = 9, uri_rm_cd = '0' where uri_ld_cd = '100'")
        Shop.Reload()
        DoubleClick(0, Function(d) d.Button2)
        Assert.Equal(New Object() {9, "0"}, Row(0))
    End Sub

    Private Shared Function Rooms() As List(Of Object())
        ' Rows are ordered by rm_cd, so the comparisons go by position.
        Return Db.Rows("select rm_cd, rm_nm from Prinorex.MST_Room order by rm_cd")
    End Function

    ''' <summary>Chooses a room for the room menu with a click on its name cell, as the right click does.</summary>
    Private Shared Sub Choose(ByVal room As Integer)
        ' The room at position room has its name cell in column room * 2.
        Shop.Click(Function() Ui.Forms.Form1.DataGridView1, 0, room * 2)
    End Sub

    <Fact>
    Public Sub RoomMenuAddsDeletesAndRenamesRooms()
        Ui.Run(Sub() Ui.Forms.Form1.追加AToolStripMenuItem1.PerformClick())
        ' With no room chosen, the add appends code 3 with an empty name.
        Assert.Equal({New Object() {1, "A室"}, New Object() {2, "B室"}, New Object() {3, ""}}, Rooms())
        Choose(1)
        Ui.Run(Sub() Ui.Forms.Form1.削除DToolStripMenuItem3.PerformClick())
        ' Deleting B室 at position 1 moves the added room's code down from 3 to 2.
        Assert.Equal({New Object() {1, "A室"}, New Object() {2, ""}}, Rooms())
        Choose(1)
        ' The new name is typed and entered with the Enter key; then the grid is left.
        Ui.Run(Sub()
                   Dim grid = Ui.Forms.Form1.DataGridView1
                   Ui.Forms.Form1.編集EToolStripMenuItem2.PerformClick()
                   grid.EditingControl.Text = "C室"
                   ' ProcessDataGridViewKey with Enter commits the typed name as the key would.
                   GetType(DataGridView).GetMethod("ProcessDataGridViewKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New KeyEventArgs(Keys.Enter)})
                   grid.EndEdit()
               End Sub)
        Assert.Equal({New Object() {1, "A室"}, New Object() {2, "C室"}}, Rooms())
        Shop.Reload()
        ' Only after Reload does the grid show C室 in column 2.
        Assert.Equal({"A室", "C室"}, {Cell(0, 0), Cell(0, 2)})
    End Sub

    <Fact>
    Public Sub RoomCodesShiftOnInsertAndDelete()
        Shop.Room(3, "C室")
        Shop.Reload()
        Choose(1)
        Ui.Run(Sub() Ui.Forms.Form1.追加AToolStripMenuItem1.PerformClick())
        ' Adding at position 1 inserts code 2 and moves B室 and C室 up by one code.
        Assert.Equal({New Object() {1, "A室"}, New Object() {2, ""}, New Object() {3, "B室"}, New Object() {4, "C室"}}, Rooms())
        Assert.Equal({"A室", "", "B室", "C室"}, {Cell(0, 0), Cell(0, 2), Cell(0, 4), Cell(0, 6)})
        Choose(2)
        Ui.Run(Sub() Ui.Forms.Form1.削除DToolStripMenuItem3.PerformClick())
        ' Deleting position 2, now B室, moves C室 back to code 3.
        Assert.Equal({New Object() {1, "A室"}, New Object() {2, ""}, New Object() {3, "C室"}}, Rooms())
        ' Three rooms at two columns each make 6 columns.
        Assert.Equal(6, Ui.Eval(Function() Ui.Forms.Form1.DataGridView1.ColumnCount))
    End Sub

    <Fact>
    Public Sub NoRoomIsAddedBeyond99()
        Db.Exec("delete from Prinorex.MST_Room")
        ' The rooms get codes 1 to 99.
        Db.Exec("insert into Prinorex.MST_Room (rm_cd,rm_nm,rm_sz1,rm_sz2,rm_emp_cd) values " & String.Join(",", Enumerable.Range(1, 99).Select(Function(n) "(" & n & ",'',72,72,0)")))
        Ui.Run(Sub() Ui.Forms.Form1.追加AToolStripMenuItem1.PerformClick())
        Assert.Equal({"これ以上は追加できません。"}, Ui.Messages)
        ' The refused add leaves the count at 99.
        Assert.Equal(99, Db.Scalar("select count(*) from Prinorex.MST_Room"))
    End Sub

End Class
