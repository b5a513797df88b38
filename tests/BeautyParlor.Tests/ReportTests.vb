Imports System.Reflection

Public Class ReportTests

    Public Sub New()
        Shop.Open()
        Shop.Staff("0001", "ミキ")
        Shop.Course("0001", "カット", 60, 4000)
        Shop.Course("0002", "カラー", 90, 30000)
        Shop.Option("0001", "ヘッドスパ", 30, 2000)
    End Sub

    ''' <summary>A field the report's PrintPage handlers keep in Form1.</summary>
    Private Shared Function Field(ByVal name As String) As Integer
        ' GetField finds only a non-public instance field whose name matches exactly. Otherwise it
        ' returns Nothing and GetValue throws. CInt requires the value to convert to Integer.
        Return Ui.Eval(Function() CInt(GetType(Form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Ui.Forms.Form1)))
    End Function

    ''' <summary>
    ''' Opens the print preview from the menu; the preview shown draws its pages (the PrintPage
    ''' handler runs) and is closed, and its document returned.
    ''' </summary>
    Private Shared Function Preview() As Object
        Dim document As Object = Nothing
        ' The handler is set before the menu click, so it is in place when the modal preview
        ' shows. Refresh makes the control render, which runs PrintPage, and Close then lets the
        ' menu click return.
        Ui.OnDialog(Of PrintPreviewDialog)(Sub(d)
                                               document = d.Document
                                               d.PrintPreviewControl.Refresh()
                                               d.Close()
                                           End Sub)
        Ui.Run(Sub() Ui.Forms.Form1.印刷プレビューVToolStripMenuItem.PerformClick())
        Return document
    End Function

    <Fact>
    Public Sub PreviewShowsTheMonthlyReportForAPastMonthAndTheDailyReportForToday()
        ' A day one month back gives PrintDocument1 and today gives PrintDocument2. Each preview
        ' ends with PageCurrent at 1.
        Shop.Day(Date.Today.AddMonths(-1))
        Assert.Same(Ui.Eval(Function() Ui.Forms.Form1.PrintDocument1), Preview())
        Assert.Equal(1, Field("PageCurrent"))
        Shop.Day(Date.Today)
        Assert.Same(Ui.Eval(Function() Ui.Forms.Form1.PrintDocument2), Preview())
        Assert.Equal(1, Field("PageCurrent"))
        ' An empty Ui.Messages shows that neither preview raised a message box.
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub DailyReportCountsCoursesAndOptionsOfTheDayAndTotalsTheSales()
        RoomTests.Booking(-1, 0, 60, course:="0001", [option]:="")
        RoomTests.Booking(-1, 1, 60, course:="0001", [option]:="")
        RoomTests.Booking(-1, 3, 90, course:="0002", [option]:="0001")
        Shop.Day(Date.Today)
        Preview()
        ' Two カット at 4000 make 8000, and one カラー at 30000 with ヘッドスパ at 2000 adds 32000, for a
        ' total of 40000. Bookings with status 0, 1 and 3 all count.
        Assert.Equal(4000 * 2 + 30000 + 2000, Field("SalesAmount"))
    End Sub

    <Fact>
    Public Sub DailyReportGoesOnToTheOptionsAfterAFullPageAndPrintsAgainFromThePreview()
        ' With the two courses above, 53 courses fill the first page up to its last row.
        For n = 3 To 53
            ' n.ToString("0000") gives codes 0003 to 0053 in the same four-digit form as the
            ' seeded 0001.
            Shop.Course(n.ToString("0000"), "コース" & n, 30, 1000)
        Next
        RoomTests.Booking(-1, 1, 60, course:="0003", [option]:="0001")
        Shop.Day(Date.Today)
        Preview()
        ' Only course 0003 at 1000 and option 0001 at 2000 are booked, so the total is 3000 even
        ' though the report runs over a page.
        Assert.Equal(1000 + 2000, Field("SalesAmount"))
        ' The preview's print button prints the document once more.
        Ui.Run(Sub()
                   ' PreviewPrintController renders pages to images instead of a printer, so Print
                   ' runs the PrintPage handlers again without a device.
                   Ui.Forms.Form1.PrintDocument2.PrintController = New Printing.PreviewPrintController()
                   Ui.Forms.Form1.PrintDocument2.Print()
               End Sub)
        ' PageCurrent is 2 and SalesAmount is still 3000, not 6000. The second print therefore
        ' starts its totals over and again reaches the options page.
        Assert.Equal({2, 1000 + 2000}, {Field("PageCurrent"), Field("SalesAmount")})
    End Sub

    <Fact>
    Public Sub MainMenuOpensTheStaffVisitorAndMasterWindowsAndTheAboutBox()
        Ui.Run(Sub()
                   Ui.Forms.Form1.カスタマイズCToolStripMenuItem.PerformClick()
                   Ui.Forms.Form1.オプションOToolStripMenuItem.PerformClick()
                   Ui.Forms.Form1.メンテナンスMToolStripMenuItem.PerformClick()
                   Ui.Forms.Form1.バージョン情報AToolStripMenuItem.PerformClick()
               End Sub)
        ' Visibility is read before the windows are hidden. Hide does not dispose the forms, so
        ' later tests can show them again.
        Dim shown = Ui.Eval(Function() {Ui.Forms.Form2.Visible, Ui.Forms.Form3.Visible, Ui.Forms.Form4.Visible, Ui.Forms.AboutBox1.Visible})
        Ui.Run(Sub()
                   Ui.Forms.Form2.Hide()
                   Ui.Forms.Form3.Hide()
                   Ui.Forms.Form4.Hide()
                   Ui.Forms.AboutBox1.Hide()
               End Sub)
        ' The assertion comes after hiding, so a failure still leaves all four windows hidden.
        Assert.Equal({True, True, True, True}, shown)
    End Sub

End Class
