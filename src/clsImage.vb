''' <summary>
''' Saves a clipboard image to a folder, choosing the file name and image format from the command
''' words. The run method reads cmds(1) as the folder, cmds(2) as the naming mode and cmds(3) as the
''' extension, and it builds the name and format before it looks at the command in cmds(0). Naming
''' modes can use a timestamp, the next free counter, or a zero-padded counter. The run method
''' always returns an empty string. Problems reach the caller only as thrown exceptions, and the
''' parent reference is used only to find the base folder.
''' </summary>
Public Class clsImage
    Implements IDisposable

    Private clsParent As clsTBasic

    Public Sub New(clsParent As clsTBasic)
        Me.clsParent = clsParent
    End Sub

    Public Function run(cmds As String(), cmdText As String) As String
        Dim ret As String = ""
        Try
            Dim myFolder As String
            ' A colon is taken to mean a drive-qualified path, which is used as it is after
            ' removing quotes; any other folder is resolved under the grandparent form's
            ' compassDir.
            If cmds(1).Contains(":") Then
                myFolder = cmds(1).Replace("""", "")
            Else
                myFolder = System.IO.Path.Combine(clsParent.frmParent.frmParent.compassDir, cmds(1).Replace("""", ""))
            End If
            Dim myFileName As String
            Dim myFormat As System.Drawing.Imaging.ImageFormat
            Select Case cmds(2)
                Case "時刻", "time"
                    ' Gives a bare name such as picyyyyMMdd_HHmmss.png, without the folder.
                    myFileName = "pic" & Format(Now, "yyyyMMdd_HHmmss") + "." + cmds(3)
                Case "連番", "increment"
                    myFileName = System.IO.Path.Combine(myFolder, "pic" & 1 & "." & cmds(3))
                    ' The loop runs downward and stops at the first hit, so the name kept is one
                    ' past the highest existing number. With pic1 and pic3 present, pic4 is
                    ' chosen; with none present, pic1. Numbers above 10000 are never checked.
                    For i As Integer = 10000 To 1 Step -1
                        If (System.IO.File.Exists(System.IO.Path.Combine(myFolder, "pic" & i & "." & cmds(3)))) Then
                            myFileName = System.IO.Path.Combine(myFolder, "pic" & (i + 1) & "." & cmds(3))
                            Exit For
                        End If
                    Next
                Case "連番１桁", "連番２桁", "連番３桁", "連番４桁"
                    ' The third character of the mode gives the width, and digitStr is that many
                    ' zeros; for example, the 3-digit mode gives "000".
                    Dim digitStr As String = Mid("0000", 1, CInt(Mid(cmds(2), 3, 1)))
                    ' Str puts a leading space on positive numbers, so Trim is needed before
                    ' counting digits; at width 3, the number 1 takes two zeros and gives pic001.
                    myFileName = System.IO.Path.Combine(myFolder, "pic" & Mid(digitStr, 1, digitStr.Length - Trim(Str(1)).Length) & 1 & "." & cmds(3))
                    ' Width 3 gives 1000, so the scan covers 999 down to 1 and keeps the same
                    ' highest-hit rule as above.
                    Dim imax As Integer = Math.Pow(10, digitStr.Length)
                    For i As Integer = imax - 1 To 1 Step -1
                        If (System.IO.File.Exists(System.IO.Path.Combine(myFolder, "pic" & Mid(digitStr, 1, digitStr.Length - Trim(Str(i)).Length) & i & "." & cmds(3)))) Then
                            myFileName = System.IO.Path.Combine(myFolder, "pic" & Mid(digitStr, 1, digitStr.Length - Trim(Str(i + 1)).Length) & (i + 1) & "." & cmds(3))
                            Exit For
                        End If
                    Next
                Case Else
                    ' Any other mode uses cmds(2) as the whole file name; cmds(3) then only picks
                    ' the format and is not added to the name.
                    myFileName = cmds(2)
            End Select
            ' The extension must match one of these lowercase words exactly, or an exception is
            ' thrown and nothing is saved.
            Select Case cmds(3)
                Case "bmp"
                    myFormat = System.Drawing.Imaging.ImageFormat.Bmp
                Case "emf"
                    myFormat = System.Drawing.Imaging.ImageFormat.Emf
                Case "gif"
                    myFormat = System.Drawing.Imaging.ImageFormat.Gif
                Case "ico"
                    myFormat = System.Drawing.Imaging.ImageFormat.Icon
                Case "jpg"
                    myFormat = System.Drawing.Imaging.ImageFormat.Jpeg
                Case "png"
                    myFormat = System.Drawing.Imaging.ImageFormat.Png
                Case "tif"
                    myFormat = System.Drawing.Imaging.ImageFormat.Tiff
                Case "wmf"
                    myFormat = System.Drawing.Imaging.ImageFormat.Wmf
                Case Else
                    Throw New Exception("型が見つかりません")
            End Select
            Select Case cmds(0)
                Case "クリップボードの画像を保存", "save_image_from_clipboard"
                    Dim ido = Clipboard.GetDataObject
                    ' With no bitmap on the clipboard, nothing is written and no error is raised.
                    If ido.GetDataPresent(DataFormats.Bitmap) Then
                        Dim img As System.Drawing.Image = ido.GetData(DataFormats.Bitmap)
                        ' The counter modes already hold the folder, and Path.Combine keeps a
                        ' rooted second path as it is.
                        img.Save(System.IO.Path.Combine(myFolder, myFileName), myFormat)
                        img.Dispose()
                    End If
                Case Else

            End Select

        Catch ex As Exception
            Throw ex
        End Try

        Return ret
    End Function

#Region "IDisposable Support"
    ' IDisposable
    Private disposedValue As Boolean = False

    ''' <summary>
    ''' Holds no resources, so this only sets the disposed flag.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region
End Class
