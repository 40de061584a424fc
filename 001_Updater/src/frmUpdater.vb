Imports System.Net

Public Class frmUpdater

    ''' <summary>
    ''' WithEvents lets the Handles clause on httpclient_DownloadProgressChanged follow whichever
    ''' WebClient is currently assigned, so the replacement client made in Button1_Click reports
    ''' progress without an AddHandler call.
    ''' </summary>
    Private WithEvents httpclient As System.Net.WebClient
    Private VERSION_UPDATER As Integer = 4 ' aktuelle Updateversion - für jedes Updaten hochzählen! 

    Private VERSION_URL As String = "http://www.updates.example/events/Updates/Version.txt"
    Private CHANGELOG As String = "http://www.updates.example/events/Updates/ChangeLog.txt"

    Private PROGRAMM_URL As String = "http://www.updates.example/events/Updates/ZENMETOR.exe"

    ''' <summary>
    ''' Both paths lie next to the running executable; PROGRAMM_DATEI is the installed program that
    ''' a finished download overwrites.
    ''' </summary>
    Private CHANGELOG_DATEI As String = Application.StartupPath & "\ChangeLog.txt"
    Private PROGRAMM_DATEI As String = Application.StartupPath & "\ZENMETOR.exe"


    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        'ChangeLog.txt löschen
        If IO.File.Exists(Application.StartupPath & "\" & "ChangeLog.txt") Then
            ' A failed delete only shows a message, and the update continues.
            Try
                IO.File.Delete(Application.StartupPath & "\" & "ChangeLog.txt")
            Catch ex As Exception
                MsgBox("Kann ChangeLog.txt nicht löschen!")
            End Try

        End If

        TSLabel1.Text = "Verbindung wird hergestellt"

        Try
            ' Disposes the client that frmUpdater_Load created before a new one is assigned.
            If httpclient IsNot Nothing Then httpclient.Dispose()
            httpclient = New System.Net.WebClient()
            Application.DoEvents()
            TSLabel1.Text = "Download gestartet"
            ' The asynchronous download reports its progress to httpclient_DownloadProgressChanged;
            ' once it has completed, its error is raised here as the synchronous one was. It goes to
            ' ZENMETOR.exe.neu, and only a complete download replaces the installed program.
            ' ProgressBar1 starts hidden, and both it and Label1 lie under txtChangeLog: they are shown first.
            ProgressBar1.Visible = True
            ProgressBar1.BringToFront()
            Label1.BringToFront()
            Dim fehler As Exception = Nothing
            Dim fertig As Boolean = False
            ' The lambda only sets these two captured locals, which the loop below polls.
            AddHandler httpclient.DownloadFileCompleted, Sub(s, ev)
                                                             fehler = ev.Error
                                                             fertig = True
                                                         End Sub
            httpclient.DownloadFileAsync(New Uri(PROGRAMM_URL), PROGRAMM_DATEI & ".neu")
            ' DoEvents keeps the message loop running so the completion and progress events can be
            ' delivered while this handler waits. Without it, fertig would never become True.
            Do Until fertig
                Application.DoEvents()
            Loop
            ' Rethrowing sends the error to the Catch below, which ends the application before the
            ' installed program is touched.
            If fehler IsNot Nothing Then Throw fehler
            ' Overwrite is True, so an existing program file is replaced. The temporary file is
            ' removed only after the copy succeeds.
            IO.File.Copy(PROGRAMM_DATEI & ".neu", PROGRAMM_DATEI, True)
            IO.File.Delete(PROGRAMM_DATEI & ".neu")
            Application.DoEvents()

        Catch ex As Exception
            MsgBox("Es ist folgender ZENMETOR Fehler aufgetreten:" & vbCrLf & ex.ToString, MsgBoxStyle.Critical, "Es ist ein Fehler aufgetreten!")
            End
        End Try

        TSLabel1.Text = "Download abgeschlossen"

        Dim NStart As MsgBoxResult = MsgBox("Update wurde heruntergeladen! Soll ZENMETOR Auswertung gestartet werden?", MsgBoxStyle.YesNo)

        If NStart = vbYes Then
            ' This path is the same file as PROGRAMM_DATEI, and the updater form stays open
            ' afterwards.
            Process.Start(IO.Path.Combine(Application.StartupPath, "ZENMETOR.exe"))
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Either answer ends the application; Yes first starts the program.
        Dim NStop As MsgBoxResult = MsgBox("Update wird nicht durchgeführt! Soll ZENMETOR Auswertung gestartet werden?", MsgBoxStyle.YesNo)

        If NStop = vbYes Then
            Process.Start(IO.Path.Combine(Application.StartupPath, "ZENMETOR.exe"))
            End
        Else
            End
        End If

    End Sub

    Private Sub frmUpdater_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Disposes whichever client is current, whether it came from frmUpdater_Load or
        ' Button1_Click.
        If httpclient IsNot Nothing Then httpclient.Dispose()
    End Sub

    Private Sub frmUpdater_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Appends the version number and a closing parenthesis to the designer's title text.
        Me.Text = Me.Text & VERSION_UPDATER & ")"

        ' False overwrites the file on every start, so it holds only the current VERSION_UPDATER.
        Dim versionUpdaterTXT As New IO.StreamWriter(Application.StartupPath & "\" & "VersionUpdater.txt", False)

        versionUpdaterTXT.WriteLine(VERSION_UPDATER)
        versionUpdaterTXT.Close()

        Try
            httpclient = New System.Net.WebClient()
            Application.DoEvents()
            TSLabel1.Text = "Download ChangeLog gestartet"
            ' This download is synchronous and blocks the form until it finishes. If it fails, the
            ' error is only shown, and the read below still tries any ChangeLog.txt already on
            ' disk.
            httpclient.DownloadFile(New Uri(CHANGELOG), CHANGELOG_DATEI)
            Application.DoEvents()

        Catch ex As Exception
            MsgBox("Es ist folgender CLC Fehler aufgetreten:" & vbCrLf & ex.ToString, MsgBoxStyle.Critical, "Es ist ein Fehler aufgetreten!")
        End Try


        Try
            Dim Pfad As String = Application.StartupPath & "\ChangeLog.txt"
            ' FileMode.Open throws when the file is missing, and that is caught below.
            Dim f As New IO.FileStream(Pfad, IO.FileMode.Open)
            Dim S As New IO.StreamReader(f)
            Me.txtChangeLog.Text = S.ReadToEnd
            S.Close()
        Catch ex As Exception
            MsgBox(ex.ToString, , "Kann ChangeLog nicht lesen")
        End Try

    End Sub

    Private Sub httpclient_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs) Handles httpclient.DownloadProgressChanged

        ' Replacing the title drops the version suffix set in frmUpdater_Load.
        Me.Text = e.ProgressPercentage & " %"
        Me.ProgressBar1.Value = e.ProgressPercentage

        ' Divides by 1024 and keeps up to two decimals. For example, 1536 bytes received shows as
        ' 1.5 KB.
        Me.Label1.Text = (e.BytesReceived / 1024).ToString("0.##") & " KB von " & (e.TotalBytesToReceive / 1024).ToString("0.##") & " KB geladen"

    End Sub
End Class
