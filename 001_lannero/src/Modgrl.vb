' Creates and checks per-machine activation keys stored in table dtSgstky98010, where rows are
' looked up by the MAC address after Crypto.Encrypt with the shared security string. Every method
' first encrypts the incoming address, then picks a path from the working database type flag:
' value 1 runs ODBC stored procedures on the caller's connection, and any other value runs text
' SQL on a new OleDb connection stored in ModuloConexion.OledbConnEvviTix1. VerifyMacAddress only
' tests that a row exists, and FindAutoMacAddressValidationKey reads its autoky column.
' VerifyAuthorizationKey decodes the stored Idkey and compares it with the MAC and rndKey.
' SetActivationKey derives new key values from the MAC and then updates or inserts the row. Each
' method opens and closes the connection itself, so the connection passed in must be closed when
' the call begins.
Imports System.Data.OleDb
Imports System.Data.Odbc

Partial Module Modgrl

    ''' <summary>
    ''' Returns True when at least one row matches the encrypted MAC and False otherwise; read
    ''' failures are logged to logsec.log and give False.
    ''' </summary>
    Public Function VerifyMacAddress(ByVal pMacAddress As String, ByVal pConnOdbcParam1 As OdbcConnection) As Boolean
        Dim stringQry As String = ""
        Dim strMacAddress As String = ""
        Dim blnFoundMacAddress As Boolean = False

        Try

            ' The lookup compares the stored MAddr with this encrypted text, so a stored row must
            ' hold the value Crypto.Encrypt gives for the same MAC and security string.
            strMacAddress = Crypto.Encrypt(pMacAddress, EvviTixVariables.m_gstrVarCryptSecurityString)

            ' A flag of 1 uses the SQL Server stored procedure over ODBC; every other value,
            ' including 0, takes the Access branch below.
            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then 'Sql Server
                ' ODBC call escape syntax; the single ? is filled by position from the first
                ' parameter, not by the name "@MAddr".
                stringQry = "{call spGetActKeyInfodtSgstky98010 (?)}"
                Dim myCommand As New OdbcCommand(stringQry, pConnOdbcParam1)
                myCommand.CommandType = CommandType.StoredProcedure

                Try
                    ' The parameter is declared as NVarChar of size 150, and the encrypted value
                    ' is trimmed so that padding cannot break the match.
                    myCommand.Parameters.Add("@MAddr", Odbc.OdbcType.NVarChar, 150).Value = strMacAddress.Trim

                Catch eParam2 As Exception
                    WriteLogFilesACD("logsec.log", "Error 3001, Creating parameter to verify licensed. Please Contact your system manager." & eParam2.Message.ToString())
                    pConnOdbcParam1.Close()
                    ' Exit Function leaves the return variable at its Boolean default, so the
                    ' caller gets False.
                    Exit Function
                End Try
                Try
                    ' Open throws if the caller's connection is already open; the Catch then logs
                    ' the error and returns False.
                    pConnOdbcParam1.Open()
                    ' Only HasRows is checked and no column is read, so any number of matching
                    ' rows, one or more, gives True.
                    If myCommand.ExecuteReader().HasRows Then
                        blnFoundMacAddress = True
                    Else
                        blnFoundMacAddress = False
                    End If
                Catch eRead As Exception
                    WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & eRead.Message.ToString())
                    pConnOdbcParam1.Close()
                    myCommand.Dispose()
                    Return False

                End Try
                myCommand.Dispose()
                pConnOdbcParam1.Close()

            Else 'Access
                stringQry = "Select * from dtSgstky98010 Where MAddr = ?"

                Try
                    ' The Access branch ignores pConnOdbcParam1 and replaces the shared
                    ' ModuloConexion.OledbConnEvviTix1 with a new connection on every call.
                    ModuloConexion.OledbConnEvviTix1 = New OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)

                Catch eConx As Exception
                    ' If the constructor throws, the shared field keeps its previous connection
                    ' and the code below runs with that one.
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err().Description.ToString)
                End Try

                ' The command is bound to the shared field, so any other code that uses
                ' ModuloConexion.OledbConnEvviTix1 now sees this new connection.
                Dim myCommand As New OleDbCommand(stringQry, ModuloConexion.OledbConnEvviTix1)

                myCommand.CommandType = CommandType.Text
                ' OleDb also fills ? markers by position; the "@MAddr" name is only a label.
                myCommand.Parameters.AddWithValue("@MAddr", strMacAddress.Trim)

                Try
                    ModuloConexion.OledbConnEvviTix1.Open()
                    If myCommand.ExecuteReader().HasRows Then
                        blnFoundMacAddress = True
                    Else
                        blnFoundMacAddress = False
                    End If
                Catch eRead As Exception
                    WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & eRead.Message.ToString())
                    ModuloConexion.OledbConnEvviTix1.Close()
                    myCommand.Dispose()
                    Return False

                End Try
                myCommand.Dispose()
                ModuloConexion.OledbConnEvviTix1.Close()
            End If

        Catch ex As Exception
            ' The outer Catch shows a dialog instead of rethrowing, and the function then returns
            ' whatever the flag held at the moment of failure.
            MsgBox("Error: 060670 " & Err().Description & ". Please contact your system manager.")
        End Try

        Return blnFoundMacAddress
    End Function


    '-------------------------------------------------------------------------------------------------------------
    Public Function FindAutoMacAddressValidationKey(ByVal pMacAddress As String, ByVal pConnOdbcParam1 As OdbcConnection) As String
        ' FindAutoMacAddressValidationKey returns the trimmed autoky value from the matching row,
        ' or an empty string when there is no row, the value is empty or an error occurs.
        Dim stringQry As String = ""
        Dim strMacAddress As String = ""
        Dim strAutoKey As String = ""

        Try
            strMacAddress = Crypto.Encrypt(pMacAddress, EvviTixVariables.m_gstrVarCryptSecurityString)
            ' Only the SQL Server type has a branch here; on Access the function falls straight
            ' through and returns "".
            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then 'Sql Server
                stringQry = "{call spGetActKeyInfodtSgstky98010 (?)}"
                Dim myCommand As New OdbcCommand(stringQry, pConnOdbcParam1)
                myCommand.CommandType = CommandType.StoredProcedure

                Try
                    myCommand.Parameters.Add("@MAddr", Odbc.OdbcType.NVarChar, 150).Value = strMacAddress.Trim

                Catch eParam2 As Exception
                    ' A parameter failure closes the connection without logging and without
                    ' leaving the function, so execution goes on to the Open below.
                    pConnOdbcParam1.Close()
                End Try
                Try
                    Dim loReader As OdbcDataReader
                    pConnOdbcParam1.Open()
                    loReader = myCommand.ExecuteReader()
                    If loReader.HasRows Then
                        ' Each row read overwrites the key, so with duplicate rows the last
                        ' non-empty autoky wins.
                        While loReader.Read()
                            If Not String.IsNullOrEmpty(loReader("autoky").ToString()) Then
                                strAutoKey = loReader("autoky").ToString.Trim
                            End If

                        End While
                    End If

                Catch eRead As Exception
                    ' Read errors are not logged; the key read before the failure, or "", is
                    ' returned.
                    pConnOdbcParam1.Close()
                    myCommand.Dispose()
                End Try
                myCommand.Dispose()
                pConnOdbcParam1.Close()

            End If
        Catch ex As Exception
            MsgBox("Error: 060770 " & Err().Description & ". Please contact your system manager.")
        End Try
        Return strAutoKey.Trim
    End Function
    ''' <summary>
    ''' Returns True only when the decrypted Idkey, split at its dash, gives back both the MAC
    ''' address passed in and the decrypted rndKey stored in the same row.
    ''' </summary>
    Public Function VerifyAuthorizationKey(ByVal pMacAddress As String, ByVal pConnOdbcParam1 As OdbcConnection) As Boolean
        Dim stringQry As String = ""
        Dim strMacAddress As String = ""
        Dim loopstring As String = ""
        Dim strLstLvlRnd As String = ""
        Dim strIntegerKy As String = ""
        Dim vintFound As Integer = 0
        Dim vstrLstLevelDecrypted As String = ""
        Dim vintFoundAuthorizationKey As Boolean = False

        ' This call has no Try around it, unlike the steps below, so an exception from Encrypt
        ' reaches the caller.
        strMacAddress = Crypto.Encrypt(pMacAddress, EvviTixVariables.m_gstrVarCryptSecurityString)

        If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then 'Sql Server
            stringQry = "{call spGetActKeyInfodtSgstky98010 (?)}"
            Dim myCommand As New OdbcCommand(stringQry, pConnOdbcParam1)
            myCommand.CommandType = CommandType.StoredProcedure

            Try
                myCommand.Parameters.Add("@MAddr", Odbc.OdbcType.NVarChar, 150).Value = strMacAddress.Trim

            Catch eParam2 As Exception
                WriteLogFilesACD("logsec.log", "Error 3001, Creating parameter verify licensed. Please Contact your system manager." & eParam2.Message.ToString())
                pConnOdbcParam1.Close()
                ' Exit Function returns the Boolean default, False.
                Exit Function
            End Try
            Try
                Dim loReader As OdbcDataReader
                pConnOdbcParam1.Open()
                loReader = myCommand.ExecuteReader()
                If loReader.HasRows Then
                    ' Every column is decrypted for each row, so with duplicate rows the last
                    ' non-empty value of each column is the one compared.
                    While loReader.Read()
                        If Not String.IsNullOrEmpty(loReader("MAddrCvrtd").ToString()) Then
                            loopstring = Crypto.Decrypt(loReader("MAddrCvrtd"), EvviTixVariables.m_gstrVarCryptSecurityString)
                        End If
                        If Not String.IsNullOrEmpty(loReader("rndKey").ToString()) Then
                            strLstLvlRnd = loReader("rndKey")
                            strLstLvlRnd = Crypto.Decrypt(strLstLvlRnd, EvviTixVariables.m_gstrVarCryptSecurityString)
                        End If
                        If Not String.IsNullOrEmpty(loReader("Idkey").ToString()) Then
                            strIntegerKy = loReader("Idkey")
                            strIntegerKy = Crypto.Decrypt(strIntegerKy, EvviTixVariables.m_gstrVarCryptSecurityString)
                        End If
                    End While
                End If
            Catch eRead As Exception
                WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & eRead.Message.ToString())
                pConnOdbcParam1.Close()
                myCommand.Dispose()
                Return False
            End Try
            myCommand.Dispose()
            pConnOdbcParam1.Close()

        Else 'Access

            ' This is the same lookup as in VerifyMacAddress; it replaces the shared OleDb
            ' connection and reads the same three columns.
            stringQry = "Select * from dtSgstky98010 Where MAddr = ?"

            Try
                ModuloConexion.OledbConnEvviTix1 = New OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)

            Catch eConx As Exception
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err().Description.ToString)
            End Try

            Dim myCommand As New OleDbCommand(stringQry, ModuloConexion.OledbConnEvviTix1)

            myCommand.CommandType = CommandType.Text
            myCommand.Parameters.AddWithValue("@MAddr", strMacAddress.Trim)

            Try
                Dim loReader As OleDbDataReader
                ModuloConexion.OledbConnEvviTix1.Open()
                loReader = myCommand.ExecuteReader()
                If loReader.HasRows Then
                    While loReader.Read()
                        If Not String.IsNullOrEmpty(loReader("MAddrCvrtd").ToString()) Then
                            loopstring = Crypto.Decrypt(loReader("MAddrCvrtd"), EvviTixVariables.m_gstrVarCryptSecurityString)
                        End If
                        If Not String.IsNullOrEmpty(loReader("rndKey").ToString()) Then
                            strLstLvlRnd = loReader("rndKey")
                            strLstLvlRnd = Crypto.Decrypt(strLstLvlRnd, EvviTixVariables.m_gstrVarCryptSecurityString)
                        End If
                        If Not String.IsNullOrEmpty(loReader("Idkey").ToString()) Then
                            strIntegerKy = loReader("Idkey")
                            strIntegerKy = Crypto.Decrypt(strIntegerKy, EvviTixVariables.m_gstrVarCryptSecurityString)
                        End If
                    End While
                End If
            Catch eRead As Exception
                WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & eRead.Message.ToString())
                ModuloConexion.OledbConnEvviTix1.Close()
                myCommand.Dispose()
                Return False
            End Try
            myCommand.Dispose()
            ' Both branches converge here with strIntegerKy and strLstLvlRnd filled or left empty;
            ' the comparison below does not depend on the database type.
            ModuloConexion.OledbConnEvviTix1.Close()

        End If

        Try
            ' An empty Idkey, or one that is absent because no row matched, fails the check at
            ' once.
            If strIntegerKy.Trim <> "" Then

                ' InStr gives the 1-based position of the first "-", or 0 when there is none.
                vintFound = InStr(1, strIntegerKy.Trim, "-", vbTextCompare)

                ' The text before the dash goes through Convertir(…, 16, 10); with no dash, Left
                ' is called with length -1 and throws, and the Catch turns that into False.
                vstrLstLevelDecrypted = ModConvert.Convertir(Left(strIntegerKy.Trim, vintFound - 1).Trim, 16, 10)
                ' The text after the dash goes through Convertir(…, 16, 10), then 200 is added,
                ' 400 subtracted and the result halved, so a converted value of 1000 gives (1000 +
                ' 200 - 400) / 2 = 400. The Double is then stored as a String.
                Dim strLstLvlRnd2 As String = (CDbl(CStr(ModConvert.Convertir(Right(strIntegerKy.Trim, strIntegerKy.Trim.Length - vintFound).Trim, 16, 10))) + 200 - 400) / 2

                ' The left part is passed to PADL with "0" and 8 so that its form matches the
                ' rndKey it is compared with.
                vstrLstLevelDecrypted = PADL(vstrLstLevelDecrypted.Trim, "0", 8)

                ' Both tests must hold: the right part converted back with Convertir(…, 10, 16)
                ' and passed to PADL with "0" and 12 must equal the trimmed MAC, and the left part
                ' must equal the decrypted rndKey.
                If PADL(ModConvert.Convertir(strLstLvlRnd2.Trim, 10, 16).Trim, "0", 12).Trim = pMacAddress.Trim And vstrLstLevelDecrypted.Trim = strLstLvlRnd.Trim Then
                    vintFoundAuthorizationKey = True
                Else
                    vintFoundAuthorizationKey = False
                End If
            Else
                vintFoundAuthorizationKey = False
            End If
        Catch ex As Exception
            ' Any conversion or arithmetic failure, for example non-numeric text handed to CDbl,
            ' counts as not authorized.
            vintFoundAuthorizationKey = False
        End Try

        Return vintFoundAuthorizationKey
    End Function

    ''' <summary>
    ''' Builds new key values from the MAC and from fSearchRandom(8). It reads any existing row,
    ''' updates that row when its Idkey is not empty, and inserts a new row when no row matches; a
    ''' found row with an empty Idkey is left untouched.
    ''' </summary>
    Public Sub SetActivationKey(pMacAddress As String, ByVal pConnOdbcParam1 As OdbcConnection)

        Dim stringQry As String = ""
        Dim strMacAddress As String = ""
        Dim vblnFound As Boolean = False

        Dim varMacAddForKeyGen As String
        Dim varRepeatedChar24 As String
        Dim varRepeatedChar68 As String

        Dim rndKey As String

        Dim varFinalMacAdd As String

        Dim varMAddRsCnt As String
        Dim varMaddRFinCnt As String
        Dim varMAddRCntrRsCnt As String
        Dim intCntrText As Integer

        Dim varLocalVarCodeServerActKey As String
        Dim varRndKey As String

        Dim varCodeServerActKey As String = ""
        Dim varStrKey As String = ""

        Dim varMAddRIntRsCnt As Integer
        Dim varMAddRIntCntrRsCnt As Integer

        Dim myDataReader As OleDbDataReader

        ' The encrypted MAC is used both to find the row and as its MAddr value on insert.
        strMacAddress = Crypto.Encrypt(pMacAddress, EvviTixVariables.m_gstrVarCryptSecurityString)

        '-------------------------------------------------------Assign new activation key--------------------------------

        'local activation key
        Try

            ' fSearchRandom(8) supplies the rndKey part, which is stored encrypted as rndKey and
            ' also forms the start of IntKey.
            rndKey = fSearchRandom(8)

            ' Every following step treats the converted MAC as a string of decimal digits, and
            ' CInt throws on any other character.
            varMacAddForKeyGen = ModConvert.Convertir(pMacAddress.Trim, 16, 10)
            varRepeatedChar24 = ""
            ' The first two characters become letters by adding 65 to each digit, so digit 0 gives
            ' "A" and "12" gives "BC".
            varMAddRsCnt = Left(varMacAddForKeyGen, 2)
            ' Right with a negative length throws when the converted text is shorter than 2
            ' characters, and the Catch then returns before anything is written.
            varMaddRFinCnt = Right(varMacAddForKeyGen, varMacAddForKeyGen.Length - 2)
            If varMAddRsCnt <> "" Then
                For intCntrText = 1 To varMAddRsCnt.Length
                    varMAddRIntRsCnt = CInt(Mid(varMAddRsCnt, intCntrText, 1))
                    varRepeatedChar24 = varRepeatedChar24 & Chr(varMAddRIntRsCnt + 65)
                Next
            End If
            varRepeatedChar68 = ""
            ' The last four digits are shifted by 68 instead, so 0 gives "D" and 9 gives "M"; for
            ' example "5678" gives "IJKL".
            varMAddRCntrRsCnt = Right(varMaddRFinCnt, 4)
            ' Len - 4 must not be negative, so the converted text needs at least 6 characters or
            ' the Catch returns.
            varMaddRFinCnt = Left(varMaddRFinCnt, Len(varMaddRFinCnt) - 4)

            If varMAddRCntrRsCnt <> "" Then
                For intCntrText = 1 To Len(varMAddRCntrRsCnt)
                    varMAddRIntCntrRsCnt = CInt(Mid(varMAddRCntrRsCnt, intCntrText, 1))
                    varRepeatedChar68 = varRepeatedChar68 & Chr(varMAddRIntCntrRsCnt + 68)
                Next
            End If


            ' Example: with a converted MAC of "12345678" the result is rndKey & "BC" & "34" &
            ' "IJKL", that is, rndKey followed by "BC34IJKL".
            varFinalMacAdd = rndKey.Trim & varRepeatedChar24 & varMaddRFinCnt & varRepeatedChar68
            varStrKey = rndKey.Trim

        Catch ex As Exception
            ' Key generation failures return silently, with no log entry and no database write.
            Return
        End Try


        If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then 'Sql Server
            stringQry = "{call spGetActKeyInfodtSgstky98010 (?)}"
            Dim myCommand As New OdbcCommand(stringQry, pConnOdbcParam1)
            myCommand.CommandType = CommandType.StoredProcedure

            Try
                myCommand.Parameters.Add("@MAddr", Odbc.OdbcType.NVarChar, 150).Value = strMacAddress.Trim

            Catch eParam2 As Exception
                WriteLogFilesACD("logsec.log", "Error 3001, Creating parameter verify licensed. Please Contact your system manager." & eParam2.Message.ToString())
                pConnOdbcParam1.Close()
                Exit Sub
            End Try
            Try
                Dim loReader As OdbcDataReader
                pConnOdbcParam1.Open()
                loReader = myCommand.ExecuteReader()
                If loReader.HasRows Then
                    ' vblnFound decides between update and insert below; it stays True even when
                    ' every column of the row is empty.
                    vblnFound = True
                    While loReader.Read()
                        If Not String.IsNullOrEmpty(loReader("MAddrCvrtd").ToString()) Then
                            varLocalVarCodeServerActKey = Crypto.Decrypt(loReader("MAddrCvrtd"), EvviTixVariables.m_gstrVarCryptSecurityString)
                        End If
                        If Not String.IsNullOrEmpty(loReader("rndKey").ToString()) Then
                            varRndKey = loReader("rndKey")
                            varRndKey = Crypto.Decrypt(varRndKey, EvviTixVariables.m_gstrVarCryptSecurityString)

                        End If
                        If Not String.IsNullOrEmpty(loReader("Idkey").ToString()) Then
                            varCodeServerActKey = loReader("Idkey")
                            ' Only the decrypted Idkey is used afterwards, to decide whether the
                            ' existing row is updated.
                            varCodeServerActKey = Crypto.Decrypt(varCodeServerActKey, EvviTixVariables.m_gstrVarCryptSecurityString)
                        End If
                    End While
                Else
                    vblnFound = False
                End If
            Catch eRead As Exception
                WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & eRead.Message.ToString())
                pConnOdbcParam1.Close()
                myCommand.Dispose()
                ' A read failure leaves the function before the key values are encrypted or
                ' written.
                Exit Sub
            End Try
            myCommand.Dispose()
            pConnOdbcParam1.Close()
            '----------------------------------------------------------------------------------------------------------
            varMacAddForKeyGen = Crypto.Encrypt(varMacAddForKeyGen, EvviTixVariables.m_gstrVarCryptSecurityString)
            ' All three generated values are encrypted only after the read has succeeded, just
            ' before they are written.
            varStrKey = Crypto.Encrypt(varStrKey, EvviTixVariables.m_gstrVarCryptSecurityString)
            varFinalMacAdd = Crypto.Encrypt(varFinalMacAdd, EvviTixVariables.m_gstrVarCryptSecurityString)

            If vblnFound = True Then
                ' A found row whose Idkey is empty or missing is neither updated nor replaced.
                If varCodeServerActKey.Trim <> "" Then

                    ' The four ? markers are filled in the order the parameters are added: MAddr,
                    ' MAddrCvrtd, rndKey, IntKey.
                    stringQry = "{call SpUpdatedKyActInfdtSgstky98010 (?,?,?,?)}"
                    Dim myCommand2 As New OdbcCommand(stringQry, pConnOdbcParam1)
                    Try
                        'Updating key
                        myCommand2.Parameters.Add(New OdbcParameter("@MAddr", Odbc.OdbcType.NText, 150))
                        myCommand2.Parameters("@MAddr").Value = strMacAddress.Trim
                        myCommand2.Parameters.Add(New OdbcParameter("@MAddrCvrtd", Odbc.OdbcType.NText, 50))
                        myCommand2.Parameters("@MAddrCvrtd").Value = varMacAddForKeyGen.Trim
                        myCommand2.Parameters.Add(New OdbcParameter("@rndKey", Odbc.OdbcType.NText, 150))
                        myCommand2.Parameters("@rndKey").Value = varStrKey.Trim
                        myCommand2.Parameters.Add(New OdbcParameter("@IntKey", Odbc.OdbcType.NText, 150))
                        myCommand2.Parameters("@IntKey").Value = varFinalMacAdd.Trim

                    Catch eReadParam As Exception
                        ' A parameter failure is logged but does not stop the procedure; execution
                        ' continues to the ExecuteNonQuery below.
                        WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & eReadParam.Message.ToString())
                    End Try

                    Try
                        pConnOdbcParam1.Open()
                        myCommand2.ExecuteNonQuery()
                        pConnOdbcParam1.Close()
                    Catch eInsert As Exception
                        ' Write failures are only logged and the procedure returns normally, so
                        ' the caller cannot tell whether a key was stored.
                        WriteLogFilesACD("logsec.log", "Error 1002, Setting activation key. Please Contact your system manager." & eInsert.Message.ToString())
                    End Try

                End If
            Else
                ' The insert fills 11 markers by position; the order of the Parameters.Add calls
                ' below must match the procedure's parameter order.
                stringQry = "{call SpInsertKyActInfdtSgstky98010v2 (?,?,?,?,?,?,?,?,?,?,?)}"
                Dim myCommand2 As New OdbcCommand(stringQry, pConnOdbcParam1)
                Try
                    'Inserting new Mac to record.
                    myCommand2.Parameters.Add(New OdbcParameter("@MAddr", Odbc.OdbcType.NText, 150))
                    myCommand2.Parameters("@MAddr").Value = strMacAddress.Trim
                    myCommand2.Parameters.Add(New OdbcParameter("@MAddrCvrtd", Odbc.OdbcType.NText, 50))
                    myCommand2.Parameters("@MAddrCvrtd").Value = varMacAddForKeyGen.Trim
                    myCommand2.Parameters.Add(New OdbcParameter("@rndKey", Odbc.OdbcType.NText, 150))
                    myCommand2.Parameters("@rndKey").Value = varStrKey.Trim
                    myCommand2.Parameters.Add(New OdbcParameter("@IntKey", Odbc.OdbcType.NText, 150))
                    myCommand2.Parameters("@IntKey").Value = varFinalMacAdd.Trim
                    myCommand2.Parameters.Add(New OdbcParameter("@Lstdt", SqlDbType.DateTime))
                    ' Now is local machine time, not UTC.
                    myCommand2.Parameters("@Lstdt").Value = Now
                    myCommand2.Parameters.Add(New OdbcParameter("@Hstnm", Odbc.OdbcType.NText, 80))
                    myCommand2.Parameters("@Hstnm").Value = EvviTixVariables.varStrStationHostNameMonitoring.Trim
                    myCommand2.Parameters.Add(New OdbcParameter("@tp", SqlDbType.Int))
                    ' 1 is written as the type for an agent PC, and LcsdTo below is built from the
                    ' same station host name.
                    myCommand2.Parameters("@tp").Value = 1 'If Agent PC
                    myCommand2.Parameters.Add(New OdbcParameter("@LcsdTo", Odbc.OdbcType.NText, 80))
                    myCommand2.Parameters("@LcsdTo").Value = "AGENTPC-" & EvviTixVariables.varStrStationHostNameMonitoring.Trim
                    myCommand2.Parameters.Add(New OdbcParameter("@cty", Odbc.OdbcType.NText, 60))
                    myCommand2.Parameters("@cty").Value = EvviTixVariables.m_vstrDefaulCitySelected.Trim
                    myCommand2.Parameters.Add(New OdbcParameter("@CpnyNm", Odbc.OdbcType.NText, 80))
                    myCommand2.Parameters("@CpnyNm").Value = ""
                    myCommand2.Parameters.Add(New OdbcParameter("@isAuto", SqlDbType.Bit))
                    ' isAuto is taken from the auto-authorization policy setting at the time of
                    ' the insert.
                    myCommand2.Parameters("@isAuto").Value = EvviTixVariables.m_gvboolPolicySetAutoAuthorizationKey ' selected via settings
                Catch eReadParam As Exception
                    WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & eReadParam.Message.ToString())
                End Try
                If EvviTixVariables.m_vboolEnabledSQLAzureDbLocal = True Then
                    ' Index 4 is the @Lstdt parameter, the fifth one added above; its Scale is set
                    ' only when the local SQL Azure flag is on.
                    myCommand2.Parameters(4).Scale = 7
                End If
                Try
                    pConnOdbcParam1.Open()
                    myCommand2.ExecuteNonQuery()
                    pConnOdbcParam1.Close()
                Catch eInsert As Exception
                    WriteLogFilesACD("logsec.log", "Error 1002, Setting activation key. Please Contact your system manager." & eInsert.Message.ToString())
                End Try
            End If


        Else 'Access
            ' The Access path runs the same read, then the update or insert, as text SQL on a new
            ' shared OleDb connection.
            stringQry = "Select * from dtSgstky98010 Where MAddr = ?"

            Try
                ModuloConexion.OledbConnEvviTix1 = New OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)

            Catch eConx As Exception
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err().Description.ToString)
            End Try

            Dim myCommand As New OleDbCommand(stringQry, ModuloConexion.OledbConnEvviTix1)

            myCommand.CommandType = CommandType.Text
            myCommand.Parameters.AddWithValue("@MAddr", strMacAddress.Trim)

            Try
                ModuloConexion.OledbConnEvviTix1.Open()
                myDataReader = myCommand.ExecuteReader()
                If myDataReader.HasRows Then
                    vblnFound = True
                    While myDataReader.Read()
                        ' Here the raw column value is passed to String.IsNullOrEmpty, where the
                        ' SQL Server branch converts it with ToString first.
                        If Not String.IsNullOrEmpty(myDataReader("MAddrCvrtd")) Then
                            varLocalVarCodeServerActKey = Crypto.Decrypt(myDataReader("MAddrCvrtd"), EvviTixVariables.m_gstrVarCryptSecurityString)
                        End If

                        If Not String.IsNullOrEmpty(myDataReader("rndKey")) Then
                            varRndKey = Crypto.Decrypt(myDataReader("rndKey"), EvviTixVariables.m_gstrVarCryptSecurityString)
                        End If

                        If Not String.IsNullOrEmpty(myDataReader("Idkey")) Then
                            varCodeServerActKey = myDataReader("Idkey")
                            varCodeServerActKey = Crypto.Decrypt(varCodeServerActKey, EvviTixVariables.m_gstrVarCryptSecurityString)
                        End If

                    End While
                Else
                    vblnFound = False
                End If
            Catch eRead As Exception
                WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & eRead.Message.ToString())
                ModuloConexion.OledbConnEvviTix1.Close()
                myCommand.Dispose()
                ' A read failure ends the procedure before any key is generated or written.
                Exit Sub
            End Try

            myCommand.Dispose()
            ModuloConexion.OledbConnEvviTix1.Close()

            'keygen

            varMacAddForKeyGen = Crypto.Encrypt(varMacAddForKeyGen, EvviTixVariables.m_gstrVarCryptSecurityString)
            varStrKey = Crypto.Encrypt(varStrKey, EvviTixVariables.m_gstrVarCryptSecurityString)
            varFinalMacAdd = Crypto.Encrypt(varFinalMacAdd, EvviTixVariables.m_gstrVarCryptSecurityString)

            If vblnFound = True Then
                If varCodeServerActKey.Trim <> "" Then

                    ' Positional binding means the parameters below must follow the SET columns
                    ' first and then the WHERE value, which is the order in which they are added.
                    stringQry = "Update dtSgstky98010 set MAddrCvrtd = ?, rndKey = ?, IntKey = ?" &
                                " where Maddr = ?"

                    Dim myCommand2 As New OleDbCommand(stringQry, ModuloConexion.OledbConnEvviTix1)
                    myCommand2.CommandType = CommandType.Text
                    myCommand2.Parameters.AddWithValue("@MAddrCvrtd", varMacAddForKeyGen.Trim)
                    myCommand2.Parameters.AddWithValue("@rndKey", varStrKey.Trim)
                    myCommand2.Parameters.AddWithValue("@IntKey", varFinalMacAdd.Trim)
                    myCommand2.Parameters.AddWithValue("@MAddr", strMacAddress.Trim)

                    Try
                        ModuloConexion.OledbConnEvviTix1.Open()
                        myCommand2.ExecuteNonQuery()
                        ModuloConexion.OledbConnEvviTix1.Close()

                    Catch eRead As Exception
                        WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & eRead.Message.ToString())
                        ModuloConexion.OledbConnEvviTix1.Close()
                        myCommand2.Dispose()
                        ' Update failures are logged to logsec.log and end the procedure, after
                        ' the shared connection is closed.
                        Exit Sub
                    End Try

                End If
            Else
                ' The column list sets the order IntKey before rndKey, and the AddWithValue calls
                ' below follow that order rather than the one used by the update.
                stringQry = "Insert into dtSgstky98010 (MAddr,MAddrCvrtd,IntKey,rndKey) " &
                                                 " VALUES ( ?, ?, ?, ? )"
                Dim myCommand2 As New OleDbCommand(stringQry, ModuloConexion.OledbConnEvviTix1)
                myCommand2.CommandType = CommandType.Text
                myCommand2.Parameters.AddWithValue("@MAddr", strMacAddress.Trim)
                myCommand2.Parameters.AddWithValue("@MAddrCvrtd", varMacAddForKeyGen.Trim)
                myCommand2.Parameters.AddWithValue("@IntKey", varFinalMacAdd.Trim)
                myCommand2.Parameters.AddWithValue("@rndKey", varStrKey.Trim)

                Try
                    ModuloConexion.OledbConnEvviTix1.Open()
                    myCommand2.ExecuteNonQuery()
                    ModuloConexion.OledbConnEvviTix1.Close()
                Catch eRead As Exception
                    WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & eRead.Message.ToString())
                    ModuloConexion.OledbConnEvviTix1.Close()
                    myCommand2.Dispose()
                    ' Insert failures are logged and the procedure exits, leaving no row, so the
                    ' next call tries the insert again.
                    Exit Sub
                End Try
            End If


        End If

    End Sub


End Module
