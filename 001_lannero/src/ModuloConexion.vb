' Creates the database connection objects the rest of the program uses and keeps them in public
' module fields. Each Start or Iniciar method builds a connection string (an ODBC DSN with uid and
' pwd, a SQL Server string using integrated security with a catalog, or a MySQL string) and
' assigns a new connection object to its own set of fields, replacing the one there before. The
' constructors do not open anything, so callers open and close the field they use. Some fields are
' written by more than one method, so the order of the calls decides which database those fields
' reach. StartDynamicsOnlineConnODBC and IniciarConexionesDinamicas instead read connection rows
' from a DataTable, fill an array, test each entry with Open and Close, and write the result back
' into the row. StartConEvviTixOdbcOld and StartConEvviTixOdbcUpdate read the mstrMchWay and
' mstrPixel values at call time, so those values must be set before either is called.
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

''' <summary>
''' Module members are shared and can be reached without qualification from anywhere in the project,
''' so every field below is global state that any caller can replace or use.
''' </summary>
Public Module ModuloConexion

    'Conexion a Dynamics Great Plains
    Public sqlConnDefault As SqlConnection
    ''' <summary>
    ''' sqlConnEvviTix and sqlConnEvviTixMod are set only by StartConEvviTix. sqlConnDefault above
    ''' is also set by IniciarConDefault.
    ''' </summary>
    Public sqlConnEvviTix As SqlConnection
    Public sqlConnEvviTixMod As SqlConnection
    ''' <summary>
    ''' From here to sqlConnFindOrderOdbcEvviTix0, StartConEvviTixOdbc assigns every field except
    ''' sqlConnMchWayOdbcEvviTix, which only StartConEvviTixOdbcOld sets. sqlConnEvviTixOdbc is
    ''' written by both methods.
    ''' </summary>
    Public sqlConnEvviTixOdbc As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate0 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate1 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate2 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate3 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate4 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate5 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate6 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate7 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate8 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate9 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate10 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate11 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate12 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate13 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate14 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate15 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate15_2 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate15_3 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate15_4 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate15_5 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate16 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate16Src As OdbcConnection
    Public sqlConnEvviTixOdbcUpdateSrc_a As OdbcConnection
    Public sqlConnEvviTixOdbcUpdateSrc_b As OdbcConnection
    Public sqlConncnConEvviTixBkDur As OdbcConnection
    Public sqlConnFindOrderOdbcOBLAVOExw1 As OdbcConnection
    Public sqlConnFindOrderOdbcOBLAVOExw2 As OdbcConnection
    Public sqlConnFindOrderOdbcOBLAVOExw3 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate17 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate18 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate19 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate19_2 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate19_3 As OdbcConnection
    Public sqlConnEvviTixOdbcUpdate19_4 As OdbcConnection
    Public sqlConncnConEvviTixStart2 As OdbcConnection
    Public sqlConnMchWayOdbcEvviTix As OdbcConnection
    Public sqlConnFindOrderOdbcEvviTix0 As OdbcConnection

    ''' <summary>
    ''' StartConEvviTixOdbc assigns this group and the next one. All of them use the same DSN and
    ''' credentials, and each is a separate object with its own open or closed state.
    ''' </summary>
    Public sqlConncnConCallCenterDEx As OdbcConnection
    Public sqlConncnConEvviTix As OdbcConnection
    Public sqlConncnConEvviTixSrcClt As OdbcConnection
    Public sqlConncnConEvviTixObj As OdbcConnection
    Public sqlConncnConEvviTixObj2 As OdbcConnection
    Public sqlConncnConEvviTixSub1 As OdbcConnection
    Public sqlConncnConEvviTixSubdtl1 As OdbcConnection
    Public sqlConncnConEvviTixShowDet01 As OdbcConnection
    Public sqlConncnConOBLAVOExcbo As OdbcConnection
    Public sqlConncnConEvviTixCboSd As OdbcConnection
    Public sqlConncnConEvviTixCboSdNm As OdbcConnection
    Public sqlConncnConEvviTixStatus As OdbcConnection

    Public sqlConncnConEvviTix2 As OdbcConnection
    Public sqlConncnConEvviTix3 As OdbcConnection
    Public sqlConncnConEvviTix3c As OdbcConnection
    Public sqlConncnConEvviTix3Qry As OdbcConnection
    Public sqlConncnConEvviTix4 As OdbcConnection
    Public sqlConncnConEvviTix4Src As OdbcConnection
    Public sqlConncnConEvviTix5 As OdbcConnection
    Public sqlConncnConEvviTix5_1 As OdbcConnection
    Public sqlConncnConEvviTix5_2 As OdbcConnection
    Public sqlConncnConEvviTix5_3 As OdbcConnection
    Public sqlConncnConEvviTix5_4 As OdbcConnection
    Public sqlConncnConEvviTix5_5 As OdbcConnection
    Public sqlConncnConEvviTix5_6 As OdbcConnection
    Public sqlConncnConEvviTix5_upd As OdbcConnection
    Public sqlConncnConEvviTix5_updtck As OdbcConnection
    Public sqlConncnConEvviTix5_cllid As OdbcConnection
    Public sqlConncnConEvviTix5b As OdbcConnection
    Public sqlConncnConEvviTix5c As OdbcConnection
    Public sqlConncnConEvviTix5d As OdbcConnection
    Public sqlConncnConEvviTix6 As OdbcConnection
    Public sqlConncnConEvviTix6a As OdbcConnection
    Public sqlConncnConEvviTix6b As OdbcConnection
    Public sqlConncnConEvviTix6c As OdbcConnection
    Public sqlConncnConEvviTix6d As OdbcConnection
    Public sqlConncnConEvviTix7 As OdbcConnection
    Public sqlConncnConEvviTix7a As OdbcConnection
    Public sqlConncnConEvviTix7bSrc As OdbcConnection
    Public sqlConncnConEvviTix8 As OdbcConnection
    Public sqlConncnConEvviTix8b As OdbcConnection
    Public sqlConncnConEvviTix8c As OdbcConnection
    Public sqlConncnConEvviTix8d As OdbcConnection
    Public sqlConncnConEvviTix9 As OdbcConnection
    Public sqlConncnConEvviTix10 As OdbcConnection
    Public sqlConncnConEvviTix11 As OdbcConnection
    Public sqlConncnConEvviTix12 As OdbcConnection
    Public sqlConncnConEvviTix13 As OdbcConnection
    Public sqlConncnConEvviTix14 As OdbcConnection
    Public sqlConncnConEvviTix15 As OdbcConnection
    Public sqlConncnConEvviTixStatusTick1 As OdbcConnection
    Public sqlConncnConEvviTixStatusTick2 As OdbcConnection
    Public sqlConncnConEvviTixStatusTick3 As OdbcConnection

    ''' <summary>
    ''' The MchWay fields, sqlConnPixelOdbc, sqlConnEvviTixOdbcSrcsttus, sqlConnOdbcEvviTixHdr and
    ''' sqlConnEvviTixOdbcsttus are set by StartConEvviTixOdbcOld. sqlConnOdbcEvviTixDtl is set by
    ''' StartConEvviTixOdbc. The Src, Src2 and Dtlsttus fields are set by both methods.
    ''' </summary>
    Public sqlConnMchWayOdbcDefault As OdbcConnection
    Public sqlConnMchWayOdbcResponse As OdbcConnection
    Public sqlConnMchWayOdbcMod As OdbcConnection
    Public sqlConnEvviTixOdbcSrc As OdbcConnection
    Public sqlConnPixelOdbc As OdbcConnection
    Public sqlConnEvviTixOdbcSrc2 As OdbcConnection
    Public sqlConnEvviTixOdbcSrcsttus As OdbcConnection
    Public sqlConnOdbcEvviTixHdr As OdbcConnection
    Public sqlConnEvviTixOdbcsttus As OdbcConnection
    Public sqlConnOdbcEvviTixDtl As OdbcConnection
    Public sqlConnOdbcEvviTixDtlsttus As OdbcConnection

    ''' <summary>
    ''' StartConEvviTixOnlineMSA assigns the whole MSA group from a single DSN and credential set.
    ''' </summary>
    Public sqlConncnConEvviTixOnlineMSA0 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA1 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA2 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA3 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA4 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA5 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA6 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA6b As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA7 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA8 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA9 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA10 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA10b As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA11 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA12 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA12Src As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA13 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA14 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA15 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA16 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA17 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA18 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA19 As OdbcConnection
    Public sqlConncnConEvviTixOnlineMSA20 As OdbcConnection

    ''' <summary>
    ''' IniciarConDefault sets sqlConnDefaultII and the two DynamicsViews fields. IniciarConNormalSI
    ''' sets sqlConnNormalSI and sqlConnNormalSM.
    ''' </summary>
    Public sqlConnDefaultII As SqlConnection
    Public sqlConnNormalSI As SqlConnection
    Public sqlConnNormalSM As SqlConnection
    Public sqlConnDynamicsViews As SqlConnection
    Public sqlConnDynamicsViewsII As SqlConnection

    ''' <summary>
    ''' StartConEvviTixOnlineLicense assigns the License group.
    ''' </summary>
    Public sqlConncnConEvviTixOnlineLicense0 As OdbcConnection
    Public sqlConncnConEvviTixOnlineLicense1 As OdbcConnection
    Public sqlConncnConEvviTixOnlineLicense2 As OdbcConnection
    Public sqlConncnConEvviTixOnlineLicense3 As OdbcConnection
    Public sqlConncnConEvviTixOnlineLicense4 As OdbcConnection
    Public sqlConncnConEvviTixOnlineLicense5 As OdbcConnection

    ''' <summary>
    ''' StartConEvviTixOnlineOrderImport assigns the API group.
    ''' </summary>
    Public sqlConncnConEvviTixOnlineAPI0 As OdbcConnection
    Public sqlConncnConEvviTixOnlineAPI1 As OdbcConnection
    Public sqlConncnConEvviTixOnlineAPI2 As OdbcConnection
    Public sqlConncnConEvviTixOnlineAPI3 As OdbcConnection
    Public sqlConncnConEvviTixOnlineAPI4 As OdbcConnection
    Public sqlConncnConEvviTixOnlineAPI5 As OdbcConnection
    Public sqlConncnConEvviTixOnlineAPI6 As OdbcConnection

    Public OledbTestConnection As OleDbConnection
    Public OledbConnEvviTix1 As OleDbConnection
    Public OledbConnEvviTix1SboSd As OleDbConnection
    Public OledbConnEvviTix1SboSdNm As OleDbConnection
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

    ''' <summary>
    ''' StartConEvviTixMysql sets the first two MySQL fields with identical connection strings.
    ''' </summary>
    Public MysqlConnEvviTix1 As MySqlConnection
    Public MysqlConnEvviTix2 As MySqlConnection
    Public MysqlConnEvviTix3 As MySqlConnection

    ''' <summary>
    ''' Declared with slots 0 and 1. StartDynamicsOnlineConnODBC replaces the array with one sized
    ''' to its table, and each row's Index column records which slot its connection went into.
    ''' </summary>
    Public sqlConnOdbcArray(1) As OdbcConnection
    ''' <summary>
    ''' As declared, it holds indices 0 and 1. IniciarConexionesDinamicas writes into it by each
    ''' row's indice and grows it when that indice is past its upper bound.
    ''' </summary>
    Public sqlConexion(1) As SqlConnection
    Public varNumeroControlConexiones As Integer = 0
    Public intIndiceConexion As Integer = 0
    Public dtConexionesDinamicas As New System.Data.DataTable
    ''' <summary>
    ''' Declaring with an upper bound of 200 gives 201 slots, 0 through 200, in each of these two
    ''' arrays.
    ''' </summary>
    Public xForm(200) As Form
    Public xFormTitle(200) As String
    Dim vstrGpServer As String

#Region "EvviTix"

    ''' <summary>
    ''' Builds one ODBC connection string from the three arguments and assigns a new, unopened
    ''' connection that uses it to every field in the method. The old object in each field is
    ''' dropped without being closed.
    ''' </summary>
    Public Sub StartConEvviTixOdbc(ByVal pDSNName As String, ByVal pUserId As String, ByVal pUserPwd As String)
        Try
            ' Inputs are trimmed before use. A DSN of "oblavo " with user "u" and password "p" gives
            ' "DSN=oblavo;uid=u;pwd=p;". A Nothing argument throws on Trim, and the empty Catch
            ' swallows it, leaving every field as it was before the call.
            sqlConncnConCallCenterDEx = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixSrcClt = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixObj = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixObj2 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixSub1 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixSubdtl1 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixShowDet01 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConOBLAVOExcbo = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixCboSd = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixCboSdNm = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixStatus = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix2 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix3 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix3c = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix3Qry = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix4 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix4Src = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix5 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix5_1 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix5_2 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix5_3 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix5_4 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix5_5 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix5_6 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix5_upd = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix5_updtck = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix5_cllid = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")

            sqlConncnConEvviTix5b = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix5c = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix5d = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix6 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix6a = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")

            sqlConncnConEvviTix6b = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix6c = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix6d = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix7 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix7a = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix7bSrc = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix8 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix8b = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix8c = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix8d = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix9 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix10 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix11 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix12 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix13 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix14 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTix15 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnOdbcEvviTixDtl = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            ' StartConEvviTixOdbcOld also sets this field, to the mstrMchWay data source.
            sqlConnOdbcEvviTixDtlsttus = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            ' sqlConnEvviTixOdbc is also assigned in StartConEvviTixOdbcOld with the mstrMchWay data
            ' source. Whichever method runs last decides its target.
            sqlConnEvviTixOdbc = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixStatusTick1 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixStatusTick2 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixStatusTick3 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")

            ' These two fields are reassigned in StartConEvviTixOdbcOld with the mstrPixel data
            ' source. The call order decides which database they reach.
            sqlConnEvviTixOdbcSrc = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcSrc2 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            ' sqlConnEvviTixOdbcUpdate and sqlConnEvviTixOdbcUpdate2 are replaced again by
            ' StartConEvviTixOdbcUpdate, which uses the mstrMchWay data source.
            sqlConnEvviTixOdbcUpdate = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate0 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate1 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate2 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate3 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate4 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate5 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate6 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate7 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate8 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate9 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate10 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate11 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate12 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate13 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate14 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate15 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate15_2 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate15_3 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate15_4 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate15_5 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate16 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate16Src = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdateSrc_a = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdateSrc_b = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixBkDur = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnFindOrderOdbcOBLAVOExw1 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnFindOrderOdbcOBLAVOExw2 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnFindOrderOdbcOBLAVOExw3 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate17 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate18 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate19 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate19_2 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate19_3 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnEvviTixOdbcUpdate19_4 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConncnConEvviTixStart2 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")
            sqlConnFindOrderOdbcEvviTix0 = New OdbcConnection("DSN=" & pDSNName.Trim & ";uid=" & pUserId.Trim & ";pwd=" & pUserPwd.Trim & ";")

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Assigns a new ODBC connection to each OnlineMSA field. Every path returns an empty string,
    ''' and because there is no As clause the result is typed Object. Arguments "d", "u" and "p"
    ''' give "DSN=d;uid=u;pwd=p;".
    ''' </summary>
    Public Function StartConEvviTixOnlineMSA(ByVal pstrDSN As String, ByVal pstrUID As String, ByVal pstrPWD As String)

        Try
            sqlConncnConEvviTixOnlineMSA0 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA1 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA2 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA3 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA4 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA5 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA6 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA6b = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA7 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA8 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA9 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA10 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA10b = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA11 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA12 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA12Src = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA13 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA14 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA15 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA16 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA17 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA18 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA19 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineMSA20 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")

        Catch ex As Exception
            ' Fires when building a string throws, for example on a Nothing argument. Fields
            ' assigned before the failing line keep their new objects, and the rest keep their old
            ' ones.
            MsgBox("Error #001200, " & Err.Description & ". Please contact your system manager. OlnCnn")
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Follows the same pattern as StartConEvviTixOnlineMSA for the API fields, but failures are
    ''' swallowed with no message. A Nothing argument throws on the first line, so no field is
    ''' changed.
    ''' </summary>
    Public Function StartConEvviTixOnlineOrderImport(ByVal pstrDSN As String, ByVal pstrUID As String, ByVal pstrPWD As String)

        Try

            sqlConncnConEvviTixOnlineAPI0 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineAPI1 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineAPI2 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineAPI3 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineAPI4 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")

            sqlConncnConEvviTixOnlineAPI5 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineAPI6 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")

        Catch ex As Exception

        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Follows the same pattern for the License fields, and failures are also swallowed silently.
    ''' </summary>
    Public Function StartConEvviTixOnlineLicense(ByVal pstrDSN As String, ByVal pstrUID As String, ByVal pstrPWD As String)

        Try

            sqlConncnConEvviTixOnlineLicense0 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineLicense1 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineLicense2 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineLicense3 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")
            sqlConncnConEvviTixOnlineLicense4 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")

            sqlConncnConEvviTixOnlineLicense5 = New OdbcConnection("DSN=" & pstrDSN.Trim & ";uid=" & pstrUID.Trim & ";pwd=" & pstrPWD.Trim & ";")

        Catch ex As Exception

        End Try

        Return ""
    End Function

    ''' <summary>
    ''' The connection strings come from the mstrMchWay and mstrPixel values, not from pDSNName,
    ''' pUserId or pUserPwd. There is no Try, so if one of those values is Nothing the exception
    ''' from Trim reaches the caller, and fields assigned before that line keep their new objects.
    ''' </summary>
    Public Function StartConEvviTixOdbcOld(ByVal pDSNName As String, ByVal pUserId As String, ByVal pUserPwd As String)

        ' This group of seven fields, which ends at sqlConnOdbcEvviTixDtlsttus, uses the
        ' mstrMchWay DSN and credentials.
        sqlConnMchWayOdbcEvviTix = New OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")
        sqlConnMchWayOdbcDefault = New OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")
        sqlConnMchWayOdbcResponse = New OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")
        sqlConnMchWayOdbcMod = New OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")
        sqlConnEvviTixOdbc = New OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")
        sqlConnEvviTixOdbcsttus = New OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")
        sqlConnOdbcEvviTixDtlsttus = New OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")

        ' This group points at the mstrPixel data source. sqlConnEvviTixOdbcSrc and Src2 are also
        ' set by StartConEvviTixOdbc to its own DSN.
        sqlConnEvviTixOdbcSrc = New OdbcConnection("DSN=" & mstrPixelSQLODBCDSN.Trim & ";uid=" & mstrPixelDatabaseUID.Trim & ";pwd=" & mstrPixelDatabasePWD.Trim & ";")
        sqlConnEvviTixOdbcSrc2 = New OdbcConnection("DSN=" & mstrPixelSQLODBCDSN.Trim & ";uid=" & mstrPixelDatabaseUID.Trim & ";pwd=" & mstrPixelDatabasePWD.Trim & ";")
        sqlConnPixelOdbc = New OdbcConnection("DSN=" & mstrPixelSQLODBCDSN.Trim & ";uid=" & mstrPixelDatabaseUID.Trim & ";pwd=" & mstrPixelDatabasePWD.Trim & ";")
        sqlConnEvviTixOdbcSrcsttus = New OdbcConnection("DSN=" & mstrPixelSQLODBCDSN.Trim & ";uid=" & mstrPixelDatabaseUID.Trim & ";pwd=" & mstrPixelDatabasePWD.Trim & ";")
        sqlConnOdbcEvviTixHdr = New OdbcConnection("DSN=" & mstrPixelSQLODBCDSN.Trim & ";uid=" & mstrPixelDatabaseUID.Trim & ";pwd=" & mstrPixelDatabasePWD.Trim & ";")

        Return ""
    End Function

    ''' <summary>
    ''' Builds the first two MySQL connections from untrimmed host, user, password and database
    ''' values. The function returns True only when both assignments succeed. Host "h", user "u",
    ''' password "p" and database "d" give "server=h; user=u; password=p; database=d; pooling =
    ''' false".
    ''' </summary>
    Public Function StartConEvviTixMysql(ByVal icdHostName As String, ByVal icdUserId As String, ByVal icdUserpwd As String, ByVal icdDataBaseName As String) As Boolean

        StartConEvviTixMysql = False

        Try

            MysqlConnEvviTix1 = New MySqlConnection
            ' With pooling turned off, the MySQL connector opens a new physical connection on
            ' every Open and ends it on Close, with no reuse between calls.
            MysqlConnEvviTix1.ConnectionString = String.Format(
                "server={0}; user={1}; password={2}; database={3}; pooling = false",
                icdHostName, icdUserId, icdUserpwd, icdDataBaseName)

            MysqlConnEvviTix2 = New MySqlConnection
            MysqlConnEvviTix2.ConnectionString = String.Format(
                "server={0}; user={1}; password={2}; database={3}; pooling = false",
                icdHostName, icdUserId, icdUserpwd, icdDataBaseName)

            StartConEvviTixMysql = True
        Catch ex As Exception
            ' If either connection string assignment throws, the user sees the error text and the
            ' result is False. MysqlConnEvviTix1 may already hold its new object at that point.
            StartConEvviTixMysql = False
            MsgBox(Err.Description)

        End Try

    End Function

    ''' <summary>
    ''' Expects columns CpnyID, dsnNm, dsnUsr, dsnPwd, Connected and Index. Each row with a
    ''' non-blank DSN, user and password gets the next free array slot, and its Connected and Index
    ''' columns are filled in. For example, with three rows where the second has no password, the
    ''' array gets slots 0 to 3, row one gets slot 0, row three gets slot 1, and row two is left
    ''' untouched.
    ''' </summary>
    Public Function StartDynamicsOnlineConnODBC(ByVal idcDataTable As DataTable)
        Dim dblCpnyId As Integer = 0
        Dim dr As DataRow
        Dim mintIndex As Integer = 0
        Dim dsnName As String = ""
        Dim userId As String = ""
        Dim userPwd As String = ""
        ' Records the last step reached so the error messages can report it. For example, a
        ' failure while writing the Index column is reported with 9.
        Dim varNumerror As Integer = 0
        Try
            varNumerror = 1
            Dim varindex As Integer = idcDataTable.Rows.Count
            varNumerror = 2
            ' ReDim without Preserve drops every earlier connection in the array. Its upper bound
            ' equals the row count, so there is always one more slot than rows. An empty table
            ' gives a single slot, and the loop does not run.
            ReDim sqlConnOdbcArray(varindex)
            varNumerror = 3
            For Each dr In idcDataTable.Rows
                dblCpnyId = 0
                ' DBNull.ToString returns an empty string, so a null cell counts as blank here and
                ' in the checks below.
                If Not (String.IsNullOrEmpty(dr("CpnyID").ToString)) Then

                    ' This is a late-bound conversion. A CpnyID that is not numeric throws, and
                    ' the outer Catch reports it and stops processing the remaining rows.
                    dblCpnyId = dr("CpnyID")
                End If

                varNumerror = 5
                If Not (String.IsNullOrEmpty(dr("dsnNm").ToString)) Then
                    dsnName = dr("dsnNm")

                Else
                    dsnName = ""
                End If

                varNumerror = 6
                If Not (String.IsNullOrEmpty(dr("dsnUsr").ToString)) Then
                    userId = dr("dsnUsr")
                Else
                    userId = ""
                End If

                varNumerror = 7
                If Not (String.IsNullOrEmpty(dr("dsnPwd").ToString)) Then
                    userPwd = dr("dsnPwd")
                Else
                    userPwd = ""
                End If

                varNumerror = 8
                Try
                    ' Trim makes a value of only spaces count as blank. A row that fails this test
                    ' gets no slot, and its Connected and Index columns are not written.
                    If dsnName.Trim <> "" And userId.Trim <> "" And userPwd.Trim <> "" Then

                        varNumerror = 9
                        sqlConnOdbcArray(mintIndex) = New OdbcConnection("DSN=" & dsnName.Trim & ";uid=" & userId.Trim & ";pwd=" & userPwd.Trim & ";")
                        ' Connected is set to 1 before the test open and is reset to 0 if Open or
                        ' Close throws. Either way the row keeps its slot and Index.
                        dr("Connected") = 1
                        dr("Index") = mintIndex
                        varNumerror = 10
                        Try
                            sqlConnOdbcArray(mintIndex).Open()
                            varNumerror = 11
                            sqlConnOdbcArray(mintIndex).Close()
                        Catch exOdbc As Exception
                            dr("Connected") = 0
                        End Try
                        varNumerror = 12
                        ' The slot index moves forward only for rows that got a connection, so the
                        ' used slots stay contiguous from 0 and Index is the link from each row to
                        ' its slot.
                        mintIndex = mintIndex + 1
                    End If
                Catch ex As Exception
                    ' A failure inside this block, such as a missing Connected or Index column, is
                    ' reported with the step number and the loop goes on to the next row.
                    MsgBox("Error # 42001201," & Err.Description & ". Please contact your system manager. " & varNumerror)
                End Try

            Next

        Catch ex As Exception
            MsgBox("Error # 42001202," & Err.Description & ". Please contact your system manager. " & varNumerror)

        End Try

        Return ""
    End Function

#End Region
#Region "Forms"
    Public Function IniciarFormularios(ByVal varFormulario As String)
        Return 0
    End Function
#End Region
#Region "Messages"

    Public Function MensajeTaskBar3(ByVal varTitulo As String, ByVal varTexto As String, ByVal varTipo As Type)
        Return 0
    End Function

    Public Function MensajeTaskBar2(ByVal varTitulo As String, ByVal varTexto As String, ByVal varTipo As Type)
        Return 0
    End Function

#End Region
#Region "Update Great Plains"
    Public Function IniciarConGp(ByVal icdWorkStation As String)
        Return ""
    End Function

    Public Function IniciarConNormalSI()
        ' Both strings are fixed. Integrated security logs on as the Windows account running the
        ' process, and neither connection is opened here.
        sqlConnNormalSI = New SqlConnection("workstation id=WORKSTATION01;packet size=4096;integrated security=SSPI;data source=PROXY;persist security info=False;initial catalog=Master")
        sqlConnNormalSM = New SqlConnection("workstation id=WORKSTATION01;packet size=4096;integrated security=SSPI;data source=SERVERSM;persist security info=False;initial catalog=dbFPopular")
        Return ""
    End Function
    Public Function IniciarConDefault(ByVal icdServidor As String, ByVal icdServidorII As String, ByVal icdWorkStation As String)
        ' sqlConnDefault is also assigned by StartConEvviTix. Whichever of the two runs last decides
        ' its server and catalog.
        sqlConnDefault = New SqlConnection("workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;data source=" & icdServidor.Trim & ";persist security info=False;initial catalog=dbFPopular")
        ' This uses the second server argument with the same catalog and workstation as
        ' sqlConnDefault.
        sqlConnDefaultII = New SqlConnection("workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;data source=" & icdServidorII.Trim & ";persist security info=False;initial catalog=dbFPopular")
        ' The two DynamicsViews connections use a fixed server and fixed catalogs. Only the
        ' workstation id comes from the arguments.
        sqlConnDynamicsViews = New SqlConnection("workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;data source=SRVSI3\GP;persist security info=False;initial catalog=ferpo")
        sqlConnDynamicsViewsII = New SqlConnection("workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;data source=SRVSI3\GP;persist security info=False;initial catalog=dynamics")
        Return ""
    End Function
    ''' <summary>
    ''' Gives three separate connection objects the same string. VB's Trim function turns a Nothing
    ''' database name into an empty string, while .Trim on a Nothing server or workstation throws.
    ''' Server "srv ", database " db1" and workstation "ws" give data source=srv and initial
    ''' catalog=db1.
    ''' </summary>
    Public Function StartConEvviTix(ByVal icdServidor As String, ByVal icdDataBase As String, ByVal icdWorkStation As String)
        sqlConnEvviTix = New SqlConnection("workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;data source=" & icdServidor.Trim & ";persist security info=False;initial catalog=" & Trim(icdDataBase))
        sqlConnDefault = New SqlConnection("workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;data source=" & icdServidor.Trim & ";persist security info=False;initial catalog=" & Trim(icdDataBase))
        sqlConnEvviTixMod = New SqlConnection("workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;data source=" & icdServidor.Trim & ";persist security info=False;initial catalog=" & Trim(icdDataBase))
        Return ""
    End Function
    ''' <summary>
    ''' Both connections are built from the mstrMchWay module values, and they replace the ones
    ''' StartConEvviTixOdbc assigned to the same fields.
    ''' </summary>
    Public Function StartConEvviTixOdbcUpdate(ByVal icdServidor As String, ByVal icdDataBase As String, ByVal icdWorkStation As String)
        sqlConnEvviTixOdbcUpdate = New OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")
        sqlConnEvviTixOdbcUpdate2 = New OdbcConnection("DSN=" & mstrMchWaySQLODBCDSN.Trim & ";uid=" & mstrMchWayDatabaseUID.Trim & ";pwd=" & mstrMchWayDatabasePWD.Trim & ";")
        Return ""
    End Function
#End Region

#Region "Extender conexiones"


    ''' <summary>
    ''' Expects columns svr, indice and Conected. Each row creates a connection in slot indice of
    ''' sqlConexion, test-opens it, and writes 1 or 0 into Conected. A later row with the same
    ''' indice replaces the earlier row's object in that slot.
    ''' </summary>
    Public Function IniciarConexionesDinamicas(ByVal idcDataTable As DataTable, ByVal idcWorkStation As String)

        Dim drCntrlr As DataRow
        Dim indice As Integer = 0
        Dim varSource As String = ""
        Try

            For Each drCntrlr In idcDataTable.Rows

                ' A null svr or a non-integer indice cannot be converted. The outer Catch then
                ' shows the message and the remaining rows are skipped.
                varSource = drCntrlr("svr")
                indice = drCntrlr("indice")
                Try

                    ' The row's indice chooses the slot in sqlConexion. The array is grown when
                    ' the indice is past its upper bound, keeping the slots it already holds.
                    If indice > UBound(sqlConexion) Then ReDim Preserve sqlConexion(indice)
                    sqlConexion(indice) = New SqlConnection("workstation id=" & idcWorkStation.Trim & ";packet size=4096;integrated security=SSPI;data source=" & varSource.Trim & ";persist security info=False;initial catalog=dbFPopular")
                    ' Conected is set to 1 before the test. If Open or Close throws, the Catch
                    ' below sets it back to 0.
                    drCntrlr("Conected") = 1
                    sqlConexion(indice).Open()
                    sqlConexion(indice).Close()
                Catch exa As Exception
                    drCntrlr("Conected") = 0
                End Try

            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message & " Errores ")
        Finally
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Returns a new, unopened connection that the caller owns. It is not stored in any module
    ''' field. A type of 1 picks the first server and 2 picks the second; any other value returns
    ''' Nothing.
    ''' </summary>
    Public Function IniciarConDefaultTemp(ByVal icdServidor As String, ByVal icdServidorII As String, ByVal icdWorkStation As String, ByVal icdTipo As Int32) As SqlConnection

        If icdTipo = 1 Then
            Dim sqlConndefault As SqlConnection
            sqlConndefault = New SqlConnection("workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;data source=" & icdServidor.Trim & ";persist security info=False;initial catalog=dbFPopular")
            Return sqlConndefault
        ElseIf icdTipo = 2 Then
            Dim sqlConndefault As SqlConnection
            sqlConndefault = New SqlConnection("workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;data source=" & icdServidorII.Trim & ";persist security info=False;initial catalog=dbFPopular")
            Return sqlConndefault
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Builds the same string as IniciarConDefaultTemp with type 1. Server "s1" and workstation "w"
    ''' give "workstation id=w;...data source=s1;...initial catalog=dbFPopular". The caller owns the
    ''' unopened connection that is returned.
    ''' </summary>
    Public Function IniciarConnServidor(ByVal icdServidor As String, ByVal icdWorkStation As String) As SqlConnection
        Dim sqlStr As String = "workstation id=" & icdWorkStation.Trim & ";packet size=4096;integrated security=SSPI;data source=" & icdServidor.Trim & ";persist security info=False;initial catalog=dbFPopular"
        Dim sqlCn As New SqlConnection(sqlStr)

        Return sqlCn
    End Function

    Public Function IniciarConExtraSI(ByVal iceServidor As String)
        Return ""
    End Function

    Public Sub IniciarObjetosConsultas()
        Dim index As Integer = 1
        Do While index <= 100
            Dim dstOtrasCosas(index + 1) As DataSet
            Dim dvOtrasCosas(index + 1) As DataView
            Dim dtOtrasCosas(index + 1) As DataTable
            index = index + 1
        Loop

    End Sub


#End Region

End Module
