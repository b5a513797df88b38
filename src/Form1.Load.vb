' Runs when the form loads. It quits if another process with the same name is running. It then
' checks that the local SQL Express instance can be reached, and calls DataBaseLoad when
' sysdatabases has no BeautyDataBase. Next it opens three connections to that database, which stay
' open after this method returns. It sets up shared grid cell styles, writes the opening and
' closing times from Prinorex.MST_OfficeHours into Form2 as HH:mm, resets RoomPosition and
' VirtualDate, and builds the grids.
Imports System.Data.SqlClient

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '' プログラムの多重起動を防止
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            End
        End If

        '' 初期設定
        '' BeautyDataBase の接合確認
        ErrCode = 0
        ' From here, any runtime error jumps to L0, which records ErrCode and resumes at the next
        ' line, so the check below sees a nonzero ErrCode when Open failed.
        On Error GoTo L0
        SQL0cnn = New SqlConnection("Data Source=localhost\SQLExpress;Integrated Security=SSPI")
        SQL0cnn.Open()

        If ErrCode <> 0 Then
            MsgBox("実行環境の整備が完了していません。", MsgBoxStyle.OkOnly, "BeautyParlor")
            End
        End If

        strXQuery = "select count(*) from sysdatabases where name = 'BeautyDataBase'"

        SQL0cmd = New SqlCommand(strXQuery)
        SQL0cmd.Connection = SQL0cnn

        '' Beauty データベースが存在しない場合、データベースとテーブルを作成
        If SQL0cmd.ExecuteScalar = 0 Then DataBaseLoad()

        ' This connection has no database named and is used only for the existence check, so it is
        ' released before the working connections open.
        SQL0cmd.Dispose()
        SQL0cnn.Close()
        SQL0cnn.Dispose()

        '' 作業用データベースへの接続
        SQL1cnn = New SqlConnection("Data Source=localhost\SQLExpress;DataBase=BeautyDataBase;Integrated Security=SSPI")
        SQL1cnn.Open()
        SQL2cnn = New SqlConnection("Data Source=localhost\SQLExpress;DataBase=BeautyDataBase;Integrated Security=SSPI")
        SQL2cnn.Open()
        SQL3cnn = New SqlConnection("Data Source=localhost\SQLExpress;DataBase=BeautyDataBase;Integrated Security=SSPI")
        SQL3cnn.Open()

        '' セル・スタイルの初期設定
        CcellstyleSystem.BackColor = Color.FromKnownColor(KnownColor.ActiveCaption)
        CcellstyleSystem.ForeColor = Color.White

        CcellstyleGray.BackColor = Color.LightGray

        CcellstyleWhite.BackColor = Color.White

        CcellstyleWhiteCenter.BackColor = Color.White
        CcellstyleWhiteCenter.Alignment = DataGridViewContentAlignment.MiddleCenter

        CcellstyleWhiteCharRed.BackColor = Color.White
        CcellstyleWhiteCharRed.ForeColor = Color.Red

        CcellstyleMagenta.BackColor = Color.Orchid

        CcellstyleRed.BackColor = Color.OrangeRed

        CcellstyleYellow.BackColor = Color.Khaki

        CcellstyleGreen.BackColor = Color.LightGreen

        CcellstyleCyan.BackColor = Color.DeepSkyBlue

        CcellstyleBlue.BackColor = Color.LightSkyBlue

        CcellstyleBlueNonChar.BackColor = Color.LightSkyBlue
        ' The text colour equals the background, so text in cells with this style is hidden.
        CcellstyleBlueNonChar.ForeColor = Color.LightSkyBlue

        CcellstyleSpecial.BackColor = Color.CadetBlue

        '' 開店時刻(分)の初期設定
        strXQuery = "select oh_span from Prinorex.MST_OfficeHours where oh_cd = 1 "
        SQL3cmd = New SqlCommand(strXQuery)
        SQL3cmd.Connection = SQL3cnn
        SQL3rdr = SQL3cmd.ExecuteReader
        ' The default of 600 minutes is used when no row has oh_cd 1; 600 \ 60 = 10 and 600 Mod 60
        ' = 0, shown as "10:00".
        Dim lwTMintime As Integer = 600
        If SQL3rdr.Read Then lwTMintime = CInt(SQL3rdr.GetValue(SQL3rdr.GetOrdinal("oh_span")))
        Form2.MaskedTextBox7.Text = Format(lwTMintime \ 60, "00") & _
                                    ":" & _
                                    Format(lwTMintime Mod 60, "00")
        SQL3rdr.Close()
        SQL3cmd.Dispose()

        '' 閉店時刻(分)の初期設定
        strXQuery = "select max(oh_span) from Prinorex.MST_OfficeHours "
        SQL3cmd = New SqlCommand(strXQuery)
        SQL3cmd.Connection = SQL3cnn
        Dim lwTMaxtime As Integer = 1320
        ' An empty table makes max return NULL, so the default of 1320 ("22:00") stays; otherwise
        ' the scalar query runs a second time to get the value.
        If Not IsDBNull(SQL3cmd.ExecuteScalar) Then lwTMaxtime = CInt(SQL3cmd.ExecuteScalar)
        Form2.MaskedTextBox8.Text = Format(lwTMaxtime \ 60, "00") & _
                                    ":" & _
                                    Format(lwTMaxtime Mod 60, "00")
        SQL3cmd.Dispose()

        '' 初期設定
        RoomPosition = -1
        VirtualDate = 0

        '' データグリッドの初期設定
        DataGrid1Load()
        TableLayoutPanel1Load(0)
        DataGrid2Load()

        ' Keeps normal flow from falling into the error handler.
        Exit Sub

L0:
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.OkOnly, "BeautyParlor")
            ErrCode = Err.Number
            Err.Clear()
        End If
        ' Continues with the statement after the failing one, so later steps still run; only the
        ' connection check ends the program.
        Resume Next

    End Sub

End Class
