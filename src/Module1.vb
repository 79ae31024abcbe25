Module Module1
    ' SalesForm leaves the scanned barcode text here for the shangpin dialog.
    Public sptiaoma, spbianhao As String

    Friend Const GENERIC_READ = &H80000000
    Friend Const GENERIC_WRITE = &H40000000
    Friend Const OPEN_EXISTING = 3
    Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" _
       (ByVal lpFileName As String, _
       ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, _
       ByVal lpSecurityAttributes As Integer, _
       ByVal dwCreationDisposition As Integer, _
       ByVal dwFlagsAndAttributes As Integer, _
       ByVal hTemplateFile As Integer) As IntPtr

    ''' <summary>
    ''' Opens the form class named by the first argument, SalesForm when none is given.
    ''' </summary>
    Sub Main(ByVal args() As String)
        Dim formName As String = If(args.Length > 0, args(0), "SalesForm")
        Dim formType As Type = Type.GetType(GetType(Module1).Namespace & "." & formName, True)
        Application.Run(CType(Activator.CreateInstance(formType), Form))
    End Sub
End Module
