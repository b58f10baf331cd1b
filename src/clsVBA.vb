''' <summary>
''' Opens Excel or Word books (openVBA) and runs their macros: every keyword that no other class
''' takes is a macro name, called with the line's parameters. The application and the last book are
''' kept in modPublic's ExcelApp, ExcelBook and ExcelName.
''' </summary>
Public Class clsVBA
    Implements IDisposable

    Private clsParent As clsTBasic
    Public vbaBookNumber As Integer = 0

    Public Sub New(ByVal clsParent As clsTBasic)
        Me.clsParent = clsParent
    End Sub

    ''' <summary>
    ''' Word for .doc/.docm/.docx, Excel for everything else. Throws when the file can't be opened.
    ''' </summary>
    Public Sub openVBA(ByVal fileName As String)
        If System.IO.Path.GetExtension(fileName).ToLower().StartsWith(".doc") Then
            ExcelApp = CreateObject("Word.Application")
            ExcelApp.Visible = True
            ExcelBook = ExcelApp.Documents.Open(fileName)
        Else
            ExcelApp = CreateObject("Excel.Application")
            ExcelApp.Visible = True
            ExcelBook = ExcelApp.Workbooks.Open(fileName)
        End If
        ExcelName = fileName
        vbaBookNumber += 1
    End Sub

    Public Function run(ByVal cmdPara As String, ByVal cmdText As String, ByVal cmds() As String) As String
        If vbaBookNumber = 0 Then
            Return "× - 失敗 " & cmdText
        End If
        Try
            Dim args(cmds.Length - 1) As Object
            Array.Copy(cmds, args, cmds.Length)
            Dim ret As Object = CallByName(ExcelApp, "Run", CallType.Method, args)
            Return "○ - 成功 " & cmdText & " : " & CStr(ret)
        Catch ex As Exception
            Return "× - 失敗 " & cmdText
        End Try
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean = False

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue AndAlso disposing Then
            ExcelBook = Nothing
            ExcelApp = Nothing
            ExcelName = ""
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
