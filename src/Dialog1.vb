Imports System.Data.SqlClient

Public Class Dialog1

    ''' <summary>
    ''' Doubles each single quote so a value read back from the database can be placed inside a
    ''' single-quoted literal in the undo statement built below. Convert.ToString turns DBNull into
    ''' an empty string, so null columns come back as ''.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Saves the booking shown in the dialog. When PositionRsrv is positive and CountRsrv is 1, it
    ''' updates the existing row under the clicked cell and keeps an undo statement. Otherwise it
    ''' inserts one row per selected staff member. Both paths then reset CountRsrv, redraw the grid
    ''' and close the dialog.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Both times must be readable as dates before anything is written. A bad entry beeps,
        ' clears that box and returns focus to it, so no query runs.
        If Not IsDate(MaskedTextBox1.Text) Then
            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Hand)
            MaskedTextBox1.Clear()
            MaskedTextBox1.Focus()
            Exit Sub
        End If

        If Not IsDate(MaskedTextBox2.Text) Then
            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Hand)
            MaskedTextBox2.Clear()
            MaskedTextBox2.Focus()
            Exit Sub
        End If

        Dim RsrvBeginDatetime As DateTime
        Dim RsrvEndDatetime As DateTime

        ' Stores the typed start time, reformatted as a short time, back into the shared RsrvTime
        ' slot 0.
        RsrvTime(0) = FormatDateTime(MaskedTextBox1.Text, DateFormat.ShortTime)

        Dim ld_cd As Long

        ' The literal "-1" stands for "no course" when nothing is picked. ComboBox2 holds course
        ' names and ComboBox6 holds codes at the same index, so the code is looked up from
        ' ComboBox6. The query only confirms that the code exists: if no row matches, course_cd
        ' stays "-1".
        Dim course_cd As String = "-1"
        If ComboBox2.SelectedIndex <> -1 Then
            strXQuery = "select rt_time,rt_cd from Prinorex.MST_Course where rt_cd = '" & ComboBox6.SelectedItem & "'"
            SQL2cmd = New SqlCommand(strXQuery)
            SQL2cmd.Connection = SQL2cnn
            SQL2rdr = SQL2cmd.ExecuteReader
            If SQL2rdr.Read() = True Then
                course_cd = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_cd"))
            End If
            SQL2rdr.Close()
            SQL2cmd.Dispose()
        End If

        ' Same pattern as the course lookup. ComboBox3 and ComboBox7 are the name and code lists
        ' for options, and option_cd stays "-1" when none is chosen or the code is not found.
        Dim option_cd As String = "-1"
        If ComboBox3.SelectedIndex <> -1 Then
            strXQuery = "select op_time,op_cd from Prinorex.MST_Option where op_cd = '" & ComboBox7.SelectedItem & "'"
            SQL2cmd = New SqlCommand(strXQuery)
            SQL2cmd.Connection = SQL2cnn
            SQL2rdr = SQL2cmd.ExecuteReader
            If SQL2rdr.Read() = True Then
                option_cd = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_cd"))
            End If
            SQL2rdr.Close()
            SQL2cmd.Dispose()
        End If

        'クリックポジション指定による更新
        If PositionRsrv > 0 And CountRsrv = 1 Then
            ' Builds the clicked slot's start from ForwardDate's short date plus RsrvTimeExec plus
            ' ":00". ParseExact throws unless that text is exactly yyyy/MM/dd HH:mm:ss. Both the
            ' short date format and RsrvTimeExec as HH:mm have to line up.
            RsrvBeginDatetime = DateTime.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & RsrvTimeExec & ":00", "yyyy/MM/dd HH:mm:ss", Nothing)
            ' The probe window is nine minutes long. A click at 14:30 gives 14:30:00 to 14:39:00.
            RsrvEndDatetime = DateAdd(DateInterval.Minute, 9, RsrvBeginDatetime)

            ' A live row for this staff member and position matches when either end of the probe
            ' window falls inside its start–end range. A row from 14:00 to 14:35 matches the 14:30
            ' window through its start, and a row from 14:38 to 15:00 matches through its end.
            strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_del_flg = '0' and uri_stf_cd = '" & RsrvStaff(0) & "' and uri_ld_cd = '" & PositionRsrv & "' and " & _
                        "((uri_start <= '" & RsrvBeginDatetime.ToString("yyyy/MM/dd HH:mm:ss") & "' and '" & RsrvBeginDatetime.ToString("yyyy/MM/dd HH:mm:ss") & "' <= uri_end) or " & _
                        "(uri_start <= '" & RsrvEndDatetime.ToString("yyyy/MM/dd HH:mm:ss") & "' and '" & RsrvEndDatetime.ToString("yyyy/MM/dd HH:mm:ss") & "' <= uri_end)) "
            SQL2cmd = New SqlCommand(strXQuery)
            SQL2cmd.Connection = SQL2cnn
            SQL2rdr = SQL2cmd.ExecuteReader
            If SQL2rdr.Read() = True Then
                ' Only the first matching row is captured. The undo statement rewrites that row,
                ' identified by id, back to its current start, end, course, option, staff,
                ' extension count, flag and visitor fields.
                Dim oldend As DateTime = DateTime.Parse(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_end")))
                UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_start = '" & DateTime.Parse(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_start"))).ToString("yyyy/MM/dd HH:mm:ss") & "' , " & _
                    "uri_end = '" & oldend.ToString("yyyy/MM/dd HH:mm:ss") & "' , " & _
                    "uri_rt_cd = '" & SqlText(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_rt_cd"))) & "' , " & _
                    "uri_op_cd = '" & SqlText(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_op_cd"))) & "' , " & _
                    "uri_stf_cd = '" & SqlText(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_stf_cd"))) & "' , " & _
                    "uri_encho_cnt = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_encho_cnt")) & " , " & _
                    "uri_shimei_flg = '" & SqlText(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_shimei_flg"))) & "' , " & _
                    "uri_mb_cd = '" & SqlText(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_mb_cd"))) & "' , " & _
                    "uri_mb_nm = '" & SqlText(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_mb_nm"))) & "' , " & _
                    "uri_mb_tel = '" & SqlText(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_mb_tel"))) & "' , " & _
                    "uri_mb_cel = '" & SqlText(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_mb_cel"))) & "' " & _
                    "where id = " & SQL2rdr.GetValue(SQL2rdr.GetOrdinal("id")) & " "
                ' Slot 1 is emptied so a second statement left from an earlier action is not
                ' replayed with this one. If no row matched, both slots keep their previous
                ' contents.
                UndoBuffer(1) = ""
            End If
            SQL2rdr.Close()
            SQL2cmd.Dispose()

            ' The update below runs only when ComboBox1's text matches a staff nickname. The staff
            ' code actually written comes from ComboBox5, which ComboBox1's handler keeps at the
            ' same index.
            strXQuery = "select stf_cd from Prinorex.TBL_Staff where stf_nickname = @stf_nickname"
            SQL2cmd = New SqlCommand(strXQuery)
            SQL2cmd.Connection = SQL2cnn
            SQL2cmd.Parameters.AddWithValue("@stf_nickname", ComboBox1.Text)
            SQL2rdr = SQL2cmd.ExecuteReader
            ' New times are the forward date plus the typed HH:mm values. Extension count is reset
            ' to 0 and the flag to '00'. Both phone columns receive the single phone box.
            If SQL2rdr.Read() = True Then
                strXQuery = "update Prinorex.TRN_SalesDetails set "
                strXQuery &= "uri_start = '" & FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & MaskedTextBox1.Text & "' , "
                strXQuery &= "uri_end = '" & FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & MaskedTextBox2.Text & "' , "
                strXQuery &= "uri_rt_cd = '" & course_cd & "' , "
                strXQuery &= "uri_op_cd = '" & option_cd & "' , "
                strXQuery &= "uri_stf_cd = '" & ComboBox5.SelectedItem & "' , "
                strXQuery &= "uri_encho_cnt = 0 , "
                strXQuery &= "uri_shimei_flg = '00' , "
                strXQuery &= "uri_mb_cd = @mb_cd , "
                strXQuery &= "uri_mb_nm = @mb_nm , "
                strXQuery &= "uri_mb_tel = '" & MaskedTextBox3.Text & "' , "
                strXQuery &= "uri_mb_cel = '" & MaskedTextBox3.Text & "' "
                ' The update uses the same overlap filter as the undo query above, so it rewrites
                ' every live row that overlaps the clicked window for this staff member and
                ' position.
                strXQuery &= "where uri_del_flg = '0' and uri_stf_cd = '" & RsrvStaff(0) & "' and uri_ld_cd = '" & PositionRsrv & "'"
                strXQuery &= " and ((uri_start <= '" & RsrvBeginDatetime.ToString("yyyy/MM/dd HH:mm:ss") & "' and '" & RsrvBeginDatetime.ToString("yyyy/MM/dd HH:mm:ss") & "' <= uri_end) "
                strXQuery &= "or (uri_start <= '" & RsrvEndDatetime.ToString("yyyy/MM/dd HH:mm:ss") & "' and '" & RsrvEndDatetime.ToString("yyyy/MM/dd HH:mm:ss") & "' <= uri_end)) "
                ' The update runs on the second connection because SQL2rdr is still open on
                ' SQL2cnn. A SqlConnection without multiple active result sets allows only one
                ' open reader.
                SQL3cmd = New SqlCommand(strXQuery)
                SQL3cmd.Connection = SQL3cnn
                SQL3cmd.Parameters.AddWithValue("@mb_cd", TextBox1.Text)
                SQL3cmd.Parameters.AddWithValue("@mb_nm", TextBox2.Text)
                SQL3cmd.ExecuteNonQuery()
                SQL3cmd.Dispose()
            End If
            SQL2rdr.Close()
            SQL2cmd.Dispose()

            'クリックによる新規予約入力
        Else
            ' Randomize seeds Rnd from the system timer. Rnd returns a Single in [0, 1), so CLng
            ' of it times 100000000 yields 0 to 100000000 after rounding. All rows of this booking
            ' share the value.
            Randomize()
            ld_cd = CLng(Rnd() * 100000000)

            'Undoバッファ
            UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_del_flg = '1' where uri_ld_cd = '" & ld_cd & "' and uri_d = '" & FormatDateTime(ForwardDate, DateFormat.ShortDate) & "' and uri_del_flg = '0'"
            UndoBuffer(1) = ""

            ' Inserts one row per selected staff member, RsrvStaff(0) to RsrvStaff(CountRsrv - 1),
            ' each with the same date, times, course, option, visitor and ld_cd. The undo
            ' statement above can then mark them all deleted in one step. With CountRsrv at 0
            ' nothing is inserted, but the undo statement is still set.
            For index As Integer = 0 To CountRsrv - 1 Step 1
                strXQuery = "insert into Prinorex.TRN_SalesDetails (uri_d,uri_start,uri_end,uri_status,uri_rt_cd,uri_op_cd,uri_rm_cd,uri_stf_cd,uri_encho_cnt,uri_shimei_flg,uri_mb_cd,uri_mb_nm,uri_mb_tel,uri_mb_cel,uri_ld_cd,uri_u_encho,uri_u_shimei,uri_u_course,uri_u_kingaku,uri_g_encho,uri_g_shimei,uri_g_course,uri_g_kingaku,uri_del_flg,uri_emp_cd) "
                strXQuery &= "values ( '"
                strXQuery &= FormatDateTime(ForwardDate, DateFormat.ShortDate) & "' , '"
                strXQuery &= FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & MaskedTextBox1.Text & ":00' , '"
                strXQuery &= FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & MaskedTextBox2.Text & ":00' , "
                ' RsrvFreeFlag goes in unquoted as the status value. The room code is fixed at
                ' '-1', and all the extension, nomination, course and amount figures start at 0.
                strXQuery &= RsrvFreeFlag & " , "
                strXQuery &= "'" & course_cd & "' , "
                strXQuery &= "'" & option_cd & "' , "
                strXQuery &= "'-1' , '"
                strXQuery &= RsrvStaff(index) & "' , "
                strXQuery &= "0 , "
                strXQuery &= "'00' , "
                strXQuery &= "@mb_cd , "
                strXQuery &= "@mb_nm , '"
                strXQuery &= MaskedTextBox3.Text & "' , '"
                strXQuery &= MaskedTextBox3.Text & "' , '"
                strXQuery &= ld_cd & "' , "
                strXQuery &= "0 , "
                strXQuery &= "0 , "
                strXQuery &= "0 , "
                strXQuery &= "0 , "
                strXQuery &= "0 , "
                strXQuery &= "0 , "
                strXQuery &= "0 , "
                strXQuery &= "0 , '"
                strXQuery &= "0' , "
                strXQuery &= ManagerCd & " )"
                SQL3cmd = New SqlCommand(strXQuery)
                SQL3cmd.Connection = SQL3cnn
                SQL3cmd.Parameters.AddWithValue("@mb_cd", TextBox1.Text)
                SQL3cmd.Parameters.AddWithValue("@mb_nm", TextBox2.Text)
                SQL3cmd.ExecuteNonQuery()
                SQL3cmd.Dispose()
            Next
        End If

        ' Clearing the selection count lets the next opening of the dialog start from a fresh set
        ' of clicked cells. Cancel does the same.
        CountRsrv = 0

        'datagrid2の再描画
        Form1.DataGrid2Load()

        ' ボタン
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Discards the entry without writing anything, but still resets the selection count and
    ''' redraws the grid like OK does.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        CountRsrv = 0

        'datagrid2の再描画
        Form1.DataGrid2Load()

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the form in one of two modes, decided by the same PositionRsrv/CountRsrv test the OK
    ''' handler uses. Update mode loads the existing booking, and new mode presets the staff, start
    ''' time and a default course. The fields are blanked first so nothing from an earlier opening
    ''' survives.
    ''' </summary>
    Private Sub Dialog1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim index As Integer
        Dim ProcTime As Integer

        Dim RsrvBeginDatetime As DateTime
        Dim RsrvEndDatetime As DateTime

        MaskedTextBox1.Text = FormatDateTime(RsrvTime(0), DateFormat.ShortTime)

        '　初期化　
        MaskedTextBox1.Text = ""
        MaskedTextBox2.Text = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        MaskedTextBox3.Text = ""

        'クリックポジション指定による更新
        If PositionRsrv > 0 And CountRsrv = 1 Then
            ' Shows the nickname of the staff member whose cell was clicked.
            strXQuery = "select stf_nickname from Prinorex.TBL_Staff where stf_cd = '" & RsrvStaff(0) & "'"
            SQL2cmd = New SqlCommand(strXQuery)
            SQL2cmd.Connection = SQL2cnn
            SQL2rdr = SQL2cmd.ExecuteReader
            If SQL2rdr.Read() = True Then
                ComboBox1.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_nickname"))
            End If
            SQL2rdr.Close()
            SQL2cmd.Dispose()

            ' Rebuilds the same nine-minute probe window as the OK handler. Both must agree for
            ' the update to target the rows loaded here.
            RsrvBeginDatetime = DateTime.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & RsrvTimeExec & ":00", "yyyy/MM/dd HH:mm:ss", Nothing)
            RsrvEndDatetime = DateAdd(DateInterval.Minute, 9, RsrvBeginDatetime)

            strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_del_flg = '0' and uri_stf_cd = '" & RsrvStaff(0) & "' and uri_ld_cd = '" & PositionRsrv & "' and " & _
                        "((uri_start <= '" & RsrvBeginDatetime.ToString("yyyy/MM/dd HH:mm:ss") & "' and '" & RsrvBeginDatetime.ToString("yyyy/MM/dd HH:mm:ss") & "' <= uri_end) or " & _
                        "(uri_start <= '" & RsrvEndDatetime.ToString("yyyy/MM/dd HH:mm:ss") & "' and '" & RsrvEndDatetime.ToString("yyyy/MM/dd HH:mm:ss") & "' <= uri_end)) "
            SQL2cmd = New SqlCommand(strXQuery)
            SQL2cmd.Connection = SQL2cnn
            SQL2rdr = SQL2cmd.ExecuteReader
            ' Loops through every overlapping row. When more than one matches, the fields end up
            ' showing the last row read.
            While SQL2rdr.Read() = True
                ' A course code of 0 clears both course and option selections. Otherwise each code
                ' is shown unless it is -1, the "none" marker the OK handler writes.
                If SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_rt_cd")) = 0 Then
                    ComboBox2.SelectedIndex = -1
                    ComboBox3.SelectedIndex = -1
                    ComboBox6.SelectedIndex = -1
                    ComboBox7.SelectedIndex = -1
                Else
                    ' Setting ComboBox6's text to the stored code can select that item.
                    ' ComboBox6's handler then moves ComboBox2 to the matching course name.
                    If SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_rt_cd")) <> -1 Then
                        ComboBox6.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_rt_cd"))
                    Else
                        ComboBox2.SelectedIndex = -1
                    End If
                    If SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_op_cd")) <> -1 Then
                        ComboBox7.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_op_cd"))
                    Else
                        ComboBox3.SelectedIndex = -1
                    End If
                End If
                ' Start and end are reduced to short times so they fit the HH:mm masks. Only the
                ' phone column, not the mobile column, is loaded into the phone box.
                MaskedTextBox1.Text = FormatDateTime(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_start")), DateFormat.ShortTime)
                MaskedTextBox2.Text = FormatDateTime(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_end")), DateFormat.ShortTime)
                TextBox1.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_mb_cd"))
                TextBox2.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_mb_nm"))
                MaskedTextBox3.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("uri_mb_tel"))
            End While
            SQL2rdr.Close()
            SQL2cmd.Dispose()

        Else

            ' Each selected staff code is looked up, but only index 0 fills the start time and the
            ' staff nickname. The other lookups change nothing on the form.
            For index = 0 To CountRsrv - 1 Step 1

                strXQuery = "select stf_nickname from Prinorex.TBL_Staff where stf_cd = '" & RsrvStaff(index) & "'"
                SQL2cmd = New SqlCommand(strXQuery)
                SQL2cmd.Connection = SQL2cnn
                SQL2rdr = SQL2cmd.ExecuteReader
                If SQL2rdr.Read() = True Then
                    If index = 0 Then
                        MaskedTextBox1.Text = FormatDateTime(RsrvTime(0), DateFormat.ShortTime)
                        ComboBox1.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_nickname"))
                    End If
                End If
                SQL2rdr.Close()
                SQL2cmd.Dispose()
            Next

            'コースの表示　初期化
            ProcTime = 0
            ' Picks the first course when the list has any items, since a nonzero item count is
            ' treated as True. Otherwise no course is selected.
            If (ComboBox2.Items.Count) Then
                ComboBox2.SelectedIndex = 0
            Else
                ComboBox2.SelectedIndex = -1
            End If

            If ComboBox2.SelectedIndex <> -1 Then
                strXQuery = "select rt_time from Prinorex.MST_Course where rt_nm = '" & ComboBox2.SelectedItem & "'"
                SQL2cmd = New SqlCommand(strXQuery)
                SQL2cmd.Connection = SQL2cnn
                SQL2rdr = SQL2cmd.ExecuteReader
                If SQL2rdr.Read() = True Then
                    ProcTime = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_time"))
                    ' End time is the slot start plus the course minutes. With RsrvTime(0) at
                    ' 14:30 and rt_time at 60, the end box shows 15:30.
                    MaskedTextBox2.Text = DateAdd(DateInterval.Minute, ProcTime, DateTime.Parse(FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & RsrvTime(0) & ":00")).ToString("HH:mm")
                End If
                SQL2rdr.Close()
                SQL2cmd.Dispose()
            End If

            'オプションの表示　初期化
            ComboBox3.SelectedIndex = -1
            If ComboBox3.SelectedIndex <> -1 Then
                strXQuery = "select op_time from Prinorex.MST_Option where op_nm = '" & ComboBox3.SelectedItem & "'"
                SQL2cmd = New SqlCommand(strXQuery)
                SQL2cmd.Connection = SQL2cnn
                SQL2rdr = SQL2cmd.ExecuteReader
                If SQL2rdr.Read() = True Then
                    ProcTime += SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_time"))
                    MaskedTextBox2.Text = DateAdd(DateInterval.Minute, ProcTime, DateTime.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & RsrvTime(0) & ":00", "yyyy/MM/dd HH:mm:ss", Nothing)).ToString("yyyy/MM/dd HH:mm:ss")
                End If
                SQL2rdr.Close()
                SQL2cmd.Dispose()
            End If
        End If

        'サブフォームの使用準備
        ListBox1.Items.Clear()
        ' ListBox1 and ListBox2 are filled in parallel, names and codes at the same index, by the
        ' visitor search and read back by ListBox1_Click.
        ListBox2.Items.Clear()

    End Sub

    ''' <summary>
    ''' Searches active visitors using whichever of code, name and phone are filled in. Each filled
    ''' field adds one condition, joined by "and".
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim count As Integer

        ' count records whether a where has already been written, so each later condition starts
        ' with "where" or "and" as needed.
        strXQuery = "select mb_name,mb_cd from Prinorex.TBL_Visitor "
        count = 0
        If TextBox1.Text <> "" Then
            strXQuery &= "where mb_cd like @mb_cd "
            count = 1
        End If
        If TextBox2.Text <> "" Then
            If count = 0 Then
                strXQuery &= "where "
            Else
                strXQuery &= "and "
            End If
            strXQuery &= "( mb_name like @mb_name or mb_furigana like @mb_name) "
            count = 1
        End If
        ' The phone box is treated as empty while it shows only its mask literals.
        If MaskedTextBox3.Text <> "     -    -" Then
            If count = 0 Then
                strXQuery &= "where "
            Else
                strXQuery &= "and "
            End If
            strXQuery &= "( mb_tel like '%" & MaskedTextBox3.Text & "%' or mb_cel like '%" & MaskedTextBox3.Text & "%') "
            count = 1
        End If
        ' The active-row test is always appended, so with no filters every active visitor is
        ' listed.
        If count = 0 Then
            strXQuery &= "where mb_del_flg = '0'"
        Else
            strXQuery &= "and mb_del_flg = '0'"
        End If
        SQL2cmd = New SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        ' Both parameters are always added with % wrappers for a contains match, even when their
        ' conditions were not written into the query.
        SQL2cmd.Parameters.AddWithValue("@mb_cd", "%" & TextBox1.Text & "%")
        SQL2cmd.Parameters.AddWithValue("@mb_name", "%" & TextBox2.Text & "%")
        SQL2rdr = SQL2cmd.ExecuteReader
        ' Names go to ListBox1 and codes to ListBox2 in the same order, which ListBox1_Click
        ' relies on to find the code for a clicked name.
        ListBox1.Items.Clear()
        ListBox2.Items.Clear()
        While SQL2rdr.Read() = True
            ListBox1.Items.Add(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_name")))
            ListBox2.Items.Add(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_cd")))
        End While
        ListBox1.SelectedIndex = -1
        ListBox2.SelectedIndex = -1
        SQL2rdr.Close()
        SQL2cmd.Dispose()

    End Sub

    ''' <summary>
    ''' Registers a new visitor from the name and phone boxes under a code of "BP" plus a six-digit
    ''' number one above the current highest.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim data_num As Integer

        ' The new code follows the highest code in use, so a removed row frees no code for reuse.
        strXQuery = "select max(substring(mb_cd, 3, 6)) from Prinorex.TBL_Visitor "
        ' The maximum of the six characters after the two-letter prefix comes back as text and is
        ' converted to an integer. For a highest code BP000041 this gives 41, and the new code is
        ' BP000042. An empty table returns DBNull, so data_num stays 0 and the first code is
        ' BP000001.
        SQL2cmd = New SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        data_num = 0
        If Not IsDBNull(SQL2cmd.ExecuteScalar()) Then
            data_num = SQL2cmd.ExecuteScalar()
        End If
        SQL2cmd.Dispose()

        strXQuery = "insert into Prinorex.TBL_Visitor (mb_cd,mb_name,mb_furigana,mb_tel,mb_cel,mb_del_flg,mb_emp_cd) "
        strXQuery &= "values ('"
        strXQuery &= "BP" & Format((data_num + 1), "000000") & "',"
        strXQuery &= "@mb_name,"
        ' The same name parameter fills both the name and the furigana columns, and the one phone
        ' value fills both phone columns.
        strXQuery &= "@mb_name,'"
        strXQuery &= MaskedTextBox3.Text & "','"
        strXQuery &= MaskedTextBox3.Text & "','"
        strXQuery &= "0',"
        strXQuery &= ManagerCd & ")"
        SQL3cmd = New SqlCommand(strXQuery)
        SQL3cmd.Connection = SQL3cnn
        SQL3cmd.Parameters.AddWithValue("@mb_name", TextBox2.Text)
        SQL3cmd.ExecuteNonQuery()
        SQL3cmd.Dispose()
    End Sub

    ''' <summary>
    ''' Clears the visitor fields and the search results without touching the times, staff or
    ''' course.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        TextBox1.Text = ""
        TextBox2.Text = ""
        MaskedTextBox3.Text = ""
        ListBox1.Items.Clear()
        ListBox1.SelectedIndex = -1
        ListBox2.Items.Clear()
        ListBox2.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Keeps the code list on the same index as the nickname list, so the OK handler can write
    ''' ComboBox5's staff code.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ComboBox5.SelectedIndex = ComboBox1.SelectedIndex
    End Sub

    ''' <summary>
    ''' Recomputes the end time from the start time plus the selected course's minutes, then adds
    ''' the option's minutes when an end time is present. Start 14:30 with a 60-minute course and a
    ''' 15-minute option gives 15:45.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Dim ProcTime As Integer

        ProcTime = 0
        If IsDate(MaskedTextBox1.Text) Then
            ' Mirrors the name index onto the code list. ComboBox6's handler sets ComboBox2 back
            ' to the same index, which does not raise another change, so the pair does not loop.
            ComboBox6.SelectedIndex = ComboBox2.SelectedIndex
            If ComboBox2.SelectedIndex <> -1 Then
                strXQuery = "select rt_time from Prinorex.MST_Course where rt_cd = '" & ComboBox6.SelectedItem & "'"
                SQL2cmd = New SqlCommand(strXQuery)
                SQL2cmd.Connection = SQL2cnn
                SQL2rdr = SQL2cmd.ExecuteReader
                If SQL2rdr.Read() = True Then
                    ProcTime = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_time"))
                    MaskedTextBox2.Text = DateAdd(DateInterval.Minute, ProcTime, DateTime.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & MaskedTextBox1.Text & ":00", "yyyy/MM/dd HH:mm:ss", Nothing)).ToString("HH:mm")
                End If
                SQL2rdr.Close()
                SQL2cmd.Dispose()
            End If
        End If
        ' The option step runs only if the end box already holds a valid time. The course step
        ' above may have just set it.
        If IsDate(MaskedTextBox2.Text) Then
            ComboBox7.SelectedIndex = ComboBox3.SelectedIndex
            If ComboBox3.SelectedIndex <> -1 Then
                strXQuery = "select op_time from Prinorex.MST_Option where op_cd = '" & ComboBox7.SelectedItem & "'"
                SQL2cmd = New SqlCommand(strXQuery)
                SQL2cmd.Connection = SQL2cnn
                SQL2rdr = SQL2cmd.ExecuteReader
                If SQL2rdr.Read() = True Then
                    ProcTime += SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_time"))
                    MaskedTextBox2.Text = DateAdd(DateInterval.Minute, ProcTime, DateTime.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & MaskedTextBox1.Text & ":00", "yyyy/MM/dd HH:mm:ss", Nothing)).ToString("HH:mm")
                End If
                SQL2rdr.Close()
                SQL2cmd.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the course name list on the code list's index, for example when the load sets
    ''' ComboBox6's text from a stored code.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        ComboBox2.SelectedIndex = ComboBox6.SelectedIndex
    End Sub

    ''' <summary>
    ''' Runs the same course-plus-option end-time calculation as the course handler, so changing
    ''' either list gives one consistent end time.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim ProcTime As Integer

        ProcTime = 0
        'コースに対する時間
        If IsDate(MaskedTextBox1.Text) Then
            ' The course minutes must be recomputed here, because the option minutes are added to
            ' them rather than to the current end time.
            ComboBox6.SelectedIndex = ComboBox2.SelectedIndex
            If ComboBox2.SelectedIndex <> -1 Then
                strXQuery = "select rt_time from Prinorex.MST_Course where rt_cd = '" & ComboBox6.SelectedItem & "'"
                SQL2cmd = New SqlCommand(strXQuery)
                SQL2cmd.Connection = SQL2cnn
                SQL2rdr = SQL2cmd.ExecuteReader
                If SQL2rdr.Read() = True Then
                    ProcTime = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_time"))
                    MaskedTextBox2.Text = DateAdd(DateInterval.Minute, ProcTime, DateTime.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & MaskedTextBox1.Text & ":00", "yyyy/MM/dd HH:mm:ss", Nothing)).ToString("HH:mm")
                End If
                SQL2rdr.Close()
                SQL2cmd.Dispose()
            End If
        End If

        'オプションに対する時間
        If IsDate(MaskedTextBox2.Text) Then
            ' Mirrors the option name index onto the code list before looking up that option's
            ' minutes.
            ComboBox7.SelectedIndex = ComboBox3.SelectedIndex
            If ComboBox3.SelectedIndex <> -1 Then
                strXQuery = "select op_time from Prinorex.MST_Option where op_cd = '" & ComboBox7.SelectedItem & "'"
                SQL2cmd = New SqlCommand(strXQuery)
                SQL2cmd.Connection = SQL2cnn
                SQL2rdr = SQL2cmd.ExecuteReader
                If SQL2rdr.Read() = True Then
                    ProcTime += SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_time"))
                    MaskedTextBox2.Text = DateAdd(DateInterval.Minute, ProcTime, DateTime.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) & " " & MaskedTextBox1.Text & ":00", "yyyy/MM/dd HH:mm:ss", Nothing)).ToString("HH:mm")
                End If
                SQL2rdr.Close()
                SQL2cmd.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the option name list on the code list's index, in the same way as the course pair.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        ComboBox3.SelectedIndex = ComboBox7.SelectedIndex
    End Sub

    ''' <summary>
    ''' Loads the clicked visitor's code, name and phone into the booking fields.
    ''' </summary>
    Private Sub ListBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Click

        ' Selecting the same index in ListBox2 gives the code belonging to the clicked name.
        ListBox2.SelectedIndex = ListBox1.SelectedIndex
        strXQuery = "select mb_cd, mb_name, mb_tel, mb_cel from Prinorex.TBL_Visitor where mb_cd = @mb_cd"
        SQL2cmd = New SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        SQL2cmd.Parameters.AddWithValue("@mb_cd", Convert.ToString(ListBox2.SelectedItem))
        SQL2rdr = SQL2cmd.ExecuteReader
        While SQL2rdr.Read() = True
            TextBox1.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_cd"))
            TextBox2.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_name"))
            ' A null phone becomes an empty box instead of failing the conversion to text.
            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_tel"))) = True Then
                MaskedTextBox3.Text = ""
            Else
                MaskedTextBox3.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("mb_tel"))
            End If
        End While
        SQL2rdr.Close()
        SQL2cmd.Dispose()

    End Sub

End Class
