''' <summary>
''' Tests Form4's course and option lists against the database. Each test seeds one course and one
''' option with code 0001, reopens Form4 so its lists are read again, and then drives the text boxes
''' and buttons through Ui.Run. It checks the row read back with Db.Rows and the list box contents
''' read through Ui.Eval. Button1 and Button4 add a record that gets code 0002, Button2 and Button5
''' change the selected record, and Button3 and Button6 delete it. The steps depend on their order,
''' because the change and delete steps find the added record at index 1.
''' </summary>
Public Class MasterTests

    Public Sub New()
        Shop.Open()
        Shop.Course("0001", "カット", 60, 4000)
        Shop.Option("0001", "ヘッドスパ", 30, 2000)
        ' The window reads its lists at Load: close it and open it again from Form1's menu.
        Ui.Run(Sub()
                   ' The Visible check closes only a window that an earlier test left open. On a
                   ' first run there is nothing to close, and the menu click alone opens the form.
                   If Ui.Forms.Form4.Visible Then Ui.Forms.Form4.終了XToolStripMenuItem.PerformClick()
                   Ui.Forms.Form1.メンテナンスMToolStripMenuItem.PerformClick()
               End Sub)
    End Sub

    ''' <summary>
    ''' Every entry is cast to String, so the lists are expected to hold plain strings. The lambda
    ''' picks the ListBox from the Form4 instance read inside Ui.Eval.
    ''' </summary>
    Private Shared Function Items(ByVal list As Func(Of Form4, ListBox)) As String()
        Return Ui.Eval(Function() list(Ui.Forms.Form4).Items.Cast(Of String)().ToArray())
    End Function

    <Fact>
    Public Sub ListShowAddChangeAndDeleteCourses()
        Assert.Equal({"カット"}, Items(Function(f) f.ListBox1))
        Ui.Run(Sub() Ui.Forms.Form4.ListBox1.SelectedIndex = 0)
        ' MaskedTextBox3 shows the value stored in rt_rieki, as the add step below shows. For the
        ' seeded course it is 0.
        Assert.Equal({"カット", "60", "4000", "0"}, Ui.Eval(Function() {Ui.Forms.Form4.TextBox1.Text, Ui.Forms.Form4.MaskedTextBox1.Text, Ui.Forms.Form4.MaskedTextBox2.Text, Ui.Forms.Form4.MaskedTextBox3.Text}))

        Ui.Run(Sub()
                   Dim f = Ui.Forms.Form4
                   f.TextBox1.Text = "パーマ"
                   f.MaskedTextBox1.Text = "90"
                   f.MaskedTextBox2.Text = "8000"
                   f.MaskedTextBox3.Text = "3000"
                   f.Button1.PerformClick()
               End Sub)
        ' course is a Func, so each call reads the row again. Single fails if code 0002 is missing
        ' or appears twice. The numbers come back as Integers and the flag as the string "0",
        ' which match the expected arrays.
        Dim course = Function() Db.Rows("select rt_nm, rt_time, rt_kingaku, rt_rieki, rt_del_flg from Prinorex.MST_Course where rt_cd = '0002'").Single()
        Assert.Equal(New Object() {"パーマ", 90, 8000, 3000, "0"}, course())
        Assert.Equal({"カット", "パーマ"}, Items(Function(f) f.ListBox1))

        Ui.Run(Sub()
                   Dim f = Ui.Forms.Form4
                   f.ListBox1.SelectedIndex = 1
                   f.TextBox1.Text = "デジタルパーマ"
                   f.MaskedTextBox2.Text = "8500"
                   f.Button2.PerformClick()
               End Sub)
        Assert.Equal(New Object() {"デジタルパーマ", 90, 8500, 3000, "0"}, course())
        Assert.Equal({"カット", "デジタルパーマ"}, Items(Function(f) f.ListBox1))

        Ui.Run(Sub()
                   Ui.Forms.Form4.ListBox1.SelectedIndex = 1
                   Ui.Forms.Form4.Button3.PerformClick()
               End Sub)
        ' The delete keeps the row and sets rt_del_flg to "1", so course() still finds it while
        ' the list drops it.
        Assert.Equal("1", course()(4))
        Assert.Equal({"カット"}, Items(Function(f) f.ListBox1))
        Assert.Equal("", Ui.Eval(Function() Ui.Forms.Form4.TextBox1.Text))
    End Sub

    <Fact>
    Public Sub ListShowAddChangeAndDeleteOptions()
        Assert.Equal({"ヘッドスパ"}, Items(Function(f) f.ListBox3))
        Ui.Run(Sub() Ui.Forms.Form4.ListBox3.SelectedIndex = 0)
        Assert.Equal({"ヘッドスパ", "30", "2000", "0"}, Ui.Eval(Function() {Ui.Forms.Form4.TextBox2.Text, Ui.Forms.Form4.MaskedTextBox4.Text, Ui.Forms.Form4.MaskedTextBox5.Text, Ui.Forms.Form4.MaskedTextBox6.Text}))

        Ui.Run(Sub()
                   Dim f = Ui.Forms.Form4
                   f.TextBox2.Text = "トリートメント"
                   f.MaskedTextBox4.Text = "20"
                   f.MaskedTextBox5.Text = "1500"
                   f.MaskedTextBox6.Text = "500"
                   f.Button4.PerformClick()
               End Sub)
        Dim [option] = Function() Db.Rows("select op_nm, op_time, op_kingaku, op_rieki, op_del_flg from Prinorex.MST_Option where op_cd = '0002'").Single()
        Assert.Equal(New Object() {"トリートメント", 20, 1500, 500, "0"}, [option]())
        Assert.Equal({"ヘッドスパ", "トリートメント"}, Items(Function(f) f.ListBox3))

        Ui.Run(Sub()
                   Dim f = Ui.Forms.Form4
                   f.ListBox3.SelectedIndex = 1
                   f.MaskedTextBox4.Text = "25"
                   f.Button5.PerformClick()
               End Sub)
        ' Only the time changed. The name, price and profit keep their values from the add.
        Assert.Equal(New Object() {"トリートメント", 25, 1500, 500, "0"}, [option]())

        Ui.Run(Sub()
                   Ui.Forms.Form4.ListBox3.SelectedIndex = 1
                   Ui.Forms.Form4.Button6.PerformClick()
               End Sub)
        Assert.Equal("1", [option]()(4))
        Assert.Equal({"ヘッドスパ"}, Items(Function(f) f.ListBox3))
        Assert.Equal("", Ui.Eval(Function() Ui.Forms.Form4.TextBox2.Text))
    End Sub

End Class
