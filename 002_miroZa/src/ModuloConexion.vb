' Holds the program's shared database connections as public module fields, with routines that
' build them from server names, ODBC DSNs and logins. Apart from IniciarConexionesDinamicas, which
' opens and closes each connection once to check which servers answer, the routines here only
' construct connection objects and never open them. Several routines assign the same fields from
' different sources. StartConEvviTixOdbc, StartConEvviTixOdbcOld and StartConEvviTixOdbcUpdate
' overlap on ODBC fields, and StartConEvviTix replaces the sqlConnDefault built by
' IniciarConDefault, so the order of these calls decides where such a field points. ODBC strings
' take the form DSN, uid and pwd, each value trimmed, while every SqlClient string uses integrated
' security, so the process's Windows account does the login. The routines that return a value
' return an empty string or zero that carries no status, except the two that return a
' SqlConnection.
Option Strict Off
Option Explicit On
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Microsoft.VisualBasic

''' <summary>
''' As a Module, every field and routine here is shared across the program and can be used by name
''' from any form without qualification. A field keeps the object last assigned to it for the life
''' of the process.
''' </summary>
Module ModuloConexion
    'Conexión a las Diferentes Bases de Datos
    Public sqlConnDefault As SqlConnection
    ''' <summary>
    ''' Set only by StartConEvviTix, to the server and catalog passed there. It stays Nothing until
    ''' that routine runs.
    ''' </summary>
    Public sqlConnEvviTix As SqlConnection
    ''' <summary>
    ''' Built by StartConEvviTix with the same connection string as sqlConnEvviTix, but as a
    ''' separate object, so it can be opened and closed without affecting the other.
    ''' </summary>
    Public sqlConnEvviTixMod As SqlConnection
    ''' <summary>
    ''' Assigned by StartConEvviTixOdbc and by StartConEvviTixOdbcOld from different DSNs. Its target
    ''' depends on which ran last.
    ''' </summary>
    Public sqlConnEvviTixOdbc As OdbcConnection
    ''' <summary>
    ''' Connection for writes, built by StartConEvviTixOdbc on the main DSN.
    ''' </summary>
    Public sqlConnEvviNoOdbcMod As OdbcConnection


    ''' <summary>
    ''' These stay Nothing until StartConEvviTixOnlineMSA runs successfully.
    ''' </summary>
    Public sqlConncnConEvviTixOnlineMSA0 As OdbcConnection
    ''' <summary>
    ''' Like MSA0, the fields MSA1 through MSA9 and the two Void fields are all assigned by
    ''' StartConEvviTixOnlineMSA from one DSN and login, each as its own connection object.
    ''' </summary>
    Public sqlConncnConEvviTixOnlineMSA1 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA2 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA3 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA4 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA5 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA6 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA7 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA8 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA8Void As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA9 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSAVoid As OdbcConnection
    ''' <summary>
    ''' The two Import and two UpdateImport fields are set only by StartConEvviTixOnlineImport and
    ''' remain Nothing until it succeeds.
    ''' </summary>
    Public sqlConncnConEvviTixOnlineImport1 As OdbcConnection
    Public sqlConncnConEvviTixOnlineImport2 As OdbcConnection
    Public sqlConncnConEvviTixOnlineUpdateImport1 As OdbcConnection
    Public sqlConncnConEvviTixOnlineUpdateImport2 As OdbcConnection
    ''' <summary>
    ''' The Local import fields are filled the same way by StartConEvviTixLocalImport from its own
    ''' arguments. Nothing in the code ties them to the Online ones above.
    ''' </summary>
    Public sqlConncnConEvviTixLocalImport1 As OdbcConnection
    Public sqlConncnConEvviTixLocalImport2 As OdbcConnection
    Public sqlConncnConEvviTixLocalUpdateImport1 As OdbcConnection
    Public sqlConncnConEvviTixLocalUpdateImport2 As OdbcConnection

    ''' <summary>
    ''' Builds every field assigned below on one DSN, user and password, all with the string
    ''' "DSN=&lt;dsn&gt;;uid=&lt;user&gt;;pwd=&lt;pwd&gt;;" and each part trimmed, so a DSN argument
    ''' of " ABC " becomes DSN=ABC. No connection is opened here. The empty Catch swallows any
    ''' exception, so the caller gets no signal. Because the assignments run in order, a failure
    ''' partway leaves the earlier fields replaced and the later ones holding their previous object
    ''' or Nothing.
    ''' </summary>
    Public Sub StartConEvviTixOdbc(ByVal pDSNName As String, ByVal pUserId As String, ByVal pUserPwd As String)

        ' If pDSNName, pUserId or pUserPwd is Nothing, .Trim throws on the very first assignment.
        ' The Catch absorbs it, and no field in this routine changes.
        Try

            ' Each field gets its own OdbcConnection rather than sharing one, so code can open,
            ' use and close one of them while another stays open on the same DSN.
            sqlConncnConCallCenterDEx = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbc = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviNoOdbcMod = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixStatus = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix2 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix3 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix3Close = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix3Qry = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix4 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix4Close = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix4Qry = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix5 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix5Close = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix5Qry = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix6 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix6Close = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix6Qry = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix7 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix7Close = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix7Qry = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix8Close = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix8Qry = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            ' This is not a connection. The builder parses the same string into keys, so callers
            ' can read the DSN, uid and pwd back from it without re-parsing a connection string.
            _sqlODBC_connectionBuilder = New System.Data.Odbc.OdbcConnectionStringBuilder("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix9Close = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix9Void = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix9Remove = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix9 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix11 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixUsrSttus = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")

            sqlConnOdbcEvviTixDtl = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnOdbcEvviTixDtlsttus = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            ' sqlConnEvviTixOdbc was already assigned earlier in this method, so only this second
            ' object stays in the field. StartConEvviTixOdbcOld also assigns it from the MchWay
            ' settings, and whichever method runs last decides which source it points to.
            sqlConnEvviTixOdbc = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixStatusTick1 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixStatusTick2 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixSub1 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixSubdtl1 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcSrc = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcSrc2 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate16 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")

            sqlConnEvviTixOdbcUpdate = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate0 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate0A = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate0B = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate0C = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixExtHstn = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate1 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate2 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate3 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate4 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate5 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate6 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate7 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix4Dtls = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixStart2 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixCllid = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")

            sqlConnEvviTixOdbcUpdate8 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate9 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate10 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate11 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate12 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate13 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate14 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate15 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")

            sqlConnEvviTixOdbcUpdate17 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate19 = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")

            ' StartConEvviTixOdbcOld also sets sqlConnMchWayOdbcMod, from the MchWay DSN and
            ' credentials. The later of the two calls wins.
            sqlConnMchWayOdbcMod = New System.Data.Odbc.OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' sqlConnMchWayOdbcEvviTix and its Sttus twin are set only by StartConEvviTixOdbcOld. The
    ''' three TDE fields below are set only by StartConEvviTixTDE.
    ''' </summary>
    Public sqlConnMchWayOdbcEvviTix As OdbcConnection
    Public sqlConnMchWayOdbcEvviTixSttus As OdbcConnection
    Public sqlConnEvviTixTDE1 As OdbcConnection
    Public sqlConnEvviTixTDE2 As OdbcConnection
    Public sqlConnEvviTixTDE3 As OdbcConnection
    ''' <summary>
    ''' Creates three independent ODBC connections from mstrSQLODBCDSNTDE, mstrDatabaseUIDTDE and
    ''' mstrDatabasePWDTDE, so those values must be set before the call. If one of them is Nothing,
    ''' the first .Trim throws, the Catch swallows it, and all three fields keep their earlier
    ''' values. The return value is an empty string in every case.
    ''' </summary>
    Public Function StartConEvviTixTDE()
        Try

            sqlConnEvviTixTDE1 = New System.Data.Odbc.OdbcConnection("DSN=" & mstrSQLODBCDSNTDE.Trim & ";uid=" & mstrDatabaseUIDTDE.Trim & ";pwd=" & mstrDatabasePWDTDE.Trim & ";")
            sqlConnEvviTixTDE2 = New System.Data.Odbc.OdbcConnection("DSN=" & mstrSQLODBCDSNTDE.Trim & ";uid=" & mstrDatabaseUIDTDE.Trim & ";pwd=" & mstrDatabasePWDTDE.Trim & ";")
            sqlConnEvviTixTDE3 = New System.Data.Odbc.OdbcConnection("DSN=" & mstrSQLODBCDSNTDE.Trim & ";uid=" & mstrDatabaseUIDTDE.Trim & ";pwd=" & mstrDatabasePWDTDE.Trim & ";")

        Catch ex As Exception

        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Fills the twelve OnlineMSA fields from the DSN, user and password given, trimmed, with a
    ''' separate object for each. Errors are swallowed and the return value is always an empty
    ''' string, so a caller that needs to know whether this worked must check the fields for
    ''' Nothing.
    ''' </summary>
    Public Function StartConEvviTixOnlineMSA(ByVal pstrDSN As String, ByVal pstrUID As String, ByVal pstrPWD As String)
        Try

            sqlConncnConEvviTixOnlineMSA0 = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA1 = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA2 = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA3 = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA4 = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA5 = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA6 = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA7 = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA8 = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA8Void = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA9 = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSAVoid = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")

        Catch ex As Exception

        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Uses the same pattern for four connections, two Import and two UpdateImport, all on the DSN
    ''' and login passed in. A Nothing argument fails the first line, so none of the four changes.
    ''' </summary>
    Public Function StartConEvviTixOnlineImport(ByVal pstrDSN As String, ByVal pstrUID As String, ByVal pstrPWD As String)
        Try

            sqlConncnConEvviTixOnlineImport1 = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineImport2 = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineUpdateImport1 = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineUpdateImport2 = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")

        Catch ex As Exception

        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Works like StartConEvviTixOnlineImport, but fills the four Local fields. Calling both with
    ''' different DSNs gives two separate sets, one online and one local.
    ''' </summary>
    Public Function StartConEvviTixLocalImport(ByVal pstrDSN As String, ByVal pstrUID As String, ByVal pstrPWD As String)
        Try

            sqlConncnConEvviTixLocalImport1 = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixLocalImport2 = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixLocalUpdateImport1 = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixLocalUpdateImport2 = New System.Data.Odbc.OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")

        Catch ex As Exception

        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Unlike StartConEvviTixOdbc, this routine has no Try. An exception, such as a Nothing in one
    ''' of the mstrMchWay or mstrPixel settings, reaches the caller and leaves every field after the
    ''' failing line untouched. The first nine fields are built from the mstrMchWay DSN and login,
    ''' and the last five from the mstrPixel ones.
    ''' </summary>
    Public Function StartConEvviTixOdbcOld(ByVal pDSNName As String, ByVal pUserId As String, ByVal pUserPwd As String)
        ' sqlConnMchWayOdbcEvviTix, sqlConnMchWayOdbcDefault, sqlConnMchWayOdbcResponse,
        ' sqlConnPOSOdbcResponseVoid, sqlConnEvviTixOdbcsttus and sqlConnMchWayOdbcEvviTixSttus
        ' are assigned only here, so they stay Nothing until this routine runs.
        sqlConnMchWayOdbcEvviTix = New System.Data.Odbc.OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")
        sqlConnMchWayOdbcDefault = New System.Data.Odbc.OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")
        sqlConnMchWayOdbcResponse = New System.Data.Odbc.OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")
        sqlConnPOSOdbcResponseVoid = New System.Data.Odbc.OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")
        sqlConnMchWayOdbcMod = New System.Data.Odbc.OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")
        sqlConnEvviTixOdbc = New System.Data.Odbc.OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")
        sqlConnEvviTixOdbcsttus = New System.Data.Odbc.OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")
        ' StartConEvviTixOdbc also assigns sqlConnOdbcEvviTixDtlsttus, from its DSN argument.
        ' Whichever of the two routines runs later decides which source this field points to.
        sqlConnOdbcEvviTixDtlsttus = New System.Data.Odbc.OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")
        sqlConnMchWayOdbcEvviTixSttus = New System.Data.Odbc.OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")
        ' sqlConnEvviTixOdbcSrc and sqlConnEvviTixOdbcSrc2 are also set by StartConEvviTixOdbc from its
        ' DSN argument. Here they point at the Pixel DSN instead, and the later call wins.
        sqlConnEvviTixOdbcSrc = New System.Data.Odbc.OdbcConnection("DSN=" & mstrPixelSQLODBCDSN.Trim & ";uid=" & mstrPixelDatabaseUID.Trim & ";pwd=" & mstrPixelDatabasePWD.Trim & ";")
        sqlConnEvviTixOdbcSrc2 = New System.Data.Odbc.OdbcConnection("DSN=" & mstrPixelSQLODBCDSN.Trim & ";uid=" & mstrPixelDatabaseUID.Trim & ";pwd=" & mstrPixelDatabasePWD.Trim & ";")
        ' sqlConnPixelOdbc, sqlConnEvviTixOdbcSrcsttus and sqlConnOdbcEvviTixHdr are set only
        ' here, always from the Pixel settings.
        sqlConnPixelOdbc = New System.Data.Odbc.OdbcConnection("DSN=" & mstrPixelSQLODBCDSN.Trim & ";uid=" & mstrPixelDatabaseUID.Trim & ";pwd=" & mstrPixelDatabasePWD.Trim & ";")
        sqlConnEvviTixOdbcSrcsttus = New System.Data.Odbc.OdbcConnection("DSN=" & mstrPixelSQLODBCDSN.Trim & ";uid=" & mstrPixelDatabaseUID.Trim & ";pwd=" & mstrPixelDatabasePWD.Trim & ";")
        sqlConnOdbcEvviTixHdr = New System.Data.Odbc.OdbcConnection("DSN=" & mstrPixelSQLODBCDSN.Trim & ";uid=" & mstrPixelDatabaseUID.Trim & ";pwd=" & mstrPixelDatabasePWD.Trim & ";")
        ' Reaching this line means all fourteen connection objects were built. The empty string
        ' itself carries no status.
        Return ""
    End Function

    Public Function IniciarFormularios(ByVal varFormulario As String)


        Return 0
    End Function
    Public Function MensajeTaskBar3(ByVal varTitulo As String, ByVal varTexto As String, ByVal varTipo As System.Type)

        Return 0
    End Function
    Public Function MensajeTaskBar2(ByVal varTitulo As String, ByVal varTexto As String, ByVal varTipo As Type)
        Return 0
    End Function

    Public Function IniciarConGp(ByVal icdWorkStation As String)

        Return ""
    End Function

    ''' <summary>
    ''' Both fields are set only by IniciarConNormalSI, from fixed connection strings.
    ''' </summary>
    Public sqlConnNormalSI As SqlConnection
    Public sqlConnNormalSM As SqlConnection
    ''' <summary>
    ''' Both view connections are set by IniciarConDefault to a fixed server. Only their workstation
    ''' id comes from the caller.
    ''' </summary>
    Public sqlConnDynamicsViews As SqlConnection
    Public sqlConnDynamicsViewsII As SqlConnection
    Public OledbTestConnection As OleDbConnection
    Public OledbConnEvviTix1 As OleDbConnection
    Public OledbConnEvviTix2 As OleDbConnection
    Public OledbConnEvviTix3 As OleDbConnection
    Public OledbConnEvviTix4 As OleDbConnection
    Public OledbConnEvviTix5 As OleDbConnection
    Public OledbConnEvviTix6 As OleDbConnection
    Public OledbConnEvviTix7 As OleDbConnection
    Public OledbConnEvviTix8 As OleDbConnection
    Public OledbConnEvviTix4Sttus As OleDbConnection
    Public OledbConnEvviTix4SttusTick1 As OleDbConnection
    Public OledbConnEvviTix4SttusTick2 As OleDbConnection
    Public OledbConnEvviTix4Query1 As OleDbConnection
    Public OledbConnEvviTix4Query2 As OleDbConnection
    Private vstrGpServer As String
    ''' <summary>
    ''' Builds two connections whose server, catalog and workstation id are all literals rather than
    ''' settings, so changing the target means editing these strings. Integrated security means the
    ''' process's Windows account logs in, and no password appears in either string.
    ''' </summary>
    Public Function IniciarConNormalSI()
        sqlConnNormalSI = New SqlConnection("workstation id=WKSTN01;packet size=4096;integrated security=SSPI;data source=PROXY;persist security info=False;initial catalog=Master")
        sqlConnNormalSM = New SqlConnection("workstation id=WKSTN01;packet size=4096;integrated security=SSPI;data source=SERVERSM;persist security info=False;initial catalog=dbNorsaNex")
        Return ""
    End Function
    ''' <summary>
    ''' Two connections to the same dbNorsaNex catalog, one on each server argument. There is no Try,
    ''' so a Nothing argument throws to the caller.
    ''' </summary>
    Public Function IniciarConDefault(ByVal icdServidor As String, ByVal icdServidorII As String, ByVal icdWorkStation As String)
        ' Every SqlClient string in this module uses packet size 4096 and takes its workstation id
        ' from the caller. The workstation id only labels the session on the server; it does not
        ' choose the server.
        sqlConnDefault = New SqlConnection("workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;" & _
                "data source=" & icdServidor.Trim & _
                ";persist security info=False;initial catalog=dbNorsaNex")


        sqlConnDefaultII = New SqlConnection("workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;" & _
                 "data source=" & icdServidorII.Trim & _
                 ";persist security info=False;initial catalog=dbNorsaNex")

        ' These two ignore both server arguments. They point at one fixed instance and differ only
        ' in catalog.
        sqlConnDynamicsViews = New SqlConnection("workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;" & _
                          "data source=SRVSI3\GP;persist security info=False;initial catalog=talvoro")
        sqlConnDynamicsViewsII = New SqlConnection("workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;" & _
                         "data source=SRVSI3\GP;persist security info=False;initial catalog=dynamics")


        Return ""
    End Function
    ''' <summary>
    ''' Set only by IniciarConDefault, from icdServidorII. StartConEvviTix does not replace it,
    ''' unlike sqlConnDefault.
    ''' </summary>
    Public sqlConnDefaultII As SqlConnection
    ''' <summary>
    ''' Creates three separate connections that share one string built from the server, database and
    ''' workstation passed in. If icdServidor or icdWorkStation is Nothing, .Trim throws on the
    ''' first line. With no Try, the exception goes to the caller before any field changes.
    ''' </summary>
    Public Function StartConEvviTix(ByVal icdServidor As String, ByVal icdDataBase As String, ByVal icdWorkStation As String)
        sqlConnEvviTix = New SqlConnection("workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;data source=" & icdServidor.Trim & ";persist security info=False;initial catalog=" & Trim((icdDataBase)))
        ' This replaces the sqlConnDefault built by IniciarConDefault, so after this call it
        ' points at icdServidor and icdDataBase rather than dbNorsaNex on the first server.
        sqlConnDefault = New SqlConnection("workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;data source=" & icdServidor.Trim & ";persist security info=False;initial catalog=" & Trim((icdDataBase)))
        sqlConnEvviTixMod = New SqlConnection("workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;data source=" & icdServidor.Trim & ";persist security info=False;initial catalog=" & Trim((icdDataBase)))
        Return ""

    End Function
    ''' <summary>
    ''' Every field from here through sqlConncnConEvviTixStatusTick2 is filled by
    ''' StartConEvviTixOdbc. Only sqlConnEvviTixOdbcUpdate and sqlConnEvviTixOdbcUpdate2 are also
    ''' assigned by another routine.
    ''' </summary>
    Public sqlConnEvviTixOdbcUpdate As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate0 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate0A As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate0B As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate0C As OdbcConnection
    Public sqlConncnConEvviTixExtHstn As System.Data.Odbc.OdbcConnection
    Public sqlConnEvviTixOdbcUpdate1 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate2 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate3 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate4 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate5 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate6 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate7 As OdbcConnection
    Public sqlConncnConEvviTix4Dtls As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTixStart2 As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTixCllid As System.Data.Odbc.OdbcConnection
    Public sqlConnEvviTixOdbcUpdate8 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate9 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate10 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate11 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate12 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate13 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate14 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate15 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate17 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate19 As OdbcConnection
    Public sqlConncnConCallCenterDEx As OdbcConnection
    Public sqlConncnConEvviTix As OdbcConnection
    Public sqlConncnConEvviTixSub1 As OdbcConnection
    Public sqlConncnConEvviTixSubdtl1 As OdbcConnection
    Public sqlConncnConEvviTixStatus As OdbcConnection
    Public sqlConncnConEvviTix2 As OdbcConnection
    Public sqlConncnConEvviTix3 As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix3Qry As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix3Close As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix4 As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix4Close As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix4Qry As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix5 As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix5Close As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix5Qry As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix6 As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix6Close As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix6Qry As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix7 As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix7Close As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix7Qry As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix8Close As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix8Qry As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix9Close As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix9Void As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix9Remove As System.Data.Odbc.OdbcConnection
    Public sqlConncnConEvviTix9 As OdbcConnection
    Public sqlConncnConEvviTix11 As OdbcConnection
    ''' <summary>
    ''' Holds the parsed keys of the last DSN string given to StartConEvviTixOdbc. It is Nothing
    ''' until that routine gets past its first lines.
    ''' </summary>
    Public _sqlODBC_connectionBuilder As OdbcConnectionStringBuilder
    Public sqlConncnConEvviTixUsrSttus As OdbcConnection
    Public sqlConncnConEvviTixStatusTick1 As OdbcConnection
    Public sqlConncnConEvviTixStatusTick2 As OdbcConnection

    ''' <summary>
    ''' These fields are filled by StartConEvviTixOdbcOld. sqlConnMchWayOdbcMod,
    ''' sqlConnEvviTixOdbcSrc and sqlConnEvviTixOdbcSrc2 are also filled by StartConEvviTixOdbc.
    ''' </summary>
    Public sqlConnMchWayOdbcDefault As System.Data.Odbc.OdbcConnection
    Public sqlConnMchWayOdbcResponse As System.Data.Odbc.OdbcConnection
    Public sqlConnPOSOdbcResponseVoid As System.Data.Odbc.OdbcConnection
    Public sqlConnMchWayOdbcMod As System.Data.Odbc.OdbcConnection
    Public sqlConnEvviTixOdbcSrc As System.Data.Odbc.OdbcConnection
    Public sqlConnPixelOdbc As System.Data.Odbc.OdbcConnection
    Public sqlConnEvviTixOdbcSrc2 As System.Data.Odbc.OdbcConnection
    Public sqlConnEvviTixOdbcSrcsttus As System.Data.Odbc.OdbcConnection
    Public sqlConnOdbcEvviTixHdr As System.Data.Odbc.OdbcConnection
    Public sqlConnEvviTixOdbcsttus As OdbcConnection
    ''' <summary>
    ''' sqlConnEvviTixOdbcUpdate16 and sqlConnOdbcEvviTixDtl are set only by StartConEvviTixOdbc.
    ''' sqlConnOdbcEvviTixDtlsttus is shared with StartConEvviTixOdbcOld.
    ''' </summary>
    Public sqlConnEvviTixOdbcUpdate16 As OdbcConnection
    Public sqlConnOdbcEvviTixDtl As OdbcConnection
    Public sqlConnOdbcEvviTixDtlsttus As OdbcConnection

    '=================================================================
    'Conexión Especial del sistema para posibles Updates estraordinarios
    '=================================================================
    Public Function StartConEvviTixOdbcUpdate(ByVal icdServidor As String, ByVal icdDataBase As String, ByVal icdWorkStation As String)
        ' Builds both connections from the module-level MchWay settings. sqlConnEvviTixOdbcUpdate
        ' and sqlConnEvviTixOdbcUpdate2 are also set by StartConEvviTixOdbc from its DSN argument, and
        ' the later call wins.
        sqlConnEvviTixOdbcUpdate = New OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")
        sqlConnEvviTixOdbcUpdate2 = New OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")
        Return ""
    End Function
    'Variable para ubicar las conexiones dinamicas desde el objeto array sqlConexiones(Indice)
    Public intIndiceConexion As Integer = 0
    'Funciones para manejar los indices de las conexiones Dinamicas
    Public dtConexionesDinamicas As New DataTable
    ''' <summary>
    ''' Walks the rows of idcDataTable, which must have the columns svr, indice and Conected. For
    ''' each row it builds a connection to that server, on the same catalog as IniciarConDefault,
    ''' into sqlConexion at the row's indice. It then records in Conected whether a test Open
    ''' succeeded, changing the caller's table in place.
    ''' </summary>
    Public Function IniciarConexionesDinamicas(ByVal idcDataTable As DataTable, ByVal idcWorkStation As String)
        Dim varIntContador As Integer = 0
        Dim ldrwRow As DataRow
        Dim varStrSvr As String = ""
        Try
            With idcDataTable
                For Each ldrwRow In .Rows
                    ' Under Option Strict Off, svr is converted to String implicitly. A DBNull
                    ' value or a missing column throws here, outside the inner Try, so the outer
                    ' Catch shows a message and the remaining rows are not processed.
                    varStrSvr = ldrwRow.Item("svr")
                    ' indice selects the slot in sqlConexion, which has 26 slots, 0 to 25. An
                    ' indice of 26 or more, or a negative one, throws at the next line; the inner
                    ' Catch handles it and marks that row Conected = 0. A repeated indice replaces
                    ' the earlier row's connection in the array, though each row keeps its own
                    ' Conected flag.
                    varIntContador = ldrwRow.Item("indice")
                    Try
                        sqlConexion(varIntContador) = New SqlConnection("workstation id=" & idcWorkStation.Trim & ";packet size=4096;integrated security=SSPI;data source=" & varStrSvr.Trim & ";persist security info=False;initial catalog=dbNorsaNex")
                        ' Conected is set to 1 before the test, and the Catch sets it back to 0 if
                        ' construction, Open or Close fails, so after the loop a 1 means the
                        ' server accepted a connection. For example, rows (srvA, 0) and (srvB, 1)
                        ' where only srvA answers end with Conected 1 and 0, and slots 0 and 1
                        ' each hold a closed connection.
                        ldrwRow.Item("Conected") = 1
                        ' The connection is opened and closed at once, only as a probe. It is left
                        ' closed in the array, so later users must open it themselves.
                        sqlConexion(varIntContador).Open()
                        sqlConexion(varIntContador).Close()
                    Catch ex As Exception
                        ldrwRow.Item("Conected") = 0
                    End Try


                Next
            End With
        Catch ex As Exception
            ' Only failures outside the per-row test reach this point. The message is shown, and
            ' the function still returns an empty string.
            MessageBox.Show(ex.Message & " Errores ")
        End Try

        Return ""
    End Function
    '=================================================================
    'Conexión al Default del Sistema necesario para un reporte en Gp, SQL Server
    'Este objeto nos regresa un objeto SQLConnection
    '=================================================================
    Public Function IniciarConDefaultTemp(ByVal icdServidor As String, ByVal icdServidorII As String, ByVal icdWorkStation As String, ByVal icdTipo As Integer) As SqlConnection
        ' Builds a new connection without touching any module field. icdTipo 1 uses icdServidor
        ' and 2 uses icdServidorII; any other value, such as 0 or 3, returns Nothing, so the
        ' caller must test for Nothing before opening.
        Dim sqlconn As SqlConnection

        ' Only the chosen server argument is trimmed, so the other one may be Nothing without
        ' causing an error.
        If icdTipo = 1 Then
            sqlconn = New SqlConnection("workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;" & _
                    "data source=" & icdServidor.Trim & _
                    ";persist security info=False;initial catalog=dbNorsaNex")
            Return sqlconn
        ElseIf icdTipo = 2 Then
            sqlconn = New SqlConnection("workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;" & _
                 "data source=" & icdServidorII.Trim & _
                 ";persist security info=False;initial catalog=dbNorsaNex")
            Return sqlconn
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Each call returns a separate new connection on dbNorsaNex. Nothing is shared with the module
    ''' fields, so closing it does not affect them.
    ''' </summary>
    Public Function IniciarConnServidor(ByVal icdServidor As String, ByVal icdWorkStation As String) As SqlConnection
        Dim sqlconn As SqlConnection
        sqlconn = New SqlConnection("workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;" & _
                    "data source=" & icdServidor.Trim & _
                    ";persist security info=False;initial catalog=dbNorsaNex")
        Return sqlconn

    End Function
    Public Function IniciarConExtraSI(ByVal iceServidor As String)

        Return ""
    End Function
    ''' <summary>
    ''' Declared with upper bound 25, so it holds 26 connections at indexes 0 through 25.
    ''' IniciarConexionesDinamicas fills the slots named by each row's indice, and the other slots
    ''' keep their earlier value or Nothing.
    ''' </summary>
    Public sqlConexion(25) As SqlConnection
    Public varNumeroControlConexiones As Integer = 0
    ''' <summary>
    ''' xForm and xFormTitle each have 201 slots, indexes 0 through 200.
    ''' </summary>
    Public xForm(0 To 200) As Form
    Public xFormTitle(0 To 200) As String
    '_____________________________________________________________________________________________
    '                   Iniciar Objetos DataTable
    '_____________________________________________________________________________________________
    Public Sub IniciarObjetosConsultas()
        ' The loop runs for counter values 1 through 100. On each pass, the DataSet, DataTable and
        ' DataView arrays are declared fresh with counter + 1 slots, all Nothing, and they go out
        ' of scope at the end of that pass.
        Dim varIntCounter As Integer = 1
        Do
            Dim xDS(0 To varIntCounter) As DataSet
            Dim xDT(0 To varIntCounter) As DataTable
            Dim xDV(0 To varIntCounter) As DataView


            varIntCounter = varIntCounter + 1
        Loop While varIntCounter <= 100




    End Sub
End Module
