' Clears the per-caller state held on the form, reduces caller phone numbers to digits and names
' to letters, and reads the dial plan table dtSpDpln92001 for the account held in
' vstrdataDialPlanSQLString. Each dial plan method runs the same lookup in one of two ways. When
' both SQL Server flags equal 1 it calls the ODBC stored procedure spGetSQLdtSpDpln92001 on the
' shared sqlConncnConEvviTix connection; otherwise it runs a parameterised OLE DB query on a new
' OledbConnEvviTix1 connection. It then walks the rows in the order they are returned.
' SetDialPlanParameters writes vglobalPhoneLenghtToDial, which ClearCallerPhoneNumber reads to
' decide whether to drop a leading 1, so it has to run before the phone is cleaned. Lookup errors
' are caught and appended to Logfile.txt in the current directory instead of being raised.
Imports System.Net.NetworkInformation
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports NAudio
Imports NAudio.Wave
Imports Microsoft.DirectX
Imports Microsoft.DirectX.AudioVideoPlayback
Imports System.Data.Odbc
Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

#Region "Declare Windows API Services related"
#End Region

#Region "Form variables - Find these Data if we are on edit Mode"

    'This variables are for open for New Client Calling Window and Clients Table Embeded on Form

    'This variables are to open any window on Invoices Classes 030, 3160, 6190, 91120 and >120

#End Region

#Region "Clear all Caller Variables"
    ''' <summary>
    ''' Resets the scalar "calling now" fields and, for the line selected in cboLineSel, the
    ''' matching slot of each per-line varPD array. Text fields become empty strings, and the five
    ''' aging amounts and their total become 0. A line must be selected, because SelectedIndex picks
    ''' the slot to clear. Other lines keep their slots, so their caller data survives this call.
    ''' </summary>
    Public Sub ClearVariableCallingNow()
        varPhoneClientCallingNow = ""
        varNameClientCallingNow = ""
        varAddressClientCallingNow = ""
        varStateClientCallingNow = ""
        varCityClientCallingNow = ""
        varZipCodeClientCallingNow = ""
        varStatusClientCallingNow = ""
        varGroupClientCallingNow = ""
        varNextDateToCallClientCallingNow = ""
        varLastDateToCallClientCallingNow = ""
        varLastDateOrderClientCallingNow = ""
        varLastItemOrderClientCallingNow = ""
        varLastRxOrderClientCallingNow = ""
        varLastStoreOrderClientCallingNow = ""
        varLastTrackIdOrderClientCallingNow = ""
        vvarClientAmount030CallingNow = 0
        vvarClientAmount3160CallingNow = 0
        vvarClientAmount6190CallingNow = 0
        vvarClientAmount91120CallingNow = 0
        vvarClientAmountm120CallingNow = 0
        vvarClientAmountTotalCallingNow = 0

        ' Each of the fifteen per-line arrays is cleared at the same index, so one line's fields
        ' stay in step. The amount fields above are not cleared per line here.
        varPDPhoneClientCallingNow(Me.cboLineSel.SelectedIndex) = ""
        varPDNameClientCallingNow(Me.cboLineSel.SelectedIndex) = ""
        varPDAddressClientCallingNow(Me.cboLineSel.SelectedIndex) = ""
        varPDStateClientCallingNow(Me.cboLineSel.SelectedIndex) = ""
        varPDCityClientCallingNow(Me.cboLineSel.SelectedIndex) = ""
        varPDZipCodeClientCallingNow(Me.cboLineSel.SelectedIndex) = ""
        varPDStatusClientCallingNow(Me.cboLineSel.SelectedIndex) = ""
        varPDGroupClientCallingNow(Me.cboLineSel.SelectedIndex) = ""
        varPDNextDateToCallClientCallingNow(Me.cboLineSel.SelectedIndex) = ""
        varPDLastDateToCallClientCallingNow(Me.cboLineSel.SelectedIndex) = ""
        varPDLastDateOrderClientCallingNow(Me.cboLineSel.SelectedIndex) = ""
        varPDLastItemOrderClientCallingNow(Me.cboLineSel.SelectedIndex) = ""
        varPDLastRxOrderClientCallingNow(Me.cboLineSel.SelectedIndex) = ""
        varPDLastStoreOrderClientCallingNow(Me.cboLineSel.SelectedIndex) = ""
        varPDLastTrackIdOrderClientCallingNow(Me.cboLineSel.SelectedIndex) = ""

    End Sub
#End Region

#Region " Procedure to Clear Caller Phone Number deleting any not numeric value - returns NOPHONE if no digit is left"
    ''' <summary>
    ''' Reduces a phone string to its digits, first dropping a leading 1 under the rule below. It
    ''' returns the marker NOPHONE when no digit remains, so callers test for that instead of an
    ''' empty string. ccpPhone must not be Nothing, since Trim is called on it.
    ''' </summary>
    Public Function ClearCallerPhoneNumber(ByVal ccpPhone As String) As String
        Dim strTmp As String
        Dim strCaracter As String
        Dim strNumber As String = ""
        Dim N As Integer = 0
        ClearCallerPhoneNumber = ""

        ' The 1 is removed only when vglobalPhoneLenghtToDial is positive and the trimmed raw
        ' text, punctuation included, is longer than it. With a length of 10, "1 (305) 555-1212"
        ' has 16 characters, so the 1 goes and the result is "3055551212". "1-305" has only 5
        ' characters, so it gives "1305". A value of -1 or 0, left after a dial plan miss, turns
        ' the removal off.
        If Microsoft.VisualBasic.Left(ccpPhone.Trim, 1) = "1" And ccpPhone.Trim.Length > vglobalPhoneLenghtToDial And vglobalPhoneLenghtToDial > 0 Then
            ccpPhone = Microsoft.VisualBasic.Right(ccpPhone.Trim, (ccpPhone.Trim.Length - 1))
        End If

        strTmp = ccpPhone.Trim
        ' Mid is 1-based, so N runs from 1 to Length. An empty or all-blank input skips the loop
        ' and ends as NOPHONE.
        For N = 1 To strTmp.Length
            strCaracter = Mid(strTmp, N, 1)
            ' Asc codes 48 to 57 are the characters 0 to 9, so spaces, dashes, brackets, plus
            ' signs and letters are all dropped.
            If Asc(strCaracter) > 47 And Asc(strCaracter) < 58 Then
                strNumber = strNumber + strCaracter
            End If
        Next

        If strNumber <> "" Then
            ClearCallerPhoneNumber = strNumber.Trim

        Else
            ' Reached for input such as "ext." or "--", where no digit survives the filter.
            ClearCallerPhoneNumber = "NOPHONE"
        End If
    End Function

#End Region

#Region " Procedure to Clear invalid char from Name keeping only letters - returns NONAME if no letter is left"
    ''' <summary>
    ''' Keeps only the ASCII letters of a name and drops spaces, digits, punctuation and accented
    ''' letters, so "Mary O'Neil" becomes "MaryONeil". It returns NONAME when no letter remains.
    ''' cicName must not be Nothing, since Trim is called on it.
    ''' </summary>
    Public Function ClearInvalidCharFromName(ByVal cicName As String) As String
        Dim strTmp As String
        Dim strCaracter As String
        Dim strName As String = ""
        Dim N As Integer = 0
        ClearInvalidCharFromName = ""

        strTmp = cicName.Trim
        For N = 1 To strTmp.Length
            strCaracter = Mid(strTmp, N, 1)
            ' Codes 65 to 90 are A to Z and 97 to 122 are a to z. The symbols in 91 to 96 fall
            ' outside both ranges and are dropped.
            If (Asc(strCaracter) > 64 And Asc(strCaracter) < 91) Or (Asc(strCaracter) > 96 And Asc(strCaracter) < 123) Then
                strName = strName + strCaracter
            End If
        Next

        If strName <> "" Then
            ClearInvalidCharFromName = strName.Trim
        Else
            ' Reached for input such as "123", "--" or an empty string.
            ClearInvalidCharFromName = "NONAME"
        End If

    End Function
#End Region

#Region " Check Dial Plan Rating For Inbound - or - Outbound Calls"

    ''' <summary>
    ''' Returns True when the dial plan for the account in vstrdataDialPlanSQLString has a row with
    ''' RtngDscn -1 whose sblng equals the trimmed length of sppNumberDialed. Only the length of the
    ''' number is tested, never its digits. Example: for "4021" (length 4) with rows (-1, sblng 10)
    ''' then (-1, sblng 4), the first row is passed over and the second returns True. No rows, no
    ''' match or a caught error all leave False.
    ''' </summary>
    Public Function CheckDialPlanInboundExtension(ByVal sppNumberDialed As String) As Boolean
        Dim vintCheckDialPlanInboundExtension As Integer = 0
        Dim vstrSentencia As String
        Dim readerDialSQL As System.Data.Odbc.OdbcDataReader
        Dim cmdDataDialSQL As System.Data.Odbc.OdbcCommand
        Dim cmdDataParamDialSQL As System.Data.Odbc.OdbcParameter
        Dim SQLDataDialSQL As OleDbDataReader
        Dim cmdAccessDialSQL As OleDbCommand
        Dim vintLenghtToDial As Integer
        Dim vintDialPlanSblngFONandFAXFind As Integer = 0

        vstrSentencia = ""
        ' This marker only records how far the lookup got: 2 started, 4 Access reader opened, 9
        ' rows returned, 12 a -1 row reached, 13 its length did not match.
        vintCheckDialPlanInboundExtension = 2
        ' The length is taken after Trim, so surrounding spaces do not count. sppNumberDialed must
        ' not be Nothing.
        vintLenghtToDial = sppNumberDialed.Trim.Length
        CheckDialPlanInboundExtension = False

        'Only if are working with full connections
        If (m_gvintWorkingStoreProc_SQLServer_Enabled = 1) And (m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then

            ' - DataReader is good here - it's just a select SQL Statement, nothing else...

            vstrSentencia = "{call spGetSQLdtSpDpln92001 (?)}"
            ' The ODBC call escape binds parameters by position, so the single parameter added
            ' below fills the one ? placeholder.
            cmdDataDialSQL = New System.Data.Odbc.OdbcCommand(vstrSentencia, sqlConncnConEvviTix)
            cmdDataDialSQL.CommandType = CommandType.StoredProcedure
            Try
                cmdDataParamDialSQL = cmdDataDialSQL.Parameters.Add("@AccNm", OdbcType.NVarChar, 60)
                cmdDataParamDialSQL.Value = vstrdataDialPlanSQLString.Trim
            Catch ex As Exception
                cmdDataDialSQL.Dispose()
                ' If the parameter cannot be added, the command is disposed and the jump skips the
                ' whole lookup. The function then returns False and nothing is logged.
                GoTo Err_DialPlanAnalizerInbound
            End Try
            Try
                ' sqlConncnConEvviTix is shared. It must be closed when this runs, or Open throws
                ' and the lookup is logged as failed with the result left False.
                sqlConncnConEvviTix.Open()
                readerDialSQL = cmdDataDialSQL.ExecuteReader()

                ' When no rows come back the loop is skipped and the result stays False.
                If readerDialSQL.HasRows = True Then
                    vintCheckDialPlanInboundExtension = 9
                    While readerDialSQL.Read                              'CHECK SBLNG
                        ' A DBNull RtngDscn turns into "" through ToString, so such rows are
                        ' skipped instead of being compared.
                        If Not String.IsNullOrEmpty(readerDialSQL("RtngDscn").ToString) Then
                            ' The column value is compared to -1 by late-bound conversion. Rows
                            ' with any other code, such as the 0 and 1 that SetDialPlanParameters
                            ' also handles, are ignored here.
                            Select Case readerDialSQL("RtngDscn")
                                Case Is = -1
                                    vintCheckDialPlanInboundExtension = 12

                                    If Not String.IsNullOrEmpty(readerDialSQL("sblng").ToString) Then
                                        ' Implicit conversion to Integer. A non-numeric sblng
                                        ' throws, lands in the catch below, is logged and leaves
                                        ' False.
                                        vintDialPlanSblngFONandFAXFind = readerDialSQL("sblng")
                                    Else
                                        vintDialPlanSblngFONandFAXFind = 0
                                    End If

                                    ' The first row whose length matches ends the scan. A mismatch
                                    ' keeps reading, so the result does not depend on the order of
                                    ' the -1 rows.
                                    If vintDialPlanSblngFONandFAXFind = vintLenghtToDial Then
                                        CheckDialPlanInboundExtension = True
                                        Exit While
                                    Else
                                        vintCheckDialPlanInboundExtension = 13
                                        'GO FOR NEXT ROW - CONTINUE
                                    End If
                            End Select
                        End If
                    End While
                End If
                sqlConncnConEvviTix.Close()

            Catch ex As Exception
                ' Closing in the catch too leaves the shared connection closed for the next
                ' lookup, even when Open or a read failed part way.
                sqlConncnConEvviTix.Close()
                ' Each path logs its own code, 840009 for ODBC and 840010 for Access, so the log
                ' shows which path failed.
                UpdateLog("Error 840009 " + ex.Message, CurDir.Trim + "\Logfile.txt")
            End Try

        Else
            'ACCESS LOGIC IS GOES HERE
            'ADO DR DOESN'T ALLOWS YOU TO PERFORMS OTHERS DML OPERATIONS ON THE SAME CONNECTION, SO
            'YOU MIGHT NEED TO OPEN A NEW CONNECTION FOR UPDATES AND ANOTHER CONNECTION FOR FETCH DATA VIA DataReaders
            sqlString = "Select * from dtSpDpln92001 where AccNm = ?"
            Try
                ' A new connection is created on every call and stored in the shared
                ' OledbConnEvviTix1 field, replacing the one it held before.
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception
            End Try
            ' The OLE DB provider binds parameters by position, so the name @AccNm is not used for
            ' matching and the single ? takes the value added next.
            cmdAccessDialSQL = New OleDbCommand(sqlString, OledbConnEvviTix1)
            cmdAccessDialSQL.CommandType = CommandType.Text
            cmdAccessDialSQL.Parameters.AddWithValue("@AccNm", vstrdataDialPlanSQLString.Trim)

            Try
                OledbConnEvviTix1.Open()
                ' Same table and filter as the stored procedure path, so both paths see the same
                ' rows and apply the same -1 rule below.
                SQLDataDialSQL = cmdAccessDialSQL.ExecuteReader()
                vintCheckDialPlanInboundExtension = 4
                If SQLDataDialSQL.HasRows = True Then
                    vintCheckDialPlanInboundExtension = 9
                    While SQLDataDialSQL.Read                              'CHECK SBLNG
                        If Not String.IsNullOrEmpty(SQLDataDialSQL("RtngDscn").ToString) Then
                            Select Case SQLDataDialSQL("RtngDscn")
                                Case Is = -1
                                    vintCheckDialPlanInboundExtension = 12

                                    If Not String.IsNullOrEmpty(SQLDataDialSQL("sblng").ToString) Then
                                        ' CInt gives the same result as the implicit conversion in
                                        ' the ODBC path, and a non-numeric value throws into the
                                        ' catch the same way.
                                        vintDialPlanSblngFONandFAXFind = CInt(SQLDataDialSQL("sblng"))
                                    Else
                                        vintDialPlanSblngFONandFAXFind = 0
                                    End If

                                    If vintDialPlanSblngFONandFAXFind = vintLenghtToDial Then
                                        CheckDialPlanInboundExtension = True
                                        Exit While
                                    Else
                                        vintCheckDialPlanInboundExtension = 13
                                        'GO FOR NEXT ROW - CONTINUE
                                    End If
                            End Select
                        End If
                    End While
                End If
                OledbConnEvviTix1.Close()
                SQLDataDialSQL.Close()
            Catch ex As Exception
                OledbConnEvviTix1.Close()
                ' An Open or read failure in the Access path is logged with code 840010, and the
                ' result stays False.
                UpdateLog("Error 840010 " + ex.Message, CurDir.Trim + "\Logfile.txt")
            End Try
        End If
        ' Exit Function keeps a normal run from falling into the label, which only receives the
        ' jump taken when the parameter setup fails.
        Exit Function

Err_DialPlanAnalizerInbound:
    End Function

    ''' <summary>
    ''' Returns the sblng of the first row with RtngDscn -1 for the account, without looking at any
    ''' number. It returns 0 when there is no such row, when that row's sblng is empty, or when the
    ''' lookup fails. Unlike CheckDialPlanInboundExtension it stops at the first -1 row. With rows
    ''' (-1, 7) then (-1, 10) it returns 7, while Check still accepts a 10-digit number through the
    ''' second row.
    ''' </summary>
    Public Function FindDialPlanInboundExtensionLen() As Integer
        Dim vintCheckFindDialPlanInboundExtensionLen As Integer = 0
        Dim vstrSentencia As String
        Dim readerDialSQL As System.Data.Odbc.OdbcDataReader
        Dim cmdDataDialSQL As System.Data.Odbc.OdbcCommand
        Dim cmdDataParamDialSQL As System.Data.Odbc.OdbcParameter
        Dim SQLDataDialSQL As OleDbDataReader
        Dim cmdAccessDialSQL As OleDbCommand
        Dim vintSblngFind As Integer = 0

        vstrSentencia = ""

        'Only if are working with full connections
        If (m_gvintWorkingStoreProc_SQLServer_Enabled = 1) And (m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then

            ' - DataReader is good here - it's just a select SQL Statement, nothing else...

            vstrSentencia = "{call spGetSQLdtSpDpln92001 (?)}"
            cmdDataDialSQL = New System.Data.Odbc.OdbcCommand(vstrSentencia, sqlConncnConEvviTix)
            cmdDataDialSQL.CommandType = CommandType.StoredProcedure
            Try
                cmdDataParamDialSQL = cmdDataDialSQL.Parameters.Add("@AccNm", OdbcType.NVarChar, 60)
                cmdDataParamDialSQL.Value = vstrdataDialPlanSQLString.Trim
            Catch ex As Exception
                cmdDataDialSQL.Dispose()
                ' On this jump the function returns its default of 0, with no log entry.
                GoTo Err_DialPlanFinderInbound
            End Try
            Try
                sqlConncnConEvviTix.Open()
                readerDialSQL = cmdDataDialSQL.ExecuteReader()

                If readerDialSQL.HasRows = True Then
                    ' Step marker with the same meanings as in CheckDialPlanInboundExtension: 4
                    ' Access reader opened, 9 rows, 12 a -1 row reached.
                    vintCheckFindDialPlanInboundExtensionLen = 9
                    While readerDialSQL.Read                              'CHECK SBLNG
                        If Not String.IsNullOrEmpty(readerDialSQL("RtngDscn").ToString) Then
                            Select Case readerDialSQL("RtngDscn")
                                Case Is = -1
                                    vintCheckFindDialPlanInboundExtensionLen = 12
                                    If Not String.IsNullOrEmpty(readerDialSQL("sblng").ToString) Then
                                        vintSblngFind = readerDialSQL("sblng")
                                    Else
                                        vintSblngFind = 0
                                    End If
                                    ' The value is set and the loop ends at once, so any later -1
                                    ' rows are never read.
                                    FindDialPlanInboundExtensionLen = vintSblngFind
                                    Exit While
                            End Select
                        End If
                    End While
                End If
                sqlConncnConEvviTix.Close()

            Catch ex As Exception
                ' The shared connection is closed on failure as well, so the next caller can open
                ' it.
                sqlConncnConEvviTix.Close()
                ' Codes 85009 for ODBC and 85010 for Access identify this method's failures in the
                ' log.
                UpdateLog("Error 85009 " + ex.Message, CurDir.Trim + "\Logfile.txt")
            End Try

        Else
            'ACCESS LOGIC IS GOES HERE
            'ADO DR DOESN'T ALLOWS YOU TO PERFORMS OTHERS DML OPERATIONS ON THE SAME CONNECTION, SO
            'YOU MIGHT NEED TO OPEN A NEW CONNECTION FOR UPDATES AND ANOTHER CONNECTION FOR FETCH DATA VIA DataReaders
            sqlString = "Select * from dtSpDpln92001 where AccNm = ?"
            Try
                ' A new connection is made on each call, as in CheckDialPlanInboundExtension.
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception
            End Try
            cmdAccessDialSQL = New OleDbCommand(sqlString, OledbConnEvviTix1)
            cmdAccessDialSQL.CommandType = CommandType.Text
            cmdAccessDialSQL.Parameters.AddWithValue("@AccNm", vstrdataDialPlanSQLString.Trim)

            Try
                OledbConnEvviTix1.Open()
                SQLDataDialSQL = cmdAccessDialSQL.ExecuteReader()
                vintCheckFindDialPlanInboundExtensionLen = 4
                If SQLDataDialSQL.HasRows = True Then
                    vintCheckFindDialPlanInboundExtensionLen = 9
                    While SQLDataDialSQL.Read                              'CHECK SBLNG
                        If Not String.IsNullOrEmpty(SQLDataDialSQL("RtngDscn").ToString) Then
                            Select Case SQLDataDialSQL("RtngDscn")
                                Case Is = -1
                                    vintCheckFindDialPlanInboundExtensionLen = 12
                                    If Not String.IsNullOrEmpty(SQLDataDialSQL("sblng").ToString) Then
                                        ' Explicit CInt, matching the implicit conversion in the
                                        ' ODBC path.
                                        vintSblngFind = CInt(SQLDataDialSQL("sblng"))
                                    Else
                                        vintSblngFind = 0
                                    End If
                                    FindDialPlanInboundExtensionLen = vintSblngFind
                                    Exit While
                            End Select
                        End If
                    End While
                End If
                OledbConnEvviTix1.Close()
                SQLDataDialSQL.Close()
            Catch ex As Exception
                OledbConnEvviTix1.Close()
                UpdateLog("Error 85010 " + ex.Message, CurDir.Trim + "\Logfile.txt")
            End Try
        End If
        ' Normal completion exits here. The label below is reached only after a failed parameter
        ' setup.
        Exit Function

Err_DialPlanFinderInbound:
    End Function

    ''' <summary>
    ''' Picks the dial plan row for sppNumberDialed and stores its prefix in
    ''' strDialPlanPrefixToDial, its trunk in vstrDialPlanTrunkToDial and its expected length in
    ''' vglobalPhoneLenghtToDial. Rows are read in the order returned, and the first row that
    ''' matches wins under the rule set by its RtngDscn. Codes 0 and -1 match when sblng equals the
    ''' number's length. Code 1 matches when the number starts with rtng over lngrtng characters.
    ''' With no match the prefix and trunk stay empty and the length becomes -1.
    ''' </summary>
    Public Sub SetDialPlanParameters(ByVal sppNumberDialed As String)

        ' Local progress marker: 1 and 2 setup, 4 Access reader open, 9 rows found, 10 prefix
        ' compare, 12 a row code handled, 13 length mismatch, 18 storing results.
        Dim vglobalStepTroubleShoot As Integer = 0
        vglobalStepTroubleShoot = 1
        Dim vstrSentencia As String = ""
        Dim readerDialSQL As System.Data.Odbc.OdbcDataReader
        Dim SQLDataDialSQL As OleDbDataReader
        Dim cmdDataDialSQL As System.Data.Odbc.OdbcCommand
        Dim cmdAccessDialSQL As OleDbCommand
        Dim cmdDataParamDialSQL As System.Data.Odbc.OdbcParameter
        Dim vintLenghtToDial As Integer = -1
        Dim vintCheckDialPlanFinder As Integer = -1
        Dim vstrDialPlanPre As String = ""
        Dim varnumber_start As String
        Dim vstrDialPlanTrk As String = ""
        ' Starts at -1 and stays there unless a row matches, and the final assignment copies it to
        ' vglobalPhoneLenghtToDial.
        Dim vintPhoneLenghtToDial As Integer = -1
        Dim vintDialPlanLngrtng As Integer = 0
        Dim vstrDialPlanRtng As String = ""
        Dim vintDialPlanSblng As Integer = -1

        'To assign the trunk that will be use to make a calling

        strDialPlanPrefixToDial = ""
        ' Both outputs are cleared before the lookup, so a miss or a failure does not carry over
        ' the previous call's prefix or trunk.
        vstrDialPlanTrunkToDial = ""
        vstrDialPlanPre = ""
        vstrDialPlanTrk = ""
        vglobalStepTroubleShoot = 2
        vintLenghtToDial = sppNumberDialed.Trim.Length
        'Only if are working with full connections
        If (m_gvintWorkingStoreProc_SQLServer_Enabled = 1) And (m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then

            ' - DataReader is good here - it's just a select SQL Statement, nothing else...

            vstrSentencia = "{call spGetSQLdtSpDpln92001 (?)}"
            cmdDataDialSQL = New System.Data.Odbc.OdbcCommand(vstrSentencia, sqlConncnConEvviTix)
            cmdDataDialSQL.CommandType = CommandType.StoredProcedure
            Try
                cmdDataParamDialSQL = cmdDataDialSQL.Parameters.Add("@AccNm", OdbcType.NVarChar, 60)
                cmdDataParamDialSQL.Value = vstrdataDialPlanSQLString.Trim
            Catch ex As Exception
                cmdDataDialSQL.Dispose()
                ' Leaving here keeps the cleared prefix and trunk but skips the final assignment.
                ' vglobalPhoneLenghtToDial therefore keeps its value from the previous call.
                Exit Sub
            End Try
            Try
                sqlConncnConEvviTix.Open()
                readerDialSQL = cmdDataDialSQL.ExecuteReader()

                If readerDialSQL.HasRows = True Then
                    vglobalStepTroubleShoot = 9
                    While readerDialSQL.Read                              'CHECK SBLNG
                        If Not String.IsNullOrEmpty(readerDialSQL("RtngDscn").ToString) Then
                            Select Case readerDialSQL("RtngDscn")
                                ' Code 0 is a length-only match. On a match the stored length is
                                ' the number's own length, and pre and trk supply the prefix and
                                ' trunk.
                                Case Is = 0
                                    vglobalStepTroubleShoot = 12

                                    If Not String.IsNullOrEmpty(readerDialSQL("sblng").ToString) Then
                                        vintCheckDialPlanFinder = readerDialSQL("sblng")
                                    Else
                                        vintCheckDialPlanFinder = 0
                                    End If

                                    If vintCheckDialPlanFinder <> vintLenghtToDial Then
                                        'GO FOR NEXT ROW - CONTINUE
                                    Else
                                        vintPhoneLenghtToDial = vintLenghtToDial

                                        If Not String.IsNullOrEmpty(readerDialSQL("pre").ToString) Then
                                            vstrDialPlanPre = readerDialSQL("pre")
                                        Else
                                            vstrDialPlanPre = ""
                                        End If

                                        If Not String.IsNullOrEmpty(readerDialSQL("trk").ToString) Then
                                            vstrDialPlanTrk = readerDialSQL("trk")
                                        Else
                                            vstrDialPlanTrk = ""
                                        End If
                                        Exit While
                                    End If

                                ' Code 1 routes by leading digits. Example: number "3055551212"
                                ' with lngrtng 3, rtng "305", sblng 10, pre "9", trk "2" stores
                                ' prefix "9", trunk "2" and length 10.
                                Case Is = 1
                                    vglobalStepTroubleShoot = 12
                                    If Not String.IsNullOrEmpty(readerDialSQL("lngrtng").ToString) Then
                                        vintDialPlanLngrtng = readerDialSQL("lngrtng")
                                    Else
                                        vintDialPlanLngrtng = 0
                                    End If

                                    If Not String.IsNullOrEmpty(readerDialSQL("rtng").ToString) Then
                                        vstrDialPlanRtng = readerDialSQL("rtng")
                                    Else
                                        vstrDialPlanRtng = ""
                                    End If
                                    vglobalStepTroubleShoot = 10
                                    ' Left returns the whole string when lngrtng is longer than
                                    ' the number and "" when lngrtng is 0, so a row with lngrtng 0
                                    ' and a blank rtng matches any number. A negative lngrtng
                                    ' throws and ends in the catch.
                                    varnumber_start = Microsoft.VisualBasic.Left(sppNumberDialed.Trim, vintDialPlanLngrtng)
                                    If vstrDialPlanRtng.Trim <> varnumber_start.Trim Then
                                        'GO FOR NEXT ROW - CONTINUE
                                    Else
                                        vintPhoneLenghtToDial = vintLenghtToDial
                                        If Not String.IsNullOrEmpty(readerDialSQL("pre").ToString) Then
                                            vstrDialPlanPre = readerDialSQL("pre")
                                        Else
                                            vstrDialPlanPre = ""
                                        End If
                                        If Not String.IsNullOrEmpty(readerDialSQL("trk").ToString) Then
                                            vstrDialPlanTrk = readerDialSQL("trk")
                                        Else
                                            vstrDialPlanTrk = ""
                                        End If
                                        If Not String.IsNullOrEmpty(readerDialSQL("sblng").ToString) Then
                                            ' Here the stored length comes from the row's sblng,
                                            ' not from the number. An empty sblng gives 0, which
                                            ' turns off the leading-1 removal in
                                            ' ClearCallerPhoneNumber.
                                            vintPhoneLenghtToDial = readerDialSQL("sblng")
                                        Else
                                            vintPhoneLenghtToDial = 0
                                        End If
                                        Exit While
                                    End If

                                ' Code -1 uses the same test as code 0 and differs only in setting
                                ' marker 13 on a mismatch.
                                Case Is = -1                                            'CHECK SBLNG
                                    vglobalStepTroubleShoot = 12

                                    If Not String.IsNullOrEmpty(readerDialSQL("sblng").ToString) Then
                                        vintDialPlanSblng = CInt(readerDialSQL("sblng"))
                                    Else
                                        vintDialPlanSblng = 0
                                    End If

                                    If vintDialPlanSblng = vintLenghtToDial Then
                                        vintPhoneLenghtToDial = vintLenghtToDial
                                        If Not String.IsNullOrEmpty(readerDialSQL("pre").ToString) Then
                                            vstrDialPlanPre = readerDialSQL("pre")
                                        Else
                                            vstrDialPlanPre = ""
                                        End If
                                        If Not String.IsNullOrEmpty(readerDialSQL("trk").ToString) Then
                                            vstrDialPlanTrk = readerDialSQL("trk")
                                        Else
                                            vstrDialPlanTrk = ""
                                        End If
                                        Exit While
                                    Else
                                        vglobalStepTroubleShoot = 13
                                        'GO FOR NEXT ROW - CONTINUE
                                    End If
                            End Select
                        End If
                    End While
                End If
                sqlConncnConEvviTix.Close()

            Catch ex As Exception
                ' The shared connection is closed on failure too, so the next lookup can open it.
                sqlConncnConEvviTix.Close()
                ' Codes 86009 for ODBC and 86010 for Access mark this method's failures in the
                ' log.
                UpdateLog("Error 86009 " + ex.Message, CurDir.Trim + "\Logfile.txt")
            End Try
        Else
            'ACCESS LOGIC IS GOES HERE
            'ADO DR DOESN'T ALLOWS YOU TO PERFORMS OTHERS DML OPERATIONS ON THE SAME CONNECTION, SO
            'YOU MIGHT NEED TO OPEN A NEW CONNECTION FOR UPDATES AND ANOTHER CONNECTION FOR FETCH DATA VIA DataReaders
            sqlString = "Select * from dtSpDpln92001 where AccNm = ?"
            Try
                ' A new connection is made on each call, as in the two methods above.
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception
            End Try
            cmdAccessDialSQL = New OleDbCommand(sqlString, OledbConnEvviTix1)
            cmdAccessDialSQL.CommandType = CommandType.Text
            ' Positional binding: the single ? takes this trimmed account value.
            cmdAccessDialSQL.Parameters.AddWithValue("@AccNm", vstrdataDialPlanSQLString.Trim)

            Try
                OledbConnEvviTix1.Open()
                SQLDataDialSQL = cmdAccessDialSQL.ExecuteReader()
                vglobalStepTroubleShoot = 4
                If SQLDataDialSQL.HasRows = True Then
                    vglobalStepTroubleShoot = 9
                    While SQLDataDialSQL.Read                              'CHECK SBLNG
                        If Not String.IsNullOrEmpty(SQLDataDialSQL("RtngDscn").ToString) Then
                            Select Case SQLDataDialSQL("RtngDscn")
                                ' The Access path repeats the three rules with explicit CInt, so a
                                ' change to one path has to be made in the other as well.
                                Case Is = 0
                                    vglobalStepTroubleShoot = 12
                                    If Not String.IsNullOrEmpty(SQLDataDialSQL("sblng").ToString) Then
                                        vintCheckDialPlanFinder = CInt(SQLDataDialSQL("sblng"))
                                    Else
                                        vintCheckDialPlanFinder = 0
                                    End If
                                    If vintCheckDialPlanFinder <> vintLenghtToDial Then
                                        'GO FOR NEXT ROW - CONTINUE
                                    Else
                                        vintPhoneLenghtToDial = vintLenghtToDial
                                        If Not String.IsNullOrEmpty(SQLDataDialSQL("pre").ToString) Then
                                            vstrDialPlanPre = SQLDataDialSQL("pre")
                                        Else
                                            vstrDialPlanPre = ""
                                        End If

                                        If Not String.IsNullOrEmpty(SQLDataDialSQL("trk").ToString) Then
                                            vstrDialPlanTrk = SQLDataDialSQL("trk")
                                        Else
                                            vstrDialPlanTrk = ""
                                        End If
                                        Exit While
                                    End If
                                Case Is = 1
                                    vglobalStepTroubleShoot = 12
                                    If Not String.IsNullOrEmpty(SQLDataDialSQL("lngrtng").ToString) Then
                                        vintDialPlanLngrtng = CInt(SQLDataDialSQL("lngrtng"))
                                    Else
                                        vintDialPlanLngrtng = 0
                                    End If

                                    If Not String.IsNullOrEmpty(SQLDataDialSQL("rtng").ToString) Then
                                        vstrDialPlanRtng = SQLDataDialSQL("rtng")
                                    Else
                                        vstrDialPlanRtng = ""
                                    End If
                                    vglobalStepTroubleShoot = 10
                                    ' Same leading-digit comparison as the ODBC path, with the
                                    ' same Left behaviour for a lngrtng of 0 or longer than the
                                    ' number.
                                    varnumber_start = Microsoft.VisualBasic.Left(sppNumberDialed.Trim, vintDialPlanLngrtng)
                                    If vstrDialPlanRtng.Trim <> varnumber_start.Trim Then
                                        'GO FOR NEXT ROW - CONTINUE
                                    Else
                                        vintPhoneLenghtToDial = vintLenghtToDial
                                        If Not String.IsNullOrEmpty(SQLDataDialSQL("pre").ToString) Then
                                            vstrDialPlanPre = SQLDataDialSQL("pre")
                                        Else
                                            vstrDialPlanPre = ""
                                        End If

                                        If Not String.IsNullOrEmpty(SQLDataDialSQL("trk").ToString) Then
                                            vstrDialPlanTrk = SQLDataDialSQL("trk")
                                        Else
                                            vstrDialPlanTrk = ""
                                        End If

                                        If Not String.IsNullOrEmpty(SQLDataDialSQL("sblng").ToString) Then
                                            ' A matched code 1 row again takes its length from
                                            ' sblng, so an empty sblng stores 0.
                                            vintPhoneLenghtToDial = CInt(SQLDataDialSQL("sblng"))
                                        Else
                                            vintPhoneLenghtToDial = 0
                                        End If
                                        Exit While
                                    End If
                                Case Is = -1                                              'CHECK SBLNG
                                    vglobalStepTroubleShoot = 12
                                    If Not String.IsNullOrEmpty(SQLDataDialSQL("sblng").ToString) Then
                                        vintDialPlanSblng = CInt(SQLDataDialSQL("sblng"))
                                    Else
                                        vintDialPlanSblng = 0
                                    End If
                                    If vintDialPlanSblng = vintLenghtToDial Then
                                        vintPhoneLenghtToDial = vintLenghtToDial
                                        If Not String.IsNullOrEmpty(SQLDataDialSQL("pre").ToString) Then
                                            vstrDialPlanPre = SQLDataDialSQL("pre")
                                        Else
                                            vstrDialPlanPre = ""
                                        End If
                                        If Not String.IsNullOrEmpty(SQLDataDialSQL("trk").ToString) Then
                                            vstrDialPlanTrk = SQLDataDialSQL("trk")
                                        Else
                                            vstrDialPlanTrk = ""
                                        End If
                                        Exit While
                                    Else
                                        vglobalStepTroubleShoot = 13
                                        'GO FOR NEXT ROW - CONTINUE
                                    End If
                            End Select
                        End If
                    End While
                End If
                OledbConnEvviTix1.Close()
                SQLDataDialSQL.Close()

            Catch ex As Exception
                OledbConnEvviTix1.Close()
                UpdateLog("Error 86010 " + ex.Message, CurDir.Trim + "\Logfile.txt")
            End Try
        End If

        ' From here the code runs after a match, a miss or a caught error alike; only the early
        ' parameter-failure exit skips it.
        vglobalStepTroubleShoot = 18
        'Finish with best dial plan rating to store prefix, lenght to dial and trunk
        strDialPlanPrefixToDial = vstrDialPlanPre.Trim
        ' A trunk of "0", "e" or "E" counts as no trunk and leaves vstrDialPlanTrunkToDial empty,
        ' as cleared at the start.
        If vstrDialPlanTrk.Trim <> "0" And vstrDialPlanTrk.Trim.ToLower <> "e" Then
            vstrDialPlanTrunkToDial = vstrDialPlanTrk.Trim
        End If

        ' Copied even when it is -1, so after a miss or a caught error callers see -1 and
        ' ClearCallerPhoneNumber keeps any leading 1.
        vglobalPhoneLenghtToDial = vintPhoneLenghtToDial

        If strDialPlanPrefixToDial.Trim <> "" Then
            If Microsoft.VisualBasic.Left(sppNumberDialed.Trim, 1) = strDialPlanPrefixToDial.Trim And sppNumberDialed.Trim.Length > vglobalPhoneLenghtToDial Then
            End If
        End If

    End Sub

#End Region

End Class
