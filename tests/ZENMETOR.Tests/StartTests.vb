''' <summary>
''' Checks that the main window opened on a fresh database shows the version, binds the result grid
''' with fastestqualy, has no log rows and lists "*" first.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub Hauptfenster_startet_auf_frischer_Datenbank()
        Dim f = Starte()
        Try
            Assert.Contains("ZENMETOR Event Analyzer " & VERSIONSTRING, f.Text)
            Assert.Equal(VERSIONSTRING, f.TSLVersion.Text)
            Assert.NotNull(f.DGVResult.DataSource)
            Assert.True(f.DGVResult.Columns.Contains("fastestqualy"))
            Assert.Equal(0, f.DGV.Rows.Count)
            Assert.Equal("*", f.cbDriver.Items(0))
        Finally
            Schliesse(f)
        End Try
    End Sub
End Class
