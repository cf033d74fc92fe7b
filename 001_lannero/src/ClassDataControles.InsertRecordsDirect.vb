' Builds and runs SQL Server inserts from comma-separated field and value text, and adds rows to
' in-memory ADO.NET tables from parallel name and value arrays. The SQL path reads column types
' from a DataSet table with the same name to type each parameter, then opens the given connection,
' executes and closes it. The two in-memory variants only fill a new DataRow and append it, so
' nothing reaches the database. Errors are reported through message boxes instead of exceptions,
' and True or False tells the caller whether the row went in.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.String

Partial Public Class ClassDataControles

    Public Function InsertarRegistrosDirect(ByVal bdrStrCamposInsertar As String, ByVal bdrDatosInsertar As String, ByVal bdrNombreTabla As String, ByVal bdrdsDataSet As DataSet, ByVal bdrSqlConexion As SqlConnection)

        Dim bdrstrSql As String = ""
        Dim bdrstrLetra As Char
        ' Fixed arrays hold at most 101 entries (indices 0 to 100), which caps the number of
        ' fields and values per call.
        Dim bdrStrDato(100) As String
        Dim bdrStrCampo(100) As String
        Dim bdrTipo(100) As String
        Dim bdrn As Integer = 0
        Dim bdrStrCampo_ As String = ""
        Dim bdrStrCampo_1 As String = ""
        Dim bdrStrCampo_P As String = ""
        Dim bdrStrDefCampo As String = ""
        Dim bdrObjValor As New Object
        Dim bdrTipoDato As New Object
        Dim bdrDataType As String = ""

        ' A name is captured only when a comma follows it, so the field list is expected to end
        ' with a comma. For example, "Id,Nombre," becomes "Insert into T (Id,Nombre ) Values (
        ' @Id,@Nombre )".
        bdrstrSql = "Insert into " & bdrNombreTabla.Trim & " ("
        bdrn = 0
        For Each bdrstrLetra In bdrStrCamposInsertar.ToString().Trim()
            If bdrstrLetra.ToString() = "," Then
                bdrStrCampo(bdrn) = bdrStrDefCampo
                bdrStrCampo_ += bdrStrDefCampo & ","
                bdrStrCampo_P += "@" & bdrStrDefCampo & ","
                bdrn += 1
                bdrStrDefCampo = ""
            Else
                bdrStrDefCampo += CStr(bdrstrLetra)
            End If
        Next

        ' Drops the trailing comma left by the loop before the closing parenthesis is appended.
        If Microsoft.VisualBasic.Right(bdrStrCampo_, 1) = Chr(44) Then
            bdrStrCampo_ = Microsoft.VisualBasic.Left(bdrStrCampo_, Microsoft.VisualBasic.Len(bdrStrCampo_) - 1)
        End If

        If Microsoft.VisualBasic.Right(bdrStrCampo_P, 1) = Chr(44) Then
            bdrStrCampo_P = Microsoft.VisualBasic.Left(bdrStrCampo_P, Microsoft.VisualBasic.Len(bdrStrCampo_P) - 1)
        End If

        bdrStrCampo_ = bdrStrCampo_ & " )"
        bdrStrCampo_P = bdrStrCampo_P & " )"
        bdrstrSql = (bdrstrSql & bdrStrCampo_ & " Values ( " & bdrStrCampo_P)

        Try
            Dim bdrObjSqlCommand = New SqlCommand(bdrstrSql, bdrSqlConexion)
            Dim bdrdsDataSet_0 As New DataSet
            bdrdsDataSet_0 = bdrdsDataSet
            Dim bdrdscColumn As New DataColumn
            bdrn = 0
            ' Values are split on commas the same way and paired with field names by position. A
            ' value therefore cannot hold a literal comma, and a value with no comma after it is
            ' never read.
            For Each bdrstrLetra In bdrDatosInsertar.ToString().Trim()
                If bdrstrLetra.ToString() = "," Then
                    bdrStrDato(bdrn) = bdrStrDefCampo
                    bdrStrCampo_1 = bdrStrCampo(bdrn)
                    Try
                        ' Case-insensitive match against the DataSet table's columns. If no column
                        ' matches, the type from the previous field is reused because these
                        ' variables are not reset.
                        For Each bdrdscColumn In bdrdsDataSet_0.Tables(bdrNombreTabla.Trim).Columns
                            If bdrdscColumn.ToString().Trim().ToUpper() = bdrStrCampo_1.Trim().ToUpper() Then
                                bdrTipoDato = bdrdscColumn.DataType
                                bdrDataType = bdrdscColumn.DataType.ToString()
                            End If
                        Next
                    Catch oe As Exception
                        MsgBox("Seteando Campos Parametros. " & Err.Description & " " & bdrStrCampo_1 & " " & bdrDataType)
                    End Try
                    Try
                        bdrStrCampo_1 = "@" & bdrStrCampo_1
                        ' The parameter is created here and its value is assigned in the next
                        ' block, so the name with "@" must match the placeholder built above.
                        bdrObjSqlCommand.Parameters.Add(New SqlParameter(bdrStrCampo_1, bdrTipoDato))
                    Catch oe As Exception
                        MsgBox("Creando Parametros. " & Err.Description & " " & bdrStrCampo_1 & " " & bdrTipoDato)
                    End Try

                    Try


                        ' The branch follows the column's .NET type name. Other types get the raw
                        ' text, and SQL Server converts it, so "5" for an Int32 column is sent as
                        ' text.
                        If bdrDataType.ToUpper = "SYSTEM.DATETIME" Then
                            ' CDate on blank text would throw, so a blank date is stored as null.
                            If bdrStrDato(bdrn).Trim <> "" Then

                                bdrObjSqlCommand.Parameters(bdrStrCampo_1).Value = CDate(bdrStrDato(bdrn))
                            Else
                                bdrObjSqlCommand.Parameters(bdrStrCampo_1).Value = DBNull.Value
                            End If
                        ElseIf bdrDataType.ToUpper = "SYSTEM.STRING" Then
                            ' String values containing « go through RetornarComaDatosCampos before
                            ' assignment. Plain strings are stored unchanged.
                            If InStr(bdrStrDato(bdrn), "«", CompareMethod.Text) > 0 Then
                                bdrObjSqlCommand.Parameters(bdrStrCampo_1).Value = RetornarComaDatosCampos(bdrStrDato(bdrn))

                            Else
                                bdrObjSqlCommand.Parameters(bdrStrCampo_1).Value = bdrStrDato(bdrn)
                            End If
                        Else
                            bdrObjSqlCommand.Parameters(bdrStrCampo_1).Value = bdrStrDato(bdrn)
                        End If

                    Catch oe As Exception
                        MsgBox("Seteando el Valor al Parametro. " & Err.Description & " " & bdrStrCampo_1)

                    End Try

                    bdrn += 1
                    bdrStrDefCampo = ""
                Else
                    bdrStrDefCampo += CStr(bdrstrLetra)
                End If
            Next
            ' Opening and closing happen inside this method, so the connection is only in use for
            ' the single ExecuteNonQuery.
            Try
                ' Open throws if the connection is already open, so callers must pass it closed.
                ' All errors here are shown to the user and not rethrown; the return value tells
                ' callers whether the insert ran.
                bdrSqlConexion.Open()
                bdrObjSqlCommand.ExecuteNonQuery()
                bdrSqlConexion.Close()
                Return True
            Catch oe As Exception
                If bdrSqlConexion.State = ConnectionState.Open Then bdrSqlConexion.Close()
                MsgBox("Error: " & Err.Description & ". Insertando Registros Directo.", MsgBoxStyle.Critical)
                MessageBox.Show(oe.Message)
                Return False
            End Try
        Catch oe As Exception
            ' If building the command fails, no return statement runs and the function returns
            ' Nothing instead of True or False.
            MsgBox("Creando Comando Insert. " & Err.Description & " " & bdrstrSql)
        End Try
    End Function

    ''' <summary>
    ''' Adds one row to a DataSet table in memory only. Names and values are paired by array index,
    ''' and a failure leaves the table unchanged.
    ''' </summary>
    Public Function InsertarDataSetDirect(ByVal idrStrCamposInsertar() As String, _
                                          ByVal idrDatosInsertar() As Object, _
                                          ByVal idrNombreTabla As String, _
                                          ByVal idrdsDataSet As DataSet)

        Dim idrStrCampo As String = ""
        Dim idrStrDefCampo As String = ""
        Dim idrStrDato As Object = ""
        Dim iDatoInsertar As Integer = 0
        Dim dr As New DataSet
        Dim dtcColumn As New DataColumn

        Try
            Dim idrDataRow As DataRow = idrdsDataSet.Tables(idrNombreTabla).NewRow
            Dim iCount As Integer = 0
            ' The loop stops at UBound minus one, so the last element of the names array is never
            ' used. For example, with three names only indices 0 and 1 are set.
            For iCount = 0 To UBound(idrStrCamposInsertar) - 1
                idrStrCampo = idrStrCamposInsertar(iCount)
                idrStrDato = idrDatosInsertar(iCount)
                ' Blank names are skipped, so their value is ignored and the column keeps its
                ' default.
                If idrStrCampo.Trim() <> "" Then
                    idrDataRow.Item(idrStrCampo.Trim()) = idrStrDato
                End If
            Next
            ' The row is appended only after every assignment succeeded. A bad column name or
            ' value type jumps to the catch first.
            idrdsDataSet.Tables(idrNombreTabla).Rows.Add(idrDataRow)
            Return True
        Catch ex As Exception
            MsgBox(Err.Description)

            MsgBox("nombre campo  " & idrStrCampo & "  Valor  " & idrStrDato)
            MessageBox.Show(ex.Message)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Same pairing as InsertarDataSetDirect, but it works on a DataTable passed in directly, so
    ''' the table name parameter is never read.
    ''' </summary>
    Public Function InsertarDataTableDirect(ByVal idrStrCamposInsertar() As String, _
                                         ByVal idrDatosInsertar() As Object, _
                                         ByVal idrNombreTabla As String, _
                                         ByVal idrdsDataTable As DataTable)

        Dim idrStrCampo As String = ""
        Dim idrStrDefCampo As String = ""
        Dim idrStrDato = New Object
        Dim idrDatoInsertar As New Object
        Dim dt As New DataTable
        Dim dtcColumn As New DataColumn

        Try
            Dim idrDataRow As DataRow = idrdsDataTable.NewRow

            Dim iCount As Integer = 0
            ' As above, the final name and value pair is excluded by the loop bound.
            For iCount = 0 To UBound(idrStrCamposInsertar) - 1
                idrStrCampo = idrStrCamposInsertar(iCount)
                idrStrDato = idrDatosInsertar(iCount)
                If idrStrCampo.Trim() <> "" Then
                    idrDataRow.Item(idrStrCampo.Trim()) = idrStrDato
                End If
            Next
            ' Only the in-memory table changes. Saving to the database is left to the caller, for
            ' example through a data adapter.
            idrdsDataTable.Rows.Add(idrDataRow)
            Return True
        Catch ex As Exception
            MsgBox(Err.Description)
            MsgBox("nombre campo  " & idrStrCampo & "  Valor  " & idrStrDato)
            MessageBox.Show(ex.Message)
            Return False
        End Try


    End Function

End Class
