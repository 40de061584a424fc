Imports System.Net

Public Class FtpTests
    ''' <summary>
    ''' Reads a file back from the current year's folder under the given event folder, so the test
    ''' checks what the server actually stored.
    ''' </summary>
    Private Shared Function VomServer(ByVal ordner As String, ByVal datei As String) As String
        Using client As New WebClient With {.Credentials = New NetworkCredential("ftpuser", "<FTP_PASSWORD>")}
            Return client.DownloadString("ftp://ftp.example/" & Date.Now.Year & "/" & ordner & "/" & datei)
        End Using
    End Function

    <Fact>
    Public Sub Markierte_Dateien_hochladen_Wochen_und_Spontanevent()
        Dim f = Starte()
        Try
            ' The GUID in each name keeps a leftover from an earlier run from satisfying the
            ' checks.
            Dim a = "2014_11_15_" & Guid.NewGuid().ToString("N") & ".html", b = "2014_11_15_" & Guid.NewGuid().ToString("N") & ".html"
            File.WriteAllText(Path.Combine(EXEPFAD, "html", a), "Seite A")
            File.WriteAllText(Path.Combine(EXEPFAD, "html", b), "Seite B")
            f.TabControl1.SelectedTab = f.TabPage9
            f.Button12.PerformClick()
            f.ListBox1.SelectedItems.Add(a)
            f.ListBox1.SelectedItems.Add(b)
            f.btUpload.PerformClick()
            ' With no event type chosen, uploads land in Wochenevents.
            Assert.Equal("Seite A", VomServer("Wochenevents", a))
            Assert.Equal("Seite B", VomServer("Wochenevents", b))
            ' The last upload's end reaches the form through its message loop.
            Dim bis = Now.AddSeconds(10)
            ' The ten-second limit keeps the loop from hanging if the event never arrives; the
            ' assert below then fails instead.
            While f.ProgressBar1.Value < 100 AndAlso Now < bis
                Application.DoEvents()
            End While
            Assert.Equal(100, f.ProgressBar1.Value)
            f.rbSpontan.Checked = True
            ' Choosing the spontaneous option switches the link to the Spontanevents folder.
            Assert.Equal("ftp://ftp.example/" & Date.Now.Year & "/Spontanevents/", f.LinkLabel1.Text)
            ' With b deselected, only a is uploaded again, this time into Spontanevents.
            f.ListBox1.SelectedItems.Remove(b)
            f.btUpload.PerformClick()
            Assert.Equal("Seite A", VomServer("Spontanevents", a))
        Finally
            Schliesse(f)
        End Try
    End Sub
End Class
