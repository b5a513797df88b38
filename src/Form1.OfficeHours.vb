' Rebuilds the Prinorex.MST_OfficeHours table from an opening time, a closing time and a slot
' interval typed into three toolbar text boxes. Each value is trimmed and must be two digits, a
' colon and two digits. If one fails, that box is reset to a default, a message is shown and
' nothing else runs. Valid times become minutes since midnight. The table is then emptied and one
' row per interval is inserted while Dialog3 shows progress, and DataGrid2Load follows.
Option Strict Off
Option Explicit On 

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " メニューイベント処理 "

    '***************************************
    '　実行
    '***************************************
    Private Sub 実行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 実行ToolStripMenuItem.Click
        Dim tOpen, tClose, tInterval As Integer
        ' Each HH:mm value yields two digit runs: the first is multiplied by 60 and NextMatch adds
        ' the minutes, so "09:15" gives 555.
        Dim tDigits As Regex = New Regex("\d+")
        Dim tMatch As Match
        ToolStripTextBox1.Text = Trim(ToolStripTextBox1.Text)
        ToolStripTextBox2.Text = Trim(ToolStripTextBox2.Text)
        ToolStripTextBox3.Text = Trim(ToolStripTextBox3.Text)
        If Regex.IsMatch(ToolStripTextBox1.Text, "^[0-9]{2}[\:][0-9]{2}$") = False Then
            ToolStripTextBox1.Text = "10:00"
            Call MsgBox("開店時刻の指定が誤っています。", MsgBoxStyle.OkOnly, "BeautyParlor")
            Exit Sub
        End If
        If Regex.IsMatch(ToolStripTextBox2.Text, "^[0-9]{2}[\:][0-9]{2}$") = False Then
            ToolStripTextBox2.Text = "22:00"
            Call MsgBox("閉店時刻の指定が誤っています。", MsgBoxStyle.OkOnly, "BeautyParlor")
            Exit Sub
        End If
        If Regex.IsMatch(ToolStripTextBox3.Text, "^[0-9]{2}[\:][0-9]{2}$") = False Then
            ToolStripTextBox3.Text = "00:15"
            Call MsgBox("時間間隔の指定が誤っています。", MsgBoxStyle.OkOnly, "BeautyParlor")
            Exit Sub
        End If
        ' Form2 receives the opening and closing text only after all three boxes pass the format
        ' check.
        Form2.MaskedTextBox7.Text = ToolStripTextBox1.Text
        Form2.MaskedTextBox8.Text = ToolStripTextBox2.Text
        tMatch = tDigits.Match(ToolStripTextBox1.Text)
        If tMatch.Success Then
            tOpen = CInt(tMatch.Value) * 60
            tMatch = tMatch.NextMatch
            If tMatch.Success Then
                tOpen = tOpen + CInt(tMatch.Value)
            End If
        End If
        tMatch = tDigits.Match(ToolStripTextBox2.Text)
        If tMatch.Success Then
            tClose = CInt(tMatch.Value) * 60
            tMatch = tMatch.NextMatch
            If tMatch.Success Then
                tClose = tClose + CInt(tMatch.Value)
            End If
        End If
        tMatch = tDigits.Match(ToolStripTextBox3.Text)
        If tMatch.Success Then
            tInterval = CInt(tMatch.Value) * 60
            tMatch = tMatch.NextMatch
            If tMatch.Success Then
                tInterval = tInterval + CInt(tMatch.Value)
                ' This also rejects "00:00", which gives 0, so the For loop below never gets a
                ' zero step.
                If tInterval < 10 Then
                    ToolStripTextBox3.Text = "00:10"
                    Call MsgBox("時間間隔の指定は１０分以上です。", MsgBoxStyle.OkOnly, "BeautyParlor")
                    Exit Sub
                End If
            End If
        End If

        Dialog3.StartPosition = FormStartPosition.Manual
        ' The / divisions give Doubles, which Option Strict Off converts to integer coordinates
        ' that centre the dialog on the primary screen.
        Dialog3.Location = New Point((Screen.PrimaryScreen.Bounds.Width - Dialog3.Width) / 2, (Screen.PrimaryScreen.Bounds.Height - Dialog3.Height) / 2)
        Dialog3.Show()

        Dialog3.ProgressBar1.Value = 0
        ' Lets the dialog paint before the blocking SQL work starts.
        Application.DoEvents()

        strXQuery = "TRUNCATE TABLE Prinorex.MST_OfficeHours " 'クリア
        SQL1cmd = New SqlCommand(strXQuery)
        SQL1cmd.Connection = SQL1cnn
        ' Emptying the table first means a rerun replaces the slots instead of adding duplicates.
        ' SQL1cnn must already be open here.
        SQL1cmd.ExecuteNonQuery()
        SQL1cmd.Dispose()

        ' Closing time is included only when it falls on a step: 10:00 to 22:00 by 15 minutes
        ' gives 600, 615 … 1320, which is 49 rows. A closing time earlier than opening inserts
        ' nothing.
        For tSpan As Integer = tOpen To tClose Step tInterval

            ' oh_time is HH:mm with a leading zero on the hour and oh_span holds minutes since
            ' midnight, e.g. 555 gives '09:15', 555.
            strXQuery = "INSERT INTO Prinorex.MST_OfficeHours (oh_time,oh_span,oh_flg) VALUES ('" & Format(tSpan \ 60, "00") & ":" & Format(tSpan Mod 60, "00") & "'," & tSpan & ",0);"
            SQL1cmd = New SqlCommand(strXQuery)
            SQL1cmd.Connection = SQL1cnn
            SQL1cmd.ExecuteNonQuery()
            SQL1cmd.Dispose()

            ' This reduces to tSpan / tClose * 100, so the bar starts at the open/close ratio
            ' (600/1320 is about 45), not zero.
            Dialog3.ProgressBar1.Value = (tSpan / tInterval / (tClose / tInterval)) * 100
        Next tSpan

        ' Forces the bar to full, since the last slot may stop short of closing.
        Dialog3.ProgressBar1.Value = 100

        Dialog3.Close()

        Call DataGrid2Load()

    End Sub

#End Region

End Class
