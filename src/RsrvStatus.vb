''' <summary>
''' Booking statuses that the board paints in their own colours (DataGrid2Load).
''' </summary>
Public Enum RsrvStatus
    Logical = -1            'シアン
    Cancel = 0              '赤
    CancelAfterFixing = 1   'マゼンタ
    Completion = 2          '黄
    PointCard = 3           '緑
End Enum
