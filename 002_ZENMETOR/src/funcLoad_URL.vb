Module funcLoad_URL
    'Läd eine angegebene URL und
    'gibt erst zurück, wenn die Seite
    'geladen wurde.
    'Falls nach 30 Sek. die Seite nicht
    'geladen wurde, wird _abgebrochen_.
    Function LoadURL(ByVal sURL As String) As Boolean

        Try
            Dim timeout As Integer
            Dim stoptime As DateTime
            Dim bOK As Boolean = True
            With frmAssettoMain.WebBrowser1
                .Navigate(sURL)
                timeout = 30
                'Startzeit ermitteln: 
                stoptime = Now
                Do While .ReadyState <> WebBrowserReadyState.Complete
                    'Windows-System-Aufgaben verarbeiten
                    'Sorgt dafür, dass Ihre Anwendung läuft
                    'während der WebBrowser den Internet-Content
                    'verarbeitet. Ohne die Anweisung friert Ihre
                    'Anwendung nämlich ein... Zugriff auf die
                    'angegebene Seite benötigen andernfalls enorm
                    'viel Zeit und die Anwendung reagiert nicht
                    'mehr.
                    Application.DoEvents()
                    'Wenn die angegebene Timeout-Zeit überschritten
                    'wird, die Anweisung verlassen und false
                    'zurückgeben: 
                    If DateDiff(DateInterval.Second, stoptime, Now()) > timeout Then
                        bOK = False
                        Exit Do
                    End If
                Loop
            End With

            Return bOK
        Catch ex As Exception

        End Try

    End Function 'LoadURL
End Module
