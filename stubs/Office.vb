' Stand-ins for the host programs Excel (ProgId Excel.Application) and Word (ProgId Word.Application),
' which can't be had here; clsVBA makes them with CreateObject. They hold only what clsVBA calls:
' Visible, Workbooks.Open / Documents.Open (a file that does not exist fails) and Run, which answers
' with the macro's name and its arguments instead of running a macro.
Imports System.IO
Imports System.Runtime.InteropServices

Public Class OfficeApplication
    Public Property Visible As Boolean

    Public Function Run(ByVal macroName As String, ByVal ParamArray args() As Object) As Object
        Return macroName & "(" & String.Join(", ", Array.ConvertAll(args, Function(a) CStr(a))) & ")"
    End Function
End Class

Public Class OfficeDocuments
    Public Function Open(ByVal fileName As String) As Object
        If Not File.Exists(fileName) Then Throw New FileNotFoundException("File not found", fileName)
        Return Path.GetFileName(fileName)
    End Function
End Class

<ProgId("Excel.Application")>
Public Class ExcelApplication
    Inherits OfficeApplication
    Public ReadOnly Workbooks As New OfficeDocuments()
End Class

<ProgId("Word.Application")>
Public Class WordApplication
    Inherits OfficeApplication
    Public ReadOnly Documents As New OfficeDocuments()
End Class
