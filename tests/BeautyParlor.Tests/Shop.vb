''' <summary>
''' The shop as a test finds it: Form1 shown once (its Load opens the connections and creates the
''' database when it is missing), its timers stopped, and the shop's own data emptied. The makers
''' write rows as the program's windows write them.
''' </summary>
Public Module Shop
    Public ReadOnly Today As String = Date.Today.ToString("yyyy/MM/dd")

    Public Sub Open()
        Ui.Run(Sub()
                   If Not Ui.Forms.Form1.Visible Then Ui.Forms.Form1.Show()
                   Ui.Forms.Form1.Timer1.Stop()
                   Ui.Forms.Form1.Timer2.Stop()
                   Array.Clear(UndoBuffer, 0, UndoBuffer.Length)
                   For Each reader In {SQL1rdr, SQL2rdr, SQL3rdr}
                       If reader IsNot Nothing Then reader.Close()
                   Next
               End Sub)
        For Each table In {"TRN_SalesDetails", "TRN_ShiftHours", "TBL_Staff", "MST_Room", "MST_Option", "TBL_Visitor", "TRN_VisitorHistory", "MST_OfficeHours"}
            Db.Exec("delete from Prinorex." & table)
        Next
        Db.Exec("delete from Prinorex.MST_Course where rt_cd <> '0000'")
        Ui.Messages.Clear()
        Ui.Answers.Clear()
    End Sub

    ''' <summary>Sets the board's hours with 実行 on its context menu.</summary>
    Public Sub Hours(ByVal opening As String, ByVal closing As String, ByVal interval As String)
        Ui.Run(Sub()
                   Dim form = Ui.Forms.Form1
                   form.ToolStripTextBox1.Text = opening
                   form.ToolStripTextBox2.Text = closing
                   form.ToolStripTextBox3.Text = interval
                   form.実行ToolStripMenuItem.PerformClick()
               End Sub)
    End Sub

    Public Sub Staff(ByVal code As String, ByVal nickname As String)
        Db.Exec("insert into Prinorex.TBL_Staff (stf_cd,stf_name,stf_nickname,stf_del_flg) values (@p0,@p1,@p1,'0')", code, nickname)
    End Sub

    ''' <summary>A shift as Form2 writes it: day, start and end as text.</summary>
    Public Sub Shift(ByVal code As String, ByVal day As String, ByVal start As String, ByVal finish As String)
        Db.Exec("insert into Prinorex.TRN_ShiftHours (sft_work_d,sft_start,sft_end,sft_stf_cd,sft_late_flg,sft_earlier_flg,sft_absence_flg,sft_del_flg,sft_emp_cd) " &
                "values (@p0,@p1,@p2,@p3,'0','0','0','0',0)", day, day & " " & start, day & " " & finish, code)
    End Sub

    Public Sub Course(ByVal code As String, ByVal name As String, ByVal minutes As Integer, ByVal price As Integer)
        Db.Exec("insert into Prinorex.MST_Course (rt_cd,rt_nm,rt_time,rt_kingaku,rt_rieki,rt_del_flg,rt_emp_cd) values (@p0,@p1,@p2,@p3,0,'0',0)", code, name, minutes, price)
    End Sub

    Public Sub [Option](ByVal code As String, ByVal name As String, ByVal minutes As Integer, ByVal price As Integer)
        Db.Exec("insert into Prinorex.MST_Option (op_cd,op_nm,op_time,op_kingaku,op_rieki,op_del_flg,op_emp_cd) values (@p0,@p1,@p2,@p3,0,'0',0)", code, name, minutes, price)
    End Sub

    Public Sub Room(ByVal code As Integer, ByVal name As String)
        Db.Exec("insert into Prinorex.MST_Room (rm_cd,rm_nm,rm_sz1,rm_sz2,rm_emp_cd) values (@p0,@p1,72,72,0)", code, name)
    End Sub

    ''' <summary>
    ''' Reloads the room grid, the booking dialog's course and option lists and the board, as
    ''' Form1_Load does at the start, before the dialog has been used.
    ''' </summary>
    Public Sub Reload()
        Ui.Run(Sub()
                   Ui.Forms.Dialog1.MaskedTextBox1.Text = ""
                   Ui.Forms.Dialog1.MaskedTextBox2.Text = ""
                   Ui.Forms.Form1.DataGrid1Load()
                   Ui.Forms.Form1.TableLayoutPanel1Load(0)
                   Ui.Forms.Form1.DataGrid2Load()
               End Sub)
    End Sub

    ''' <summary>Shows the board of a day, as a click on the calendar does.</summary>
    Public Sub Day(ByVal value As Date)
        Ui.Run(Sub() Ui.Forms.Form1.MonthCalendar1.SetDate(value))
    End Sub

    ''' <summary>Clicks grid cells: the mouse selects them, then MouseClick is raised.</summary>
    Public Sub Click(ByVal grid As Func(Of DataGridView), ByVal row As Integer, ByVal ParamArray columns() As Integer)
        Ui.Run(Sub()
                   Dim view = grid()
                   view.ClearSelection()
                   For Each column In columns
                       view.Rows(row).Cells(column).Selected = True
                   Next
                   GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(view, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
               End Sub)
    End Sub

    ''' <summary>The text of a board cell.</summary>
    Public Function Board(ByVal row As Integer, ByVal column As Integer) As String
        Return Ui.Eval(Function() Convert.ToString(Ui.Forms.Form1.DataGridView2.Rows(row).Cells(column).Value))
    End Function

    ''' <summary>The board column of a slot label such as "11:00".</summary>
    Public Function Slot(ByVal label As String) As Integer
        Return Ui.Eval(Function()
                           Dim grid = Ui.Forms.Form1.DataGridView2
                           For c = 0 To grid.ColumnCount - 1
                               If Convert.ToString(grid.Rows(0).Cells(c).Value) = label Then Return c
                           Next
                           Return -1
                       End Function)
    End Function
End Module
