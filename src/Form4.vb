''' <summary>
''' Maintains two master tables, courses and options, from one form. Each table has a pair of list
''' boxes that share an index: names in one, codes in the other. Each table also has a set of edit
''' boxes and add, update and delete buttons. Loading fills both list pairs. Picking a name reads
''' that row on SQL2cnn and fills the edit boxes. The write buttons build SQL from the edit boxes,
''' run it on SQL3cnn, store ManagerCd in the row and reload the list. Every method shares the
''' form-wide strXQuery, SQL2cmd and SQL2rdr, and each reader is closed before the method returns.
''' </summary>
Public Class Form4

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' If a list load throws, the handler shows the message. Resume Next then continues after
        ' the failing call, so a failure loading courses still lets the option list load.
        On Error GoTo L0

        Call ListBox1Load()
        Call ListBox3Load()
        Exit Sub

L0:
        If Err.Number <> 0 Then
            MsgBox(Err.Description, , "BeautyParlor")
            Err.Clear()
        End If
        Resume Next

    End Sub

    Private Sub ListBox1Load()

        ' The lists are cleared before the reader opens: clearing a selection runs
        ' ListBox1_SelectedIndexChanged, which reads on the same connection.
        ListBox1.Items.Clear()
        ListBox2.Items.Clear()

        ' Code '0000' is left out along with rows whose delete flag is not '0'; Button3 sets that
        ' flag to '1'.
        strXQuery = "select rt_cd,rt_nm from Prinorex.MST_Course where rt_cd != '0000' and rt_del_flg = '0' "

        SQL2cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        SQL2rdr = SQL2cmd.ExecuteReader

        Do While SQL2rdr.Read()
            ' Names and codes are added row by row in the same order, so index n in ListBox1
            ' matches the code at index n in ListBox2; every reload must keep this pairing.
            ListBox1.Items.Add(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_nm")))
            ListBox2.Items.Add(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_cd")))
        Loop

        ' The list is left with no row selected after every load, including the reloads run by the
        ' write buttons.
        ListBox1.SelectedIndex = -1
        ListBox2.SelectedIndex = -1

        ' Closing the reader frees SQL2cnn for the next command on it, such as the query in the
        ' selection handler.
        SQL2rdr.Close()
        SQL2cmd.Dispose()

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        ' The code list follows the name list by index. With no selection both indexes are -1 and
        ' SelectedItem is Nothing, and & "" turns that into an empty code, so the query looks up
        ' code ''.
        ListBox2.SelectedIndex = ListBox1.SelectedIndex

        '表示
        strXQuery = "select * from Prinorex.MST_Course where rt_cd = @cd "
        SQL2cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Parameters.AddWithValue("@cd", ListBox2.SelectedItem & "")
        SQL2cmd.Connection = SQL2cnn
        SQL2rdr = SQL2cmd.ExecuteReader

        ' If more than one row matched the code, the last row read would fill the boxes.
        Do While SQL2rdr.Read()

            ' A null name shows as empty and a null number as "0", so the masked boxes hold a
            ' number rather than nothing after a null column.
            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_nm"))) = True Then
                TextBox1.Text = ""
            Else
                TextBox1.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_nm"))
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_time"))) = True Then
                MaskedTextBox1.Text = "0"
            Else
                MaskedTextBox1.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_time"))
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_kingaku"))) = True Then
                MaskedTextBox2.Text = "0"
            Else
                MaskedTextBox2.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_kingaku"))
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_rieki"))) = True Then
                MaskedTextBox3.Text = "0"
            Else
                MaskedTextBox3.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("rt_rieki"))
            End If

        Loop

        SQL2rdr.Close()
        SQL2cmd.Dispose()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The count has no filter, so soft-deleted rows are counted too; the result drives both
        ' the limit check and the new code.
        strXQuery = "select count(*) from Prinorex.MST_Course "
        SQL2cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        Dim cnt As Integer = 0
        ' When the count is 0, cnt stays 0; otherwise the scalar is run again and its result is
        ' stored in cnt.
        If SQL2cmd.ExecuteScalar <> 0 Then
            cnt = SQL2cmd.ExecuteScalar
        End If
        SQL2cmd.Dispose()

        ' Codes are four digits, so adding stops once the table holds 9999 rows.
        If cnt >= 9999 Then
            MsgBox("これ以上は追加できません。", , "BeautyParlor")
            Exit Sub
        End If

        strXQuery = "insert into Prinorex.MST_Course (rt_cd,rt_nm,rt_time,rt_kingaku,rt_rieki,rt_del_flg,rt_emp_cd) "
        '                              1          2          3          4          5          6          7       
        strXQuery = strXQuery & "values ('"
        ' The new code is the row count padded to four digits: with 12 rows it is '0012'.
        strXQuery = strXQuery & Format((cnt), "0000") & "',"
        ' Only the name is passed as a parameter. The three numeric boxes are written straight
        ' into the SQL text, and an empty box is written as 0.
        strXQuery = strXQuery & "@nm,"
        If MaskedTextBox1.Text <> "" Then
            strXQuery = strXQuery & MaskedTextBox1.Text & ","
        Else
            strXQuery = strXQuery & "0,"
        End If
        If MaskedTextBox2.Text <> "" Then
            strXQuery = strXQuery & MaskedTextBox2.Text & ","
        Else
            strXQuery = strXQuery & "0,"
        End If
        If MaskedTextBox3.Text <> "" Then
            strXQuery = strXQuery & MaskedTextBox3.Text & ","
        Else
            strXQuery = strXQuery & "0,"
        End If
        ' A new row starts with delete flag '0', so ListBox1Load will list it.
        strXQuery = strXQuery & "'0',"
        strXQuery = strXQuery & ManagerCd & ")"

        ' Writes use SQL3cmd on SQL3cnn, kept apart from the read command and connection.
        SQL3cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL3cmd.Parameters.AddWithValue("@nm", TextBox1.Text)
        SQL3cmd.Connection = SQL3cnn
        SQL3cmd.ExecuteNonQuery()
        SQL3cmd.Dispose()

        ' The reload clears the selection, so the new course has to be picked again before it can
        ' be updated; the edit boxes keep what was typed.
        Call ListBox1Load()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Every editable column of the selected course is rewritten, an empty numeric box becomes
        ' 0 as in Button1, and rt_emp_cd is set to ManagerCd again.
        strXQuery = "update Prinorex.MST_Course set "
        strXQuery = strXQuery & "rt_nm = @nm, "
        If MaskedTextBox1.Text <> "" Then
            strXQuery = strXQuery & "rt_time = " & MaskedTextBox1.Text & ", "
        Else
            strXQuery = strXQuery & "rt_time = 0, "
        End If
        If MaskedTextBox2.Text <> "" Then
            strXQuery = strXQuery & "rt_kingaku = " & MaskedTextBox2.Text & ", "
        Else
            strXQuery = strXQuery & "rt_kingaku = 0, "
        End If
        If MaskedTextBox3.Text <> "" Then
            strXQuery = strXQuery & "rt_rieki = " & MaskedTextBox3.Text & ", "
        Else
            strXQuery = strXQuery & "rt_rieki = 0, "
        End If
        strXQuery = strXQuery & "rt_emp_cd = " & ManagerCd & " where rt_cd = @cd"

        SQL3cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL3cmd.Parameters.AddWithValue("@nm", TextBox1.Text)
        ' With nothing selected this parameter is the empty code, as in the selection handler.
        SQL3cmd.Parameters.AddWithValue("@cd", ListBox2.SelectedItem & "")
        SQL3cmd.Connection = SQL3cnn
        SQL3cmd.ExecuteNonQuery()
        SQL3cmd.Dispose()

        Call ListBox1Load()

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        strXQuery = "update Prinorex.MST_Course set "
        ' Delete only sets the flag, so the row stays in the table and still counts toward
        ' Button1's limit and code, but ListBox1Load no longer lists it.
        strXQuery = strXQuery & "rt_del_flg = '1', "
        strXQuery = strXQuery & "rt_emp_cd = " & ManagerCd & " where rt_cd = @cd"

        SQL3cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL3cmd.Parameters.AddWithValue("@cd", ListBox2.SelectedItem & "")
        SQL3cmd.Connection = SQL3cnn
        SQL3cmd.ExecuteNonQuery()
        SQL3cmd.Dispose()

        Call ListBox1Load()

        ' The reload leaves nothing selected, so the boxes are emptied here rather than left
        ' showing the deleted course.
        TextBox1.Text = ""
        MaskedTextBox1.Text = ""
        MaskedTextBox2.Text = ""
        MaskedTextBox3.Text = ""

    End Sub

    Private Sub ListBox3Load()

        ' Cleared before the reader opens, as in ListBox1Load.
        ListBox3.Items.Clear()
        ListBox4.Items.Clear()

        ' Only the delete flag filters options; no option code is left out as '0000' is for
        ' courses.
        strXQuery = "select op_cd,op_nm from Prinorex.MST_Option where op_del_flg = '0' "

        SQL2cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        SQL2rdr = SQL2cmd.ExecuteReader

        Do While SQL2rdr.Read()
            ' Names and codes go into ListBox3 and ListBox4 in the same order, so they pair up by
            ' index just as ListBox1 and ListBox2 do.
            ListBox3.Items.Add(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_nm")))
            ListBox4.Items.Add(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_cd")))
        Loop

        ListBox3.SelectedIndex = -1
        ListBox4.SelectedIndex = -1

        SQL2rdr.Close()
        SQL2cmd.Dispose()

    End Sub

    Private Sub ListBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox3.SelectedIndexChanged

        ' The code list follows the name list by index, and no selection gives an empty code, as
        ' in the course handler.
        ListBox4.SelectedIndex = ListBox3.SelectedIndex

        '表示
        strXQuery = "select * from Prinorex.MST_Option where op_cd = @cd "
        SQL2cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Parameters.AddWithValue("@cd", ListBox4.SelectedItem & "")
        SQL2cmd.Connection = SQL2cnn
        SQL2rdr = SQL2cmd.ExecuteReader

        Do While SQL2rdr.Read()

            ' Null columns show as empty text or "0", by the same rule as for courses.
            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_nm"))) = True Then
                TextBox2.Text = ""
            Else
                TextBox2.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_nm"))
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_time"))) = True Then
                MaskedTextBox4.Text = "0"
            Else
                MaskedTextBox4.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_time"))
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_kingaku"))) = True Then
                MaskedTextBox5.Text = "0"
            Else
                MaskedTextBox5.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_kingaku"))
            End If

            If IsDBNull(SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_rieki"))) = True Then
                MaskedTextBox6.Text = "0"
            Else
                MaskedTextBox6.Text = SQL2rdr.GetValue(SQL2rdr.GetOrdinal("op_rieki"))
            End If

        Loop

        SQL2rdr.Close()
        SQL2cmd.Dispose()

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        strXQuery = "select count(*) from Prinorex.MST_Option "
        SQL2cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL2cmd.Connection = SQL2cnn
        Dim cnt As Integer = 0
        ' The count includes soft-deleted options, as for courses.
        If SQL2cmd.ExecuteScalar <> 0 Then
            cnt = SQL2cmd.ExecuteScalar
        End If
        SQL2cmd.Dispose()

        ' The largest count that passes is 9998, which gives code '9999'.
        If cnt >= 9999 Then
            MsgBox("これ以上は追加できません。", , "BeautyParlor")
            Exit Sub
        End If

        strXQuery = "insert into Prinorex.MST_Option (op_cd,op_nm,op_time,op_kingaku,op_rieki,op_del_flg,op_emp_cd) "
        '                              1          2          3          4          5          6          7       
        strXQuery = strXQuery & "values ('"
        ' Here the count is raised by one before padding: with 12 option rows the new code is
        ' '0013'.
        strXQuery = strXQuery & Format((cnt + 1), "0000") & "',"
        ' The name is a parameter, and an empty numeric box is written as 0.
        strXQuery = strXQuery & "@nm,"
        If MaskedTextBox4.Text <> "" Then
            strXQuery = strXQuery & MaskedTextBox4.Text & ","
        Else
            strXQuery = strXQuery & "0,"
        End If
        If MaskedTextBox5.Text <> "" Then
            strXQuery = strXQuery & MaskedTextBox5.Text & ","
        Else
            strXQuery = strXQuery & "0,"
        End If
        If MaskedTextBox6.Text <> "" Then
            strXQuery = strXQuery & MaskedTextBox6.Text & ","
        Else
            strXQuery = strXQuery & "0,"
        End If
        strXQuery = strXQuery & "'0',"
        strXQuery = strXQuery & ManagerCd & ")"

        SQL3cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL3cmd.Parameters.AddWithValue("@nm", TextBox2.Text)
        SQL3cmd.Connection = SQL3cnn
        SQL3cmd.ExecuteNonQuery()
        SQL3cmd.Dispose()

        ' The reload clears the selection, so the new option has to be picked again before it can
        ' be edited.
        Call ListBox3Load()

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' Rewrites every editable column of the selected option and sets op_emp_cd to ManagerCd
        ' again.
        strXQuery = "update Prinorex.MST_Option set "
        strXQuery = strXQuery & "op_nm = @nm, "
        If MaskedTextBox4.Text <> "" Then
            strXQuery = strXQuery & "op_time = " & MaskedTextBox4.Text & ", "
        Else
            strXQuery = strXQuery & "op_time = 0, "
        End If
        If MaskedTextBox5.Text <> "" Then
            strXQuery = strXQuery & "op_kingaku = " & MaskedTextBox5.Text & ", "
        Else
            strXQuery = strXQuery & "op_kingaku = 0, "
        End If
        If MaskedTextBox6.Text <> "" Then
            strXQuery = strXQuery & "op_rieki = " & MaskedTextBox6.Text & ", "
        Else
            strXQuery = strXQuery & "op_rieki = 0, "
        End If
        strXQuery = strXQuery & "op_emp_cd = " & ManagerCd & " where op_cd = @cd"

        SQL3cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL3cmd.Parameters.AddWithValue("@nm", TextBox2.Text)
        SQL3cmd.Parameters.AddWithValue("@cd", ListBox4.SelectedItem & "")
        SQL3cmd.Connection = SQL3cnn
        SQL3cmd.ExecuteNonQuery()
        SQL3cmd.Dispose()

        Call ListBox3Load()

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        strXQuery = "update Prinorex.MST_Option set "
        ' Only the flag is set, so the option stays in the table and in Button4's count but drops
        ' out of ListBox3.
        strXQuery = strXQuery & "op_del_flg = '1', "
        strXQuery = strXQuery & "op_emp_cd = " & ManagerCd & " where op_cd = @cd"

        SQL3cmd = New System.Data.SqlClient.SqlCommand(strXQuery)
        SQL3cmd.Parameters.AddWithValue("@cd", ListBox4.SelectedItem & "")
        SQL3cmd.Connection = SQL3cnn
        SQL3cmd.ExecuteNonQuery()
        SQL3cmd.Dispose()

        Call ListBox3Load()

        ' The edit boxes are emptied because the reload leaves no option selected.
        TextBox2.Text = ""
        MaskedTextBox4.Text = ""
        MaskedTextBox5.Text = ""
        MaskedTextBox6.Text = ""

    End Sub

    Private Sub 終了XToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了XToolStripMenuItem.Click

        Me.Close()

    End Sub

    Private Sub バージョン情報AToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョン情報AToolStripMenuItem.Click
        ' Show opens the default AboutBox1 instance, and Activate brings it to the front if it is
        ' already open.
        My.Forms.AboutBox1.Show()
        My.Forms.AboutBox1.Activate()
    End Sub

End Class
