Option Strict On
Option Explicit On

Imports System.IO
Imports System.Reflection

Namespace My.Resources

    '''<summary>
    '''  The program's resources, embedded from My Project\Resources (see ActiveCompass.vbproj).
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private Function resourceStream(ByVal name As String) As Stream
            Return Assembly.GetExecutingAssembly().GetManifestResourceStream("ActiveCompass." & name)
        End Function

        Private Function resourceText(ByVal name As String) As String
            Using reader As New StreamReader(resourceStream(name), System.Text.Encoding.UTF8)
                Return reader.ReadToEnd()
            End Using
        End Function

        '''<summary>
        '''  The plot's background: a new bitmap at each call.
        '''</summary>
        Friend ReadOnly Property graph_background() As System.Drawing.Bitmap
            Get
                Using s As Stream = resourceStream("graph_background.png"), image As New System.Drawing.Bitmap(s)
                    Return New System.Drawing.Bitmap(image)
                End Using
            End Get
        End Property

        '''<summary>
        '''  The command list that menu item 2 shows.
        '''</summary>
        Friend ReadOnly Property txtTemplate() As String
            Get
                Return resourceText("txtTemplate.txt")
            End Get
        End Property

        '''<summary>
        '''  The sample program that menu item 6 shows.
        '''</summary>
        Friend ReadOnly Property txtSample() As String
            Get
                Return resourceText("txtSample.txt")
            End Get
        End Property
    End Module
End Namespace
