''' <summary>
''' Statements and queries on the test database (the DSN of the shipped EvviTix.ini), with values in the
''' order of the ? markers: for a test to lay out its rows and read back what a job wrote.
''' </summary>
Public Module TestSql

    Public Sub Sql(ByVal pSql As String, ByVal ParamArray pValues() As Object)
        Rows(pSql, pValues)
    End Sub

    Public Function Rows(ByVal pSql As String, ByVal ParamArray pValues() As Object) As DataTable
        Dim dtRows As New DataTable
        Using cn As New Odbc.OdbcConnection("DSN=EvviTix;UID=evvitix;PWD=evvitix")
            Dim cmd As New Odbc.OdbcCommand(pSql, cn)
            For Each vValue As Object In pValues
                cmd.Parameters.AddWithValue("@p" & cmd.Parameters.Count, vValue)
            Next
            Using da As New Odbc.OdbcDataAdapter(cmd)
                da.Fill(dtRows)
            End Using
        End Using
        Return dtRows
    End Function

End Module
