Imports System.Runtime.ExceptionServices
Imports System.Text

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a compass.txt as the program does: frmCompass is shown, reads it into the database and
''' shows frmMenu (whose clsTBasic runs 初期設定); the test's body then runs inside frmMenu, and
''' frmMenu is closed after it.
''' </summary>
Friend Class Harness
    Implements IDisposable

    Public ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "compass-test-" & Guid.NewGuid().ToString("N"))
    Public compass As frmCompass
    Public menu As frmMenu

    Public Sub New(ByVal text As String)
        Directory.CreateDirectory(dir)
        WriteCompass(text)
    End Sub

    ''' <summary>A compass.txt in program mode: the lines, joined.</summary>
    Public Shared Function Program(ByVal ParamArray lines() As String) As String
        Return "モード プログラム" & vbCrLf & String.Join(vbCrLf, lines) & vbCrLf
    End Function

    Public Sub WriteCompass(ByVal text As String)
        File.WriteAllText(Path.Combine(dir, "compass.txt"), text, Encoding.GetEncoding("shift_jis"))
    End Sub

    Public Sub Start(ByVal body As Action)
        Dim failure As Exception = Nothing
        compass = New frmCompass(Path.Combine(dir, "compass.txt"), "test")
        WhenShown(Function(f) TypeOf f Is frmMenu,
                  Sub(f)
                      menu = DirectCast(f, frmMenu)
                      Try
                          body()
                      Catch ex As Exception
                          failure = ex
                      End Try
                      If Not menu.IsDisposed Then menu.Close()
                  End Sub)
        compass.ShowDialog()
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>Selects the title in the list and presses 実行.</summary>
    Public Sub RunTitle(ByVal title As String)
        menu.bndTblMaster.Position = menu.bndTblMaster.Find("title", title)
        menu.btnOpen.PerformClick()
    End Sub

    Public Function Value(ByVal name As String) As String
        Return CStr(menu.dstCompass.tblMaster.Select("bunrui = 'val' AND title = '" & name & "'")(0)("detail"))
    End Function

    Public ReadOnly Property Messages As String()
        Get
            Return menu.frmChild.lstMessage.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray()
        End Get
    End Property

    ''' <summary>
    ''' Runs answer on the first visible form that matches, once, from a timer: for the modal
    ''' dialogs that the program shows.
    ''' </summary>
    Public Shared Sub WhenShown(ByVal match As Func(Of Form, Boolean), ByVal answer As Action(Of Form))
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If f.Visible AndAlso match(f) Then
                                           timer.Stop()
                                           answer(f)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Types text into a dialog's text box and presses its OK button.</summary>
    Public Shared Sub Answer(ByVal f As Form, ByVal text As String)
        Dim controls = f.Controls.Cast(Of Control)()
        controls.OfType(Of TextBox)().First().Text = text
        controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
    End Sub

    ''' <summary>The text of a MsgBox (Mono's MessageBox form).</summary>
    Public Shared Function MessageText(ByVal f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(field Is Nothing, Nothing, CStr(field.GetValue(f)))
    End Function

    Public Shared Function IsMessageBox(ByVal f As Form) As Boolean
        Return f.GetType().Name = "MessageBoxForm"
    End Function

    ''' <summary>Presses frmMenu's stop button once, after the given time, from a timer.</summary>
    Public Sub PressStopAfter(ByVal milliseconds As Integer)
        Dim stopper As New Timer With {.Interval = milliseconds}
        AddHandler stopper.Tick, Sub()
                                     stopper.Stop()
                                     menu.btnStop.PerformClick()
                                 End Sub
        stopper.Start()
    End Sub

    ''' <summary>An HTTP server on 127.0.0.1 that answers one request with reply(path); its address ends in "/".</summary>
    Public Shared Function ServeOnce(ByVal reply As Func(Of String, String)) As Net.HttpListener
        Dim listener As New Net.HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & New Random().Next(20000, 40000) & "/")
        listener.Start()
        listener.BeginGetContext(Sub(ar)
                                     Dim ctx = listener.EndGetContext(ar)
                                     Dim body = Encoding.UTF8.GetBytes(reply(ctx.Request.Url.AbsolutePath))
                                     ctx.Response.OutputStream.Write(body, 0, body.Length)
                                     ctx.Response.Close()
                                 End Sub, Nothing)
        Return listener
    End Function

    ''' <summary>Waits while the program's message loop runs.</summary>
    Public Shared Sub Pump(ByVal milliseconds As Integer)
        Dim sw = Diagnostics.Stopwatch.StartNew()
        While sw.ElapsedMilliseconds < milliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If compass IsNot Nothing Then compass.Dispose()
        Try
            Directory.Delete(dir, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
