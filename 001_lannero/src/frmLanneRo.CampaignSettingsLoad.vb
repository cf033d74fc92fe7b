Imports System.Data.Odbc
Imports System.Data.OleDb

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form
#Region "Methods"

    ''' <summary>
    ''' Loads every setting of the campaign named by scfCampaing into this form's fields and into
    ''' EvviTixVariables. When m_gvintWorkingDatabaseType_SQLServer_Access is 1, it reads the cached
    ''' table first and calls the stored procedure only if no cached row was fully applied. Any
    ''' other value reads table dtcfCmpg35100 through OLE DB. No exception leaves this method. A
    ''' failure is shown in a message box, written to logAcd.log, or dropped without trace. Fields
    ''' assigned before the failure keep their new values, and later fields keep whatever they held
    ''' before the call. The two layout flags and the default skill step at the end always run, even
    ''' after a failed or empty load.
    ''' </summary>
    Public Sub SetCampaingFields(ByVal scfCampaing As String)

        ' Holds the ODBC call text, which is built only on the stored-procedure route; on the OLE
        ' DB route it stays empty.
        Dim strSQL2 As String = ""

        ' Receives the procedure's result set, and is assigned only after the shared ODBC
        ' connection has been opened in the procedure branch.
        Dim odbcReader2 As OdbcDataReader
        ' Receives the rows selected from dtcfCmpg35100 on the OLE DB route, after the shared OLE
        ' DB connection has been opened.
        Dim OleDbReader12 As OleDbDataReader
        ' Holds the OLE DB query text; the campaign name travels only as the bound parameter and
        ' never enters this string.
        Dim mystrSQL As String = ""
        ' This is a progress marker appended to the cached-branch error messages. Its values are
        ' not unique within this method. A reported number narrows the failure to one of the
        ' blocks that set it, not to a single column.
        Dim vintstep As Integer = 0
        Try
            ' Only the value 1 takes the cache-then-stored-procedure route; every other value, 0
            ' included, goes to the OLE DB branch. The cached table, the procedure result and
            ' dtcfCmpg35100 must expose the same column names. Each branch reads them by name, and
            ' a missing column throws at that field.
            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' This becomes True only once a cached row has been fully applied. While it is
                ' False, the stored procedure runs after the cache lookup.
                Dim bolfldsCampngFound As Boolean = False
                ' Select hands back rows of the cached table itself, so the reads below see the
                ' cached values as they stand at the moment of this call.
                Dim drcfCmpg35100() As DataRow
                ' Loop index over the Select result; after Exit For it still points at the row
                ' that was applied.
                Dim vintind As Integer = 0
                ' No other step is written before Select returns, so when Select fails, Error
                ' #515221 ends in 3.
                vintstep = 3

                Try
                    ' Single quotes are doubled because the name sits inside a quoted literal in
                    ' the filter expression. A campaign entered as " spring's " becomes the filter
                    ' Cmpng = 'SPRING''S'. The database branches pass the name as a parameter and
                    ' take it without doubling; doubling there would look for a name with two
                    ' quotes. Trim and ToUpper are applied the same way in all three branches, so
                    ' each looks up the same key. Select returns an empty array when nothing
                    ' matches, so the loop runs zero times and bolfldsCampngFound stays False.
                    drcfCmpg35100 = EvviTixVariables.dtcfCmpg35100CampaignInfo_DT.Select("Cmpng = '" & scfCampaing.Trim.ToUpper.Replace("'", "''") & "'")
                    ' Step 4 set here lasts only until the loop begins, because every pass writes
                    ' 7 before its first read.
                    vintstep = 4

                    ' An empty array also passes this test. The loop then does nothing and control
                    ' reaches the found-flag check below.
                    If drcfCmpg35100 IsNot Nothing Then
                        ' A row failure caught here ends the loop at the failing row, so later
                        ' cached rows for the same campaign are not tried, and the lookup falls
                        ' through to the database with the flag still False.
                        Try
                            ' Only the first row with a non-empty Cmpng is applied. The Exit For
                            ' below ends the loop after it, so later cached rows for the same
                            ' campaign are ignored.
                            For vintind = 0 To drcfCmpg35100.Length - 1
                                ' Step 7 is written at the top of every pass, before Cmpng is
                                ' read, and again before FrmNm, so a 7 in Error #515121 means one
                                ' of those two columns.
                                vintstep = 7
                                ' A row with an empty Cmpng changes no setting and does not count
                                ' as found. If every matching row is like that, the database
                                ' lookup runs.
                                If drcfCmpg35100(vintind).Item("Cmpng").ToString <> "" Then
                                    ' Step 8 precedes DispAgRes here and RnHttp further down, so a
                                    ' conversion failure in either of those two columns reports 8.
                                    vintstep = 8

                                    ' This convention holds for every column in all three
                                    ' branches. A DBNull value becomes "" through ToString, so a
                                    ' null or empty column takes the Else branch. Fields with an
                                    ' Else are reset to False, "" or 0 when a campaign leaves them
                                    ' blank. Fields without an Else keep whatever an earlier call
                                    ' stored. A non-blank value is converted to the target's type
                                    ' on assignment. A value that cannot be converted throws,
                                    ' which jumps to the Catch and leaves every later column of
                                    ' this row unassigned.
                                    If drcfCmpg35100(vintind).Item("DispAgRes").ToString <> "" Then
                                        varDisplayAgentScreen = drcfCmpg35100(vintind).Item("DispAgRes")
                                    Else
                                        varDisplayAgentScreen = False
                                    End If
                                    ' A 4 in Error #515121 points at DispAgTit, the column read
                                    ' right after this step is set.
                                    vintstep = 4
                                    If drcfCmpg35100(vintind).Item("DispAgTit").ToString <> "" Then
                                        ' The title is stored as read, without Trim, so any
                                        ' trailing spaces the column holds reach
                                        ' varDisplayAgentScreenTitle; only the layout, script,
                                        ' survey and detail text columns further down are trimmed.
                                        varDisplayAgentScreenTitle = drcfCmpg35100(vintind).Item("DispAgTit")
                                    Else
                                        varDisplayAgentScreenTitle = ""
                                    End If
                                    ' Step 5 identifies DispAgOptSc.
                                    vintstep = 5
                                    If drcfCmpg35100(vintind).Item("DispAgOptSc").ToString <> "" Then
                                        ' Like the title, the option value is stored untrimmed.
                                        varDisplayAgentScreenOption = drcfCmpg35100(vintind).Item("DispAgOptSc")
                                    Else
                                        varDisplayAgentScreenOption = ""
                                    End If
                                    ' Step 6 identifies RnFrm, the first inbound launch flag and
                                    ' the first value this row writes to EvviTixVariables.
                                    vintstep = 6

                                    ' Inbound launch settings come in flag and target pairs: RnFrm
                                    ' with FrmNm, RnHttp with HttpSte, RnXls with XlsWshp, RnWrd
                                    ' with WrdDc, and RnApp with PatFilnm. Both halves of each
                                    ' pair reset when blank, so a campaign without a target never
                                    ' inherits the previous campaign's target.
                                    If drcfCmpg35100(vintind).Item("RnFrm").ToString <> "" Then
                                        ' The flag and its target are tested separately. A
                                        ' campaign can switch the form launch on while leaving
                                        ' FrmNm blank, and the stored form name is then "".
                                        EvviTixVariables.varRunFormCampaingOnDialer = drcfCmpg35100(vintind).Item("RnFrm")
                                    Else
                                        EvviTixVariables.varRunFormCampaingOnDialer = False
                                    End If
                                    ' Step 7 identifies FrmNm.
                                    vintstep = 7
                                    If drcfCmpg35100(vintind).Item("FrmNm").ToString <> "" Then
                                        ' The form name is stored untrimmed, exactly as the column
                                        ' returns it.
                                        EvviTixVariables.varFormCampaingRunningDialer = drcfCmpg35100(vintind).Item("FrmNm")
                                    Else
                                        EvviTixVariables.varFormCampaingRunningDialer = ""
                                    End If
                                    ' Step 8 identifies RnHttp.
                                    vintstep = 8
                                    If drcfCmpg35100(vintind).Item("RnHttp").ToString <> "" Then
                                        EvviTixVariables.varRunHttpCampaingOnDialer = drcfCmpg35100(vintind).Item("RnHttp")
                                    Else
                                        EvviTixVariables.varRunHttpCampaingOnDialer = False
                                    End If
                                    ' Step 9 identifies HttpSte.
                                    vintstep = 9
                                    If drcfCmpg35100(vintind).Item("HttpSte").ToString <> "" Then
                                        ' The site value is stored without Trim, so padding from a
                                        ' fixed-width column stays part of it.
                                        EvviTixVariables.varHttpCampaingRunningDialer = drcfCmpg35100(vintind).Item("HttpSte")
                                    Else
                                        EvviTixVariables.varHttpCampaingRunningDialer = ""
                                    End If
                                    ' Step 10 identifies RnXls.
                                    vintstep = 10
                                    If drcfCmpg35100(vintind).Item("RnXls").ToString <> "" Then
                                        EvviTixVariables.varRunXlsWsheetCampaingOnDialer = drcfCmpg35100(vintind).Item("RnXls")
                                    Else
                                        EvviTixVariables.varRunXlsWsheetCampaingOnDialer = False
                                    End If
                                    ' Step 11 identifies XlsWshp.
                                    vintstep = 11
                                    If drcfCmpg35100(vintind).Item("XlsWshp").ToString <> "" Then
                                        ' The worksheet value is stored untrimmed, like the other
                                        ' launch targets.
                                        EvviTixVariables.varXlsWsheetCampaingRunningDialer = drcfCmpg35100(vintind).Item("XlsWshp")
                                    Else
                                        EvviTixVariables.varXlsWsheetCampaingRunningDialer = ""
                                    End If
                                    ' Step 12 identifies RnWrd.
                                    vintstep = 12
                                    If drcfCmpg35100(vintind).Item("RnWrd").ToString <> "" Then
                                        EvviTixVariables.varRunWordDocCampaingOnDialer = drcfCmpg35100(vintind).Item("RnWrd")
                                    Else
                                        EvviTixVariables.varRunWordDocCampaingOnDialer = False
                                    End If
                                    ' Step 13 identifies WrdDc.
                                    vintstep = 13
                                    If drcfCmpg35100(vintind).Item("WrdDc").ToString <> "" Then
                                        ' The document value is stored untrimmed.
                                        EvviTixVariables.varWordDocCampaingRunningDialer = drcfCmpg35100(vintind).Item("WrdDc")
                                    Else
                                        EvviTixVariables.varWordDocCampaingRunningDialer = ""
                                    End If

                                    ' Step 14 identifies RnApp.
                                    vintstep = 14
                                    If drcfCmpg35100(vintind).Item("RnApp").ToString <> "" Then
                                        EvviTixVariables.varRunAppCampaingOnDialer = drcfCmpg35100(vintind).Item("RnApp")
                                    Else
                                        EvviTixVariables.varRunAppCampaingOnDialer = False
                                    End If
                                    ' Step 15 identifies PatFilnm, the last inbound launch column.
                                    vintstep = 15
                                    If drcfCmpg35100(vintind).Item("PatFilnm").ToString <> "" Then
                                        ' The application path is stored untrimmed, so a path
                                        ' column padded with trailing spaces keeps them.
                                        EvviTixVariables.varAppPathFileCampaingRunningDialer = drcfCmpg35100(vintind).Item("PatFilnm")
                                    Else
                                        EvviTixVariables.varAppPathFileCampaingRunningDialer = ""
                                    End If

                                    'Outboud fields
                                    vintstep = 16
                                    ' The outbound settings mirror the inbound pairs above, with
                                    ' an Out suffix on both the column and the variable. Keep the
                                    ' inbound and outbound lists in step when adding a launch
                                    ' type.
                                    If drcfCmpg35100(vintind).Item("RnFrmOut").ToString <> "" Then
                                        ' The outbound pairs are read independently of the inbound
                                        ' ones. A campaign can enable a launch in one direction
                                        ' only, and the pairs of the other direction still reset
                                        ' when their columns are blank. Step 16, set just before
                                        ' this block, identifies RnFrmOut.
                                        EvviTixVariables.varRunFormCampaingOnDialerOut = drcfCmpg35100(vintind).Item("RnFrmOut")
                                    Else
                                        EvviTixVariables.varRunFormCampaingOnDialerOut = False
                                    End If
                                    ' Step 17 identifies FrmNmOut.
                                    vintstep = 17
                                    If drcfCmpg35100(vintind).Item("FrmNmOut").ToString <> "" Then
                                        EvviTixVariables.varFormCampaingRunningDialerOut = drcfCmpg35100(vintind).Item("FrmNmOut")
                                    Else
                                        EvviTixVariables.varFormCampaingRunningDialerOut = ""
                                    End If
                                    ' Step 18 identifies RnHttpOut.
                                    vintstep = 18
                                    If drcfCmpg35100(vintind).Item("RnHttpOut").ToString <> "" Then
                                        EvviTixVariables.varRunHttpCampaingOnDialerOut = drcfCmpg35100(vintind).Item("RnHttpOut")
                                    Else
                                        EvviTixVariables.varRunHttpCampaingOnDialerOut = False
                                    End If
                                    ' Step 19 identifies HttpSteOut.
                                    vintstep = 19
                                    If drcfCmpg35100(vintind).Item("HttpSteOut").ToString <> "" Then
                                        EvviTixVariables.varHttpCampaingRunningDialerOut = drcfCmpg35100(vintind).Item("HttpSteOut")
                                    Else
                                        EvviTixVariables.varHttpCampaingRunningDialerOut = ""
                                    End If
                                    ' Step 20 identifies RnXlsOut.
                                    vintstep = 20
                                    If drcfCmpg35100(vintind).Item("RnXlsOut").ToString <> "" Then
                                        EvviTixVariables.varRunXlsWsheetCampaingOnDialerOut = drcfCmpg35100(vintind).Item("RnXlsOut")
                                    Else
                                        EvviTixVariables.varRunXlsWsheetCampaingOnDialerOut = False
                                    End If
                                    ' Step 21 identifies XlsWshpOut.
                                    vintstep = 21
                                    If drcfCmpg35100(vintind).Item("XlsWshpOut").ToString <> "" Then
                                        EvviTixVariables.varXlsWsheetCampaingRunningDialerOut = drcfCmpg35100(vintind).Item("XlsWshpOut")
                                    Else
                                        EvviTixVariables.varXlsWsheetCampaingRunningDialerOut = ""
                                    End If
                                    ' Step 22 identifies RnWrdOut.
                                    vintstep = 22
                                    If drcfCmpg35100(vintind).Item("RnWrdOut").ToString <> "" Then
                                        EvviTixVariables.varRunWordDocCampaingOnDialerOut = drcfCmpg35100(vintind).Item("RnWrdOut")
                                    Else
                                        EvviTixVariables.varRunWordDocCampaingOnDialerOut = False
                                    End If
                                    ' Step 23 identifies WrdDcOut.
                                    vintstep = 23
                                    If drcfCmpg35100(vintind).Item("WrdDcOut").ToString <> "" Then
                                        EvviTixVariables.varWordDocCampaingRunningDialerOut = drcfCmpg35100(vintind).Item("WrdDcOut")
                                    Else
                                        EvviTixVariables.varWordDocCampaingRunningDialerOut = ""
                                    End If

                                    ' Step 24 identifies RnAppOut.
                                    vintstep = 24
                                    If drcfCmpg35100(vintind).Item("RnAppOut").ToString <> "" Then
                                        EvviTixVariables.varRunAppCampaingOnDialerOut = drcfCmpg35100(vintind).Item("RnAppOut")
                                    Else
                                        EvviTixVariables.varRunAppCampaingOnDialerOut = False
                                    End If
                                    ' Step 25 identifies PatFilnmOut, the last launch column of
                                    ' either direction.
                                    vintstep = 25
                                    If drcfCmpg35100(vintind).Item("PatFilnmOut").ToString <> "" Then
                                        ' Outbound targets, like inbound ones, are stored
                                        ' untrimmed.
                                        EvviTixVariables.varAppPathFileCampaingRunningDialerOut = drcfCmpg35100(vintind).Item("PatFilnmOut")
                                    Else
                                        EvviTixVariables.varAppPathFileCampaingRunningDialerOut = ""
                                    End If
                                    ' Step 26 identifies frmsttusTblnmHstry, the first of the
                                    ' layout columns.
                                    vintstep = 26
                                    ' From here through the agent result block, the layout columns
                                    ' have no Else. When the new campaign leaves them blank, the
                                    ' previous campaign's values stay in force and feed the two
                                    ' layout tests at the end of this method. Values are trimmed,
                                    ' so trailing padding from fixed-width columns does not reach
                                    ' the stored table and field names.
                                    If drcfCmpg35100(vintind).Item("frmsttusTblnmHstry").ToString <> "" Then
                                        ' The status table name is not part of either layout test
                                        ' at the end of this method; those tests read only the
                                        ' station client and agent result strings.
                                        EvviTixVariables.gvfrmSttusCampaingHistoryTalbleName = drcfCmpg35100(vintind).Item("frmsttusTblnmHstry").ToString.Trim
                                    End If
                                    ' Step 27 identifies frmsttusDplyFlds here and
                                    ' frmARsulDplyFlds in the agent result block.
                                    vintstep = 27
                                    If drcfCmpg35100(vintind).Item("frmsttusDplyFlds").ToString <> "" Then
                                        ' The status strings are trimmed like the other layout
                                        ' strings. Unlike the station client and agent result
                                        ' strings, they decide no flag in this method.
                                        EvviTixVariables.gvfrmSttusCampaingHistoryDisplayFields = drcfCmpg35100(vintind).Item("frmsttusDplyFlds").ToString.Trim
                                    End If
                                    ' Step 28 identifies frmsttusRlFlds here or frmARsulRlFlds
                                    ' later.
                                    vintstep = 28
                                    If drcfCmpg35100(vintind).Item("frmsttusRlFlds").ToString <> "" Then
                                        EvviTixVariables.gvfrmSttusCampaingHistoryRealFields = drcfCmpg35100(vintind).Item("frmsttusRlFlds").ToString.Trim
                                    End If
                                    ' Step 29 identifies one of the two length-field columns,
                                    ' status or agent result.
                                    vintstep = 29
                                    If drcfCmpg35100(vintind).Item("frmsttusLenFlds").ToString <> "" Then
                                        EvviTixVariables.gvfrmSttusCampaingHistoryLenghtFields = drcfCmpg35100(vintind).Item("frmsttusLenFlds").ToString.Trim
                                    End If
                                    ' Step 30 identifies one of the two position-field columns.
                                    vintstep = 30
                                    If drcfCmpg35100(vintind).Item("frmsttusPosFlds").ToString <> "" Then
                                        EvviTixVariables.gvfrmSttusCampaingHistoryPositionFields = drcfCmpg35100(vintind).Item("frmsttusPosFlds").ToString.Trim
                                    End If
                                    ' Step 31 identifies one of the two field-count columns.
                                    vintstep = 31
                                    ' A blank column skips both tests and leaves the previous
                                    ' count; only a non-blank value replaces it.
                                    If drcfCmpg35100(vintind).Item("frmsttusFldsCnt").ToString <> "" Then
                                        If drcfCmpg35100(vintind).Item("frmsttusFldsCnt") <> "" Then
                                            ' The count is stored from the trimmed text, so
                                            ' leading or trailing spaces in the column do not
                                            ' reach it.
                                            EvviTixVariables.gvfrmSttusCampaingHistoryQtyCols = drcfCmpg35100(vintind).Item("frmsttusFldsCnt").ToString.Trim
                                        Else
                                            EvviTixVariables.gvfrmSttusCampaingHistoryQtyCols = 0
                                        End If
                                    End If
                                    ' Step 32 identifies frmsttusDtIn or frmARsulDtIn.
                                    vintstep = 32
                                    If drcfCmpg35100(vintind).Item("frmsttusDtIn").ToString <> "" Then
                                        EvviTixVariables.gvfrmSttusCampaingHistoryStartFromDate = drcfCmpg35100(vintind).Item("frmsttusDtIn").ToString.Trim
                                    End If
                                    ' Step 33 identifies frmCltTblnmHstry; the same number is
                                    ' written again before the agent result status column.
                                    vintstep = 33
                                    'Station client 
                                    If drcfCmpg35100(vintind).Item("frmCltTblnmHstry").ToString <> "" Then
                                        ' The station client table name is not checked by the
                                        ' station client test at the end, so that test can pass
                                        ' while this name is empty.
                                        EvviTixVariables.gvfrmClientCampaingStationTalbleName = drcfCmpg35100(vintind).Item("frmCltTblnmHstry").ToString.Trim
                                    End If
                                    ' Step 34 identifies frmCltDplyFlds.
                                    vintstep = 34
                                    If drcfCmpg35100(vintind).Item("frmCltDplyFlds").ToString <> "" Then
                                        ' This is one of the four strings the station client test
                                        ' needs non-blank. Suppose this campaign fills it but
                                        ' leaves frmCltRlFlds blank. The new display list is then
                                        ' paired with the real-fields list an earlier campaign
                                        ' stored, and the test can still pass.
                                        EvviTixVariables.gvfrmClientCampaingStationDisplayFields = drcfCmpg35100(vintind).Item("frmCltDplyFlds").ToString.Trim
                                    End If
                                    ' Step 35 identifies frmCltRlFlds.
                                    vintstep = 35
                                    If drcfCmpg35100(vintind).Item("frmCltRlFlds").ToString <> "" Then
                                        EvviTixVariables.gvfrmClientCampaingStationRealFields = drcfCmpg35100(vintind).Item("frmCltRlFlds").ToString.Trim
                                    End If
                                    ' Step 36 identifies frmCltLenFlds.
                                    vintstep = 36
                                    If drcfCmpg35100(vintind).Item("frmCltLenFlds").ToString <> "" Then
                                        EvviTixVariables.gvfrmClientCampaingStationLenghtFields = drcfCmpg35100(vintind).Item("frmCltLenFlds").ToString.Trim
                                    End If
                                    ' Step 37 identifies frmCltPosFlds.
                                    vintstep = 37
                                    If drcfCmpg35100(vintind).Item("frmCltPosFlds").ToString <> "" Then
                                        EvviTixVariables.gvfrmClientCampaingStationPositionFields = drcfCmpg35100(vintind).Item("frmCltPosFlds").ToString.Trim
                                    End If
                                    ' Step 38 identifies frmCltFldsCnt; the number is written
                                    ' again before the survey columns.
                                    vintstep = 38
                                    If drcfCmpg35100(vintind).Item("frmCltFldsCnt").ToString <> "" Then
                                        ' This inner test trims first. A value made only of spaces
                                        ' passes the outer check but sets the count to 0, and the
                                        ' count test at the end of this method then turns off the
                                        ' station client layout. A truly blank column skips both
                                        ' tests and leaves the previous count in place.
                                        If drcfCmpg35100(vintind).Item("frmCltFldsCnt").ToString.Trim <> "" Then
                                            ' A value such as " 3 " is trimmed before conversion,
                                            ' so the stored count is 3 and the station client test
                                            ' can pass.
                                            EvviTixVariables.gvfrmClientCampaingStationQtyCols = drcfCmpg35100(vintind).Item("frmCltFldsCnt").ToString.Trim
                                        Else
                                            EvviTixVariables.gvfrmClientCampaingStationQtyCols = 0
                                        End If
                                    End If
                                    ' Step 39 identifies frmCltDtIn.
                                    vintstep = 39
                                    If drcfCmpg35100(vintind).Item("frmCltDtIn").ToString <> "" Then
                                        ' The station client start date is not part of the station
                                        ' client test either.
                                        EvviTixVariables.gvfrmClientCampaingStationStartFromDate = drcfCmpg35100(vintind).Item("frmCltDtIn").ToString.Trim
                                    End If
                                    ' Step 40 identifies frmARsulTblnmHstry.
                                    vintstep = 40
                                    'Agent Result
                                    If drcfCmpg35100(vintind).Item("frmARsulTblnmHstry").ToString <> "" Then
                                        ' The agent result layout columns follow the same no-reset
                                        ' rule as the status and station client ones. Together
                                        ' with the count below, they decide
                                        ' vBoolUseAgentResultFieldsFromCampaingSettings at the end
                                        ' of this method.
                                        EvviTixVariables.gvfrmAgentCampaingResultTalbleName = drcfCmpg35100(vintind).Item("frmARsulTblnmHstry").ToString.Trim
                                    End If
                                    ' vintstep repeats 27 to 33 from the status block here. A
                                    ' message ending in one of those numbers can therefore come
                                    ' from either block.
                                    vintstep = 27
                                    If drcfCmpg35100(vintind).Item("frmARsulDplyFlds").ToString <> "" Then
                                        ' The agent result test at the end checks only display,
                                        ' real, length and position fields plus the count. The
                                        ' table name above and the start date below play no part
                                        ' in it.
                                        EvviTixVariables.gvfrmAgentCampaingResultDisplayFields = drcfCmpg35100(vintind).Item("frmARsulDplyFlds").ToString.Trim
                                    End If
                                    vintstep = 28
                                    If drcfCmpg35100(vintind).Item("frmARsulRlFlds").ToString <> "" Then
                                        EvviTixVariables.gvfrmAgentCampaingResultRealFields = drcfCmpg35100(vintind).Item("frmARsulRlFlds").ToString.Trim
                                    End If
                                    vintstep = 29
                                    If drcfCmpg35100(vintind).Item("frmARsulLenFlds").ToString <> "" Then
                                        EvviTixVariables.gvfrmAgentCampaingResultLenghtFields = drcfCmpg35100(vintind).Item("frmARsulLenFlds").ToString.Trim
                                    End If
                                    vintstep = 30
                                    If drcfCmpg35100(vintind).Item("frmARsulPosFlds").ToString <> "" Then
                                        EvviTixVariables.gvfrmAgentCampaingResultPositionFields = drcfCmpg35100(vintind).Item("frmARsulPosFlds").ToString.Trim
                                    End If
                                    vintstep = 31
                                    If drcfCmpg35100(vintind).Item("frmARsulFldsCnt").ToString <> "" Then
                                        If drcfCmpg35100(vintind).Item("frmARsulFldsCnt") <> "" Then
                                            ' The agent result count is trimmed before conversion,
                                            ' as the status count is. A count that ends as 0 turns
                                            ' the agent result layout off in the test at the end.
                                            EvviTixVariables.gvfrmAgentCampaingResultQtyCols = drcfCmpg35100(vintind).Item("frmARsulFldsCnt").ToString.Trim
                                        Else
                                            EvviTixVariables.gvfrmAgentCampaingResultQtyCols = 0
                                        End If
                                    End If
                                    vintstep = 32
                                    If drcfCmpg35100(vintind).Item("frmARsulDtIn").ToString <> "" Then
                                        EvviTixVariables.gvfrmAgentCampaingResultStartFromDate = drcfCmpg35100(vintind).Item("frmARsulDtIn").ToString.Trim
                                    End If
                                    ' No new step is written between SttusEvlCmpngRsult and the
                                    ' six scripting columns, so a trailing 33 covers all seven of
                                    ' them as well as frmCltTblnmHstry.
                                    vintstep = 33
                                    ' SttusEvlCmpngRsult resets to "" when blank, unlike the
                                    ' layout columns just above it.
                                    If drcfCmpg35100(vintind).Item("SttusEvlCmpngRsult").ToString <> "" Then
                                        ' The text naming the status to evaluate is trimmed before
                                        ' it is stored.
                                        EvviTixVariables.gvfrmAgentCampaingResultStatusToEvaluateInTotals = drcfCmpg35100(vintind).Item("SttusEvlCmpngRsult").ToString.Trim
                                    Else
                                        EvviTixVariables.gvfrmAgentCampaingResultStatusToEvaluateInTotals = ""
                                    End If
                                    ' Script ids, descriptions and on-flags all reset when blank.
                                    ' A campaign without scripting therefore clears the previous
                                    ' campaign's script in both directions.
                                    If drcfCmpg35100(vintind).Item("IdScrptngIn").ToString <> "" Then
                                        ' Script ids are trimmed, so an id column holding "12  "
                                        ' stores "12".
                                        EvviTixVariables.vstrCampaignScriptIdInBound = drcfCmpg35100(vintind).Item("IdScrptngIn").ToString.Trim
                                    Else
                                        EvviTixVariables.vstrCampaignScriptIdInBound = ""
                                    End If
                                    If drcfCmpg35100(vintind).Item("IdScrptngOut").ToString <> "" Then
                                        ' Inbound and outbound script ids are read separately;
                                        ' either can be blank, and so reset, while the other is
                                        ' set.
                                        EvviTixVariables.vstrCampaignScriptIdOutBound = drcfCmpg35100(vintind).Item("IdScrptngOut").ToString.Trim
                                    Else
                                        EvviTixVariables.vstrCampaignScriptIdOutBound = ""
                                    End If
                                    If drcfCmpg35100(vintind).Item("DsScrptngIn").ToString <> "" Then
                                        EvviTixVariables.vstrCampaignScriptDescriptionInBound = drcfCmpg35100(vintind).Item("DsScrptngIn").ToString.Trim
                                    Else
                                        EvviTixVariables.vstrCampaignScriptDescriptionInBound = ""
                                    End If
                                    If drcfCmpg35100(vintind).Item("DsScrptngOut").ToString <> "" Then
                                        EvviTixVariables.vstrCampaignScriptDescriptionOutBound = drcfCmpg35100(vintind).Item("DsScrptngOut").ToString.Trim
                                    Else
                                        EvviTixVariables.vstrCampaignScriptDescriptionOutBound = ""
                                    End If
                                    If drcfCmpg35100(vintind).Item("ScrptngOnIn").ToString <> "" Then
                                        ' The on-flags are assigned from the raw column value,
                                        ' unlike the trimmed ids and descriptions above them.
                                        EvviTixVariables.vboolActivateCampaignScriptInBound = drcfCmpg35100(vintind).Item("ScrptngOnIn")
                                    Else
                                        EvviTixVariables.vboolActivateCampaignScriptInBound = False
                                    End If
                                    If drcfCmpg35100(vintind).Item("ScrptngOnOut").ToString <> "" Then
                                        EvviTixVariables.vboolActivateCampaignScriptOutBound = drcfCmpg35100(vintind).Item("ScrptngOnOut")
                                    Else
                                        EvviTixVariables.vboolActivateCampaignScriptOutBound = False
                                    End If


                                    ' Step 38 covers the seven survey columns from IdSrvyIn
                                    ' through SrvResltIdIn, because none of them writes a new
                                    ' step.
                                    vintstep = 38
                                    ' Survey ids, descriptions, on-flags and result ids reset when
                                    ' blank. The four date columns further down are the exception.
                                    If drcfCmpg35100(vintind).Item("IdSrvyIn").ToString <> "" Then
                                        ' Survey ids and descriptions are trimmed, like the script
                                        ' ids.
                                        EvviTixVariables.vstrCampaignSurveyIdInBound = drcfCmpg35100(vintind).Item("IdSrvyIn").ToString.Trim
                                    Else
                                        EvviTixVariables.vstrCampaignSurveyIdInBound = ""
                                    End If
                                    If drcfCmpg35100(vintind).Item("IdSrvyOut").ToString <> "" Then
                                        EvviTixVariables.vstrCampaignSurveyIdOutBound = drcfCmpg35100(vintind).Item("IdSrvyOut").ToString.Trim
                                    Else
                                        EvviTixVariables.vstrCampaignSurveyIdOutBound = ""
                                    End If
                                    If drcfCmpg35100(vintind).Item("DsSrvyIn").ToString <> "" Then
                                        EvviTixVariables.vstrCampaignSurveyDescriptionInBound = drcfCmpg35100(vintind).Item("DsSrvyIn").ToString.Trim
                                    Else
                                        EvviTixVariables.vstrCampaignSurveyDescriptionInBound = ""
                                    End If
                                    If drcfCmpg35100(vintind).Item("DsSrvyOut").ToString <> "" Then
                                        EvviTixVariables.vstrCampaignSurveyDescriptionOutBound = drcfCmpg35100(vintind).Item("DsSrvyOut").ToString.Trim
                                    Else
                                        EvviTixVariables.vstrCampaignSurveyDescriptionOutBound = ""
                                    End If
                                    If drcfCmpg35100(vintind).Item("SrvyOnIn").ToString <> "" Then
                                        EvviTixVariables.vboolActivateCampaignSurveyInBound = drcfCmpg35100(vintind).Item("SrvyOnIn")
                                    Else
                                        EvviTixVariables.vboolActivateCampaignSurveyInBound = False
                                    End If
                                    If drcfCmpg35100(vintind).Item("SrvyOnOut").ToString <> "" Then
                                        EvviTixVariables.vboolActivateCampaignSurveyOutBound = drcfCmpg35100(vintind).Item("SrvyOnOut")
                                    Else
                                        EvviTixVariables.vboolActivateCampaignSurveyOutBound = False
                                    End If
                                    If drcfCmpg35100(vintind).Item("SrvResltIdIn").ToString <> "" Then
                                        ' Unlike the survey ids and descriptions above, the
                                        ' inbound result id is stored without Trim, so padding in
                                        ' the column reaches the variable.
                                        EvviTixVariables.vstrCampaignSurveyIdResultInBound = drcfCmpg35100(vintind).Item("SrvResltIdIn")
                                    Else
                                        EvviTixVariables.vstrCampaignSurveyIdResultInBound = ""
                                    End If
                                    ' Step 48 covers SrvResltIdOut and the four survey date
                                    ' columns after it.
                                    vintstep = 48
                                    If drcfCmpg35100(vintind).Item("SrvResltIdOut").ToString <> "" Then
                                        ' The outbound result id is also stored untrimmed.
                                        EvviTixVariables.vstrCampaignSurveyIdResultOutBound = drcfCmpg35100(vintind).Item("SrvResltIdOut")
                                    Else
                                        EvviTixVariables.vstrCampaignSurveyIdResultOutBound = ""
                                    End If
                                    ' The survey start and end dates are assigned as read and have
                                    ' no reset. A blank date leaves the previous campaign's date
                                    ' in place, so a campaign without dates can inherit an earlier
                                    ' survey window.
                                    If drcfCmpg35100(vintind).Item("DtStrtSrvyIn").ToString <> "" Then
                                        ' The dates are assigned from the raw column value,
                                        ' without Trim.
                                        EvviTixVariables.vdteAutoStartInitDateSurveyCampaignInbound = drcfCmpg35100(vintind).Item("DtStrtSrvyIn")
                                    End If
                                    If drcfCmpg35100(vintind).Item("DtEndSrvyIn").ToString <> "" Then
                                        ' Each end date is kept apart from its start date. A
                                        ' campaign that fills only DtStrtSrvyIn therefore pairs
                                        ' its new start with the end date stored earlier.
                                        EvviTixVariables.vdteAutoStartEndDateSurveyCampaignInbound = drcfCmpg35100(vintind).Item("DtEndSrvyIn")
                                    End If
                                    If drcfCmpg35100(vintind).Item("DtStrtSrvyOut").ToString <> "" Then
                                        ' Outbound dates follow the same keep-when-blank rule as
                                        ' the inbound ones.
                                        EvviTixVariables.vdteAutoStartInitDateSurveyCampaignOutbound = drcfCmpg35100(vintind).Item("DtStrtSrvyOut")
                                    End If
                                    If drcfCmpg35100(vintind).Item("DtEndSrvyOut").ToString <> "" Then
                                        EvviTixVariables.vdteAutoStartEndDateSurveyCampaignOutbound = drcfCmpg35100(vintind).Item("DtEndSrvyOut")
                                    End If
                                    ' Step 53 covers frmsttusStrtup, ctrlfltr1, ctrlfltr2 and
                                    ' Prfle, since no step is written between them.
                                    vintstep = 53
                                    If drcfCmpg35100(vintind).Item("frmsttusStrtup").ToString <> "" Then
                                        EvviTixVariables.vboolStartUpStatusOn = drcfCmpg35100(vintind).Item("frmsttusStrtup")
                                    Else
                                        EvviTixVariables.vboolStartUpStatusOn = ""
                                    End If
                                    ' ctrlfltr1, ctrlfltr2, Prfle, ctrlfltrDtl1 and idtfltrdfult
                                    ' have no reset. A blank column keeps the value held before
                                    ' this call.
                                    If drcfCmpg35100(vintind).Item("ctrlfltr1").ToString <> "" Then
                                        EvviTixVariables.vgboolgCtrlFilterCampaignOnDialer1 = drcfCmpg35100(vintind).Item("ctrlfltr1")
                                    End If
                                    If drcfCmpg35100(vintind).Item("ctrlfltr2").ToString <> "" Then
                                        EvviTixVariables.vgboolgCtrlFilterCampaignOnDialer2 = drcfCmpg35100(vintind).Item("ctrlfltr2")
                                    End If
                                    If drcfCmpg35100(vintind).Item("Prfle").ToString <> "" Then
                                        vboolProfileCampaign = drcfCmpg35100(vintind).Item("Prfle")
                                    End If
                                    ' Step 59 identifies ctrlfltrDtl1.
                                    vintstep = 59
                                    If drcfCmpg35100(vintind).Item("ctrlfltrDtl1").ToString <> "" Then
                                        vboolcampngEnabledCustomFilterDetails = drcfCmpg35100(vintind).Item("ctrlfltrDtl1")
                                    End If
                                    ' Step 60 identifies idtfltrdfult.
                                    vintstep = 60
                                    If drcfCmpg35100(vintind).Item("idtfltrdfult").ToString <> "" Then
                                        vintcampngDefaultDateFilterDetails = drcfCmpg35100(vintind).Item("idtfltrdfult")
                                    End If
                                    ' Step 61 identifies dtlClmnTtOn1.
                                    vintstep = 61
                                    ' The three totalized-column switches reset to False when
                                    ' blank. Their type, field name, caption and date-filter
                                    ' settings below do not reset. Turning a column on in a
                                    ' campaign without filling those settings pairs it with the
                                    ' values stored last.
                                    If drcfCmpg35100(vintind).Item("dtlClmnTtOn1").ToString <> "" Then
                                        vboolcampngEnabledDetailTotalizedColumn1 = drcfCmpg35100(vintind).Item("dtlClmnTtOn1")
                                    Else
                                        vboolcampngEnabledDetailTotalizedColumn1 = False
                                    End If
                                    ' Step 62 identifies dtlClmnTtOn2.
                                    vintstep = 62
                                    If drcfCmpg35100(vintind).Item("dtlClmnTtOn2").ToString <> "" Then
                                        vboolcampngEnabledDetailTotalizedColumn2 = drcfCmpg35100(vintind).Item("dtlClmnTtOn2")
                                    Else
                                        vboolcampngEnabledDetailTotalizedColumn2 = False
                                    End If
                                    ' Step 63 identifies dtlClmnTtOn3.
                                    vintstep = 63
                                    If drcfCmpg35100(vintind).Item("dtlClmnTtOn3").ToString <> "" Then
                                        vboolcampngEnabledDetailTotalizedColumn3 = drcfCmpg35100(vintind).Item("dtlClmnTtOn3")
                                    Else
                                        vboolcampngEnabledDetailTotalizedColumn3 = False
                                    End If
                                    ' Step 64 identifies dtlClmnTtTp1.
                                    vintstep = 64
                                    ' The column type, field, caption and date-filter settings
                                    ' through DtlsTblFldLnk keep earlier values when blank.
                                    If drcfCmpg35100(vintind).Item("dtlClmnTtTp1").ToString <> "" Then
                                        ' Type values are assigned raw, while the field names and
                                        ' captions that follow are trimmed.
                                        vintcampngTypeDetailTotalizedColumn1 = drcfCmpg35100(vintind).Item("dtlClmnTtTp1")
                                    End If
                                    ' Step 65 identifies dtlClmnTtFld1.
                                    vintstep = 65
                                    If drcfCmpg35100(vintind).Item("dtlClmnTtFld1").ToString <> "" Then
                                        vstrcampngFieldNameDetailTotalizedColumn1 = drcfCmpg35100(vintind).Item("dtlClmnTtFld1").ToString.Trim
                                    End If
                                    ' Step 66 identifies dtlClmnTtTp2.
                                    vintstep = 66
                                    If drcfCmpg35100(vintind).Item("dtlClmnTtTp2").ToString <> "" Then
                                        vintcampngTypeDetailTotalizedColumn2 = drcfCmpg35100(vintind).Item("dtlClmnTtTp2")
                                    End If
                                    ' Step 67 identifies dtlClmnTtFld2.
                                    vintstep = 67
                                    If drcfCmpg35100(vintind).Item("dtlClmnTtFld2").ToString <> "" Then
                                        ' The Visual Basic Trim function is applied to the raw
                                        ' value here; the other field columns call ToString.Trim.
                                        ' Both give the same text for a non-blank value.
                                        vstrcampngFieldNameDetailTotalizedColumn2 = Trim(drcfCmpg35100(vintind).Item("dtlClmnTtFld2"))
                                    End If
                                    ' Step 68 identifies dtlClmnTtTp3.
                                    vintstep = 68
                                    If drcfCmpg35100(vintind).Item("dtlClmnTtTp3").ToString <> "" Then
                                        vintcampngTypeDetailTotalizedColumn3 = drcfCmpg35100(vintind).Item("dtlClmnTtTp3")
                                    End If
                                    ' Step 69 identifies dtlClmnTtFld3.
                                    vintstep = 69
                                    If drcfCmpg35100(vintind).Item("dtlClmnTtFld3").ToString <> "" Then
                                        vstrcampngFieldNameDetailTotalizedColumn3 = drcfCmpg35100(vintind).Item("dtlClmnTtFld3").ToString.Trim
                                    End If
                                    ' Step 70 identifies dtlClmnTtCpton1.
                                    vintstep = 70
                                    If drcfCmpg35100(vintind).Item("dtlClmnTtCpton1").ToString <> "" Then
                                        vstrcampngCaptionDetailTotalizedColumn1 = drcfCmpg35100(vintind).Item("dtlClmnTtCpton1").ToString.Trim
                                    End If
                                    ' Step 71 identifies dtlClmnTtCpton2 here and
                                    ' dtClmnTtDtFltrTp1 below.
                                    vintstep = 71
                                    If drcfCmpg35100(vintind).Item("dtlClmnTtCpton2").ToString <> "" Then
                                        vstrcampngCaptionDetailTotalizedColumn2 = drcfCmpg35100(vintind).Item("dtlClmnTtCpton2").ToString.Trim
                                    End If
                                    ' Step 72 identifies dtlClmnTtCpton3 here and
                                    ' dtClmnTtDtFltrTp2 below.
                                    vintstep = 72
                                    If drcfCmpg35100(vintind).Item("dtlClmnTtCpton3").ToString <> "" Then
                                        vstrcampngCaptionDetailTotalizedColumn3 = drcfCmpg35100(vintind).Item("dtlClmnTtCpton3").ToString.Trim
                                    End If
                                    ' This 71 repeats the caption step. A 71 or 72 in the error
                                    ' message can therefore mean either a caption column or a
                                    ' date-filter column.
                                    vintstep = 71
                                    If drcfCmpg35100(vintind).Item("dtClmnTtDtFltrTp1").ToString <> "" Then
                                        vstrcampngDateFilterDetailColumnTot1 = drcfCmpg35100(vintind).Item("dtClmnTtDtFltrTp1").ToString.Trim
                                    End If
                                    vintstep = 72
                                    If drcfCmpg35100(vintind).Item("dtClmnTtDtFltrTp2").ToString <> "" Then
                                        vstrcampngDateFilterDetailColumnTot2 = drcfCmpg35100(vintind).Item("dtClmnTtDtFltrTp2").ToString.Trim
                                    End If
                                    ' Step 73 identifies dtClmnTtDtFltrTp3.
                                    vintstep = 73
                                    If drcfCmpg35100(vintind).Item("dtClmnTtDtFltrTp3").ToString <> "" Then
                                        vstrcampngDateFilterDetailColumnTot3 = drcfCmpg35100(vintind).Item("dtClmnTtDtFltrTp3").ToString.Trim
                                    End If

                                    vintstep = 74
                                    ' Step 75 identifies DtlsTblFldLnk; the 74 written just before
                                    ' it is replaced at once.
                                    vintstep = 75
                                    If drcfCmpg35100(vintind).Item("DtlsTblFldLnk").ToString <> "" Then
                                        ' The linking field name is trimmed before it is stored.
                                        vstrcampngDetailsFieldSelectedLinkingWith = drcfCmpg35100(vintind).Item("DtlsTblFldLnk").ToString.Trim
                                    End If
                                    ' Step 76 identifies CstmFltrLstOn.
                                    vintstep = 76
                                    ' From here through the dialed-today switch, every flag resets
                                    ' to False when blank.
                                    If drcfCmpg35100(vintind).Item("CstmFltrLstOn").ToString <> "" Then
                                        ' The custom list filter flag resets to False when blank.
                                        ' The custom filter details flag read from ctrlfltrDtl1
                                        ' above does not, so the two can carry values from
                                        ' different campaigns.
                                        vboolcampngEnabledCustomListFilter = drcfCmpg35100(vintind).Item("CstmFltrLstOn")
                                    Else
                                        vboolcampngEnabledCustomListFilter = False
                                    End If
                                    ' Step 77 identifies VceMalOn.
                                    vintstep = 77
                                    If drcfCmpg35100(vintind).Item("VceMalOn").ToString <> "" Then
                                        vboolcampngEnabledVoiceMailCampaign = drcfCmpg35100(vintind).Item("VceMalOn")
                                    Else
                                        vboolcampngEnabledVoiceMailCampaign = False
                                    End If

                                    ' Step 78 identifies PrdtvOn.
                                    vintstep = 78
                                    If drcfCmpg35100(vintind).Item("PrdtvOn").ToString <> "" Then
                                        vboolcampngEnabledPredictiveCampaign = drcfCmpg35100(vintind).Item("PrdtvOn")
                                    Else
                                        vboolcampngEnabledPredictiveCampaign = False
                                    End If
                                    ' Step 79 identifies SttmtAccnOpOn.
                                    vintstep = 79
                                    If drcfCmpg35100(vintind).Item("SttmtAccnOpOn").ToString <> "" Then
                                        vboolcampngEnabledStatementOptions = drcfCmpg35100(vintind).Item("SttmtAccnOpOn")
                                    Else
                                        vboolcampngEnabledStatementOptions = False
                                    End If
                                    ' Step 80 identifies ShwSttmtColmn.
                                    vintstep = 80
                                    If drcfCmpg35100(vintind).Item("ShwSttmtColmn").ToString <> "" Then
                                        vboolcampngShowStatementAccountsColumns = drcfCmpg35100(vintind).Item("ShwSttmtColmn")
                                    Else
                                        vboolcampngShowStatementAccountsColumns = False
                                    End If
                                    ' Step 81 identifies SttmtAccByEml.
                                    vintstep = 81
                                    If drcfCmpg35100(vintind).Item("SttmtAccByEml").ToString <> "" Then
                                        vboolcampngEnabledStatementbyEmail = drcfCmpg35100(vintind).Item("SttmtAccByEml")
                                    Else
                                        vboolcampngEnabledStatementbyEmail = False
                                    End If
                                    ' Step 82 identifies SttmtAccByFx.
                                    vintstep = 82
                                    If drcfCmpg35100(vintind).Item("SttmtAccByFx").ToString <> "" Then
                                        vboolcampngEnabledStatementbyFax = drcfCmpg35100(vintind).Item("SttmtAccByFx")
                                    Else
                                        vboolcampngEnabledStatementbyFax = False
                                    End If
                                    ' Step 83 identifies EnbldBdngDisp.
                                    vintstep = 83
                                    If drcfCmpg35100(vintind).Item("EnbldBdngDisp").ToString <> "" Then
                                        vboolcampngEnabledBindingDisposition = drcfCmpg35100(vintind).Item("EnbldBdngDisp")
                                    Else
                                        vboolcampngEnabledBindingDisposition = False
                                    End If
                                    ' Step 84 identifies EnbldTzneDler.
                                    vintstep = 84
                                    If drcfCmpg35100(vintind).Item("EnbldTzneDler").ToString <> "" Then
                                        vboolEnabledTimeZoneDialingCampaign = drcfCmpg35100(vintind).Item("EnbldTzneDler")
                                    Else
                                        vboolEnabledTimeZoneDialingCampaign = False
                                    End If
                                    ' Step 85 identifies the first read of EnbldChkPhDled.
                                    vintstep = 85
                                    If drcfCmpg35100(vintind).Item("EnbldChkPhDled").ToString <> "" Then
                                        vboolEncalbedCheckIfPhoneDialedToday = drcfCmpg35100(vintind).Item("EnbldChkPhDled")
                                    Else
                                        vboolEncalbedCheckIfPhoneDialedToday = False
                                    End If
                                    ' Step 86 precedes a second read of EnbldChkPhDled. Both reads
                                    ' take the same column, so the flag ends with that column's
                                    ' value either way.
                                    vintstep = 86

                                    If drcfCmpg35100(vintind).Item("EnbldChkPhDled").ToString <> "" Then
                                        vboolEncalbedCheckIfPhoneDialedToday = drcfCmpg35100(vintind).Item("EnbldChkPhDled")
                                    Else
                                        vboolEncalbedCheckIfPhoneDialedToday = False
                                    End If
                                    ' Step 87 covers both acdSkllDflt and EnbldAcdDflt.
                                    vintstep = 87
                                    ' The default skill name is trimmed and reset to "" when
                                    ' blank. It is used only when EnbldAcdDflt holds 1.
                                    If drcfCmpg35100(vintind).Item("acdSkllDflt").ToString <> "" Then
                                        ' A skill column holding "S1  " is stored as "S1", which
                                        ' is the name passed to FindSkillSetMenuDefault at the
                                        ' end.
                                        vstrDefaultAcdSkillSetCallRouting = drcfCmpg35100(vintind).Item("acdSkllDflt").ToString.Trim
                                    Else
                                        vstrDefaultAcdSkillSetCallRouting = ""
                                    End If
                                    ' EnbldAcdDflt is an integer switch. Only the value 1 opens
                                    ' the default skill step at the end of this method, and a
                                    ' blank column resets it to 0.
                                    If drcfCmpg35100(vintind).Item("EnbldAcdDflt").ToString <> "" Then
                                        ' If the switch is an integer type and the column holds a
                                        ' Boolean True, conversion gives -1, which fails the = 1
                                        ' test at the end. The column has to hold the number 1 for
                                        ' the default skill step to run.
                                        vintEnabledDefaultAcdSkillSet = drcfCmpg35100(vintind).Item("EnbldAcdDflt")
                                    Else
                                        vintEnabledDefaultAcdSkillSet = 0
                                    End If
                                    ' Step 130 identifies EnbldWpTm.
                                    vintstep = 130
                                    ' Wrap-up, queue and break settings reset to False or 0 when
                                    ' blank. A campaign without timers turns off the timers of the
                                    ' previous campaign.
                                    If drcfCmpg35100(vintind).Item("EnbldWpTm").ToString <> "" Then
                                        m_vboolAgentWrapupTimeEnabledCampaign = drcfCmpg35100(vintind).Item("EnbldWpTm")
                                    Else
                                        m_vboolAgentWrapupTimeEnabledCampaign = False
                                    End If
                                    ' Step 131 identifies EnbldLgQu.
                                    vintstep = 131
                                    If drcfCmpg35100(vintind).Item("EnbldLgQu").ToString <> "" Then
                                        m_vboolLogAgentIntoQueueEnabledCampaign = drcfCmpg35100(vintind).Item("EnbldLgQu")
                                    Else
                                        m_vboolLogAgentIntoQueueEnabledCampaign = False
                                    End If
                                    vintstep = 132
                                    ' Step 133 identifies EnbldBKTm; the 132 written just before
                                    ' it is replaced at once.
                                    vintstep = 133
                                    If drcfCmpg35100(vintind).Item("EnbldBKTm").ToString <> "" Then
                                        m_vboolAgentAutoBreakTimeEnabledCampaign = drcfCmpg35100(vintind).Item("EnbldBKTm")
                                    Else
                                        m_vboolAgentAutoBreakTimeEnabledCampaign = False
                                    End If
                                    ' Step 134 identifies EnbldNbkTm.
                                    vintstep = 134
                                    If drcfCmpg35100(vintind).Item("EnbldNbkTm").ToString <> "" Then
                                        m_vboolAgentNotifyAutoBreakTimeEnabledCampaign = drcfCmpg35100(vintind).Item("EnbldNbkTm")
                                    Else
                                        m_vboolAgentNotifyAutoBreakTimeEnabledCampaign = False
                                    End If
                                    ' Step 135 identifies cntTmNbk.
                                    vintstep = 135
                                    ' The break notice counter and the wrap-up time are stored as
                                    ' read from the column, with no unit conversion; a blank
                                    ' column gives 0.
                                    If drcfCmpg35100(vintind).Item("cntTmNbk").ToString <> "" Then
                                        m_vLongAgentCounterNotifyAutoBreakTimeCampaign = drcfCmpg35100(vintind).Item("cntTmNbk")
                                    Else
                                        m_vLongAgentCounterNotifyAutoBreakTimeCampaign = 0
                                    End If
                                    ' Step 136 identifies WrpTm.
                                    vintstep = 136
                                    If drcfCmpg35100(vintind).Item("WrpTm").ToString <> "" Then
                                        m_vlongAgentWrapupTime = drcfCmpg35100(vintind).Item("WrpTm")
                                    Else
                                        m_vlongAgentWrapupTime = 0
                                    End If
                                    ' Step 137 identifies EnbldKy.
                                    vintstep = 137
                                    If drcfCmpg35100(vintind).Item("EnbldKy").ToString <> "" Then
                                        m_vboolAgentWrapupTimeEnabledParams = drcfCmpg35100(vintind).Item("EnbldKy")
                                    Else
                                        m_vboolAgentWrapupTimeEnabledParams = False
                                    End If
                                    ' Step 138 identifies WrpKy.
                                    vintstep = 138
                                    ' WrpKy and WrpKy2 reset to "" when blank.
                                    If drcfCmpg35100(vintind).Item("WrpKy").ToString <> "" Then
                                        ' WrpKy and WrpKy2 are stored from the raw column value,
                                        ' without Trim.
                                        m_vlongAgentWrapupTimeParam = drcfCmpg35100(vintind).Item("WrpKy")
                                    Else
                                        m_vlongAgentWrapupTimeParam = ""
                                    End If
                                    ' Step 139 identifies WrpKy2, the last column read from the
                                    ' row.
                                    vintstep = 139
                                    If drcfCmpg35100(vintind).Item("WrpKy2").ToString <> "" Then
                                        m_vlongAgentWrapupTimeParam2 = drcfCmpg35100(vintind).Item("WrpKy2")
                                    Else
                                        m_vlongAgentWrapupTimeParam2 = ""
                                    End If

                                    ' The flag is set only after the last column of the row has
                                    ' been assigned. If any column throws first, the flag stays
                                    ' False and the stored procedure below reloads the whole
                                    ' campaign. That reload overwrites whatever the cached row had
                                    ' already set. A cached row that fails on its tenth column
                                    ' therefore still ends up fully loaded from the database if
                                    ' the procedure succeeds.
                                    bolfldsCampngFound = True
                                End If
                                ' This stops after the first applied row, so duplicate cached rows
                                ' cannot override it.
                                If bolfldsCampngFound = True Then
                                    ' Leaving the loop here with the flag True is the only way the
                                    ' procedure call below is skipped. vintind keeps pointing at
                                    ' the applied row.
                                    Exit For
                                End If
                            Next
                        Catch ex As Exception
                            ' Errors while reading a cached row are shown to the agent with
                            ' vintstep appended. The number is the last step reached before the
                            ' failing column.
                            MsgBox("Error #515121, " & Err.Description & ". Please contact your system manager. " & vintstep)
                        End Try
                    End If
                Catch ex As Exception
                    ' This catches failures of Select itself, such as a filter naming a column the
                    ' cached table lacks. The flag is still False afterwards, so the database
                    ' fallback below still runs.
                    MsgBox("Error #515221, " & Err.Description & ". Please contact your system manager. " & vintstep)
                End Try

                ' The procedure runs in three cases: the cache had no usable row, Select threw, or
                ' a cached row failed part-way. In the last case the procedure's rows overwrite
                ' the partial values, except that a no-reset field whose procedure column is blank
                ' keeps what the failed cached row gave it. If the procedure returns no rows or
                ' cannot be opened, the partial cached values stay.
                If bolfldsCampngFound = False Then
                    ' This is the ODBC call escape syntax. The single ? is bound by position to
                    ' the one parameter added below, so the name "@Cmpng" plays no part in the
                    ' binding. Adding a second parameter means adding a second ? in the same
                    ' order.
                    strSQL2 = "{call spGetSQLCmpgnflddtcfCmpg35100 (?)}"

                    'if is mysql
                    Dim odbccmd2 As New OdbcCommand(strSQL2, ModuloConexion.sqlConncnConEvviTix)
                    ' The columns the procedure returns must carry the same names as those read in
                    ' the cached branch above, since the reads below use identical names.
                    odbccmd2.CommandType = CommandType.StoredProcedure

                    Try
                        ' The name is trimmed and uppercased here but not quote-doubled, because
                        ' it travels as a parameter value rather than as text inside the command.
                        odbccmd2.Parameters.Add("@Cmpng", OdbcType.NVarChar, 40).Value = scfCampaing.Trim.ToUpper
                    Catch ex As Exception
                        odbccmd2.Dispose()

                    End Try

                    Try
                        ' The shared connection must be closed on entry. Open on a connection that
                        ' is already open throws, and the Catch below then closes it without
                        ' loading anything. In that case every setting keeps the value it held
                        ' before this call.
                        ModuloConexion.sqlConncnConEvviTix.Open()

                        ' The reader returns the procedure's rows for the bound name, and only its
                        ' first result set is read.
                        odbcReader2 = odbccmd2.ExecuteReader()
                        vintstep = 4
                        ' With no rows, nothing at all is assigned. Every setting, including the
                        ' ones that normally reset when blank, keeps the previous campaign's
                        ' value. A campaign name that the procedure does not know therefore
                        ' changes nothing on the desktop.
                        If odbcReader2.HasRows = True Then
                            vintstep = 9
                            ' Every returned row is applied in order, with no early exit. If the
                            ' procedure returns several rows for one campaign, the last row
                            ' decides each field that resets when blank. A field without a reset
                            ' keeps the last non-blank value seen in any of those rows. The cached
                            ' branch, by contrast, stops at its first usable row, so the two
                            ' branches can settle on different values when duplicates exist.
                            Do While odbcReader2.Read()


                                ' The same blank-means-reset convention as the cached branch
                                ' applies here. This branch has no Cmpng test, so any row the
                                ' procedure returns is applied.
                                If odbcReader2("DispAgRes").ToString <> "" Then
                                    ' These reads repeat the cached branch column for column. A
                                    ' change to how one column is handled needs the same change
                                    ' here, in the cached branch and in the OLE DB branch. With
                                    ' two rows whose DispAgRes are True and then blank, the flag
                                    ' ends False, because the second row's Else runs last.
                                    varDisplayAgentScreen = odbcReader2("DispAgRes")
                                Else
                                    varDisplayAgentScreen = False
                                End If
                                vintstep = 4
                                If odbcReader2("DispAgTit").ToString <> "" Then
                                    varDisplayAgentScreenTitle = odbcReader2("DispAgTit")
                                Else
                                    varDisplayAgentScreenTitle = ""
                                End If
                                vintstep = 5
                                If odbcReader2("DispAgOptSc").ToString <> "" Then
                                    varDisplayAgentScreenOption = odbcReader2("DispAgOptSc")
                                Else
                                    varDisplayAgentScreenOption = ""
                                End If
                                vintstep = 6

                                ' A flag and its target both reset when blank and are read from
                                ' the same row. With several rows, the final pair therefore always
                                ' comes from the last row, never a flag from one row with a target
                                ' from another.
                                If odbcReader2("RnFrm").ToString <> "" Then
                                    EvviTixVariables.varRunFormCampaingOnDialer = odbcReader2("RnFrm")
                                Else
                                    EvviTixVariables.varRunFormCampaingOnDialer = False
                                End If
                                vintstep = 7
                                If odbcReader2("FrmNm").ToString <> "" Then
                                    EvviTixVariables.varFormCampaingRunningDialer = odbcReader2("FrmNm")
                                Else
                                    EvviTixVariables.varFormCampaingRunningDialer = ""
                                End If
                                vintstep = 8
                                If odbcReader2("RnHttp").ToString <> "" Then
                                    EvviTixVariables.varRunHttpCampaingOnDialer = odbcReader2("RnHttp")
                                Else
                                    EvviTixVariables.varRunHttpCampaingOnDialer = False
                                End If
                                vintstep = 9
                                If odbcReader2("HttpSte").ToString <> "" Then
                                    EvviTixVariables.varHttpCampaingRunningDialer = odbcReader2("HttpSte")
                                Else
                                    EvviTixVariables.varHttpCampaingRunningDialer = ""
                                End If
                                vintstep = 10
                                If odbcReader2("RnXls").ToString <> "" Then
                                    EvviTixVariables.varRunXlsWsheetCampaingOnDialer = odbcReader2("RnXls")
                                Else
                                    EvviTixVariables.varRunXlsWsheetCampaingOnDialer = False
                                End If
                                vintstep = 11
                                If odbcReader2("XlsWshp").ToString <> "" Then
                                    EvviTixVariables.varXlsWsheetCampaingRunningDialer = odbcReader2("XlsWshp")
                                Else
                                    EvviTixVariables.varXlsWsheetCampaingRunningDialer = ""
                                End If
                                vintstep = 12
                                If odbcReader2("RnWrd").ToString <> "" Then
                                    EvviTixVariables.varRunWordDocCampaingOnDialer = odbcReader2("RnWrd")
                                Else
                                    EvviTixVariables.varRunWordDocCampaingOnDialer = False
                                End If
                                vintstep = 13
                                If odbcReader2("WrdDc").ToString <> "" Then
                                    EvviTixVariables.varWordDocCampaingRunningDialer = odbcReader2("WrdDc")
                                Else
                                    EvviTixVariables.varWordDocCampaingRunningDialer = ""
                                End If

                                vintstep = 14
                                If odbcReader2("RnApp").ToString <> "" Then
                                    EvviTixVariables.varRunAppCampaingOnDialer = odbcReader2("RnApp")
                                Else
                                    EvviTixVariables.varRunAppCampaingOnDialer = False
                                End If
                                vintstep = 15
                                If odbcReader2("PatFilnm").ToString <> "" Then
                                    EvviTixVariables.varAppPathFileCampaingRunningDialer = odbcReader2("PatFilnm")
                                Else
                                    EvviTixVariables.varAppPathFileCampaingRunningDialer = ""
                                End If

                                'Outboud fields
                                vintstep = 16
                                ' The outbound pairs mirror the inbound ones, column for column,
                                ' as in the cached branch.
                                If odbcReader2("RnFrmOut").ToString <> "" Then
                                    EvviTixVariables.varRunFormCampaingOnDialerOut = odbcReader2("RnFrmOut")
                                Else
                                    EvviTixVariables.varRunFormCampaingOnDialerOut = False
                                End If
                                vintstep = 17
                                If odbcReader2("FrmNmOut").ToString <> "" Then
                                    EvviTixVariables.varFormCampaingRunningDialerOut = odbcReader2("FrmNmOut")
                                Else
                                    EvviTixVariables.varFormCampaingRunningDialerOut = ""
                                End If
                                vintstep = 18
                                If odbcReader2("RnHttpOut").ToString <> "" Then
                                    EvviTixVariables.varRunHttpCampaingOnDialerOut = odbcReader2("RnHttpOut")
                                Else
                                    EvviTixVariables.varRunHttpCampaingOnDialerOut = False
                                End If
                                vintstep = 19
                                If odbcReader2("HttpSteOut").ToString <> "" Then
                                    EvviTixVariables.varHttpCampaingRunningDialerOut = odbcReader2("HttpSteOut")
                                Else
                                    EvviTixVariables.varHttpCampaingRunningDialerOut = ""
                                End If
                                vintstep = 20
                                If odbcReader2("RnXlsOut").ToString <> "" Then
                                    EvviTixVariables.varRunXlsWsheetCampaingOnDialerOut = odbcReader2("RnXlsOut")
                                Else
                                    EvviTixVariables.varRunXlsWsheetCampaingOnDialerOut = False
                                End If
                                vintstep = 21
                                If odbcReader2("XlsWshpOut").ToString <> "" Then
                                    EvviTixVariables.varXlsWsheetCampaingRunningDialerOut = odbcReader2("XlsWshpOut")
                                Else
                                    EvviTixVariables.varXlsWsheetCampaingRunningDialerOut = ""
                                End If
                                vintstep = 22
                                If odbcReader2("RnWrdOut").ToString <> "" Then
                                    EvviTixVariables.varRunWordDocCampaingOnDialerOut = odbcReader2("RnWrdOut")
                                Else
                                    EvviTixVariables.varRunWordDocCampaingOnDialerOut = False
                                End If
                                vintstep = 23
                                If odbcReader2("WrdDcOut").ToString <> "" Then
                                    EvviTixVariables.varWordDocCampaingRunningDialerOut = odbcReader2("WrdDcOut")
                                Else
                                    EvviTixVariables.varWordDocCampaingRunningDialerOut = ""
                                End If

                                vintstep = 24
                                If odbcReader2("RnAppOut").ToString <> "" Then
                                    EvviTixVariables.varRunAppCampaingOnDialerOut = odbcReader2("RnAppOut")
                                Else
                                    EvviTixVariables.varRunAppCampaingOnDialerOut = False
                                End If
                                vintstep = 25
                                If odbcReader2("PatFilnmOut").ToString <> "" Then
                                    EvviTixVariables.varAppPathFileCampaingRunningDialerOut = odbcReader2("PatFilnmOut")
                                Else
                                    EvviTixVariables.varAppPathFileCampaingRunningDialerOut = ""
                                End If
                                vintstep = 26
                                ' The layout columns keep the previous campaign's values when
                                ' blank here too, and they are trimmed before being stored.
                                If odbcReader2("frmsttusTblnmHstry").ToString <> "" Then
                                    ' Suppose two rows are returned, the first naming table "T1"
                                    ' and the second leaving it blank. The stored name stays "T1",
                                    ' because this column has no reset.
                                    EvviTixVariables.gvfrmSttusCampaingHistoryTalbleName = odbcReader2("frmsttusTblnmHstry").ToString.Trim
                                End If
                                vintstep = 27
                                ' Across several rows, each layout string ends as the last
                                ' non-blank value seen. Display fields from one row can therefore
                                ' end up paired with real fields from another, and the station
                                ' client and agent result tests then judge that mix.
                                If odbcReader2("frmsttusDplyFlds").ToString <> "" Then
                                    EvviTixVariables.gvfrmSttusCampaingHistoryDisplayFields = odbcReader2("frmsttusDplyFlds").ToString.Trim
                                End If
                                vintstep = 28
                                If odbcReader2("frmsttusRlFlds").ToString <> "" Then
                                    EvviTixVariables.gvfrmSttusCampaingHistoryRealFields = odbcReader2("frmsttusRlFlds").ToString.Trim
                                End If
                                vintstep = 29
                                If odbcReader2("frmsttusLenFlds").ToString <> "" Then
                                    EvviTixVariables.gvfrmSttusCampaingHistoryLenghtFields = odbcReader2("frmsttusLenFlds").ToString.Trim
                                End If
                                vintstep = 30
                                If odbcReader2("frmsttusPosFlds").ToString <> "" Then
                                    EvviTixVariables.gvfrmSttusCampaingHistoryPositionFields = odbcReader2("frmsttusPosFlds").ToString.Trim
                                End If
                                vintstep = 31
                                If odbcReader2("frmsttusFldsCnt").ToString <> "" Then
                                    If odbcReader2("frmsttusFldsCnt") <> "" Then
                                        EvviTixVariables.gvfrmSttusCampaingHistoryQtyCols = odbcReader2("frmsttusFldsCnt").ToString.Trim
                                    Else
                                        EvviTixVariables.gvfrmSttusCampaingHistoryQtyCols = 0
                                    End If
                                End If
                                vintstep = 32
                                If odbcReader2("frmsttusDtIn").ToString <> "" Then
                                    EvviTixVariables.gvfrmSttusCampaingHistoryStartFromDate = odbcReader2("frmsttusDtIn").ToString.Trim
                                End If
                                vintstep = 33
                                'Station client 
                                If odbcReader2("frmCltTblnmHstry").ToString <> "" Then
                                    EvviTixVariables.gvfrmClientCampaingStationTalbleName = odbcReader2("frmCltTblnmHstry").ToString.Trim
                                End If
                                vintstep = 34
                                If odbcReader2("frmCltDplyFlds").ToString <> "" Then
                                    EvviTixVariables.gvfrmClientCampaingStationDisplayFields = odbcReader2("frmCltDplyFlds").ToString.Trim
                                End If
                                vintstep = 35
                                If odbcReader2("frmCltRlFlds").ToString <> "" Then
                                    EvviTixVariables.gvfrmClientCampaingStationRealFields = odbcReader2("frmCltRlFlds").ToString.Trim
                                End If
                                vintstep = 36
                                If odbcReader2("frmCltLenFlds").ToString <> "" Then
                                    EvviTixVariables.gvfrmClientCampaingStationLenghtFields = odbcReader2("frmCltLenFlds").ToString.Trim
                                End If
                                vintstep = 37
                                If odbcReader2("frmCltPosFlds").ToString <> "" Then
                                    EvviTixVariables.gvfrmClientCampaingStationPositionFields = odbcReader2("frmCltPosFlds").ToString.Trim
                                End If
                                vintstep = 38
                                ' A count of only spaces sets 0, which disables the station client
                                ' layout at the end of this method.
                                If odbcReader2("frmCltFldsCnt").ToString <> "" Then
                                    If odbcReader2("frmCltFldsCnt").ToString.Trim <> "" Then
                                        EvviTixVariables.gvfrmClientCampaingStationQtyCols = odbcReader2("frmCltFldsCnt").ToString.Trim
                                    Else
                                        EvviTixVariables.gvfrmClientCampaingStationQtyCols = 0
                                    End If
                                End If
                                vintstep = 39
                                If odbcReader2("frmCltDtIn").ToString <> "" Then
                                    EvviTixVariables.gvfrmClientCampaingStationStartFromDate = odbcReader2("frmCltDtIn").ToString.Trim
                                End If
                                vintstep = 40
                                'Agent Result
                                If odbcReader2("frmARsulTblnmHstry").ToString <> "" Then
                                    EvviTixVariables.gvfrmAgentCampaingResultTalbleName = odbcReader2("frmARsulTblnmHstry").ToString.Trim
                                End If
                                ' The step numbers from the status block are reused here, as in
                                ' the cached branch.
                                vintstep = 27
                                If odbcReader2("frmARsulDplyFlds").ToString <> "" Then
                                    EvviTixVariables.gvfrmAgentCampaingResultDisplayFields = odbcReader2("frmARsulDplyFlds").ToString.Trim
                                End If
                                vintstep = 28
                                If odbcReader2("frmARsulRlFlds").ToString <> "" Then
                                    EvviTixVariables.gvfrmAgentCampaingResultRealFields = odbcReader2("frmARsulRlFlds").ToString.Trim
                                End If
                                vintstep = 29
                                If odbcReader2("frmARsulLenFlds").ToString <> "" Then
                                    EvviTixVariables.gvfrmAgentCampaingResultLenghtFields = odbcReader2("frmARsulLenFlds").ToString.Trim
                                End If
                                vintstep = 30
                                If odbcReader2("frmARsulPosFlds").ToString <> "" Then
                                    EvviTixVariables.gvfrmAgentCampaingResultPositionFields = odbcReader2("frmARsulPosFlds").ToString.Trim
                                End If
                                vintstep = 31
                                If odbcReader2("frmARsulFldsCnt").ToString <> "" Then
                                    If odbcReader2("frmARsulFldsCnt") <> "" Then
                                        EvviTixVariables.gvfrmAgentCampaingResultQtyCols = odbcReader2("frmARsulFldsCnt").ToString.Trim
                                    Else
                                        EvviTixVariables.gvfrmAgentCampaingResultQtyCols = 0
                                    End If
                                End If
                                vintstep = 32
                                If odbcReader2("frmARsulDtIn").ToString <> "" Then
                                    EvviTixVariables.gvfrmAgentCampaingResultStartFromDate = odbcReader2("frmARsulDtIn").ToString.Trim
                                End If
                                vintstep = 33
                                If odbcReader2("SttusEvlCmpngRsult").ToString <> "" Then
                                    EvviTixVariables.gvfrmAgentCampaingResultStatusToEvaluateInTotals = odbcReader2("SttusEvlCmpngRsult").ToString.Trim
                                Else
                                    EvviTixVariables.gvfrmAgentCampaingResultStatusToEvaluateInTotals = ""
                                End If
                                If odbcReader2("IdScrptngIn").ToString <> "" Then
                                    EvviTixVariables.vstrCampaignScriptIdInBound = odbcReader2("IdScrptngIn").ToString.Trim
                                Else
                                    EvviTixVariables.vstrCampaignScriptIdInBound = ""
                                End If
                                If odbcReader2("IdScrptngOut").ToString <> "" Then
                                    EvviTixVariables.vstrCampaignScriptIdOutBound = odbcReader2("IdScrptngOut").ToString.Trim
                                Else
                                    EvviTixVariables.vstrCampaignScriptIdOutBound = ""
                                End If
                                If odbcReader2("DsScrptngIn").ToString <> "" Then
                                    EvviTixVariables.vstrCampaignScriptDescriptionInBound = odbcReader2("DsScrptngIn").ToString.Trim
                                Else
                                    EvviTixVariables.vstrCampaignScriptDescriptionInBound = ""
                                End If
                                If odbcReader2("DsScrptngOut").ToString <> "" Then
                                    EvviTixVariables.vstrCampaignScriptDescriptionOutBound = odbcReader2("DsScrptngOut").ToString.Trim
                                Else
                                    EvviTixVariables.vstrCampaignScriptDescriptionOutBound = ""
                                End If
                                If odbcReader2("ScrptngOnIn").ToString <> "" Then
                                    EvviTixVariables.vboolActivateCampaignScriptInBound = odbcReader2("ScrptngOnIn")
                                Else
                                    EvviTixVariables.vboolActivateCampaignScriptInBound = False
                                End If
                                If odbcReader2("ScrptngOnOut").ToString <> "" Then
                                    EvviTixVariables.vboolActivateCampaignScriptOutBound = odbcReader2("ScrptngOnOut")
                                Else
                                    EvviTixVariables.vboolActivateCampaignScriptOutBound = False
                                End If

                                vintstep = 38
                                If odbcReader2("IdSrvyIn").ToString <> "" Then
                                    EvviTixVariables.vstrCampaignSurveyIdInBound = odbcReader2("IdSrvyIn").ToString.Trim
                                Else
                                    EvviTixVariables.vstrCampaignSurveyIdInBound = ""
                                End If
                                If odbcReader2("IdSrvyOut").ToString <> "" Then
                                    EvviTixVariables.vstrCampaignSurveyIdOutBound = odbcReader2("IdSrvyOut").ToString.Trim
                                Else
                                    EvviTixVariables.vstrCampaignSurveyIdOutBound = ""
                                End If
                                If odbcReader2("DsSrvyIn").ToString <> "" Then
                                    EvviTixVariables.vstrCampaignSurveyDescriptionInBound = odbcReader2("DsSrvyIn").ToString.Trim
                                Else
                                    EvviTixVariables.vstrCampaignSurveyDescriptionInBound = ""
                                End If
                                If odbcReader2("DsSrvyOut").ToString <> "" Then
                                    EvviTixVariables.vstrCampaignSurveyDescriptionOutBound = odbcReader2("DsSrvyOut").ToString.Trim
                                Else
                                    EvviTixVariables.vstrCampaignSurveyDescriptionOutBound = ""
                                End If
                                If odbcReader2("SrvyOnIn").ToString <> "" Then
                                    EvviTixVariables.vboolActivateCampaignSurveyInBound = odbcReader2("SrvyOnIn")
                                Else
                                    EvviTixVariables.vboolActivateCampaignSurveyInBound = False
                                End If
                                If odbcReader2("SrvyOnOut").ToString <> "" Then
                                    EvviTixVariables.vboolActivateCampaignSurveyOutBound = odbcReader2("SrvyOnOut")
                                Else
                                    EvviTixVariables.vboolActivateCampaignSurveyOutBound = False
                                End If
                                If odbcReader2("SrvResltIdIn").ToString <> "" Then
                                    EvviTixVariables.vstrCampaignSurveyIdResultInBound = odbcReader2("SrvResltIdIn")
                                Else
                                    EvviTixVariables.vstrCampaignSurveyIdResultInBound = ""
                                End If
                                vintstep = 48
                                If odbcReader2("SrvResltIdOut").ToString <> "" Then
                                    EvviTixVariables.vstrCampaignSurveyIdResultOutBound = odbcReader2("SrvResltIdOut")
                                Else
                                    EvviTixVariables.vstrCampaignSurveyIdResultOutBound = ""
                                End If
                                ' The survey dates keep earlier values when blank.
                                If odbcReader2("DtStrtSrvyIn").ToString <> "" Then
                                    ' A date from an earlier returned row survives a later row
                                    ' that leaves the same column blank.
                                    EvviTixVariables.vdteAutoStartInitDateSurveyCampaignInbound = odbcReader2("DtStrtSrvyIn")
                                End If
                                If odbcReader2("DtEndSrvyIn").ToString <> "" Then
                                    EvviTixVariables.vdteAutoStartEndDateSurveyCampaignInbound = odbcReader2("DtEndSrvyIn")
                                End If
                                If odbcReader2("DtStrtSrvyOut").ToString <> "" Then
                                    EvviTixVariables.vdteAutoStartInitDateSurveyCampaignOutbound = odbcReader2("DtStrtSrvyOut")
                                End If
                                If odbcReader2("DtEndSrvyOut").ToString <> "" Then
                                    EvviTixVariables.vdteAutoStartEndDateSurveyCampaignOutbound = odbcReader2("DtEndSrvyOut")
                                End If
                                vintstep = 53
                                If odbcReader2("frmsttusStrtup").ToString <> "" Then
                                    EvviTixVariables.vboolStartUpStatusOn = odbcReader2("frmsttusStrtup")
                                Else
                                    EvviTixVariables.vboolStartUpStatusOn = ""
                                End If
                                If odbcReader2("ctrlfltr1").ToString <> "" Then
                                    EvviTixVariables.vgboolgCtrlFilterCampaignOnDialer1 = odbcReader2("ctrlfltr1")
                                End If
                                If odbcReader2("ctrlfltr2").ToString <> "" Then
                                    EvviTixVariables.vgboolgCtrlFilterCampaignOnDialer2 = odbcReader2("ctrlfltr2")
                                End If
                                If odbcReader2("Prfle").ToString <> "" Then
                                    vboolProfileCampaign = odbcReader2("Prfle")
                                End If
                                vintstep = 59
                                If odbcReader2("ctrlfltrDtl1").ToString <> "" Then
                                    vboolcampngEnabledCustomFilterDetails = odbcReader2("ctrlfltrDtl1")
                                End If
                                vintstep = 60
                                If odbcReader2("idtfltrdfult").ToString <> "" Then
                                    vintcampngDefaultDateFilterDetails = odbcReader2("idtfltrdfult")
                                End If
                                vintstep = 61
                                ' The totalized-column switch is decided by the last row, while
                                ' its type and field name keep the last non-blank values seen.
                                ' With several rows the switch and its settings can therefore come
                                ' from different rows.
                                If odbcReader2("dtlClmnTtOn1").ToString <> "" Then
                                    vboolcampngEnabledDetailTotalizedColumn1 = odbcReader2("dtlClmnTtOn1")
                                Else
                                    vboolcampngEnabledDetailTotalizedColumn1 = False
                                End If
                                vintstep = 62
                                If odbcReader2("dtlClmnTtOn2").ToString <> "" Then
                                    vboolcampngEnabledDetailTotalizedColumn2 = odbcReader2("dtlClmnTtOn2")
                                Else
                                    vboolcampngEnabledDetailTotalizedColumn2 = False
                                End If
                                vintstep = 63
                                If odbcReader2("dtlClmnTtOn3").ToString <> "" Then
                                    vboolcampngEnabledDetailTotalizedColumn3 = odbcReader2("dtlClmnTtOn3")
                                Else
                                    vboolcampngEnabledDetailTotalizedColumn3 = False
                                End If
                                vintstep = 64
                                If odbcReader2("dtlClmnTtTp1").ToString <> "" Then
                                    vintcampngTypeDetailTotalizedColumn1 = odbcReader2("dtlClmnTtTp1")
                                End If
                                vintstep = 65
                                If odbcReader2("dtlClmnTtFld1").ToString <> "" Then
                                    vstrcampngFieldNameDetailTotalizedColumn1 = odbcReader2("dtlClmnTtFld1").ToString.Trim
                                End If
                                vintstep = 66
                                If odbcReader2("dtlClmnTtTp2").ToString <> "" Then
                                    vintcampngTypeDetailTotalizedColumn2 = odbcReader2("dtlClmnTtTp2")
                                End If
                                vintstep = 67
                                If odbcReader2("dtlClmnTtFld2").ToString <> "" Then
                                    vstrcampngFieldNameDetailTotalizedColumn2 = Trim(odbcReader2("dtlClmnTtFld2"))
                                End If
                                vintstep = 68
                                If odbcReader2("dtlClmnTtTp3").ToString <> "" Then
                                    vintcampngTypeDetailTotalizedColumn3 = odbcReader2("dtlClmnTtTp3")
                                End If
                                vintstep = 69
                                If odbcReader2("dtlClmnTtFld3").ToString <> "" Then
                                    vstrcampngFieldNameDetailTotalizedColumn3 = odbcReader2("dtlClmnTtFld3").ToString.Trim
                                End If
                                vintstep = 70
                                If odbcReader2("dtlClmnTtCpton1").ToString <> "" Then
                                    vstrcampngCaptionDetailTotalizedColumn1 = odbcReader2("dtlClmnTtCpton1").ToString.Trim
                                End If
                                vintstep = 71
                                If odbcReader2("dtlClmnTtCpton2").ToString <> "" Then
                                    vstrcampngCaptionDetailTotalizedColumn2 = odbcReader2("dtlClmnTtCpton2").ToString.Trim
                                End If
                                vintstep = 72
                                If odbcReader2("dtlClmnTtCpton3").ToString <> "" Then
                                    vstrcampngCaptionDetailTotalizedColumn3 = odbcReader2("dtlClmnTtCpton3").ToString.Trim
                                End If
                                vintstep = 71
                                If odbcReader2("dtClmnTtDtFltrTp1").ToString <> "" Then
                                    vstrcampngDateFilterDetailColumnTot1 = odbcReader2("dtClmnTtDtFltrTp1").ToString.Trim
                                End If
                                vintstep = 72
                                If odbcReader2("dtClmnTtDtFltrTp2").ToString <> "" Then
                                    vstrcampngDateFilterDetailColumnTot2 = odbcReader2("dtClmnTtDtFltrTp2").ToString.Trim
                                End If
                                vintstep = 73
                                If odbcReader2("dtClmnTtDtFltrTp3").ToString <> "" Then
                                    vstrcampngDateFilterDetailColumnTot3 = odbcReader2("dtClmnTtDtFltrTp3").ToString.Trim
                                End If

                                vintstep = 74
                                vintstep = 75
                                If odbcReader2("DtlsTblFldLnk").ToString <> "" Then
                                    vstrcampngDetailsFieldSelectedLinkingWith = odbcReader2("DtlsTblFldLnk").ToString.Trim
                                End If
                                vintstep = 76
                                If odbcReader2("CstmFltrLstOn").ToString <> "" Then
                                    vboolcampngEnabledCustomListFilter = odbcReader2("CstmFltrLstOn")
                                Else
                                    vboolcampngEnabledCustomListFilter = False
                                End If
                                vintstep = 77
                                If odbcReader2("VceMalOn").ToString <> "" Then
                                    vboolcampngEnabledVoiceMailCampaign = odbcReader2("VceMalOn")
                                Else
                                    vboolcampngEnabledVoiceMailCampaign = False
                                End If

                                vintstep = 78
                                If odbcReader2("PrdtvOn").ToString <> "" Then
                                    vboolcampngEnabledPredictiveCampaign = odbcReader2("PrdtvOn")
                                Else
                                    vboolcampngEnabledPredictiveCampaign = False
                                End If
                                vintstep = 79
                                If odbcReader2("SttmtAccnOpOn").ToString <> "" Then
                                    vboolcampngEnabledStatementOptions = odbcReader2("SttmtAccnOpOn")
                                Else
                                    vboolcampngEnabledStatementOptions = False
                                End If
                                vintstep = 80
                                If odbcReader2("ShwSttmtColmn").ToString <> "" Then
                                    vboolcampngShowStatementAccountsColumns = odbcReader2("ShwSttmtColmn")
                                Else
                                    vboolcampngShowStatementAccountsColumns = False
                                End If
                                vintstep = 81
                                If odbcReader2("SttmtAccByEml").ToString <> "" Then
                                    vboolcampngEnabledStatementbyEmail = odbcReader2("SttmtAccByEml")
                                Else
                                    vboolcampngEnabledStatementbyEmail = False
                                End If
                                vintstep = 82
                                If odbcReader2("SttmtAccByFx").ToString <> "" Then
                                    vboolcampngEnabledStatementbyFax = odbcReader2("SttmtAccByFx")
                                Else
                                    vboolcampngEnabledStatementbyFax = False
                                End If
                                vintstep = 83
                                If odbcReader2("EnbldBdngDisp").ToString <> "" Then
                                    vboolcampngEnabledBindingDisposition = odbcReader2("EnbldBdngDisp")
                                Else
                                    vboolcampngEnabledBindingDisposition = False
                                End If
                                vintstep = 84
                                If odbcReader2("EnbldTzneDler").ToString <> "" Then
                                    vboolEnabledTimeZoneDialingCampaign = odbcReader2("EnbldTzneDler")
                                Else
                                    vboolEnabledTimeZoneDialingCampaign = False
                                End If
                                vintstep = 85
                                If odbcReader2("EnbldChkPhDled").ToString <> "" Then
                                    vboolEncalbedCheckIfPhoneDialedToday = odbcReader2("EnbldChkPhDled")
                                Else
                                    vboolEncalbedCheckIfPhoneDialedToday = False
                                End If
                                vintstep = 86
                                If odbcReader2("EnbldChkPhDled").ToString <> "" Then
                                    vboolEncalbedCheckIfPhoneDialedToday = odbcReader2("EnbldChkPhDled")
                                Else
                                    vboolEncalbedCheckIfPhoneDialedToday = False
                                End If
                                vintstep = 87
                                If odbcReader2("acdSkllDflt").ToString <> "" Then
                                    vstrDefaultAcdSkillSetCallRouting = odbcReader2("acdSkllDflt").ToString.Trim
                                Else
                                    vstrDefaultAcdSkillSetCallRouting = ""
                                End If
                                ' Only 1 triggers the default skill step; a blank column gives 0.
                                If odbcReader2("EnbldAcdDflt").ToString <> "" Then
                                    ' The switch ends with the last row's value. A last row with a
                                    ' blank column resets it to 0 even when an earlier row held 1,
                                    ' and the default skill step then does not run.
                                    vintEnabledDefaultAcdSkillSet = odbcReader2("EnbldAcdDflt")
                                Else
                                    vintEnabledDefaultAcdSkillSet = 0
                                End If

                                vintstep = 130
                                If odbcReader2("EnbldWpTm").ToString <> "" Then
                                    m_vboolAgentWrapupTimeEnabledCampaign = odbcReader2("EnbldWpTm")
                                Else
                                    m_vboolAgentWrapupTimeEnabledCampaign = False
                                End If
                                vintstep = 131
                                If odbcReader2("EnbldLgQu").ToString <> "" Then
                                    m_vboolLogAgentIntoQueueEnabledCampaign = odbcReader2("EnbldLgQu")
                                Else
                                    m_vboolLogAgentIntoQueueEnabledCampaign = False
                                End If
                                vintstep = 132
                                vintstep = 133
                                If odbcReader2("EnbldBKTm").ToString <> "" Then
                                    m_vboolAgentAutoBreakTimeEnabledCampaign = odbcReader2("EnbldBKTm")
                                Else
                                    m_vboolAgentAutoBreakTimeEnabledCampaign = False
                                End If
                                vintstep = 134
                                If odbcReader2("EnbldNbkTm").ToString <> "" Then
                                    m_vboolAgentNotifyAutoBreakTimeEnabledCampaign = odbcReader2("EnbldNbkTm")
                                Else
                                    m_vboolAgentNotifyAutoBreakTimeEnabledCampaign = False
                                End If
                                vintstep = 135
                                If odbcReader2("cntTmNbk").ToString <> "" Then
                                    m_vLongAgentCounterNotifyAutoBreakTimeCampaign = odbcReader2("cntTmNbk")
                                Else
                                    m_vLongAgentCounterNotifyAutoBreakTimeCampaign = 0
                                End If
                                vintstep = 136
                                ' With several rows, the wrap-up time kept is the last row's
                                ' value, or 0 when that row leaves it blank.
                                If odbcReader2("WrpTm").ToString <> "" Then
                                    m_vlongAgentWrapupTime = odbcReader2("WrpTm")
                                Else
                                    m_vlongAgentWrapupTime = 0
                                End If
                                vintstep = 137
                                If odbcReader2("EnbldKy").ToString <> "" Then
                                    m_vboolAgentWrapupTimeEnabledParams = odbcReader2("EnbldKy")
                                Else
                                    m_vboolAgentWrapupTimeEnabledParams = False
                                End If
                                vintstep = 138
                                If odbcReader2("WrpKy").ToString <> "" Then
                                    m_vlongAgentWrapupTimeParam = odbcReader2("WrpKy")
                                Else
                                    m_vlongAgentWrapupTimeParam = ""
                                End If
                                vintstep = 139
                                If odbcReader2("WrpKy2").ToString <> "" Then
                                    m_vlongAgentWrapupTimeParam2 = odbcReader2("WrpKy2")
                                Else
                                    m_vlongAgentWrapupTimeParam2 = ""
                                End If
                            Loop
                        End If


                        ' The connection is closed on success as well as in the Catch, so the next
                        ' call can Open the same shared connection.
                        ModuloConexion.sqlConncnConEvviTix.Close()
                    Catch ex As Exception
                        ' Failures in this branch are neither shown nor logged. Fields assigned
                        ' before the failure keep their new values, and the rest keep the values
                        ' from before the call.
                        ModuloConexion.sqlConncnConEvviTix.Close()
                    End Try
                End If
            Else
                ' OLE DB uses positional ? markers, which the value added below fills. The name
                ' given to AddWithValue is not used for binding. Because the query selects every
                ' column of dtcfCmpg35100, each column read below must exist in that table under
                ' exactly the name used here.
                mystrSQL = "Select * from dtcfCmpg35100 where Cmpng = ?"

                ' This Try covers only the connection constructor. On failure it logs, and the
                ' method goes on to build the command.
                Try
                    ' A new connection replaces whatever the shared field held, on every call. If
                    ' the constructor throws, for example on a malformed connection string, the
                    ' failure is logged. The command below is then built on the connection the
                    ' field held before, and that connection is opened and used for this lookup.
                    ModuloConexion.OledbConnEvviTix1 = New OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                Catch ex As Exception
                    ' The same text is logged by all three log calls in this method, so only the
                    ' appended error description tells them apart. This one appends
                    ' Err.Description; the other two append ex.Message.
                    Modgrl.WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description)
                End Try

                ' The command is bound to whatever object the shared field holds at this moment,
                ' which is the new connection when the constructor succeeded.
                Dim oledbcmd As New OleDbCommand(mystrSQL, ModuloConexion.OledbConnEvviTix1)
                ' Text is also the default command type; the query runs as written with its single
                ' ? marker.
                oledbcmd.CommandType = CommandType.Text
                ' The name is trimmed and uppercased the same way as in the other two branches, so
                ' all three look up one key.
                oledbcmd.Parameters.AddWithValue("?", scfCampaing.Trim.ToUpper)

                Try
                    ' Open throws if the connection in the shared field is already open. The Catch
                    ' below then closes it and logs, and no setting changes.
                    ModuloConexion.OledbConnEvviTix1.Open()

                    ' Whether letter case matters when Cmpng is compared with the uppercased name
                    ' is decided by the database. The uppercasing only makes the key the same as
                    ' in the other two branches.
                    OleDbReader12 = oledbcmd.ExecuteReader()
                    vintstep = 4
                    ' No matching row leaves every setting from before, the same as in the
                    ' stored-procedure branch.
                    If OleDbReader12.HasRows = True Then
                        vintstep = 9
                        ' All matching rows are applied in order. For fields that reset when
                        ' blank, the last row wins.
                        Do While OleDbReader12.Read()

                            ' The blank-means-reset convention of the other branches applies
                            ' unchanged here.
                            If OleDbReader12("DispAgRes").ToString <> "" Then
                                ' If the table holds two rows for this campaign, one with RnFrm
                                ' set and a later one with RnFrm blank, the form launch ends off.
                                ' "Later" means in the order the reader returns the rows.
                                varDisplayAgentScreen = OleDbReader12("DispAgRes")
                            Else
                                varDisplayAgentScreen = False
                            End If
                            vintstep = 4
                            If OleDbReader12("DispAgTit").ToString <> "" Then
                                varDisplayAgentScreenTitle = OleDbReader12("DispAgTit")
                            Else
                                varDisplayAgentScreenTitle = ""
                            End If
                            vintstep = 5
                            If OleDbReader12("DispAgOptSc").ToString <> "" Then
                                varDisplayAgentScreenOption = OleDbReader12("DispAgOptSc")
                            Else
                                varDisplayAgentScreenOption = ""
                            End If
                            vintstep = 6
                            If OleDbReader12("RnFrm").ToString <> "" Then
                                EvviTixVariables.varRunFormCampaingOnDialer = OleDbReader12("RnFrm")
                            Else
                                EvviTixVariables.varRunFormCampaingOnDialer = False
                            End If
                            vintstep = 7
                            If OleDbReader12("FrmNm").ToString <> "" Then
                                EvviTixVariables.varFormCampaingRunningDialer = OleDbReader12("FrmNm")
                            Else
                                EvviTixVariables.varFormCampaingRunningDialer = ""
                            End If
                            vintstep = 8
                            If OleDbReader12("RnHttp").ToString <> "" Then
                                EvviTixVariables.varRunHttpCampaingOnDialer = OleDbReader12("RnHttp")
                            Else
                                EvviTixVariables.varRunHttpCampaingOnDialer = False
                            End If
                            vintstep = 9
                            If OleDbReader12("HttpSte").ToString <> "" Then
                                EvviTixVariables.varHttpCampaingRunningDialer = OleDbReader12("HttpSte")
                            Else
                                EvviTixVariables.varHttpCampaingRunningDialer = ""
                            End If
                            vintstep = 10
                            If OleDbReader12("RnXls").ToString <> "" Then
                                EvviTixVariables.varRunXlsWsheetCampaingOnDialer = OleDbReader12("RnXls")
                            Else
                                EvviTixVariables.varRunXlsWsheetCampaingOnDialer = False
                            End If
                            vintstep = 11
                            If OleDbReader12("XlsWshp").ToString <> "" Then
                                EvviTixVariables.varXlsWsheetCampaingRunningDialer = OleDbReader12("XlsWshp")
                            Else
                                EvviTixVariables.varXlsWsheetCampaingRunningDialer = ""
                            End If
                            vintstep = 12
                            If OleDbReader12("RnWrd").ToString <> "" Then
                                EvviTixVariables.varRunWordDocCampaingOnDialer = OleDbReader12("RnWrd")
                            Else
                                EvviTixVariables.varRunWordDocCampaingOnDialer = False
                            End If
                            vintstep = 13
                            If OleDbReader12("WrdDc").ToString <> "" Then
                                EvviTixVariables.varWordDocCampaingRunningDialer = OleDbReader12("WrdDc")
                            Else
                                EvviTixVariables.varWordDocCampaingRunningDialer = ""
                            End If

                            vintstep = 14
                            If OleDbReader12("RnApp").ToString <> "" Then
                                EvviTixVariables.varRunAppCampaingOnDialer = OleDbReader12("RnApp")
                            Else
                                EvviTixVariables.varRunAppCampaingOnDialer = False
                            End If
                            vintstep = 15
                            If OleDbReader12("PatFilnm").ToString <> "" Then
                                EvviTixVariables.varAppPathFileCampaingRunningDialer = OleDbReader12("PatFilnm")
                            Else
                                EvviTixVariables.varAppPathFileCampaingRunningDialer = ""
                            End If


                            'Outboud fields
                            vintstep = 16
                            If OleDbReader12("RnFrmOut").ToString <> "" Then
                                EvviTixVariables.varRunFormCampaingOnDialerOut = OleDbReader12("RnFrmOut")
                            Else
                                EvviTixVariables.varRunFormCampaingOnDialerOut = False
                            End If
                            vintstep = 17
                            If OleDbReader12("FrmNmOut").ToString <> "" Then
                                EvviTixVariables.varFormCampaingRunningDialerOut = OleDbReader12("FrmNmOut")
                            Else
                                EvviTixVariables.varFormCampaingRunningDialerOut = ""
                            End If
                            vintstep = 18
                            If OleDbReader12("RnHttpOut").ToString <> "" Then
                                EvviTixVariables.varRunHttpCampaingOnDialerOut = OleDbReader12("RnHttpOut")
                            Else
                                EvviTixVariables.varRunHttpCampaingOnDialerOut = False
                            End If
                            vintstep = 19
                            If OleDbReader12("HttpSteOut").ToString <> "" Then
                                EvviTixVariables.varHttpCampaingRunningDialerOut = OleDbReader12("HttpSteOut")
                            Else
                                EvviTixVariables.varHttpCampaingRunningDialerOut = ""
                            End If
                            vintstep = 20
                            If OleDbReader12("RnXlsOut").ToString <> "" Then
                                EvviTixVariables.varRunXlsWsheetCampaingOnDialerOut = OleDbReader12("RnXlsOut")
                            Else
                                EvviTixVariables.varRunXlsWsheetCampaingOnDialerOut = False
                            End If
                            vintstep = 21
                            If OleDbReader12("XlsWshpOut").ToString <> "" Then
                                EvviTixVariables.varXlsWsheetCampaingRunningDialerOut = OleDbReader12("XlsWshpOut")
                            Else
                                EvviTixVariables.varXlsWsheetCampaingRunningDialerOut = ""
                            End If
                            vintstep = 22
                            If OleDbReader12("RnWrdOut").ToString <> "" Then
                                EvviTixVariables.varRunWordDocCampaingOnDialerOut = OleDbReader12("RnWrdOut")
                            Else
                                EvviTixVariables.varRunWordDocCampaingOnDialerOut = False
                            End If
                            vintstep = 23
                            If OleDbReader12("WrdDcOut").ToString <> "" Then
                                EvviTixVariables.varWordDocCampaingRunningDialerOut = OleDbReader12("WrdDcOut")
                            Else
                                EvviTixVariables.varWordDocCampaingRunningDialerOut = ""
                            End If

                            vintstep = 24
                            If OleDbReader12("RnAppOut").ToString <> "" Then
                                EvviTixVariables.varRunAppCampaingOnDialerOut = OleDbReader12("RnAppOut")
                            Else
                                EvviTixVariables.varRunAppCampaingOnDialerOut = False
                            End If
                            vintstep = 25
                            If OleDbReader12("PatFilnmOut").ToString <> "" Then
                                EvviTixVariables.varAppPathFileCampaingRunningDialerOut = OleDbReader12("PatFilnmOut")
                            Else
                                EvviTixVariables.varAppPathFileCampaingRunningDialerOut = ""
                            End If
                            vintstep = 26
                            ' As in the other branches, the status, station client and agent
                            ' result layout columns keep earlier values when blank.
                            If OleDbReader12("frmsttusTblnmHstry").ToString <> "" Then
                                ' The query has no ORDER BY. Which row is read last, and so which
                                ' non-blank layout value survives, follows the order the database
                                ' returns.
                                EvviTixVariables.gvfrmSttusCampaingHistoryTalbleName = OleDbReader12("frmsttusTblnmHstry").ToString.Trim
                            End If
                            vintstep = 27
                            If OleDbReader12("frmsttusDplyFlds").ToString <> "" Then
                                EvviTixVariables.gvfrmSttusCampaingHistoryDisplayFields = OleDbReader12("frmsttusDplyFlds").ToString.Trim
                            End If
                            vintstep = 28
                            If OleDbReader12("frmsttusRlFlds").ToString <> "" Then
                                EvviTixVariables.gvfrmSttusCampaingHistoryRealFields = OleDbReader12("frmsttusRlFlds").ToString.Trim
                            End If
                            vintstep = 29
                            If OleDbReader12("frmsttusLenFlds").ToString <> "" Then
                                EvviTixVariables.gvfrmSttusCampaingHistoryLenghtFields = OleDbReader12("frmsttusLenFlds").ToString.Trim
                            End If
                            vintstep = 30
                            If OleDbReader12("frmsttusPosFlds").ToString <> "" Then
                                EvviTixVariables.gvfrmSttusCampaingHistoryPositionFields = OleDbReader12("frmsttusPosFlds").ToString.Trim
                            End If
                            vintstep = 31
                            If OleDbReader12("frmsttusFldsCnt").ToString <> "" Then
                                If OleDbReader12("frmsttusFldsCnt") <> "" Then
                                    EvviTixVariables.gvfrmSttusCampaingHistoryQtyCols = OleDbReader12("frmsttusFldsCnt").ToString.Trim
                                Else
                                    EvviTixVariables.gvfrmSttusCampaingHistoryQtyCols = 0
                                End If
                            End If
                            vintstep = 32
                            If OleDbReader12("frmsttusDtIn").ToString <> "" Then
                                EvviTixVariables.gvfrmSttusCampaingHistoryStartFromDate = OleDbReader12("frmsttusDtIn").ToString.Trim
                            End If
                            vintstep = 33
                            'Station client 
                            If OleDbReader12("frmCltTblnmHstry").ToString <> "" Then
                                EvviTixVariables.gvfrmClientCampaingStationTalbleName = OleDbReader12("frmCltTblnmHstry").ToString.Trim
                            End If
                            vintstep = 34
                            If OleDbReader12("frmCltDplyFlds").ToString <> "" Then
                                EvviTixVariables.gvfrmClientCampaingStationDisplayFields = OleDbReader12("frmCltDplyFlds").ToString.Trim
                            End If
                            vintstep = 35
                            If OleDbReader12("frmCltRlFlds").ToString <> "" Then
                                EvviTixVariables.gvfrmClientCampaingStationRealFields = OleDbReader12("frmCltRlFlds").ToString.Trim
                            End If
                            vintstep = 36
                            If OleDbReader12("frmCltLenFlds").ToString <> "" Then
                                EvviTixVariables.gvfrmClientCampaingStationLenghtFields = OleDbReader12("frmCltLenFlds").ToString.Trim
                            End If
                            vintstep = 37
                            If OleDbReader12("frmCltPosFlds").ToString <> "" Then
                                EvviTixVariables.gvfrmClientCampaingStationPositionFields = OleDbReader12("frmCltPosFlds").ToString.Trim
                            End If
                            vintstep = 38
                            ' A count made only of spaces sets 0 here, which turns off the station
                            ' client layout in the test at the end.
                            If OleDbReader12("frmCltFldsCnt").ToString <> "" Then
                                If OleDbReader12("frmCltFldsCnt").ToString.Trim <> "" Then
                                    EvviTixVariables.gvfrmClientCampaingStationQtyCols = OleDbReader12("frmCltFldsCnt").ToString.Trim
                                Else
                                    EvviTixVariables.gvfrmClientCampaingStationQtyCols = 0
                                End If
                            End If
                            vintstep = 39
                            If OleDbReader12("frmCltDtIn").ToString <> "" Then
                                EvviTixVariables.gvfrmClientCampaingStationStartFromDate = OleDbReader12("frmCltDtIn").ToString.Trim
                            End If
                            vintstep = 40
                            'Agent Result
                            If OleDbReader12("frmARsulTblnmHstry").ToString <> "" Then
                                EvviTixVariables.gvfrmAgentCampaingResultTalbleName = OleDbReader12("frmARsulTblnmHstry").ToString.Trim
                            End If
                            ' The step numbers from the status block are reused here as well.
                            vintstep = 27
                            If OleDbReader12("frmARsulDplyFlds").ToString <> "" Then
                                EvviTixVariables.gvfrmAgentCampaingResultDisplayFields = OleDbReader12("frmARsulDplyFlds").ToString.Trim
                            End If
                            vintstep = 28
                            If OleDbReader12("frmARsulRlFlds").ToString <> "" Then
                                EvviTixVariables.gvfrmAgentCampaingResultRealFields = OleDbReader12("frmARsulRlFlds").ToString.Trim
                            End If
                            vintstep = 29
                            If OleDbReader12("frmARsulLenFlds").ToString <> "" Then
                                EvviTixVariables.gvfrmAgentCampaingResultLenghtFields = OleDbReader12("frmARsulLenFlds").ToString.Trim
                            End If
                            vintstep = 30
                            If OleDbReader12("frmARsulPosFlds").ToString <> "" Then
                                EvviTixVariables.gvfrmAgentCampaingResultPositionFields = OleDbReader12("frmARsulPosFlds").ToString.Trim
                            End If
                            vintstep = 31
                            If OleDbReader12("frmARsulFldsCnt").ToString <> "" Then
                                If OleDbReader12("frmARsulFldsCnt") <> "" Then
                                    EvviTixVariables.gvfrmAgentCampaingResultQtyCols = OleDbReader12("frmARsulFldsCnt").ToString.Trim
                                Else
                                    EvviTixVariables.gvfrmAgentCampaingResultQtyCols = 0
                                End If
                            End If
                            vintstep = 32
                            If OleDbReader12("frmARsulDtIn").ToString <> "" Then
                                EvviTixVariables.gvfrmAgentCampaingResultStartFromDate = OleDbReader12("frmARsulDtIn").ToString.Trim
                            End If
                            vintstep = 33
                            If OleDbReader12("SttusEvlCmpngRsult").ToString <> "" Then
                                EvviTixVariables.gvfrmAgentCampaingResultStatusToEvaluateInTotals = OleDbReader12("SttusEvlCmpngRsult").ToString.Trim
                            Else
                                EvviTixVariables.gvfrmAgentCampaingResultStatusToEvaluateInTotals = ""
                            End If
                            If OleDbReader12("IdScrptngIn").ToString <> "" Then
                                EvviTixVariables.vstrCampaignScriptIdInBound = OleDbReader12("IdScrptngIn").ToString.Trim
                            Else
                                EvviTixVariables.vstrCampaignScriptIdInBound = ""
                            End If
                            If OleDbReader12("IdScrptngOut").ToString <> "" Then
                                EvviTixVariables.vstrCampaignScriptIdOutBound = OleDbReader12("IdScrptngOut").ToString.Trim
                            Else
                                EvviTixVariables.vstrCampaignScriptIdOutBound = ""
                            End If
                            If OleDbReader12("DsScrptngIn").ToString <> "" Then
                                EvviTixVariables.vstrCampaignScriptDescriptionInBound = OleDbReader12("DsScrptngIn").ToString.Trim
                            Else
                                EvviTixVariables.vstrCampaignScriptDescriptionInBound = ""
                            End If
                            If OleDbReader12("DsScrptngOut").ToString <> "" Then
                                EvviTixVariables.vstrCampaignScriptDescriptionOutBound = OleDbReader12("DsScrptngOut").ToString.Trim
                            Else
                                EvviTixVariables.vstrCampaignScriptDescriptionOutBound = ""
                            End If
                            If OleDbReader12("ScrptngOnIn").ToString <> "" Then
                                EvviTixVariables.vboolActivateCampaignScriptInBound = OleDbReader12("ScrptngOnIn")
                            Else
                                EvviTixVariables.vboolActivateCampaignScriptInBound = False
                            End If
                            If OleDbReader12("ScrptngOnOut").ToString <> "" Then
                                EvviTixVariables.vboolActivateCampaignScriptOutBound = OleDbReader12("ScrptngOnOut")
                            Else
                                EvviTixVariables.vboolActivateCampaignScriptOutBound = False
                            End If


                            vintstep = 38
                            If OleDbReader12("IdSrvyIn").ToString <> "" Then
                                EvviTixVariables.vstrCampaignSurveyIdInBound = OleDbReader12("IdSrvyIn").ToString.Trim
                            Else
                                EvviTixVariables.vstrCampaignSurveyIdInBound = ""
                            End If
                            If OleDbReader12("IdSrvyOut").ToString <> "" Then
                                EvviTixVariables.vstrCampaignSurveyIdOutBound = OleDbReader12("IdSrvyOut").ToString.Trim
                            Else
                                EvviTixVariables.vstrCampaignSurveyIdOutBound = ""
                            End If
                            If OleDbReader12("DsSrvyIn").ToString <> "" Then
                                EvviTixVariables.vstrCampaignSurveyDescriptionInBound = OleDbReader12("DsSrvyIn").ToString.Trim
                            Else
                                EvviTixVariables.vstrCampaignSurveyDescriptionInBound = ""
                            End If
                            If OleDbReader12("DsSrvyOut").ToString <> "" Then
                                EvviTixVariables.vstrCampaignSurveyDescriptionOutBound = OleDbReader12("DsSrvyOut").ToString.Trim
                            Else
                                EvviTixVariables.vstrCampaignSurveyDescriptionOutBound = ""
                            End If
                            If OleDbReader12("SrvyOnIn").ToString <> "" Then
                                EvviTixVariables.vboolActivateCampaignSurveyInBound = OleDbReader12("SrvyOnIn")
                            Else
                                EvviTixVariables.vboolActivateCampaignSurveyInBound = False
                            End If
                            If OleDbReader12("SrvyOnOut").ToString <> "" Then
                                EvviTixVariables.vboolActivateCampaignSurveyOutBound = OleDbReader12("SrvyOnOut")
                            Else
                                EvviTixVariables.vboolActivateCampaignSurveyOutBound = False
                            End If
                            If OleDbReader12("SrvResltIdIn").ToString <> "" Then
                                EvviTixVariables.vstrCampaignSurveyIdResultInBound = OleDbReader12("SrvResltIdIn")
                            Else
                                EvviTixVariables.vstrCampaignSurveyIdResultInBound = ""
                            End If
                            vintstep = 48
                            If OleDbReader12("SrvResltIdOut").ToString <> "" Then
                                EvviTixVariables.vstrCampaignSurveyIdResultOutBound = OleDbReader12("SrvResltIdOut")
                            Else
                                EvviTixVariables.vstrCampaignSurveyIdResultOutBound = ""
                            End If
                            ' The survey dates keep earlier values when blank, as in the other
                            ' branches.
                            If OleDbReader12("DtStrtSrvyIn").ToString <> "" Then
                                EvviTixVariables.vdteAutoStartInitDateSurveyCampaignInbound = OleDbReader12("DtStrtSrvyIn")
                            End If
                            If OleDbReader12("DtEndSrvyIn").ToString <> "" Then
                                EvviTixVariables.vdteAutoStartEndDateSurveyCampaignInbound = OleDbReader12("DtEndSrvyIn")
                            End If
                            If OleDbReader12("DtStrtSrvyOut").ToString <> "" Then
                                EvviTixVariables.vdteAutoStartInitDateSurveyCampaignOutbound = OleDbReader12("DtStrtSrvyOut")
                            End If
                            If OleDbReader12("DtEndSrvyOut").ToString <> "" Then
                                EvviTixVariables.vdteAutoStartEndDateSurveyCampaignOutbound = OleDbReader12("DtEndSrvyOut")
                            End If
                            vintstep = 53
                            If OleDbReader12("frmsttusStrtup").ToString <> "" Then
                                EvviTixVariables.vboolStartUpStatusOn = OleDbReader12("frmsttusStrtup")
                            Else
                                EvviTixVariables.vboolStartUpStatusOn = ""
                            End If
                            If OleDbReader12("ctrlfltr1").ToString <> "" Then
                                EvviTixVariables.vgboolgCtrlFilterCampaignOnDialer1 = OleDbReader12("ctrlfltr1")
                            End If
                            If OleDbReader12("ctrlfltr2").ToString <> "" Then
                                EvviTixVariables.vgboolgCtrlFilterCampaignOnDialer2 = OleDbReader12("ctrlfltr2")
                            End If
                            If OleDbReader12("Prfle").ToString <> "" Then
                                vboolProfileCampaign = OleDbReader12("Prfle")
                            End If
                            vintstep = 59
                            If OleDbReader12("ctrlfltrDtl1").ToString <> "" Then
                                vboolcampngEnabledCustomFilterDetails = OleDbReader12("ctrlfltrDtl1")
                            End If
                            vintstep = 60
                            If OleDbReader12("idtfltrdfult").ToString <> "" Then
                                vintcampngDefaultDateFilterDetails = OleDbReader12("idtfltrdfult")
                            End If
                            vintstep = 61
                            If OleDbReader12("dtlClmnTtOn1").ToString <> "" Then
                                vboolcampngEnabledDetailTotalizedColumn1 = OleDbReader12("dtlClmnTtOn1")
                            Else
                                vboolcampngEnabledDetailTotalizedColumn1 = False
                            End If
                            vintstep = 62
                            If OleDbReader12("dtlClmnTtOn2").ToString <> "" Then
                                vboolcampngEnabledDetailTotalizedColumn2 = OleDbReader12("dtlClmnTtOn2")
                            Else
                                vboolcampngEnabledDetailTotalizedColumn2 = False
                            End If
                            vintstep = 63
                            If OleDbReader12("dtlClmnTtOn3").ToString <> "" Then
                                vboolcampngEnabledDetailTotalizedColumn3 = OleDbReader12("dtlClmnTtOn3")
                            Else
                                vboolcampngEnabledDetailTotalizedColumn3 = False
                            End If
                            vintstep = 64
                            If OleDbReader12("dtlClmnTtTp1").ToString <> "" Then
                                vintcampngTypeDetailTotalizedColumn1 = OleDbReader12("dtlClmnTtTp1")
                            End If
                            vintstep = 65
                            If OleDbReader12("dtlClmnTtFld1").ToString <> "" Then
                                vstrcampngFieldNameDetailTotalizedColumn1 = OleDbReader12("dtlClmnTtFld1").ToString.Trim
                            End If
                            vintstep = 66
                            If OleDbReader12("dtlClmnTtTp2").ToString <> "" Then
                                vintcampngTypeDetailTotalizedColumn2 = OleDbReader12("dtlClmnTtTp2")
                            End If
                            vintstep = 67
                            If OleDbReader12("dtlClmnTtFld2").ToString <> "" Then
                                vstrcampngFieldNameDetailTotalizedColumn2 = Trim(OleDbReader12("dtlClmnTtFld2"))
                            End If
                            vintstep = 68
                            If OleDbReader12("dtlClmnTtTp3").ToString <> "" Then
                                vintcampngTypeDetailTotalizedColumn3 = OleDbReader12("dtlClmnTtTp3")
                            End If
                            vintstep = 69
                            If OleDbReader12("dtlClmnTtFld3").ToString <> "" Then
                                vstrcampngFieldNameDetailTotalizedColumn3 = OleDbReader12("dtlClmnTtFld3").ToString.Trim
                            End If
                            vintstep = 70
                            If OleDbReader12("dtlClmnTtCpton1").ToString <> "" Then
                                vstrcampngCaptionDetailTotalizedColumn1 = OleDbReader12("dtlClmnTtCpton1").ToString.Trim
                            End If
                            vintstep = 71
                            If OleDbReader12("dtlClmnTtCpton2").ToString <> "" Then
                                vstrcampngCaptionDetailTotalizedColumn2 = OleDbReader12("dtlClmnTtCpton2").ToString.Trim
                            End If
                            vintstep = 72
                            If OleDbReader12("dtlClmnTtCpton3").ToString <> "" Then
                                vstrcampngCaptionDetailTotalizedColumn3 = OleDbReader12("dtlClmnTtCpton3").ToString.Trim
                            End If
                            vintstep = 71
                            If OleDbReader12("dtClmnTtDtFltrTp1").ToString <> "" Then
                                vstrcampngDateFilterDetailColumnTot1 = OleDbReader12("dtClmnTtDtFltrTp1").ToString.Trim
                            End If
                            vintstep = 72
                            If OleDbReader12("dtClmnTtDtFltrTp2").ToString <> "" Then
                                vstrcampngDateFilterDetailColumnTot2 = OleDbReader12("dtClmnTtDtFltrTp2").ToString.Trim
                            End If
                            vintstep = 73
                            If OleDbReader12("dtClmnTtDtFltrTp3").ToString <> "" Then
                                vstrcampngDateFilterDetailColumnTot3 = OleDbReader12("dtClmnTtDtFltrTp3").ToString.Trim
                            End If

                            vintstep = 74
                            vintstep = 75
                            If OleDbReader12("DtlsTblFldLnk").ToString <> "" Then
                                vstrcampngDetailsFieldSelectedLinkingWith = OleDbReader12("DtlsTblFldLnk").ToString.Trim
                            End If
                            vintstep = 76
                            If OleDbReader12("CstmFltrLstOn").ToString <> "" Then
                                vboolcampngEnabledCustomListFilter = OleDbReader12("CstmFltrLstOn")
                            Else
                                vboolcampngEnabledCustomListFilter = False
                            End If
                            vintstep = 77
                            If OleDbReader12("VceMalOn").ToString <> "" Then
                                vboolcampngEnabledVoiceMailCampaign = OleDbReader12("VceMalOn")
                            Else
                                vboolcampngEnabledVoiceMailCampaign = False
                            End If

                            vintstep = 78
                            If OleDbReader12("PrdtvOn").ToString <> "" Then
                                vboolcampngEnabledPredictiveCampaign = OleDbReader12("PrdtvOn")
                            Else
                                vboolcampngEnabledPredictiveCampaign = False
                            End If
                            vintstep = 79
                            If OleDbReader12("SttmtAccnOpOn").ToString <> "" Then
                                vboolcampngEnabledStatementOptions = OleDbReader12("SttmtAccnOpOn")
                            Else
                                vboolcampngEnabledStatementOptions = False
                            End If
                            vintstep = 80
                            If OleDbReader12("ShwSttmtColmn").ToString <> "" Then
                                vboolcampngShowStatementAccountsColumns = OleDbReader12("ShwSttmtColmn")
                            Else
                                vboolcampngShowStatementAccountsColumns = False
                            End If
                            vintstep = 81
                            If OleDbReader12("SttmtAccByEml").ToString <> "" Then
                                vboolcampngEnabledStatementbyEmail = OleDbReader12("SttmtAccByEml")
                            Else
                                vboolcampngEnabledStatementbyEmail = False
                            End If
                            vintstep = 82
                            If OleDbReader12("SttmtAccByFx").ToString <> "" Then
                                vboolcampngEnabledStatementbyFax = OleDbReader12("SttmtAccByFx")
                            Else
                                vboolcampngEnabledStatementbyFax = False
                            End If
                            vintstep = 83
                            If OleDbReader12("EnbldBdngDisp").ToString <> "" Then
                                vboolcampngEnabledBindingDisposition = OleDbReader12("EnbldBdngDisp")
                            Else
                                vboolcampngEnabledBindingDisposition = False
                            End If
                            vintstep = 84
                            If OleDbReader12("EnbldTzneDler").ToString <> "" Then
                                vboolEnabledTimeZoneDialingCampaign = OleDbReader12("EnbldTzneDler")
                            Else
                                vboolEnabledTimeZoneDialingCampaign = False
                            End If
                            vintstep = 85
                            If OleDbReader12("EnbldChkPhDled").ToString <> "" Then
                                vboolEncalbedCheckIfPhoneDialedToday = OleDbReader12("EnbldChkPhDled")
                            Else
                                vboolEncalbedCheckIfPhoneDialedToday = False
                            End If
                            vintstep = 86
                            If OleDbReader12("EnbldChkPhDled").ToString <> "" Then
                                vboolEncalbedCheckIfPhoneDialedToday = OleDbReader12("EnbldChkPhDled")
                            Else
                                vboolEncalbedCheckIfPhoneDialedToday = False
                            End If
                            vintstep = 87
                            If OleDbReader12("acdSkllDflt").ToString <> "" Then
                                vstrDefaultAcdSkillSetCallRouting = OleDbReader12("acdSkllDflt").ToString.Trim
                            Else
                                vstrDefaultAcdSkillSetCallRouting = ""
                            End If
                            ' Only 1 triggers the default skill step at the end of this method; a
                            ' blank column resets the switch to 0.
                            If OleDbReader12("EnbldAcdDflt").ToString <> "" Then
                                vintEnabledDefaultAcdSkillSet = OleDbReader12("EnbldAcdDflt")
                            Else
                                vintEnabledDefaultAcdSkillSet = 0
                            End If

                            vintstep = 130
                            If OleDbReader12("EnbldWpTm").ToString <> "" Then
                                m_vboolAgentWrapupTimeEnabledCampaign = OleDbReader12("EnbldWpTm")
                            Else
                                m_vboolAgentWrapupTimeEnabledCampaign = False
                            End If
                            vintstep = 131
                            If OleDbReader12("EnbldLgQu").ToString <> "" Then
                                m_vboolLogAgentIntoQueueEnabledCampaign = OleDbReader12("EnbldLgQu")
                            Else
                                m_vboolLogAgentIntoQueueEnabledCampaign = False
                            End If
                            vintstep = 132
                            vintstep = 133
                            If OleDbReader12("EnbldBKTm").ToString <> "" Then
                                m_vboolAgentAutoBreakTimeEnabledCampaign = OleDbReader12("EnbldBKTm")
                            Else
                                m_vboolAgentAutoBreakTimeEnabledCampaign = False
                            End If
                            vintstep = 134
                            If OleDbReader12("EnbldNbkTm").ToString <> "" Then
                                m_vboolAgentNotifyAutoBreakTimeEnabledCampaign = OleDbReader12("EnbldNbkTm")
                            Else
                                m_vboolAgentNotifyAutoBreakTimeEnabledCampaign = False
                            End If
                            vintstep = 135
                            If OleDbReader12("cntTmNbk").ToString <> "" Then
                                m_vLongAgentCounterNotifyAutoBreakTimeCampaign = OleDbReader12("cntTmNbk")
                            Else
                                m_vLongAgentCounterNotifyAutoBreakTimeCampaign = 0
                            End If
                            vintstep = 136
                            If OleDbReader12("WrpTm").ToString <> "" Then
                                m_vlongAgentWrapupTime = OleDbReader12("WrpTm")
                            Else
                                m_vlongAgentWrapupTime = 0
                            End If
                            vintstep = 137
                            If OleDbReader12("EnbldKy").ToString <> "" Then
                                m_vboolAgentWrapupTimeEnabledParams = OleDbReader12("EnbldKy")
                            Else
                                m_vboolAgentWrapupTimeEnabledParams = False
                            End If
                            vintstep = 138
                            If OleDbReader12("WrpKy").ToString <> "" Then
                                m_vlongAgentWrapupTimeParam = OleDbReader12("WrpKy")
                            Else
                                m_vlongAgentWrapupTimeParam = ""
                            End If
                            vintstep = 139
                            If OleDbReader12("WrpKy2").ToString <> "" Then
                                m_vlongAgentWrapupTimeParam2 = OleDbReader12("WrpKy2")
                            Else
                                m_vlongAgentWrapupTimeParam2 = ""
                            End If

                        Loop
                    End If

                    ' The connection is closed on the success path; the Catch closes it on
                    ' failure.
                    ModuloConexion.OledbConnEvviTix1.Close()
                Catch ex As Exception
                    ' Close runs before the log write, so the shared connection is closed even if
                    ' writing the log throws.
                    ModuloConexion.OledbConnEvviTix1.Close()
                    ' OLE DB failures go only to logAcd.log with the exception message; the agent
                    ' sees no message box.
                    Modgrl.WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)

                End Try

            End If
        Catch ex As Exception
            ' The outer handler only logs. It catches errors raised outside the inner Try blocks,
            ' such as creating the ODBC command or building the OLE DB command and its parameter.
            Modgrl.WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)


        End Try
        ' Station client columns are taken from the campaign only when all four layout strings are
        ' non-blank and the column count is not 0. Four non-blank strings with a count of 2 give
        ' True. The same strings with a count of 0, or with any one string blank, give False. This
        ' test runs after the Try, so it also runs after a failed or empty load and then judges
        ' the values left from before. Those layout columns have no reset when blank, so a
        ' campaign that leaves them empty keeps the previous campaign's decision.
        If EvviTixVariables.gvfrmClientCampaingStationDisplayFields <> "" And EvviTixVariables.gvfrmClientCampaingStationRealFields <> "" And EvviTixVariables.gvfrmClientCampaingStationLenghtFields <> "" And EvviTixVariables.gvfrmClientCampaingStationPositionFields <> "" And EvviTixVariables.gvfrmClientCampaingStationQtyCols <> 0 Then
            vBoolUseStationClientFieldsFromCampaingSettings = True
        Else
            vBoolUseStationClientFieldsFromCampaingSettings = False
        End If
        vintstep = 90
        ' The agent result layout follows the same rule. All four strings must be non-blank and
        ' the count non-zero. Its columns also keep earlier values when blank, so switching to a
        ' campaign with no agent result layout leaves this flag as the earlier campaign set it.
        If EvviTixVariables.gvfrmAgentCampaingResultDisplayFields <> "" And EvviTixVariables.gvfrmAgentCampaingResultRealFields <> "" And EvviTixVariables.gvfrmAgentCampaingResultLenghtFields <> "" And EvviTixVariables.gvfrmAgentCampaingResultPositionFields <> "" And EvviTixVariables.gvfrmAgentCampaingResultQtyCols <> 0 Then
            vBoolUseAgentResultFieldsFromCampaingSettings = True
        Else
            vBoolUseAgentResultFieldsFromCampaingSettings = False
        End If

        'Default skill set campaing
        If vintEnabledDefaultAcdSkillSet = 1 Then
            ' This runs only when vintEnabledDefaultAcdSkillSet is exactly 1. The skill name
            ' passed can be "" if a campaign sets the switch but leaves acdSkllDflt blank. After a
            ' failed or empty load, the switch and the name are those held before this call, so
            ' the previous campaign's default skill can be applied again.
            FindSkillSetMenuDefault(vstrDefaultAcdSkillSetCallRouting)
        End If
        vintstep = 91
    End Sub


#End Region
End Class
