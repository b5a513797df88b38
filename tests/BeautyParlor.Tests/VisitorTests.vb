Imports System.Reflection

''' <summary>
''' Drives the visitor window, Form3, opened from Form1's menu, and checks its list, its detail
''' fields, its visit history, its search and its date-range extract, along with the rows it writes
''' to Prinorex.TBL_Visitor and TRN_VisitorHistory. Each test starts from an emptied shop holding
''' one staff member, 0001 ミキ, who is named by every seeded visit. Press clears the window before
''' filling criteria and pressing a button, so nothing from an earlier press carries over. Listed
''' reads the list as shown.
''' </summary>
Public Class VisitorTests

    Public Sub New()
        Shop.Open()
        Shop.Staff("0001", "ミキ")
    End Sub

    ''' <summary>A visitor as Form3 writes one: sex 1 (女性), area, hair, skin and allergy as list positions.</summary>
    Private Shared Sub Visitor(ByVal code As String, ByVal name As String, ByVal furigana As String, Optional ByVal deleted As String = "0")
        ' Area, hair, skin and allergy are stored as combo positions 7, 1, 2 and 0, which the
        ' master test expects to read 東京都, 硬い髪・ぱさつきクセ毛, 脂性肌 and なし.
        Db.Exec("insert into Prinorex.TBL_Visitor (mb_cd,mb_name,mb_furigana,mb_sex,mb_area,mb_address1,mb_address2,mb_mail,mb_hair,mb_skin,mb_allergy,mb_notice,mb_del_flg,mb_emp_cd) " &
                "values (@p0,@p1,@p2,'1','7','','','','1','2','0','',@p3,0)", code, name, furigana, deleted)
    End Sub

    Private Shared Sub Visit(ByVal code As String, ByVal time As String, ByVal comment As String)
        ' Every visit names staff 0001, so the constructor's member fills the history's staff
        ' column.
        Db.Exec("insert into Prinorex.TRN_VisitorHistory (mbh_mb_cd,mbh_stf_cd,mbh_d,mbh_comment,mbh_del_flg,mbh_emp_cd) values (@p0,'0001',@p1,@p2,'0',0)", code, time, comment)
    End Sub

    ''' <summary>Opens the visitor window from Form1's menu, or reloads its list as the program does after a change.</summary>
    Private Shared Sub ShowVisitors()
        Ui.Run(Sub()
                   If Ui.Forms.Form3.Visible Then
                       Ui.Forms.Form3.ListBox1Load()
                   Else
                       Ui.Forms.Form1.オプションOToolStripMenuItem.PerformClick()
                   End If
               End Sub)
    End Sub

    ''' <summary>Picks a visitor as a click on the list does.</summary>
    Private Shared Sub Pick(ByVal index As Integer)
        Ui.Run(Sub()
                   Ui.Forms.Form3.ListBox1.SelectedIndex = index
                   ' SelectedIndex alone raises no Click, and the visitor's fields are filled on
                   ' Click, so OnClick is invoked through reflection.
                   GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ui.Forms.Form3.ListBox1, {EventArgs.Empty})
               End Sub)
    End Sub

    Private Shared Function Listed() As String()
        Return Ui.Eval(Function() Ui.Forms.Form3.ListBox1.Items.Cast(Of String)().ToArray())
    End Function

    ''' <summary>Types the text over a box's text, a character message for each key, as the keyboard does.</summary>
    Private Shared Sub Type(ByVal box As TextBox, ByVal text As String)
        ' SelectAll makes the first character replace the old text, as typing over a selection
        ' does.
        box.SelectAll()
        For Each c In text
            ' &H102 is WM_CHAR, sent straight to the box's WndProc so that each character goes
            ' through the box's own key handling rather than a Text assignment; it needs the box's
            ' handle, so Type runs inside Ui.Run.
            GetType(TextBox).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {Message.Create(box.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)})
        Next
    End Sub

    ''' <summary>Clears the window with クリア, lets the action fill criteria, then presses the button.</summary>
    Private Shared Sub Press(ByVal button As Func(Of Button), ByVal fill As Action(Of Form3))
        Ui.Run(Sub()
                   ' Button2 (クリア) empties every field first, so a search sees only what fill
                   ' sets.
                   Ui.Forms.Form3.Button2.PerformClick()
                   fill(Ui.Forms.Form3)
                   button().PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub MasterListsVisitorsAndAVisitorsHistory()
        Visitor("BP000001", "山田花子", "やまだはなこ")
        Visitor("BP000002", "鈴木一郎", "すずきいちろう")
        Visit("BP000001", "2024/03/05 14:00:00", "カラー希望")
        Visit("BP000001", "2024/04/10 11:00:00", "")
        ShowVisitors()
        ' The combo item counts match the seeded master tables: 48, 10, 6 and 3.
        Assert.Equal({48, 10, 6, 3}, Ui.Eval(Function() {Ui.Forms.Form3.ComboBox1.Items.Count, Ui.Forms.Form3.ComboBox2.Items.Count, Ui.Forms.Form3.ComboBox3.Items.Count, Ui.Forms.Form3.ComboBox4.Items.Count}))
        ' 鈴木一郎 comes first, so Pick(1) selects 山田花子, who has visits.
        Assert.Equal({"鈴木一郎", "山田花子"}, Listed())

        Pick(1)
        Assert.Equal({"BP000001", "山田花子", "やまだはなこ", "True", "東京都", "硬い髪・ぱさつきクセ毛", "脂性肌", "なし"},
                     Ui.Eval(Function()
                                 Dim f = Ui.Forms.Form3
                                 Return {f.TextBox1.Text, f.TextBox2.Text, f.TextBox3.Text, f.RadioButton1.Checked.ToString(), f.ComboBox1.Text, f.ComboBox2.Text, f.ComboBox3.Text, f.ComboBox4.Text}
                             End Function))
        ' Each history row is joined as date|staff|comment, so an empty comment leaves a trailing
        ' bar.
        Dim history = Ui.Eval(Function() Ui.Forms.Form3.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Join("|", CDate(r.Cells(0).Value).ToString("yyyy/MM/dd HH:mm"), r.Cells(1).Value, r.Cells(2).Value)).ToArray())
        Assert.Equal({"2024/03/05 14:00|ミキ|カラー希望", "2024/04/10 11:00|ミキ|"}, history)
    End Sub

    <Fact>
    Public Sub SearchListsTheMatchingVisitors()
        Visitor("BP000001", "山田花子", "やまだはなこ")
        Visitor("BP000002", "鈴木一郎", "すずきいちろう")
        ShowVisitors()
        ' Part of the furigana is enough to find the visitor.
        Press(Function() Ui.Forms.Form3.Button1, Sub(f) f.TextBox3.Text = "すずき")
        Assert.Equal({"鈴木一郎"}, Listed())
    End Sub

    <Fact>
    Public Sub SearchAppliesEveryCriterionFilledIn()
        Visitor("BP000001", "山田花子", "やまだはなこ")
        Visitor("BP000002", "鈴木一郎", "すずきいちろう")
        ShowVisitors()
        ' The code matches one visitor and the name matches the other, so with both required no
        ' one is listed.
        Press(Function() Ui.Forms.Form3.Button1, Sub(f)
                                                     f.TextBox1.Text = "BP000002"
                                                     f.TextBox2.Text = "山田"
                                                 End Sub)
        Assert.Empty(Listed())
    End Sub

    <Fact>
    Public Sub ExtractListsTheVisitorsWhoCameInTheRange()
        Visitor("BP000001", "山田花子", "やまだはなこ")
        Visitor("BP000002", "鈴木一郎", "すずきいちろう")
        Visitor("BP000003", "佐藤健", "さとうけん")
        Visit("BP000001", "2024/03/01 10:00:00", "")
        Visit("BP000002", "2024/03/31 19:00:00", "")
        Visit("BP000001", "2024/03/20 10:00:00", "")
        Visit("BP000003", "2024/04/01 10:00:00", "")
        ShowVisitors()
        ' The 19:00 visit on the 31st counts, so the whole end day is included; the visit on 4/1
        ' falls outside, and 山田花子's two visits list her only once.
        Press(Function() Ui.Forms.Form3.Button3, Sub(f)
                                                     f.DateTimePicker1.Value = New Date(2024, 3, 1)
                                                     f.DateTimePicker2.Value = New Date(2024, 3, 31)
                                                 End Sub)
        Assert.Equal({"山田花子", "鈴木一郎"}, Listed())
    End Sub

    Private Const Note As String = "香料に注意。カラー剤で頭皮に赤みが出たことがあるため、パッチテストを行うこと。"

    <Fact>
    Public Sub AddChangeDeleteAndClearVisitor()
        ' A deleted visitor under a later code than the row count: the new code follows it.
        Visitor("BP000005", "鈴木一郎", "すずきいちろう", "1")
        ShowVisitors()
        ' Button4 adds a visitor from the filled fields; the hair combo is left untouched.
        Press(Function() Ui.Forms.Form3.Button4, Sub(f)
                                                     f.TextBox2.Text = "田中優子"
                                                     f.TextBox3.Text = "たなかゆうこ"
                                                     f.RadioButton1.Checked = True
                                                     f.ComboBox1.SelectedIndex = 12
                                                     f.MaskedTextBox2.Text = "1985/03/15"
                                                     f.MaskedTextBox4.Text = "090-1234-5678"
                                                     Type(f.TextBox8, Note)
                                                 End Sub)
        ' The new code BP000006 follows the highest code, BP000005, although only one row exists;
        ' the area is stored as index 12 and the untouched hair combo as -1.
        Assert.Equal(New Object() {"BP000006", "田中優子", "たなかゆうこ", "1", "12", New Date(1985, 3, 15), "090-1234-5678", "-1", Note, "0"},
                     Db.Rows("select mb_cd,mb_name,mb_furigana,mb_sex,mb_area,mb_birthday,mb_cel,mb_hair,mb_notice,mb_del_flg from Prinorex.TBL_Visitor where mb_del_flg = '0'").Single())
        Assert.Equal({"田中優子"}, Listed())

        ' Picking first makes Button5 update BP000006, and RadioButton2 stores sex '2'.
        Pick(0)
        Ui.Run(Sub()
                   Ui.Forms.Form3.TextBox2.Text = "田中裕子"
                   Ui.Forms.Form3.RadioButton2.Checked = True
                   Ui.Forms.Form3.Button5.PerformClick()
               End Sub)
        Assert.Equal(New Object() {"田中裕子", "2", "0"}, Db.Rows("select mb_name,mb_sex,mb_del_flg from Prinorex.TBL_Visitor where mb_cd = 'BP000006'").Single())
        Assert.Equal({"田中裕子"}, Listed())

        Pick(0)
        Ui.Run(Sub()
                   ' The delete box with Button5 sets mb_del_flg to '1', and the reloaded list
                   ' leaves the visitor out.
                   Ui.Forms.Form3.CheckBox1.Checked = True
                   Ui.Forms.Form3.Button5.PerformClick()
               End Sub)
        Assert.Equal("1", Db.Scalar("select mb_del_flg from Prinorex.TBL_Visitor where mb_cd = 'BP000006'"))
        Assert.Empty(Listed())

        Ui.Run(Sub() Ui.Forms.Form3.Button2.PerformClick())
        ' クリア resets the radio buttons, sets the combo to -1, leaves the date mask as its empty
        ' pattern and unchecks the delete box.
        Assert.Equal({"", "", "False", "-1", "    /  /", "False"}, Ui.Eval(Function()
                                                                                  Dim f = Ui.Forms.Form3
                                                                                  Return {f.TextBox2.Text, f.TextBox8.Text, f.RadioButton2.Checked.ToString(), f.ComboBox1.SelectedIndex.ToString(), f.MaskedTextBox2.Text, f.CheckBox1.Checked.ToString()}
                                                                              End Function))
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub ChangeAVisitsComment()
        Visitor("BP000001", "山田花子", "やまだはなこ")
        Visit("BP000001", "2024/03/05 14:00:00", "カラー希望")
        Visit("BP000001", "2024/04/10 11:00:00", "")
        ShowVisitors()
        Pick(0)
        ' A click beside the rows, before any visit is chosen.
        Shop.Click(Function() Ui.Forms.Form3.DataGridView1, 0)
        ' Row 0 is the earlier visit, and a click on its comment cell loads that comment into
        ' TextBox9.
        Shop.Click(Function() Ui.Forms.Form3.DataGridView1, 0, 2)
        Assert.Equal("カラー希望", Ui.Eval(Function() Ui.Forms.Form3.TextBox9.Text))
        ' A 47-character comment, typed as keystrokes.
        Dim comment = "次回はパーマ。" & New String("ー"c, 40)
        Ui.Run(Sub()
                   Type(Ui.Forms.Form3.TextBox9, comment)
                   Ui.Forms.Form3.Button6.PerformClick()
               End Sub)
        ' Ordered by date, only the chosen visit's comment changes and the later one stays empty.
        Assert.Equal({comment, ""}, Db.Rows("select mbh_comment from Prinorex.TRN_VisitorHistory order by mbh_d").Select(Function(r) CStr(r(0))).ToArray())
        ' The history grid shows the saved comment.
        Assert.Equal(comment, Ui.Eval(Function() Ui.Forms.Form3.DataGridView1.Rows(0).Cells(2).Value))
    End Sub

    <Fact>
    Public Sub DeletedVisitorsStayOutOfTheListsUnlessTheDeleteBoxIsSearched()
        Visitor("BP000001", "山田花子", "やまだはなこ")
        Visitor("BP000002", "鈴木一郎", "すずきいちろう", "1")
        Visit("BP000001", "2024/03/05 14:00:00", "")
        Visit("BP000002", "2024/03/06 14:00:00", "")
        ShowVisitors()
        ' The deleted visitor is left out of the opening list, then out of a furigana search and a
        ' date extract.
        Assert.Equal({"山田花子"}, Listed())
        Press(Function() Ui.Forms.Form3.Button1, Sub(f) f.TextBox3.Text = "すずき")
        Assert.Empty(Listed())
        Press(Function() Ui.Forms.Form3.Button3, Sub(f)
                                                     f.DateTimePicker1.Value = New Date(2024, 3, 1)
                                                     f.DateTimePicker2.Value = New Date(2024, 3, 31)
                                                 End Sub)
        Assert.Equal({"山田花子"}, Listed())
        ' The delete box on its own lists only deleted visitors, not the active one.
        Press(Function() Ui.Forms.Form3.Button1, Sub(f) f.CheckBox1.Checked = True)
        Assert.Equal({"鈴木一郎"}, Listed())
        Press(Function() Ui.Forms.Form3.Button1, Sub(f)
                                                     f.TextBox3.Text = "すずき"
                                                     f.CheckBox1.Checked = True
                                                 End Sub)
        ' With furigana added, the deleted visitor still matches.
        Assert.Equal({"鈴木一郎"}, Listed())
    End Sub

End Class
