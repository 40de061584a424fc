' Stand-in for System.Windows.Forms.WebBrowser (Mono's has no engine: Navigate does nothing).
' Navigate fetches the address; ReadyState is Complete once it is loaded, DocumentText is what came back.
Namespace Global.System.Windows.Forms

    Public Class WebBrowser
        Inherits Control

        Public ReadOnly Property ReadyState As WebBrowserReadyState = WebBrowserReadyState.Uninitialized
        Public ReadOnly Property DocumentText As String = ""

        Public Sub Navigate(ByVal urlString As String)
            _ReadyState = WebBrowserReadyState.Loading
            Using client As New Net.WebClient With {.Encoding = Global.System.Text.Encoding.UTF8}
                _DocumentText = client.DownloadString(urlString)
            End Using
            _ReadyState = WebBrowserReadyState.Complete
        End Sub
    End Class
End Namespace
