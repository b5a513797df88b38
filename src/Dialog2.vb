''' <summary>
''' Room-action dialog that moves one sales-detail row for the room in the shared CountRoom from one
''' uri_status value to another, then refreshes both grids on Form1 and closes. Load copies
''' CountRoom into SaveRoom, and each handler that writes restores it first, so AddRoomParameters
''' finds the row by the RoomStaff, RsrvRoom and CountRoom values at that index. Each writing
''' handler first reads the row on SQL2cnn and stores in UndoBuffer(0) an update that puts the old
''' values back, matched against the row's new status, and then writes the change on SQL3cnn. The OK
''' path also prices the row from the course and option tables and, for a member, inserts a
''' visit-history row whose undo goes into UndoBuffer(1).
''' </summary>
Public Class Dialog2

    ' ** 呼び出し時に部屋番号を退避する **  */
    Dim SaveRoom As Integer

    ''' <summary>
    ''' Turns a value into a quoted SQL literal for the undo texts, which are stored as plain SQL
    ''' strings and cannot carry parameters. Nothing and DBNull become '' (an empty literal), other
    ''' values go through CStr, and each single quote is doubled, so a'b becomes 'a''b'.
    ''' </summary>
    Private Shared Function QuoteText(ByVal value As Object) As String
        Dim text As String = If(value Is Nothing OrElse TypeOf value Is DBNull, "", CStr(value))
        Return "'" & text.Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Binds the three parameters that every sales-detail query here filters on, all taken from the
    ''' current CountRoom index, so CountRoom must already be restored from SaveRoom. A Nothing
    ''' staff or reservation entry is bound as an empty string, and the room number is bound as
    ''' text, for example 4 becomes "4".
    ''' </summary>
    Private Sub AddRoomParameters(ByVal cmd As SqlClient.SqlCommand)
        cmd.Parameters.AddWithValue("@stf", If(RoomStaff(CountRoom), ""))
        cmd.Parameters.AddWithValue("@ld", If(RsrvRoom(CountRoom), ""))
        cmd.Parameters.AddWithValue("@rm", CStr(CountRoom))
    End Sub

    ''' <summary>
    ''' Captures the room index once when the dialog opens, so every later action works on that room
    ''' even if the shared CountRoom changes while the dialog is showing.
    ''' </summary>
    Private Sub Dialog2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' ** 立ち上げ時にデータをセットする **  */
        SaveRoom = CountRoom
    End Sub

    ''' <summary>
    ''' Moves the room's row from status 2 to 3. It collects the member, course and option codes,
    ''' adds up time and amounts from the course and option rows, saves an undo, writes the new
    ''' times and amounts, and logs a visit when a member code is present.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' ** スタートボタンクリック **  */
        CountRoom = SaveRoom
        Dim intTime As Integer
        Dim intUrikake As Integer
        Dim intOPUrikake As Integer
        Dim strMemb As String
        Dim strCourse As String
        Dim strOption As String
        Dim intU_Encho As Integer
        Dim intU_shimei As Integer
        Dim intG_Encho As Integer
        Dim intG_shimei As Integer
        '***  売上明細検索  ***'
        strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_del_flg = '0' and uri_status = 2 and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"
        ' Reads the status-2 row only to get its member, course and option codes. If no row
        ' matches, all three stay Nothing and the later lookups run with empty codes.
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        AddRoomParameters(SQL2cmd)
        SQL2rdr = SQL2cmd.ExecuteReader()
        ' Only the first matching row is read. The update further down changes every row that
        ' matches the same filter.
        If SQL2rdr.Read Then
            strMemb = CType(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_mb_cd")), String)
            strCourse = CType(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_rt_cd")), String)
            strOption = CType(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_op_cd")), String)
        End If
        ' Each reader is closed before the next ExecuteReader on SQL2cnn, because a SqlConnection
        ' allows only one open reader unless multiple active result sets are enabled.
        SQL2rdr.Close()
        SQL2cmd.Dispose()

        '***  コース検索  ***'
        intOPUrikake = 0
        ' These totals are reset before the lookup, so a missing course row leaves time and both
        ' amounts at 0. The row then ends the moment it starts.
        intUrikake = 0
        intTime = 0
        strXQuery = "select * from Prinorex.MST_Course where rt_cd = @rt"
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        ' A Nothing course code is bound as an empty string, so the command always gets a value
        ' for @rt.
        SQL2cmd.Parameters.AddWithValue("@rt", If(strCourse, ""))
        SQL2rdr = SQL2cmd.ExecuteReader()
        If SQL2rdr.Read Then
            intTime = CType(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_time")), Integer)
            intUrikake = CType(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_kingaku")), Integer)
            ' Time is in minutes. intOPUrikake is price minus rieki. A course of 60 minutes, 8000
            ' and rieki 3000 gives 60, 8000 and 5000.
            intOPUrikake = CType(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_kingaku")) - SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_rieki")), Integer)
        End If
        SQL2rdr.Close()
        SQL2cmd.Dispose()

        '***  オプション検索  ***'
        strXQuery = "select * from Prinorex.MST_Option where op_cd = @op"
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        SQL2cmd.Parameters.AddWithValue("@op", If(strOption, ""))
        SQL2rdr = SQL2cmd.ExecuteReader()
        If SQL2rdr.Read Then
            ' The option adds to the course figures. Course 60, 8000 and 5000 plus an option of 15
            ' minutes, 2000 and op_rieki 500 gives 75, 10000 and 6500. With no option row, the
            ' course figures stand unchanged.
            intTime = intTime + SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_time"))
            intUrikake = intUrikake + SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_kingaku"))
            intOPUrikake = intOPUrikake + (SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_kingaku")) - SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_rieki")))
        End If
        SQL2rdr.Close()
        SQL2cmd.Dispose()

        '*** 更新前  ***'
        strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_del_flg = '0' and uri_status = 2 and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"
        ' The row is read again just before the update, so the undo text holds the values the
        ' update is about to overwrite. Moving this below the update would capture the new values
        ' instead.
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        AddRoomParameters(SQL2cmd)
        SQL2rdr = SQL2cmd.ExecuteReader()
        ' The undo restores the status, the start and end times (reformatted with the same pattern
        ' the update uses) and all eight amount columns. Its WHERE matches status 3, so it only
        ' applies while the row is still in the state this handler leaves it in.
        If SQL2rdr.Read Then
            ' ** Undoバッファ書式 **'
            UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_status = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_status")) & " , " _
                                & "uri_start = '" & Date.Parse(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_start"))).ToString("yyyy/MM/dd HH:mm:ss") & "' , " _
                                & "uri_end = '" & Date.Parse(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_end"))).ToString("yyyy/MM/dd HH:mm:ss") & "' , " _
                                & "uri_u_encho = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_u_encho")) & " , " _
                                & "uri_u_shimei = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_u_shimei")) & " , " _
                                & "uri_u_course = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_u_course")) & " , " _
                                & "uri_u_kingaku = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_u_kingaku")) & " , " _
                                & "uri_g_encho = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_g_encho")) & " , " _
                                & "uri_g_shimei = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_g_shimei")) & " , " _
                                & "uri_g_course = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_g_course")) & " , " _
                                & "uri_g_kingaku = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_g_kingaku")) & " "
            ' The room filter is written as literal text here. CountRoom goes inside quotes, so
            ' room 4 gives uri_rm_cd = '4', the same text that @rm carries.
            UndoBuffer(0) = UndoBuffer(0) & "where uri_del_flg = '0' and uri_status = 3 and uri_stf_cd = " & QuoteText(RoomStaff(CountRoom)) & " and uri_ld_cd = " & QuoteText(RsrvRoom(CountRoom)) & " and uri_rm_cd = '" & CountRoom & "'"
            ' The second undo slot is cleared for the non-member case. The member block below
            ' refills it.
            UndoBuffer(1) = ""
        End If
        SQL2rdr.Close()
        SQL2cmd.Dispose()

        '***  売上明細更新 + ステータス更新  ***'
        strXQuery = "update Prinorex.TRN_SalesDetails set uri_status = 3 , uri_start = '" & Now.ToString("yyyy/MM/dd HH:mm:ss") & "' , " _
                    & "uri_end = '" & DateAdd(DateInterval.Minute, intTime, Now).ToString("yyyy/MM/dd HH:mm:ss") & "', " _
                    & "uri_u_encho = " & intU_Encho & ", uri_u_shimei = " & intU_shimei & ", uri_u_course = " & intUrikake & ", uri_u_kingaku = " & intUrikake + intU_Encho + intU_shimei & ", " _
                    & "uri_g_encho = " & intG_Encho & ", uri_g_shimei = " & intG_shimei & ", uri_g_course = " & intOPUrikake & ", uri_g_kingaku = " & intOPUrikake + intG_Encho + intG_shimei _
                    & " where uri_del_flg = '0' and uri_status = 2 and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"

        ' The update sets start to now and end to now plus intTime minutes. With 75 minutes, a
        ' start at 10:00 ends at 11:15. Now is read separately for each. The "/" in the format is
        ' the current culture's date separator. uri_u_kingaku is course plus encho plus shimei,
        ' and uri_g_kingaku likewise. Writes go through SQL3cnn, while reads use SQL2cnn.
        SQL3cmd = New SqlClient.SqlCommand(strXQuery)
        ' The update runs on SQL3cnn and is bound with the same three values as the reads, so it
        ' hits the row that the undo was built from.
        SQL3cmd.Connection = SQL3cnn
        AddRoomParameters(SQL3cmd)
        SQL3cmd.ExecuteNonQuery()
        SQL3cmd.Dispose()

        '***  会員ならば来店履歴の更新  ***'
        If strMemb <> "" Then
            Dim TIME As Date
            ' The time is taken once, so the inserted mbh_d and the undo's WHERE use the identical
            ' formatted string. That lets the undo find exactly the inserted row.
            TIME = Now
            ' The undo does not delete the history row. It sets mbh_del_flg to '1' on the active
            ' row for this member at that timestamp.
            UndoBuffer(1) = "update Prinorex.TRN_VisitorHistory set mbh_del_flg = '1' where mbh_mb_cd = " & QuoteText(strMemb) & " and mbh_d = '" & TIME.ToString("yyyy/MM/dd HH:mm:ss") & "' and mbh_del_flg = '0'"
            ' The third undo slot is cleared because this action fills only two.
            UndoBuffer(2) = ""
            strXQuery = "insert into Prinorex.TRN_VisitorHistory (mbh_mb_cd,mbh_stf_cd,mbh_d,mbh_comment,mbh_del_flg,mbh_emp_cd) "
            strXQuery = strXQuery & "values ( @mb , @stf , '" & TIME.ToString("yyyy/MM/dd HH:mm:ss") & "' , "
            strXQuery = strXQuery & "'' , "
            strXQuery = strXQuery & "'0' , "
            ' ManagerCd is put into the statement as raw text for mbh_emp_cd, with no quotes and
            ' no parameter.
            strXQuery = strXQuery & ManagerCd & " )"
            SQL3cmd = New SqlClient.SqlCommand(strXQuery)
            SQL3cmd.Connection = SQL3cnn
            SQL3cmd.Parameters.AddWithValue("@mb", strMemb)
            SQL3cmd.Parameters.AddWithValue("@stf", If(RoomStaff(CountRoom), ""))
            SQL3cmd.ExecuteNonQuery()
            SQL3cmd.Dispose()
        End If
        ' Both grids on Form1 are reloaded before the dialog closes, so the main form shows the
        ' new status.
        Form1.DataGrid1Load()
        Form1.DataGrid2Load()
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without touching the database. It still reloads both grids and returns Cancel.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' ** 閉じるボタンクリック **  */
        Form1.DataGrid1Load()
        Form1.DataGrid2Load()
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves the room's row from status 3 to 9 and sets uri_end to the current time. The undo puts
    ''' back the old status and end time and matches the row only while it is at status 9.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' ** 終了ボタンクリック **
        CountRoom = SaveRoom
        '***  売上明細検索  ***'
        strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_del_flg = '0' and uri_status = 3 and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        AddRoomParameters(SQL2cmd)
        SQL2rdr = SQL2cmd.ExecuteReader()
        If SQL2rdr.Read Then
            ' ** Undoバッファ書式 **'
            UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_status = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_status")) & " , uri_end = '" & Date.Parse(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_end"))).ToString("yyyy/MM/dd HH:mm:ss") & "' "
            UndoBuffer(0) = UndoBuffer(0) & "where uri_del_flg = '0' and uri_status = 9 and uri_stf_cd = " & QuoteText(RoomStaff(CountRoom)) & " and uri_ld_cd = " & QuoteText(RsrvRoom(CountRoom)) & " and uri_rm_cd = '" & CountRoom & "'"
            UndoBuffer(1) = ""
        End If
        SQL2rdr.Close()
        SQL2cmd.Dispose()
        ' uri_start is left as it was, and only the end time is replaced. A row that started at
        ' 10:00 and is ended at 10:40 keeps 10:00 as its start.
        strXQuery = "update Prinorex.TRN_SalesDetails set uri_status = 9, uri_end = '" & Now.ToString("yyyy/MM/dd HH:mm:ss") & "' where uri_del_flg = '0' and uri_status = 3 and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"
        SQL3cmd = New SqlClient.SqlCommand(strXQuery)
        SQL3cmd.Connection = SQL3cnn
        AddRoomParameters(SQL3cmd)
        SQL3cmd.ExecuteNonQuery()
        SQL3cmd.Dispose()
        Form1.DataGrid1Load()
        Form1.DataGrid2Load()
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves a status 2 or 3 row back to status 1 and sets its room code to '-1', taking it off the
    ''' room. The dialog result is Cancel even though the row was changed.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' ** キャンセルボタンクリック **  */
        CountRoom = SaveRoom
        '***  売上明細検索  ***'
        strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_del_flg = '0' and ( uri_status = 2 or uri_status = 3 ) and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        AddRoomParameters(SQL2cmd)
        SQL2rdr = SQL2cmd.ExecuteReader()
        If SQL2rdr.Read Then
            ' ** Undoバッファ書式 **'
            UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_status = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_status")) & " , " _
                                & "uri_rm_cd = " & QuoteText(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_rm_cd"))) & " "
            ' The undo matches room code '-1' because the update has replaced the real code. It
            ' then writes back the old code and status, both read before the change.
            UndoBuffer(0) = UndoBuffer(0) & "where uri_del_flg = '0' and uri_status = 1 and uri_stf_cd = " & QuoteText(RoomStaff(CountRoom)) & " and uri_ld_cd = " & QuoteText(RsrvRoom(CountRoom)) & " and uri_rm_cd = '-1'"
            UndoBuffer(1) = ""
        End If
        SQL2rdr.Close()
        SQL2cmd.Dispose()
        strXQuery = "update Prinorex.TRN_SalesDetails set uri_status = 1 , uri_rm_cd = '-1' where uri_del_flg = '0' and ( uri_status = 2 or uri_status = 3 ) and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"
        SQL3cmd = New SqlClient.SqlCommand(strXQuery)
        SQL3cmd.Connection = SQL3cnn
        AddRoomParameters(SQL3cmd)
        SQL3cmd.ExecuteNonQuery()
        SQL3cmd.Dispose()
        Form1.DataGrid1Load()
        Form1.DataGrid2Load()
        ' Callers that check DialogResult see Cancel for this action, the same result as the plain
        ' close button.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves a status 5 or 6 row to status 7 and stamps uri_end. The undo restores the previous
    ''' status and end value and matches only status 7.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' ** お会計ボタンクリック **
        CountRoom = SaveRoom
        '***  売上明細検索  ***'
        strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_del_flg = '0' and ( uri_status = 5 or uri_status = 6 ) and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        AddRoomParameters(SQL2cmd)
        SQL2rdr = SQL2cmd.ExecuteReader()
        ' In this undo the stored uri_end goes through QuoteText as it was read, in its default
        ' string form, and is not reformatted with the fixed pattern used in the OK path.
        If SQL2rdr.Read Then
            ' ** Undoバッファ書式 **'
            UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_status = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_status")) & " , " _
                                & "uri_end = " & QuoteText(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_end"))) & " "
            UndoBuffer(0) = UndoBuffer(0) & "where uri_del_flg = '0' and uri_status = 7 and uri_stf_cd = " & QuoteText(RoomStaff(CountRoom)) & " and uri_ld_cd = " & QuoteText(RsrvRoom(CountRoom)) & " and uri_rm_cd = '" & CountRoom & "'"
            UndoBuffer(1) = ""
        End If
        SQL2rdr.Close()
        SQL2cmd.Dispose()
        ' Now is joined in its default culture string form here, not through the "yyyy/MM/dd
        ' HH:mm:ss" pattern the OK and Button1 updates use.
        strXQuery = "update Prinorex.TRN_SalesDetails set uri_status = 7, uri_end = '" & Now & "' where uri_del_flg = '0' and ( uri_status = 5 or uri_status = 6 ) and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"
        SQL3cmd = New SqlClient.SqlCommand(strXQuery)
        SQL3cmd.Connection = SQL3cnn
        AddRoomParameters(SQL3cmd)
        SQL3cmd.ExecuteNonQuery()
        SQL3cmd.Dispose()
        Form1.DataGrid1Load()
        Form1.DataGrid2Load()
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves a status 5 row to status 6 and changes nothing else. The undo sets status 5 back on
    ''' the row while it is at status 6.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' ** 清算完了ボタンクリック **
        CountRoom = SaveRoom
        '***  売上明細検索  ***'
        strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_del_flg = '0' and uri_status = 5 and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        AddRoomParameters(SQL2cmd)
        SQL2rdr = SQL2cmd.ExecuteReader()
        If SQL2rdr.Read Then
            ' ** Undoバッファ書式 **'
            UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_status = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_status")) & " "
            UndoBuffer(0) = UndoBuffer(0) & "where uri_del_flg = '0' and uri_status = 6 and uri_stf_cd = " & QuoteText(RoomStaff(CountRoom)) & " and uri_ld_cd = " & QuoteText(RsrvRoom(CountRoom)) & " and uri_rm_cd = '" & CountRoom & "'"
            UndoBuffer(1) = ""
        End If
        SQL2rdr.Close()
        SQL2cmd.Dispose()
        strXQuery = "update Prinorex.TRN_SalesDetails set uri_status = 6 where uri_del_flg = '0' and uri_status = 5 and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"
        SQL3cmd = New SqlClient.SqlCommand(strXQuery)
        SQL3cmd.Connection = SQL3cnn
        AddRoomParameters(SQL3cmd)
        SQL3cmd.ExecuteNonQuery()
        SQL3cmd.Dispose()
        Form1.DataGrid1Load()
        Form1.DataGrid2Load()
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves a status 3 or 4 row to status 5 and stamps uri_end with the current time. The undo
    ''' restores the old status and end and matches only status 5.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' ** 動線中止ボタンクリック **
        CountRoom = SaveRoom
        '***  売上明細検索  ***'
        strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_del_flg = '0' and ( uri_status = 3 or uri_status = 4 ) and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        AddRoomParameters(SQL2cmd)
        SQL2rdr = SQL2cmd.ExecuteReader()
        If SQL2rdr.Read Then
            ' ** Undoバッファ書式 **'
            UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_status = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_status")) & " , " _
                                & "uri_end = " & QuoteText(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_end"))) & " "
            UndoBuffer(0) = UndoBuffer(0) & "where uri_del_flg = '0' and uri_status = 5 and uri_stf_cd = " & QuoteText(RoomStaff(CountRoom)) & " and uri_ld_cd = " & QuoteText(RsrvRoom(CountRoom)) & " and uri_rm_cd = '" & CountRoom & "'"
            UndoBuffer(1) = ""
        End If
        SQL2rdr.Close()
        SQL2cmd.Dispose()
        strXQuery = "update Prinorex.TRN_SalesDetails set uri_status = 5, uri_end = '" & Now & "' where uri_del_flg = '0' and ( uri_status = 3 or uri_status = 4 ) and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"
        SQL3cmd = New SqlClient.SqlCommand(strXQuery)
        SQL3cmd.Connection = SQL3cnn
        AddRoomParameters(SQL3cmd)
        SQL3cmd.ExecuteNonQuery()
        SQL3cmd.Dispose()
        Form1.DataGrid1Load()
        Form1.DataGrid2Load()
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fully releases a status 2 or 3 row. It goes to status 1 with room '-1', is marked deleted
    ''' with uri_del_flg '1', uri_shimei_flg becomes '00', and the extension count and all eight
    ''' amounts become 0. The result is Cancel.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' ** レジデント解除ボタンクリック **
        CountRoom = SaveRoom
        '***  売上明細検索  ***'
        strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_del_flg = '0' and ( uri_status = 2 or uri_status = 3 ) and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        AddRoomParameters(SQL2cmd)
        SQL2rdr = SQL2cmd.ExecuteReader()
        ' The undo captures every column the update overwrites, including the delete flag, so
        ' replaying it brings back the room, the counters and the amounts exactly as read.
        If SQL2rdr.Read Then
            ' ** Undoバッファ書式 **'
            UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_status = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_status")) & " , " _
                                & "uri_rm_cd = " & QuoteText(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_rm_cd"))) & " , " _
                                & "uri_del_flg = " & QuoteText(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_del_flg"))) & " , " _
                                & "uri_shimei_flg = " & QuoteText(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_shimei_flg"))) & " , " _
                                & "uri_encho_cnt = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_encho_cnt")) & " , " _
                                & "uri_u_encho = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_u_encho")) & " , " _
                                & "uri_u_shimei = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_u_shimei")) & " , " _
                                & "uri_u_course = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_u_course")) & " , " _
                                & "uri_u_kingaku = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_u_kingaku")) & " , " _
                                & "uri_g_encho = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_g_encho")) & " , " _
                                & "uri_g_shimei = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_g_shimei")) & " , " _
                                & "uri_g_course = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_g_course")) & " , " _
                                & "uri_g_kingaku = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_g_kingaku")) & " "
            ' The undo's WHERE matches uri_del_flg '1', status 1 and room '-1', which is the
            ' released state, unlike the other undo texts, which all look for flag '0'.
            UndoBuffer(0) = UndoBuffer(0) & "where uri_del_flg = '1' and uri_status = 1 and uri_stf_cd = " & QuoteText(RoomStaff(CountRoom)) & " and uri_ld_cd = " & QuoteText(RsrvRoom(CountRoom)) & " and uri_rm_cd = '-1'"
            UndoBuffer(1) = ""
        End If
        SQL2rdr.Close()
        SQL2cmd.Dispose()
        strXQuery = "update Prinorex.TRN_SalesDetails set uri_status = 1 , uri_rm_cd = '-1' , uri_del_flg = '1' , " _
                    & "uri_shimei_flg = '00' , uri_encho_cnt = 0 , uri_u_encho = 0 , uri_u_shimei = 0 , uri_u_course = 0 , uri_u_kingaku = 0 , uri_g_encho = 0 , uri_g_shimei = 0 , uri_g_course = 0 , uri_g_kingaku = 0 " _
                    & " where uri_del_flg = '0' and ( uri_status = 2 or uri_status = 3 ) and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"
        SQL3cmd = New SqlClient.SqlCommand(strXQuery)
        SQL3cmd.Connection = SQL3cnn
        AddRoomParameters(SQL3cmd)
        SQL3cmd.ExecuteNonQuery()
        SQL3cmd.Dispose()
        Form1.DataGrid1Load()
        Form1.DataGrid2Load()
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves a status 3 row to status 4 and changes nothing else. The undo sets the read status
    ''' back on the row while it is at status 4.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' ** 初めに戻るボタンクリック **
        CountRoom = SaveRoom
        '***  売上明細検索  ***'
        strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_del_flg = '0' and uri_status = 3 and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"
        SQL2cmd = New SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        AddRoomParameters(SQL2cmd)
        SQL2rdr = SQL2cmd.ExecuteReader()
        If SQL2rdr.Read Then
            ' ** Undoバッファ書式 **'
            UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_status = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_status")) & " "
            UndoBuffer(0) = UndoBuffer(0) & "where uri_del_flg = '0' and uri_status = 4 and uri_stf_cd = " & QuoteText(RoomStaff(CountRoom)) & " and uri_ld_cd = " & QuoteText(RsrvRoom(CountRoom)) & " and uri_rm_cd = '" & CountRoom & "'"
            UndoBuffer(1) = ""
        End If
        SQL2rdr.Close()
        SQL2cmd.Dispose()
        strXQuery = "update Prinorex.TRN_SalesDetails set uri_status = 4 where uri_del_flg = '0' and uri_status = 3 and uri_stf_cd = @stf and uri_ld_cd = @ld and uri_rm_cd = @rm"
        SQL3cmd = New SqlClient.SqlCommand(strXQuery)
        SQL3cmd.Connection = SQL3cnn
        AddRoomParameters(SQL3cmd)
        SQL3cmd.ExecuteNonQuery()
        SQL3cmd.Dispose()
        Form1.DataGrid1Load()
        Form1.DataGrid2Load()
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
