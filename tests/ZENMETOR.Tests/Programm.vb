' Hilfen der Tests: ein frischer Programmordner und das Hauptfenster, wie das Programm es startet.
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Programm
    Public ReadOnly TestOrdner As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>Ein Programmordner wie ausgeliefert: beide Programme, frische AC.mdb, Templates, html\, logfiles\.</summary>
    Public Function NeuerOrdner() As String
        Dim ordner = Path.Combine(Path.GetTempPath(), "zenmetor_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(ordner, "html"))
        Directory.CreateDirectory(Path.Combine(ordner, "logfiles"))
        Directory.CreateDirectory(Path.Combine(ordner, "Templates"))
        For Each datei In Directory.GetFiles(TestOrdner, "*.dll").Concat({"ZENMETOR.exe", "ZENMETOR.exe.config", "Updater.exe"}.Select(Function(n) Path.Combine(TestOrdner, n))).Concat(Directory.GetFiles(Path.Combine(TestOrdner, "Templates")))
            File.Copy(datei, Path.Combine(ordner, datei.Substring(TestOrdner.Length).TrimStart("/"c)))
        Next
        Dim sqlite = Process.Start(New ProcessStartInfo("sh", "-c ""sqlite3 AC.mdb < '" & Path.Combine(TestOrdner, "AC.sql") & "'""") With {.WorkingDirectory = ordner, .UseShellExecute = False})
        sqlite.WaitForExit()
        Return ordner
    End Function

    ''' <summary>Zeigt das Hauptfenster in einem neuen Programmordner.</summary>
    Public Function Starte() As frmAssettoMain
        Dim ordner = NeuerOrdner()
        ' Events of asynchronous work come back on this thread, as on the program's own UI thread.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        modVariablen.EXEPFAD = ordner
        modVariablen.sConn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ordner & "\AC.mdb;"
        Dim f = Global.ZENMETOR.My.MyProject.Forms.frmAssettoMain
        f.Show()
        Dim bis = Now.AddSeconds(20)
        While f.BackgroundWorker1.IsBusy AndAlso Now < bis
            Application.DoEvents()
        End While
        Return f
    End Function

    ''' <summary>Ruft eine Prozedur des Fensters so auf, wie ihr Knopf es tut.</summary>
    Public Sub Rufe(ByVal f As frmAssettoMain, ByVal name As String, ParamArray args As Object())
        Try
            GetType(frmAssettoMain).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Sub

    Public Function Feld(ByVal f As frmAssettoMain, ByVal name As String) As Object
        Return GetType(frmAssettoMain).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    ''' <summary>Legt den Testlog als logfiles\tmp.txt ab und wählt ihn, wie "START AUSWERTUNG !" es tut.</summary>
    Public Sub WaehleTestlog(ByVal f As frmAssettoMain)
        Dim log = Path.Combine(EXEPFAD, "logfiles", "tmp.txt")
        File.Copy(Path.Combine(TestOrdner, "Rennlog.txt"), log)
        GetType(frmAssettoMain).GetField("LOGDATEI", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, log)
    End Sub

    ''' <summary>Liest den Testlog wie "Logdatei lesen".</summary>
    Public Function StarteMitLog() As frmAssettoMain
        Dim f = Starte()
        WaehleTestlog(f)
        Rufe(f, "LOGDATEI_LESEN_START")
        Return f
    End Function

    Public Function Wert(ByVal sql As String) As String
        READ_SQL(sql)
        Return ERGEBNIS
    End Function

    Public ReadOnly Meldungen As New List(Of String)
    Private WithEvents Uhr As New Timer With {.Interval = 50}
    Private Antworten As New Queue(Of String)

    ''' <summary>Beantwortet die nächsten Meldungen der Reihe nach mit diesen Knöpfen und merkt sich ihre Texte.</summary>
    Public Sub Antworte(ParamArray knoepfe As String())
        Meldungen.Clear()
        Antworten = New Queue(Of String)(knoepfe)
        Uhr.Start()
    End Sub

    ''' <summary>Wählt im offenen Dateidialog diese Datei.</summary>
    Public Sub Waehle(ByVal fenster As FileDialog, ByVal datei As String)
        Dialog = fenster
        Dateiname = datei
        Uhr.Start()
    End Sub

    Private Dialog As FileDialog
    Private Dateiname As String

    Private Function Privat(ByVal name As String) As Object
        Return GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialog)
    End Function

    Private Sub Uhr_Tick(sender As Object, e As EventArgs) Handles Uhr.Tick
        If Dialog IsNot Nothing AndAlso CType(Privat("form"), Form).Visible Then
            CType(Privat("fileNameComboBox"), ComboBox).Text = Dateiname
            CType(Privat("openSaveButton"), Button).PerformClick()
            Dialog = Nothing
        End If
        For Each fenster In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
            Meldungen.Add(CStr(fenster.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fenster)))
            Dim knopf = If(Antworten.Count > 0, Antworten.Dequeue(), "OK")
            fenster.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = knopf).PerformClick()
        Next
    End Sub

    Public Sub Schliesse(ByVal f As frmAssettoMain)
        Uhr.Stop()
        f.Close()
        f.Dispose()
        Directory.Delete(EXEPFAD, True)
    End Sub
End Module

''' <summary>Die Programme als eigene Prozesse, bedient über xdotool.</summary>
Module Prozesse
    Public Function StarteProgramm(ByVal exe As String, ByVal ordner As String) As Process
        Return Process.Start(New ProcessStartInfo("mono", exe) With {.WorkingDirectory = ordner, .UseShellExecute = False})
    End Function

    ''' <summary>Klickt mit der Maus auf den Knopf, dessen Aufschrift so beginnt (unter X ein eigenes Fenster).</summary>
    Public Sub Klicke(ByVal knopf As String)
        Dim x = Process.Start(New ProcessStartInfo("xdotool", "search --sync --onlyvisible --name ""^" & knopf & """ mousemove --window %1 5 5 sleep 0.5 click 1") With {.UseShellExecute = False})
        If Not x.WaitForExit(30000) Then x.Kill()
    End Sub

    Public Sub Warte(ByVal bedingung As Func(Of Boolean))
        Dim bis = Now.AddSeconds(30)
        While Not bedingung() AndAlso Now < bis
            Threading.Thread.Sleep(200)
        End While
        Assert.True(bedingung())
    End Sub

    ''' <summary>Beendet beide Programme und räumt ihren Ordner weg.</summary>
    Public Sub Beende(ByVal ordner As String)
        For Each name In {"Updater.exe", "ZENMETOR.exe"}
            Process.Start(New ProcessStartInfo("pkill", "-f " & name) With {.UseShellExecute = False}).WaitForExit()
        Next
        Directory.Delete(ordner, True)
    End Sub
End Module
