' Runs one text command that copies, deletes or moves a file, and returns a status line, ○ for
' success or × for failure, followed by the original command text. Commands that no branch handles
' return an empty string.
Imports System.IO
Imports ActiveCompass.modPublic

Public Class clsTransfer : Implements IDisposable

	Private clsParent As clsTBasic
	Public Sub New(ByVal clsParent As clsTBasic)
		Me.clsParent = clsParent
	End Sub

	''' <summary>
	''' cmds(0) picks the action, and cmds(1) and cmds(2) are passed as the path arguments. If an
	''' argument is missing, the index error is raised inside the branch's Try, so it is reported as
	''' ×.
	''' </summary>
	Public Function run(ByVal cmds() As String, ByVal cmdText As String) As String

		Dim sRet As String = ""

		Try

			' An empty cmds array fails here, outside the inner Try blocks, so the caller receives
			' the exception.
			Select Case cmds(0)
				Case "file.コピー", "file.copy"
					Try
						copyFile(cmds(1), cmds(2))
						sRet = "○ - 成功 (" & cmdText & ")"
					Catch ex As Exception
						sRet = "× - 失敗 (" & cmdText & ")"
					End Try
				Case "file.消去", "file.delete"
					Try
						deleteFile(cmds(1))
						sRet = "○ - 成功 (" & cmdText & ")"
					Catch ex As Exception
						sRet = "× - 失敗 (" & cmdText & ")"
					End Try
				Case "file.移動", "file.move"
					Try
						moveFile(cmds(1), cmds(2))
						sRet = "○ - 成功 (" & cmdText & ")"
					Catch ex As Exception
						sRet = "× - 失敗 (" & cmdText & ")"
					End Try
				Case "file.FTPアップロード"

			End Select

		Catch ex As Exception
			Throw ex
		End Try
		Return sRet
	End Function

	Private disposedValue As Boolean = False		' 重複する呼び出しを検出するには

	' IDisposable
	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		If Not Me.disposedValue Then
			If disposing Then
			End If
		End If
		Me.disposedValue = True
	End Sub

#Region " IDisposable Support "
	' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
	Public Sub Dispose() Implements IDisposable.Dispose

		'  このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
#End Region
End Class
