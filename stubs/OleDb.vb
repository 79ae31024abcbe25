' A stand-in for the Jet (Access) engine under Mono, whose System.Data.OleDb throws
' NotImplementedException on every call. These classes take the place of the OleDb members the
' program calls, in the framework's own namespace, and hand the SQL to SQLite through
' Mono.Data.Sqlite. Kept from Jet: "?" and "@name" markers bind by position in the order the
' parameters were added (parameters beyond the markers are ignored, one with no value fails the
' command), #date# literals in the current culture, [name] brackets, and no read without a row.
' A Data Source of d:\Data\x.mdb is the file Data/x.mdb under the folder that JET_ROOT names (the
' current folder when unset).
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Date] = 7
        VarWChar = 202
    End Enum

    Public Class OleDbConnection
        Implements IDisposable

        Friend Sqlite As SqliteConnection
        Private ReadOnly _file As String

        Public Sub New(ByVal connectionString As String)
            Dim source As String = ""
            For Each part As String In connectionString.Split(";"c)
                Dim pair() As String = part.Split(New Char() {"="c}, 2)
                If pair.Length = 2 AndAlso pair(0).Trim().ToLowerInvariant() = "data source" Then source = pair(1).Trim()
            Next
            If source.Length > 1 AndAlso source(1) = ":"c Then source = source.Substring(2)
            Dim root As String = Environment.GetEnvironmentVariable("JET_ROOT")
            If String.IsNullOrEmpty(root) Then root = IO.Directory.GetCurrentDirectory()
            _file = IO.Path.Combine(root, source.Replace("\"c, "/"c).TrimStart("/"c))
        End Sub

        Public Sub Open()
            If Not IO.File.Exists(_file) Then Throw New IO.FileNotFoundException("Could not find file '" & _file & "'.", _file)
            Sqlite = New SqliteConnection("Data Source=" & _file)
            Sqlite.Open()
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbParameter
        Public ParameterName As String
        Public Value As Object

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Inherits Collections.ObjectModel.Collection(Of OleDbParameter)

        Public Overloads Function Add(ByVal name As String, ByVal type As OleDbType) As OleDbParameter
            Dim parameter As New OleDbParameter(name, Nothing)
            Add(parameter)
            Return parameter
        End Function

        Public Function AddWithValue(ByVal name As String, ByVal value As Object) As OleDbParameter
            Dim parameter As New OleDbParameter(name, value)
            Add(parameter)
            Return parameter
        End Function
    End Class

    Public Class OleDbCommand
        Public Connection As OleDbConnection
        Public CommandText As String
        Public ReadOnly Parameters As New OleDbParameterCollection

        ''' <summary>
        ''' The SQLite command for CommandText: each marker outside quotes becomes the next
        ''' parameter in order, and each #date# literal an ISO date string.
        ''' </summary>
        Friend Function ToSqlite() As SqliteCommand
            Dim command As SqliteCommand = Connection.Sqlite.CreateCommand()
            Dim sql As New Text.StringBuilder
            Dim text As String = CommandText
            Dim i As Integer = 0
            While i < text.Length
                Dim c As Char = text(i)
                Dim close As Integer
                If c = "'"c Then
                    close = text.IndexOf("'"c, i + 1)
                    sql.Append(text, i, close - i + 1)
                    i = close + 1
                ElseIf c = "#"c Then
                    close = text.IndexOf("#"c, i + 1)
                    sql.Append("'").Append(Date.Parse(text.Substring(i + 1, close - i - 1)).ToString("yyyy-MM-dd HH:mm:ss")).Append("'")
                    i = close + 1
                ElseIf c = "?"c Or c = "@"c Then
                    i += 1
                    If c = "@"c Then
                        While i < text.Length AndAlso (Char.IsLetterOrDigit(text(i)) Or text(i) = "_"c)
                            i += 1
                        End While
                    End If
                    Dim index As Integer = command.Parameters.Count
                    If index >= Parameters.Count OrElse Parameters(index).Value Is Nothing Then
                        Throw New InvalidOperationException("No value given for one or more required parameters.")
                    End If
                    sql.Append("@p").Append(index)
                    command.Parameters.Add(New SqliteParameter("@p" & index, Parameters(index).Value))
                Else
                    sql.Append(c)
                    i += 1
                End If
            End While
            command.CommandText = sql.ToString()
            Return command
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(ToSqlite().ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return ToSqlite().ExecuteNonQuery()
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly _reader As SqliteDataReader
        Private _onRow As Boolean

        Friend Sub New(ByVal reader As SqliteDataReader)
            _reader = reader
        End Sub

        Public Function Read() As Boolean
            _onRow = _reader.Read()
            Return _onRow
        End Function

        Default Public ReadOnly Property Item(ByVal index As Integer) As Object
            Get
                If Not _onRow Then Throw New InvalidOperationException("No data exists for the row/column.")
                Return _reader.GetValue(index)
            End Get
        End Property

        Public Sub Close()
            _reader.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public SelectCommand As OleDbCommand

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Return New SqliteDataAdapter(SelectCommand.ToSqlite()).Fill(dataSet, srcTable)
        End Function
    End Class
End Namespace
