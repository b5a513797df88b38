''' <summary>
''' The tests' own connection to the program's database, for making data and reading what the
''' program wrote. Values go in as parameters @p0, @p1, ...
''' </summary>
Public Module Db
    Public Const Server As String = "Data Source=localhost\SQLExpress;Integrated Security=SSPI"
    Public Const Database As String = Server & ";DataBase=BeautyDataBase"

    Private Function Command(ByVal connection As SqlConnection, ByVal sql As String, ByVal values() As Object) As SqlCommand
        Dim cmd As New SqlCommand(sql, connection)
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd
    End Function

    Public Sub Exec(ByVal sql As String, ByVal ParamArray values() As Object)
        Using connection As New SqlConnection(Database)
            connection.Open()
            Command(connection, sql, values).ExecuteNonQuery()
        End Using
    End Sub

    Public Function Scalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using connection As New SqlConnection(Database)
            connection.Open()
            Return Command(connection, sql, values).ExecuteScalar()
        End Using
    End Function

    ''' <summary>The rows of a query, each as its column values.</summary>
    Public Function Rows(ByVal sql As String, ByVal ParamArray values() As Object) As List(Of Object())
        Dim result As New List(Of Object())
        Using connection As New SqlConnection(Database)
            connection.Open()
            Using reader = Command(connection, sql, values).ExecuteReader()
                While reader.Read()
                    Dim row(reader.FieldCount - 1) As Object
                    reader.GetValues(row)
                    result.Add(row)
                End While
            End Using
        End Using
        Return result
    End Function
End Module
