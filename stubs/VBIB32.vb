' Stand-in for the GPIB board maker's Visual Basic module VBIB32, which can't be had, with a plain
' stand-in for the instruments on the bus: each address answers a read with the text last written
' to it, and with nothing where nothing was written. Only the calls that the program makes are here.
Module VBIB32

    Private ReadOnly online As New Dictionary(Of Integer, Boolean)
    Private ReadOnly lastWritten As New Dictionary(Of Integer, String)

    Public Sub Sleep(ByVal milliseconds As Integer)
        Threading.Thread.Sleep(milliseconds)
    End Sub

    ' Puts the instrument at an address of board 0 on line. Returns its device number, or -1.
    Public Function GpibOnline(ByVal board As Integer, ByVal address As Integer) As Integer
        If board <> 0 OrElse address < 0 OrElse address > 30 Then Return -1
        online(address) = True
        Return address
    End Function

    Public Function GpibOffline(ByVal device As Integer) As Integer
        Return If(online.Remove(device), 0, -1)
    End Function

    ' Returns 0 when the device took the text, -1 when it is not on line.
    Public Function GpibWrite(ByVal device As Integer, ByVal data As String) As Integer
        If Not online.ContainsKey(device) Then Return -1
        lastWritten(device) = data
        Return 0
    End Function

    ' Returns 0 with the device's answer ("" when it has none), -1 when it is not on line.
    Public Function GpibRead(ByVal device As Integer, ByRef data As String) As Integer
        data = ""
        If Not online.ContainsKey(device) Then Return -1
        If lastWritten.ContainsKey(device) Then data = lastWritten(device)
        Return 0
    End Function

End Module
