' Adds, opens, cancels and undoes reservation rows in Prinorex.TRN_SalesDetails, using shared form
' state: the query text in strXQuery, the SQL2/SQL3 connections, Timer2, the UndoBuffer list and
' ProcFlag. ProcFlag sets the order of actions. Adding needs it at 1, opening or cancelling a
' selected reservation needs 2, and each of these sets it back to 0 after it runs. Before each
' data change, the statements that reverse it are stored in UndoBuffer, ended by an empty string,
' and the undo button replays them once. A refused action plays the Hand system sound instead of
' touching data.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inserts one row per selected slot, each under its own random ledger code, only when
    ''' CountRsrv &gt; 0, ProcFlag is 1 and DayNowPastFuture is not negative.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim BlockTime As Int32
        Dim LedgerCode As Long
        If CountRsrv > 0 And ProcFlag = 1 And DayNowPastFuture >= 0 Then
            strXQuery = "select rt_cd, rt_time from Prinorex.MST_Course where rt_cd = '0000'"
            SQL3cmd = New SqlClient.SqlCommand(strXQuery)
            SQL3cmd.Connection = SQL3cnn
            SQL3rdr = SQL3cmd.ExecuteReader
            ' The block length in minutes comes from course '0000'. If that row is missing,
            ' BlockTime stays 0 and each block ends at its start time.
            If SQL3rdr.Read Then BlockTime = CType(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("rt_time")), Int32)
            SQL3rdr.Close()
            SQL3cmd.Dispose()
            ' Slot i reads RsrvTime(i) and RsrvStaff(i), so both arrays must hold at least
            ' CountRsrv entries.
            For i = 0 To CountRsrv - 1
                Randomize()
                ' The ledger code is a whole number from 0 to 100000000. It goes into both the
                ' insert and its undo statement, so undo finds this row by it.
                LedgerCode = CLng(Rnd() * 100000000)
                UndoBuffer(i) = "update Prinorex.TRN_SalesDetails set uri_del_flg = '1' where uri_ld_cd = '" & LedgerCode & _
                                "' and uri_del_flg = '0' and uri_d = '" & FormatDateTime(ForwardDate, DateFormat.ShortDate) & _
                                "' and uri_stf_cd = '" & SqlLiteral(RsrvStaff(i)) & "'"
                ' Blanking the next entry keeps the undo list terminated after the last slot; the
                ' next pass overwrites it with its own statement.
                UndoBuffer(i + 1) = ""
                strXQuery = "insert into Prinorex.TRN_SalesDetails (uri_d,uri_start,uri_end,uri_status,uri_rt_cd,uri_rm_cd,uri_stf_cd,uri_encho_cnt,uri_shimei_flg,uri_mb_cd,uri_mb_nm,uri_mb_tel,uri_mb_cel,uri_ld_cd,uri_u_encho,uri_u_shimei,uri_u_course,uri_u_kingaku,uri_g_encho,uri_g_shimei,uri_g_course,uri_g_kingaku,uri_del_flg,uri_emp_cd) "
                strXQuery = strXQuery & "values ( '"
                strXQuery = strXQuery & FormatDateTime(ForwardDate, DateFormat.ShortDate) & "' , '"
                strXQuery = strXQuery & FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & RsrvTime(i) & "' , '"
                ' The end time is the slot start plus BlockTime minutes, so a start of 10:30 with
                ' BlockTime 30 ends at 11:00. ParseExact needs the short date as yyyy/MM/dd and
                ' RsrvTime as HH:mm, or it throws a FormatException.
                strXQuery = strXQuery & DateAdd(DateInterval.Minute, BlockTime, Date.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & RsrvTime(i) & ":00", "yyyy/MM/dd HH:mm:ss", Nothing)).ToString("yyyy/MM/dd HH:mm:ss") & "' , "
                ' The row goes in with status -1, rt code '0000', rm code '-1', empty mb fields,
                ' zero counts and amounts, and uri_del_flg '0'.
                strXQuery = strXQuery & "-1 , "
                strXQuery = strXQuery & "'0000' , "
                strXQuery = strXQuery & "'-1' , "
                strXQuery = strXQuery & "@StaffCd , "
                strXQuery = strXQuery & "0 , "
                strXQuery = strXQuery & "'00' , '"
                strXQuery = strXQuery & "' , '"
                strXQuery = strXQuery & "' , '"
                strXQuery = strXQuery & "' , '"
                strXQuery = strXQuery & "' , '"
                strXQuery = strXQuery & LedgerCode & "' , "
                strXQuery = strXQuery & "0 , "
                strXQuery = strXQuery & "0 , "
                strXQuery = strXQuery & "0 , "
                strXQuery = strXQuery & "0 , "
                strXQuery = strXQuery & "0 , "
                strXQuery = strXQuery & "0 , "
                strXQuery = strXQuery & "0 , "
                strXQuery = strXQuery & "0 , '"
                strXQuery = strXQuery & "0' , "
                ' ManagerCd is appended unquoted as the uri_emp_cd value.
                strXQuery = strXQuery & ManagerCd & " )"
                SQL3cmd = New SqlClient.SqlCommand(strXQuery)
                SQL3cmd.Connection = SQL3cnn
                ' A staff code of Nothing is stored as an empty string.
                SQL3cmd.Parameters.AddWithValue("@StaffCd", If(RsrvStaff(i), ""))
                SQL3cmd.ExecuteNonQuery()
                SQL3cmd.Dispose()
            Next
            DataGrid2Load()
            Timer2.Start()
            ' ProcFlag returns to 0, so this button refuses until ProcFlag is set to 1 again.
            ProcFlag = 0
        Else
            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Hand)
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Opens Dialog1 for the one selected reservation, handing over its time and staff through
        ' slot 0 of RsrvTime and RsrvStaff with RsrvFreeFlag cleared.
        If PositionRsrv > 0 And CountRsrv = 1 And ProcFlag = 2 And DayNowPastFuture >= 0 Then
            RsrvTime(0) = RsrvTimeExec
            RsrvStaff(0) = RsrvStaffExec
            RsrvFreeFlag = 0
            ' Timer2 is stopped while the modal dialog is open and restarted after it closes.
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

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim CountIDCD As Int32
        Dim StatCode As Int32
        Dim datSDT As DateTime
        Dim datEDT As DateTime
        ' Cancels by setting uri_del_flg to '1' on rows with ledger code PositionRsrv dated
        ' ForwardDate or BackwardDate.
        If (PositionRsrv > 0 And CountRsrv = 1 And ProcFlag = 2) And DayNowPastFuture >= 0 Then
            strXQuery = "select count(*) from Prinorex.TRN_SalesDetails where uri_del_flg = '0' and uri_ld_cd = " & PositionRsrv & _
                        " and ( uri_d = '" & FormatDateTime(ForwardDate, DateFormat.ShortDate) & _
                        "' or uri_d = '" & FormatDateTime(BackwardDate, DateFormat.ShortDate) & "' )"
            SQL2cmd = New SqlClient.SqlCommand(strXQuery)
            SQL2cmd.Connection = SQL2cnn
            ' A count of 0 skips the second ExecuteScalar, and CountIDCD stays 0.
            If SQL2cmd.ExecuteScalar <> 0 Then
                CountIDCD = SQL2cmd.ExecuteScalar
            End If
            SQL2cmd.Dispose()
            strXQuery = "select uri_rt_cd,uri_status from Prinorex.TRN_SalesDetails where uri_del_flg = '0' and uri_ld_cd = " & PositionRsrv & _
                        " and ( uri_d = '" & FormatDateTime(ForwardDate, DateFormat.ShortDate) & _
                        "' or uri_d = '" & FormatDateTime(BackwardDate, DateFormat.ShortDate) & "' )"
            SQL2cmd = New SqlClient.SqlCommand(strXQuery)
            SQL2cmd.Connection = SQL2cnn
            SQL2rdr = SQL2cmd.ExecuteReader
            ' Only the first matching row's status is read. With no row, StatCode stays 0.
            If SQL2rdr.Read Then
                StatCode = CType(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_status")), Int32)
            End If
            SQL2rdr.Close()
            SQL2cmd.Dispose()
            ' A status of 2 or higher blocks the cancel and plays the Hand sound.
            If StatCode < 2 Then
                If CountIDCD = 1 Then   'IDが１件しか無い
                    ' The undo statement uses the same filter with the flag values swapped, so it
                    ' revives the rows this update hides.
                    UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_del_flg = '0' where uri_del_flg = '1' and uri_ld_cd = " & PositionRsrv & " and ( uri_d = '" & FormatDateTime(ForwardDate, DateFormat.ShortDate) & "' or uri_d = '" & FormatDateTime(BackwardDate, DateFormat.ShortDate) & "' )"
                    strXQuery = "update Prinorex.TRN_SalesDetails set uri_del_flg = '1' where uri_del_flg = '0' and uri_ld_cd = " & PositionRsrv & " and ( uri_d = '" & FormatDateTime(ForwardDate, DateFormat.ShortDate) & "' or uri_d = '" & FormatDateTime(BackwardDate, DateFormat.ShortDate) & "' )"
                    SQL3cmd = New SqlClient.SqlCommand(strXQuery)
                    SQL3cmd.Connection = SQL3cnn
                    SQL3cmd.ExecuteNonQuery()
                    SQL3cmd.Dispose()
                Else
                    'IDが複数件の場合
                    Timer2.Stop()
                    If MsgBox(vbCrLf & "この予約は複数人の団体で登録されています。" & vbCrLf & _
                               "一括で取り消しますか？" & vbCrLf, MsgBoxStyle.YesNo, "BeautyParlor") = MsgBoxResult.Yes Then
                        'すべてのリレーション取消し処理
                        UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_del_flg = '0' where uri_del_flg = '1' and uri_ld_cd = " & PositionRsrv & " and ( uri_d = '" & FormatDateTime(ForwardDate, DateFormat.ShortDate) & "' or uri_d = '" & FormatDateTime(BackwardDate, DateFormat.ShortDate) & "' )"
                        strXQuery = "update Prinorex.TRN_SalesDetails set uri_del_flg = '1' where uri_del_flg = '0' and uri_ld_cd = " & PositionRsrv & " and ( uri_d = '" & FormatDateTime(ForwardDate, DateFormat.ShortDate) & "' or uri_d = '" & FormatDateTime(BackwardDate, DateFormat.ShortDate) & "' )"
                        SQL3cmd = New SqlClient.SqlCommand(strXQuery)
                        SQL3cmd.Connection = SQL3cnn
                        SQL3cmd.ExecuteNonQuery()
                        SQL3cmd.Dispose()
                    Else
                        ' Answering No hides only the RsrvStaffExec rows whose span contains the
                        ' start or the end of a 9-minute window from RsrvTimeExec. For 10:00 the
                        ' window is 10:00 to 10:09. Rows from 09:30 to 10:05 and from 10:05 to
                        ' 10:35 match, but a row starting at 10:10 does not.
                        datSDT = Date.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & RsrvTimeExec & ":00", "yyyy/MM/dd HH:mm:ss", Nothing)
                        datEDT = DateAdd(DateInterval.Minute, 9, datSDT)
                        UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_del_flg = '0' where uri_del_flg = '1' and uri_ld_cd = " & PositionRsrv & " and uri_stf_cd = '" & SqlLiteral(RsrvStaffExec) & "' and ((uri_start <= '" & datSDT.ToString("yyyy/MM/dd HH:mm:ss") & "' and '" & datSDT.ToString("yyyy/MM/dd HH:mm:ss") & "' <= uri_end) or (uri_start <= '" & datEDT.ToString("yyyy/MM/dd HH:mm:ss") & "' and '" & datEDT.ToString("yyyy/MM/dd HH:mm:ss") & "' <= uri_end)) "
                        strXQuery = "update Prinorex.TRN_SalesDetails set uri_del_flg = '1' where uri_del_flg = '0' and uri_ld_cd = " & PositionRsrv & " and uri_stf_cd = @StaffCd and ((uri_start <= '" & datSDT.ToString("yyyy/MM/dd HH:mm:ss") & "' and '" & datSDT.ToString("yyyy/MM/dd HH:mm:ss") & "' <= uri_end) or (uri_start <= '" & datEDT.ToString("yyyy/MM/dd HH:mm:ss") & "' and '" & datEDT.ToString("yyyy/MM/dd HH:mm:ss") & "' <= uri_end)) "
                        SQL3cmd = New SqlClient.SqlCommand(strXQuery)
                        SQL3cmd.Connection = SQL3cnn
                        SQL3cmd.Parameters.AddWithValue("@StaffCd", If(RsrvStaffExec, ""))
                        SQL3cmd.ExecuteNonQuery()
                        SQL3cmd.Dispose()
                    End If
                    Timer2.Start()
                End If
                ' Every cancel path stores a single undo statement, so undo runs only
                ' UndoBuffer(0).
                UndoBuffer(1) = ""
            Else
                My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Hand)
            End If
        Else
            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Hand)
        End If
        ' Both grids reload, Timer2 starts and ProcFlag returns to 0 even when the cancel was
        ' refused.
        DataGrid1Load()
        DataGrid2Load()
        Timer2.Start()
        ProcFlag = 0
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' An empty first entry means there is nothing to undo.
        If UndoBuffer(0) <> "" Then
            Dim UndoItem As Int32 = 0
            Do
                ' Statements run in order from index 0 until an empty entry or index 255, so at
                ' most 256 run.
                If UndoBuffer(UndoItem) = "" Then
                    Exit Do
                End If
                strXQuery = UndoBuffer(UndoItem)
                SQL3cmd = New SqlClient.SqlCommand(strXQuery)
                SQL3cmd.Connection = SQL3cnn
                SQL3cmd.ExecuteNonQuery()
                SQL3cmd.Dispose()
                ' Each entry is cleared after it runs, so a second press finds UndoBuffer(0) empty
                ' and only plays Hand.
                UndoBuffer(UndoItem) = ""
                UndoItem = UndoItem + 1
            Loop While UndoItem <= 255
            DataGrid1Load()
            DataGrid2Load()
        Else
            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Hand)
        End If
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        DataGrid1Load()
        ' VirtualDate is 1 only during this DataGrid2Load call and is reset to 0, so later reloads
        ' see 0.
        VirtualDate = 1
        DataGrid2Load()
        VirtualDate = 0
    End Sub

End Class
