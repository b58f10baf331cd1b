''' <summary>
''' Shows the picture whose path is in the parent map form's txtExternal box, and steps through
''' records by moving the parent's bndTblMaster binding source and reloading that path. Keyboard
''' control works through two small text boxes: txtJogPage receives focus when the form is shown and
''' pages through records, while txtJogPosition nudges the image. Both clear their text after each
''' key. The constructor must be given the parent form, because Load and the paging handlers all
''' read from it.
''' </summary>
Public Class frmDialogSlideShow

    Private frmParent As frmMap

    Public Sub New(ByVal frmParent As frmMap)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.frmParent = frmParent
    End Sub

    Private Sub ctlPicInPanel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlPicInPanel.Load

    End Sub

    Private Sub frmDialogSlideShow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The parent is handed to the picture control first, then the current record's path is
        ' loaded and fitted by simulating a Maximize click.
        Me.ctlPicInPanel.setParent(frmParent)
        Me.ctlPicInPanel.setPicture(frmParent.txtExternal.Text)
        Me.btnMaximize.PerformClick()

    End Sub

    Private Sub frmDialogSlideShow_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        txtJogPage.Focus()
    End Sub

    ''' <summary>
    ''' Despite its name, this handles the form's own wheel events and forwards them to the picture
    ''' control's handler.
    ''' </summary>
    Private Sub ctlPicInPanel_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        Me.ctlPicInPanel.pic_MouseWheel(sender, e)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnMaximize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaximize.Click
        Me.ctlPicInPanel.maximizePicture(True, chkFixXYratio.Checked)
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' A BindingSource stays on its last item at the end of the list, so the same picture is
        ' reloaded there.
        frmParent.bndTblMaster.MoveNext()
        Me.ctlPicInPanel.changePicture(frmParent.txtExternal.Text)
        ' With chkLock checked the new picture is not refitted.
        If Not chkLock.Checked Then
            Me.btnMaximize.PerformClick()
        End If
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        frmParent.bndTblMaster.MovePrevious()
        Me.ctlPicInPanel.changePicture(frmParent.txtExternal.Text)
        If Not chkLock.Checked Then
            Me.btnMaximize.PerformClick()
        End If
    End Sub

    Private Sub btnShowLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowLine.Click
        ' Toggles a crosshair, using the vertical line's visibility as the state; an 800 by 600
        ' form gives a horizontal line at Top 300 and a vertical one at Left 400.
        If Not Me.pnlLineY.Visible Then

            Me.pnlLineX.Width = Me.Width
            Me.pnlLineX.Height = 1
            Me.pnlLineX.Top = CInt(Me.Height * 0.5)
            Me.pnlLineX.Left = 0
            Me.pnlLineY.Width = 1
            Me.pnlLineY.Height = Me.Height
            Me.pnlLineY.Top = 0
            Me.pnlLineY.Left = CInt(Me.Width * 0.5)

            Me.pnlLineX.Visible = True
            Me.pnlLineY.Visible = True
        Else
            Me.pnlLineX.Visible = False
            Me.pnlLineY.Visible = False
        End If
    End Sub

    Private Sub txtJogPosition_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtJogPosition.TextChanged

    End Sub
    Private Sub txtJogPosition_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtJogPosition.KeyUp
        Select Case e.KeyCode
            Case Keys.Up
                ' Each arrow key shifts pic1 by 10 pixels; Up lowers Top, moving the image up.
                Me.ctlPicInPanel.pic1.Top -= 10
            Case Keys.Down
                Me.ctlPicInPanel.pic1.Top += 10
            Case Keys.Right
                Me.ctlPicInPanel.pic1.Left += 10
            Case Keys.Left
                Me.ctlPicInPanel.pic1.Left -= 10
            Case Keys.Escape
                Me.btnClose.PerformClick()
        End Select
        ' Clearing keeps typed characters from piling up, since the box is only a key catcher.
        txtJogPosition.Text = ""
    End Sub

    Private Sub txtJogPage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtJogPage.TextChanged

    End Sub
    Private Sub txtJogPage_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtJogPage.KeyUp
        Select Case e.KeyCode
            ' Enter, Space and Right all page forward.
            Case Keys.Enter, Keys.Space, Keys.Right
                Me.btnNext.PerformClick()
            Case Keys.Left
                Me.btnBack.PerformClick()
            Case Keys.Escape
                Me.btnClose.PerformClick()
        End Select
        txtJogPage.Text = ""
    End Sub
 
End Class
