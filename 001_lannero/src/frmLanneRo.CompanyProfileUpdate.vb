' Copies one company's configuration from the database behind one ODBC connection into the
' database behind another, and separately checks whether a company exists. ProccessCompanyUpdate
' reads every row that the lookup procedure returns on the source connection and replaces null
' columns with defaults. For each row it hands about forty values to InsertUpdateCompanyInfo on
' the target connection. InsertUpdateCompanyInfo runs the same lookup on the target to choose
' between the insert and update procedures, then binds the values by position and runs the chosen
' one. Each method opens and closes the connections it uses, so connections must arrive closed,
' and failures appear as message boxes with an error number and a step counter instead of being
' thrown to the caller.
Imports System.Data.Odbc

Partial Public Class frmLanneRo
    Inherits Form


#Region "Profile Company Information"

    ''' <summary>
    ''' Returns True when the lookup procedure yields at least one row for pcpnyID on the given
    ''' connection, and False otherwise. The connection must be closed on entry because the method
    ''' opens it itself. An already open connection makes Open throw, which shows error #180100 and
    ''' returns False. Both the success path and the failure path of the inner Try leave the
    ''' connection closed again.
    ''' </summary>
    Public Function ValidateIfCompanyExist(ByVal pcpnyID As Integer, ByVal psqlConncnCon1 As OdbcConnection) As Boolean

        Dim lvbooReturnValue As Boolean = False
        Dim sSQL As String = ""
        ' Step counter appended to the error message. It stays 0 until ExecuteReader returns and
        ' becomes 4 afterwards, so a message ending in "manager.0" means the open or execute
        ' failed, and "manager.4" means a later step failed.
        Dim lint32Step As Integer = 0


        Try

            ' This is ODBC call escape syntax. The ? is a positional marker, so the name given to
            ' the parameter below plays no part in binding; only its position and value count.
            sSQL = "{call spGetSQLCpnydtLCfgQu70215Info (?)}"
            Dim myCommand As OdbcCommand = New OdbcCommand(sSQL, psqlConncnCon1)

            myCommand.CommandType = CommandType.StoredProcedure

            Try
                myCommand.Parameters.Add("@cpnyID", OdbcType.Int).Value = pcpnyID
            Catch ex As Exception
                myCommand.Dispose()
            End Try

            Try

                ' Open requires a closed connection. The success path and the failure path of this
                ' inner Try both close it again, so the caller gets it back closed.
                psqlConncnCon1.Open()
                Dim results As OdbcDataReader
                results = myCommand.ExecuteReader()
                lint32Step = 4


                ' Only the presence of rows is tested. No row is read, so any column values the
                ' procedure returns are ignored here.
                If results.HasRows Then
                    lvbooReturnValue = True
                Else

                    lvbooReturnValue = False

                End If

                psqlConncnCon1.Close()

            Catch ex As Exception
                ' Err.Description holds the message of the exception just caught. The step counter
                ' is appended directly after the final period, with no space between them.
                MsgBox("Error #180100, " + Err.Description + ". Please contact your system manager." + CStr(lint32Step), MsgBoxStyle.OkOnly)

                psqlConncnCon1.Close()
            End Try

        Catch ex As Exception
        End Try

        ' Stays False when an exception escaped the inner block, because the outer Catch is empty.
        Return lvbooReturnValue

    End Function

    ''' <summary>
    ''' Copies the configuration of company pcpnyID from psqlConncnCon1 to psqlConncnCon2. Both
    ''' connections must be closed on entry, and they must be different objects. psqlConncnCon1
    ''' stays open with the reader for the whole loop, while InsertUpdateCompanyInfo opens and
    ''' closes psqlConncnCon2 once for every row. When the lookup returns no rows, nothing is
    ''' written and no message is shown.
    ''' </summary>
    Public Sub ProccessCompanyUpdate(ByVal pcpnyID As Integer, ByVal psqlConncnCon1 As OdbcConnection, ByVal psqlConncnCon2 As OdbcConnection)

        Dim lvstrCpnyNm As String
        Dim lvstrAni As String
        Dim lvstrAniPhTo As String
        Dim lvintPOStP As Integer
        Dim lvstrScrptId As String
        Dim lvstrPrdID As String
        Dim lvintSttnNo As Integer
        Dim lvstrmnuGrp As String
        Dim lvstrIdOrd As String
        Dim lvstrIdOrdTmp As String
        Dim lvstrDsnNm As String
        Dim lvstrDsnUsr As String
        Dim lvstrDsnPwd As String
        Dim lvstrWlcmMsg As String
        Dim lvbooEnbldGrpNo, lvbooEnbldAzScaleCit, lvbooEnbldAzScaleLoc, lvbooEnbldTxExcptn As Boolean
        Dim lvstrTxExcptnTp As String
        Dim lvintdfltPrc As Integer
        Dim lvstrCmpgn As String
        Dim lvintStrtpPrg As Integer
        Dim lvboolEnbldCndAsItm As Boolean
        Dim lvdocID As String
        Dim lvintIdAppmnt As Long
        ' Column-length limits read for each row. The reader branch below supplies defaults when a
        ' value is null, and InsertUpdateCompanyInfo supplies its own defaults when a value is
        ' zero.
        Dim lvintMxLenAddr1, lvintMxLenAddr2, lvintMxLenAddr3, lvintMxLenSt, lvintMxLenCty, lvintMxLenZpcd, lvintMxLenDlvryNte, lvintMxLenOrdrNte, lvintMxLenTxId As Integer
        Dim lvGgApiKey As String
        Dim lvDateBactch As Date = Now()
        Dim lvTimeCloseBatch As Date = Now()
        Dim lvAutoCloseDateBatch As Boolean = False
        Dim lvAutoEndOfDay As Boolean = False


        Dim sSQL As String = ""
        Dim results As OdbcDataReader
        ' Reported in the same way as in ValidateIfCompanyExist: 0 when opening or executing
        ' fails, and 4 when a failure happens while a row's columns are being read.
        Dim lint32Step As Integer = 0


        Try

            '   Load Company Default Configuration information
            sSQL = "{call spGetSQLCpnydtLCfgQu70215Info (?)}"
            ' Same lookup procedure and parameter as ValidateIfCompanyExist, run here on the
            ' source connection.
            Dim myCommand As OdbcCommand = New OdbcCommand(sSQL, psqlConncnCon1)

            myCommand.CommandType = CommandType.StoredProcedure

            Try
                myCommand.Parameters.Add("@cpnyID", OdbcType.Int).Value = pcpnyID
            Catch ex As Exception
                myCommand.Dispose()
            End Try

            Try

                psqlConncnCon1.Open()
                results = myCommand.ExecuteReader()
                lint32Step = 4


                ' Each row read is written to the target in turn, so several rows produce several
                ' insert-or-update calls for the same pcpnyID.
                If results.HasRows Then


                    While results.Read


                        ' A database null arrives as DBNull, whose ToString is an empty string.
                        ' This test therefore sends both null and empty text to the default in the
                        ' Else branch. Every column below follows the same pattern, and only the
                        ' default differs.
                        If Not String.IsNullOrEmpty(results("CpnyNm").ToString()) Then
                            lvstrCpnyNm = CStr(results("CpnyNm"))
                        Else
                            lvstrCpnyNm = ""
                        End If

                        If Not String.IsNullOrEmpty(results("Ani").ToString()) Then
                            lvstrAni = CStr(results("Ani"))
                        Else
                            lvstrAni = ""
                        End If

                        If Not String.IsNullOrEmpty(results("AniPhTo").ToString()) Then
                            lvstrAniPhTo = CStr(results("AniPhTo"))
                        Else
                            lvstrAniPhTo = ""
                        End If

                        ' CInt on a non-numeric value throws, which ends the whole loop with error
                        ' #180100 and step 4. Rows after the failing one are not copied.
                        If Not String.IsNullOrEmpty(results("POStP").ToString()) Then
                            lvintPOStP = CInt(results("POStP"))
                        Else
                            lvintPOStP = 0
                        End If

                        If Not String.IsNullOrEmpty(results("ScrptId").ToString()) Then
                            lvstrScrptId = CStr(results("ScrptId"))
                        Else
                            lvstrScrptId = ""
                        End If

                        If Not String.IsNullOrEmpty(results("PrdID").ToString()) Then
                            lvstrPrdID = CStr(results("PrdID"))
                        Else
                            lvstrPrdID = ""
                        End If

                        If Not String.IsNullOrEmpty(results("SttnNo").ToString()) Then
                            lvintSttnNo = CInt(results("SttnNo"))
                        Else
                            lvintSttnNo = 0
                        End If

                        If Not String.IsNullOrEmpty(results("mnuGrp").ToString()) Then
                            lvstrmnuGrp = CStr(results("mnuGrp"))
                        Else
                            lvstrmnuGrp = ""
                        End If

                        If Not String.IsNullOrEmpty(results("IdOrd").ToString()) Then
                            lvstrIdOrd = CStr(results("IdOrd"))
                        Else
                            lvstrIdOrd = ""
                        End If

                        If Not String.IsNullOrEmpty(results("IdOrdTmp").ToString()) Then
                            lvstrIdOrdTmp = CStr(results("IdOrdTmp"))
                        Else
                            lvstrIdOrdTmp = ""
                        End If

                        ' From here on, text values are trimmed as they are read. The earlier ones
                        ' keep their spaces only until InsertUpdateCompanyInfo, which trims every
                        ' string parameter before binding.
                        If Not String.IsNullOrEmpty(results("DsnNm").ToString()) Then
                            lvstrDsnNm = results("DsnNm").ToString().Trim()
                        Else
                            lvstrDsnNm = ""
                        End If

                        If Not String.IsNullOrEmpty(results("DsnUsr").ToString()) Then
                            lvstrDsnUsr = results("DsnUsr").ToString().Trim()
                        Else
                            lvstrDsnUsr = ""
                        End If

                        If Not String.IsNullOrEmpty(results("DsnPwd").ToString()) Then
                            lvstrDsnPwd = results("DsnPwd").ToString().Trim()
                        Else
                            lvstrDsnPwd = ""
                        End If

                        If Not String.IsNullOrEmpty(results("WlcmMsg").ToString()) Then
                            lvstrWlcmMsg = results("WlcmMsg").ToString().Trim()
                        Else
                            lvstrWlcmMsg = ""
                        End If

                        Try

                            ' The trimmed company name also goes to the shared EvviTixVariables
                            ' default. When there are several rows, the last one read wins. A
                            ' failure here leaves that default empty but does not stop the copy.
                            If Not String.IsNullOrEmpty(results("CpnyNm").ToString()) Then
                                EvviTixVariables.m_gvstrCompanyDefaultCompanyName = results("CpnyNm").ToString().Trim()
                            Else
                                EvviTixVariables.m_gvstrCompanyDefaultCompanyName = ""
                            End If

                        Catch ex As Exception

                            EvviTixVariables.m_gvstrCompanyDefaultCompanyName = ""

                        End Try


                        ' CBool turns a nonzero number into True and zero into False, so a bit
                        ' column read as either a Boolean or a number converts the same way.
                        If Not String.IsNullOrEmpty(results("EnbldGrpNo").ToString()) Then
                            lvbooEnbldGrpNo = CBool(results("EnbldGrpNo"))
                        Else
                            lvbooEnbldGrpNo = False
                        End If

                        If Not String.IsNullOrEmpty(results("EnbldAzScaleLoc").ToString()) Then
                            lvbooEnbldAzScaleLoc = CBool(results("EnbldAzScaleLoc"))
                        Else
                            lvbooEnbldAzScaleLoc = False
                        End If

                        ' The EnbldAzScaleCld column lands in lvbooEnbldAzScaleCit. That variable
                        ' is passed in the pEnbldAzScaleCld position of the call, so the value
                        ' reaches the parameter with the matching name.
                        If Not String.IsNullOrEmpty(results("EnbldAzScaleCld").ToString()) Then
                            lvbooEnbldAzScaleCit = CBool(results("EnbldAzScaleCld"))
                        Else
                            lvbooEnbldAzScaleCit = False
                        End If

                        ' When the column is null, the tax exception settings and the default
                        ' price type fall back to the current EvviTixVariables globals rather than
                        ' to fixed values. The copy therefore depends on those globals being
                        ' loaded first.
                        If Not String.IsNullOrEmpty(results("EnbldTxExcptn").ToString()) Then
                            lvbooEnbldTxExcptn = CBool(results("EnbldTxExcptn"))
                        Else
                            lvbooEnbldTxExcptn = EvviTixVariables.m_vgApplyTaxExceptionByOrderTypeEnabled
                        End If

                        If Not String.IsNullOrEmpty(results("TxExcptnTp").ToString()) Then
                            lvstrTxExcptnTp = CStr(results("TxExcptnTp"))
                        Else
                            lvstrTxExcptnTp = EvviTixVariables.m_vgApplyTaxExceptionByOrderType
                        End If

                        If Not String.IsNullOrEmpty(results("dfltPrc").ToString()) Then
                            lvintdfltPrc = CInt(results("dfltPrc"))
                        Else
                            lvintdfltPrc = EvviTixVariables.v_gintPixelProductPriceType
                        End If


                        If Not String.IsNullOrEmpty(results("Cmpgn").ToString()) Then
                            lvstrCmpgn = CStr(results("Cmpgn"))
                        Else
                            lvstrCmpgn = ""
                        End If

                        If Not String.IsNullOrEmpty(results("StrtpPrg").ToString()) Then
                            lvintStrtpPrg = CInt(results("StrtpPrg"))
                        Else
                            lvintStrtpPrg = 0
                        End If

                        ' When the column is null, this falls back to the form's current
                        ' m_vboolEnabledSendCondimentAsItems value, in the same way as the tax
                        ' settings above.
                        If Not String.IsNullOrEmpty(results("EnbldCndAsItm").ToString()) Then
                            lvboolEnbldCndAsItm = CBool(results("EnbldCndAsItm"))
                        Else
                            lvboolEnbldCndAsItm = m_vboolEnabledSendCondimentAsItems
                        End If

                        If Not String.IsNullOrEmpty(results("docID").ToString()) Then
                            lvdocID = results("docID").ToString().Trim()
                        Else
                            lvdocID = ""
                        End If

                        ' CLng reads the value across the full Int64 range, which matches the
                        ' BigInt parameter it is later sent as.
                        If Not String.IsNullOrEmpty(results("IdAppmnt").ToString()) Then
                            lvintIdAppmnt = CLng(results("IdAppmnt").ToString().Trim())
                        Else
                            lvintIdAppmnt = 0
                        End If


                        ' Null limits get fixed defaults here: 40 for MxLenAddr1, 80 for
                        ' MxLenAddr2 and 32 for MxLenAddr3. A stored 0 is not empty, so it passes
                        ' through as 0 and is replaced later in InsertUpdateCompanyInfo. There, a
                        ' MxLenAddr1 of 0 becomes 32, not 40.
                        If Not String.IsNullOrEmpty(results("MxLenAddr1").ToString()) Then
                            lvintMxLenAddr1 = CInt(results("MxLenAddr1"))
                        Else
                            lvintMxLenAddr1 = 40
                        End If

                        If Not String.IsNullOrEmpty(results("MxLenAddr2").ToString()) Then
                            lvintMxLenAddr2 = CInt(results("MxLenAddr2"))
                        Else
                            lvintMxLenAddr2 = 80
                        End If

                        If Not String.IsNullOrEmpty(results("MxLenAddr3").ToString()) Then
                            lvintMxLenAddr3 = CInt(results("MxLenAddr3"))
                        Else
                            lvintMxLenAddr3 = 32
                        End If

                        If Not String.IsNullOrEmpty(results("MxLenSt").ToString()) Then
                            lvintMxLenSt = CInt(results("MxLenSt"))
                        Else
                            lvintMxLenSt = 32
                        End If

                        If Not String.IsNullOrEmpty(results("MxLenCty").ToString()) Then
                            lvintMxLenCty = CInt(results("MxLenCty"))
                        Else
                            lvintMxLenCty = 30
                        End If

                        If Not String.IsNullOrEmpty(results("MxLenZpcd").ToString()) Then
                            lvintMxLenZpcd = CInt(results("MxLenZpcd"))
                        Else
                            lvintMxLenZpcd = 10
                        End If

                        If Not String.IsNullOrEmpty(results("MxLenDlvryNte").ToString()) Then
                            lvintMxLenDlvryNte = CInt(results("MxLenDlvryNte"))
                        Else
                            lvintMxLenDlvryNte = 32
                        End If

                        If Not String.IsNullOrEmpty(results("MxLenOrdrNte").ToString()) Then
                            lvintMxLenOrdrNte = CInt(results("MxLenOrdrNte"))
                        Else
                            lvintMxLenOrdrNte = 32
                        End If

                        If Not String.IsNullOrEmpty(results("MxLenTxId").ToString()) Then
                            lvintMxLenTxId = CInt(results("MxLenTxId"))
                        Else
                            lvintMxLenTxId = 32
                        End If

                        ' This read and the four below sit in their own Try blocks. If the result
                        ' set lacks the column, the indexer throws, the catch keeps the default,
                        ' and the row is still written. The columns above have no such guard, so a
                        ' missing one aborts the whole loop.
                        Try

                            If Not String.IsNullOrEmpty(results("GgApiKey").ToString()) Then
                                lvGgApiKey = results("GgApiKey").ToString().Trim()
                            Else
                                lvGgApiKey = ""
                            End If


                        Catch ex As Exception
                            lvGgApiKey = ""
                        End Try

                        ' A null or unreadable batch date becomes the current moment.
                        ' InsertUpdateCompanyInfo later keeps only its year, month and day.
                        Try

                            If Not String.IsNullOrEmpty(results("dtebtch").ToString()) Then
                                lvDateBactch = CDate(results("dtebtch"))
                            Else
                                lvDateBactch = Now()
                            End If


                        Catch ex As Exception
                            lvDateBactch = Now()
                        End Try

                        ' Only the time of day from this value is sent later, so the date part
                        ' that CDate produces has no effect.
                        Try

                            If Not String.IsNullOrEmpty(results("tmbtchClse").ToString()) Then
                                lvTimeCloseBatch = CDate(results("tmbtchClse"))
                            Else
                                lvTimeCloseBatch = Now()
                            End If


                        Catch ex As Exception
                            lvTimeCloseBatch = Now()
                        End Try

                        Try
                            If Not String.IsNullOrEmpty(results("EnbldAutoClsebtch").ToString()) Then
                                lvAutoCloseDateBatch = CBool(results("EnbldAutoClsebtch"))
                            Else
                                lvAutoCloseDateBatch = False
                            End If
                        Catch ex As Exception
                            lvAutoCloseDateBatch = False
                        End Try

                        Try
                            If Not String.IsNullOrEmpty(results("EnbldAutoEoD").ToString()) Then
                                lvAutoEndOfDay = CBool(results("EnbldAutoEoD"))
                            Else
                                lvAutoEndOfDay = False
                            End If
                        Catch ex As Exception
                            lvAutoEndOfDay = False
                        End Try

                        '   Insert/Update the company configuration
                        InsertUpdateCompanyInfo(pcpnyID, lvstrCpnyNm, lvstrAni, lvstrAniPhTo, lvintPOStP, lvstrScrptId, lvstrPrdID, lvintSttnNo, lvstrmnuGrp, lvstrIdOrd, lvstrIdOrdTmp, lvstrDsnNm, lvstrDsnUsr, lvstrDsnPwd, lvstrWlcmMsg, lvbooEnbldGrpNo, lvbooEnbldAzScaleCit, lvbooEnbldAzScaleLoc, lvbooEnbldTxExcptn, lvstrTxExcptnTp, lvintdfltPrc, lvstrCmpgn, lvintStrtpPrg, lvboolEnbldCndAsItm, lvdocID, lvintIdAppmnt, lvintMxLenAddr1, lvintMxLenAddr2, lvintMxLenAddr3, lvintMxLenSt, lvintMxLenCty, lvintMxLenZpcd, lvintMxLenDlvryNte, lvintMxLenOrdrNte, lvintMxLenTxId, lvGgApiKey, lvDateBactch, lvTimeCloseBatch, lvAutoCloseDateBatch, lvAutoEndOfDay, psqlConncnCon2)

                    End While

                End If

                ' Reached after the last row, or straight away when the lookup returned no rows.
                psqlConncnCon1.Close()

            Catch ex As Exception
                ' A failure here, including a bad conversion in any row, stops the copy at that
                ' row. Rows already passed to InsertUpdateCompanyInfo stay written.
                MsgBox("Error #180100, " + Err.Description + ". Please contact your system manager." + CStr(lint32Step), MsgBoxStyle.OkOnly)

                psqlConncnCon1.Close()
            End Try


        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Writes one company's configuration through psqlConncnCon1, which is the target connection
    ''' when ProccessCompanyUpdate calls it. It first runs the lookup procedure on that connection
    ''' to choose between insert and update, then binds the values in a fixed order and runs the
    ''' chosen procedure. The connection is opened and closed twice per call, so it must be closed
    ''' on entry. Every string parameter is trimmed, so none may be Nothing; ProccessCompanyUpdate
    ''' always passes empty text in place of null.
    ''' </summary>
    Private Sub InsertUpdateCompanyInfo(ByVal pcpnyID As Integer, ByVal pCpnyNm As String, ByVal pAni As String, ByVal pAniPhTo As String, ByVal pPOStP As Integer _
                                       , ByVal pScrptId As String, ByVal pPrdID As String, ByVal pSttnNo As Integer, ByVal pmnuGrp As String, ByVal pIdOrd As String, ByVal pIdOrdTmp As String _
                                       , ByVal pDsnNm As String, ByVal pDsnUsr As String, ByVal pDsnPwd As String, ByVal pWlcmMsg As String, ByVal pEnbldGrpNo As Boolean, ByVal pEnbldAzScaleCld As Boolean, ByVal pEnbldAzScaleLoc As Boolean _
                                       , ByVal pEnbldTxExcptn As Boolean, ByVal pTxExcptnTp As String, ByVal pdfltPrc As Integer, ByVal pCmpgn As String, ByVal pStrtpPrg As Integer _
                                       , ByVal pEnbldCndAsItm As Boolean, ByVal pdocID As String, ByVal pIdAppmnt As Long, ByVal pMxLenAddr1 As Integer, ByVal pMxLenAddr2 As Integer, ByVal pMxLenAddr3 As Integer, ByVal pMxLenSt As Integer, ByVal pMxLenCty As Integer _
                                       , ByVal pMxLenZpcd As Integer, ByVal pMxLenDlvryNte As Integer, ByVal pMxLenOrdrNte As Integer, ByVal pMxLenTxId As Integer, ByVal pGgApiKey As String, ByVal pDateBactch As Date, ByVal pTimeCloseBatch As Date, ByVal pAutoCloseDateBatch As Boolean, ByVal pAutoEndOfDay As Boolean _
                                       , ByVal psqlConncnCon1 As OdbcConnection)

        Dim sSQL As String = ""
        Dim lvstrErrorReference As String = ""
        Dim lvbooFoundRecord As Boolean = False
        Dim lint32Step As Integer = 0

        '   Validate if new or update
        Try

            ' The lookup's call text is held in lvstrErrorReference, which keeps sSQL free for the
            ' insert or update call built later.
            lvstrErrorReference = "{call spGetSQLCpnydtLCfgQu70215Info (?)}"
            Dim myCommandFormat As OdbcCommand = New OdbcCommand(lvstrErrorReference, psqlConncnCon1)

            myCommandFormat.CommandType = CommandType.StoredProcedure

            Try
                myCommandFormat.Parameters.Add("@cpnyID", OdbcType.Int).Value = pcpnyID
            Catch ex As Exception
                myCommandFormat.Dispose()
            End Try

            Try

                psqlConncnCon1.Open()
                Dim results As OdbcDataReader
                results = myCommandFormat.ExecuteReader()
                lint32Step = 4

                ' Existence is judged only by whether rows come back. If the lookup fails,
                ' lvbooFoundRecord stays False and the insert path is taken.
                If results.HasRows Then
                    lvbooFoundRecord = True

                Else
                    lvbooFoundRecord = False
                End If

                psqlConncnCon1.Close()

            Catch ex As Exception
                MsgBox("Error #183300, " + Err.Description + ". Please contact your system manager." + CStr(lint32Step), MsgBoxStyle.OkOnly)

                psqlConncnCon1.Close()
            End Try

            '   New SQL Insert
            lint32Step = 1
            ' The step counter is set to 1, then 2, then 4 before parameters are added. An error
            ' #183301 therefore ends in 4, and a failure while opening or executing the write ends
            ' in 11.
            Try
                lint32Step = 2
                ' Both procedures receive the same parameter list, so the single binding sequence
                ' below serves either choice.
                If lvbooFoundRecord = False Then
                    sSQL = "{call spInsertSQLCpnydtLCfgQu70215Infov3(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                Else
                    sSQL = "{call spUpdateSQLCpnydtLCfgQu70215Infov3(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                End If


                Dim myCommand As OdbcCommand = New OdbcCommand(sSQL, psqlConncnCon1)

                myCommand.CommandType = CommandType.StoredProcedure

                lint32Step = 4
                '   Added this so you can know the error
                Try

                    ' ODBC binds ? markers by position, not by the names given here. The order of
                    ' these Add calls must match the procedures' parameter order; inserting or
                    ' moving one line shifts every later value.
                    myCommand.Parameters.Add("@cpnyID", OdbcType.Int).Value = pcpnyID
                    ' Each string is trimmed before binding and carries the size declared for it,
                    ' for example 60 for the company name and 3 for docID.
                    myCommand.Parameters.Add("@CpnyNm", OdbcType.NVarChar, 60).Value = pCpnyNm.Trim()
                    myCommand.Parameters.Add("@ani", OdbcType.NVarChar, 30).Value = pAni.Trim()
                    myCommand.Parameters.Add("@aniPhTo", OdbcType.NVarChar, 30).Value = pAniPhTo.Trim()
                    myCommand.Parameters.Add("@POStP", OdbcType.Int).Value = pPOStP
                    myCommand.Parameters.Add("@ScrptId", OdbcType.NVarChar, 20).Value = pScrptId.Trim()
                    myCommand.Parameters.Add("@PrdID", OdbcType.NVarChar, 10).Value = pPrdID.Trim()
                    myCommand.Parameters.Add("@SttnNo", OdbcType.Int).Value = pSttnNo
                    myCommand.Parameters.Add("@mnuGrp", OdbcType.NVarChar, 60).Value = pmnuGrp.Trim()
                    myCommand.Parameters.Add("@IdOrd", OdbcType.NVarChar, 6).Value = pIdOrd.Trim()
                    myCommand.Parameters.Add("@IdOrdTmp", OdbcType.NVarChar, 6).Value = pIdOrdTmp.Trim()
                    myCommand.Parameters.Add("@DsnNm", OdbcType.NVarChar, 20).Value = pDsnNm.Trim()
                    myCommand.Parameters.Add("@DsnUsr", OdbcType.NVarChar, 40).Value = pDsnUsr.Trim()
                    myCommand.Parameters.Add("@DsnPwd", OdbcType.NVarChar, 20).Value = pDsnPwd.Trim()
                    myCommand.Parameters.Add("@WlcmMsg", OdbcType.NVarChar, 30).Value = pWlcmMsg.Trim()
                    myCommand.Parameters.Add("@EnbldGrpNo", OdbcType.Bit).Value = pEnbldGrpNo
                    myCommand.Parameters.Add("@EnbldAzScaleCld", OdbcType.Bit).Value = pEnbldAzScaleCld
                    myCommand.Parameters.Add("@EnbldAzScaleLoc", OdbcType.Bit).Value = pEnbldAzScaleLoc
                    myCommand.Parameters.Add("@EnbldTxExcptn", OdbcType.Bit).Value = pEnbldTxExcptn
                    myCommand.Parameters.Add("@TxExcptnTp", OdbcType.NVarChar, 20).Value = pTxExcptnTp.Trim()
                    myCommand.Parameters.Add("@dfltPrc", OdbcType.Int).Value = pdfltPrc
                    myCommand.Parameters.Add("@Cmpgn", OdbcType.NVarChar, 80).Value = pCmpgn.Trim()
                    myCommand.Parameters.Add("@StrtpPrg", OdbcType.Int).Value = pStrtpPrg
                    myCommand.Parameters.Add("@EnbldCndAsItm", OdbcType.Bit).Value = pEnbldCndAsItm
                    myCommand.Parameters.Add("@docID", OdbcType.NVarChar, 3).Value = pdocID.Trim()
                    myCommand.Parameters.Add("@IdAppmnt", OdbcType.BigInt).Value = pIdAppmnt

                    ' A limit of 0 is treated as unset and replaced before binding: 32 for most
                    ' limits, 30 for MxLenCty and 10 for MxLenZpcd. Negative values pass through
                    ' unchanged. Because the parameters are ByVal, the replacement changes only
                    ' the local copy.
                    If pMxLenAddr1 = 0 Then
                        pMxLenAddr1 = 32
                    End If
                    myCommand.Parameters.Add("@MxLenAddr1", OdbcType.Int).Value = pMxLenAddr1

                    If pMxLenAddr2 = 0 Then
                        pMxLenAddr2 = 32
                    End If
                    myCommand.Parameters.Add("@MxLenAddr2", OdbcType.Int).Value = pMxLenAddr2

                    If pMxLenAddr3 = 0 Then
                        pMxLenAddr3 = 32
                    End If
                    myCommand.Parameters.Add("@MxLenAddr3", OdbcType.Int).Value = pMxLenAddr3

                    If pMxLenSt = 0 Then
                        pMxLenSt = 32
                    End If
                    myCommand.Parameters.Add("@MxLenSt", OdbcType.Int).Value = pMxLenSt

                    If pMxLenCty = 0 Then
                        pMxLenCty = 30
                    End If
                    myCommand.Parameters.Add("@MxLenCty", OdbcType.Int).Value = pMxLenCty

                    If pMxLenZpcd = 0 Then
                        pMxLenZpcd = 10
                    End If
                    myCommand.Parameters.Add("@MxLenZpcd", OdbcType.Int).Value = pMxLenZpcd

                    If pMxLenDlvryNte = 0 Then
                        pMxLenDlvryNte = 32
                    End If
                    myCommand.Parameters.Add("@MxLenDlvryNte", OdbcType.Int).Value = pMxLenDlvryNte

                    If pMxLenOrdrNte = 0 Then
                        pMxLenOrdrNte = 32
                    End If

                    myCommand.Parameters.Add("@MxLenOrdrNte", OdbcType.Int).Value = pMxLenOrdrNte

                    If pMxLenTxId = 0 Then
                        pMxLenTxId = 32
                    End If
                    myCommand.Parameters.Add("@MxLenTxId", OdbcType.Int).Value = pMxLenTxId

                    ' NText carries the key without a declared length. When the source column was
                    ' null, the empty text from ProccessCompanyUpdate is sent.
                    myCommand.Parameters.Add("@GgApiKey", OdbcType.NText).Value = pGgApiKey.Trim()
                    ' The date is sent as eight digits, year then month then day. The time is sent
                    ' as 24-hour HH:mm:ss, also eight characters. Both fit the size 8 declared for
                    ' them.
                    myCommand.Parameters.Add("@dtebtch", OdbcType.NVarChar, 8).Value = pDateBactch.ToString("yyyyMMdd")
                    myCommand.Parameters.Add("@tmbtchClse", OdbcType.NVarChar, 8).Value = pTimeCloseBatch.ToString("HH:mm:ss")
                    myCommand.Parameters.Add("@EnbldAutoClsebtch", OdbcType.Bit).Value = pAutoCloseDateBatch
                    myCommand.Parameters.Add("@EnbldAutoEoD", OdbcType.Bit).Value = pAutoEndOfDay

                Catch ex As Exception
                    MsgBox("Error #183301, " + Err.Description + ". Please contact your system manager. " & lint32Step)
                End Try

                lint32Step = 8

                Try
                    lint32Step = 11
                    psqlConncnCon1.Open()
                    ' ExecuteReader runs the write procedure. No result is read from it.
                    myCommand.ExecuteReader()
                    lint32Step = 10
                    psqlConncnCon1.Close()

                Catch ex As Exception
                    ' Closing here returns the connection to the closed state that the next call,
                    ' for the next row, expects on entry.
                    MsgBox("Error #183302, " + Err.Description + ". Please contact your system manager. " & lint32Step)

                    psqlConncnCon1.Close()
                End Try

            Catch ex As Exception
                ' Reports anything the inner handlers did not catch. Nothing is rethrown, so
                ' ProccessCompanyUpdate carries on with the next row.
                MsgBox("Error #183303, " + Err.Description + ". Please contact your system manager. " & lint32Step)

            End Try
        Catch ex As Exception
            ' Outermost handler for the lookup and write together. Like the others, it shows a
            ' message and returns normally to the caller.
            MsgBox("Error #183307, " + Err.Description + ". Please contact your system manager. " & lint32Step)
        End Try

    End Sub

#End Region

End Class
