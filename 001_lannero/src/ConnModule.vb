' Works out the folder that holds the program's Access data files and builds the OLE DB connection
' strings for them, with helpers for SQL date literals and elapsed times. vLoadRuta turns the
' first field of ccdbInit.ini into a folder path and falls back to the working folder.
' SetConnectionString stores that folder in EvviTixVariables.varRutaDatos, then either reads ODBC
' settings from EvviTix.ini and stops, or fills the four global connection strings and test-opens
' each one. Within this module those strings are filled only by SetConnectionString, so it has to
' run before they are used.
Imports System.IO
Public Module ConnModule
    ''' <summary>
    ''' Returns the data folder path. It never returns an empty string: every route ends either in
    ''' the rebuilt path from ccdbInit.ini, when that folder exists, or in the working folder plus a
    ''' trailing backslash. The program can instead end inside this function when the file has a
    ''' line with an empty first field.
    ''' </summary>
    Public Function vLoadRuta() As String
        Dim ListOfDirectories As String = ""
        Dim strServerNTFile As String
        Dim vCountMyFil As Integer
        Dim vCadPos As String
        Dim vCharact As String = ""
        Dim vLetrCount As Integer
        Dim vVeCarct As Long
        Dim vHNomb1 As Integer
        Dim vHNomb2 As Integer
        Dim vHNomb3 As Integer
        Dim vNomb1 As String
        Dim vNomb2 As String
        Dim vNomb3 As String
        Dim varFileNumber As Integer
        Dim varLetVar As String = ""
        Dim valAssignSPath As String = ""
        'Erase File if exists
        Try

            ' A dbLoad.ini in the working folder seeds ccdbInit.ini only when ccdbInit.ini is
            ' missing, and is then deleted in either case, so an existing ccdbInit.ini is never
            ' overwritten. Any file error here is swallowed.
            If System.IO.File.Exists(Directory.GetCurrentDirectory & "\dbLoad.ini") = True Then
                If System.IO.File.Exists(Directory.GetCurrentDirectory & "\ccdbInit.ini") = False Then System.IO.File.Copy(Directory.GetCurrentDirectory & "\dbLoad.ini", Directory.GetCurrentDirectory & "\ccdbInit.ini")
                System.IO.File.Delete(Directory.GetCurrentDirectory & "\dbLoad.ini")
            End If

        Catch ex As Exception
        End Try
        Directory.GetLogicalDrives.ToString()
        ListOfDirectories = Directory.GetCurrentDirectory & "\ccdbInit.ini"
        varFileNumber = FreeFile()
        strServerNTFile = ListOfDirectories

        If File.Exists(Trim(strServerNTFile)) = True Then
            Try
                Using objReader As New StreamReader(strServerNTFile)
                Dim Item As String
                Dim ItemVal As String
                Dim CountLS As Long

                CountLS = 1
                ' Every line overwrites valAssignSPath, so the first field of the last line wins.
                ' A missing or empty file leaves the path empty, which later falls back to the
                ' working folder.
                Do While objReader.EndOfStream <> True

                    ' Each line needs at least one comma: a line without one makes currentRow(1)
                    ' throw, which jumps to the catch below and stops reading. The second field is
                    ' read but not used.
                    Dim currentRow As String() = objReader.ReadLine.Split(New Char() {","c})
                    Item = currentRow(0)
                    ItemVal = currentRow(1)
                    CountLS = CountLS + 1

                    ' An empty first field, for example a line ",x", shows a message box and then
                    ' ends the whole program with End.
                    If Item <> "" Then
                        valAssignSPath = Item
                    Else
                        MsgBox(Err.Description)
                        End
                    End If

                Loop

                End Using
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End If
        varLetVar = ""
        Try
            vLetrCount = valAssignSPath.Trim.Length
            vCountMyFil = 1
            ' The path is rebuilt one character at a time through Asc, Math.Abs and ChrW. Plain
            ' ASCII characters map back to themselves, so "C:\Data\" comes out unchanged. A space
            ' inside the path trims to "", and Asc then throws; the loop stops with the error
            ' message, and the partial path goes on to the folder check below.
            Do While vCountMyFil <= vLetrCount
                vCharact = Mid(valAssignSPath.Trim, vCountMyFil, 1)
                varLetVar = varLetVar & ChrW(Math.Abs(Asc(vCharact.Trim)))
                vCountMyFil = vCountMyFil + 1
            Loop
        Catch ex As Exception
            MsgBox("Error, Initialization files not found.", MsgBoxStyle.Critical)
        End Try


        ' If the rebuilt path is not an existing folder, the working folder is used instead. It ends
        ' in a backslash because names such as "dataCenter.mdb" are appended with no separator.
        If Directory.Exists(varLetVar) = False Then
            varLetVar = Directory.GetCurrentDirectory & "\"
        End If

        vLoadRuta = varLetVar
    End Function

    ''' <summary>
    ''' Sets the data folder, chooses the init-file type, and then follows one of three routes. In
    ''' ODBC mode it loads DSN settings and returns. Otherwise it builds the connection strings
    ''' either from a CnStrFo file or from fixed Jet or ACE templates, and finally test-opens each
    ''' of the four connection strings.
    ''' </summary>
    Public Sub SetConnectionString()
        EvviTixVariables.varRutaDatos = vLoadRuta()
        Dim valAssignSPath As String = ""
        gStrConnectionStringDB1 = ""
        Dim strServerNTFile As String = ""
        Dim uname As String = ""
        Dim uid As String = ""
        Dim dbName As String = ""
        Dim SQLdbDATABASE As String = ""
        Dim SQLServerInstance As String = ""
        Dim is64Bit As Boolean = CheckIf64BitOS()
        Dim myreader As StreamReader
        Dim varNumbCount As Long


        ' The presence of sharedb.dat alone selects init-file type 1. That type reads EvviTix.ini
        ' from the data folder instead of the working folder.
        If File.Exists(Directory.GetCurrentDirectory() + "\sharedb.dat") Then

            EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_InitFile = 1
        Else
            EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_InitFile = 0
        End If

        ' Type 1 reads EvviTix.ini from the data folder returned by vLoadRuta. Type 0, and any
        ' other value, read it from the working folder.
        Select Case EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_InitFile
            Case 0
                'Access
                valAssignSPath = Directory.GetCurrentDirectory()
            Case 1
                'SQL Server
                valAssignSPath = EvviTixVariables.varRutaDatos
            Case Else
                valAssignSPath = Directory.GetCurrentDirectory()
        End Select

        ' ODBC mode is chosen by m_gvintWorkingDatabaseType_SQLServer_Access, not by the init-file
        ' type. It reads dsn, uid and pwd from the EvviTixODBC section of EvviTix.ini.
        If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then 'ODBC Connection
            Dim mminiFile As New IniFile(valAssignSPath & "\" & "EvviTix.ini")
            EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNname = mminiFile.GetString("EvviTixODBC", "dsn", "")
            EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNuid = mminiFile.GetString("EvviTixODBC", "uid", "")
            EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNpwd = mminiFile.GetString("EvviTixODBC", "pwd", "")
            ' Each cloud setting falls back to the matching working setting when its key is blank
            ' or when reading it throws. For example, an empty dsnCloud key makes the cloud DSN
            ' equal to the dsn value.
            Try
                EvviTixVariables.m_gvSTRDBCloudDatabase_SQLServer_DSNname = mminiFile.GetString("EvviTixODBC", "dsnCloud", "")
                If EvviTixVariables.m_gvSTRDBCloudDatabase_SQLServer_DSNname.Trim = "" Then
                    EvviTixVariables.m_gvSTRDBCloudDatabase_SQLServer_DSNname = EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNname
                End If
            Catch ex As Exception
                EvviTixVariables.m_gvSTRDBCloudDatabase_SQLServer_DSNname = EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNname
            End Try

            Try
                EvviTixVariables.m_gvSTRDBCloudDatabase_SQLServer_DSNuid = mminiFile.GetString("EvviTixODBC", "uidCloud", "")
                If EvviTixVariables.m_gvSTRDBCloudDatabase_SQLServer_DSNuid.Trim = "" Then
                    EvviTixVariables.m_gvSTRDBCloudDatabase_SQLServer_DSNuid = EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNuid
                End If
            Catch ex As Exception
                EvviTixVariables.m_gvSTRDBCloudDatabase_SQLServer_DSNuid = EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNuid
            End Try

            Try
                EvviTixVariables.m_gvSTRDBCloudDatabase_SQLServer_DSNpwd = mminiFile.GetString("EvviTixODBC", "pwdCloud", "")
                If EvviTixVariables.m_gvSTRDBCloudDatabase_SQLServer_DSNpwd.Trim = "" Then
                    EvviTixVariables.m_gvSTRDBCloudDatabase_SQLServer_DSNpwd = EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNpwd
                End If
            Catch ex As Exception
                EvviTixVariables.m_gvSTRDBCloudDatabase_SQLServer_DSNpwd = EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNpwd
            End Try
            ' The ODBC route returns here, so it neither builds nor tests the OLE DB connection
            ' strings.
            Return
        End If

        ' The choice of file follows the operating system's bitness, not the process's bitness.
        If is64Bit Then
            strServerNTFile = Directory.GetCurrentDirectory() & "\" & "CnStrFo64.ini"
        Else
            strServerNTFile = Directory.GetCurrentDirectory() & "\" & "CnStrFo.ini"
        End If


        If File.Exists(strServerNTFile) = True Then
            myreader = New StreamReader(strServerNTFile)
            Using myreader
            varNumbCount = 1
            ' Each line is split on commas and all double quotes are removed. A 64-bit file line
            ' needs four fields and a 32-bit line needs five, or the indexing throws. The last
            ' line's values win. A comma inside a value would split it into two fields.
            Do While myreader.EndOfStream <> True
                Dim currentRow As String() = myreader.ReadLine.Split(New Char() {","c})
                If is64Bit Then
                    uname = currentRow(0).Replace("""", String.Empty)
                    dbName = currentRow(1).Replace("""", String.Empty)
                    SQLdbDATABASE = currentRow(2).Replace("""", String.Empty)
                    SQLServerInstance = currentRow(3).Replace("""", String.Empty)
                Else
                    uname = currentRow(0).Replace("""", String.Empty)
                    uid = currentRow(1).Replace("""", String.Empty)
                    dbName = currentRow(2).Replace("""", String.Empty)
                    SQLdbDATABASE = currentRow(3).Replace("""", String.Empty)
                    SQLServerInstance = currentRow(4).Replace("""", String.Empty)
                End If
                varNumbCount = varNumbCount + 1
            Loop
            End Using


            ' The string is built from the fields in this order: uname, then uid (32-bit only, if
            ' not blank), then dbName, the data folder and "dataCenter.mdb;", then SQLdbDATABASE
            ' (32-bit only), then SQLServerInstance and "DB_PASSWORD". For example, on a 64-bit
            ' system the fields "Provider=Microsoft.ACE.OLEDB.12.0;", "Data Source=", "" and "Jet
            ' OLEDB:Database Password=", with folder "C:\Data\", give
            ' "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=C:\Data\dataCenter.mdb;Jet
            ' OLEDB:Database Password=DB_PASSWORD". Trim removes the trailing spaces at each join.
            gStrConnectionStringDB1 = Trim(gStrConnectionStringDB1) + uname
            If is64Bit = False Then
                If uid.Trim <> "" Then
                    gStrConnectionStringDB1 = Trim(gStrConnectionStringDB1) + uid
                End If
            End If
            gStrConnectionStringDB1 = Trim(gStrConnectionStringDB1) + dbName + EvviTixVariables.varRutaDatos + "dataCenter.mdb;"
            If is64Bit = False Then
                gStrConnectionStringDB1 = Trim(gStrConnectionStringDB1) + SQLdbDATABASE
            End If
            gStrConnectionStringDB1 = Trim(gStrConnectionStringDB1) + SQLServerInstance + "DB_PASSWORD"

            ' The same assembly is repeated for dbGeneral.mdb, dbNomina.mdb and the temp database.
            gStrConnectionStringDB2 = Trim(gStrConnectionStringDB2) + uname
            If is64Bit = False Then
                If uid <> "" Then
                    gStrConnectionStringDB2 = Trim(gStrConnectionStringDB2) + uid
                End If
            End If
            gStrConnectionStringDB2 = Trim(gStrConnectionStringDB2) + dbName + EvviTixVariables.varRutaDatos + "dbGeneral.mdb;"
            If is64Bit = False Then
                gStrConnectionStringDB2 = Trim(gStrConnectionStringDB2) + SQLdbDATABASE
            End If
            gStrConnectionStringDB2 = Trim(gStrConnectionStringDB2) + SQLServerInstance + "DB_PASSWORD"

            gStrConnectionStringDB3 = Trim(gStrConnectionStringDB3) + uname
            If is64Bit = False Then
                If uid <> "" Then
                    gStrConnectionStringDB3 = Trim(gStrConnectionStringDB3) + uid
                End If
            End If
            gStrConnectionStringDB3 = Trim(gStrConnectionStringDB3) + dbName + EvviTixVariables.varRutaDatos + "dbNomina.mdb;"
            If is64Bit = False Then
                gStrConnectionStringDB3 = Trim(gStrConnectionStringDB3) + SQLdbDATABASE
            End If
            gStrConnectionStringDB3 = Trim(gStrConnectionStringDB3) + SQLServerInstance + "DB_PASSWORD"

            gStrConnectionStringDBTmp = Trim(gStrConnectionStringDBTmp) + uname
            If is64Bit = False Then
                If uid <> "" Then gStrConnectionStringDBTmp = Trim(gStrConnectionStringDBTmp) + uid
            End If
            ' The temp database is always taken from the working folder, not from the data folder.
            gStrConnectionStringDBTmp = Trim(gStrConnectionStringDBTmp) + dbName + Directory.GetCurrentDirectory() + "\Temp.mdb;"
            If is64Bit = False Then
                gStrConnectionStringDBTmp = Trim(gStrConnectionStringDBTmp) + SQLdbDATABASE
            End If

            gStrConnectionStringDBTmp = Trim(gStrConnectionStringDBTmp) + SQLServerInstance + "DB_PASSWORD"

        ElseIf is64Bit = False Then
            ' With no CnStrFo.ini on a 32-bit system, the fixed Jet 4.0 templates are used. They
            ' point at the same file names as the file-driven route.
            gStrConnectionStringDB1 = "Provider=Microsoft.Jet.OLEDB.4.0;Password=;User ID=Admin;Data Source=" + EvviTixVariables.varRutaDatos + "dataCenter.mdb;Persist Security Info=True;Jet OLEDB:Database Password=DB_PASSWORD"
            gStrConnectionStringDB2 = "Provider=Microsoft.Jet.OLEDB.4.0;Password=;User ID=Admin;Data Source=" + EvviTixVariables.varRutaDatos + "dbGeneral.mdb;Persist Security Info=True;Jet OLEDB:Database Password=DB_PASSWORD"
            gStrConnectionStringDB3 = "Provider=Microsoft.Jet.OLEDB.4.0;Password=;User ID=Admin;Data Source=" + EvviTixVariables.varRutaDatos + "dbNomina.mdb;Persist Security Info=True;Jet OLEDB:Database Password=DB_PASSWORD"
            gStrConnectionStringDBTmp = "Provider=Microsoft.Jet.OLEDB.4.0;Password=;User ID=Admin;Data Source=" + Directory.GetCurrentDirectory() + "\temp.mdb;Persist Security Info=True;Jet OLEDB:Database Password=DB_PASSWORD"

        Else
            ' With no CnStrFo64.ini on a 64-bit system, the fixed ACE 12.0 templates are used.
            gStrConnectionStringDB1 = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + EvviTixVariables.varRutaDatos + "dataCenter.mdb;Persist Security Info=True;Jet OLEDB:Database Password=" + "DB_PASSWORD"
            gStrConnectionStringDB2 = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + EvviTixVariables.varRutaDatos + "dbGeneral.mdb;Persist Security Info=True;Jet OLEDB:Database Password=" + "DB_PASSWORD"
            gStrConnectionStringDB3 = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + EvviTixVariables.varRutaDatos + "dbNomina.mdb;Persist Security Info=True;Jet OLEDB:Database Password=" + "DB_PASSWORD"
            gStrConnectionStringDBTmp = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + Directory.GetCurrentDirectory() + "\temp.mdb;Persist Security Info=True;Jet OLEDB:Database Password=" + "DB_PASSWORD"

        End If

        ' Each test calls vLoadRuta again, so ccdbInit.ini is re-read and varRutaDatos is reset
        ' four more times.
        TestConnectionString(gStrConnectionStringDB1)
        TestConnectionString(gStrConnectionStringDB2)
        TestConnectionString(gStrConnectionStringDB3)
        TestConnectionString(gStrConnectionStringDBTmp)
    End Sub
    ''' <summary>
    ''' Returns True only when the string can build a connection that opens and closes. Any failure
    ''' gives False. Before testing, it refreshes EvviTixVariables.varRutaDatos from vLoadRuta.
    ''' </summary>
    Function TestConnectionString(tcsConnectionString As String) As Boolean

        Dim MResult As Boolean = False
        EvviTixVariables.varRutaDatos = vLoadRuta()
        If EvviTixVariables.varRutaDatos = "" Then
            End
        End If
        MResult = False
        Try

            Try
                ' A malformed connection string fails right here, when the connection object is
                ' built. The function then shows a message and exits with its default result,
                ' False.
                OledbTestConnection = New OleDb.OleDbConnection(tcsConnectionString)

            Catch ex As Exception
                MessageBox.Show("Error al crear la conexión:" + vbCrLf + ex.Message)
                Exit Function
            End Try
            Try
                ' The connection is closed straight after it opens, so no connection is left open.
                ' An open failure is caught and reported only as False.
                OledbTestConnection.Open()
                OledbTestConnection.Close()
                MResult = True
            Catch ex As Exception
                MResult = False
            End Try

        Catch ex As Exception
            MResult = False
        End Try
        TestConnectionString = MResult
    End Function

    ''' <summary>
    ''' Returns a date literal in the syntax of the active database type. Access (type 0) gets the
    ''' configured format wrapped in "#", and SQL Server (type 1) gets 'yyyyMMdd HH:mm:ss' in
    ''' quotes. Any other type gives "".
    ''' </summary>
    Public Function FormatDateInUse(fduDate As Date) As String
        FormatDateInUse = ""
        Select Case EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access
            Case 0  'Access
                FormatDateInUse = "#" + Format(fduDate, EvviTixVariables.m_gvstrGlobalConfigDateFormat) + "#"
            Case 1  'SQL
                FormatDateInUse = "'" + Format(fduDate, "yyyyMMdd HH:mm:ss") + "'"
        End Select
    End Function
    ''' <summary>
    ''' The time between the two dates, whichever is earlier, in whole seconds. For example, 90
    ''' seconds gives "00:01:30".
    ''' </summary>
    Public Function ElapsedTimeMS(pdate1 As DateTime, pdate2 As DateTime) As String
        Dim retTime As TimeSpan
        retTime = pdate2.Subtract(pdate1).Duration
        ' The hh format shows only the hours part, so whole days are dropped: 25 hours gives
        ' "01:00:00".
        ElapsedTimeMS = retTime.ToString("hh\:mm\:ss")
    End Function
    ''' <summary>
    ''' True on a 64-bit operating system. SetConnectionString then reads CnStrFo64.ini instead of
    ''' CnStrFo.ini and uses the ACE provider instead of Jet.
    ''' </summary>
    Public Function CheckIf64BitOS() As Boolean
        Return Environment.Is64BitOperatingSystem
    End Function
    ''' <summary>
    ''' Keeps the sign, unlike the other helpers. If pdate2 is earlier, the result starts with "-".
    ''' The default TimeSpan format also shows days and fractions: 90.5 seconds gives
    ''' "00:01:30.5000000".
    ''' </summary>
    Public Function getElapsedTime(pdate1 As DateTime, pdate2 As DateTime) As String
        Dim retTime As TimeSpan
        retTime = pdate2.Subtract(pdate1)
        getElapsedTime = retTime.ToString
    End Function
    Public Function getElapsedTimeInSeconds(pdate1 As DateTime, pdate2 As DateTime) As Long
        Dim retTime As TimeSpan
        retTime = pdate2.Subtract(pdate1).Duration
        ' The difference is absolute, and CLng rounds half to even: 90.5 seconds gives 90, and
        ' 91.5 gives 92.
        getElapsedTimeInSeconds = CLng(retTime.TotalSeconds())
    End Function
    ''' <summary>
    ''' Converts the hourly price to a price per second and multiplies it by the rounded, signed
    ''' number of seconds. For example, 1800 seconds at 12 per hour gives 12 / 3600 × 1800 = 6. If
    ''' pdate2 is earlier, the amount is negative. Any exception yields 0.
    ''' </summary>
    Public Function ElapsedTimeInSecondsAmount(pdate1 As DateTime, pdate2 As DateTime, pHourPrice As Double) As Double
        Dim UnitsSecond As Double
        Dim ElapsedTime As Double
        ElapsedTime = 0
        UnitsSecond = 0
        Try
            UnitsSecond = pHourPrice / 3600
            ElapsedTime = CLng(pdate2.Subtract(pdate1).TotalSeconds()) * UnitsSecond
        Catch ex As Exception
        End Try
        ElapsedTimeInSecondsAmount = ElapsedTime
    End Function
    ''' <summary>
    ''' Parses a TimeSpan string, for example "01:30:00" to 5400. An unparsable string throws to the
    ''' caller.
    ''' </summary>
    Public Function getElapsedTimeInSecondFromstring(ptimestring As String) As Long
        Dim stringNumber As TimeSpan
        stringNumber = TimeSpan.Parse(ptimestring)
        getElapsedTimeInSecondFromstring = CLng(stringNumber.TotalSeconds())
    End Function
    ''' <summary>
    ''' Type 1 gives the minutes part and type 2 the hours part of a seconds count. Any other type
    ''' gives "". Because ^ binds tighter than /, 60 ^ 2 is 3600. For example, 3725 seconds gives
    ''' "2" for type 1 (Int(62.08) Mod 60) and "1" for type 2 (Int(1.03) Mod 24).
    ''' </summary>
    Public Function SecondToMinuteHour(csmSeconds As Long, csmType As Integer) As String
        SecondToMinuteHour = ""
        If csmType = 1 Then
            SecondToMinuteHour = String.Format(Math.Abs(Int((Int(csmSeconds / 60) Mod 60))).ToString, "00")
        ElseIf csmType = 2 Then
            SecondToMinuteHour = String.Format(Math.Abs(Int((Int(csmSeconds / 60 ^ 2) Mod 24))).ToString, "00")
        End If
    End Function
End Module
