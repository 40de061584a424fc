' Hilfen der Tests: ein frischer Programmordner und das Hauptfenster, wie das Programm es startet.
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Programm
    Public ReadOnly TestOrdner As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>Legt einen Programmordner mit frischer AC.mdb an und zeigt darin das Hauptfenster.</summary>
    Public Function Starte() As frmAssettoMain
        Dim ordner = Path.Combine(Path.GetTempPath(), "zenmetor_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(ordner, "html"))
        Directory.CreateDirectory(Path.Combine(ordner, "logfiles"))
        Directory.CreateDirectory(Path.Combine(ordner, "Templates"))
        For Each datei In Directory.GetFiles(Path.Combine(TestOrdner, "Templates"))
            File.Copy(datei, Path.Combine(ordner, "Templates", Path.GetFileName(datei)))
        Next
        Dim sqlite = Process.Start(New ProcessStartInfo("sh", "-c ""sqlite3 AC.mdb < '" & Path.Combine(TestOrdner, "AC.sql") & "'""") With {.WorkingDirectory = ordner, .UseShellExecute = False})
        sqlite.WaitForExit()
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

    ''' <summary>Liest den Testlog wie "Logdatei lesen" nach "Logdatei öffnen".</summary>
    Public Function StarteMitLog() As frmAssettoMain
        Dim f = Starte()
        Dim log = Path.Combine(EXEPFAD, "logfiles", "tmp.txt")
        File.Copy(Path.Combine(TestOrdner, "Rennlog.txt"), log)
        GetType(frmAssettoMain).GetField("LOGDATEI", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, log)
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

    Private Sub Uhr_Tick(sender As Object, e As EventArgs) Handles Uhr.Tick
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
    End Sub
End Module
