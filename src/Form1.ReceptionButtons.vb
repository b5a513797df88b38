' Runs the reception screen's live room board and its booking buttons. Timer1 polls sales-detail
' rows for each of 64 rooms, colours and fills that room's pair of grid columns with time left or
' overrun, and moves rows from status 5 to 6 and from 9 to 8. Timer2 reloads the second grid. The
' three buttons either open Dialog1 or update the booking that covers the selected time slot.
' CountRsrv, ProcFlag, CountRoom and DayNowPastFuture decide which action a button may take, and a
' finished action resets them. Before each update, UndoBuffer(0) receives a statement that
' reverses it.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared with upper bound 256, so it holds 257 entries, indices 0 to 256.
    ''' </summary>
    Private StaffPosition(256) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Doubles each apostrophe so the text can sit inside a single-quoted SQL literal, for example
    ''' O'Neil becomes O''Neil. Nothing and DBNull both give an empty string. The UndoBuffer
    ''' statements are stored as plain text rather than as parameterised commands, so they are built
    ''' with this.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Resets selection state before a new grid selection. ReDim Preserve can only change the last
    ''' dimension, so RsrvTable and StatusTable must already have a first bound of 256. RsrvTime and
    ''' RsrvStaff are cleared. CountRoom = -1 marks that no room is chosen.
    ''' </summary>
    Public Sub DataGridSelectStart()
        ReDim Preserve RsrvTable(256, 256)
        ReDim Preserve StatusTable(256, 256)
        ReDim RsrvTime(256)
        ReDim RsrvStaff(256)
        CountRsrv = 0
        CountRoom = -1
        ProcFlag = 0
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim Counter As Integer               '部屋の表示を更新する
        Dim DateDiffCounter As Long
        Dim hourD As Integer
        Dim minD As Integer
        Dim RoomStaffUse As String

        ' Room index Counter owns grid columns Counter*2 and Counter*2+1, so rooms 0 to 63 cover
        ' columns 0 to 127.
        For Counter = 0 To 63

            ' Rooms without staff are skipped and their cells are left unchanged.
            If RoomStaff(Counter) <> "" Then

                ' Rows are matched by staff code, by the room's RsrvRoom value as the ld code, and
                ' by the room index as text. Each room opens its own reader and closes it at the
                ' end of the loop body.
                strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_del_flg = '0'" & " and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"

                SQL3cmd = New SqlClient.SqlCommand
                SQL3cmd.CommandText = strXQuery
                SQL3cmd.Connection = SQL3cnn
                SQL3cmd.Parameters.AddWithValue("@stf", RoomStaff(Counter))
                SQL3cmd.Parameters.AddWithValue("@ld", If(RsrvRoom(Counter), ""))
                SQL3cmd.Parameters.AddWithValue("@rm", CStr(Counter))
                SQL3rdr = SQL3cmd.ExecuteReader
                While SQL3rdr.Read = True
                    RoomStaffUse = SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_rt_cd"))
                    If SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_status")) = 3 Then
                        ' Seconds from now until uri_end: positive while time remains, negative
                        ' once it has passed.
                        DateDiffCounter = DateDiff(DateInterval.Second, Now, DateTime.Parse(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_end"))))
                        If DateDiffCounter <= 5 Then
                            ' The top cell turns red within 5 seconds of the end or after it. The
                            ' system beep only sounds inside a ±15 second window around the end,
                            ' so it plays on a few ticks rather than forever. Example: end at
                            ' 12:00:00 and now 11:59:50 gives 10, so the room beeps and turns red.
                            If (DateDiffCounter < 315 And DateDiffCounter > 285) Or (DateDiffCounter < 15 And DateDiffCounter > -15) Then
                                My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Asterisk)
                            End If
                            DataGridView1.Rows(0).Cells(Counter * 2).Style = CcellstyleRed
                        End If
                        ' Integer division truncates toward zero: 125 s becomes 2 minutes, and -90
                        ' s becomes -1.
                        DateDiffCounter = DateDiffCounter \ 60
                        If DateDiffCounter <= 0 Then
                            DataGridView1.Rows(4).Cells(Counter * 2 + 1).Style = CcellstyleWhiteCharRed
                            ' An overrun is shown in red as 1440 minus the negative minutes. For
                            ' example, -30 gives 1470, which is hour 24 and minute 30. TimeSerial
                            ' rolls that over, so the cell reads "00:30", the overrun length.
                            ' Exactly 0 gives "00:00".
                            DateDiffCounter = 1440 - DateDiffCounter
                            hourD = ((DateDiffCounter \ 60))
                            minD = (DateDiffCounter Mod 60)
                        Else
                            DataGridView1.Rows(4).Cells(Counter * 2 + 1).Style = CcellstyleWhite
                            ' Time remaining as HH:mm, for example 95 minutes gives 1 h 35 min,
                            ' shown as "01:35".
                            hourD = ((DateDiffCounter \ 60))
                            minD = (DateDiffCounter Mod 60)
                        End If

                        DataGridView1.Rows(4).Cells(Counter * 2 + 1).Value = Format(TimeSerial(hourD, minD, 0), "HH:mm")
                    End If

                    ' Three minutes or more after the end, a status 5 row advances to 6 and the
                    ' room shows the fixed text label in white on red. The update goes through
                    ' SQL2cnn because SQL3rdr still holds SQL3cnn open, and a SqlConnection
                    ' normally allows only one open reader.
                    If SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_status")) = 5 Then
                        DateDiffCounter = DateDiff(DateInterval.Minute, DateTime.Parse(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_end"))), Now)
                        If DateDiffCounter >= 3 Then
                            ' The filter is room, staff and ld, not the row id, so every matching
                            ' undeleted row for this room changes.
                            strXQuery = "update Prinorex.TRN_SalesDetails set uri_status = 6 where uri_del_flg = '0'" & " and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"
                            SQL2cmd = New SqlClient.SqlCommand
                            SQL2cmd.CommandText = strXQuery
                            SQL2cmd.Connection = SQL2cnn
                            SQL2cmd.Parameters.AddWithValue("@stf", RoomStaff(Counter))
                            SQL2cmd.Parameters.AddWithValue("@ld", If(RsrvRoom(Counter), ""))
                            SQL2cmd.Parameters.AddWithValue("@rm", CStr(Counter))
                            SQL2cmd.ExecuteNonQuery()
                            SQL2cmd.Dispose()
                            DataGridView1.Rows(0).Cells(Counter * 2).Style = CcellstyleRed
                            DataGridView1.Rows(4).Cells(Counter * 2 + 1).Style = CcellstyleWhite
                            DataGridView1.Rows(4).Cells(Counter * 2 + 1).Value = "部屋セット"
                        End If
                    End If

                    ' A status 9 row becomes 8 twenty seconds after its end, or at once if its end
                    ' is still in the future (negative difference). The room's ten cells are then
                    ' blanked and the styles reset to white.
                    If SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_status")) = 9 Then
                        DateDiffCounter = DateDiff("s", DateTime.Parse(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("uri_end"))), Now)
                        If DateDiffCounter >= 20 Or DateDiffCounter < 0 Then
                            strXQuery = "update Prinorex.TRN_SalesDetails set uri_status = 8 where uri_del_flg = '0'" & " and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"
                            SQL2cmd = New SqlClient.SqlCommand
                            SQL2cmd.CommandText = strXQuery
                            SQL2cmd.Connection = SQL2cnn
                            SQL2cmd.Parameters.AddWithValue("@stf", RoomStaff(Counter))
                            SQL2cmd.Parameters.AddWithValue("@ld", If(RsrvRoom(Counter), ""))
                            SQL2cmd.Parameters.AddWithValue("@rm", CStr(Counter))
                            SQL2cmd.ExecuteNonQuery()
                            SQL2cmd.Dispose()

                            DataGridView1.Rows(0).Cells(Counter * 2).Style = CcellstyleWhite
                            DataGridView1.Rows(0).Cells(Counter * 2 + 1).Value = ""
                            DataGridView1.Rows(1).Cells(Counter * 2).Value = ""
                            DataGridView1.Rows(1).Cells(Counter * 2 + 1).Value = ""
                            DataGridView1.Rows(2).Cells(Counter * 2).Value = ""
                            DataGridView1.Rows(2).Cells(Counter * 2 + 1).Value = ""
                            DataGridView1.Rows(3).Cells(Counter * 2).Value = ""
                            DataGridView1.Rows(3).Cells(Counter * 2 + 1).Value = ""
                            DataGridView1.Rows(4).Cells(Counter * 2).Value = ""
                            DataGridView1.Rows(4).Cells(Counter * 2 + 1).Value = ""
                            DataGridView1.Rows(4).Cells(Counter * 2 + 1).Style = CcellstyleWhite

                        End If
                    End If
                End While
                SQL3rdr.Close()
                SQL3cmd.Dispose()
            End If
        Next Counter

    End Sub

    ''' <summary>
    ''' Reloads the second grid on each tick. The buttons stop this timer while Dialog1 is shown so
    ''' the grid is not rebuilt underneath the dialog.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Call DataGrid2Load()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 予約Button1.Click


        ' The dialog opens only when something is selected in mode 1 and the viewed day is today
        ' or later. RsrvFreeFlag = 0 sets the dialog mode that Button2 sets to 1. Any other state
        ' only plays the error sound.
        If CountRsrv > 0 And ProcFlag = 1 And DayNowPastFuture >= 0 Then
            RsrvFreeFlag = 0
            Timer2.Stop()
            Dialog1.StartPosition = FormStartPosition.Manual
            Dialog1.Location = New Point(128, 192)
            Dialog1.ShowDialog()
            Timer2.Start()
            ProcFlag = 0
        Else
            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Hand)
        End If

    End Sub

    ''' <summary>
    ''' Handles two modes: ProcFlag 1 opens Dialog1 for free-slot booking, and ProcFlag 2 with
    ''' exactly one selection changes the status of the booking under the chosen slot. Both work
    ''' only for today.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click '空き捜しビュウのＯＫボタン

        Dim DateKey As DateTime
        Dim DateKey10 As DateTime

        ' Keeps existing entries and guarantees the upper bound of 256 before any later code
        ' indexes into the array.
        ReDim Preserve RsrvStaff(256)

        If CountRsrv > 0 And ProcFlag = 1 And DayNowPastFuture = 0 Then
            RsrvFreeFlag = 1
            Timer2.Stop()
            Dialog1.StartPosition = FormStartPosition.Manual
            Dialog1.Location = New Point(128, 192)
            Dialog1.ShowDialog()
            Timer2.Start()
            ProcFlag = 0
        ElseIf CountRsrv = 1 And ProcFlag = 2 And DayNowPastFuture = 0 Then
            ' Builds the slot from ForwardDate's date and RsrvTimeExec. For example, "14:30" gives
            ' DateKey 14:30:00 and DateKey10 14:39:00. A booking matches if it contains either the
            ' first or the last minute of that 10-minute slot.
            DateKey = DateTime.Parse(FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & RsrvTimeExec & ":00")
            DateKey10 = DateAdd(DateInterval.Minute, 9, DateKey)
            strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_del_flg = '0'" & " and uri_stf_cd = @stf and uri_ld_cd = @ld and ((uri_start <= @k1 and @k1 <= uri_end) or (uri_start <= @k10 and @k10 <= uri_end)) "
            SQL1cmd = New SqlClient.SqlCommand
            SQL1cmd.CommandText = strXQuery
            SQL1cmd.Connection = SQL1cnn
            SQL1cmd.Parameters.AddWithValue("@stf", If(RsrvStaffExec, ""))
            SQL1cmd.Parameters.AddWithValue("@ld", CStr(PositionRsrv))
            SQL1cmd.Parameters.AddWithValue("@k1", DateKey.ToString("yyyy/MM/dd HH:mm:ss"))
            SQL1cmd.Parameters.AddWithValue("@k10", DateKey10.ToString("yyyy/MM/dd HH:mm:ss"))
            SQL1rdr = SQL1cmd.ExecuteReader
            ' Only the first returned row is checked. With no row, nothing changes and the
            ' selection state is kept.
            If SQL1rdr.Read = True Then
                ' Only a non-"0000" course at status 0 is advanced to status 1. Anything else
                ' plays the error sound and restores the grid.
                If SQL1rdr.GetValue(SQL1rdr.GetOrdinal("uri_rt_cd")) <> "0000" And SQL1rdr.GetValue(SQL1rdr.GetOrdinal("uri_status")) = 0 Then

                    ' The undo statement uses the same staff, ld and slot filter to put the status
                    ' back to 0. UndoBuffer(1) is emptied so that no earlier second step is left
                    ' in it.
                    UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_status = 0 where uri_del_flg = '0'" & " and uri_stf_cd = '" & SqlLiteral(RsrvStaffExec) & "' and uri_ld_cd = '" & SqlLiteral(PositionRsrv) & "' and ((uri_start <= '" & DateKey.ToString("yyyy/MM/dd HH:mm:ss") & "' and '" & DateKey.ToString("yyyy/MM/dd HH:mm:ss") & "' <= uri_end) or (uri_start <= '" & DateKey10.ToString("yyyy/MM/dd HH:mm:ss") & "' and '" & DateKey10.ToString("yyyy/MM/dd HH:mm:ss") & "' <= uri_end)) "
                    UndoBuffer(1) = ""
                    strXQuery = "update Prinorex.TRN_SalesDetails set uri_status = 1 where uri_del_flg = '0'" & " and uri_stf_cd = @stf and uri_ld_cd = @ld and ((uri_start <= @k1 and @k1 <= uri_end) or (uri_start <= @k10 and @k10 <= uri_end)) "

                    SQL3cmd = New SqlClient.SqlCommand
                    SQL3cmd.CommandText = strXQuery
                    SQL3cmd.Connection = SQL3cnn
                    SQL3cmd.Parameters.AddWithValue("@stf", If(RsrvStaffExec, ""))
                    SQL3cmd.Parameters.AddWithValue("@ld", CStr(PositionRsrv))
                    SQL3cmd.Parameters.AddWithValue("@k1", DateKey.ToString("yyyy/MM/dd HH:mm:ss"))
                    SQL3cmd.Parameters.AddWithValue("@k10", DateKey10.ToString("yyyy/MM/dd HH:mm:ss"))
                    SQL3cmd.ExecuteNonQuery()
                    SQL3cmd.Dispose()

                    ' After the update, the grid is reloaded and the selection state is cleared so
                    ' the next click starts fresh.
                    DataGrid2Load()
                    CountRsrv = 0
                    CountRoom = -1
                    Timer2.Start()
                    ProcFlag = 0

                Else
                    My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Hand)
                    Call DataGrid2Load()
                    ' Setting CurrentCell scrolls the grid back to the previous position, and the
                    ' Nothing that follows removes the highlight.
                    DataGridView2.CurrentCell = DataGridView2.Rows(ReturnRow).Cells(ReturnColumn)
                    DataGridView2.CurrentCell = Nothing
                End If
            End If
            SQL1rdr.Close()
            SQL1cmd.Dispose()
        Else
            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Hand)
        End If
    End Sub

    ''' <summary>
    ''' Starts the booking under the selected slot. A "0000" course keeps its length and is shifted
    ''' to start now. Any other course needs a chosen free room, gets status 2, a new start and end,
    ''' and that room's code.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim DateKey As DateTime
        Dim DateKey10 As DateTime
        Dim CheckRoomCd As String
        Dim CheckRoomStart As String
        Dim CheckRoomEnd As String
        Dim CheckRoomEncho As Integer
        Dim CheckRoomID As Integer
        Dim CheckEnchoMinute As Integer

        ReDim Preserve RsrvStaff(256)

        If PositionRsrv > 0 And CountRsrv = 1 And ProcFlag = 2 And DayNowPastFuture = 0 Then
            DateKey = DateTime.Parse(FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & RsrvTimeExec & ":00")
            ' Same 10-minute slot window as Button2, for example 14:30:00 to 14:39:00.
            DateKey10 = DateAdd(DateInterval.Minute, 9, DateKey)

            strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_del_flg = '0'" & " and uri_stf_cd = @stf and uri_ld_cd = @ld and ((uri_start <= @k1 and @k1 <= uri_end) or (uri_start <= @k10 and @k10 <= uri_end)) "

            SQL2cmd = New SqlClient.SqlCommand
            SQL2cmd.CommandText = strXQuery
            SQL2cmd.Connection = SQL2cnn
            SQL2cmd.Parameters.AddWithValue("@stf", If(RsrvStaffExec, ""))
            SQL2cmd.Parameters.AddWithValue("@ld", CStr(PositionRsrv))
            SQL2cmd.Parameters.AddWithValue("@k1", DateKey.ToString("yyyy/MM/dd HH:mm:ss"))
            SQL2cmd.Parameters.AddWithValue("@k10", DateKey10.ToString("yyyy/MM/dd HH:mm:ss"))
            SQL2rdr = SQL2cmd.ExecuteReader
            ' CheckRoomCd stays empty when no booking row matches.
            CheckRoomCd = ""
            If SQL2rdr.Read = True Then
                CheckRoomID = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("id"))
                CheckRoomStart = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_start"))
                CheckRoomEnd = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_end"))
                CheckRoomCd = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_rt_cd"))
                ' uri_encho_cnt is the extension count. Each extension adds 10 minutes below.
                CheckRoomEncho = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_encho_cnt"))
            End If
            SQL2rdr.Close()
            SQL2cmd.Dispose()

            ' Course length comes from rt_time plus 10 minutes per extension, for example 60 +
            ' 2×10 = 80 minutes. If no course row is found, CheckEnchoMinute keeps its initial 0.
            strXQuery = "select * from Prinorex.MST_Course where rt_cd = @rt"
            SQL2cmd = New SqlClient.SqlCommand
            SQL2cmd.CommandText = strXQuery
            SQL2cmd.Connection = SQL2cnn
            SQL2cmd.Parameters.AddWithValue("@rt", If(CheckRoomCd, ""))
            SQL2rdr = SQL2cmd.ExecuteReader
            If SQL2rdr.Read = True Then
                CheckEnchoMinute = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_time"))
                CheckEnchoMinute = CheckEnchoMinute + (CheckRoomEncho * 10)
            End If
            SQL2rdr.Close()
            SQL2cmd.Dispose()
            ' Cleared so that, if no update runs below, no undo from an earlier action remains.
            UndoBuffer(0) = ""

            ' For a "0000" course the length is the booking's own span, for example 14:00–15:30
            ' gives 90 minutes, so it becomes now to now + 90. The undo statement restores the
            ' original start and end by id.
            If String.Compare(CheckRoomCd, "0000") = 0 Then
                UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_start = '" & (DateTime.Parse(CheckRoomStart)).ToString("yyyy/MM/dd HH:mm:ss") & "' , " & "uri_end = '" & (DateTime.Parse(CheckRoomEnd)).ToString("yyyy/MM/dd HH:mm:ss") & "' " & "where id = " & CheckRoomID & " "
                UndoBuffer(1) = ""
                CheckEnchoMinute = DateDiff(DateInterval.Minute, DateTime.Parse(CheckRoomStart), DateTime.Parse(CheckRoomEnd))
                strXQuery = "update Prinorex.TRN_SalesDetails set uri_start = @st , " & "uri_end = @en where uri_del_flg = '0'" & " and uri_stf_cd = @stf and uri_ld_cd = @ld and id = @id"
                SQL3cmd = New SqlClient.SqlCommand
                SQL3cmd.CommandText = strXQuery
                SQL3cmd.Connection = SQL3cnn
                SQL3cmd.Parameters.AddWithValue("@st", Now.ToString("yyyy/MM/dd HH:mm:ss"))
                SQL3cmd.Parameters.AddWithValue("@en", (DateAdd(DateInterval.Minute, CheckEnchoMinute, Now)).ToString("yyyy/MM/dd HH:mm:ss"))
                SQL3cmd.Parameters.AddWithValue("@stf", If(RsrvStaffExec, ""))
                SQL3cmd.Parameters.AddWithValue("@ld", CStr(PositionRsrv))
                SQL3cmd.Parameters.AddWithValue("@id", CheckRoomID)
                SQL3cmd.ExecuteNonQuery()
                SQL3cmd.Dispose()

            ElseIf CountRoom <> -1 Then
                If RsrvRoom(CountRoom) = 0 Then
                    ' Puts back the style saved for the room cell that was highlighted when it was
                    ' chosen.
                    DataGridView1.CurrentCell = Nothing
                    DataGridView1.Rows(ReturnRow1).Cells(ReturnColumn1).Style = ReturnCcellstyle1
                    ' The slot query runs again to read the full row, because the first reader was
                    ' already closed.
                    strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_del_flg = '0'" & " and uri_stf_cd = @stf and uri_ld_cd = @ld and ((uri_start <= @k1 and @k1 <= uri_end) or (uri_start <= @k10 and @k10 <= uri_end)) "
                    SQL2cmd = New SqlClient.SqlCommand
                    SQL2cmd.CommandText = strXQuery
                    SQL2cmd.Connection = SQL2cnn
                    SQL2cmd.Parameters.AddWithValue("@stf", If(RsrvStaffExec, ""))
                    SQL2cmd.Parameters.AddWithValue("@ld", CStr(PositionRsrv))
                    SQL2cmd.Parameters.AddWithValue("@k1", DateKey.ToString("yyyy/MM/dd HH:mm:ss"))
                    SQL2cmd.Parameters.AddWithValue("@k10", DateKey10.ToString("yyyy/MM/dd HH:mm:ss"))
                    SQL2rdr = SQL2cmd.ExecuteReader
                    If SQL2rdr.Read = True Then
                        ' Only status 0 or 1 may be started. Example: now 14:05 with 80 course
                        ' minutes writes start 14:05, end 15:25, status 2 and the chosen room
                        ' index as uri_rm_cd.
                        If SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_status")) = 0 Or SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_status")) = 1 Then

                            ' The undo statement restores the previous status, start, end and room
                            ' code by row id.
                            UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_status = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_status")) & " , " & "uri_start = '" & (DateTime.Parse(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_start")))).ToString("yyyy/MM/dd HH:mm:ss") & "' , " & "uri_end = '" & (DateTime.Parse(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_end")))).ToString("yyyy/MM/dd HH:mm:ss") & "' , " & "uri_rm_cd = '" & SqlLiteral(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_rm_cd"))) & "' " & "where id = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("id")) & " "
                            UndoBuffer(1) = ""
                            strXQuery = "update Prinorex.TRN_SalesDetails set uri_status = 2 , uri_start = @st , uri_end = @en, uri_rm_cd = @rmcd where uri_del_flg = '0'" & " and uri_stf_cd = @stf and uri_ld_cd = @ld and ((uri_start <= @k1 and @k1 <= uri_end) or (uri_start <= @k10 and @k10 <= uri_end)) "
                            SQL3cmd = New SqlClient.SqlCommand
                            SQL3cmd.CommandText = strXQuery
                            SQL3cmd.Connection = SQL3cnn
                            SQL3cmd.Parameters.AddWithValue("@st", Now.ToString("yyyy/MM/dd HH:mm:ss"))
                            SQL3cmd.Parameters.AddWithValue("@en", (DateAdd(DateInterval.Minute, CheckEnchoMinute, Now)).ToString("yyyy/MM/dd HH:mm:ss"))
                            SQL3cmd.Parameters.AddWithValue("@rmcd", CStr(CountRoom))
                            SQL3cmd.Parameters.AddWithValue("@stf", If(RsrvStaffExec, ""))
                            SQL3cmd.Parameters.AddWithValue("@ld", CStr(PositionRsrv))
                            SQL3cmd.Parameters.AddWithValue("@k1", DateKey.ToString("yyyy/MM/dd HH:mm:ss"))
                            SQL3cmd.Parameters.AddWithValue("@k10", DateKey10.ToString("yyyy/MM/dd HH:mm:ss"))
                            SQL3cmd.ExecuteNonQuery()
                            SQL3cmd.Dispose()
                        Else
                            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Hand)
                        End If
                    End If
                    SQL2rdr.Close()
                    SQL2cmd.Dispose()
                Else
                    My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Hand)
                End If
            End If

            ' Runs after every branch inside the gate, including failed checks: both grids reload
            ' and all selection markers, RoomPosition included, are reset.
            Call DataGrid1Load()
            Call DataGrid2Load()
            CountRsrv = 0
            CountRoom = -1
            RoomPosition = -1
            Timer2.Start()
            ProcFlag = 0
        Else
            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Hand)
        End If

    End Sub
End Class
