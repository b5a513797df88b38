' Builds and refreshes a room status board in a DataGridView from SQL Server tables, and fills the
' course and option choice lists on Dialog1. DataGrid1Load first lays out two columns per room
' from the room master, then overlays each active sales row for the chosen day onto the columns of
' its room code, looking up course, option and staff names on a second connection while the main
' reader stays open. Form-level fields such as RsrvRoom, RoomStaff, ForwardDate and BackwardDate
' are left holding the loaded state for other code in the form. All three connections must already
' be open before these methods run; closing the form closes them and ends the program.
Imports System.Data.SqlClient

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Each shared connection is closed and disposed before End, because End stops the
        ' application at once.
        SQL1cnn.Close()
        SQL1cnn.Dispose()
        SQL2cnn.Close()
        SQL2cnn.Dispose()
        SQL3cnn.Close()
        SQL3cnn.Dispose()
        End
    End Sub

    Public Sub DataGrid1Load()

        Dim RoomCd As Integer
        Dim Mnt As Long

        ReDim RsrvRoom(64)
        ReDim RoomStaff(64)

        ' ForwardDate and BackwardDate bound a one-day window starting now; Ret is the minutes
        ' elapsed since midnight of ForwardDate.
        ForwardDate = Now
        BackwardDate = DateAdd("d", 1, ForwardDate)
        Ret = DateDiff(DateInterval.Minute, Date.ParseExact(FormatDateTime(ForwardDate, DateFormat.ShortDate) & " 00:00:00", "yyyy/MM/dd HH:mm:ss", Nothing), ForwardDate)
        ' A negative elapsed time moves the window back so it runs from yesterday to now.
        If Ret < 0 Then
            BackwardDate = Now
            ForwardDate = DateAdd("d", -1, BackwardDate)
        End If

        'マスタから部屋データ読込/加工 ※表示用---------------------------------
        DataGridView1.ColumnCount = 1
        DataGridView1.RowCount = 1

        ' The row count is fetched first so the column count can be set before any row is read.
        strXQuery = "select count(*) from Prinorex.MST_Room"
        SQL1cmd = New SqlCommand(strXQuery)
        SQL1cmd.Connection = SQL1cnn
        Ccount = CInt(SQL1cmd.ExecuteScalar()) 'レコード数取得
        SQL1cmd.Dispose()

        strXQuery = "select * from Prinorex.MST_Room"
        SQL1cmd = New SqlCommand(strXQuery)
        SQL1cmd.Connection = SQL1cnn
        SQL1rdr = SQL1cmd.ExecuteReader()
        If Ccount > 0 Then
            DataGridView1.ColumnCount = Ccount * 2
            DataGridView1.RowCount = 5
            DataGridView1.ReadOnly = True
            DataGridView1.Rows(0).Resizable = DataGridViewTriState.False
            DataGridView1.Rows(1).Resizable = DataGridViewTriState.False
            DataGridView1.Rows(2).Resizable = DataGridViewTriState.False
            DataGridView1.Rows(3).Resizable = DataGridViewTriState.False
            DataGridView1.Rows(4).Resizable = DataGridViewTriState.False

            ' Ccount is reused from here as a column cursor that advances by 2 per room. The first
            ' column of a pair shows the room name, and the second, whose right divider is widened
            ' to 2, starts empty. Room codes are later mapped to columns by position, so room code
            ' n must be the nth row returned.
            Ccount = 0
            Do While SQL1rdr.Read
                DataGridView1.Columns(Ccount).Resizable = DataGridViewTriState.False
                DataGridView1.Columns(Ccount + 1).Resizable = DataGridViewTriState.False
                DataGridView1.Columns(Ccount + 1).DividerWidth = 2
                DataGridView1.Columns(Ccount).Width = CInt(SQL1rdr.GetValue(SQL1rdr.GetOrdinal("rm_sz1")))
                DataGridView1.Rows(0).Cells(Ccount).Value = SQL1rdr.GetValue(SQL1rdr.GetOrdinal("rm_nm"))
                DataGridView1.Rows(0).Cells(Ccount).Style = CcellstyleWhite
                DataGridView1.Columns(Ccount + 1).Width = CInt(SQL1rdr.GetValue(SQL1rdr.GetOrdinal("rm_sz2")))
                DataGridView1.Rows(0).Cells(Ccount + 1).Value = DBNull.Value
                Ccount += 2
            Loop
        End If
        SQL1rdr.Close()
        SQL1cmd.Dispose()

        'トランより予約情報読込/加工 ※表示用---------------------------------
        CountRoom = -1
        ' Only rows for ForwardDate's date with a room assigned, not flagged deleted and with
        ' status other than 8 are shown.
        strXQuery = "select * from Prinorex.TRN_SalesDetails where uri_d = @uri_d and uri_rm_cd != '-1' and uri_del_flg = '0' and uri_status != 8"
        SQL1cmd = New SqlCommand(strXQuery)
        SQL1cmd.Connection = SQL1cnn
        SQL1cmd.Parameters.AddWithValue("@uri_d", FormatDateTime(ForwardDate, DateFormat.ShortDate))
        SQL1rdr = SQL1cmd.ExecuteReader()
        Do While SQL1rdr.Read
            ' RoomCd picks the column pair: code 3 writes columns 6 and 7. A code beyond the
            ' grid's columns makes the cell access throw.
            RoomCd = CInt(SQL1rdr.GetValue(SQL1rdr.GetOrdinal("uri_rm_cd")))

            strXQuery = "select rt_nm from Prinorex.MST_Course where rt_cd = @rt_cd"
            ' Lookups use SQL2cnn because SQL1rdr is still open on SQL1cnn, and one SqlConnection
            ' holds only one open reader unless multiple active result sets are enabled.
            SQL2cmd = New SqlCommand(strXQuery)
            SQL2cmd.Connection = SQL2cnn
            SQL2cmd.Parameters.AddWithValue("@rt_cd", Convert.ToString(SQL1rdr.GetValue(SQL1rdr.GetOrdinal("uri_rt_cd"))))
            SQL2rdr = SQL2cmd.ExecuteReader()
            If SQL2rdr.Read Then
                ' A nonzero extension count is shown as ten units per count: a count of 2 turns
                ' "name" into "name+20".
                If SQL1rdr.GetValue(SQL1rdr.GetOrdinal("uri_encho_cnt")) = 0 Then
                    DataGridView1.Rows(0).Cells(RoomCd * 2 + 1).Value = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_nm"))
                Else
                    DataGridView1.Rows(0).Cells(RoomCd * 2 + 1).Value = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_nm")) & "+" & (SQL1rdr.GetDecimal(SQL1rdr.GetOrdinal("uri_encho_cnt")) * 10)
                End If
            End If
            SQL2rdr.Close()
            SQL2cmd.Dispose()

            strXQuery = "select op_nm from Prinorex.MST_Option where op_cd = @op_cd"
            SQL2cmd = New SqlCommand(strXQuery)
            SQL2cmd.Connection = SQL2cnn
            SQL2cmd.Parameters.AddWithValue("@op_cd", Convert.ToString(SQL1rdr.GetValue(SQL1rdr.GetOrdinal("uri_op_cd"))))
            SQL2rdr = SQL2cmd.ExecuteReader()
            If SQL2rdr.Read Then
                If SQL1rdr.GetValue(SQL1rdr.GetOrdinal("uri_encho_cnt")) = 0 Then
                    DataGridView1.Rows(1).Cells(RoomCd * 2 + 1).Value = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_nm"))
                Else
                    DataGridView1.Rows(1).Cells(RoomCd * 2 + 1).Value = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_nm")) & "+" & (SQL1rdr.GetDecimal(SQL1rdr.GetOrdinal("uri_encho_cnt")) * 10)
                End If
            End If
            SQL2rdr.Close()
            SQL2cmd.Dispose()

            strXQuery = "select stf_name from Prinorex.TBL_Staff where stf_cd = @stf_cd"
            SQL2cmd = New SqlCommand(strXQuery)
            SQL2cmd.Connection = SQL2cnn
            SQL2cmd.Parameters.AddWithValue("@stf_cd", Convert.ToString(SQL1rdr.GetValue(SQL1rdr.GetOrdinal("uri_stf_cd"))))
            SQL2rdr = SQL2cmd.ExecuteReader()
            If SQL2rdr.Read Then
                DataGridView1.Rows(1).Cells(RoomCd * 2).Value = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("stf_name"))
            End If
            SQL2rdr.Close()
            SQL2cmd.Dispose()

            ' Row 4 holds the member name in the left column and a status text or remaining time
            ' in the right.
            DataGridView1.Rows(4).Cells(RoomCd * 2).Value = SQL1rdr.GetValue(SQL1rdr.GetOrdinal("uri_mb_nm"))
            Select Case SQL1rdr.GetValue(SQL1rdr.GetOrdinal("uri_status"))
                Case 2 'スタンバイ
                    DataGridView1.Rows(0).Cells(RoomCd * 2).Style = CcellstyleYellow
                    DataGridView1.Rows(4).Cells(RoomCd * 2 + 1).Value = "スタンバイ"
                Case 3 'お上がり中

                    ' Mnt is the whole minutes left until uri_end. Five minutes or fewer turns the
                    ' room name red.
                    Mnt = DateDiff(DateInterval.Minute, Now, Date.Parse(SQL1rdr.GetValue(SQL1rdr.GetOrdinal("uri_end"))))
                    If Mnt <= 5 Then
                        DataGridView1.Rows(0).Cells(RoomCd * 2).Style = CcellstyleRed
                    Else
                        DataGridView1.Rows(0).Cells(RoomCd * 2).Style = CcellstyleGreen
                    End If
                    If Mnt <= 0 Then
                        DataGridView1.Rows(4).Cells(RoomCd * 2 + 1).Style = CcellstyleWhiteCharRed
                        ' At or past the end time, Mnt = -3 becomes 1443. TimeSerial(24, 3, 0)
                        ' rolls over to the next day, so "HH:mm" shows "00:03", the minutes
                        ' overdue.
                        Mnt = 1440 - Mnt 'Mntがマイナスの時1440を加算して表示
                    Else
                        DataGridView1.Rows(4).Cells(RoomCd * 2 + 1).Style = CcellstyleWhite
                    End If
                    DataGridView1.Rows(4).Cells(RoomCd * 2 + 1).Value = Format(TimeSerial(Mnt \ 60, Mnt Mod 60, 0), "HH:mm")

                Case 4 'あがり待ち
                    DataGridView1.Rows(0).Cells(RoomCd * 2).Style = CcellstyleRed
                    DataGridView1.Rows(4).Cells(RoomCd * 2 + 1).Value = "お上がり待ち"
                Case 5 'お上がり中
                    DataGridView1.Rows(0).Cells(RoomCd * 2).Style = CcellstyleGray
                    DataGridView1.Rows(4).Cells(RoomCd * 2 + 1).Style = CcellstyleWhiteCharRed
                    DataGridView1.Rows(4).Cells(RoomCd * 2 + 1).Value = "お上がり中"
                Case 6 'セット中
                    DataGridView1.Rows(0).Cells(RoomCd * 2).Style = CcellstyleRed
                    DataGridView1.Rows(4).Cells(RoomCd * 2 + 1).Value = "部屋セット"
                Case 7 'ロスタイム中
                    DataGridView1.Rows(0).Cells(RoomCd * 2).Style = CcellstyleGray
                    DataGridView1.Rows(4).Cells(RoomCd * 2 + 1).Value = "待機"
                Case 9
                    DataGridView1.Rows(0).Cells(RoomCd * 2).Style = CcellstyleGray
                    DataGridView1.Rows(4).Cells(RoomCd * 2 + 1).Style = CcellstyleWhiteCharRed
                    DataGridView1.Rows(4).Cells(RoomCd * 2 + 1).Value = "終了中"
            End Select
            ' The code-indexed arrays keep each room's uri_ld_cd and staff code. ReDim(64) allows
            ' codes 0 to 64, and a room without a reservation keeps Nothing.
            RsrvRoom(RoomCd) = SQL1rdr.GetValue(SQL1rdr.GetOrdinal("uri_ld_cd"))
            RoomStaff(RoomCd) = SQL1rdr.GetValue(SQL1rdr.GetOrdinal("uri_stf_cd"))
        Loop
        SQL1rdr.Close()
        SQL1cmd.Dispose()

        ' Clearing CurrentCell removes the default selection highlight from the first cell.
        DataGridView1.CurrentCell = Nothing

    End Sub

    Public Sub TableLayoutPanel1Load(ByVal Proc As Integer)

        ' ReDim discards any earlier contents and gives seven slots, indices 0 to 6.
        ReDim CourseCode(6)
        ' Code '0000' and deleted courses are left out of the lists.
        strXQuery = "select * from Prinorex.MST_Course where rt_del_flg = '0' and rt_cd != '0000' "
        SQL3cmd = New SqlCommand(strXQuery)
        SQL3cmd.Connection = SQL3cnn
        SQL3rdr = SQL3cmd.ExecuteReader()
        Dialog1.ComboBox2.Items.Clear()
        Dialog1.ComboBox6.Items.Clear()
        Do While SQL3rdr.Read
            ' ComboBox2 and ComboBox6 are parallel lists: a course name and its code share an
            ' index. Setting SelectedIndex to 0 inside the loop leaves the first course selected
            ' whenever at least one row exists.
            Dialog1.ComboBox2.Items.Add(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("rt_nm")))
            Dialog1.ComboBox2.SelectedIndex = 0
            Dialog1.ComboBox6.Items.Add(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("rt_cd")))
            Dialog1.ComboBox6.SelectedIndex = 0
        Loop
        SQL3rdr.Close()
        SQL3cmd.Dispose()

        strXQuery = "select * from Prinorex.MST_Option where op_del_flg = '0' "
        SQL3cmd = New SqlCommand(strXQuery)
        SQL3cmd.Connection = SQL3cnn
        SQL3rdr = SQL3cmd.ExecuteReader()
        Dialog1.ComboBox3.Items.Clear()
        Dialog1.ComboBox7.Items.Clear()
        Do While SQL3rdr.Read
            ' The option lists follow the same name/code pairing but end with no selection, so no
            ' option is chosen by default.
            Dialog1.ComboBox3.Items.Add(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("op_nm")))
            Dialog1.ComboBox3.SelectedIndex = -1
            Dialog1.ComboBox7.Items.Add(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("op_cd")))
            Dialog1.ComboBox7.SelectedIndex = -1
        Loop
        SQL3rdr.Close()
        SQL3cmd.Dispose()

    End Sub

End Class
