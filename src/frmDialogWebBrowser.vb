''' <summary>
''' Wraps a WebBrowser control. OpenURL navigates it, and getSource reads the body HTML of whatever
''' page is loaded. The query methods each load a page and wait synchronously by pumping messages.
''' They then fill the first element named q and submit the first form named f. On load, the form is
''' stretched to the working-area height and placed at the top-left.
''' </summary>
Public Class frmDialogWebBrowser

    '==================================================================================================
    ' ウェブブラウザ ダイアログ
    '  .Net Frameworkに搭載されているWebBrowserを使用してブラウザを実装 ...
    '==================================================================================================

    Private Sub frmDialogWebBrowser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' フォームのサイズを画面サイズに合わせる
        Me.Height = Screen.PrimaryScreen.WorkingArea.Height
        ' Only the height follows the screen; the width keeps its designer value.
        Me.Top = 0
        Me.Left = 0
    End Sub

    Private Sub webBrowser_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles webBrowser.DocumentCompleted
    End Sub

    Public Sub OpenURL(ByVal txt As String)
        webBrowser.Navigate(txt)
    End Sub

    Public Function getSource(ByVal txt As String) As String
        ' Returns the page currently loaded, so a navigation must have finished first.
        Return webBrowser.Document.Body.OuterHtml

    End Function

    Sub test()
        Using webBr As New WebBrowser
            webBr.Navigate("http://updates.example/release/html/")
            ' The control only advances while messages are processed, so DoEvents is called until
            ' loading is Complete and not busy; the Using block then disposes the browser.
            Do While (webBr.ReadyState <> WebBrowserReadyState.Complete) Or webBr.IsBusy
                Application.DoEvents()
            Loop
        End Using
    End Sub

    Public Sub queryGoogle2(ByVal value As String)
        With webBrowser

            '対象ページへ移動
            .Navigate("http://www.google.co.jp/")

            '読み込み完了待機
            Do While (.ReadyState <> WebBrowserReadyState.Complete) Or .IsBusy
                ' DoEvents lets other UI events run re-entrantly while this method waits.
                Application.DoEvents()
            Loop

            '条件に該当する要素を取得
            With .Document.All
                'Google検索窓に入力して
                With .GetElementsByName("q")
                    ' Only the first element with this name receives the text.
                    .Item(index:=0).InnerText = value
                End With

                'フォーム送信
                With .GetElementsByName("f")
                    ' Calls the DOM form's submit, which starts a new navigation; the method
                    ' returns without waiting for the result page.
                    .Item(index:=0).InvokeMember("submit")
                End With
            End With

        End With
    End Sub

    Public Sub queryGeocoding(ByVal value As String)
        With webBrowser

            '対象ページへ移動
            .Navigate("http://www.geocoding.jp/")

            '読み込み完了待機
            Do While (.ReadyState <> WebBrowserReadyState.Complete) Or .IsBusy
                ' Same wait, fill and submit sequence as queryGoogle2, using the same field and
                ' form names.
                Application.DoEvents()
            Loop

            '条件に該当する要素を取得
            With .Document.All
                '検索窓に入力して
                With .GetElementsByName("q")
                    .Item(index:=0).InnerText = value
                End With

                'フォーム送信
                With .GetElementsByName("f")
                    .Item(index:=0).InvokeMember("submit")
                End With
            End With

        End With
    End Sub

End Class
