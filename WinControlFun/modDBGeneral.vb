''' <summary>
''' Shared helpers for frmMain. localConnectionString feeds its SqlClient query, and CheckNull and
''' CheckNothing normalise database values that may be Nothing or DBNull.
''' </summary>
Module modDBGeneral

    Public localConnectionString As String = System.Configuration.ConfigurationManager.ConnectionStrings("localConnectionString").ConnectionString

    Public Function CheckNull(ByVal Value As Object) As String
        Try
            If IsDBNull(Value) Then
                CheckNull = ""
            Else
                ' Len of Nothing is 0, so Nothing also gives an empty string.
                If Len(Value) = 0 Then
                    CheckNull = ""
                Else
                    CheckNull = CType(Value, String)
                End If
            End If

        Catch ex As Exception
            ' Values that cannot be converted to String also give an empty string.
            CheckNull = ""
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when the value is neither Nothing nor DBNull; for example, 0 or an empty
    ''' string both return True.
    ''' </summary>
    Public Function CheckNothing(ByVal Value As Object) As Boolean

        Try
            CheckNothing = True
            If IsNothing(Value) Then
                CheckNothing = False
            ElseIf IsDBNull(Value) Then
                CheckNothing = False
            End If

        Catch ex As Exception
            CheckNothing = False
        End Try
    End Function

End Module
