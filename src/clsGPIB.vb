''' <summary>
''' Drives a GPIB instrument on board 0 through the board maker's VBIB32 module and turns script
''' commands into success, failure or no-response messages, as clsRS232C does for a serial port.
''' </summary>
Public Class clsGPIB
    Implements IDisposable

    Private clsParent As clsTBasic
    ''' <summary>
    ''' -1 means no device is open; Dispose takes the device offline only when this is 0 or more.
    ''' </summary>
    Private device As Integer = -1

    Public Sub New(ByVal clsParent As clsTBasic)
        Me.clsParent = clsParent
    End Sub

    Public Function run(ByVal cmds() As String, ByVal cmdText As String) As String
        Dim ret As String = ""
        Dim myResult As Boolean = True
        Select Case cmds(0)
            Case "GPIB.開始", "GPIB.open"
                ' Board 0, with the address taken from cmds(1); a negative handle is failure and
                ' is kept as it is.
                device = VBIB32.GpibOnline(0, CInt(cmds(1)))
                myResult = device >= 0
            Case "GPIB.終了", "GPIB.close"
                myResult = VBIB32.GpibOffline(device) = 0
                ' Reset even when going offline fails, so a later close passes -1.
                device = -1
            Case "GPIB.送信", "GPIB.write"
                Dim myMsg As String = ""
                For i As Integer = 1 To cmds.Length - 1
                    myMsg &= cmds(i) & " "
                Next
                ' Parameters are joined with spaces, then the tokens are replaced; "(CRLF)" does
                ' not contain "(CR)" or "(LF)", so the order does not matter.
                myMsg = myMsg.Replace("(CR)", vbCr).Replace("(LF)", vbLf).Replace("(CRLF)", vbCrLf)
                ' Trim strips spaces only, so "*IDN?(LF)" is sent as "*IDN?" plus LF, without the
                ' trailing space.
                myResult = VBIB32.GpibWrite(device, Trim(myMsg)) = 0
            Case "GPIB.受信", "GPIB.read"
                myResult = VBIB32.GpibRead(device, ret) = 0
                ' The variable is set even when the read fails, named without parentheses, so
                ' "(V)" stores V.
                clsParent.setValue(cmds(1).Replace("(", "").Replace(")", ""), ret)
                If Not myResult Then
                    Return "× - 失敗 (" & cmdText & ")"
                ElseIf ret <> "" Then
                    Return "○ - 成功 (" & cmdText & ") : " & ret
                Else
                    Return "△ - 反応なし (" & cmdText & ")"
                End If
        End Select

        If myResult Then
            ret = "○ - 成功 (" & cmdText & ")"
        Else
            ret = "× - 失敗 (" & cmdText & ")"
        End If
        Return ret
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean = False

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' Only an open device is taken offline, and only on the first Dispose.
            If disposing AndAlso device >= 0 Then
                VBIB32.GpibOffline(device)
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
