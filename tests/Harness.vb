Imports System.Reflection
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What each test starts from: a fresh database folder (JET_ROOT), the shipped settings, and ways
''' to drive the forms: answering their message and input boxes and pressing keys in them.
''' </summary>
Public Class Harness
    Implements IDisposable

    Private Shared ReadOnly ConfigFile As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
    Private Shared ReadOnly ShippedConfig As String = IO.File.ReadAllText(IO.Path.Combine(IO.Path.GetDirectoryName(ConfigFile), "part.exe.config"))
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "zyjxc-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _forms As New List(Of Form)

    Public Sub New()
        IO.Directory.CreateDirectory(IO.Path.Combine(Folder, "Data"))
        Environment.SetEnvironmentVariable("JET_ROOT", Folder)
        Environment.CurrentDirectory = Folder
        IO.File.WriteAllText(ConfigFile, ShippedConfig)
        Exec(Schema("zyjxc.sql"))
    End Sub

    Private Shared Function Schema(ByVal name As String) As String
        Return IO.File.ReadAllText(IO.Path.Combine(IO.Path.GetDirectoryName(ConfigFile), "Data", name))
    End Function

    Public Sub Setting(ByVal key As String, ByVal value As String)
        Dim config As New Xml.XmlDocument
        config.Load(ConfigFile)
        CType(config.SelectSingleNode("//appSettings/add[@key='" & key & "']"), Xml.XmlElement).SetAttribute("value", value)
        config.Save(ConfigFile)
    End Sub

    ''' <summary>Starts a SQL Server stand-in on a free port over this test's folder and points str at it.</summary>
    Public Sub StartSqlServer()
        Exec(Schema("fuzhuang.sql"), "fuzhuang.db")
        Dim listener = TdsStandIn.TdsServer.Start(0, IO.Path.Combine(Folder, "Data"))
        Setting("str", "Data Source=127.0.0.1," & CType(listener.LocalEndpoint, Net.IPEndPoint).Port & ";User ID=sa;Password=sa;")
    End Sub

    Public Sub Exec(ByVal sql As String, Optional ByVal file As String = "zyjxc.mdb")
        Rows(sql, file)
    End Sub

    ''' <summary>Each row of the query as its values joined by "|".</summary>
    Public Function Rows(ByVal sql As String, Optional ByVal file As String = "zyjxc.mdb") As List(Of String)
        Dim result As New List(Of String)
        Using connection As New SqliteConnection("Data Source=" & IO.Path.Combine(Folder, "Data", file))
            connection.Open()
            Using command = connection.CreateCommand()
                command.CommandText = sql
                Using reader = command.ExecuteReader()
                    While reader.Read()
                        Dim values(reader.FieldCount - 1) As String
                        For i = 0 To reader.FieldCount - 1
                            values(i) = Convert.ToString(reader.GetValue(i), Globalization.CultureInfo.InvariantCulture)
                        Next
                        result.Add(String.Join("|", values))
                    End While
                End Using
            End Using
        End Using
        Return result
    End Function

    ''' <summary>Each row of a table as its values joined by "|".</summary>
    Public Shared Function Cells(ByVal table As DataTable) As List(Of String)
        Return table.Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray)).ToList()
    End Function

    ''' <summary>Creates and shows a form, answering any box its Load opens.</summary>
    Public Function Open(Of T As {Form, New})(ParamArray answers() As String) As T
        Dim form As T = Nothing
        Answer(Sub()
                   form = New T()
                   form.Show()
               End Sub, answers)
        _forms.Add(form)
        Return form
    End Function

    ''' <summary>
    ''' Runs the action and answers each modal box it opens, in order: a message box gets the
    ''' button named by the next answer (OK when none is left), an input box gets the answer typed
    ''' (Cancel when none is left), any other dialog is closed. Returns the text of each box: the
    ''' message, the input prompt, or a dialog's title with the first column of its grid.
    ''' </summary>
    Public Shared Function Answer(ByVal action As Action, ParamArray answers() As String) As List(Of String)
        Dim shown As New List(Of String)
        Dim pending As New Queue(Of String)(answers)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each dialog As Form In Application.OpenForms
                    If Not dialog.Modal OrElse Not dialog.Visible Then Continue For
                    Dim message = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    Dim input = dialog.Controls.OfType(Of TextBox)().FirstOrDefault()
                    Dim reply As String = If(pending.Count > 0, pending.Dequeue(), Nothing)
                    If message IsNot Nothing Then
                        shown.Add(CStr(message.GetValue(dialog)))
                        dialog.DialogResult = If(reply Is Nothing, DialogResult.OK, CType([Enum].Parse(GetType(DialogResult), reply), DialogResult))
                    ElseIf input IsNot Nothing Then
                        shown.Add(dialog.Controls.OfType(Of Label)().First().Text)
                        input.Text = reply
                        dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = If(reply Is Nothing, "Cancel", "OK")).PerformClick()
                    Else
                        Dim grid = dialog.Controls.OfType(Of DataGridView)().FirstOrDefault()
                        Dim cells = If(grid Is Nothing, New String() {}, grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                        shown.Add(dialog.Text & ":" & String.Join(",", cells))
                        dialog.Close()
                    End If
                    Exit For
                Next
            End Sub
        timer.Start()
        Try
            action()
            Application.DoEvents()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return shown
    End Function

    ''' <summary>Types a key into a control, as the keyboard would raise KeyPress (Enter by default).</summary>
    Public Shared Sub Press(ByVal target As Control, Optional ByVal key As Char = ChrW(13))
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {New KeyPressEventArgs(key)})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each form In _forms
            If Not form.IsDisposed Then form.Dispose()
        Next
        Environment.CurrentDirectory = IO.Path.GetTempPath()
        Try
            IO.Directory.Delete(Folder, True)
        Catch ex As IO.IOException
        End Try
    End Sub
End Class
