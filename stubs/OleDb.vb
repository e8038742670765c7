' A stand-in for System.Data.OleDb, which Mono leaves unimplemented. It holds only the members that
' frmMain calls and hands each on to System.Data.SqlClient. It is compiled into WinControlFun on hosts
' other than Windows; on Windows the real provider is used.
Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend ReadOnly SqlConnection As SqlClient.SqlConnection

        ''' <summary>
        ''' SqlClient reads the same connection string, less its Provider keyword.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            Dim builder As New Common.DbConnectionStringBuilder()
            builder.ConnectionString = connectionString
            builder.Remove("Provider")
            SqlConnection = New SqlClient.SqlConnection(builder.ConnectionString)
        End Sub

        Public Sub Open()
            SqlConnection.Open()
        End Sub

        Public Sub Close()
            SqlConnection.Close()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        ''' <summary>
        ''' OLE DB binds by position, so the name is not kept.
        ''' </summary>
        Public Sub AddWithValue(ByVal name As String, ByVal value As Object)
            Values.Add(value)
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        ''' <summary>
        ''' Each "?" becomes @p1, @p2, ... in order, bound to the values added in that order. Gives
        ''' Nothing when no row matches and DBNull for a NULL.
        ''' </summary>
        Public Function ExecuteScalar() As Object
            Dim parts = CommandText.Split("?"c)
            Using command As New SqlClient.SqlCommand(parts(0), Connection.SqlConnection)
                For i = 1 To parts.Length - 1
                    command.CommandText &= "@p" & i & parts(i)
                    command.Parameters.AddWithValue("@p" & i, Parameters.Values(i - 1))
                Next
                Return command.ExecuteScalar()
            End Using
        End Function
    End Class

End Namespace
