' Handles clicks on the booking board grid. Row 0 holds each column's time label, and each staff
' member owns two grid rows starting at row 2, so a cell maps to slot index ColumnIndex - 2 and
' staff index Int((RowIndex - 2) / 2). Clicking a cell whose RsrvTable value is 1 or 2 toggles
' that slot in a running list of picked slots; if a reservation was picked on the previous click,
' it instead offers to move that reservation there. Clicking any other nonzero value picks that
' reservation, or offers to swap it with a different one already picked. State carries between
' clicks in form fields: ClickPosition marks picks (1 for a slot, 2 for a reservation),
' StatusTable gives each reservation's colour, and RsrvTime, RsrvStaff, CountRsrv, RsrvTimeExec,
' RsrvStaffExec, PositionRsrv and ProcFlag record what is held. Confirmed moves and swaps read
' rows through SQL2cnn, write through SQL3cnn, store undo statements in UndoBuffer and then call
' DataGrid2Load to redraw the board.
Imports System.Data.SqlClient

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs once per mouse click and walks the grid's selected cells. Each accepted cell is
    ''' compared against the whole pick grid, 144 slot columns by 256 staff rows, so the earlier
    ''' pick decides whether this click selects, deselects, moves or swaps. A confirmed move or swap
    ''' leaves the handler right after the redraw, so no remaining selected cells are processed.
    ''' </summary>
    Private Sub DataGridView2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView2.MouseClick

        ' Search window for a reservation lookup: WrkDatetime is a slot's start on ForwardDate and
        ' PrmDatetimeEnd lies 9 minutes later; both are reassigned for each lookup and update.
        Dim WrkDatetime As DateTime
        Dim PrmDatetimeEnd As DateTime

        ' Start and end being built, first for an undo statement and then for the new reservation
        ' times.
        Dim PrmEndDateTime As DateTime
        Dim PrmStartDateTime As DateTime
        ' Row ids of the held reservation (Id) and, in a swap, the clicked one (Id2); the undo
        ' statements use them.
        Dim Id As Integer
        Dim Id2 As Integer
        Dim encho As Integer
        Dim encho2 As Integer
        ' Durations in minutes of the held reservation (proc_tm) and of its swap partner
        ' (proc_tm2).
        Dim proc_tm As Integer
        Dim proc_tm2 As Integer
        ' Set to 1 when the clicked slot must not be appended to the picked-slot list, either
        ' because it was just deselected or because a neighbouring slot on the same staff row is
        ' already picked.
        Dim Undochk As Integer

        ' Fields read from the matched TRN_SalesDetails row; DetRtCd and DetOpCd decide how the
        ' duration is worked out.
        Dim DetRtCd As String
        Dim DetOpCd As String
        Dim DetUriStart As String
        Dim DetUriEnd As String

        ' Stored start and end of the held reservation, kept as text and parsed again for both the
        ' undo statement and the swap.
        Dim SPrmEndDateTime As String
        Dim SPrmStartDateTime As String


        Undochk = 0

        ' Sets both cell tables to bounds 0 to 256 in each dimension while keeping their contents;
        ' the scans below reach slot 143 and staff 255.
        ReDim Preserve RsrvTable(256, 256)
        ReDim Preserve StatusTable(256, 256)

        For ii As Integer = 0 To sender.SelectedCells.Count - 1

            ' Example of the index mapping: row 5, column 7 gives staff index Int(3 / 2) = 1,
            ' whose rows are 4 and 5, and slot index 5, whose time label is the value in row 0 of
            ' column 7.
            If sender.SelectedCells(ii).ColumnIndex >= 4 And sender.SelectedCells(ii).RowIndex >= 2 And DayNowPastFuture >= 0 Then


                ' Values 1 and 2 in RsrvTable mark slot cells, drawn white over blue or blue over
                ' blue; this branch handles a click on such a slot.
                If (RsrvTable(sender.SelectedCells(ii).ColumnIndex - 2, Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2))) = 1 Or (RsrvTable(sender.SelectedCells(ii).ColumnIndex - 2, Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2))) = 2 Then
                    ' Scans every pick mark so that the earlier click, a slot (1) or a reservation
                    ' (2), decides what this click does.
                    For i = 0 To 143
                        For j = 0 To 255
                            If ClickPosition(i, j) = 1 Then
                                ' Clicking a slot that is already picked deselects it: its two
                                ' rows get their slot colours back and its entry leaves the list.
                                If i = sender.SelectedCells(ii).ColumnIndex - 2 And j = Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2) Then
                                    If RsrvTable(i, j) = 1 Then
                                        DataGridView2.Rows(j * 2 + 2).Cells(i + 2).Style = CcellstyleWhite
                                        DataGridView2.Rows(j * 2 + 3).Cells(i + 2).Style = CcellstyleBlue
                                    ElseIf RsrvTable(i, j) = 2 Then
                                        DataGridView2.Rows(j * 2 + 2).Cells(i + 2).Style = CcellstyleBlue
                                        DataGridView2.Rows(j * 2 + 3).Cells(i + 2).Style = CcellstyleBlue

                                    End If
                                    ClickPosition(i, j) = 0
                                    ' With one entry or none, the list is simply emptied rather
                                    ' than shifted.
                                    If CountRsrv <= 1 Then
                                        Undochk = 1
                                        CountRsrv = 0
                                        RsrvTime(0) = 0
                                        RsrvStaff(0) = 0
                                    Else
                                        ' Finds the entry with the same time label and staff code,
                                        ' then copies each later entry down one place. Example:
                                        ' entries A, B, C with B clicked end as A, C, and the
                                        ' count drops from 3 to 2.
                                        For cnt = 0 To CountRsrv - 1
                                            If RsrvTime(cnt) = DataGridView2.Rows(0).Cells(sender.SelectedCells(ii).ColumnIndex).Value And RsrvStaff(cnt) = StaffPosition(Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2)) Then
                                                Undochk = 1
                                            End If
                                            If Undochk = 1 Then
                                                RsrvTime(cnt) = RsrvTime(cnt + 1)
                                                RsrvStaff(cnt) = RsrvStaff(cnt + 1)
                                            End If
                                        Next
                                        CountRsrv = CountRsrv - 1
                                    End If
                                Else
                                    ' A picked slot directly to the right (slot + 1) or left (slot
                                    ' - 1) on the same staff row stops the clicked slot being
                                    ' added, while the neighbour stays picked.
                                    If i = sender.SelectedCells(ii).ColumnIndex - 1 And j = Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2) Then
                                        Undochk = 1
                                    ElseIf i = sender.SelectedCells(ii).ColumnIndex - 3 And j = Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2) Then
                                        Undochk = 1
                                    End If
                                End If
                            ElseIf ClickPosition(i, j) = 2 Then
                                ' A reservation was held from the previous click, so clicking a
                                ' slot now offers to move it there.
                                If RsrvTable(i, j) <> 0 Then
                                    ' Timer2 is halted while the confirmation box is open and
                                    ' started again on both answers.
                                    Timer2.Stop()
                                    If MsgBox(vbCrLf + "予約の移動を行います。" & vbCrLf + "実行しますか？" + vbCrLf, vbYesNo, "BeautyParlor") = vbYes Then
                                        ' Rebuilds the held reservation's slot time on
                                        ' ForwardDate. ParseExact needs the short date to come out
                                        ' as yyyy/MM/dd and the time label as HH:mm, otherwise it
                                        ' throws.
                                        WrkDatetime = DateTime.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & RsrvTimeExec & ":00", "yyyy/MM/dd HH:mm:ss", Nothing)
                                        ' A row matches when either end of this 9-minute window
                                        ' falls inside its start..end span. Example: held at
                                        ' 10:30, the window is 10:30 to 10:39, and a reservation
                                        ' from 10:00 to 11:00 matches because 10:30 lies inside
                                        ' it.
                                        PrmDatetimeEnd = DateAdd(DateInterval.Minute, 9, WrkDatetime)
                                        ' The lookup is limited to ForwardDate, rows with
                                        ' uri_del_flg '0', the held cell's table value as
                                        ' uri_ld_cd and the held staff code.
                                        strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_d = @uri_d and uri_del_flg = '0' and uri_ld_cd = @uri_ld_cd and uri_stf_cd = @uri_stf_cd and ((uri_start <= @wrk_start and @wrk_start <= uri_end) or (uri_start <= @wrk_end and @wrk_end <= uri_end)) "


                                        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
                                        SQL2cmd.Connection = SQL2cnn
                                        SQL2cmd.Parameters.AddWithValue("@uri_d", FormatDateTime(ForwardDate, DateFormat.ShortDate))
                                        SQL2cmd.Parameters.AddWithValue("@uri_ld_cd", PositionRsrv)
                                        ' A Nothing staff code is sent as an empty string, since a
                                        ' Nothing parameter value would be left unset for SQL
                                        ' Server.
                                        SQL2cmd.Parameters.AddWithValue("@uri_stf_cd", If(RsrvStaffExec, ""))
                                        SQL2cmd.Parameters.AddWithValue("@wrk_start", WrkDatetime.ToString("yyyy/MM/dd HH:mm:ss"))
                                        SQL2cmd.Parameters.AddWithValue("@wrk_end", PrmDatetimeEnd.ToString("yyyy/MM/dd HH:mm:ss"))
                                        ' Only the first matching row is read, and the rest of the
                                        ' move relies on the values taken from it.
                                        SQL2rdr = SQL2cmd.ExecuteReader()
                                        If SQL2rdr.Read Then
                                            Id = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("id"))
                                            SPrmStartDateTime = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_start"))
                                            SPrmEndDateTime = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_end"))
                                            DetRtCd = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_rt_cd"))
                                            DetOpCd = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_op_cd"))
                                            encho = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_encho_cnt"))

                                        End If
                                        ' The reader is closed before SQL2cnn runs its next
                                        ' command, because a connection without multiple active
                                        ' result sets allows one open reader at a time.
                                        SQL2rdr.Close()
                                        SQL2cmd.Dispose()


                                        ' Target start as text: ForwardDate's short date plus the
                                        ' time label of the clicked column.
                                        DetUriStart = FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & DataGridView2.Rows(0).Cells(sender.SelectedCells(ii).ColumnIndex).Value

                                        ' Route code "0000" keeps the stored length, end minus
                                        ' start in whole minutes. Any other code is re-timed from
                                        ' the master tables as course rt_time plus option op_time,
                                        ' and a missing master row adds 0. Example: course 60 plus
                                        ' option 15 gives 75, so a move to 11:00 ends at 12:15.
                                        If DetRtCd = "0000" Then
                                            proc_tm = DateDiff(DateInterval.Minute, DateTime.Parse(SPrmStartDateTime), DateTime.Parse(SPrmEndDateTime))
                                        Else
                                            proc_tm = 0
                                            strXQuery = "select rt_time from Prinorex.MST_Course where rt_cd = @rt_cd"
                                            SQL2cmd = New SqlClient.SqlCommand(strXQuery)
                                            SQL2cmd.Connection = SQL2cnn
                                            SQL2cmd.Parameters.AddWithValue("@rt_cd", If(DetRtCd, ""))
                                            SQL2rdr = SQL2cmd.ExecuteReader()
                                            If SQL2rdr.Read Then
                                                proc_tm = proc_tm + SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_time"))
                                            End If
                                            SQL2rdr.Close()
                                            SQL2cmd.Dispose()

                                            strXQuery = "select op_time from Prinorex.MST_Option where op_cd = @op_cd"
                                            SQL2cmd = New SqlClient.SqlCommand(strXQuery)
                                            SQL2cmd.Connection = SQL2cnn
                                            SQL2cmd.Parameters.AddWithValue("@op_cd", If(DetOpCd, ""))
                                            SQL2rdr = SQL2cmd.ExecuteReader()
                                            If SQL2rdr.Read Then
                                                proc_tm = proc_tm + SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_time"))
                                            End If
                                            SQL2rdr.Close()
                                            SQL2cmd.Dispose()

                                        End If
                                        ' Parses the stored times back so the undo statement can
                                        ' restore the reservation's old staff, start and end by
                                        ' row id.
                                        PrmStartDateTime = DateTime.Parse(SPrmStartDateTime)
                                        PrmEndDateTime = DateTime.Parse(SPrmEndDateTime)

                                        ' The undo statement is plain SQL text with the values
                                        ' written into it, keyed by Id.
                                        UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_stf_cd = " & "'" & RsrvStaffExec & "', uri_start = " & "'" & PrmStartDateTime.ToString("yyyy/MM/dd HH:mm:ss") & "', uri_end = " & "'" & PrmEndDateTime.ToString("yyyy/MM/dd HH:mm:ss") & "' where id = " & Id & " "
                                        ' An empty entry follows the last undo statement.
                                        UndoBuffer(1) = ""

                                        PrmStartDateTime = DateTime.Parse(DetUriStart)
                                        ' New end is the clicked slot time plus proc_tm. Example:
                                        ' a 45-minute reservation dropped at 14:30 ends at 15:15.
                                        PrmEndDateTime = DateAdd(DateInterval.Minute, proc_tm, DateTime.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & DataGridView2.Rows(0).Cells(sender.SelectedCells(ii).ColumnIndex).Value & ":00", "yyyy/MM/dd HH:mm:ss", Nothing))

                                        ' The update finds the row by the same date, code, staff
                                        ' and window as the lookup rather than by Id, and gives it
                                        ' the staff of the clicked row.
                                        strXQuery = "update Prinorex.TRN_SalesDetails set uri_stf_cd = @new_stf_cd, uri_start = @new_start, uri_end = @new_end where uri_d = @uri_d and uri_del_flg = '0' and uri_ld_cd = @uri_ld_cd and uri_stf_cd = @uri_stf_cd and ((uri_start <= @wrk_start and @wrk_start <= uri_end) or (uri_start <= @wrk_end and @wrk_end <= uri_end)) "

                                        SQL3cmd = New SqlClient.SqlCommand(strXQuery)
                                        SQL3cmd.Connection = SQL3cnn
                                        SQL3cmd.Parameters.AddWithValue("@new_stf_cd", If(StaffPosition(Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2)), ""))
                                        SQL3cmd.Parameters.AddWithValue("@new_start", PrmStartDateTime.ToString("yyyy/MM/dd HH:mm:ss"))
                                        SQL3cmd.Parameters.AddWithValue("@new_end", PrmEndDateTime.ToString("yyyy/MM/dd HH:mm:ss"))
                                        SQL3cmd.Parameters.AddWithValue("@uri_d", FormatDateTime(ForwardDate, DateFormat.ShortDate))
                                        SQL3cmd.Parameters.AddWithValue("@uri_ld_cd", PositionRsrv)
                                        SQL3cmd.Parameters.AddWithValue("@uri_stf_cd", If(RsrvStaffExec, ""))
                                        SQL3cmd.Parameters.AddWithValue("@wrk_start", WrkDatetime.ToString("yyyy/MM/dd HH:mm:ss"))
                                        SQL3cmd.Parameters.AddWithValue("@wrk_end", PrmDatetimeEnd.ToString("yyyy/MM/dd HH:mm:ss"))
                                        ' Writes go through SQL3cnn while lookups use SQL2cnn.
                                        SQL3cmd.ExecuteNonQuery()
                                        SQL3cmd.Dispose()

                                        ' The board is rebuilt from the database after the write,
                                        ' and the handler ends here without marking the clicked
                                        ' slot as picked.
                                        Call DataGrid2Load()

                                        Timer2.Start()
                                        Exit Sub

                                    Else
                                        ' Declining the move drops the hold: the list count
                                        ' resets, and the reservation's two rows go back to the
                                        ' status colour the pick had replaced.
                                        Timer2.Start()
                                        CountRsrv = 0

                                        If StatusTable(i, j) = RsrvStatus.Logical Then
                                            DataGridView2.Rows(j * 2 + 2).Cells(i + 2).Style = CcellstyleCyan
                                            DataGridView2.Rows(j * 2 + 3).Cells(i + 2).Style = CcellstyleCyan
                                        ElseIf StatusTable(i, j) = RsrvStatus.Cancel Then
                                            DataGridView2.Rows(j * 2 + 2).Cells(i + 2).Style = CcellstyleRed
                                            DataGridView2.Rows(j * 2 + 3).Cells(i + 2).Style = CcellstyleRed
                                        ElseIf StatusTable(i, j) = RsrvStatus.CancelAfterFixing Then
                                            DataGridView2.Rows(j * 2 + 2).Cells(i + 2).Style = CcellstyleMagenta
                                            DataGridView2.Rows(j * 2 + 3).Cells(i + 2).Style = CcellstyleMagenta
                                        ElseIf StatusTable(i, j) = RsrvStatus.Completion Then
                                            DataGridView2.Rows(j * 2 + 2).Cells(i + 2).Style = CcellstyleYellow
                                            DataGridView2.Rows(j * 2 + 3).Cells(i + 2).Style = CcellstyleYellow
                                        ElseIf StatusTable(i, j) = RsrvStatus.PointCard Then
                                            DataGridView2.Rows(j * 2 + 2).Cells(i + 2).Style = CcellstyleGreen
                                            DataGridView2.Rows(j * 2 + 3).Cells(i + 2).Style = CcellstyleGreen
                                        Else
                                            DataGridView2.Rows(j * 2 + 2).Cells(i + 2).Style = CcellstyleGray
                                            DataGridView2.Rows(j * 2 + 3).Cells(i + 2).Style = CcellstyleGray
                                        End If
                                        ' With the mark cleared, later clicks no longer see this
                                        ' reservation as held; Undochk is still 0, so the clicked
                                        ' slot is picked below with a count of 1.
                                        ClickPosition(i, j) = 0

                                    End If
                                End If
                            End If
                        Next
                    Next

                    ' When nothing blocked it, the clicked slot is marked picked, drawn in the
                    ' system style and appended to RsrvTime and RsrvStaff at index CountRsrv.
                    If Undochk = 0 Then
                        ClickPosition(sender.SelectedCells(ii).ColumnIndex - 2, Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2)) = 1
                        DataGridView2.Rows(sender.SelectedCells(ii).RowIndex).Cells(sender.SelectedCells(ii).ColumnIndex).Style = CcellstyleSystem
                        ReturnColumn = DataGridView2.FirstDisplayedScrollingColumnIndex
                        ReturnRow = DataGridView2.FirstDisplayedScrollingRowIndex
                        RsrvTime(CountRsrv) = DataGridView2.Rows(0).Cells(sender.SelectedCells(ii).ColumnIndex).Value
                        RsrvStaff(CountRsrv) = StaffPosition(Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2))
                        CountRsrv = CountRsrv + 1
                    End If

                    ' ProcFlag becomes 1 after a slot click and 2 after a reservation click;
                    ' PositionRsrv 0 means no reservation is held.
                    ProcFlag = 1
                    PositionRsrv = 0


                ElseIf (RsrvTable(sender.SelectedCells(ii).ColumnIndex - 2, Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2))) <> 0 Then
                    ' Any other nonzero value marks a reservation cell, and that value is what the
                    ' queries pass as uri_ld_cd. A value of 0 matches neither branch and the click
                    ' does nothing.
                    For i = 0 To 143
                        For j = 0 To 255
                            ' Picking a reservation drops every picked slot and repaints it in its
                            ' slot colours.
                            If (ClickPosition(i, j) = 1) Then
                                If RsrvTable(i, j) = 1 Then
                                    DataGridView2.Rows(j * 2 + 2).Cells(i + 2).Style = CcellstyleWhite
                                    DataGridView2.Rows(j * 2 + 3).Cells(i + 2).Style = CcellstyleBlue
                                ElseIf RsrvTable(i, j) = 2 Then
                                    DataGridView2.Rows(j * 2 + 2).Cells(i + 2).Style = CcellstyleBlue
                                    DataGridView2.Rows(j * 2 + 3).Cells(i + 2).Style = CcellstyleBlue
                                End If
                                ClickPosition(i, j) = 0
                            End If
                            If ClickPosition(i, j) = 2 Then
                                If RsrvTable(i, j) <> 0 Then
                                    ' A swap needs two reservations with different values.
                                    ' Clicking the held one again skips the dialog, releases it
                                    ' below and picks it afresh.
                                    If PositionRsrv <> RsrvTable(sender.SelectedCells(ii).ColumnIndex - 2, Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2)) Then
                                        Timer2.Stop()
                                        If MsgBox(vbCrLf + "予約の入れ替えを行います。" & vbCrLf + "実行しますか？" + vbCrLf, vbYesNo, "BeautyParlor") = vbYes Then

                                            ' First lookup: the held reservation, found from
                                            ' RsrvTimeExec, RsrvStaffExec and PositionRsrv exactly
                                            ' as in a move.
                                            WrkDatetime = DateTime.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & RsrvTimeExec & ":00", "yyyy/MM/dd HH:mm:ss", Nothing)
                                            PrmDatetimeEnd = DateAdd(DateInterval.Minute, 9, WrkDatetime)
                                            strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_d = @uri_d and uri_del_flg = '0' and uri_ld_cd = @uri_ld_cd and uri_stf_cd = @uri_stf_cd and ((uri_start <= @wrk_start and @wrk_start <= uri_end) or (uri_start <= @wrk_end and @wrk_end <= uri_end)) "


                                            SQL2cmd = New SqlClient.SqlCommand(strXQuery)
                                            SQL2cmd.Connection = SQL2cnn
                                            SQL2cmd.Parameters.AddWithValue("@uri_d", FormatDateTime(ForwardDate, DateFormat.ShortDate))
                                            SQL2cmd.Parameters.AddWithValue("@uri_ld_cd", PositionRsrv)
                                            SQL2cmd.Parameters.AddWithValue("@uri_stf_cd", If(RsrvStaffExec, ""))
                                            SQL2cmd.Parameters.AddWithValue("@wrk_start", WrkDatetime.ToString("yyyy/MM/dd HH:mm:ss"))
                                            SQL2cmd.Parameters.AddWithValue("@wrk_end", PrmDatetimeEnd.ToString("yyyy/MM/dd HH:mm:ss"))
                                            SQL2rdr = SQL2cmd.ExecuteReader()
                                            If SQL2rdr.Read Then
                                                Id = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("id"))
                                                SPrmStartDateTime = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_start"))
                                                SPrmEndDateTime = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_end"))
                                                DetRtCd = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_rt_cd"))
                                                DetOpCd = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_op_cd"))
                                                encho = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_encho_cnt"))

                                            End If
                                            SQL2rdr.Close()
                                            SQL2cmd.Dispose()

                                            ' Duration of the held reservation, by the same route
                                            ' code rule as the move.
                                            If DetRtCd = "0000" Then
                                                proc_tm = DateDiff(DateInterval.Minute, DateTime.Parse(SPrmStartDateTime), DateTime.Parse(SPrmEndDateTime))
                                            Else
                                                proc_tm = 0
                                                strXQuery = "select rt_time from Prinorex.MST_Course where rt_cd = @rt_cd"
                                                SQL2cmd = New SqlClient.SqlCommand(strXQuery)
                                                SQL2cmd.Connection = SQL2cnn
                                                SQL2cmd.Parameters.AddWithValue("@rt_cd", If(DetRtCd, ""))
                                                SQL2rdr = SQL2cmd.ExecuteReader()
                                                If SQL2rdr.Read Then
                                                    proc_tm = proc_tm + SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_time"))
                                                End If
                                                SQL2rdr.Close()
                                                SQL2cmd.Dispose()

                                                strXQuery = "select op_time from Prinorex.MST_Option where op_cd = @op_cd"
                                                SQL2cmd = New SqlClient.SqlCommand(strXQuery)
                                                SQL2cmd.Connection = SQL2cnn
                                                SQL2cmd.Parameters.AddWithValue("@op_cd", If(DetOpCd, ""))
                                                SQL2rdr = SQL2cmd.ExecuteReader()
                                                If SQL2rdr.Read Then
                                                    proc_tm = proc_tm + SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_time"))
                                                End If
                                                SQL2rdr.Close()
                                                SQL2cmd.Dispose()

                                            End If
                                            ' Second lookup: the clicked reservation, found by the
                                            ' clicked column's time, the clicked row's staff code
                                            ' and the clicked cell's table value, since
                                            ' PositionRsrv still belongs to the held one.
                                            WrkDatetime = DateTime.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & DataGridView2.Rows(0).Cells(sender.SelectedCells(ii).ColumnIndex).Value & ":00", "yyyy/MM/dd HH:mm:ss", Nothing)
                                            PrmDatetimeEnd = DateAdd(DateInterval.Minute, 9, WrkDatetime)

                                            strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_d = @uri_d and uri_del_flg = '0' and uri_ld_cd = @uri_ld_cd and uri_stf_cd = @uri_stf_cd and ((uri_start <= @wrk_start and @wrk_start <= uri_end) or (uri_start <= @wrk_end and @wrk_end <= uri_end)) "


                                            SQL2cmd = New SqlClient.SqlCommand(strXQuery)
                                            SQL2cmd.Connection = SQL2cnn
                                            SQL2cmd.Parameters.AddWithValue("@uri_d", FormatDateTime(ForwardDate, DateFormat.ShortDate))
                                            SQL2cmd.Parameters.AddWithValue("@uri_ld_cd", RsrvTable(sender.SelectedCells(ii).ColumnIndex - 2, Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2)))
                                            SQL2cmd.Parameters.AddWithValue("@uri_stf_cd", If(StaffPosition(Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2)), ""))
                                            SQL2cmd.Parameters.AddWithValue("@wrk_start", WrkDatetime.ToString("yyyy/MM/dd HH:mm:ss"))
                                            SQL2cmd.Parameters.AddWithValue("@wrk_end", PrmDatetimeEnd.ToString("yyyy/MM/dd HH:mm:ss"))
                                            SQL2rdr = SQL2cmd.ExecuteReader()
                                            If SQL2rdr.Read Then
                                                Id2 = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("id"))
                                                ' The second row overwrites DetUriStart, DetUriEnd,
                                                ' DetRtCd and DetOpCd; proc_tm was already computed
                                                ' from the first row's codes.
                                                DetUriStart = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_start"))
                                                DetUriEnd = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_end"))
                                                DetRtCd = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_rt_cd"))
                                                DetOpCd = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_op_cd"))
                                                encho2 = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_encho_cnt"))

                                            End If
                                            SQL2rdr.Close()
                                            SQL2cmd.Dispose()

                                            ' Duration of the clicked reservation, by the same
                                            ' route code rule.
                                            If DetRtCd = "0000" Then
                                                proc_tm2 = DateDiff(DateInterval.Minute, DateTime.Parse(DetUriStart), DateTime.Parse(DetUriEnd))
                                            Else
                                                proc_tm2 = 0
                                                strXQuery = "select rt_time from Prinorex.MST_Course where rt_cd = @rt_cd"
                                                SQL2cmd = New SqlClient.SqlCommand(strXQuery)
                                                SQL2cmd.Connection = SQL2cnn
                                                SQL2cmd.Parameters.AddWithValue("@rt_cd", If(DetRtCd, ""))
                                                SQL2rdr = SQL2cmd.ExecuteReader()
                                                If SQL2rdr.Read Then
                                                    proc_tm2 = proc_tm2 + SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_time"))
                                                End If
                                                SQL2rdr.Close()
                                                SQL2cmd.Dispose()

                                                strXQuery = "select op_time from Prinorex.MST_Option where op_cd = @op_cd"
                                                SQL2cmd = New SqlClient.SqlCommand(strXQuery)
                                                SQL2cmd.Connection = SQL2cnn
                                                SQL2cmd.Parameters.AddWithValue("@op_cd", If(DetOpCd, ""))
                                                SQL2rdr = SQL2cmd.ExecuteReader()
                                                If SQL2rdr.Read Then
                                                    proc_tm2 = proc_tm2 + SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_time"))
                                                End If
                                                SQL2rdr.Close()
                                                SQL2cmd.Dispose()

                                            End If

                                            ' UndoBuffer(0) restores the held reservation and
                                            ' UndoBuffer(1) the clicked one, each to its own old
                                            ' staff and times.
                                            PrmStartDateTime = DateTime.Parse(SPrmStartDateTime)
                                            PrmEndDateTime = DateTime.Parse(SPrmEndDateTime)
                                            UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_stf_cd = " & "'" & RsrvStaffExec & "', uri_start = " & "'" & PrmStartDateTime.ToString("yyyy/MM/dd HH:mm:ss") & "', uri_end = " & "'" & PrmEndDateTime.ToString("yyyy/MM/dd HH:mm:ss") & "' where id = " & Id & " "

                                            PrmStartDateTime = DateTime.Parse(DetUriStart)
                                            PrmEndDateTime = DateTime.Parse(DetUriEnd)
                                            UndoBuffer(1) = "update Prinorex.TRN_SalesDetails set uri_stf_cd = " & "'" & StaffPosition(Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2)) & "', uri_start = " & "'" & PrmStartDateTime.ToString("yyyy/MM/dd HH:mm:ss") & "', uri_end = " & "'" & PrmEndDateTime.ToString("yyyy/MM/dd HH:mm:ss") & "' where id = " & Id2 & " "
                                            ' The empty entry ends the two-statement undo list.
                                            UndoBuffer(2) = ""

                                            ' The held reservation takes the clicked one's start
                                            ' and keeps its own length. Example: held 10:00 to
                                            ' 11:00 under staff A, clicked 14:00 to 14:30 under
                                            ' staff B; the held one becomes 14:00 to 15:00 under
                                            ' B.
                                            PrmEndDateTime = DateAdd(DateInterval.Minute, proc_tm, PrmStartDateTime)

                                            ' The window goes back to the held slot so the update
                                            ' finds the held row at its old position.
                                            WrkDatetime = DateTime.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & RsrvTimeExec & ":00", "yyyy/MM/dd HH:mm:ss", Nothing)
                                            PrmDatetimeEnd = DateAdd(DateInterval.Minute, 9, WrkDatetime)

                                            ' After this update the held row carries the clicked
                                            ' row's staff and time, but its uri_ld_cd still
                                            ' differs from the clicked cell's value, so the second
                                            ' update cannot match it.
                                            strXQuery = "update Prinorex.TRN_SalesDetails set uri_stf_cd = @new_stf_cd, uri_start = @new_start, uri_end = @new_end where uri_d = @uri_d and uri_del_flg = '0' and uri_ld_cd = @uri_ld_cd and uri_stf_cd = @uri_stf_cd and ((uri_start <= @wrk_start and @wrk_start <= uri_end) or (uri_start <= @wrk_end and @wrk_end <= uri_end)) "


                                            SQL3cmd = New SqlClient.SqlCommand(strXQuery)
                                            SQL3cmd.Connection = SQL3cnn
                                            SQL3cmd.Parameters.AddWithValue("@new_stf_cd", If(StaffPosition(Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2)), ""))
                                            SQL3cmd.Parameters.AddWithValue("@new_start", PrmStartDateTime.ToString("yyyy/MM/dd HH:mm:ss"))
                                            SQL3cmd.Parameters.AddWithValue("@new_end", PrmEndDateTime.ToString("yyyy/MM/dd HH:mm:ss"))
                                            SQL3cmd.Parameters.AddWithValue("@uri_d", FormatDateTime(ForwardDate, DateFormat.ShortDate))
                                            SQL3cmd.Parameters.AddWithValue("@uri_ld_cd", PositionRsrv)
                                            SQL3cmd.Parameters.AddWithValue("@uri_stf_cd", If(RsrvStaffExec, ""))
                                            SQL3cmd.Parameters.AddWithValue("@wrk_start", WrkDatetime.ToString("yyyy/MM/dd HH:mm:ss"))
                                            SQL3cmd.Parameters.AddWithValue("@wrk_end", PrmDatetimeEnd.ToString("yyyy/MM/dd HH:mm:ss"))
                                            SQL3cmd.ExecuteNonQuery()
                                            SQL3cmd.Dispose()

                                            ' The clicked reservation takes the held one's
                                            ' original start and keeps its own length; in the
                                            ' example it becomes 10:00 to 10:30 under staff A.
                                            PrmStartDateTime = DateTime.Parse(SPrmStartDateTime)
                                            PrmEndDateTime = DateAdd(DateInterval.Minute, proc_tm2, PrmStartDateTime)

                                            ' The window moves to the clicked slot so the second
                                            ' update finds the clicked row, which is still
                                            ' unchanged.
                                            WrkDatetime = DateTime.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & DataGridView2.Rows(0).Cells(sender.SelectedCells(ii).ColumnIndex).Value & ":00", "yyyy/MM/dd HH:mm:ss", Nothing)
                                            PrmDatetimeEnd = DateAdd(DateInterval.Minute, 9, WrkDatetime)

                                            strXQuery = "update Prinorex.TRN_SalesDetails set uri_stf_cd = @new_stf_cd, uri_start = @new_start, uri_end = @new_end where uri_d = @uri_d and uri_del_flg = '0' and uri_ld_cd = @uri_ld_cd and uri_stf_cd = @uri_stf_cd and ((uri_start <= @wrk_start and @wrk_start <= uri_end) or (uri_start <= @wrk_end and @wrk_end <= uri_end)) "


                                            SQL3cmd = New SqlClient.SqlCommand(strXQuery)
                                            SQL3cmd.Connection = SQL3cnn
                                            SQL3cmd.Parameters.AddWithValue("@new_stf_cd", If(RsrvStaffExec, ""))
                                            SQL3cmd.Parameters.AddWithValue("@new_start", PrmStartDateTime.ToString("yyyy/MM/dd HH:mm:ss"))
                                            SQL3cmd.Parameters.AddWithValue("@new_end", PrmEndDateTime.ToString("yyyy/MM/dd HH:mm:ss"))
                                            SQL3cmd.Parameters.AddWithValue("@uri_d", FormatDateTime(ForwardDate, DateFormat.ShortDate))
                                            SQL3cmd.Parameters.AddWithValue("@uri_ld_cd", RsrvTable(sender.SelectedCells(ii).ColumnIndex - 2, Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2)))
                                            SQL3cmd.Parameters.AddWithValue("@uri_stf_cd", If(StaffPosition(Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2)), ""))
                                            SQL3cmd.Parameters.AddWithValue("@wrk_start", WrkDatetime.ToString("yyyy/MM/dd HH:mm:ss"))
                                            SQL3cmd.Parameters.AddWithValue("@wrk_end", PrmDatetimeEnd.ToString("yyyy/MM/dd HH:mm:ss"))
                                            SQL3cmd.ExecuteNonQuery()
                                            SQL3cmd.Dispose()

                                            ' Both rows are written, so the board is rebuilt and
                                            ' the handler ends.
                                            Call DataGrid2Load()

                                            Timer2.Start()
                                            Exit Sub

                                        Else
                                            ' Declining continues below: the held reservation is
                                            ' released and the clicked one becomes the new hold.
                                            Timer2.Start()

                                        End If
                                    End If

                                    ' Releases the held reservation by restoring its status colour
                                    ' and clearing its mark.
                                    If StatusTable(i, j) = RsrvStatus.Logical Then
                                        DataGridView2.Rows(j * 2 + 2).Cells(i + 2).Style = CcellstyleCyan
                                        DataGridView2.Rows(j * 2 + 3).Cells(i + 2).Style = CcellstyleCyan
                                    ElseIf StatusTable(i, j) = RsrvStatus.Cancel Then
                                        DataGridView2.Rows(j * 2 + 2).Cells(i + 2).Style = CcellstyleRed
                                        DataGridView2.Rows(j * 2 + 3).Cells(i + 2).Style = CcellstyleRed
                                    ElseIf StatusTable(i, j) = RsrvStatus.CancelAfterFixing Then
                                        DataGridView2.Rows(j * 2 + 2).Cells(i + 2).Style = CcellstyleMagenta
                                        DataGridView2.Rows(j * 2 + 3).Cells(i + 2).Style = CcellstyleMagenta
                                    ElseIf StatusTable(i, j) = RsrvStatus.Completion Then
                                        DataGridView2.Rows(j * 2 + 2).Cells(i + 2).Style = CcellstyleYellow
                                        DataGridView2.Rows(j * 2 + 3).Cells(i + 2).Style = CcellstyleYellow
                                    ElseIf StatusTable(i, j) = RsrvStatus.PointCard Then
                                        DataGridView2.Rows(j * 2 + 2).Cells(i + 2).Style = CcellstyleGreen
                                        DataGridView2.Rows(j * 2 + 3).Cells(i + 2).Style = CcellstyleGreen
                                    Else
                                        DataGridView2.Rows(j * 2 + 2).Cells(i + 2).Style = CcellstyleGray
                                        DataGridView2.Rows(j * 2 + 3).Cells(i + 2).Style = CcellstyleGray
                                    End If
                                    ClickPosition(i, j) = 0
                                End If
                            End If
                        Next
                    Next
                    ' The clicked reservation becomes the hold: its slot time, staff code and
                    ' table value are saved for the next click's move or swap, and the slot count
                    ' is set to 1.
                    ClickPosition(sender.SelectedCells(ii).ColumnIndex - 2, Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2)) = 2
                    DataGridView2.Rows(sender.SelectedCells(ii).RowIndex).Cells(sender.SelectedCells(ii).ColumnIndex).Style = CcellstyleSystem
                    ReturnColumn = DataGridView2.FirstDisplayedScrollingColumnIndex
                    ReturnRow = DataGridView2.FirstDisplayedScrollingRowIndex
                    RsrvTimeExec = DataGridView2.Rows(0).Cells(sender.SelectedCells(ii).ColumnIndex).Value
                    RsrvStaffExec = StaffPosition(Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2))
                    CountRsrv = 1
                    ProcFlag = 2
                    PositionRsrv = RsrvTable(sender.SelectedCells(ii).ColumnIndex - 2, Int(((sender.SelectedCells(ii).RowIndex) - 2) / 2))
                End If
            Else
                ' Clicks before column 4 or row 2, or while DayNowPastFuture is negative, only
                ' play the Hand system sound.
                My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Hand)
            End If
        Next

        sender.CurrentCell = Nothing

    End Sub

End Class
