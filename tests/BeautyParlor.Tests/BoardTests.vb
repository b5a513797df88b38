Public Class BoardTests

    Private Shared ReadOnly Tomorrow As Date = Date.Today.AddDays(1)
    Private Shared ReadOnly Day As String = Tomorrow.ToString("yyyy/MM/dd")

    Public Sub New()
        Shop.Open()
        Shop.Hours("10:00", "20:00", "00:30")
        Shop.Staff("0001", "ミキ")
        Shop.Staff("0002", "ユイ")
        Shop.Shift("0001", Day, "10:00", "20:00")
        Shop.Shift("0002", Day, "12:00", "20:00")
        Shop.Course("0001", "カット", 60, 4000)
        Shop.Option("0001", "ヘッドスパ", 30, 2000)
        Shop.Reload()
        Shop.Day(Tomorrow)
    End Sub

    <Fact>
    Public Sub BoardShowsStaffSlotsAndBookingsOfTheDay()
        Db.Exec("insert into Prinorex.TRN_SalesDetails (uri_d,uri_start,uri_end,uri_status,uri_rt_cd,uri_op_cd,uri_rm_cd,uri_stf_cd,uri_shimei_flg,uri_mb_nm,uri_ld_cd,uri_del_flg) " &
                "values (@p0,@p1,@p2,1,'0001','0001','-1','0001','00','山田','123','0')", Day, Day & " 11:00:00", Day & " 12:30:00")
        Shop.Day(Tomorrow)
        Dim eleven = Shop.Slot("11:00")
        Assert.Equal("10:00", Shop.Board(0, Shop.Slot("10:00")))
        Assert.Equal(Shop.Slot("10:00") + 20, Shop.Slot("20:00"))
        Assert.Equal("ミキ", Shop.Board(2, 0))
        Assert.Equal("ユイ", Shop.Board(4, 0))
        Assert.Equal("カット", Shop.Board(2, eleven))
        Assert.Equal("山田", Shop.Board(3, eleven))
        Assert.Equal("ヘッドスパ", Shop.Board(2, eleven + 1))
        Assert.Equal("1名", Shop.Board(1, 1))
        Assert.Equal("1", Shop.Board(1, eleven))
        Assert.Equal(Color.LightSkyBlue, Ui.Eval(Function() Ui.Forms.Form1.DataGridView2.Rows(3).Cells(eleven - 1).Style.BackColor))
        Assert.Equal(Color.Orchid, Ui.Eval(Function() Ui.Forms.Form1.DataGridView2.Rows(3).Cells(eleven).Style.BackColor))
    End Sub

End Class
