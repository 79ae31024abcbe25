' A stand-in for Excel's automation object (Excel.Application), which this machine lacks. It keeps
' the cells it is given and, while visible, writes the sheet after every change to excel.txt in
' the current folder: one row a line, a tab between cells.
Namespace Excel

    Public Class Application
        Private ReadOnly _cells As New Dictionary(Of Drawing.Point, Object)
        Private _visible As Boolean
        Public ReadOnly Workbooks As New Workbooks

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                Save()
            End Set
        End Property

        ''' <summary>
        ''' The getter returns the stored value itself in this stub, whereas Excel's Cells returns a
        ''' Range object that holds the value.
        ''' </summary>
        Public Property Cells(ByVal row As Integer, ByVal column As Integer) As Object
            Get
                Dim value As Object = Nothing
                _cells.TryGetValue(New Drawing.Point(column, row), value)
                Return value
            End Get
            Set(ByVal value As Object)
                _cells(New Drawing.Point(column, row)) = value
                Save()
            End Set
        End Property

        ''' <summary>A one-cell range at an address such as "A2".</summary>
        Public Function Range(ByVal address As String) As Range
            Dim letters As Integer = 0
            Dim column As Integer = 0
            While Char.IsLetter(address(letters))
                column = column * 26 + Asc(Char.ToUpperInvariant(address(letters))) - Asc("A") + 1
                letters += 1
            End While
            Return New Range(Me, CInt(address.Substring(letters)), column)
        End Function

        Friend Sub SetBlock(ByVal row As Integer, ByVal column As Integer, ByVal values(,) As String)
            For r As Integer = 0 To values.GetUpperBound(0)
                For c As Integer = 0 To values.GetUpperBound(1)
                    _cells(New Drawing.Point(column + c, row + r)) = values(r, c)
                Next
            Next
            Save()
        End Sub

        Private Sub Save()
            If Not _visible Then Return
            Dim rows As Integer = 0, columns As Integer = 0
            For Each cell As Drawing.Point In _cells.Keys
                rows = Math.Max(rows, cell.Y)
                columns = Math.Max(columns, cell.X)
            Next
            Dim lines As New List(Of String)
            For r As Integer = 1 To rows
                Dim line(columns - 1) As String
                For c As Integer = 1 To columns
                    line(c - 1) = CStr(Cells(r, c))
                Next
                lines.Add(String.Join(vbTab, line))
            Next
            IO.File.WriteAllLines("excel.txt", lines)
        End Sub
    End Class

    Public Class Workbooks
        ''' <summary>
        ''' Adds no workbook in this stub and ignores the template, unlike Excel, where
        ''' Workbooks.Add opens a new workbook.
        ''' </summary>
        Public Sub Add(ByVal template As Object)
        End Sub
    End Class

    Public Class Range
        Private ReadOnly _sheet As Application
        Private ReadOnly _row, _column As Integer

        Friend Sub New(ByVal sheet As Application, ByVal row As Integer, ByVal column As Integer)
            _sheet = sheet
            _row = row
            _column = column
        End Sub

        ''' <summary>The same top-left cell: the block's size comes from the array given to Value.</summary>
        Public Function Resize(ByVal rows As Integer, ByVal columns As Integer) As Range
            Return Me
        End Function

        ''' <summary>
        ''' This property is write-only in this stub, while Excel's Range.Value can also be read.
        ''' </summary>
        Public WriteOnly Property Value As Object
            Set(ByVal value As Object)
                _sheet.SetBlock(_row, _column, value)
            End Set
        End Property
    End Class
End Namespace
