''' <summary>
''' Shows a text to read, or asks for one: txtContents holds it, and OK or Cancel closes the dialog
''' with that DialogResult.
''' </summary>
Public Class frmDialogInputText

    Public Sub New(ByVal text As String, ByVal readOnlyText As Boolean, ByVal multiLine As Boolean, ByVal reserved As Boolean)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        txtContents.Text = text
        txtContents.ReadOnly = readOnlyText
        txtContents.Multiline = multiLine
        If Not multiLine Then
            Me.Height = Me.Height - txtContents.Height + txtContents.PreferredHeight
        End If
    End Sub

    ''' <summary>
    ''' Puts the form at the mouse pointer, kept inside the screen that holds it.
    ''' </summary>
    Public Sub moveFormAtCursorPosition()
        Dim area As Rectangle = Screen.FromPoint(Cursor.Position).WorkingArea
        Me.StartPosition = FormStartPosition.Manual
        Me.Location = New Point(Math.Max(area.Left, Math.Min(Cursor.Position.X, area.Right - Me.Width)), _
                                Math.Max(area.Top, Math.Min(Cursor.Position.Y, area.Bottom - Me.Height)))
    End Sub

End Class
