''' <summary>
''' Places the stop dialog by the given position string through setFormLocation.
''' </summary>
Public Class frmDialogStop
    Public Sub New(ByVal position As String)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        setFormLocation(Me, position)
    End Sub
End Class
