' Runs lists of parameterless ODBC stored procedures into caller-supplied DataTables or DataSets,
' and writes single printer label jobs as text files into a fixed folder on drive F. The three
' fill methods share one pattern: open the caller's connection once, call each procedure in turn
' through a per-procedure Try that shows a message and moves on, then close the connection; each
' relies on parallel arrays indexed by the same loop counter. The label functions share a second
' pattern: check for a marker file, build a random file name, open it in append mode, and write a
' header of field definitions followed by the data lines. No state is kept between calls; every
' method works only on its parameters.
Partial Public Class ClassDataControles

    ''' <summary>
    ''' Fills icdDt(ab) with the result of icdStoredProc(ab) for each index and can add an empty
    ''' Int32 column named icdNewFieldName(ab); all three arrays are read with the same index, so
    ''' icdDt and icdNewFieldName need at least as many entries as icdStoredProc.
    ''' </summary>
    Public Sub FillDynamicDataTablesArray(ByVal icdDt() As DataTable, ByVal icdStoredProc() As String, ByVal icdNewFieldName() As String, ByVal idcSearchodbcConn As Odbc.OdbcConnection)

        ' Step marker updated before each stage and appended to every error message, so the
        ' message shows how far the code got: 3 means Open failed, 6 to 14 point inside one
        ' procedure's work, 15 means Close failed.
        Dim lngCounter As Integer = 0
        Dim strCommand As String = ""

        lngCounter = 1

        Try
            Try
                '********************************************************************************************************
                '* Open a database connection
                lngCounter = 3
                ' The connection is opened once and shared by every procedure in the loop, so it
                ' has to be closed when this method is called; if Open fails, the middle Catch
                ' reports step 3 and still calls Close.
                idcSearchodbcConn.Open()
                '********************************************************************************************************

                '********************************************************************************************************
                'Loop thru the values in the Stored Procedure array
                lngCounter = 4
                ' An empty icdStoredProc array skips the loop, so the connection is only opened
                ' and closed and no table is touched.
                For ab As Integer = 0 To icdStoredProc.Length - 1

                    ' A failure here is reported with its index and the loop goes on to the next
                    ' procedure, so tables filled earlier keep their rows and later ones are still
                    ' tried.
                    Try

                        '********************************************************************************************************
                        'Format each call to a stored procedure using the standard ODBC Escape syntax: Call MyProc
                        lngCounter = 6
                        ' Example: " GetItems " becomes "{call GetItems}"; no parameters are
                        ' attached to the command, so only the procedure name is passed.
                        strCommand = "{call " & icdStoredProc(ab).Trim & "}"
                        '********************************************************************************************************

                        '********************************************************************************************************
                        'If the stored procedure returns a result set
                        lngCounter = 7
                        Dim Cmd As New Odbc.OdbcCommand(strCommand, idcSearchodbcConn)
                        Cmd.CommandType = CommandType.StoredProcedure
                        '********************************************************************************************************

                        '********************************************************************************************************
                        'Omit or set the CommandTimeout property to 0 to disable the timeout in order for the stored procedure(s)
                        'To finish executing.
                        lngCounter = 9
                        ' The value used is 60 seconds; a procedure that runs longer fails during
                        ' Fill, so the per-procedure message shows step 12, not 9.
                        Cmd.CommandTimeout = 60
                        '********************************************************************************************************

                        '********************************************************************************************************
                        'Use a DataAdapter to capture the result
                        Dim objAdapter As New Odbc.OdbcDataAdapter
                        lngCounter = 11
                        ' The adapter uses Cmd as its select command; because the connection is
                        ' already open, Fill leaves it open for the next procedure.
                        objAdapter = New Odbc.OdbcDataAdapter(Cmd)
                        '********************************************************************************************************

                        '********************************************************************************************************
                        'Populate the DataTable with the new result set
                        lngCounter = 12
                        ' Fill adds the result rows to whatever the table already holds, so
                        ' calling this method again on the same table adds the rows a second time
                        ' unless the table has a primary key.
                        objAdapter.Fill(icdDt(ab))
                        '********************************************************************************************************

                        lngCounter = 14
                        ' A blank or all-space name adds no column; a Nothing entry throws on
                        ' Trim, which the per-procedure Catch reports after the table has already
                        ' been filled.
                        If icdNewFieldName(ab).Trim <> "" Then
                            '**************************************************************************************************************
                            'Create a new Int32 column with the given name
                            Dim Col As New DataColumn()
                            Col.ColumnName = icdNewFieldName(ab).Trim
                            Col.Caption = icdNewFieldName(ab).Trim
                            ' The column is added after the fill, so every row read here holds
                            ' DBNull in it, which AllowDBNull = True allows.
                            Col.DataType = System.Type.GetType("System.Int32")
                            Col.AllowDBNull = True
                            Col.Unique = False

                            ' If the table already has a column of this name, for example from a
                            ' second call on the same table, Add throws and the error is reported
                            ' for this index while the filled rows stay.
                            icdDt(ab).Columns.Add(Col)
                            '**************************************************************************************************************

                        End If

                        '********************************************************************************************************
                        'Report any errors to the core application
                    Catch ex As Exception
                        ' Err.Description carries the message of the caught exception; the
                        ' trailing "12 2", for example, means the Fill of the third procedure
                        ' failed.
                        MsgBox("Error #410402 " & Err.Description & ". Please contact your system manager. " & lngCounter & " " & ab)
                    End Try
                Next
                '********************************************************************************************************


                '********************************************************************************************************
                'Release resources that are open
                lngCounter = 15
                ' Reached only after the loop ends; errors inside single procedures are caught
                ' within the loop and do not skip this Close.
                idcSearchodbcConn.Close()
                '********************************************************************************************************

                '********************************************************************************************************
                'Report any errors to the core application
                lngCounter = 16
            Catch ex As Exception
                ' Only errors outside the per-procedure Try land here, which in practice means
                ' Open (step 3) or the Close above (step 15); the connection is closed again
                ' before leaving.
                MsgBox("Error #410203 " & Err.Description & ". Please contact your system manager. " & lngCounter)
                idcSearchodbcConn.Close()
            End Try

            ' Reached on both the success path and the error path of the middle Try.
            lngCounter = 18
        Catch ex As Exception
            ' Catches only exceptions thrown inside the middle Catch itself, such as a Close that
            ' fails again after the first error.
            MsgBox("# 410404 " & Err.Description & ". Please contact your system manager. " & lngCounter)
        End Try

    End Sub

    ''' <summary>
    ''' Fills one DataSet per procedure: icdDs(ab) receives the result of icdStoredProc(ab).
    ''' icdTables is a single String, so icdTables(ab) is its character at position ab; with "ABC",
    ''' procedure 0 fills table "A" in icdDs(0) and procedure 1 fills table "B" in icdDs(1).
    ''' </summary>
    Public Sub FillDynamicDataSetsArray(ByVal icdDs() As DataSet, ByVal icdTables As String, ByVal icdStoredProc() As String, ByVal idcSearchodbcConn As Odbc.OdbcConnection)

        Dim lngCounter As Integer = 0
        Dim strCommand As String = ""

        lngCounter = 1

        Try
            Try
                '********************************************************************************************************
                '* Open a database connection
                lngCounter = 3
                idcSearchodbcConn.Open()
                '********************************************************************************************************

                '********************************************************************************************************
                'Loop thru the values in the Stored Procedure array
                lngCounter = 4
                ' A string in icdTables that is shorter than the procedure array throws
                ' IndexOutOfRangeException on the extra indexes, and each is reported and skipped
                ' by the per-procedure Catch.
                For ab As Integer = 0 To icdStoredProc.Length - 1

                    Try

                        '********************************************************************************************************
                        'Format each call to a stored procedure using the standard ODBC Escape syntax: Call MyProc
                        lngCounter = 6
                        strCommand = "{call " & icdStoredProc(ab).Trim & "}"
                        '********************************************************************************************************

                        '********************************************************************************************************
                        'If the stored procedure returns a result set
                        lngCounter = 7
                        Dim Cmd As New Odbc.OdbcCommand(strCommand, idcSearchodbcConn)
                        Cmd.CommandType = CommandType.StoredProcedure
                        '********************************************************************************************************

                        '********************************************************************************************************
                        'Omit or set the CommandTimeout property to 0 to disable the timeout in order for the stored procedure(s)
                        'To finish executing.
                        lngCounter = 9
                        Cmd.CommandTimeout = 60
                        '********************************************************************************************************

                        '********************************************************************************************************
                        'Use a DataAdapter and DataSet to capture the result
                        Dim objAdapter As New Odbc.OdbcDataAdapter
                        lngCounter = 11
                        objAdapter = New Odbc.OdbcDataAdapter(Cmd)
                        '********************************************************************************************************

                        '********************************************************************************************************
                        'Populate the DataSet with the new result set 
                        'and add it to the Tables collection within the DataSet
                        lngCounter = 12
                        ' Fill creates the named table in the DataSet if it does not exist and
                        ' otherwise adds the rows to it; CStr turns the single character into a
                        ' one-letter table name.
                        objAdapter.Fill(icdDs(ab), CStr(icdTables(ab)))
                        '********************************************************************************************************

                        lngCounter = 14

                        '********************************************************************************************************
                        'Report any errors to the core application
                    Catch ex As Exception
                        ' Same per-procedure report as in the DataTable version; the fills for the
                        ' other indexes still run.
                        MsgBox("Error #410402 " & Err.Description & ". Please contact your system manager. " & lngCounter & " " & ab)
                    End Try
                Next
                '********************************************************************************************************


                '********************************************************************************************************
                'Release resources that are open
                lngCounter = 15
                idcSearchodbcConn.Close()
                '********************************************************************************************************

                '********************************************************************************************************
                'Report any errors to the core application
                lngCounter = 16
            Catch ex As Exception
                ' Same handling as the DataTable version, with its own error number so the message
                ' shows which method failed.
                MsgBox("Error #410400 " & Err.Description & ". Please contact your system manager. " & lngCounter)
                idcSearchodbcConn.Close()
            End Try

            lngCounter = 18
        Catch ex As Exception
            MsgBox("# 410404 " & Err.Description & ". Please contact your system manager. " & lngCounter)
        End Try

    End Sub

    ''' <summary>
    ''' Puts every procedure's result into one DataSet, using icdTables(ab) as the table name for
    ''' procedure ab; two procedures given the same name add their rows to one table.
    ''' </summary>
    Public Sub FillDynamicDataSetArray(ByVal icdDs As DataSet, ByVal icdTables() As String, ByVal icdStoredProc() As String, ByVal idcSearchodbcConn As Odbc.OdbcConnection)

        Dim lngCounter As Integer = 0
        Dim strCommand As String = ""

        lngCounter = 1

        Try
            Try
                '********************************************************************************************************
                '* Open a database connection
                lngCounter = 3
                idcSearchodbcConn.Open()
                '********************************************************************************************************

                '********************************************************************************************************
                'Loop thru the values in the Stored Procedure array
                lngCounter = 4
                ' icdTables must have at least as many names as icdStoredProc has entries; a
                ' missing name fails only that procedure.
                For ab As Integer = 0 To icdStoredProc.Length - 1

                    Try

                        '********************************************************************************************************
                        'Format each call to a stored procedure using the standard ODBC Escape syntax: Call MyProc
                        lngCounter = 6
                        strCommand = "{call " & icdStoredProc(ab).Trim & "}"
                        '********************************************************************************************************

                        '********************************************************************************************************
                        'If the stored procedure returns a result set
                        lngCounter = 7
                        Dim Cmd As New Odbc.OdbcCommand(strCommand, idcSearchodbcConn)
                        Cmd.CommandType = CommandType.StoredProcedure
                        '********************************************************************************************************

                        '********************************************************************************************************
                        'Omit or set the CommandTimeout property to 0 to disable the timeout in order for the stored procedure(s)
                        'To finish executing.
                        lngCounter = 9
                        Cmd.CommandTimeout = 60
                        '********************************************************************************************************

                        '********************************************************************************************************
                        'Use a DataAdapter and DataSet to capture the result
                        Dim objAdapter As New Odbc.OdbcDataAdapter
                        lngCounter = 11
                        objAdapter = New Odbc.OdbcDataAdapter(Cmd)
                        '********************************************************************************************************

                        '********************************************************************************************************
                        'Populate the DataSet with the new result set 
                        'and add it to the Tables collection within the DataSet
                        lngCounter = 12
                        ' Example: procedures {"GetItems", "GetDepts"} with names {"Items",
                        ' "Depts"} leave two tables, "Items" and "Depts", in icdDs.
                        objAdapter.Fill(icdDs, icdTables(ab))
                        '********************************************************************************************************

                        lngCounter = 14

                        '********************************************************************************************************
                        'Report any errors to the core application
                    Catch ex As Exception
                        ' The index ab in the message also locates the table name that was being
                        ' filled.
                        MsgBox("Error #410402 " & Err.Description & ". Please contact your system manager. " & lngCounter & " " & ab)
                    End Try
                Next
                '********************************************************************************************************


                '********************************************************************************************************
                'Release resources that are open
                lngCounter = 15
                idcSearchodbcConn.Close()
                '********************************************************************************************************

                '********************************************************************************************************
                'Report any errors to the core application
                lngCounter = 16
            Catch ex As Exception
                ' Reports an Open or Close failure for the single-DataSet method and closes the
                ' connection before the outer handler.
                MsgBox("Error #410503 " & Err.Description & ". Please contact your system manager. " & lngCounter)
                idcSearchodbcConn.Close()
            End Try

            lngCounter = 18
        Catch ex As Exception
            MsgBox("# 410404 " & Err.Description & ". Please contact your system manager. " & lngCounter)
        End Try

    End Sub

    ''' <summary>
    ''' Writes one label job of plain command lines: a caption with the employee code, up to 24
    ''' characters of description, the item and quantity either as a barcode element or as text, and
    ''' a price and total line. The horizontal origin of every element depends on the marker file.
    ''' </summary>
    Public Function GeneraCodigoBarra(ByVal gcbItem As String, ByVal gcbDescripcion As String, ByVal gcbCodigoBarra As String, ByVal gcbPrecio As String, ByVal gcbCantidad As String, ByVal gcbTotal As String, ByVal gcbCodigoEmpleado As String, ByVal gcbCodigoDepto As String) As String


        Dim strReturn As String = ""  'Return Value

        Dim RandomClass As New System.Random
        Dim strFileName As String

        Dim objStreamWriter As System.IO.StreamWriter
        Dim lb As Boolean = False

        Dim lngRandomvalue As Double = 0
        Dim intCodigo As String = ""
        Dim intSecuencia As String = ""
        Dim strCodigoEmpleado As String = ""

        ' Dir returns the file name when the marker file exists and an empty string when it does
        ' not; lb then picks the x origin, 10 when the file is present and 226 when it is absent.
        If Dir("c:\7422.CEN") <> "" Then
            lb = True
        Else
            lb = False
        End If


        ' Random.Next gives a non-negative Int32; stored as a Double and turned into text it has
        ' no decimal part. Example: 1804289383 gives "1804289383", Left keeps "18042893", and
        ' department " 07 " adds ".07" to make "18042893.07". A small value such as 52719 keeps
        ' all five digits, giving "52719.07".
        lngRandomvalue = RandomClass.Next()
        intCodigo = Microsoft.VisualBasic.Strings.Left(lngRandomvalue.ToString.Trim, 8)
        ' A one-character department code keeps just that character; a Nothing department code
        ' throws on Trim before any file is opened, and the exception goes to the caller.
        intSecuencia = Microsoft.VisualBasic.Strings.Left(gcbCodigoDepto.Trim, 2)
        intCodigo = intCodigo & "." & intSecuencia

        strFileName = "F:\MOSTRAD\IMPTICKE\" & intCodigo.Trim

        strCodigoEmpleado = "Tienda Modelo [" & gcbCodigoEmpleado.Trim & "]"


        ' The True argument opens the file in append mode, so if the random name already exists
        ' this label is written after the contents already there.
        objStreamWriter = New System.IO.StreamWriter(strFileName, True)

        ' Two "N" lines start the job and one more follows the "P1" line at its end.
        objStreamWriter.WriteLine("N")
        objStreamWriter.WriteLine("N")

        If lb = False Then

            ' The employee code goes inside square brackets after a fixed caption; code "E15" ends
            ' in "[E15]".
            objStreamWriter.WriteLine("A226,10,0,4,1,1,N,""" & strCodigoEmpleado.Trim & """")
            ' Mid keeps the first 24 characters of the trimmed description, or all of it when
            ' shorter.
            objStreamWriter.WriteLine("A226,40,0,4,1,1,N,""" & Microsoft.VisualBasic.Mid(gcbDescripcion.Trim, 1, 24) & """")

            ' A trimmed barcode of 5 characters or fewer, or one that starts with the fixed
            ' 8-digit prefix, is printed as a barcode element ("B" line). Any other value, such as
            ' a 13-digit code with a different prefix, is printed as plain text ("A" line). Or
            ' evaluates both tests either way.
            If Microsoft.VisualBasic.Len(gcbCodigoBarra.Trim) <= 5 Or Microsoft.VisualBasic.Left(gcbCodigoBarra.Trim, 8) = "74602379" Then
                ' The encoded value is item and quantity joined by "+", so item "1050" with
                ' quantity "3" gives "1050+3".
                objStreamWriter.WriteLine("B226,80,0,1,2,30,50,B,""" & gcbItem.Trim & "+" & gcbCantidad.Trim & """")
            Else
                objStreamWriter.WriteLine("A226,80,0,1,2,1,N,""" & gcbItem.Trim & "+" & gcbCantidad.Trim & """")
            End If

            ' Price and total are copied as given, with no number formatting, for example "Pre:
            ' 150.00 Tot: 450.00".
            objStreamWriter.WriteLine("A226,160,0,3,1,1,N,""Pre: " & gcbPrecio.Trim & " Tot: " & gcbTotal.Trim & """")

        Else

            ' Same four elements as the other branch, each moved to x origin 10.
            objStreamWriter.WriteLine("A10,10,0,4,1,1,N,""" & strCodigoEmpleado.Trim & """")
            objStreamWriter.WriteLine("A10,40,0,4,1,1,N,""" & Microsoft.VisualBasic.Mid(gcbDescripcion.Trim, 1, 24) & """")

            If Microsoft.VisualBasic.Len(gcbCodigoBarra.Trim) <= 5 Or Microsoft.VisualBasic.Left(gcbCodigoBarra.Trim, 8) = "74602379" Then
                objStreamWriter.WriteLine("B10,80,0,1,2,30,50,B,""" & gcbItem.Trim & "+" & gcbCantidad.Trim & """")
            Else
                objStreamWriter.WriteLine("A10,80,0,1,2,1,N,""" & gcbItem.Trim & "+" & gcbCantidad.Trim & """")
            End If

            ' gcbPrecio is already a String, so ToString returns the same text; this line's text
            ' starts with a space that the other branch does not have.
            objStreamWriter.WriteLine("A10,160,0,3,1,1,N,"" Pre: " & gcbPrecio.ToString.Trim & " Tot: " & gcbTotal.Trim & """")

        End If

        ' "P1" comes after all the element lines.
        objStreamWriter.WriteLine("P1")
        objStreamWriter.WriteLine("N")

        objStreamWriter.Flush()
        ' Close flushes and releases the file; until this point the job file may be incomplete on
        ' disk.
        objStreamWriter.Close()


        Return strReturn

    End Function

    ''' <summary>
    ''' Writes the same information as GeneraCodigoBarra, with the same file naming, but in a second
    ''' command form. A fixed header defines four fields (H1, H2, B3 and H4), and four data lines
    ''' follow in that order: employee caption, description, item plus quantity, and price and
    ''' total.
    ''' </summary>
    Public Function GeneraCodigoBarraII(ByVal gcbItem As String, ByVal gcbDescripcion As String, ByVal gcbCodigoBarra As String, ByVal gcbPrecio As String, ByVal gcbCantidad As String, ByVal gcbTotal As String, ByVal gcbCodigoEmpleado As String, ByVal gcbCodigoDepto As String) As String


        Dim strReturn As String = ""  'Return Value

        Dim RandomClass As New System.Random
        Dim strFileName As String

        Dim objStreamWriter As System.IO.StreamWriter
        Dim lb As Boolean = False

        Dim lngRandomvalue As Double = 0
        Dim intCodigo As String = ""
        Dim intSecuencia As String = ""
        Dim strCodigoEmpleado As String = ""

        If Dir("c:\7422.CEN") <> "" Then
            lb = True
        Else
            lb = False
        End If


        ' The file name is built exactly as in GeneraCodigoBarra: up to 8 digits of a random
        ' number, a dot, and the first two characters of the department code.
        lngRandomvalue = RandomClass.Next()
        intCodigo = Microsoft.VisualBasic.Strings.Left(lngRandomvalue.ToString.Trim, 8)
        intSecuencia = Microsoft.VisualBasic.Strings.Left(gcbCodigoDepto.Trim, 2)
        intCodigo = intCodigo & "." & intSecuencia

        strFileName = "F:\MOSTRAD\IMPTICKE\" & intCodigo.Trim

        strCodigoEmpleado = "Tienda Modelo [" & gcbCodigoEmpleado.Trim & "]"


        objStreamWriter = New System.IO.StreamWriter(strFileName, True)

        ' Each line wraps its command between the literal text tokens "<STX>" and "<ETX>", written
        ' as those characters.
        objStreamWriter.WriteLine("<STX><ESC>C<ETX>")
        objStreamWriter.WriteLine("<STX><ESC>P<ETX>")
        objStreamWriter.WriteLine("<STX>E5;F5;<ETX>")
        objStreamWriter.WriteLine("<STX>L39;D0;<ETX>")

        ' The field definitions have to come before the "R" line and the data block that starts
        ' with "<ESC>E5<CAN>"; the data lines below are written in the same order as these
        ' definitions.
        objStreamWriter.WriteLine("<STX>H1,Text1;o170,25;f3;r0;c25;h13;w13;b0;d0,35;<ETX>")
        objStreamWriter.WriteLine("<STX>H2,Text1;o150,25;f3;r0;c25;h13;w13;b0;d0,35;<ETX>")
        objStreamWriter.WriteLine("<STX>B3,Bar0;o120,25;f3;c6,0;h60;w2;r1;i2;d0,20;<ETX>")
        objStreamWriter.WriteLine("<STX>D39;<ETX>")
        objStreamWriter.WriteLine("<STX>H4,Text1;o30,25;f3;r0;c25;h13;w13;b0;d0,35;<ETX>")
        objStreamWriter.WriteLine("<STX>R<ETX>")
        objStreamWriter.WriteLine("<STX><ESC>E5<CAN><ETX>")


        If lb = False Then

            ' Each data line ends with the "<CR>" token before "<ETX>".
            objStreamWriter.WriteLine("<STX>" & strCodigoEmpleado.Trim & "<CR><ETX>")
            ' The description is cut to its first 24 characters, as in the first label format.
            objStreamWriter.WriteLine("<STX>" & Microsoft.VisualBasic.Mid(gcbDescripcion.Trim, 1, 24) & "<CR><ETX>")

            If Microsoft.VisualBasic.Len(gcbCodigoBarra.Trim) <= 5 Or Microsoft.VisualBasic.Left(gcbCodigoBarra.Trim, 8) = "74602379" Then
                objStreamWriter.WriteLine("<STX>" & gcbItem.Trim & "+" & gcbCantidad.Trim & "<CR><ETX>")
            Else
                objStreamWriter.WriteLine("<STX>" & gcbItem.Trim & "+" & gcbCantidad.Trim & "<CR><ETX>")
            End If

            objStreamWriter.WriteLine("<STX>Pre: " & gcbPrecio.Trim & " Tot: " & gcbTotal.Trim & "<CR><ETX>")


        Else

            objStreamWriter.WriteLine("<STX>" & strCodigoEmpleado.Trim & "<CR><ETX>")
            objStreamWriter.WriteLine("<STX>" & Microsoft.VisualBasic.Mid(gcbDescripcion.Trim, 1, 24) & "<CR><ETX>")

            If Microsoft.VisualBasic.Len(gcbCodigoBarra.Trim) <= 5 Or Microsoft.VisualBasic.Left(gcbCodigoBarra.Trim, 8) = "74602379" Then
                objStreamWriter.WriteLine("<STX>" & gcbItem.Trim & "+" & gcbCantidad.Trim & "<CR><ETX>")
            Else
                objStreamWriter.WriteLine("<STX>" & gcbItem.Trim & "+" & gcbCantidad.Trim & "<CR><ETX>")
            End If

            objStreamWriter.WriteLine("<STX> Pre: " & gcbPrecio.ToString.Trim & " Tot: " & gcbTotal.Trim & "<CR><ETX>")

        End If


        ' The count in the "<US>" line is a fixed 1 here, while the Tick variants write the parsed
        ' quantity.
        objStreamWriter.WriteLine("<STX><US> 1 <ETX>")
        objStreamWriter.WriteLine("<STX><ETB><ETX>")

        objStreamWriter.Flush()
        objStreamWriter.Close()


        Return strReturn

    End Function

    ''' <summary>
    ''' Writes a price tag job with six text fields, H0 to H5. Its data lines are the description
    ''' split over two lines, the item code, the employee code, the price with a "$" sign, and a tax
    ''' note chosen by gcbTotal.
    ''' </summary>
    Public Function GeneraCodigoBarraTickPrecio(ByVal gcbItem As String, ByVal gcbDescripcion As String, ByVal gcbCodigoBarra As String, ByVal gcbPrecio As String, ByVal gcbCantidad As String, ByVal gcbTotal As String, ByVal gcbCodigoEmpleado As String, ByVal gcbCodigoDepto As String) As String

        Dim strReturn As String = ""  'Return Value

        Dim RandomClass As New System.Random
        Dim strFileName As String

        Dim objStreamWriter As System.IO.StreamWriter
        Dim lb As Boolean = False

        Dim lngRandomvalue As Double = 0
        Dim intCodigo As String = ""
        Dim lngTempValor As Long = 0

        ' Val reads the leading number of the text and CLng rounds it: "3 pcs" gives 3, "abc"
        ' gives 0, and "2.6" gives 3. This value goes into the "<US>" line after the data.
        lngTempValor = CLng(Microsoft.VisualBasic.Val(gcbCantidad))

        If Dir("c:\7422.CEN") <> "" Then
            lb = True
        Else
            lb = False
        End If

        ' Same random file name rule as the other label functions; the file is opened in append
        ' mode as well.
        lngRandomvalue = RandomClass.Next()
        intCodigo = Microsoft.VisualBasic.Strings.Left(lngRandomvalue.ToString.Trim, 8)
        intCodigo = intCodigo & "." & Microsoft.VisualBasic.Strings.Left(gcbCodigoDepto.Trim, 2)

        strFileName = "F:\MOSTRAD\IMPTICKE\" & intCodigo.Trim

        objStreamWriter = New System.IO.StreamWriter(strFileName, True)
        objStreamWriter.WriteLine("<STX><ESC>C<ETX>")
        objStreamWriter.WriteLine("<STX><ESC>P<ETX>")
        objStreamWriter.WriteLine("<STX>E5;F5;<ETX>")

        If lb = False Then
            ' Six field definitions with fixed positions; the six data lines written after the
            ' "R;" line follow the same H0 to H5 order.
            objStreamWriter.WriteLine("<STX>H0;o180,12;f3;r0;c25;h13;w13;d0,35;<ETX>")
            objStreamWriter.WriteLine("<STX>H1;o150,12;f3;r0;c25;h13;w13;d0,35;<ETX>")
            objStreamWriter.WriteLine("<STX>H2;o150,230;f3;r0;c25;h15;w13;d0,35;<ETX>")
            objStreamWriter.WriteLine("<STX>H3;o120,230;f3;r0;c25;h13;w13;d0,35;<ETX>")
            objStreamWriter.WriteLine("<STX>H4;o100,15;f3;r0;c25;h33;w28;d0,35;<ETX>")
            objStreamWriter.WriteLine("<STX>H5;o30,12;f3;r0;c25;h15;w15;d0,35;<ETX>")
        Else
            objStreamWriter.WriteLine("<STX>H0;o180,12;f3;r0;c25;h13;w13;d0,35;<ETX>")
            objStreamWriter.WriteLine("<STX>H1;o150,12;f3;r0;c25;h13;w13;d0,35;<ETX>")
            objStreamWriter.WriteLine("<STX>H2;o150,230;f3;r0;c25;h15;w13;d0,35;<ETX>")
            objStreamWriter.WriteLine("<STX>H3;o120,230;f3;r0;c25;h13;w13;d0,35;<ETX>")
            objStreamWriter.WriteLine("<STX>H4;o100,15;f3;r0;c25;h33;w28;d0,35;<ETX>")
            objStreamWriter.WriteLine("<STX>H5;o30,12;f3;r0;c25;h15;w15;d0,35;<ETX>")
        End If

        objStreamWriter.WriteLine("<STX>R;<ETX>")
        objStreamWriter.WriteLine("<STX><ESC>E5<CAN><ETX>")

        ' The description is split into characters 1 to 24 and 25 to 39. A 30-character
        ' description gives 24 characters and then 6; a description of 24 characters or fewer
        ' leaves the second line empty, because Mid returns an empty string when the start is past
        ' the end.
        objStreamWriter.WriteLine("<STX>" & Microsoft.VisualBasic.Mid(gcbDescripcion.Trim, 1, 24) & "<CR><ETX>")
        objStreamWriter.WriteLine("<STX>" & Microsoft.VisualBasic.Mid(gcbDescripcion.Trim, 25, 15) & "<CR><ETX>")

        ' The item and employee codes are written with the fixed labels "Cod:" and "Emp:".
        objStreamWriter.WriteLine("<STX>Cod:" & gcbItem.Trim & "<CR><ETX>")
        objStreamWriter.WriteLine("<STX>Emp:" & gcbCodigoEmpleado.Trim & "<CR><ETX>")

        ' The price is copied as given after "$", so "150.00" becomes "$150.00".
        objStreamWriter.WriteLine("<STX>$" & gcbPrecio.Trim & "<CR><ETX>")

        ' The String gcbTotal is compared as a number: "1" or "1.00" writes the tax note and "0"
        ' writes an empty data line. Any other number writes neither line, leaving five data lines
        ' for six fields, and non-numeric text throws InvalidCastException to the caller.
        If gcbTotal = 1 Then
            objStreamWriter.WriteLine("<STX>ITBIS INCLUIDO<CR><ETX>")
        ElseIf gcbTotal = 0 Then
            objStreamWriter.WriteLine("<STX><CR><ETX>")
        End If

        'Cantidad

        objStreamWriter.WriteLine("<STX><US>" & lngTempValor.ToString.Trim & "<ETX>")

        ' The "<ETB>" line closes the data block of this job.
        objStreamWriter.WriteLine("<STX><ETB><ETX>")

        objStreamWriter.Flush()
        objStreamWriter.Close()

        Return strReturn

    End Function

    ''' <summary>
    ''' Writes a product label job: the item code, up to 35 characters of description, and the
    ''' employee code, followed by the parsed quantity. When gcbTotal is 1, a second short block
    ''' follows.
    ''' </summary>
    Public Function GeneraCodigoBarraTickProductos(ByVal gcbItem As String, ByVal gcbDescripcion As String, ByVal gcbCodigoBarra As String, ByVal gcbPrecio As String, ByVal gcbCantidad As String, ByVal gcbTotal As String, ByVal gcbCodigoEmpleado As String, ByVal gcbCodigoDepto As String) As String

        Dim strReturn As String = ""  'Return Value

        Dim RandomClass As New System.Random
        Dim strFileName As String

        Dim objStreamWriter As System.IO.StreamWriter
        Dim lb As Boolean = False

        Dim lngRandomvalue As Double = 0
        Dim intCodigo As String = ""
        Dim lngTempValor As Long = 0

        ' Same Val and CLng conversion as in the price tag: "4" gives 4 and non-numeric text gives
        ' 0.
        lngTempValor = CLng(Microsoft.VisualBasic.Val(gcbCantidad))

        If Dir("c:\7422.CEN") <> "" Then
            lb = True
        Else
            lb = False
        End If


        lngRandomvalue = RandomClass.Next()
        intCodigo = Microsoft.VisualBasic.Strings.Left(lngRandomvalue.ToString.Trim, 8)
        intCodigo = intCodigo & "." & Microsoft.VisualBasic.Strings.Left(gcbCodigoDepto.Trim, 2)

        strFileName = "F:\MOSTRAD\IMPTICKE\" & intCodigo.Trim

        objStreamWriter = New System.IO.StreamWriter(strFileName, True)

        objStreamWriter.WriteLine("<STX><ESC>C<ETX>")
        objStreamWriter.WriteLine("<STX><ESC>P<ETX>")
        objStreamWriter.WriteLine("<STX>E5;F5;<ETX>")

        ' The header defines a barcode field B0, text fields H1 and H2, and a U3 entry, in that
        ' order, before the "R" line.
        objStreamWriter.WriteLine("<STX>L39;D0;<ETX>")

        objStreamWriter.WriteLine("<STX>B0,Bar0;o70,25;f3;c6,0;h40;w2;r1;i2;d0,13;<ETX>")
        objStreamWriter.WriteLine("<STX>D39;<ETX>")
        objStreamWriter.WriteLine("<STX>H1,Text1;o100,25;f3;r0;c0;h1;w1;b0;d0,35;<ETX>")


        objStreamWriter.WriteLine("<STX>H2,Text1;o24,200;f3;r0;c0;h1;w1;b0;d0,35;<ETX>")

        objStreamWriter.WriteLine("<STX>U3;o78,23;f3;c0;h1;w1;<ETX>")
        objStreamWriter.WriteLine("<STX>R<ETX>")
        objStreamWriter.WriteLine("<STX><ESC>E5<CAN><ETX>")

        ' Three data lines follow: the trimmed item code, the first 35 characters of the
        ' description, and "Emp:" with the employee code.
        objStreamWriter.WriteLine("<STX>" & gcbItem.Trim & "<CR><ETX>")
        objStreamWriter.WriteLine("<STX>" & Microsoft.VisualBasic.Mid(gcbDescripcion.Trim, 1, 35) & "<CR><ETX>")

        objStreamWriter.WriteLine("<STX>Emp:" & gcbCodigoEmpleado.Trim & "<CR><ETX>")

        ' The quantity parsed above is the count in this job's "<US>" line.
        objStreamWriter.WriteLine("<STX><US>" & lngTempValor.ToString.Trim & "<ETX>")

        objStreamWriter.WriteLine("<STX><ETB><ETX>")


        ' When gcbTotal compares equal to 1, a second block is written after the first one closes,
        ' with two empty data lines and a fixed count of 1. "0" or any other number skips it, and
        ' non-numeric text throws as in the price tag.
        If gcbTotal = 1 Then
            objStreamWriter.WriteLine("<STX><ESC>E5<CAN><ETX>")
            objStreamWriter.WriteLine("<STX><CR><ETX>")
            objStreamWriter.WriteLine("<STX><CR><ETX>")
            objStreamWriter.WriteLine("<STX><US>1<ETX>")

            objStreamWriter.WriteLine("<STX><ETB><ETX>")
        End If

        objStreamWriter.Flush()
        objStreamWriter.Close()


        Return strReturn

    End Function

    ''' <summary>
    ''' Writes a location label job: a barcode field and three text fields are defined, then four
    ''' data lines follow. These are the item code, two 20-character parts of the description, and
    ''' the item code again.
    ''' </summary>
    Public Function GeneraCodigoBarraTickUbicaciones(ByVal gcbItem As String, ByVal gcbDescripcion As String, ByVal gcbCodigoBarra As String, ByVal gcbPrecio As String, ByVal gcbCantidad As String, ByVal gcbTotal As String, ByVal gcbCodigoEmpleado As String, ByVal gcbCodigoDepto As String) As String

        Dim strReturn As String = ""  'Return Value

        Dim RandomClass As New System.Random
        Dim strFileName As String

        Dim objStreamWriter As System.IO.StreamWriter
        Dim lb As Boolean = False

        Dim lngRandomvalue As Double = 0
        Dim intCodigo As String = ""
        Dim lngTempValor As Long = 0

        ' The quantity is parsed with Val and CLng as in the other Tick functions and is written
        ' as the job's count.
        lngTempValor = CLng(Microsoft.VisualBasic.Val(gcbCantidad))

        If Dir("c:\7422.CEN") <> "" Then
            lb = True
        Else
            lb = False
        End If


        lngRandomvalue = RandomClass.Next()
        intCodigo = Microsoft.VisualBasic.Strings.Left(lngRandomvalue.ToString.Trim, 8)
        intCodigo = intCodigo & "." & Microsoft.VisualBasic.Strings.Left(gcbCodigoDepto.Trim, 2)

        strFileName = "F:\MOSTRAD\IMPTICKE\" & intCodigo.Trim

        objStreamWriter = New System.IO.StreamWriter(strFileName, True)

        objStreamWriter.WriteLine("<STX><ESC>C<ETX>")
        objStreamWriter.WriteLine("<STX><ESC>P<ETX>")
        objStreamWriter.WriteLine("<STX>E5;F5;<ETX>")
        ' The header starts the same way as in the product label; the field definitions below give
        ' each field its own position and size.
        objStreamWriter.WriteLine("<STX>L39;D0;<ETX>")


        objStreamWriter.WriteLine("<STX>D39;<ETX>")


        ' Four definitions, B0 and H1 to H3, match the four data lines written after the
        ' "<ESC>E5<CAN>" line.
        objStreamWriter.WriteLine("<STX>B0,Bar0;o110,26;f3;c6,0;h90;w3;r1;i2;d0,13;<ETX>")
        objStreamWriter.WriteLine("<STX>H1,Text1;o100,25;f3;r0;c0;h1;w1;b0;d0,35;<ETX>")
        objStreamWriter.WriteLine("<STX>H2,Text2;o140,26;f3;r0;c2;h2;w1;b0;d0,40;<ETX>")
        objStreamWriter.WriteLine("<STX>H3,Text3;o180,390;f2;r0;c0;h5;w3;b0;d0,35;<ETX>")
        objStreamWriter.WriteLine("<STX>R<ETX>")

        objStreamWriter.WriteLine("<STX><ESC>E5<CAN><ETX>")
        ' The item code is written as both the first and the fourth data line.
        objStreamWriter.WriteLine("<STX>" & gcbItem.Trim & "<CR><ETX>")
        ' The description is split at 20 characters: a 30-character text gives characters 1 to 20
        ' and then 21 to 30, and text of 20 characters or fewer leaves the second part empty.
        objStreamWriter.WriteLine("<STX>" & Microsoft.VisualBasic.Mid(gcbDescripcion.Trim, 1, 20) & "<CR><ETX>")
        objStreamWriter.WriteLine("<STX>" & Microsoft.VisualBasic.Mid(gcbDescripcion.Trim, 21, 20) & "<CR><ETX>")
        objStreamWriter.WriteLine("<STX>" & gcbItem.Trim & "<CR><ETX>")
        ' The parsed quantity goes into the "<US>" line after the four data lines.
        objStreamWriter.WriteLine("<STX><US>" & lngTempValor.ToString.Trim & "<ETX>")

        objStreamWriter.WriteLine("<STX><ETB><ETX>")

        ' The file is complete only after Close; an exception thrown before this point goes to the
        ' caller.
        objStreamWriter.Flush()
        objStreamWriter.Close()


        Return strReturn

    End Function

End Class
