''' <summary>
''' Exercises the main form's "start evaluation" button from end to end. A shared helper fills in
''' the log parameters, and the message-box answerer is primed. The button's click then runs the
''' download, the reading, the analysis and the HTML output before returning. One test checks the
''' request address, the downloaded log, the result table and the written files. The other checks
''' that an end time before the start time is refused with a single message and no log is fetched.
''' </summary>
Public Class DownloadTests
    ''' <summary>
    ''' Both date fields get the same day and the start time is always 2000, so only the end time
    ''' differs between the two tests.
    ''' </summary>
    Private Shared Sub Parameter(ByVal f As frmAssettoMain, ByVal zeitbis As String)
        f.rbABB.Checked = True
        f.txtdatumvon.Text = "20141211"
        f.txtdatumbis.Text = "20141211"
        f.txtzeitvon.Text = "2000"
        f.txtzeitbis.Text = zeitbis
        f.chkS2.Checked = False
    End Sub

    <Fact>
    Public Sub Start_Auswertung_automatisch_laedt_liest_analysiert_und_schreibt_html()
        Dim f = Starte()
        Try
            Parameter(f, "2300")
            ' Two OK answers cover the two boxes expected, the parameter confirmation and then the
            ' "Fertig!" notice, which Meldungen records in that order.
            Antworte("OK", "OK")
            f.Button6.PerformClick()
            ' The field values 2000 and 2300 appear in the query string as 20:00 and 23:00.
            Assert.Equal("http://www.server-a.example/json/laps.php?func=getlaps&from=2014-12-11 20:00&to=2014-12-11 23:00&serveralias=(1,3)", f.txtaddressstring.Text)
            Dim log = File.ReadAllText(Path.Combine(EXEPFAD, "logfiles", "tmp.txt"))
            Assert.Contains("Nord Drei", log)
            Assert.DoesNotContain("Nord Fuenf", log)
            Assert.Equal("Nord Eins", Wert("select driver as ergebnis from result where pos = 1"))
            Assert.True(File.Exists(Path.Combine(EXEPFAD, "html", "2014_12_11_Server3.html")))
            Assert.True(File.Exists(Path.Combine(EXEPFAD, "html", "2014_12_11_log.7z")))
            Assert.StartsWith("Du hast gewählt:", Meldungen(0))
            Assert.StartsWith("Fertig!", Meldungen(1))
        Finally
            Schliesse(f)
        End Try
    End Sub

    <Fact>
    Public Sub Start_Auswertung_prueft_Datum_und_Zeit()
        Dim f = Starte()
        Try
            ' An end of 1900 lies before the start of 2000 on the same day, so only the one error
            ' box is expected.
            Parameter(f, "1900")
            Antworte("OK")
            f.Button6.PerformClick()
            Assert.Equal("Bitte prüfe die Parameter für die Logdatei (Datum/Zeit)", Meldungen.Single())
            ' No tmp.txt shows that the refusal comes before any download.
            Assert.False(File.Exists(Path.Combine(EXEPFAD, "logfiles", "tmp.txt")))
        Finally
            Schliesse(f)
        End Try
    End Sub
End Class
