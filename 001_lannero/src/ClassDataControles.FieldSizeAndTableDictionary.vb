' Reads column metadata and table-dictionary entries from a database and writes dictionary labels
' back. FindFieldSizeFromTable reads the schema of a full-table select over SqlClient. The
' FindTableDictionary pair fetch the dic value stored for a table in dtDcCfgn90001, and the
' UpdateTableDictionary pair set the Dsc of one field and language in a given table; each pair has
' one OleDb version and one Odbc version. Every method opens its connection and closes it before
' returning, and errors from the database calls go to a message box or to logAcd.log instead of
' being thrown.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Threading.Thread
Imports System.IO.File
Imports AxVAXSIPUSERAGENTOCXLib
Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.Windows.Forms.Control
Imports System.Data.Odbc
Imports System.Data.OleDb


Partial Public Class ClassDataControles


#Region "Declaraciones"



    Delegate Sub SetFileStreamCallBack(ByVal vfilename As String, ByVal vFileMode As FileMode)

#End Region


#Region "Funciones de FIELD y TABLAS"

     ''' <summary>
     ''' Returns "precision,scale" as a String for DECIMAL, so precision 10 and scale 2 give "10,2".
     ''' It returns ColumnSize as a String for STRING and the raw ColumnSize value for other types.
     ''' On any failure the error is shown and the initial 0 is returned, so callers can get either
     ''' a String or a number.
     ''' </summary>
     Public Function FindFieldSizeFromTable(ByVal fftFieldName As String, ByVal fftTableName As String, ByVal fftSqlConection As SqlConnection) As Object

        Dim _foundsizefield As Object = 0

        Dim fftSqlComman As New SqlCommand("select * from " + fftTableName, fftSqlConection)

        Dim fftSqlDataReades As SqlDataReader = Nothing

        Try
            ' The connection must arrive closed; if it is already open, Open throws, the Catch
            ' shows the error and the Finally closes the caller's connection.
            fftSqlConection.Open()

            fftSqlDataReades = fftSqlComman.ExecuteReader()

            Dim fftRowMetadataSet() As DataRow

            ' Only the schema is used and no rows are read. The filter matches the trimmed name
            ' exactly; no match leaves an empty array, and the (0) index below then throws into
            ' the Catch.
            fftRowMetadataSet = fftSqlDataReades.GetSchemaTable().Select("ColumnName='" & fftFieldName.Trim() & "'")

            If (fftRowMetadataSet(0)("DataTypeName").ToString().ToUpper().Trim() = "DECIMAL") Then


                _foundsizefield = fftRowMetadataSet(0)("NumericPrecision").ToString() & "," & fftRowMetadataSet(0)("NumericScale").ToString()

            ElseIf (fftRowMetadataSet(0)("DataTypeName").ToString().ToUpper().Trim() = "STRING") Then


                _foundsizefield = fftRowMetadataSet(0)("ColumnSize").ToString()

            Else


                _foundsizefield = fftRowMetadataSet(0)("ColumnSize")


            End If

        Catch
            MsgBox(Err.Description + " here ")
        Finally
            If Not (fftSqlDataReades Is Nothing) Then
                If Not (fftSqlDataReades.IsClosed) Then
                    fftSqlDataReades.Close()
                End If
            End If

            If (fftSqlConection.State = ConnectionState.Open) Then
                fftSqlConection.Close()
            End If

        End Try

        Return _foundsizefield

    End Function

  
    Function FindTableDictionaryOledb(ByVal etConexionString As String, ByVal etTablaSearch As String, ByVal OledbConnEvviTix1 As OleDbConnection) As String
        Dim etDictionary As String = ""
        ' OleDb and Odbc bind ? markers by position, in the order parameters are added, so the @
        ' names play no part in matching.
        Dim etSqlquery As String = "select * from dtDcCfgn90001 where tblnm = ?"
        Dim OledbDataReader As OleDbDataReader
        Try
            ' The query runs on a new connection built from gStrConnectionStringDB1; reassigning
            ' the ByVal argument leaves the caller's connection untouched.
            OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + Err.Description.ToString)
        End Try


        Dim oledbCommand1 As New OleDbCommand(etSqlquery, OledbConnEvviTix1)
        oledbCommand1.CommandType = CommandType.Text
        oledbCommand1.Parameters.AddWithValue("@tblnm", Trim(etTablaSearch))

        Try
            OledbConnEvviTix1.Open()
            OledbDataReader = oledbCommand1.ExecuteReader
            If OledbDataReader.HasRows Then
                ' When several rows match, each non-empty dic overwrites the one before, so the
                ' last non-empty value read wins.
                Do While OledbDataReader.Read
                    If Not String.IsNullOrEmpty(OledbDataReader.Item("dic").ToString) Then
                        etDictionary = OledbDataReader.Item("dic").ToString.Trim
                    End If
                Loop
            End If
            OledbConnEvviTix1.Close()
        Catch ex As Exception
            OledbConnEvviTix1.Close()
            WriteLogFilesACD("logAcd.log", "Error 601002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)
        End Try
        ' No matching row, only blank dic values, or a logged failure all end here with a critical
        ' message and a "" result.
        If Trim(etDictionary) = "" Then
            MsgBox("Table Dictionary not found, Please notify your system manager. ", MsgBoxStyle.Critical)
        End If

        Return etDictionary
    End Function

    Public Function FindTableDictionaryOdbc(ByVal etTablaSearch As String, ByVal odbcConnEvviTix1 As OdbcConnection) As String
        Dim etDictionary As String = ""
        Dim etSqlquery As String = "select * from dtDcCfgn90001 where tblnm = ?"
        Dim odbcDataReader1 As OdbcDataReader

        ' Unlike the OleDb version, this opens the caller's connection as passed, so it must be
        ' closed on entry; it is closed again on both the success and the failure path.
        Dim odbcCommand1 As New OdbcCommand(etSqlquery, odbcConnEvviTix1)
        odbcCommand1.CommandType = CommandType.Text
        odbcCommand1.Parameters.AddWithValue("@tblnm", Trim(etTablaSearch))

        Try
            odbcConnEvviTix1.Open()
            odbcDataReader1 = odbcCommand1.ExecuteReader
            If odbcDataReader1.HasRows Then
                Do While odbcDataReader1.Read
                    If Not String.IsNullOrEmpty(odbcDataReader1.Item("dic").ToString) Then
                        etDictionary = odbcDataReader1.Item("dic").ToString.Trim
                    End If
                Loop
            End If
            odbcConnEvviTix1.Close()
        Catch ex As Exception
            odbcConnEvviTix1.Close()
            WriteLogFilesACD("logAcd.log", "Error 601002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)
        End Try
        If Trim(etDictionary) = "" Then
            MsgBox("Table Dictionary not found, Please notify your system manager. ", MsgBoxStyle.Critical)
        End If

        Return etDictionary
    End Function

    Public Sub UpdateTableDictionaryOdbc(ByVal etFieldname As String, ByVal etNewLabel As String, ByVal etLnguagge As String, ByVal etTablaDic As String, ByVal odbcConnEvviTix1 As OdbcConnection)
        ' A blank label, field name or table makes this a no-op. Or evaluates all three operands,
        ' so Nothing in any of them throws here.
        If etNewLabel.Trim = "" Or etFieldname.Trim = "" Or etTablaDic.Trim = "" Then
            Exit Sub
        End If
        Dim etQueryupdate As String = ""
        ' The table name goes into the statement text because identifiers cannot be parameters;
        ' the AddWithValue calls must stay in Dsc, fldnm, IdLngge order to match the markers.
        etQueryupdate = "Update " + etTablaDic + " set Dsc = ? where fldnm = ? and IdLngge = ?"
        Dim odbcCommandUpd1 As New OdbcCommand(etQueryupdate, odbcConnEvviTix1)
        odbcCommandUpd1.CommandType = CommandType.Text
        odbcCommandUpd1.Parameters.AddWithValue("@Dsc", etNewLabel)
        odbcCommandUpd1.Parameters.AddWithValue("@fldnm", etFieldname.Trim)
        ' Nothing as the language becomes "", so only rows whose IdLngge is empty are updated. The
        ' label is stored untrimmed while the field name is trimmed.
        odbcCommandUpd1.Parameters.AddWithValue("@IdLngge", If(etLnguagge, ""))
        Try
            odbcConnEvviTix1.Open()
            odbcCommandUpd1.ExecuteNonQuery()
            odbcConnEvviTix1.Close()
        Catch ex As Exception
            odbcConnEvviTix1.Close()
            WriteLogFilesACD("logAcd.log", "Error 501003, Setting activation key. Please Contact your system manager." + ex.Message.ToString)
        End Try
    End Sub
    Public Sub UpdateTableDictionaryOledb(ByVal etFieldname As String, ByVal etNewLabel As String, ByVal etLnguagge As String, ByVal etTablaDic As String, ByVal oledbConnEvviTix1 As OleDbConnection)
        If etNewLabel.Trim = "" Or etFieldname.Trim = "" Or etTablaDic.Trim = "" Then
            Exit Sub
        End If
        Dim etQueryupdate As String = ""
        etQueryupdate = "Update " + etTablaDic + " set Dsc = ? where fldnm = ? and IdLngge = ?"

        Try
            ' A fresh connection from gStrConnectionStringDB1 is used, as in
            ' FindTableDictionaryOledb. If building it throws, the exception is dropped and the
            ' argument connection is used instead.
            oledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
        Catch ex As Exception
        End Try


        Dim oledbCommandUpd1 As New OleDbCommand(etQueryupdate, oledbConnEvviTix1)
        oledbCommandUpd1.CommandType = CommandType.Text
        oledbCommandUpd1.Parameters.AddWithValue("@Dsc", etNewLabel)
        oledbCommandUpd1.Parameters.AddWithValue("@fldnm", etFieldname.Trim)
        oledbCommandUpd1.Parameters.AddWithValue("@IdLngge", If(etLnguagge, ""))
        Try
            oledbConnEvviTix1.Open()
            oledbCommandUpd1.ExecuteNonQuery()
            oledbConnEvviTix1.Close()
        Catch ex As Exception
            oledbConnEvviTix1.Close()
            WriteLogFilesACD("logAcd.log", "Error 501003, Setting activation key. Please Contact your system manager." + ex.Message.ToString)
        End Try
    End Sub

#End Region

End Class
