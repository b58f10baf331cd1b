' Lets the user browse the distinct values of one tblMaster column and narrow them by choosing a
' folder. The constructor loads the grouped values into a DataView, which both the grid and the
' text box use. The Load handler builds the folder tree under compassDir and then binds the text
' box, so the constructor must run first. Selecting a tree node sets the view's RowFilter, and for
' the title field the text box value is copied to the parent's title filter. Double-clicks open
' either the external path or the chosen folder through the shell.
Imports System.Data.OleDb
Imports System.IO


Public Class frmDialogTitleList
    Private frmParent As frmMap
    Private dstTarget As DataSet
    Private adpTarget As OleDbDataAdapter
    ''' <summary>
    ''' Grid data source and text box binding source at once, so filtering or moving it affects
    ''' both.
    ''' </summary>
    Public dvwTarget As DataView
    Private targetField As String
    Private targetDir As String

    Sub New(ByVal frmParent As frmMap, ByVal targetField As String, ByVal targetDir As String)
        InitializeComponent()
        Me.frmParent = frmParent
        Me.targetField = targetField
        Me.targetDir = targetDir
        dstTarget = New DataSet("dstTarget")
        ' GROUP BY on the single column yields one row per distinct value, and the field name is
        ' placed into the SQL text as given.
        adpTarget = New OleDbDataAdapter("SELECT " & targetField & " FROM tblMaster GROUP BY " & targetField, Me.frmParent.frmParent.cn)
        adpTarget.Fill(dstTarget, "qryTarget")
        dvwTarget = dstTarget.Tables("qryTarget").DefaultView
        grdTarget.DataSource = dvwTarget
    End Sub

    Private Sub frmDialogTitleList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pnlHide.Width = 0
        '　ディレクトリリストをTreeViewに表示
        PopulateTreeView()
        ' Binding to the same view makes the text box follow the grid's current row, which raises
        ' TextChanged.
        txtTarget.DataBindings.Add("Text", dvwTarget, targetField)
    End Sub

    Private Sub PopulateTreeView()
        Dim rootNode As TreeNode
        Dim info As DirectoryInfo = New DirectoryInfo(frmParent.frmParent.compassDir)
        ' If compassDir does not exist, the tree stays empty.
        If info.Exists Then
            rootNode = New TreeNode(info.Name)
            rootNode.Tag = info
            GetDirectories(info.GetDirectories(), rootNode)
            TreeView1.Nodes.Add(rootNode)
        End If
        TreeView1.ExpandAll()
    End Sub


    ''' <summary>
    ''' Depth-first: each child's subtree is built before the child is attached, and each Tag holds
    ''' the DirectoryInfo that the selection and double-click handlers cast back.
    ''' </summary>
    Private Sub GetDirectories(ByVal subDirs() As DirectoryInfo, ByVal nodeToAddTo As TreeNode)

        Dim aNode As TreeNode
        Dim subSubDirs() As DirectoryInfo
        Dim subDir As DirectoryInfo

        For Each subDir In subDirs
            aNode = New TreeNode(subDir.Name, 0, 0)
            aNode.Tag = subDir
            aNode.ImageKey = "folder"
            subSubDirs = subDir.GetDirectories()
            If subSubDirs.Length <> 0 Then
                GetDirectories(subSubDirs, aNode)
            End If
            nodeToAddTo.Nodes.Add(aNode)
        Next subDir

    End Sub

    Private Sub grdMaster_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTarget.CellContentClick

    End Sub


    Private Sub grdTarget_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdTarget.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim currentEditText As String
            Dim i As Integer
            Dim startFlag As Long
            Dim endFlag As Long
            currentEditText = ""
            Dim title As String
            title = txtTarget.Text
            For i = 0 To dvwTarget.Count - 1
                ' Rows are read by index up to the view's Count, assuming the grid lists the
                ' view's rows in the same order.
                If grdTarget.Rows(i).Cells(0).Value = title Then
                    ' Offset of the match in the joined text: values "a", "bb", "c" with "bb"
                    ' current give start 3 ("a" plus CR LF) and length 2. A later duplicate
                    ' overwrites an earlier one.
                    startFlag = currentEditText.Length
                    endFlag = grdTarget.Rows(i).Cells(0).Value.Length
                End If
                currentEditText = currentEditText & grdTarget.Rows(i).Cells(0).Value & vbCrLf
            Next i
            Using dlgContents As New frmDialogInputText(currentEditText, True, True, False)
                dlgContents.Size = New Point(800, 400)
                dlgContents.moveFormAtCursorPosition()
                dlgContents.txtContents.SelectionStart = startFlag
                dlgContents.txtContents.SelectionLength = endFlag
                dlgContents.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub txtTarget_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTarget.TextChanged
        Select Case targetField
            Case "title"
                ' targetMoveFlag is cleared around the assignment and set back afterwards. Only
                ' the title field is mirrored.
                frmParent.ctlPicInPanel.targetMoveFlag = False
                frmParent.txtFilterTitle.Text = txtTarget.Text
                frmParent.ctlPicInPanel.targetMoveFlag = True
            Case Else
        End Select
    End Sub

    Private Sub grdTarget_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdTarget.DoubleClick
        Process.Start(frmParent.txtExternal.Text)
    End Sub

    ''' <summary>
    ''' Brackets [, ], * and % so they match literally in a DataView LIKE filter, and doubles single
    ''' quotes to keep the value inside the literal; "a%b's" becomes "a[%]b''s".
    ''' </summary>
    Private Function EscapeLikeValue(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In value
            Select Case c
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(c).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim newSelected As TreeNode = e.Node()
        Dim objDirectory As DirectoryInfo = CType(newSelected.Tag(), DirectoryInfo)
        Select Case targetField
            Case "title"
                If frmParent.titleText = "パレット" Then
                    If chkIncludeSubDir.Checked Then
                        ' The folder's full path minus targetDir's parent directory and a
                        ' backslash, so the pattern begins with targetDir's last segment.
                        dvwTarget.RowFilter = "title LIKE '%" & EscapeLikeValue(objDirectory.FullName.Replace(Path.GetDirectoryName(targetDir) & "\", "")) & "%'"
                    Else
                        ' Without subfolders, only titles ending in this folder's compass.txt,
                        ' help.txt or pallet.txt followed by ")" match.
                        dvwTarget.RowFilter = "title LIKE '%" & EscapeLikeValue(objDirectory.FullName.Replace(Path.GetDirectoryName(targetDir) & "\", "")) & "\compass.txt)'" & _
                                           " OR title LIKE '%" & EscapeLikeValue(objDirectory.FullName.Replace(Path.GetDirectoryName(targetDir) & "\", "")) & "\help.txt)'" & _
                                           " OR title LIKE '%" & EscapeLikeValue(objDirectory.FullName.Replace(Path.GetDirectoryName(targetDir) & "\", "")) & "\pallet.txt)'"
                    End If
                Else
                    If chkIncludeSubDir.Checked Then
                        ' For other titles, only the folder's own name is matched, whatever the
                        ' checkbox state.
                        dvwTarget.RowFilter = "title LIKE '%" & EscapeLikeValue(Path.GetFileName(objDirectory.FullName)) & "%'"
                    Else
                        dvwTarget.RowFilter = "title LIKE '%" & EscapeLikeValue(Path.GetFileName(objDirectory.FullName)) & "%'"

                    End If
                End If
            Case Else
        End Select
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' An empty RowFilter shows every row again.
        dvwTarget.RowFilter = ""
        frmParent.txtFilterTitle.Text = ""
    End Sub

    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        Dim newSelected As TreeNode = TreeView1.SelectedNode
        ' With no node selected, the double-click does nothing.
        If newSelected Is Nothing Then Return
        Dim objDirectory As DirectoryInfo = CType(newSelected.Tag(), DirectoryInfo)
        Process.Start(objDirectory.FullName)
    End Sub
End Class
