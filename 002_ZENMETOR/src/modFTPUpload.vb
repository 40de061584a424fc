Imports System.Net
Module modFTPUpload
    Dim WithEvents Upload As WebClient

    Private Sub UploadFTP(ByVal Datei As String, ByVal Dateiname As String, ByVal Ftp As String, ByVal Benutzername As String, ByVal Passwort As String)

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

End Module
