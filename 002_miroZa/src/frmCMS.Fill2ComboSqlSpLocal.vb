' Fills six location-name combo boxes and six matching location-ID combo boxes on the form from
' one ODBC query. Each name list and its ID list are cleared, optionally seeded with an initial
' entry, then filled row by row in lockstep, so a given index in a name box and in its ID box come
' from the same row. The command is raw SQL text, a caller-supplied stored procedure, or a default
' table-details procedure. The caller's connection is opened and closed here, so an already open
' connection makes Open throw and ends in the error path.
Imports System.Drawing.Text
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System
Imports System.Threading.Timer
Imports Microsoft.Office.Interop
Imports NAudio.Wave
Imports System.Data
Imports System.Data.Odbc
Imports NAudio
Imports Microsoft.DirectX.AudioVideoPlayback
Imports System.IO.Ports
Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form


    Sub Fill2ComboSqlSpLocal(ByVal rcstrNombreCampo1 As String, ByVal rcstrNombreCampo2 As String, _
  ByVal rcstrInitVal1 As String, ByVal rcstrInitVal2 As String, ByVal pSqlQuery As String, _
  ByVal psqlType As Integer, ByVal psqlTable As String, ByVal rgStrConexion As OdbcConnection, Optional ByVal pImgType As Integer = 0)
        Dim eHayRegistro As Boolean = False
        Dim eCmd As OdbcCommand
        Dim eDtRdr As OdbcDataReader

        Dim eFileName As String
        Dim eCuenta As Integer = 0
        Dim eCod As Integer
        Dim eVal1 As String
        Dim eVal2 As String
        Dim eImgFile As String = ""
        Dim eImgFileAbs As String
        Dim eTempFile As String = ""
        eFileName = ""
        eImgFileAbs = ""
        eCod = 0
        eVal1 = ""
        eVal2 = ""
        Dim eSQLStoreProcedure As String = ""

        ' All twelve lists are cleared first so repeated calls do not accumulate entries.
        cmbLocationName.Items.Clear()
        cmbLocationID.Items.Clear()
        cmbLocationAll.Items.Clear()
        cmbLocationIDAll.Items.Clear()
        cmbGeneralLocation.Items.Clear()
        cmbGeneralLocationId.Items.Clear()
        cmbLocationOutSls.Items.Clear()
        cmbLocationIdOutSls.Items.Clear()
        cmbLocationRdyTm.Items.Clear()
        cmbLocationIdRdyTm.Items.Clear()
        cmbLocationOutOfSales.Items.Clear()
        cmbLocationIDOutOfSales.Items.Clear()

        ' The initial name and initial ID are seeded independently and only when non-blank after
        ' trimming. If only one of them is given, the name and ID lists end up offset by one
        ' position.
        If rcstrInitVal1.Trim <> "" Then
            cmbLocationName.Items.Add(rcstrInitVal1.Trim)
            cmbLocationAll.Items.Add(rcstrInitVal1.Trim)
            cmbGeneralLocation.Items.Add(rcstrInitVal1.Trim)
            cmbLocationOutSls.Items.Add(rcstrInitVal1.Trim)
            cmbLocationRdyTm.Items.Add(rcstrInitVal1.Trim)
            cmbLocationOutOfSales.Items.Add(rcstrInitVal1.Trim)
        End If
        If rcstrInitVal2.Trim <> "" Then
            cmbLocationID.Items.Add(rcstrInitVal2.Trim)
            cmbLocationIDAll.Items.Add(rcstrInitVal2.Trim)
            cmbGeneralLocationId.Items.Add(rcstrInitVal2.Trim)
            cmbLocationIdOutSls.Items.Add(rcstrInitVal2.Trim)
            cmbLocationIdRdyTm.Items.Add(rcstrInitVal2.Trim)
            cmbLocationIDOutOfSales.Items.Add(rcstrInitVal2.Trim)
        End If

        ' A psqlType of 1 means plain SQL text; any other value runs a stored procedure.
        If psqlType = 1 Then
            eCmd = New OdbcCommand(pSqlQuery, rgStrConexion)
            eCmd.CommandType = CommandType.Text
        Else

            If pSqlQuery.Trim = "" Then
                ' ODBC call escape syntax with two positional placeholders. ODBC binds parameters
                ' by position, so the order of the Adds below matters, not their names.
                eSQLStoreProcedure = "{call spGetSQLTablesDetails (?,?)}"
                eCmd = New OdbcCommand(eSQLStoreProcedure, rgStrConexion)
            Else

                eCmd = New OdbcCommand(pSqlQuery, rgStrConexion)

            End If


            eCmd.CommandType = CommandType.StoredProcedure

        End If
        ' Same condition as the default-procedure branch, so only that procedure gets parameters;
        ' caller-supplied procedure text runs with none.
        If (psqlType <> 1) And (pSqlQuery.Trim = "") Then
            Try
                Dim parm As OdbcParameter
                parm = eCmd.Parameters.Add("@tblName", OdbcType.NVarChar, 128)
                parm.Value = psqlTable.Trim
                parm = eCmd.Parameters.Add("@tblOrder", OdbcType.NVarChar, 100)
                parm.Value = "id"


            Catch eErr As Exception
                ' On failure the lists stay cleared and seeded but get no rows.
                eCmd.Dispose()
                ModuloConexion.sqlConnMchWayOdbcEvviTix.Close()
                Return
            End Try
        End If

        Try

            rgStrConexion.Open()

            eDtRdr = eCmd.ExecuteReader

            ' A row whose first field is null or empty is skipped entirely, because
            ' DBNull.ToString yields an empty string. A column name that the result lacks throws,
            ' which is caught below.
            While eDtRdr.Read
                If Not String.IsNullOrEmpty(eDtRdr(rcstrNombreCampo1.Trim).ToString) Then

                    If Not String.IsNullOrEmpty(eDtRdr(rcstrNombreCampo1.Trim).ToString) Then
                        eVal1 = eDtRdr(rcstrNombreCampo1.Trim).ToString.Trim
                    Else
                        eVal1 = ""
                    End If
                    ' An empty second field still adds an empty string to the ID lists, which
                    ' keeps them aligned with the name lists.
                    If Not String.IsNullOrEmpty(eDtRdr(rcstrNombreCampo2.Trim).ToString) Then
                        eVal2 = eDtRdr(rcstrNombreCampo2.Trim).ToString.Trim
                    Else
                        eVal2 = ""
                    End If

                    cmbLocationName.Items.Add(eVal1.Trim)
                    cmbLocationAll.Items.Add(eVal1.Trim)
                    cmbGeneralLocation.Items.Add(eVal1.Trim)
                    cmbLocationOutSls.Items.Add(eVal1.Trim)
                    cmbLocationRdyTm.Items.Add(eVal1.Trim)
                    cmbLocationOutOfSales.Items.Add(eVal1.Trim)


                    cmbLocationID.Items.Add(eVal2.Trim)
                    cmbLocationIDAll.Items.Add(eVal2.Trim)
                    cmbGeneralLocationId.Items.Add(eVal2.Trim)
                    cmbLocationIdOutSls.Items.Add(eVal2.Trim)
                    cmbLocationIdRdyTm.Items.Add(eVal2.Trim)
                    cmbLocationIDOutOfSales.Items.Add(eVal2.Trim)

                Else
                    eVal1 = ""
                    eVal2 = ""
                End If
            End While

            ' The reader is closed before the connection that it reads from.
            eDtRdr.Close()
            rgStrConexion.Close()

        Catch eErr As Exception
            ' Rows added before the failure stay in the lists, and the error message is shown to
            ' the user.
            rgStrConexion.Close()
            MessageBox.Show("Error: Filling control :" & eErr.Message)

        End Try


    End Sub


End Class
