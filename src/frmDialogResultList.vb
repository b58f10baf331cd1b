''' <summary>
''' Shows results in two list boxes and draws one data series on picPlot, either as a line through
''' successive Y values ("y" and "log(y)") or as circles at X/Y pairs ("x/y" and "x/log(y)").
''' Callers choose the mode with set_plot_mode, give ranges with setAxisSizeX and setAxisSizeY, pass
''' text to set_Data and then call plot_Data. set_Data parses by the current mode, so set_plot_mode
''' has to come first, and "x/log(y)" takes its Y range from an earlier setAxisSizeY. A left drag
''' pans, a right drag zooms and the wheel scales the pen, all feeding plot_Data. Each redraw starts
''' again from the background resource and refreshes the status label and the edge text boxes.
''' </summary>
Public Class frmDialogResultList
#Region "Variables"
    ''' <summary>
    ''' Milliseconds since Windows started; MouseMove compares it with prev_time so it redraws at
    ''' most about once every 20 ms.
    ''' </summary>
    Private Declare Function timeGetTime Lib "winmm.dll" () As UInteger

    ''' <summary>
    ''' canvas is the bitmap picPlot shows and g draws on it; plot_Data replaces both, with p, on
    ''' every redraw.
    ''' </summary>
    Dim canvas As Bitmap
    Dim g As Graphics
    Dim p As Pen

    ''' <summary>
    ''' Data values mapped to the canvas edges before zoom and shift; in the series modes set_Data
    ''' overwrites min_x and max_x with 0 and the value count.
    ''' </summary>
    Dim max_x As Double
    Dim min_x As Double
    Dim max_y As Double
    Dim min_y As Double
    ''' <summary>
    ''' The Y range as set_y_axis gave it, from which x/log(y) takes its log10 range on each set_Data.
    ''' </summary>
    Dim axis_max_y, axis_min_y As Double

    ''' <summary>
    ''' True only after set_Data gets non-empty text; plot_Data and the resize handler draw data
    ''' only while it is set.
    ''' </summary>
    Dim data_set_done As Boolean

    ''' <summary>
    ''' Kept as text and converted when drawn; in the log modes dataY already holds log10 results.
    ''' </summary>
    Dim dataX() As String
    Dim dataY() As String

    ''' <summary>
    ''' Any text other than the four mode names makes set_Data parse nothing and plot_Data draw
    ''' nothing.
    ''' </summary>
    Dim plot_mode As String

    ''' <summary>
    ''' Pixel positions of the last circle centre (x, y) and the last segment ends (x1 to y2);
    ''' Integer, so every assignment rounds.
    ''' </summary>
    Private x As Integer
    Private y As Integer

    Private x1 As Integer
    Private y1 As Integer
    Private x2 As Integer
    Private y2 As Integer

    ''' <summary>
    ''' Screen coordinates, not coordinates inside picPlot; only differences from dragStartX and
    ''' dragStartY are used, so the origin cancels out.
    ''' </summary>
    Private mouseX As Integer
    Private mouseY As Integer
    Private dragLeftFlag As Boolean
    Private dragRightFlag As Boolean

    Private dragStartX As Integer
    Private dragStartY As Integer

    ''' <summary>
    ''' A zoom of 2 shows half the data range across the same pixels; scalePlotSize is the pen width
    ''' and the circle-size factor.
    ''' </summary>
    Private scaleX As Double
    Private scaleY As Double
    Private scalePlotSize As Double

    ''' <summary>
    ''' Saved on mouse down so each drag step is computed from the total drag distance, not by
    ''' adding up move events.
    ''' </summary>
    Private prev_scalePlotSize As Double
    Private prev_scaleX As Double
    Private prev_scaleY As Double
    Private prev_time As Long

    ''' <summary>
    ''' In data units; plot_Data adds shiftX to both X edges and subtracts shiftY from both Y edges.
    ''' </summary>
    Private shiftX As Double
    Private shiftY As Double
    Private prev_shiftX As Double
    Private prev_shiftY As Double

#End Region

    Private Sub frmDialogResultList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Unit ranges give the status text finite numbers before any data arrives.
        Me.data_set_done = False

        Me.canvas = My.Resources.graph_background
        Me.g = Graphics.FromImage(canvas)

        Me.p = New Pen(Color.Black, 1)
        Me.min_y = 0
        Me.min_x = 0
        Me.max_y = 1
        Me.max_x = 1

        Me.plot_mode = "y"
        Me.scalePlotSize = 1
        Me.scaleX = 1
        Me.scaleY = 1
        Call Me.printPlotStatus()
    End Sub
    ''' <summary>
    ''' Int(100 * v) * 0.01 keeps two decimals by flooring. For example, 3.14159 becomes 3.14 and
    ''' -1.234 becomes -1.24. The far edges are where plot_Data puts the right and top of the canvas:
    ''' min + (max - min) / scale, shifted.
    ''' </summary>
    Private Sub printPlotStatus()
        Dim status As String = ""
        Dim total_Xmin As Double = Me.min_x + shiftX
        Dim total_Xmax As Double = Int(100 * (Me.min_x + (Me.max_x - Me.min_x) / Me.scaleX + shiftX)) * 0.01
        Dim total_Ymin As Double = Me.min_y - shiftY
        Dim total_Ymax As Double = Int(100 * (Me.min_y + (Me.max_y - Me.min_y) / Me.scaleY - shiftY)) * 0.01

        status += "total_width: " & ((total_Xmax) - total_Xmin) & " "
        status += "total_height:" & ((total_Ymax) - total_Ymin) & " "
        status += "plot_size:" & Int(100 * Me.scalePlotSize) * 0.01

        Me.lblStatus1.Text = status

        ' In log modes the Y edges are log10 values, so the boxes show 10 to that power; a top
        ' edge of 2 shows 100.
        If Me.plot_mode = "log(y)" Or Me.plot_mode = "x/log(y)" Then
            txtXleft.Text = total_Xmin
            txtXright.Text = total_Xmax
            txtYtop.Text = 10 ^ total_Ymax
            txtYbottom.Text = 10 ^ total_Ymin
        Else
            txtXleft.Text = total_Xmin
            txtXright.Text = total_Xmax
            txtYtop.Text = total_Ymax
            txtYbottom.Text = total_Ymin
        End If
    End Sub
    
    Private Sub chkTopMost_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTopMost.CheckedChanged
        If chkTopMost.Checked Then
            Me.TopMost = True
        Else
            Me.TopMost = False
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Visible = False
    End Sub

    Public Sub setPlotSize(ByVal plot_size As String)
        ' Visual Basic converts the text to Double implicitly, and text that is not numeric
        ' throws.
        Me.scalePlotSize = plot_size
    End Sub

    Public Sub setAxisSizeX(ByVal x_range As String)
        ' Expects "min,max", such as "0,10"; text without a comma throws on index 1.
        Me.min_x = x_range.Split(",")(0)
        Me.max_x = x_range.Split(",")(1)
    End Sub

    Public Sub setAxisSizeY(ByVal y_range As String)
        Me.min_y = y_range.Split(",")(0)
        Me.max_y = y_range.Split(",")(1)
        ' Kept apart because set_Data in "x/log(y)" replaces min_y and max_y with their log10.
        Me.axis_min_y = Me.min_y
        Me.axis_max_y = Me.max_y
    End Sub

    Private Sub picPlot_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles picPlot.SizeChanged
        Me.canvas = My.Resources.graph_background
        Me.g = Graphics.FromImage(canvas)

        ' Redraws only when data is set, so the new canvas size is used at once.
        If data_set_done Then Me.plot_Data()

    End Sub

    Public Sub set_Data(ByVal data As String)
        ' Empty text clears data_set_done; either way, zoom and pan are reset at the end.
        If data <> "" Then
            Select Case plot_mode
                Case "y"
                    ' "3,5,2" gives three values and an X range of 0 to 3; plot_Data puts value i
                    ' at i + 0.5.
                    dataY = data.Split(",")
                    Me.min_x = 0
                    Me.max_x = dataY.Length
                    ' Radio buttons limit dragging: series modes pan and zoom along X only, pair
                    ' modes along both axes.
                    rdbtn_x.Checked = True
                Case "log(y)"
                    dataY = data.Split(",")
                    For i As Integer = 0 To dataY.Length - 1
                        dataY(i) = Math.Log10(dataY(i))
                    Next
                    Me.min_x = 0
                    Me.max_x = dataY.Length
                    rdbtn_x.Checked = True
                Case "x/y"
                    ' Expects "x1,x2,.../y1,y2,..."; text with no "/" keeps the previous arrays,
                    ' and the X range stays as setAxisSizeX set it.
                    Dim splitted() As String = data.Split("/")
                    If splitted.Length > 1 Then
                        dataX = splitted(0).Split(",")
                        dataY = splitted(1).Split(",")
                    End If
                    rdbtn_xy.Checked = True
                Case "x/log(y)"
                    Dim splitted() As String = data.Split("/")
                    If splitted.Length > 1 Then
                        dataX = splitted(0).Split(",")
                        dataY = splitted(1).Split(",")
                        For i As Integer = 0 To dataY.Length - 1
                            dataY(i) = Math.Log10(dataY(i))
                        Next
                    End If
                    ' The axis range is taken from the linear range that set_y_axis gave.
                    Me.min_y = Math.Log10(Me.axis_min_y)
                    Me.max_y = Math.Log10(Me.axis_max_y)
                    rdbtn_xy.Checked = True
            End Select
            Me.data_set_done = True
        Else
            Me.data_set_done = False
        End If
        ' New data always starts unshifted and unzoomed.
        Me.shiftX = 0
        Me.shiftY = 0
        Me.scaleX = 1
        Me.scaleY = 1

    End Sub

    Public Sub set_plot_mode(ByVal plot_mode As String)
        Me.plot_mode = plot_mode
        ' A mode change resets only the plot size; zoom and shift are reset by the next set_Data.
        Me.scalePlotSize = 1
    End Sub

    Public Sub plot_Data()
        ' The old image is kept and disposed only after picPlot gets the new canvas, so the
        ' control never holds a disposed bitmap.
        Dim shown As Image = Me.picPlot.Image
        If Me.g IsNot Nothing Then Me.g.Dispose()
        If Me.p IsNot Nothing Then Me.p.Dispose()
        Me.canvas = My.Resources.graph_background
        Me.g = Graphics.FromImage(canvas)
        Me.p = New Pen(Color.Black, Me.scalePlotSize)
        If Me.data_set_done Then
            Dim min_xtmp As Double
            Dim max_xtmp As Double
            Dim min_ytmp As Double
            Dim max_ytmp As Double

            Select Case plot_mode
                Case "y", "log(y)"
                    ' X edges come from the value count, not from min_x and max_x.
                    min_xtmp = Me.shiftX
                    max_xtmp = dataY.Length + shiftX
                    min_ytmp = Me.min_y - Me.shiftY
                    max_ytmp = Me.max_y - Me.shiftY

                    ' Draws Length - 1 segments, so a single value draws nothing. A value with no
                    ' log10 (zero or below) has no point, so the segments that touch it are left out.
                    For i As Integer = 0 To dataY.Length - 2
                        ' The sum is NaN or infinite when either end is, so one test covers both
                        ' values.
                        Dim ends As Double = CDbl(dataY(i)) + CDbl(dataY(i + 1))
                        If Double.IsNaN(ends) OrElse Double.IsInfinity(ends) Then Continue For
                        ' With 4 values, width 400, zoom 1 and no shift, value 0 lands at 400 *
                        ' 0.5 / 4 = 50 and value 1 at 150.
                        Me.x1 = Me.scaleX * Me.canvas.Width * (i + 0.5 - min_xtmp) / (max_xtmp - min_xtmp)
                        ' Pixel Y grows downward, so the value is flipped; with Y 0 to 10 and
                        ' height 300, a value of 5 maps to 300 - 150 = 150.
                        Me.y1 = Me.canvas.Height - Me.scaleY * Me.canvas.Height * (dataY(i) - min_ytmp) / (max_ytmp - min_ytmp)
                        Me.x2 = Me.scaleX * Me.canvas.Width * (i + 1 + 0.5 - min_xtmp) / (max_xtmp - min_xtmp)
                        Me.y2 = Me.canvas.Height - Me.scaleY * Me.canvas.Height * (dataY(i + 1) - min_ytmp) / (max_ytmp - min_ytmp)
                        Me.g.DrawLine(p, x1, y1, x2, y2)
                    Next
                Case "x/y", "x/log(y)"
                    For i As Integer = 0 To dataY.Length - 1
                        ' Points whose Y has no finite value, such as the log of zero, are
                        ' skipped.
                        If Double.IsNaN(CDbl(dataY(i))) OrElse Double.IsInfinity(CDbl(dataY(i))) Then Continue For

                        min_xtmp = Me.min_x + Me.shiftX
                        max_xtmp = Me.max_x + Me.shiftX
                        min_ytmp = Me.min_y - Me.shiftY
                        max_ytmp = Me.max_y - Me.shiftY

                        ' With X 0 to 10 and width 500, an X of 2 maps to 100 pixels.
                        Me.x = Me.scaleX * Me.canvas.Width * (dataX(i) - min_xtmp) / (max_xtmp - min_xtmp)
                        Me.y = Me.canvas.Height - Me.scaleY * Me.canvas.Height * (dataY(i) - min_ytmp) / (max_ytmp - min_ytmp)

                        ' The radius is 5 pixels times the plot size; at size 2 the circle spans x
                        ' - 10 to x + 10.
                        Dim r As Single = 5 * scalePlotSize
                        Me.g.DrawEllipse(p, Me.x - r, Me.y - r, r * 2, r * 2)

                    Next
            End Select
        End If
        Me.picPlot.Image = Me.canvas
        If shown IsNot Nothing Then shown.Dispose()
        Call printPlotStatus()
    End Sub

    Private Sub lst_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstResults.MouseUp, lstMessage.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Joins every item as a CRLF line and records where the selected item starts; with
            ' items "ab" and "cde" and the second selected, the selection is 4 long 3. With no
            ' selection it stays at 0, 0.
            Dim myitems As Object = CType(sender, ListBox).Items
            Dim str As String = ""
            Dim startIdx As Long
            Dim len As Long
            For i As Integer = 0 To myitems.Count - 1
                If i = CType(sender, ListBox).SelectedIndex Then
                    startIdx = str.Length()
                    len = myitems(i).Length
                End If
                str = str & myitems(i) & vbCrLf
            Next
            Using diag As New frmDialogInputText(str, True, True, False)
                diag.Size = New Point(800, 400)
                diag.moveFormAtCursorPosition()
                diag.txtContents.SelectionStart = startIdx
                diag.txtContents.SelectionLength = len
                diag.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        lstResults.Items.Clear()
        lstMessage.Items.Clear()
        ' Clearing the data flag makes plot_Data draw only the background and reset the view.
        set_Data("")
        plot_Data()
    End Sub


    Private Sub frmDialogResultList_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling and hiding keeps the form and its lists alive for later use.
        e.Cancel = True
        Me.Visible = False
    End Sub

    Private Sub picPlot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picPlot.Click

    End Sub

    Private Sub picPlot_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPlot.MouseMove
        mouseX = Cursor.Position.X
        mouseY = Cursor.Position.Y

        ' Throttles drag redraws to about one every 20 ms.
        If Me.timeGetTime > Me.prev_time + 20 Then

            If rdbtn_x.Checked Or rdbtn_xy.Checked Then
                If dragLeftFlag Then

                    ' With X 0 to 10, zoom 1 and width 500, dragging 50 pixels left adds 10 * 50 /
                    ' 500 = 1 unit to the shift.
                    Me.shiftX = Me.prev_shiftX + 1 / (Me.scaleX) * (max_x - min_x) * (dragStartX - mouseX) / picPlot.Width
                    plot_Data()
                End If
                If dragRightFlag Then
                    ' Dragging 100 pixels right multiplies the zoom by exp(0.5), about 1.65;
                    ' dragging left divides it the same way.
                    Me.scaleX = Me.prev_scaleX * Math.Exp(-(dragStartX - mouseX) * 0.005)
                    plot_Data()
                End If
            End If

            If rdbtn_y.Checked Or rdbtn_xy.Checked Then
                If dragLeftFlag Then
                    Me.shiftY = Me.prev_shiftY + 1 / (Me.scaleY) * (max_y - min_y) * (dragStartY - mouseY) / picPlot.Height
                    plot_Data()
                End If

                If dragRightFlag Then
                    ' Dragging 100 pixels up multiplies the Y zoom by about 1.65.
                    Me.scaleY = Me.prev_scaleY * Math.Exp((dragStartY - mouseY) * 0.005)
                    plot_Data()
                End If
            End If
            Me.prev_time = Me.timeGetTime
        End If
    End Sub

    Private Sub picPlot_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPlot.MouseDown

        ' Snapshots the view so MouseMove can measure the whole drag from here.
        Me.prev_time = Me.timeGetTime
        Me.prev_scaleX = Me.scaleX
        Me.prev_scaleY = Me.scaleY
        Me.prev_shiftX = Me.shiftX
        Me.prev_shiftY = Me.shiftY

        dragStartX = Cursor.Position.X
        dragStartY = Cursor.Position.Y

        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                dragLeftFlag = True
            Case Windows.Forms.MouseButtons.Right
                dragRightFlag = True
        End Select

    End Sub


    Private Sub picPlot_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPlot.MouseUp
        If dragLeftFlag Then
            dragLeftFlag = False
        End If
        If dragRightFlag Then
            dragRightFlag = False
        End If
    End Sub

    Public Sub Form_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseWheel
        ' One notch (Delta 120) scales the plot size by exp(0.12), about 1.13; scrolling back
        ' divides it, so it stays above zero.
        Me.scalePlotSize = Me.scalePlotSize * Math.Exp(e.Delta * 0.001)
        plot_Data()
    End Sub

    Private Sub lblXleft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub lblStatus1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblStatus1.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Right-clicking shows the status text in a frmDialogInputText dialog.
            Using diag As New frmDialogInputText(lblStatus1.Text, True, False, False)
                diag.Width = 500
                diag.moveFormAtCursorPosition()
                diag.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub chkPlotOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPlotOnly.CheckedChanged
        If chkPlotOnly.Checked Then
            ' Unchecking the other box runs its Else branch first, and the distances set just
            ' after this line then override it.
            chkResultsOnly.Checked = False
            SplitContainer1.SplitterDistance = 0
            SplitContainer2.SplitterDistance = SplitContainer2.Width
        Else
            ' Default layout: a quarter of SplitContainer1's width, then half of it for
            ' SplitContainer2.
            SplitContainer1.SplitterDistance = SplitContainer1.Width * 0.25
            SplitContainer2.SplitterDistance = SplitContainer1.Width * 0.5
        End If
    End Sub

    Private Sub chkResultsOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkResultsOnly.CheckedChanged
        If chkResultsOnly.Checked Then
            ' As in chkPlotOnly, the other box's reset runs first and the lines after this one
            ' override it.
            chkPlotOnly.Checked = False
            SplitContainer1.SplitterDistance = SplitContainer1.Width * 0.5
            SplitContainer2.SplitterDistance = 0
        Else
            SplitContainer1.SplitterDistance = SplitContainer1.Width * 0.25
            SplitContainer2.SplitterDistance = SplitContainer1.Width * 0.5
        End If
    End Sub
End Class
