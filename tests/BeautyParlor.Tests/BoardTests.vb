''' <summary>
''' The reservation board (Form1.DataGridView2) and the booking dialog (Dialog1): two staff on
''' shift 09:00-20:00 today and tomorrow, 30-minute slots, one course and one option.
''' </summary>
Public Class BoardTests

    ''' <summary>
    ''' Being Shared ReadOnly, Tomorrow and Day are fixed once for the class. Day is the yyyy/MM/dd
    ''' text that Book, Shop.Shift and At take for tomorrow.
    ''' </summary>
    Private Shared ReadOnly Tomorrow As Date = Date.Today.AddDays(1)
    Private Shared ReadOnly Day As String = Tomorrow.ToString("yyyy/MM/dd")

    ''' <summary>
    ''' xUnit builds a new instance for every Fact, so each test starts from this setup. Shop.Reload
    ''' comes after the master rows are written and before the board is turned to tomorrow.
    ''' </summary>
    Public Sub New()
        Shop.Open()
        Shop.Hours("09:00", "20:00", "00:30")
        Shop.Staff("0001", "ミキ")
        Shop.Staff("0002", "ユイ")
        For Each d In {Shop.Today, Day}
            Shop.Shift("0001", d, "09:00", "20:00")
            Shop.Shift("0002", d, "09:00", "20:00")
        Next
        Shop.Course("0001", "カット", 60, 4000)
        Shop.Option("0001", "ヘッドスパ", 30, 2000)
        Shop.Reload()
        Shop.Day(Tomorrow)
    End Sub

    Private Shared Function Grid() As DataGridView
        Return Ui.Forms.Form1.DataGridView2
    End Function

    ''' <summary>Clicks board cells of a staff member (0 or 1) at slot labels.</summary>
    Private Shared Sub ClickBoard(ByVal staff As Integer, ByVal ParamArray labels() As String)
        ' Each staff member has two rows on the board. Row staff*2+2 carries the name and course
        ' (0 → row 2, 1 → row 4), and the row below carries the visitor's name, as the Board and
        ' Rows(n).Cells checks show. Shop.Slot turns each hh:mm label into its column.
        Shop.Click(AddressOf Grid, staff * 2 + 2, labels.Select(Function(l) Shop.Slot(l)).ToArray())
    End Sub

    Private Shared Sub Press(ByVal button As Func(Of Button))
        ' The button is fetched inside the Ui.Run lambda, so the control is looked up only when
        ' the click runs.
        Ui.Run(Sub() button().PerformClick())
    End Sub

    ''' <summary>A booking row as Dialog1 writes it.</summary>
    Private Shared Sub Book(ByVal staff As String, ByVal d As String, ByVal start As String, ByVal finish As String, ByVal status As Integer, ByVal code As String, Optional ByVal course As String = "0001")
        ' Parameters are bound by number, not by position in the column list. @p6 (course) lands
        ' in uri_rt_cd and @p4 (staff) in uri_stf_cd. The option and room are '-1', the visitor is
        ' 山田, and the deletion flag is '0'. For example, Book("0001", Day, "13:00", "14:00", 0,
        ' "321") writes a start of Day & " 13:00:00".
        Db.Exec("insert into Prinorex.TRN_SalesDetails (uri_d,uri_start,uri_end,uri_status,uri_rt_cd,uri_op_cd,uri_rm_cd,uri_stf_cd,uri_encho_cnt,uri_shimei_flg,uri_mb_cd,uri_mb_nm,uri_mb_tel,uri_mb_cel,uri_ld_cd,uri_del_flg,uri_emp_cd) " &
                "values (@p0,@p1,@p2,@p3,@p6,'-1','-1',@p4,0,'00','','山田','','',@p5,'0',0)", d, d & " " & start & ":00", d & " " & finish & ":00", status, staff, code, course)
    End Sub

    ''' <summary>Staff, start, end, status and deletion flag of a booking's rows.</summary>
    Private Shared Function Rows(ByVal code As String) As List(Of Object())
        ' The rows come ordered by staff, so index 0 is 0001 and index 1 is 0002. Each row's
        ' fields are 0 staff, 1 start, 2 end, 3 status and 4 deletion flag, which the tests index
        ' as Rows(code)(0)(3) and (4).
        Return Db.Rows("select uri_stf_cd, uri_start, uri_end, uri_status, uri_del_flg from Prinorex.TRN_SalesDetails where uri_ld_cd = @p0 order by uri_stf_cd", code)
    End Function

    Private Shared Function At(ByVal d As String, ByVal time As String) As Date
        ' This builds the Date values that the datetime columns are compared against.
        Return Date.Parse(d & " " & time)
    End Function

    ''' <summary>Shows today's whole day (Button8), so that every slot can be clicked.</summary>
    Private Shared Sub WholeToday()
        Shop.Day(Date.Today)
        Press(Function() Ui.Forms.Form1.Button8)
    End Sub

    <Fact>
    Public Sub BoardShowsStaffSlotsAndBookingsOfTheDay()
        ' Unlike Book, this row carries option '0001'. That is why a ヘッドスパ cell appears after the
        ' course, and why the end is 12:30: 60 minutes of course plus 30 of option.
        Db.Exec("insert into Prinorex.TRN_SalesDetails (uri_d,uri_start,uri_end,uri_status,uri_rt_cd,uri_op_cd,uri_rm_cd,uri_stf_cd,uri_shimei_flg,uri_mb_nm,uri_ld_cd,uri_del_flg) " &
                "values (@p0,@p1,@p2,1,'0001','0001','-1','0001','00','山田','123','0')", Day, Day & " 11:00:00", Day & " 12:30:00")
        Shop.Day(Tomorrow)
        Dim eleven = Shop.Slot("11:00")
        ' Four columns come before the first slot. Column 1 holds counts: "1名" in row 1 and "1" at
        ' the booking's slot.
        Assert.Equal(5, Shop.Slot("09:00"))
        ' From 09:00 to 20:00 at 30 minutes is 11 hours × 2 = 22 slot steps.
        Assert.Equal(Shop.Slot("09:00") + 22, Shop.Slot("20:00"))
        Assert.Equal("ミキ", Shop.Board(2, 0))
        Assert.Equal("ユイ", Shop.Board(4, 0))
        Assert.Equal("カット", Shop.Board(2, eleven))
        Assert.Equal("山田", Shop.Board(3, eleven))
        Assert.Equal("ヘッドスパ", Shop.Board(2, eleven + 1))
        Assert.Equal("1名", Shop.Board(1, 1))
        Assert.Equal("1", Shop.Board(1, eleven))
        ' Both colours are checked in row 3, the visitor row of staff 0: the cell before the
        ' booking and the booking's first cell.
        Assert.Equal(Color.LightSkyBlue, Ui.Eval(Function() Grid().Rows(3).Cells(eleven - 1).Style.BackColor))
        Assert.Equal(Color.Orchid, Ui.Eval(Function() Grid().Rows(3).Cells(eleven).Style.BackColor))
    End Sub

    <Fact>
    Public Sub WholeDayBoardShowsTodayFromOpening()
        WholeToday()
        ' Opening from today with Button8 gives the same column layout as tomorrow's board.
        Assert.Equal(5, Shop.Slot("09:00"))
        Assert.Equal(Shop.Slot("09:00") + 22, Shop.Slot("20:00"))
    End Sub

    <Fact>
    Public Sub HoursFromTheContextMenuRebuildTheSlots()
        Shop.Hours("10:00", "12:00", "00:20")
        ' From 10:00 to 12:00 in 20-minute steps gives 7 rows, both ends included, so 12:00 sits 6
        ' columns after 10:00.
        Assert.Equal({"10:00", "10:20", "10:40", "11:00", "11:20", "11:40", "12:00"},
                     Db.Rows("select oh_time from Prinorex.MST_OfficeHours order by oh_span").Select(Function(r) CStr(r(0))).ToArray())
        Assert.Equal(Shop.Slot("10:00") + 6, Shop.Slot("12:00"))

        Ui.Messages.Clear()
        Shop.Hours("10:00", "12:00", "00:05")
        ' 5 minutes is below the 10-minute minimum. The count staying at 7 shows the previous
        ' hours were kept.
        Assert.Equal({"時間間隔の指定は１０分以上です。"}, Ui.Messages)
        Assert.Equal(7, Db.Scalar("select count(*) from Prinorex.MST_OfficeHours"))
    End Sub

    <Fact>
    Public Sub ClickingSelectsFreeSlotsAndHoldsOneBooking()
        Book("0002", Day, "11:00", "12:00", 0, "555")
        Shop.Day(Tomorrow)
        ' A click on a free cell selects it, and a second click on the same cell clears it.
        ' CountRsrv follows each click (1, then 0).
        ClickBoard(0, "10:00")
        Dim selected = Color.FromKnownColor(KnownColor.ActiveCaption)
        Assert.Equal(selected, Ui.Eval(Function() Grid().Rows(2).Cells(Shop.Slot("10:00")).Style.BackColor))
        Assert.Equal(1, Ui.Eval(Function() CountRsrv))
        ClickBoard(0, "10:00")
        Assert.Equal(0, Ui.Eval(Function() CountRsrv))
        Assert.NotEqual(selected, Ui.Eval(Function() Grid().Rows(2).Cells(Shop.Slot("10:00")).Style.BackColor))

        ' Selecting free 13:00 and then clicking the booked cell makes the booking the held one.
        ' PositionRsrv becomes its code 555, its time and staff are recorded, and the 13:00
        ' selection is dropped.
        ClickBoard(0, "13:00")
        ClickBoard(1, "11:00")
        Assert.Equal(555, Ui.Eval(Function() PositionRsrv))
        Assert.Equal("11:00", Ui.Eval(Function() RsrvTimeExec))
        Assert.Equal("0002", Ui.Eval(Function() RsrvStaffExec))
        Assert.NotEqual(selected, Ui.Eval(Function() Grid().Rows(2).Cells(Shop.Slot("13:00")).Style.BackColor))
    End Sub

    <Fact>
    Public Sub ReservingTheSelectedFreeSlotsBooksEachStaff()
        ClickBoard(0, "09:00")
        ClickBoard(1, "09:00")
        ' The handler is registered before the press, and it fills Dialog1 once the press opens
        ' it.
        Ui.OnDialog(Of Dialog1)(Sub(d)
                                    ' Index 0 picks the option, so the end is 09:00 + 60 + 30 =
                                    ' 10:30 for both staff.
                                    d.ComboBox3.SelectedIndex = 0
                                    d.TextBox2.Text = "佐藤"
                                    d.OK_Button.PerformClick()
                                End Sub)
        Press(Function() Ui.Forms.Form1.予約Button1)
        ' The table is empty before this test's booking, so the highest code is the one just
        ' written.
        Dim code = CStr(Db.Scalar("select max(uri_ld_cd) from Prinorex.TRN_SalesDetails"))
        ' One booking over two selected cells gives one row per staff member under the same code.
        Assert.Equal({New Object() {"0001", At(Day, "09:00"), At(Day, "10:30"), 0, "0"}, New Object() {"0002", At(Day, "09:00"), At(Day, "10:30"), 0, "0"}}, Rows(code))
        Assert.Equal({"0001", "0001", "佐藤"}, Db.Rows("select uri_rt_cd, uri_op_cd, uri_mb_nm from Prinorex.TRN_SalesDetails where uri_stf_cd = '0001'")(0))
        Assert.Equal("カット", Shop.Board(2, Shop.Slot("09:00")))
        Assert.Equal("ヘッドスパ", Shop.Board(4, Shop.Slot("09:30")))
        Assert.Equal("佐藤", Shop.Board(5, Shop.Slot("09:00")))
    End Sub

    <Fact>
    Public Sub ReceptionTakesWalkInsAndArrivals()
        Book("0002", Shop.Today, "15:00", "16:00", 0, "777")
        WholeToday()
        ClickBoard(0, "12:00")
        Ui.OnDialog(Of Dialog1)(Sub(d)
                                    d.TextBox2.Text = "飛込"
                                    d.OK_Button.PerformClick()
                                End Sub)
        ' Button2 on a selected free slot of today books the walk-in directly with status 1.
        Press(Function() Ui.Forms.Form1.Button2)
        Assert.Equal(1, Db.Scalar("select uri_status from Prinorex.TRN_SalesDetails where uri_mb_nm = '飛込'"))

        ' The board is turned to today again before the next click. Then Button2 on the existing
        ' booking 777 raises its status from 0 to 1.
        WholeToday()
        ClickBoard(1, "15:00")
        Press(Function() Ui.Forms.Form1.Button2)
        Assert.Equal(1, Rows("777")(0)(3))
    End Sub

    <Fact>
    Public Sub HeldBookingGoesIntoAFreeRoom()
        Shop.Room(1, "ルーム１")
        Book("0001", Shop.Today, "16:00", "17:00", 1, "888")
        Shop.Reload()
        WholeToday()
        ClickBoard(0, "16:00")
        ' After the held booking, the first cell of DataGridView1 is clicked, and Button3 assigns
        ' that room.
        Shop.Click(Function() Ui.Forms.Form1.DataGridView1, 0, 0)
        Press(Function() Ui.Forms.Form1.Button3)
        ' The room is stored as "0" for the first grid row, not as the 1 given to Shop.Room, and
        ' the status goes from 1 to 2.
        Assert.Equal({New Object() {2, "0"}}, Db.Rows("select uri_status, uri_rm_cd from Prinorex.TRN_SalesDetails where uri_ld_cd = '888'"))
        Assert.Equal("スタンバイ", Ui.Eval(Function() Ui.Forms.Form1.DataGridView1.Rows(4).Cells(1).Value))
        Assert.Equal("カット", Ui.Eval(Function() Ui.Forms.Form1.DataGridView1.Rows(0).Cells(1).Value))
    End Sub

    <Fact>
    Public Sub BlockingTheSelectedSlotsWritesCourse0000()
        ' Two separate cells of staff 0 give two separate blocks, each one slot long (30 minutes),
        ' with status -1 under course 0000.
        ClickBoard(0, "09:00", "11:00")
        Press(Function() Ui.Forms.Form1.Button4)
        Assert.Equal({New Object() {At(Day, "09:00"), At(Day, "09:30"), -1}, New Object() {At(Day, "11:00"), At(Day, "11:30"), -1}},
                     Db.Rows("select uri_start, uri_end, uri_status from Prinorex.TRN_SalesDetails where uri_rt_cd = '0000' and uri_stf_cd = '0001' order by uri_start"))
        Assert.Equal(Color.DeepSkyBlue, Ui.Eval(Function() Grid().Rows(3).Cells(Shop.Slot("09:00")).Style.BackColor))
        Assert.Equal("休憩", Shop.Board(2, Shop.Slot("11:00")))
    End Sub

    <Fact>
    Public Sub EditingTheHeldBookingRewritesIt()
        Book("0001", Day, "13:00", "14:00", 0, "321")
        Shop.Day(Tomorrow)
        ClickBoard(0, "13:00")
        Dim shown As String = Nothing
        Ui.OnDialog(Of Dialog1)(Sub(d)
                                    ' The dialog's opening values are captured first, to show that
                                    ' it opened with the held booking's visitor and times.
                                    shown = d.TextBox2.Text & " " & d.MaskedTextBox1.Text & "-" & d.MaskedTextBox2.Text
                                    d.MaskedTextBox1.Text = "14:00"
                                    d.MaskedTextBox2.Text = "15:00"
                                    d.TextBox2.Text = "田中"
                                    d.OK_Button.PerformClick()
                                End Sub)
        Press(Function() Ui.Forms.Form1.Button5)
        Assert.Equal("山田 13:00-14:00", shown)
        ' The same code keeps a single row, rewritten with the new times, instead of gaining a
        ' second row.
        Assert.Equal({New Object() {"0001", At(Day, "14:00"), At(Day, "15:00"), 0, "0"}}, Rows("321"))
        Assert.Equal("田中", Shop.Board(3, Shop.Slot("14:00")))
    End Sub

    <Fact>
    Public Sub CancelAsksWhetherToCancelTheWholeGroup()
        ' Booking 400 has one row, while 401 and 402 each have a row for both staff.
        Book("0001", Day, "13:00", "14:00", 0, "400")
        For Each code In {"401", "402"}
            Dim start = If(code = "401", "15", "17")
            Book("0001", Day, start & ":00", start & ":30", 0, code)
            Book("0002", Day, start & ":00", start & ":30", 0, code)
        Next
        Shop.Day(Tomorrow)
        ClickBoard(0, "13:00")
        Press(Function() Ui.Forms.Form1.Button6)
        ' A single-row booking is cancelled without a question, so Messages stays empty.
        Assert.Equal("1", Rows("400")(0)(4))
        Assert.Empty(Ui.Messages)

        ClickBoard(0, "15:00")
        ' The queued answer is given to the question that Button6 asks.
        Ui.Answers.Enqueue(DialogResult.No)
        Press(Function() Ui.Forms.Form1.Button6)
        ' No cancels only the clicked staff member's row: 0001 becomes "1" and 0002 stays "0".
        Assert.Equal({"1", "0"}, Rows("401").Select(Function(r) r(4)))

        ClickBoard(1, "17:00")
        Ui.Answers.Enqueue(DialogResult.Yes)
        Press(Function() Ui.Forms.Form1.Button6)
        ' Yes cancels every row of the group. Messages then holds the two questions asked for 401
        ' and 402.
        Assert.Equal({"1", "1"}, Rows("402").Select(Function(r) r(4)))
        Assert.Equal(2, Ui.Messages.Count)
        Assert.Equal("", Shop.Board(2, Shop.Slot("17:00")))
    End Sub

    <Fact>
    Public Sub UndoReplaysWhatTheLastActionStored()
        Book("0001", Day, "13:00", "14:00", 0, "500")
        Shop.Day(Tomorrow)
        ClickBoard(0, "13:00")
        Press(Function() Ui.Forms.Form1.Button6)
        ' Button7 right after the cancel sets the deletion flag back to "0", and the course shows
        ' on the board again.
        Press(Function() Ui.Forms.Form1.Button7)
        Assert.Equal("0", Rows("500")(0)(4))
        Assert.Equal("カット", Shop.Board(2, Shop.Slot("13:00")))

        ClickBoard(0, "13:00")
        ClickBoard(1, "16:00")
        ' Whatever the click on 16:00 did, Undo leaves booking 500 as it was, and a second Undo
        ' changes nothing further.
        Press(Function() Ui.Forms.Form1.Button7)
        Assert.Equal({New Object() {"0001", At(Day, "13:00"), At(Day, "14:00"), 0, "0"}}, Rows("500"))
        Press(Function() Ui.Forms.Form1.Button7)
        Assert.Equal({New Object() {"0001", At(Day, "13:00"), At(Day, "14:00"), 0, "0"}}, Rows("500"))

        ' A group with rows on the board's day and the next: the whole group is cancelled, and restored.
        Book("0001", Day, "16:00", "17:00", 0, "501")
        ' The second row is dated the day after the board's day, so it does not appear on the
        ' board that is clicked.
        Book("0002", Tomorrow.AddDays(1).ToString("yyyy/MM/dd"), "16:00", "17:00", 0, "501")
        Shop.Day(Tomorrow)
        ClickBoard(0, "16:00")
        Press(Function() Ui.Forms.Form1.Button6)
        Assert.Equal({"1", "1"}, Rows("501").Select(Function(r) r(4)))
        Press(Function() Ui.Forms.Form1.Button7)
        Assert.Equal({"0", "0"}, Rows("501").Select(Function(r) r(4)))
    End Sub

    <Fact>
    Public Sub BookingsMoveToAFreeCellOrSwapWithConfirmation()
        Book("0001", Day, "13:00", "14:00", 0, "600")
        Book("0002", Day, "17:00", "18:00", 0, "601")
        Shop.Day(Tomorrow)
        ClickBoard(0, "13:00")
        Ui.Answers.Enqueue(DialogResult.No)
        ' Answering No to the move question leaves booking 600 where it was.
        ClickBoard(1, "10:00")
        Assert.Equal({New Object() {"0001", At(Day, "13:00"), At(Day, "14:00"), 0, "0"}}, Rows("600"))

        ClickBoard(0, "13:00")
        ' With no answer queued, the move goes ahead. The booking takes staff 0002 at 10:00 and
        ' keeps its 60-minute length.
        ClickBoard(1, "10:00")
        Assert.Equal({New Object() {"0002", At(Day, "10:00"), At(Day, "11:00"), 0, "0"}}, Rows("600"))
        Assert.Equal("カット", Shop.Board(4, Shop.Slot("10:00")))

        ClickBoard(1, "10:00")
        ' Clicking a held booking and then another booking's cell swaps their times and staff.
        ClickBoard(1, "17:00")
        Assert.Equal({New Object() {"0002", At(Day, "17:00"), At(Day, "18:00"), 0, "0"}}, Rows("600"))
        Assert.Equal({New Object() {"0002", At(Day, "10:00"), At(Day, "11:00"), 0, "0"}}, Rows("601"))
        ' Messages holds the three questions: the refused move, the accepted move and the swap.
        Assert.Equal(3, Ui.Messages.Count)
    End Sub

    <Fact>
    Public Sub BlocksBefore10KeepTheirLengthWhenMovedOrSwapped()
        ' This is a 60-minute block (status -1, course 0000) starting at 09:00, next to an
        ' ordinary booking at 09:30.
        Book("0001", Day, "09:00", "10:00", -1, "699", "0000")
        Book("0002", Day, "09:30", "10:30", 0, "700")
        Shop.Day(Tomorrow)
        ClickBoard(0, "09:00")
        ClickBoard(1, "12:00")
        ' Moved to 12:00, the block still spans 60 minutes.
        Assert.Equal({New Object() {"0002", At(Day, "12:00"), At(Day, "13:00"), -1, "0"}}, Rows("699"))
        ClickBoard(1, "09:30")
        ClickBoard(1, "12:00")
        Assert.Equal({New Object() {"0002", At(Day, "12:00"), At(Day, "13:00"), 0, "0"}}, Rows("700"))
        ' In the swap, the block takes 700's place at 09:30-10:30 and still keeps its 60 minutes.
        Assert.Equal({New Object() {"0002", At(Day, "09:30"), At(Day, "10:30"), -1, "0"}}, Rows("699"))
        ' Only the confirmation questions were shown; no other message.
        Assert.Empty(Ui.Messages.Where(Function(m) Not m.Contains("実行しますか")))
    End Sub

    <Fact>
    Public Sub StartingAHeldBlockRestartsThatBlockAlone()
        ' Two blocks of one staff member under one code; then a block held and cancelled elsewhere
        ' before the start.
        Book("0001", Shop.Today, "13:00", "14:00", -1, "950", "0000")
        Book("0001", Shop.Today, "15:00", "15:30", -1, "950", "0000")
        Book("0002", Shop.Today, "13:00", "14:00", -1, "951", "0000")
        WholeToday()
        ClickBoard(0, "13:00")
        Dim pressed = Date.Now
        Press(Function() Ui.Forms.Form1.Button3)
        ' Ordered by id, row 0 is the 13:00 block, which was inserted first.
        Dim blocks = Db.Rows("select id, uri_start, uri_end from Prinorex.TRN_SalesDetails where uri_ld_cd = '950' order by id")
        ' The lower bound is one second early, so a start stored to whole seconds within the same
        ' second still passes.
        Assert.InRange(CDate(blocks(0)(1)), pressed.AddSeconds(-1), Date.Now)
        Assert.Equal(60, DateDiff(DateInterval.Minute, CDate(blocks(0)(1)), CDate(blocks(0)(2))))
        ' The second block under the same code keeps its 15:00-15:30 times.
        Assert.Equal({At(Shop.Today, "15:00"), At(Shop.Today, "15:30")}, {blocks(1)(1), blocks(1)(2)})

        WholeToday()
        ClickBoard(1, "13:00")
        ' The held block is marked deleted in the database after it was selected and before
        ' Button3 is pressed.
        Db.Exec("update Prinorex.TRN_SalesDetails set uri_del_flg = '1' where uri_ld_cd = '951'")
        Press(Function() Ui.Forms.Form1.Button3)
        ' Skip(1).Take(2) picks start and end; both are unchanged by the press.
        Assert.Equal({At(Shop.Today, "13:00"), At(Shop.Today, "14:00")}, Rows("951")(0).Skip(1).Take(2))
    End Sub

    <Fact>
    Public Sub ActionsRefuseBookingsInTheWrongStatus()
        Book("0001", Shop.Today, "13:00", "14:00", 1, "800")
        Book("0002", Shop.Today, "13:00", "14:00", 2, "801")
        WholeToday()
        ClickBoard(0, "13:00")
        ' Button2 is pressed on a booking that is already in status 1, and status 1 is what
        ' remains.
        Press(Function() Ui.Forms.Form1.Button2)
        WholeToday()
        ClickBoard(1, "13:00")
        Press(Function() Ui.Forms.Form1.Button6)
        Press(Function() Ui.Forms.Form1.Button7)
        Assert.Equal(1, Rows("800")(0)(3))
        ' Skip(3) picks status and deletion flag. Neither Button6 nor Button7 changes this
        ' status-2 booking.
        Assert.Equal({2, "0"}, Rows("801")(0).Skip(3))

        Shop.Day(Tomorrow)
        Press(Function() Ui.Forms.Form1.予約Button1)
        Press(Function() Ui.Forms.Form1.Button4)
        ' With nothing selected on tomorrow's board, neither booking nor blocking adds a row; the
        ' count stays at the two rows above.
        Assert.Equal(2, Db.Scalar("select count(*) from Prinorex.TRN_SalesDetails"))
    End Sub

    <Fact>
    Public Sub DialogComputesTheEndFromCourseAndOption()
        ClickBoard(0, "11:00")
        Dim ends As New List(Of String)
        Ui.OnDialog(Of Dialog1)(Sub(d)
                                    ends.Add(d.MaskedTextBox2.Text)
                                    d.ComboBox3.SelectedIndex = 0
                                    ends.Add(d.MaskedTextBox2.Text)
                                    d.Cancel_Button.PerformClick()
                                End Sub)
        Press(Function() Ui.Forms.Form1.予約Button1)
        ' The end starts at 11:00 + 60 minutes of course = 12:00. Choosing the option adds 30
        ' minutes, giving 12:30.
        Assert.Equal({"12:00", "12:30"}, ends)
    End Sub

    <Fact>
    Public Sub DialogFindsPicksAndRegistersVisitors()
        ' BP000002 is left out on purpose, for the code check at the end.
        Db.Exec("insert into Prinorex.TBL_Visitor (mb_cd,mb_name,mb_furigana,mb_tel,mb_cel,mb_del_flg,mb_emp_cd) values ('BP000001','鈴木花子','スズキハナコ','090-1111-2222','','0',0)")
        Db.Exec("insert into Prinorex.TBL_Visitor (mb_cd,mb_name,mb_furigana,mb_tel,mb_cel,mb_del_flg,mb_emp_cd) values ('BP000003','高橋','タカハシ','03-3333-4444','','0',0)")
        ClickBoard(0, "11:00")
        Dim found As New List(Of String)
        Ui.OnDialog(Of Dialog1)(Sub(d)
                                    d.TextBox2.Text = "スズキ"
                                    d.Button1.PerformClick()
                                    found.AddRange(d.ListBox1.Items.Cast(Of String))
                                    d.Button3.PerformClick()
                                    ' "0003" in the code box finds BP000003, so a search by number
                                    ' needs only the trailing digits.
                                    d.TextBox1.Text = "0003"
                                    d.Button1.PerformClick()
                                    found.AddRange(d.ListBox1.Items.Cast(Of String))
                                    d.ListBox1.SelectedIndex = 0
                                    ' ListBox has no PerformClick, and Control.OnClick is
                                    ' protected, so it is called through reflection to raise
                                    ' Click.
                                    GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(d.ListBox1, {EventArgs.Empty})
                                    found.Add(d.TextBox1.Text & " " & d.TextBox2.Text)
                                    d.Button3.PerformClick()
                                    ' Button3 clears both text boxes and the list, which gives ""
                                    ' & "" & 0.
                                    found.Add(d.TextBox1.Text & d.TextBox2.Text & d.ListBox1.Items.Count)
                                    d.TextBox2.Text = "伊藤"
                                    d.Button2.PerformClick()
                                    d.Cancel_Button.PerformClick()
                                End Sub)
        Press(Function() Ui.Forms.Form1.予約Button1)
        Assert.Equal({"鈴木花子", "高橋", "BP000003 高橋", "0"}, found)
        ' BP000002 is gone from the table: the new code follows the highest one, not the row count.
        Assert.Equal({"BP000004", "伊藤", "0"}, Db.Rows("select mb_cd, mb_name, mb_del_flg from Prinorex.TBL_Visitor where mb_name = '伊藤'")(0))
        ' Cancel was pressed, so no booking row was written.
        Assert.Equal(0, Db.Scalar("select count(*) from Prinorex.TRN_SalesDetails"))
    End Sub

    <Fact>
    Public Sub DialogPicksAVisitorStoredWithoutAPhone()
        ' mb_tel and mb_cel are left out of the insert, so this visitor has no phone value stored.
        Db.Exec("insert into Prinorex.TBL_Visitor (mb_cd,mb_name,mb_furigana,mb_sex,mb_area,mb_address1,mb_address2,mb_mail,mb_hair,mb_skin,mb_allergy,mb_notice,mb_del_flg,mb_emp_cd) " &
                "values ('BP000001','佐藤恵','さとうめぐみ','1','-1','','','','-1','-1','-1','','0',0)")
        ClickBoard(0, "11:00")
        Dim picked() As String = Nothing
        Ui.OnDialog(Of Dialog1)(Sub(d)
                                    d.TextBox2.Text = "佐藤"
                                    d.Button1.PerformClick()
                                    d.ListBox1.SelectedIndex = 0
                                    GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(d.ListBox1, {EventArgs.Empty})
                                    ' The mask's spaces and hyphens are trimmed, so an empty phone
                                    ' reads as "".
                                    picked = {d.TextBox1.Text, d.TextBox2.Text, d.MaskedTextBox3.Text.Trim(" "c, "-"c)}
                                    d.OK_Button.PerformClick()
                                End Sub)
        Press(Function() Ui.Forms.Form1.予約Button1)
        Assert.Equal({"BP000001", "佐藤恵", ""}, picked)
        Assert.Equal("BP000001", Db.Scalar("select uri_mb_cd from Prinorex.TRN_SalesDetails where uri_del_flg = '0'"))
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub DialogBeepsAndSavesNothingOnABadlyFormedTime()
        ClickBoard(0, "11:00")
        Dim stillOpen As Boolean
        Ui.OnDialog(Of Dialog1)(Sub(d)
                                    d.MaskedTextBox2.Text = ""
                                    d.OK_Button.PerformClick()
                                    ' Visible is read after OK, so it shows that the dialog stayed
                                    ' open on the emptied end time.
                                    stillOpen = d.Visible
                                    d.Cancel_Button.PerformClick()
                                End Sub)
        Press(Function() Ui.Forms.Form1.予約Button1)
        Assert.True(stillOpen)
        Assert.Equal(0, Db.Scalar("select count(*) from Prinorex.TRN_SalesDetails"))
    End Sub

End Class
