' Handles clicks on a room grid where each room spans two adjacent columns. A first click
' remembers the room and highlights its cell. A second click restores that style and, when exactly
' one of the two rooms holds a reservation, updates the sales details so the reservation moves to
' the empty room, then reloads the grid. The shared fields RoomPosition, ReturnRow1, ReturnColumn1
' and ReturnCcellstyle1 carry the selection between clicks, and a RoomPosition of -1 means nothing
' is selected. A double-click on an occupied room instead shows Dialog2 near the cursor.
Imports System.Data.SqlClient
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        Dim XColumn As Integer
        Dim YRow As Integer
        ' sender is typed Object, so SelectedCells and the cell members are resolved late-bound at
        ' run time.
        For i As Integer = 0 To sender.SelectedCells.Count - 1
            XColumn = sender.SelectedCells(i).ColumnIndex
            YRow = sender.SelectedCells(i).RowIndex
            ' Int truncates the quotient, so columns 4 and 5 both give room 2.
            CountRoom = Int(XColumn / 2)
            '移動元の予満室の場所を記憶する。
            If RoomPosition = -1 Then
                RoomPosition = CountRoom
                ' The style is saved before highlighting so the second click can put it back.
                ReturnCcellstyle1 = DataGridView1.Rows(sender.SelectedCells(i).RowIndex).Cells(sender.SelectedCells(i).ColumnIndex).Style
                DataGridView1.Rows(sender.SelectedCells(i).RowIndex).Cells(sender.SelectedCells(i).ColumnIndex).Style = CcellstyleSystem
                ReturnColumn1 = sender.SelectedCells(i).ColumnIndex
                ReturnRow1 = sender.SelectedCells(i).RowIndex
            Else
                ' The highlighted cell gets its original style back before the grid may be reloaded.
                DataGridView1.Rows(ReturnRow1).Cells(ReturnColumn1).Style = ReturnCcellstyle1
                ' And binds tighter than Or, so this is true only when exactly one room holds a
                ' reservation. Clicking the same room twice, two occupied rooms or two empty rooms
                ' moves nothing.
                If RsrvRoom(CountRoom) <> 0 And RsrvRoom(RoomPosition) = 0 Or
                RsrvRoom(CountRoom) = 0 And RsrvRoom(RoomPosition) <> 0 Then
                    Dim LBL1 As String
                    LBL1 = vbCrLf & "場所の移動を行います。" & vbCrLf & "実行しますか？" & vbCrLf

                    If MsgBox(LBL1, MsgBoxStyle.YesNo, "BeautyParlor") = vbYes Then
                        Dim NewRoom As String = ""
                        Dim StaffCode As String = ""
                        Dim LedgerCode As String = ""
                        Dim OldRoom As String = ""

                        If RsrvRoom(CountRoom) <> 0 Then
                            ' UndoBuffer(0) keeps the reverse update as text, moving the rows back
                            ' from RoomPosition to CountRoom. UndoBuffer(1) is cleared so only one
                            ' statement is held.
                            UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_rm_cd = '" & CountRoom & "' "
                            UndoBuffer(0) = UndoBuffer(0) & "where uri_del_flg = '0' and uri_stf_cd = '" & RoomStaff(CountRoom) & "' and uri_ld_cd = '" & RsrvRoom(CountRoom) & "' and uri_rm_cd = '" & RoomPosition & "'"
                            UndoBuffer(1) = ""
                            strXQuery = "update Prinorex.TRN_SalesDetails set uri_rm_cd = @NewRoom where uri_del_flg = '0' and uri_stf_cd = @StaffCode and uri_ld_cd = @LedgerCode and uri_rm_cd = @OldRoom"
                            ' The second-clicked room is occupied, so its rows move to the
                            ' first-clicked room.
                            NewRoom = CStr(RoomPosition)
                            StaffCode = RoomStaff(CountRoom)
                            LedgerCode = RsrvRoom(CountRoom)
                            OldRoom = CStr(CountRoom)
                        ElseIf RsrvRoom(RoomPosition) <> 0 Then
                            UndoBuffer(0) = "update Prinorex.TRN_SalesDetails set uri_rm_cd = '" & RoomPosition & "' "
                            UndoBuffer(0) = UndoBuffer(0) & "where uri_del_flg = '0' and uri_stf_cd = '" & RoomStaff(RoomPosition) & "' and uri_ld_cd = '" & RsrvRoom(RoomPosition) & "' and uri_rm_cd = '" & CountRoom & "'"
                            UndoBuffer(1) = ""
                            strXQuery = "update Prinorex.TRN_SalesDetails set uri_rm_cd = @NewRoom where uri_del_flg = '0' and uri_stf_cd = @StaffCode and uri_ld_cd = @LedgerCode and uri_rm_cd = @OldRoom"
                            ' Here the first-clicked room is occupied, so its rows move from
                            ' RoomPosition to CountRoom.
                            NewRoom = CStr(CountRoom)
                            StaffCode = RoomStaff(RoomPosition)
                            LedgerCode = RsrvRoom(RoomPosition)
                            OldRoom = CStr(RoomPosition)
                        End If

                        ' The where clause limits the update to rows with uri_del_flg '0' for that
                        ' staff and ledger in the old room. All four values are passed as strings.
                        SQL3cmd = New SqlCommand(strXQuery)
                        SQL3cmd.Connection = SQL3cnn
                        SQL3cmd.Parameters.AddWithValue("@NewRoom", NewRoom)
                        SQL3cmd.Parameters.AddWithValue("@StaffCode", StaffCode)
                        SQL3cmd.Parameters.AddWithValue("@LedgerCode", LedgerCode)
                        SQL3cmd.Parameters.AddWithValue("@OldRoom", OldRoom)
                        SQL3cmd.ExecuteNonQuery()
                        SQL3cmd.Dispose()

                        ' The reload lets the grid show the reservation in its new room.
                        DataGrid1Load()
                    End If
                End If
                ' Whether the move was confirmed or not, clear the source selection.
                RoomPosition = -1
                sender.CurrentCell = Nothing
            End If
        Next

    End Sub

    Private Sub DataGridView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDoubleClick
        Dim XColumn As Integer
        Dim YRow As Integer
        For i As Integer = 0 To sender.SelectedCells.Count - 1
            XColumn = sender.SelectedCells(i).ColumnIndex
            YRow = sender.SelectedCells(i).RowIndex
            CountRoom = Int(XColumn / 2)
            ' Only an occupied room opens the dialog; double-clicks on empty rooms do nothing.
            If RsrvRoom(CountRoom) <> 0 Then
                sender.CurrentCell = Nothing
                ' This clears the highlight that the click handler's first click may have left.
                sender.Rows(ReturnRow1).Cells(ReturnColumn1).Style = ReturnCcellstyle1
                ' Timer1 stays stopped while the modal dialog is open and restarts once it closes.
                Timer1.Stop()

                Dialog2.StartPosition = FormStartPosition.Manual

                ' A cursor right of x 640 shifts the dialog 236 pixels left, so x 700 puts its
                ' left edge at 464.
                If Control.MousePosition.X > 640 Then
                    Dialog2.Location = New System.Drawing.Point(Control.MousePosition.X - 236, Control.MousePosition.Y)
                Else
                    Dialog2.Location = New System.Drawing.Point(Control.MousePosition.X, Control.MousePosition.Y)
                End If
                Dialog2.ShowDialog()
                Timer1.Start()
                ' Resetting here means the next single click starts a new source selection.
                RoomPosition = -1
            End If
        Next

    End Sub
End Class
