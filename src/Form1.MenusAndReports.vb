' Handles Form1's menu commands, the two printed sales reports and the upkeep of the room list
' shown in the first grid. The preview command picks a landscape monthly report (PrintDocument1)
' or a portrait daily report (PrintDocument2) from the calendar selection. The daily report's
' PrintPage handler pages through course rows and then option rows with a reader kept open on
' SQL1cnn, while it counts sales on SQL2cnn. Page, section and running total live in shared
' fields, which are reset before each preview and each daily print job. Adding, deleting and
' renaming rooms keep room codes as a gapless two-digit sequence matching RoomPosition + 1, and
' each command ends by reloading the grid and clearing RoomPosition.
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A double-click leaves the second grid with no current cell; sender is bound late, so it must
    ''' be the grid itself.
    ''' </summary>
    Private Sub DataGridView2_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView2.MouseDoubleClick
        sender.CurrentCell = Nothing
    End Sub

    ''' <summary>
    ''' All three shared connections are closed and disposed before End, which stops the process at
    ''' once.
    ''' </summary>
    Private Sub 終了XToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了XToolStripMenuItem.Click
        SQL1cnn.Close()
        SQL1cnn.Dispose()
        SQL2cnn.Close()
        SQL2cnn.Dispose()
        SQL3cnn.Close()
        SQL3cnn.Dispose()
        End
    End Sub

    ''' <summary>
    ''' Show followed by Activate brings an already open default instance to the front instead of
    ''' opening a second window; the next three menu items use the same pattern.
    ''' </summary>
    Private Sub カスタマイズCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles カスタマイズCToolStripMenuItem.Click
        Form2.Show()
        Form2.Activate()
    End Sub
    Private Sub オプションOToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles オプションOToolStripMenuItem.Click
        Form3.Show()
        Form3.Activate()
    End Sub

    Private Sub メンテナンスMToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メンテナンスMToolStripMenuItem.Click
        Form4.Show()
        Form4.Activate()
    End Sub

    Private Sub バージョン情報AToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョン情報AToolStripMenuItem.Click
        AboutBox1.Show()
        AboutBox1.Activate()
    End Sub

    ''' <summary>
    ''' Each change of the calendar selection reloads the second grid for the new date.
    ''' </summary>
    Private Sub MonthCalendar1_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        DataGrid2Load()
    End Sub

    Private Sub MonthCalendar1_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected

    End Sub

    Private Sub 印刷PToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 印刷PToolStripMenuItem.Click

    End Sub

    Private Sub 印刷プレビューVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 印刷プレビューVToolStripMenuItem.Click
        Dim paper As PaperSize

        ' DateDiff with "m" counts month boundaries from today to the selected day: a day in last
        ' month gives -1. So an earlier month always gets the monthly report, and any later month
        ' gets no preview at all.
        DayNowPastFuture = DateDiff("m", Now.ToString("yyyy/MM/dd"), MonthCalendar1.SelectionStart.Date)
        If DayNowPastFuture > 0 Then
            Exit Sub
        End If
        If DayNowPastFuture < 0 Then
            PageCounter = 1
            ' The loop keeps the last A4 entry the printer reports; if there is none, the
            ' printer's default paper stays.
            For Each paper In PrintDocument1.PrinterSettings.PaperSizes
                If paper.Kind = PaperKind.A4 Then
                    PrintDocument1.DefaultPageSettings.PaperSize = paper
                End If
            Next

            PrintDocument1.DefaultPageSettings.Landscape = True
            ' Margins are in hundredths of an inch, so the printable area starts 0.18 inch from
            ' the left and top edges.
            PrintDocument1.DefaultPageSettings.Margins = New Margins(18, 17, 18, 17)
            PrintPreviewDialog1.Document = PrintDocument1
        Else
            ' Within the current month the daily report is offered only for today or earlier; a
            ' later day gives a positive day count and the command does nothing.
            DayNowPastFuture = DateDiff("d", Now.ToString("yyyy/MM/dd"), MonthCalendar1.SelectionStart.Date)
            If DayNowPastFuture > 0 Then
                Exit Sub
            End If
            ' PageCounter is the page total that PrintDocument1_PrintPage compares with; the daily
            ' report does not read it and stops when its data runs out.
            PageCounter = 2
            For Each paper In PrintDocument2.PrinterSettings.PaperSizes
                If paper.Kind = PaperKind.A4 Then
                    PrintDocument2.DefaultPageSettings.PaperSize = paper
                End If
            Next
            PrintDocument2.DefaultPageSettings.Landscape = False
            PrintDocument2.DefaultPageSettings.Margins = New Margins(18, 17, 18, 17)
            PrintPreviewDialog1.Document = PrintDocument2
        End If
        PrintPreviewDialog1.Width = 1024
        PrintPreviewDialog1.Height = 768

        ' The PrintPage handlers keep state in these fields across pages. Without the reset, a
        ' second preview would continue the page numbers and the total, and would skip opening the
        ' course reader. PrintDocument2 resets them again for each print job (BeginPrint).
        PageCurrent = 0
        SalesAmount = 0
        SectionCurrent = 1
        ' ShowDialog blocks until the preview closes; printing from the preview starts a further
        ' print job.
        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Draws the one-page monthly report on an 18-unit row grid measured from the margin corner:
    ''' title, approval boxes, a date column and one line for each day of the selected month.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim prnPen As New System.Drawing.Pen(System.Drawing.Color.Black, 0.5)
        prnPen.LineJoin = System.Drawing.Drawing2D.LineJoin.Round

        Dim prnFont1 As New Font("ＭＳ Ｐゴシック", 12, System.Drawing.FontStyle.Bold)
        Dim prnFont2 As New Font("ＭＳ Ｐ明朝", 12, System.Drawing.FontStyle.Regular)

        Dim x, y As Integer
        Dim i, j As Integer
        Dim DayCount As Long

        x = e.MarginBounds.X
        y = e.MarginBounds.Y
        j = e.MarginBounds.Width
        i = e.MarginBounds.Height

        ' Even counters fill every other 18-unit row, giving 18 green stripes over the 35 rows
        ' from y + 72 to y + 702. The box below starts at y + 720 and is 72 high.
        For counter As Integer = 0 To 34
            If counter Mod 2 = 0 Then e.Graphics.FillRectangle(Brushes.PaleGreen, New RectangleF(x, y + 72 + counter * 18, j, 18))
        Next
        e.Graphics.DrawRectangle(prnPen, x, y + 72 + 648, j, 72)
        ' Two approval boxes, each 54 wide, sit at x + 1026 and x + 1080, each with an 18-high
        ' label row above a 54-high stamp area.
        e.Graphics.DrawRectangle(prnPen, x + 1026, y, 54, 18)
        e.Graphics.DrawRectangle(prnPen, x + 1026, y + 18, 54, 54)
        e.Graphics.DrawRectangle(prnPen, x + 1080, y, 54, 18)
        e.Graphics.DrawRectangle(prnPen, x + 1080, y + 18, 54, 54)
        ' Branch order matters here. Counter 44 is tested before the counter > 43 branch, so that
        ' branch draws only 45 to 55, and the final Else skips 5 to 39, so only 1 to 3 and 40 to
        ' 42 reach it.
        For counter As Integer = 0 To 55
            If counter = 0 Then
                e.Graphics.DrawString("【" & Format(MonthCalendar1.SelectionStart.Date, "yy年MM月度" & ChrW(&H3000)) & "営業月次報告書】", prnFont1, Brushes.Black, x + counter * 18, y + counter * 18)
            ElseIf counter = 4 Then
                e.Graphics.DrawString("日付", prnFont1, Brushes.Black, x + 0, y + counter * 18)
            ElseIf counter = 44 Then
                e.Graphics.DrawString("承認１", prnFont1, Brushes.Black, x + 1026, y)
                e.Graphics.DrawString("承認２", prnFont1, Brushes.Black, x + 1080, y)
            ElseIf counter = 43 Then
                ' Counter 43 places the print timestamp at y + 774, right-aligned in 21
                ' characters.
                e.Graphics.DrawString(Format(Now, "General Date").PadLeft(21), prnFont1, Brushes.Black, x + 954, y + counter * 18)
            ElseIf counter > 43 Then
                If counter >= 49 Then
                    e.Graphics.DrawString("商品名台数金額" & counter, prnFont2, Brushes.Black, x + counter * 18, y + (counter - 44) * 18)
                Else
                    e.Graphics.DrawString("商品名台数金額" & counter, prnFont1, Brushes.Black, x + counter * 18, y + (counter - 44) * 18)
                End If
            Else
                If (counter >= 5 And counter <= 39) Then Continue For
                e.Graphics.DrawString("商品名台数金額" & counter, prnFont1, Brushes.Black, x + counter * 18, y + counter * 18)
            End If
        Next

        ' DateSerial with day 0 of the next month gives the last day of the selected month. For a
        ' 31-day month the difference is 30, plus 2 gives 32, so the loop below runs from 1 to 31.
        DayCount = DateDiff(DateInterval.Day, DateSerial(DatePart(DateInterval.Year, MonthCalendar1.SelectionStart), DatePart(DateInterval.Month, MonthCalendar1.SelectionStart), 1), DateSerial(DatePart(DateInterval.Year, MonthCalendar1.SelectionStart), DatePart(DateInterval.Month, MonthCalendar1.SelectionStart) + 1, 0)) + 2

        For counter As Integer = 1 To DayCount - 1
            ' Day n is drawn at y + (n + 4) * 18, so day 1 sits just under the header row at y +
            ' 72. The bracketed mark is the first character of the weekday name for that date.
            e.Graphics.DrawString(Convert.ToString(counter).PadLeft(2) & "日（" & Mid(WeekdayName(Weekday(DateSerial(Year(MonthCalendar1.SelectionStart.Date), Month(MonthCalendar1.SelectionStart.Date), counter))), 1, 1) & "）", prnFont2, Brushes.Black, x + 0, y + (counter + 4) * 18)
        Next

        ' With PageCounter set to 1 by the preview command, the first call makes PageCurrent 1 and
        ' ends the document.
        PageCurrent = PageCurrent + 1
        If PageCounter > PageCurrent Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        prnPen.Dispose()
        prnFont1.Dispose()
        prnFont2.Dispose()

    End Sub

    Private Sub PrintDocument2_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument2.BeginPrint
        ' Every print job, the preview's and the printer's, starts again from the first page, the
        ' course reader and a zero total.
        PageCurrent = 0
        SalesAmount = 0
        SectionCurrent = 1
    End Sub

    ''' <summary>
    ''' Draws one portrait page of the daily report. Its position is kept across calls in
    ''' PageCurrent, SectionCurrent, SalesAmount and the open SQL1rdr, so each call continues where
    ''' the last page stopped.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        Dim prnPen As New System.Drawing.Pen(System.Drawing.Color.Black, 0.5)
        prnPen.LineJoin = System.Drawing.Drawing2D.LineJoin.Round

        Dim prnFont1 As New Font("ＭＳ Ｐゴシック", 12, System.Drawing.FontStyle.Bold)
        Dim prnFont2 As New Font("ＭＳ Ｐ明朝", 12, System.Drawing.FontStyle.Regular)

        Dim x, y As Integer
        Dim kingaku As Integer
        Dim i, j As Integer
        Dim EndOfFile As Boolean
        Dim cd As String

        x = e.MarginBounds.X
        y = e.MarginBounds.Y
        j = e.MarginBounds.Width
        i = e.MarginBounds.Height

        ' Incremented before drawing, so the footer shows this page's number, starting at 1.
        PageCurrent = PageCurrent + 1

        For counter As Integer = 0 To 54
            ' 28 stripes cover the 55 rows from y + 72. The 72-high box at y + 1062 below them
            ' holds the sales total on the last page.
            If counter Mod 2 = 0 Then e.Graphics.FillRectangle(Brushes.PaleGreen, New RectangleF(x, y + 72 + counter * 18, j, 18))
        Next
        e.Graphics.DrawRectangle(prnPen, x, y + 72 + 990, j, 72)

        e.Graphics.DrawRectangle(prnPen, x + 684, y, 54, 18)
        e.Graphics.DrawRectangle(prnPen, x + 684, y + 18, 54, 54)
        e.Graphics.DrawRectangle(prnPen, x + 738, y, 54, 18)
        e.Graphics.DrawRectangle(prnPen, x + 738, y + 18, 54, 54)
        ' Header labels and the column headings at y + 72 use fixed x offsets (0, 252, 342, 432)
        ' that the data rows reuse. Counter 62 puts the page number and timestamp in the footer at
        ' y + 1116.
        For counter As Integer = 0 To 62
            If counter = 0 Then
                e.Graphics.DrawString("【" & Format(MonthCalendar1.SelectionStart.Date, "yy年MM月dd日（ddd）" & ChrW(&H3000)) & "営業日次報告書】", prnFont1, Brushes.Black, x + 0, y + 0)
                e.Graphics.DrawString("承認１", prnFont1, Brushes.Black, x + 684, y)
                e.Graphics.DrawString("承認２", prnFont1, Brushes.Black, x + 738, y)
            ElseIf counter = 2 Then
                e.Graphics.DrawString("勤務人数", prnFont1, Brushes.Black, x + 54, y + 36)
            ElseIf counter = 3 Then
                e.Graphics.DrawString("来店客数", prnFont1, Brushes.Black, x + 54, y + 54)
            ElseIf counter = 4 Then
                e.Graphics.DrawString("コース名", prnFont1, Brushes.Black, x + 0, y + 72)
                e.Graphics.DrawString("単価", prnFont1, Brushes.Black, x + 252, y + 72)
                e.Graphics.DrawString("回数", prnFont1, Brushes.Black, x + 342, y + 72)
                e.Graphics.DrawString("売上", prnFont1, Brushes.Black, x + 432, y + 72)
            ElseIf counter = 62 Then
                e.Graphics.DrawString("Page." & Format(PageCurrent, "##0"), prnFont1, Brushes.Black, x + 0, y + 1116)
                e.Graphics.DrawString(Format(Now, "General Date").PadLeft(21), prnFont1, Brushes.Black, x + 612, y + 1116)
            Else
                If counter > 36 Then
                    If counter > 58 Then Continue For
                ElseIf counter < 5 Then
                    Continue For
                End If
            End If
        Next

        ' The reader is opened only on the first page of the first section and is read across
        ' later PrintPage calls. PageCurrent and SectionCurrent are therefore reset at the start
        ' of each print job (BeginPrint).
        If PageCurrent = 1 And SectionCurrent = 1 Then
            strXQuery = "select * from Prinorex.MST_Course where rt_cd != '0000'"
            SQL1cmd = New SqlCommand(strXQuery)
            SQL1cmd.Connection = SQL1cnn
            SQL1rdr = SQL1cmd.ExecuteReader()
        End If

        EndOfFile = True
        ' Each page has 54 data rows, drawn from y + 90 to y + 1044. A row read from the reader
        ' draws name, unit price, sale count and line total, and adds the line total to
        ' SalesAmount.
        For counter As Integer = 1 To 54
            ' EndOfFile holds True while a row was read, or when the options are still to be read.
            EndOfFile = SQL1rdr.Read
            If EndOfFile Then
                If SectionCurrent = 1 Then
                    e.Graphics.DrawString(SQL1rdr.GetValue(SQL1rdr.GetOrdinal("rt_nm")), prnFont2, Brushes.Black, x + 0, y + (counter + 4) * 18)
                    kingaku = SQL1rdr.GetValue(SQL1rdr.GetOrdinal("rt_kingaku"))
                    strXQuery = "select count(*) from Prinorex.TRN_SalesDetails where uri_d = @uri_d and uri_rt_cd = @cd and uri_del_flg = 0 "
                    cd = SQL1rdr.GetValue(SQL1rdr.GetOrdinal("rt_cd")).ToString
                Else
                    e.Graphics.DrawString(SQL1rdr.GetValue(SQL1rdr.GetOrdinal("op_nm")), prnFont2, Brushes.Black, x + 0, y + (counter + 4) * 18)
                    kingaku = SQL1rdr.GetValue(SQL1rdr.GetOrdinal("op_kingaku"))
                    strXQuery = "select count(*) from Prinorex.TRN_SalesDetails where uri_d = @uri_d and uri_op_cd = @cd and uri_del_flg = 0 "
                    cd = SQL1rdr.GetValue(SQL1rdr.GetOrdinal("op_cd")).ToString
                End If
                SQL2cmd = New SqlCommand(strXQuery)
                ' The counts run on SQL2cnn because SQL1cnn is busy with the open reader, and a
                ' connection cannot run a second command while a reader on it is open unless
                ' multiple active result sets are enabled.
                SQL2cmd.Connection = SQL2cnn
                ' The date is passed as the string form of the selected day. Only rows for that
                ' day and that code, with uri_del_flg 0, are counted.
                SQL2cmd.Parameters.AddWithValue("@uri_d", CStr(MonthCalendar1.SelectionStart.Date))
                SQL2cmd.Parameters.AddWithValue("@cd", cd)
                ' "#,###" prints nothing for zero, so a zero price or a line with no sales leaves
                ' the cell blank rather than showing 0.
                e.Graphics.DrawString(Format(kingaku, "#,###"), prnFont2, Brushes.Black, x + 252, y + (counter + 4) * 18)
                ' ExecuteScalar runs the count query again on each of these three lines, so the
                ' shown count, the line total and the running total each come from a separate
                ' execution.
                e.Graphics.DrawString(SQL2cmd.ExecuteScalar.ToString, prnFont2, Brushes.Black, x + 342, y + (counter + 4) * 18)
                e.Graphics.DrawString(Format(kingaku * SQL2cmd.ExecuteScalar, "#,###"), prnFont2, Brushes.Black, x + 432, y + (counter + 4) * 18)
                SalesAmount += (kingaku * SQL2cmd.ExecuteScalar)
                SQL2cmd.Dispose()
            Else
                ' When the courses run out, the reader is replaced by one over options with op_cd
                ' above zero. This iteration draws nothing, so one blank row separates courses
                ' from options. EndOfFile is forced True, so a page that ends here still asks for
                ' another.
                If SectionCurrent = 1 Then
                    SQL1rdr.Close()
                    SQL1cmd.Dispose()
                    strXQuery = "select * from Prinorex.MST_Option where op_cd > 0"
                    SQL1cmd = New SqlCommand(strXQuery)
                    SQL1cmd.Connection = SQL1cnn
                    SQL1rdr = SQL1cmd.ExecuteReader()
                    SectionCurrent = 2
                    EndOfFile = True
                Else
                    ' Leaves the loop when the option reader is also exhausted, with EndOfFile
                    ' False.
                    Exit For
                End If
            End If
        Next

        ' A page filled with 54 read rows asks for another page and leaves the reader open. If the
        ' last option lands exactly on row 54, the next page reads nothing and shows only the
        ' total.
        If EndOfFile = True Then
            e.HasMorePages = True
        Else
            e.Graphics.DrawString("売上合計", prnFont1, Brushes.Black, x + 342, y + 1062)
            e.Graphics.DrawString(Format(SalesAmount, "#,###") & "円", prnFont1, Brushes.Black, x + 432, y + 1062)
            SQL1rdr.Close()
            SQL1cmd.Dispose()
            e.HasMorePages = False
        End If
        prnPen.Dispose()
        prnFont1.Dispose()
        prnFont2.Dispose()

    End Sub

    ''' <summary>
    ''' Inserts an empty room sized 72 by 72. With no selection it goes after the last room. With a
    ''' room selected, the new room takes that room's code, and the selected room and those after it
    ''' move up one code.
    ''' </summary>
    Private Sub 追加AToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 追加AToolStripMenuItem1.Click
        Dim RoomCount As Integer
        Dim r As Integer

        strXQuery = "SELECT count(*) FROM Prinorex.MST_Room "
        SQL1cmd = New SqlCommand(strXQuery)
        SQL1cmd.Connection = SQL1cnn

        ' Each ExecuteScalar here runs the count query again. Codes have two digits, so with fewer
        ' than 99 rooms the new code is at most 99.
        If SQL1cmd.ExecuteScalar > 0 Then
            If SQL1cmd.ExecuteScalar < 99 Then

                If RoomPosition = -1 Then
                    strXQuery = "INSERT INTO Prinorex.MST_Room (rm_cd,rm_nm,rm_sz1,rm_sz2,rm_emp_cd) VALUES ('" & Format(SQL1cmd.ExecuteScalar + 1, "00") & "','',72,72,0) "
                    SQL2cmd = New SqlCommand(strXQuery)
                    SQL2cmd.Connection = SQL2cnn
                    SQL2cmd.ExecuteNonQuery()
                    SQL2cmd.Dispose()
                Else
                    RoomCount = SQL1cmd.ExecuteScalar
                    ' Codes are shifted from the highest down. With 5 rooms and RoomPosition 1,
                    ' 05→06, 04→05, 03→04 and 02→03, then 02 is inserted. Going upward would
                    ' rename 02 to the still existing 03, and the next step would move both rooms.
                    For r = RoomCount To RoomPosition + 1 Step -1
                        strXQuery = "UPDATE Prinorex.MST_Room SET rm_cd = '" & Format(r + 1, "00") & "' WHERE rm_cd = '" & Format(r, "00") & "' "
                        SQL2cmd = New SqlCommand(strXQuery)
                        SQL2cmd.Connection = SQL2cnn
                        SQL2cmd.ExecuteNonQuery()
                        SQL2cmd.Dispose()
                    Next
                    strXQuery = "INSERT INTO Prinorex.MST_Room (rm_cd,rm_nm,rm_sz1,rm_sz2,rm_emp_cd) VALUES ('" & Format(RoomPosition + 1, "00") & "','',72,72,0) "
                    SQL2cmd = New SqlCommand(strXQuery)
                    SQL2cmd.Connection = SQL2cnn
                    SQL2cmd.ExecuteNonQuery()
                    SQL2cmd.Dispose()
                End If
            Else
                MsgBox("これ以上は追加できません。", , "BeautyParlor")
            End If
        Else
            strXQuery = "INSERT INTO Prinorex.MST_Room (rm_cd,rm_nm,rm_sz1,rm_sz2,rm_emp_cd) VALUES ('01','',72,72,0) "
            SQL2cmd = New SqlCommand(strXQuery)
            SQL2cmd.Connection = SQL2cnn
            SQL2cmd.ExecuteNonQuery()
            SQL2cmd.Dispose()
        End If
        SQL1cmd.Dispose()

        DataGrid1Load()
        ' RoomPosition goes back to -1 after the reload, so the next command acts on no room until
        ' one is selected again.
        RoomPosition = -1
    End Sub
    ''' <summary>
    ''' The selected room's name cell is column RoomPosition × 2 of the first row; RoomPosition 2
    ''' edits column 4. Setting CurrentCell raises SelectionChanged, which makes the grid read-only,
    ''' so ReadOnly must be cleared after it, as here. BeginEdit(True) selects the whole text.
    ''' </summary>
    Private Sub 編集EToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 編集EToolStripMenuItem2.Click
        If RoomPosition <> -1 Then
            DataGridView1.CurrentCell = DataGridView1(RoomPosition * 2, 0)
            DataGridView1.ReadOnly = False
            DataGridView1.EditMode = DataGridViewEditMode.EditOnEnter
            DataGridView1.BeginEdit(True)
        End If
    End Sub
    Private Sub 削除DToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 削除DToolStripMenuItem3.Click
        Dim RoomCount As Integer
        Dim r As Integer

        If RoomPosition <> -1 Then
            strXQuery = "SELECT count(*) FROM Prinorex.MST_Room "
            SQL1cmd = New SqlCommand(strXQuery)
            SQL1cmd.Connection = SQL1cnn
            ' The message shows only when a room is selected but the table is empty.
            If SQL1cmd.ExecuteScalar > 0 Then
                strXQuery = "DELETE FROM Prinorex.MST_Room WHERE rm_cd = '" & Format(RoomPosition + 1, "00") & "' "
                SQL2cmd = New SqlCommand(strXQuery)
                SQL2cmd.Connection = SQL2cnn
                SQL2cmd.ExecuteNonQuery()
                SQL2cmd.Dispose()

                ' This count is taken after the delete, so it is one less than before. With 5
                ' rooms and RoomPosition 1, code 02 is deleted, the count is 4, and the loop
                ' renames 03→02, 04→03 and 05→04. Going upward keeps each target code free.
                RoomCount = SQL1cmd.ExecuteScalar
                For r = RoomPosition + 1 To RoomCount
                    strXQuery = "UPDATE Prinorex.MST_Room SET rm_cd = '" & Format(r, "00") & "' WHERE rm_cd = '" & Format(r + 1, "00") & "' "
                    SQL2cmd = New SqlCommand(strXQuery)
                    SQL2cmd.Connection = SQL2cnn
                    SQL2cmd.ExecuteNonQuery()
                    SQL2cmd.Dispose()
                Next
            Else
                MsgBox("これ以上は削除できません。", , "BeautyParlor")
            End If
            SQL1cmd.Dispose()
            DataGrid1Load()
            RoomPosition = -1
        End If
    End Sub

    ''' <summary>
    ''' The room to update comes from RoomPosition, not from the edited cell's column, so
    ''' RoomPosition must still point at the room opened by the edit command. A cell with no value
    ''' is saved as an empty name.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit

        strXQuery = "UPDATE Prinorex.MST_Room SET rm_nm = @rm_nm WHERE rm_cd = '" & Format(RoomPosition + 1, "00") & "' "
        SQL1cmd = New SqlCommand(strXQuery)
        SQL1cmd.Connection = SQL1cnn
        SQL1cmd.Parameters.AddWithValue("@rm_nm", Convert.ToString(DataGridView1(e.ColumnIndex, e.RowIndex).Value))
        SQL1cmd.ExecuteNonQuery()
        SQL1cmd.Dispose()
        ' Back to the grid's default, so leaving the cell starts no edit of the next one.
        DataGridView1.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2

    End Sub

    ''' <summary>
    ''' Any change of selection makes the grid read-only again, so names can be edited only through
    ''' the edit command.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        DataGridView1.ReadOnly = True
    End Sub

End Class
