Imports System.Net
Module modFTPUpload
    ''' <summary>
    ''' UploadFTP assigns a new WebClient here on every call, and WithEvents moves the handlers
    ''' below to it, so an earlier transfer that is still running stops reporting.
    ''' </summary>
    Friend WithEvents Upload As WebClient

    Friend Sub UploadFTP(ByVal Datei As String, ByVal Dateiname As String, ByVal Ftp As String, ByVal Benutzername As String, ByVal Passwort As String)

        Dim zielFtp As String
        Dim credentials As ICredentials



        Upload = New WebClient

        '1. FTP: Zieladresse zusammenbauen
        zielFtp = Ftp & IIf(Ftp.EndsWith("/"), "", "/") & Dateiname

        '2. FTP: Nutzername Passwort 

        credentials = New NetworkCredential(Benutzername, Passwort)
        Upload.Credentials = credentials

        ' Returns before the transfer ends. Completion is reported through the WithEvents field.
        Upload.UploadFileAsync(New Uri(zielFtp), Datei)

    End Sub

    Private Sub Upload_UploadProgressChanged(ByVal sender As Object, ByVal e As UploadProgressChangedEventArgs) Handles Upload.UploadProgressChanged
        ' Skips the update while the total is unknown, avoiding a division by zero; 512 of 2048
        ' bytes shows 25.
        If e.TotalBytesToSend > 0 Then ZEIGE_FORTSCHRITT(CInt(e.BytesSent * 100 / e.TotalBytesToSend))
    End Sub

    Private Sub Upload_UploadFileCompleted(ByVal sender As Object, ByVal e As UploadFileCompletedEventArgs) Handles Upload.UploadFileCompleted
        ' On failure only a message box appears, and the bar keeps its last value.
        If e.Error Is Nothing Then ZEIGE_FORTSCHRITT(100) Else MsgBox(e.Error.Message, MsgBoxStyle.Critical, "FTP Upload")
    End Sub

    Private Sub ZEIGE_FORTSCHRITT(ByVal PROZENT As Integer)
        frmAssettoMain.ProgressBar1.Value = PROZENT
        frmAssettoMain.lblProgress.Text = "Upload " & PROZENT & " %"
    End Sub

End Module
