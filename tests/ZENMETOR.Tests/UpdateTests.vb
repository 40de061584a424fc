' Update check and Updater run as their own processes: both end the process with End.
Public Class UpdateTests
    ''' <summary>
    ''' Climbs five levels from the test output folder to stubs/updates, the source the update code
    ''' reads. Tests that change files there restore them in Finally.
    ''' </summary>
    Private Shared ReadOnly Updates As String = Path.GetFullPath(Path.Combine(TestOrdner, "..", "..", "..", "..", "..", "stubs", "updates"))

    ''' <summary>Startet den Updater und wartet, bis er den ChangeLog geladen hat.</summary>
    Private Shared Function StarteUpdater(ByVal ordner As String) As Process
        Dim updater = StarteProgramm("Updater.exe", ordner)
        ' A non-empty ChangeLog.txt shows the Updater has loaded the change log, so later clicks
        ' find its window.
        Warte(Function() File.Exists(Path.Combine(ordner, "ChangeLog.txt")) AndAlso New FileInfo(Path.Combine(ordner, "ChangeLog.txt")).Length > 0)
        Return updater
    End Function

    <Fact>
    Public Sub Updater_zeigt_ChangeLog_laedt_ZENMETOR_und_startet_es()
        Dim ordner = NeuerOrdner()
        ' With the local program deleted, a ZENMETOR.exe that appears later can only come from the
        ' download.
        File.Delete(Path.Combine(ordner, "ZENMETOR.exe"))
        StarteUpdater(ordner)
        Try
            Assert.Equal("4", File.ReadAllText(Path.Combine(ordner, "VersionUpdater.txt")).Trim())
            Assert.Equal(File.ReadAllText(Path.Combine(Updates, "ChangeLog.txt")), File.ReadAllText(Path.Combine(ordner, "ChangeLog.txt")))
            Klicke("Update ausf")
            ' A length equal to the served program shows the download has finished writing.
            Warte(Function() File.Exists(Path.Combine(ordner, "ZENMETOR.exe")) AndAlso New FileInfo(Path.Combine(ordner, "ZENMETOR.exe")).Length = New FileInfo(Path.Combine(Updates, "ZENMETOR.exe")).Length)
            Klicke("Yes")
            ' The database's -wal file appears once the started program opens AC.mdb, which shows
            ' ZENMETOR is running.
            Warte(Function() File.Exists(Path.Combine(ordner, "AC.mdb-wal")))
        Finally
            Beende(ordner)
        End Try
    End Sub

    <Fact>
    Public Sub Updater_Fehler_beim_Download_laesst_ZENMETOR_stehen()
        Dim ordner = NeuerOrdner()
        Dim programm = Path.Combine(Updates, "ZENMETOR.exe")
        ' Renaming the served program makes the download fail; Finally renames it back for the
        ' other tests.
        File.Move(programm, programm & ".weg")
        StarteUpdater(ordner)
        Try
            Klicke("Update ausf")
            ' Waits for the error box of the failed download; the program file is still the old one.
            Klicke("Es ist ein Fehler")
            ' A length equal to the shipped copy shows the failed download left the existing
            ' program untouched.
            Assert.Equal(New FileInfo(Path.Combine(TestOrdner, "ZENMETOR.exe")).Length, New FileInfo(Path.Combine(ordner, "ZENMETOR.exe")).Length)
        Finally
            File.Move(programm & ".weg", programm)
            Beende(ordner)
        End Try
    End Sub

    <Fact>
    Public Sub Updater_Cancel_bietet_ZENMETOR_an_und_endet()
        Dim ordner = NeuerOrdner()
        Dim updater = StarteUpdater(ordner)
        Try
            ' Cancel leads to a question box; answering Yes starts ZENMETOR, and the Updater
            ' process exits.
            Klicke("Cancel")
            Klicke("Yes")
            Warte(Function() updater.HasExited)
            Warte(Function() File.Exists(Path.Combine(ordner, "AC.mdb-wal")))
        Finally
            Beende(ordner)
        End Try
    End Sub

    <Fact>
    Public Sub Neuere_Version_bietet_Update_an_und_startet_den_Updater()
        Dim ordner = NeuerOrdner()
        Dim version = Path.Combine(Updates, "Version.txt")
        ' A served version of 5 is above the installed one, so ZENMETOR offers an update on start.
        ' Yes launches the Updater, which writes VersionUpdater.txt, and ZENMETOR then ends.
        File.WriteAllText(version, "5")
        Try
            Dim zenmetor = StarteProgramm("ZENMETOR.exe", ordner)
            Klicke("Yes")
            Warte(Function() File.Exists(Path.Combine(ordner, "VersionUpdater.txt")))
            Warte(Function() zenmetor.HasExited)
        Finally
            ' Restores the served version to 4 for the other tests.
            File.WriteAllText(version, "4" & vbLf)
            Beende(ordner)
        End Try
    End Sub
End Class
