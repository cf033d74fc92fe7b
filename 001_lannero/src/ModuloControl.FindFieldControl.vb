Imports System.Data.SqlTypes
Imports System.Data.OleDb
Imports System.Runtime
Imports System
Imports System.Globalization.CultureInfo
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms.Control

Partial Module ModuloControl

    ''' <summary>
    ''' Looks for the control whose tag names the given table and field. Without an As clause the
    ''' result is Object: the control itself on a match, otherwise the string "". Callers must test
    ''' the type before using it as a Control. Only the control passed in is inspected; child
    ''' controls are not searched.
    ''' </summary>
    Public Function AsignarControlBuscadoCtrlDetail(ByVal abcControlSelected As Control, ByVal abcStrNombreTablaSelected As String, ByVal abcStrNombreCampoSelected As String)

        ' The three locals must start empty because the table name is built by appending one
        ' character at a time.
        Dim lvStrTagAuxiliar As String = ""
        ' Shared by whichever case runs, and only one case runs per call, so each case starts with
        ' this empty. If the tail holds no "@", this stays empty, and a tag of that form can match
        ' only when the caller's field argument is empty as well.
        Dim lvStrCampoAuxiliar As String = ""
        ' Grows by one character per loop pass until the first "@". Its length at that moment is
        ' the number of tail characters outside the field, which is what the Right call subtracts.
        Dim lvStrTablaAuxiliar As String = ""

        ' An exception thrown outside the per-type handlers ends here without any message, and the
        ' function returns "". This happens, for example, when abcControlSelected is Nothing and
        ' GetType throws.
        Try

            ' The match is on the simple runtime type name, upper-cased. The namespace is ignored,
            ' and a subclass with a different name does not match its base type. Any type not
            ' listed here reaches Case Else and returns "".
            Select Case abcControlSelected.GetType.Name.ToUpperInvariant

                ' All the handled cases read the tag the same way: a 10-character prefix, then the
                ' table name, then "@", then the field name. The only difference between cases is
                ' whether the tag is trimmed before the prefix is cut.
                Case "TEXTBOX"

                    ' Catches anything thrown while reading this control's tag or comparing the
                    ' names, so the outer handler never sees an error from this path. Example: a
                    ' table argument of Nothing makes ToUpper throw below. The message box
                    ' appears, then the Select ends and the function returns "".
                    Try
                        ' The tag needs more than 10 characters and an "S" as its third character
                        ' (Mid is 1-based). And does not short-circuit, so Mid is still evaluated
                        ' when the tag is 10 characters or shorter.
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Trim is applied to the tag, and the prefix is cut from the trimmed
                            ' text, so surrounding spaces do not reach the names. Example: a tag
                            ' of 23 characters plus two trailing spaces has length 25. It trims
                            ' to 23, and the 13 characters after the prefix are kept.
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Mid(Microsoft.VisualBasic.Strings.Trim(abcControlSelected.Tag), 11)
                            ' Characters before the first "@" form the table name. Any later "@"
                            ' stays in the field part. With no "@" at all, the whole tail becomes
                            ' the table name and the field stays empty.
                            For Each chrAux As Char In lvStrTagAuxiliar
                                ' Each Char of the tail is tested before it is appended. That is
                                ' why the "@" never reaches the table name, and why the table
                                ' name's length equals the zero-based index of the "@" in the
                                ' tail.
                                If chrAux = "@" Then
                                    ' Len of the table part counts the characters before "@", so
                                    ' Right keeps the "@" itself. Example: the tail
                                    ' "PEDIDOS@FECHA" has 13 characters and the table part
                                    ' "PEDIDOS" has 7. Right(tail, 6) gives "@FECHA". A match
                                    ' therefore needs abcStrNombreCampoSelected to begin with "@".
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    ' Stopping at the first "@" freezes both names. Without it the
                                    ' loop would keep appending the "@" and the field text to the
                                    ' table name, and would recompute the field at each later "@".
                                    ' Example: "A@B@C" yields table "A" and field "@B@C" only
                                    ' because the loop ends here.
                                    Exit For
                                End If
                                ' Example: for the tail "CLIENTES@NIF" this runs eight times and
                                ' builds "CLIENTES". The ninth character is the "@", and the test
                                ' above ends the loop before it gets here.
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' The comparison is case-insensitive through ToUpper, which uses the
                            ' current culture. If either name argument is Nothing, ToUpper throws,
                            ' and the handler below reports it.
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                ' The control name is stored only on a match. When nothing
                                ' matches, this function leaves the stored name as it was.
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                ' The Return leaves through both Try blocks, neither of which has
                                ' a Finally, so nothing else in the function runs. The caller gets
                                ' the same control object that was passed in, typed as Object.
                                Return abcControlSelected
                            End If
                        End If
                        ' This line runs only when there is no match, because a match has already
                        ' returned.
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        ' MsgBox is modal and blocks until it is dismissed. Afterwards control
                        ' leaves the Select and the function returns "".
                        MsgBox("Error, Ctrl : " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' Unlike TEXTBOX, this case cuts the raw tag without Trim, so spaces are kept as
                ' part of the names.
                Case "COMBOBOX"

                    ' Every case from here on repeats the TEXTBOX steps in its own body, so a
                    ' change to the tag format has to be made in each case to keep them alike.
                    Try
                        ' Of the ten prefix characters only the third is examined, and the other
                        ' nine may hold anything. Example: "AAS0000000PAGOS@IMPORTE" and
                        ' "ZZSZZZZZZZPAGOS@IMPORTE" both pass. The tag is an Object and is
                        ' converted to a String for Mid.
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Example: a 10-character prefix plus "PEDIDOS@FECHA" gives length 23.
                            ' Right(tag, 13) returns "PEDIDOS@FECHA".
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            ' Right keeps every character after the first ten of the raw tag,
                            ' spaces included. Example: ten prefix characters plus "PAGOS@IMPORTE
                            ' " with two trailing spaces give a field of "@IMPORTE  ". That does
                            ' not equal "@IMPORTE", so the control is not returned.
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    ' Once "@" is found, the count passed to Right is at least 1,
                                    ' because the "@" lies in the part not yet taken into the
                                    ' table name. Example: the tail "T@" has length 2 and the
                                    ' table "T" has length 1, so Right returns "@".
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' And evaluates both sides, so the field argument is upper-cased even
                            ' when the table names already differ. A field argument of Nothing
                            ' therefore throws here on every tag that gets this far. Example:
                            ' arguments "pagos" and "@importe" match the tail "PAGOS@IMPORTE".
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                ' The stored value is the control's Name property. It stays in the
                                ' module field after this call returns and is replaced only by a
                                ' later match.
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        ' After the names are cleared, execution leaves the Select and reaches the
                        ' final Return "".
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        ' This message has no space before the colon, unlike TEXTBOX and the other
                        ' trimmed cases. The handling after the message is the same.
                        MsgBox("Error, Ctrl: " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' This case trims the tag the same way as TEXTBOX.
                Case "MASKEDTEXTBOX"

                    ' Shares the trimmed handling of TEXTBOX, so it gives the same answer as the
                    ' raw-tag cases except when the tag has leading or trailing spaces.
                    Try
                        ' The length and the third character are read from the raw tag, while the
                        ' cut below works on the trimmed tag. Example: one space, then
                        ' "ABSDEFGHIJ", then "CAJA@SALDO" has "B" at raw position 3. The tag is
                        ' rejected although its trimmed text has "S" third.
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' The length test above counts trailing spaces that Trim then removes.
                            ' Example: nine characters plus four spaces give length 13 and pass,
                            ' but trim to 9. Mid from position 11 of a nine-character string
                            ' returns "", so the loop below never runs.
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Mid(Microsoft.VisualBasic.Strings.Trim(abcControlSelected.Tag), 11)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    ' Example: the tail "CAJA@SALDO" has 10 characters and "CAJA"
                                    ' has 4, so Right takes 6 characters and the field is
                                    ' "@SALDO".
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' Example: arguments "caja" and "@saldo" are upper-cased to "CAJA" and
                            ' "@SALDO" and match the tail above. The argument "SALDO" without the
                            ' "@" does not.
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        ' A failure here shows only the control name and ends the function with
                        ' "". The exception's own text is not displayed.
                        MsgBox("Error, Ctrl: " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' This case has no body, and Visual Basic cases do not fall through. A DataGrid
                ' therefore never matches and gets "".
                Case "DATAGRID"

                ' The raw tag is used without Trim. On failure this case shows a different message
                ' from the other cases.
                Case "DATETIMEPICKER"

                    ' Date pickers use the raw tag. A trailing space after the field name
                    ' therefore prevents a match here, although the same tag on a TEXTBOX would
                    ' match.
                    Try
                        ' A tag of exactly 10 characters fails this test because Len must exceed
                        ' 10. At 11 characters the tail is a single character.
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Example: an 11-character tag ending in "X" gives Right(tag, 1) =
                            ' "X". With no "@" the table name is "X" and the field stays empty.
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' Example: the prefix plus "VENTAS@FECHA", with arguments "Ventas" and
                            ' "@Fecha", upper-cases to "VENTAS" and "@FECHA" on both sides, so
                            ' this picker is returned.
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                ' Returning here skips the reset line and the handler, and the
                                ' module field already holds this picker's Name.
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        ' The wording differs from the "Error, Ctrl" text used by most cases, so a
                        ' failure on a date control shows a different message.
                        MsgBox("Error, Buscando control en " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The raw tag is used without Trim.
                Case "CHECKBOX"

                    ' CHECKBOX and CHECKBOXADV are separate cases with identical bodies, so a
                    ' change made to one does not carry over to the other.
                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            ' Example with "@" first: the tail "@ACTIVO" stops the loop on its
                            ' first character. The table name stays empty and the field is
                            ' "@ACTIVO".
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' Example with two "@": the tail "SOCIOS@@ALTA" gives table "SOCIOS"
                            ' and field "@@ALTA", so only a field argument of "@@ALTA" matches.
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        MsgBox("Error, Ctrl: " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The raw tag is used without Trim.
                Case "RADIOBUTTON"

                    ' Uses the raw tag like COMBOBOX, so leading spaces move the cut back into the
                    ' prefix.
                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Example: two spaces, ten prefix characters and "TIPO@CLASE" make 22
                            ' characters. Even if the raw third-character test passes, Right(tag,
                            ' 12) also keeps the last two prefix characters, so the table name
                            ' begins with them and "TIPO" does not match.
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' Both names must match. A right table with a wrong field, such as
                            ' "TIPO" with "@GRUPO" against "TIPO@CLASE", falls through to the
                            ' reset line and the function returns "".
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        MsgBox("Error, Ctrl: " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The tag is trimmed before cutting, as in TEXTBOX.
                Case "TEXTBOXEXT"

                    ' Belongs to the trimmed group with TEXTBOX, MASKEDTEXTBOX, CURRENCYTEXTBOX,
                    ' CURRENCYEDIT, PERCENTTEXTBOX and MASKEDEDITBOX. Every other handled case
                    ' cuts the raw tag.
                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Example: ten prefix characters, "ALMACEN@STOCK" and three trailing
                            ' spaces make 26 characters. Trim gives 23, and Mid from position 11
                            ' yields "ALMACEN@STOCK", so the field is "@STOCK" with no spaces.
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Mid(Microsoft.VisualBasic.Strings.Trim(abcControlSelected.Tag), 11)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' A match returns at once, so no later case or code runs for this
                            ' control.
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        ' Reached for a handled type whose tag fails the test or whose names
                        ' differ. Only locals change, so the control and the module field are left
                        ' as they were.
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        MsgBox("Error, Ctrl : " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The tag is trimmed before cutting, as in TEXTBOX.
                Case "CURRENCYTEXTBOX"

                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Trim also drops leading spaces, so the ten characters Mid skips are
                            ' the first ten after those spaces. Example: one space, ten prefix
                            ' characters and "COBROS@TOTAL" trim to 22 characters, and Mid returns
                            ' "COBROS@TOTAL". The third-character test above still reads the
                            ' untrimmed tag.
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Mid(Microsoft.VisualBasic.Strings.Trim(abcControlSelected.Tag), 11)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' Example: arguments "cobros" and "@total" match the tail
                            ' "COBROS@TOTAL". Arguments "COBROS" and "TOTAL" do not, because the
                            ' field part keeps its leading "@".
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        ' Uses the TEXTBOX wording, with a space before the colon.
                        MsgBox("Error, Ctrl : " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The tag is trimmed before cutting, as in TEXTBOX.
                Case "CURRENCYEDIT"

                    Try
                        ' Same test as in every case: Len over 10 and "S" at position 3. A tag
                        ' with any other third character is skipped without error, and the
                        ' function returns "".
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Example: a tag of only the ten prefix characters plus one space has
                            ' length 11 and passes the test, but trims to 10. Mid from position 11
                            ' then returns "", so no name is read.
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Mid(Microsoft.VisualBasic.Strings.Trim(abcControlSelected.Tag), 11)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' The outcome depends only on the tag and the two arguments. The
                            ' control's text, value and visibility play no part.
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        MsgBox("Error, Ctrl : " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The tag is trimmed before cutting, as in TEXTBOX.
                Case "PERCENTTEXTBOX"

                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Example: ten prefix characters plus "TASAS@IVA" give 19 characters.
                            ' Trim changes nothing, and Mid from 11 returns the 9 characters
                            ' "TASAS@IVA".
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Mid(Microsoft.VisualBasic.Strings.Trim(abcControlSelected.Tag), 11)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    ' Here the table "TASAS" has 5 characters, so Right takes 9 -
                                    ' 5 = 4 and the field is "@IVA".
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' A table argument of "Tasas" upper-cases to "TASAS" and matches.
                            ' "TASA" is one letter short and does not, because the comparison is
                            ' on whole strings.
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        MsgBox("Error, Ctrl : " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The tag is trimmed before cutting, as in TEXTBOX.
                Case "MASKEDEDITBOX"

                    ' Last case of the trimmed group. From COMBOBOXBASE onward, every handled case
                    ' uses the raw tag.
                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Because the cut counts from the left of the trimmed text, trailing
                            ' spaces are gone before the split, and the field comes out without
                            ' them.
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Mid(Microsoft.VisualBasic.Strings.Trim(abcControlSelected.Tag), 11)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' Two controls carrying the same tag are not told apart here. This
                            ' function sees only the control it is given and returns it whenever
                            ' that control's own tag matches.
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        ' Same message format as TEXTBOX, with a space before the colon.
                        MsgBox("Error, Ctrl : " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The raw tag is used without Trim.
                Case "COMBOBOXBASE"

                    ' The raw-tag group runs from here through GRIDAWARETEXTBOX. These cases
                    ' differ only in the type name they match and, for MONTHCALENDARADV and
                    ' DATETIMEPICKERADV, in the error text.
                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Example: ten prefix characters plus "RUTAS@ORIGEN" give 22
                            ' characters, and Right(tag, 12) returns "RUTAS@ORIGEN".
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    ' The table "RUTAS" has 5 characters, so Right takes 12 - 5 =
                                    ' 7 and the field is "@ORIGEN".
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        MsgBox("Error, Ctrl: " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The raw tag is used without Trim.
                Case "COMBODROPDOWN"

                    ' The type name is compared after ToUpperInvariant, so a class named
                    ' "ComboDropDown" lands here whatever its letter case.
                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' Example: the tail "RUTAS @ORIGEN" gives the table "RUTAS " with a
                            ' trailing space. That does not equal "RUTAS", so the function returns
                            ' "".
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        MsgBox("Error, Ctrl: " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The raw tag is used without Trim.
                Case "COMBOBOXADV"

                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Right counts from the end of the raw tag, so anything stored after
                            ' the field name, such as a line break, becomes part of the field and
                            ' prevents a match.
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' Letters compare without regard to case, but spaces, digits and
                            ' punctuation must match exactly. "@FECHA_ALTA" does not match "@FECHA
                            ' ALTA".
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        MsgBox("Error, Ctrl: " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The raw tag is used without Trim.
                Case "COMBOBOXAUTOCOMPLETE"

                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Example: an 11-character tag whose last character is "@" gives the
                            ' tail "@". The loop stops at once, the table stays empty and the
                            ' field is "@".
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' Upper-casing happens on every call, so passing names already in
                            ' capitals gives the same result as passing them in any other case.
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        MsgBox("Error, Ctrl: " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The raw tag is used without Trim.
                Case "MULTICOLUMNCOMBOBOX"

                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Example with nothing after the "@": the tail "LISTAS@" gives table
                            ' "LISTAS" and field "@".
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' For the tail "LISTAS@" only a field argument of "@" matches. The
                            ' text "LISTAS" alone as the field argument does not.
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        MsgBox("Error, Ctrl: " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The raw tag is used without Trim. On failure this case shows the same message as
                ' DATETIMEPICKER.
                Case "DATETIMEPICKERADV"

                    ' Together with DATETIMEPICKER and MONTHCALENDARADV, this is one of only three
                    ' cases that show the "Buscando control en" wording.
                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' Example: the prefix plus "CITAS@HORA" with arguments "citas" and
                            ' "@hora" matches, and the module field receives this control's Name.
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        MsgBox("Error, Buscando control en " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The raw tag is used without Trim.
                Case "CHECKBOXADV"

                    ' Same body as CHECKBOX. "CheckBoxAdv" reaches this case because the type name
                    ' is upper-cased before matching.
                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Example: ten prefix characters plus "EMPLEADOS@BAJA" give 24
                            ' characters, and Right(tag, 14) returns "EMPLEADOS@BAJA".
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    ' "EMPLEADOS" has 9 characters, so Right takes 14 - 9 = 5 and
                                    ' the field is "@BAJA".
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        MsgBox("Error, Ctrl: " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The raw tag is used without Trim.
                Case "RADIOBUTTONADV"

                    ' Separate from RADIOBUTTON, with the same body, so both need the same edits
                    ' when the tag format changes.
                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' A tail whose field part differs only in letter case, such as
                            ' "@Clase" against "@CLASE", still matches, because both sides are
                            ' upper-cased.
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        MsgBox("Error, Ctrl: " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The raw tag is used without Trim.
                Case "NAVIGATIONVIEW"

                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Example: a tag with "S" third whose tail is "MENU" has no "@". The
                            ' table becomes "MENU" and the field stays empty.
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' On a mismatch nothing outside this function changes. Only the local
                            ' names are reset before the final Return "".
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        MsgBox("Error, Ctrl: " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The raw tag is used without Trim. On failure this case shows the same message as
                ' DATETIMEPICKER.
                Case "MONTHCALENDARADV"

                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Example: ten prefix characters plus "AGENDA@DIA" give 20 characters.
                            ' Right(tag, 10) returns "AGENDA@DIA", so the table is "AGENDA" and
                            ' the field is "@DIA".
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        ' Same wording as the two date-picker cases, shown once before the
                        ' function returns "".
                        MsgBox("Error, Buscando control en " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The raw tag is used without Trim.
                Case "FONTCOMBOBOX"

                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Example with "@" as the eleventh character of the tag: the tail
                            ' begins with "@", so the table name is empty and the field is the
                            ' whole tail.
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' The table comparison fails whenever the tail held no table text,
                            ' unless the caller's table argument is empty too.
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        MsgBox("Error, Ctrl: " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The raw tag is used without Trim.
                Case "FONTLISTBOX"

                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' The Len test guarantees at least one character after the prefix, so
                            ' Right here always receives a positive count.
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' Example: the tail "FUENTES@NOMBRE" with arguments "FUENTES" and
                            ' "@NOMBRE" matches. With "@NOMBRES" it does not, because the whole
                            ' field must be equal.
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        MsgBox("Error, Ctrl: " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The raw tag is used without Trim.
                Case "TRACKBAREX"

                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Example: ten prefix characters plus "NIVELES@VALOR" give 23
                            ' characters, and Right(tag, 13) returns the tail.
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' Example: the tail "NIVELES@VALOR" with arguments "NIVELES" and
                            ' "VALOR" fails because the field part is "@VALOR". The caller must
                            ' pass "@VALOR".
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        MsgBox("Error, Ctrl: " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The raw tag is used without Trim.
                Case "DOMAINUPDOWNEXT"

                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Example: ten prefix characters plus "ESTADOS@CODIGO" give 24
                            ' characters. Right(tag, 14) returns the tail, and Right(tail, 14 - 7)
                            ' gives "@CODIGO".
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' A field argument of Nothing throws here even when the table part
                            ' differs, because And evaluates both comparisons. The handler below
                            ' then reports it.
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        MsgBox("Error, Ctrl: " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The raw tag is used without Trim.
                Case "COLORUICONTROL"

                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Example: ten prefix characters plus "COLORES@FONDO" give 23
                            ' characters. The table is "COLORES" and Right(tail, 13 - 7) gives
                            ' "@FONDO".
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' Only the control passed in is tested. A matching child control
                            ' inside it is never reached by this case.
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        MsgBox("Error, Ctrl: " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' The raw tag is used without Trim.
                Case "GRIDAWARETEXTBOX"

                    ' Despite the "TEXTBOX" in its name, this type is in the raw group. A trailing
                    ' space after the field name prevents a match here, unlike TEXTBOX and
                    ' TEXTBOXEXT.
                    Try
                        If Len(abcControlSelected.Tag) > 10 And Mid(abcControlSelected.Tag, 3, 1) = "S" Then
                            ' Example: ten prefix characters plus "LINEAS@CANTIDAD " with one
                            ' trailing space give 26 characters. Right(tag, 16) keeps the space,
                            ' so the field is "@CANTIDAD ".
                            lvStrTagAuxiliar = Microsoft.VisualBasic.Strings.Right(abcControlSelected.Tag, Len(abcControlSelected.Tag) - 10)
                            For Each chrAux As Char In lvStrTagAuxiliar
                                If chrAux = "@" Then
                                    lvStrCampoAuxiliar = Strings.Right(lvStrTagAuxiliar, Len(lvStrTagAuxiliar) - Len(lvStrTablaAuxiliar))
                                    Exit For
                                End If
                                lvStrTablaAuxiliar = lvStrTablaAuxiliar & chrAux
                            Next
                            ' With the field "@CANTIDAD " from that example, the argument
                            ' "@CANTIDAD" is one character short and the comparison fails.
                            If lvStrTablaAuxiliar.ToUpper = abcStrNombreTablaSelected.ToUpper And lvStrCampoAuxiliar.ToUpper = abcStrNombreCampoSelected.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = abcControlSelected.Name
                                Return abcControlSelected
                            End If
                        End If
                        lvStrCampoAuxiliar = "": lvStrTablaAuxiliar = ""
                    Catch ex As System.Exception
                        ' Last case with a handler. After it only BUTTON and Case Else remain, and
                        ' neither has a body.
                        MsgBox("Error, Ctrl: " & abcControlSelected.Name, MsgBoxStyle.Critical)
                    End Try

                ' Buttons, and every type not listed above, are never matched whatever their tag
                ' holds.
                Case "BUTTON"

                ' Catches every type name not listed, such as "LABEL" or "PANEL", and does
                ' nothing. Execution reaches the final Return "" with the module field unchanged.
                Case Else

            End Select


        Catch ex As System.Exception


        End Try

        ' This is reached when there is no match, when a case handler has already shown an error,
        ' or when the outer handler has swallowed an exception. Callers cannot tell these apart
        ' from the result.
        Return ""

    End Function

End Module
