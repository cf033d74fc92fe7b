' Stand-in for the Office Excel interop (Microsoft.Office.Interop.Excel), which is not served by a
' package registry and needs Excel installed. Only the members the programs call:
' Application/ApplicationClass (Workbooks, Quit), Workbooks.Add, Workbook (Sheets, Close),
' Sheets(index), Worksheet (Cells(row, col) = value, SaveAs). SaveAs writes the cells it was given
' to the named file as tab-separated text, one sheet row a line, so an export can be read back.
Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Private ReadOnly m_objWorkbooks As New Workbooks()

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return m_objWorkbooks
            End Get
        End Property

        ''' <summary>Closes every workbook still open.</summary>
        Public Sub Quit()
            m_objWorkbooks.CloseAll()
        End Sub
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbooks
        Private ReadOnly m_lstBooks As New List(Of Workbook)

        ''' <summary>Adds a new workbook with one empty sheet; the template argument is not read.</summary>
        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
            Dim book As New Workbook(Me)
            m_lstBooks.Add(book)
            Return book
        End Function

        Friend Sub Remove(ByVal book As Workbook)
            m_lstBooks.Remove(book)
        End Sub

        Friend Sub CloseAll()
            m_lstBooks.Clear()
        End Sub
    End Class

    Public Class Workbook
        Private ReadOnly m_objOwner As Workbooks
        Private ReadOnly m_objSheets As New Sheets()

        Friend Sub New(ByVal owner As Workbooks)
            m_objOwner = owner
        End Sub

        Public ReadOnly Property Sheets As Sheets
            Get
                Return m_objSheets
            End Get
        End Property

        ''' <summary>Closes the workbook without saving (the programs save with Worksheet.SaveAs first).</summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal Filename As Object = Nothing, Optional ByVal RouteWorkbook As Object = Nothing)
            m_objOwner.Remove(Me)
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly m_lstSheets As New List(Of Worksheet) From {New Worksheet()}

        ''' <summary>Sheet by 1-based number.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                Return m_lstSheets(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly m_objCells As New Range()

        Public ReadOnly Property Cells As Range
            Get
                Return m_objCells
            End Get
        End Property

        ''' <summary>Writes the sheet's cells, tab-separated, to the named file.</summary>
        Public Sub SaveAs(ByVal Filename As String)
            If IO.Path.DirectorySeparatorChar <> "\"c Then Filename = Filename.Replace("\"c, IO.Path.DirectorySeparatorChar)
            IO.File.WriteAllText(Filename, m_objCells.ToText())
        End Sub
    End Class

    ''' <summary>The cells of a sheet, set and read as Cells(row, column), both 1-based.</summary>
    Public Class Range
        Private ReadOnly m_dicValues As New Dictionary(Of Long, Object)
        Private m_intRows As Integer
        Private m_intColumns As Integer

        Default Public Property Item(ByVal RowIndex As Object, ByVal ColumnIndex As Object) As Object
            Get
                Dim objValue As Object = Nothing
                m_dicValues.TryGetValue(Key(CInt(RowIndex), CInt(ColumnIndex)), objValue)
                Return objValue
            End Get
            Set(ByVal value As Object)
                Dim intRow As Integer = CInt(RowIndex)
                Dim intCol As Integer = CInt(ColumnIndex)
                If intRow < 1 Or intCol < 1 Then Throw New ArgumentOutOfRangeException("RowIndex")
                m_dicValues(Key(intRow, intCol)) = value
                m_intRows = Math.Max(m_intRows, intRow)
                m_intColumns = Math.Max(m_intColumns, intCol)
            End Set
        End Property

        Private Shared Function Key(ByVal intRow As Integer, ByVal intCol As Integer) As Long
            Return CLng(intRow) * 100000L + intCol
        End Function

        Friend Function ToText() As String
            Dim sb As New Text.StringBuilder()
            For intRow As Integer = 1 To m_intRows
                For intCol As Integer = 1 To m_intColumns
                    If intCol > 1 Then sb.Append(ControlChars.Tab)
                    Dim objValue As Object = Item(intRow, intCol)
                    If objValue IsNot Nothing Then sb.Append(objValue.ToString())
                Next
                sb.Append(ControlChars.NewLine)
            Next
            Return sb.ToString()
        End Function
    End Class

End Namespace
