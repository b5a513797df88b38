' Holds program-wide state in public module fields that any form can read or change: three SQL
' Server connection sets plus one more connection and command, counters and flags for reservation
' handling, fixed-size working arrays for reservation rows, and a set of grid cell styles. Nothing
' here opens connections or fills arrays, so callers must set these before they read them.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Data.SqlClient

Module Module1

    ''' <summary>
    ''' Each numbered set has its own connection, so a reader in one set can stay open while another
    ''' set runs commands.
    ''' </summary>
    Public SQL0cnn As SqlConnection             'コネクション変数　BEAUTY1MDF用
    Public SQL0cmd As SqlCommand                'コマンド変数　BEAUTY1MDF用
    Public SQL1cnn As SqlConnection             'コネクション変数　SQLSERVER接続１番目用
    Public SQL1cmd As SqlCommand                'コマンド変数　SQLSERVER接続１番目用
    Public SQL1rdr As SqlDataReader             'データリーダー　SQLSERVER接続１番目用
    Public SQL2cnn As SqlConnection             'コネクション変数　SQLSERVER接続２番目用
    Public SQL2cmd As SqlCommand                'コマンド変数　SQLSERVER接続２番目用
    Public SQL2rdr As SqlDataReader             'データリーダー　SQLSERVER接続２番目用
    Public SQL3cnn As SqlConnection             'コネクション変数　SQLSERVER接続３番目用
    Public SQL3cmd As SqlCommand                'コマンド変数　SQLSERVER接続３番目用
    Public SQL3rdr As SqlDataReader             'データリーダー　SQLSERVER接続３番目用
    Public strXQuery As String

    Public ManagerCd As Integer             '管理者コード
    Public ForwardDate As Date              '未来日付
    Public BackwardDate As Date             '過去日付
    ''' <summary>
    ''' With no As clause and Option Strict Off, these three are Object and can hold any returned
    ''' value.
    ''' </summary>
    Public Ret, Ret1, Ret2                  '戻り値
    Public CountRoom As Integer             'ルーム数
    Public CourseProc As Integer            'コース処理時間
    Public CourseSelc As Integer            'チェックボックスを押下されたコースの行番号
    Public RsrvFreeFlag As Integer          '空き時間検索のためのフラグ
    Public RsrvTimeExec As String           '予約状況の予約時刻　実行値用
    Public RsrvStaffExec As String          '予約状況のスタッフ　実行値用

    Public CountRsrv As Integer             '予約件数
    Public PositionRsrv As Integer          '予約行位置
    ''' <summary>
    ''' VB arrays are sized by upper bound, so TimeScale(256) has 257 slots, indices 0 to 256.
    ''' </summary>
    Public TimeScale(256) As Integer        '時刻目盛り配列
    ''' <summary>
    ''' RsrvRoom and RoomStaff both end at index 64, giving 65 slots each.
    ''' </summary>
    Public RsrvRoom(64) As String           '予約行配列　部屋
    Public RoomStaff(64) As String          '予約行配列　部屋－スタッフ対応配列
    ''' <summary>
    ''' RsrvTime, RsrvStaff and UndoBuffer share TimeScale's upper bound of 256.
    ''' </summary>
    Public RsrvTime(256) As String          '予約行配列　時刻
    Public RsrvStaff(256) As String         '予約行配列　スタッフ
    Public UndoBuffer(256) As String        'アンドゥーバッファー
    ''' <summary>
    ''' Indices 0 to 6 give seven entries.
    ''' </summary>
    Public CourseCode(6) As Integer         '選択コースコード
    ''' <summary>
    ''' Each style field gets its own new instance when the module is first used, so none starts as
    ''' Nothing.
    ''' </summary>
    Public CcellstyleSystem As DataGridViewCellStyle = New DataGridViewCellStyle
    Public CcellstyleGray As DataGridViewCellStyle = New DataGridViewCellStyle
    Public CcellstyleWhite As DataGridViewCellStyle = New DataGridViewCellStyle
    Public CcellstyleWhiteCenter As DataGridViewCellStyle = New DataGridViewCellStyle
    Public CcellstyleWhiteCharRed As DataGridViewCellStyle = New DataGridViewCellStyle
    Public CcellstyleMagenta As DataGridViewCellStyle = New DataGridViewCellStyle
    Public CcellstyleRed As DataGridViewCellStyle = New DataGridViewCellStyle
    Public CcellstyleYellow As DataGridViewCellStyle = New DataGridViewCellStyle
    Public CcellstyleGreen As DataGridViewCellStyle = New DataGridViewCellStyle
    Public CcellstyleCyan As DataGridViewCellStyle = New DataGridViewCellStyle
    Public CcellstyleBlue As DataGridViewCellStyle = New DataGridViewCellStyle
    Public CcellstyleBlueNonChar As DataGridViewCellStyle = New DataGridViewCellStyle
    Public CcellstyleSpecial As DataGridViewCellStyle = New DataGridViewCellStyle
End Module
