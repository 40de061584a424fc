' Runs the main form's startup and its database-backed grids. Load stops the program if the Access
' database is missing and starts the update check on a background worker. It then fills the
' result, qualifying, race and training grids from their tables and reads the highest race lap
' into MAXRACELAPS. Later analysis steps depend on that value: GROUP_DRIVER fills the result table
' with one row per driver, and GET_DRIVER_RESULTS gathers per-server values into shared fields
' before computing each driver. Most queries go through READ_SQL, and the code reads that call's
' single value back from the shared ERGEBNIS field, so each ERGEBNIS read refers to the query just
' before it.
Imports System.Data.OleDb
Imports System.Net
Imports System.IO
Imports System.Math
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json.Linq
Imports System.Security.Cryptography
Imports System.ComponentModel

Partial Public Class frmAssettoMain
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Every later step opens connections through sConn, so the program only continues when
        ' AC.mdb sits next to the executable; End ends the whole process at once.
        If File.Exists(EXEPFAD & "\AC.mdb") = False Then
            MsgBox("Datenbank 'AC.mdb' nicht im Programmverzeichnis <" & EXEPFAD & "> gefunden! Programm wird beendet!", vbCritical, "Kritischer Fehler")
            End
        End If

        LinkLabel1.Text = sServer

        ' The update check runs on the worker thread, so network delays do not hold up the rest of
        ' the load.
        BackgroundWorker1.RunWorkerAsync()


        SET_TOOLTIPS()
        ADD_TO_FILE_LIST()
        Me.Text = "ZENMETOR Event Analyzer " & VERSIONSTRING & " / V" & VERSION
        ' Sorting by lapscalc descending, then racetimebrutto ascending, ranks drivers with more
        ' laps first and breaks ties by the shorter time; btResult_Click reloads with the same
        ' order.
        READ_RESULT("SELECT * FROM result order by lapscalc desc, racetimebrutto asc")
        READ_LAPS_QUALY("SELECT * FROM Qualylog order by datum asc , zeit asc, driver asc, lapnumber asc")
        READ_LAPS_RACE("SELECT * FROM Racelog order by zeit asc")
        READ_LAPS_TRAINING("SELECT * FROM Trainlog order by zeit asc")



        txtaddressstring.Text = "http://www.racing-league.example/json/laps.php?func=getlaps&from=2014-11-15%2001:00&to=2014-11-15%2020:00&serveralias=(1,2)"

        RESIZE_FORM()
        FILL_DRIVERBOX()

        TSLVersion.Text = VERSIONSTRING


        ' MAXRACELAPS must be set here before any analysis, because GET_SERVER_VALUES builds its
        ' lap filters from it.
        READ_SQL("select max(lapnumber) as ergebnis from racelog")
        MAXRACELAPS = ERGEBNIS
        TSLmaxlaps.Text = "max Laps im Log: " & ERGEBNIS

        ' When the log file is missing, LOGDATEI is replaced by the display text, so the tooltip
        ' below shows that text instead of a path.
        If File.Exists(LOGDATEI) Then
            TSLogLesen.Enabled = True
            TSLLogfile.Text = LOGDATEI
        Else
            TSLogLesen.Enabled = False
            TSLLogfile.Text = "kein Logfile gewählt"
            LOGDATEI = "kein Logfile gewählt"
        End If

        TSLogLesen.ToolTipText = "Logdatei lesen, entweder die erstellte tmp.txt, oder die über 'Logdatei öffnen' ausgesuchte" & vbNewLine & "Aktuell gewähltes Log: " & LOGDATEI

        ' Header and data are written only when the result grid got at least one row from
        ' READ_RESULT.
        If DGVResult.Rows.Count > 0 Then
            WRITE_HEADER_TO_GRID()
            WRITE_DATA_TO_GRID()
        End If

        If DGV.Rows.Count > 0 Then
            TSAnalyseStart.Enabled = True
        Else
            TSAnalyseStart.Enabled = False
        End If
        ' CHECK_AUTOMATIC runs after the log-file and grid checks, so its enabled states for
        ' TSLogLesen and TSAnalyseStart are the ones that remain.
        CHECK_AUTOMATIC()
        GRID_EINFACH()



        ' The yyyyMMdd format gives an eight-digit day string; both date fields start on today.
        txtdatumvon.Text = Now.ToString("yyyyMMdd")
        txtdatumbis.Text = txtdatumvon.Text
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        CHECK_FOR_UPDATES()
    End Sub

    ''' <summary>
    ''' Lists only the files in the html folder whose names begin with "20", so other files stay out
    ''' of the upload list. GetFiles throws if the folder does not exist.
    ''' </summary>
    Private Sub ADD_TO_FILE_LIST()

        ListBox1.Items.Clear()

        Dim sFilename As String
        Dim sFolder As String
        Dim di As IO.DirectoryInfo
        Dim aryFi As IO.FileInfo()
        Dim fi As IO.FileInfo

        sFolder = EXEPFAD & "\html\"
        di = New IO.DirectoryInfo(sFolder)
        aryFi = di.GetFiles("*.*")

        READ_SQL("select min(datum) as ergebnis from racelog")
        ERGEBNIS = Replace(ERGEBNIS, "-", "_")


        For Each fi In aryFi

            sFilename = fi.Name

            If Mid(sFilename, 1, 2) = "20" Then
                ListBox1.Items.Add(sFilename)
            End If


        Next

    End Sub


    Private Sub Button12_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button12.Click
        ADD_TO_FILE_LIST()
    End Sub

    ''' <summary>
    ''' Uploads each marked file of html\ to sServer, one after the other.
    ''' </summary>
    Private Sub btUpload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btUpload.Click
        ' Upload runs asynchronously, so the busy-wait with DoEvents keeps the form painting and
        ' stops the next file from starting before the current one finishes; the progress bar
        ' restarts at zero for each file.
        For Each DATEI As String In ListBox1.SelectedItems
            ProgressBar1.Value = 0
            UploadFTP(EXEPFAD & "\html\" & DATEI, DATEI, sServer, USER, PASS)
            Do While modFTPUpload.Upload.IsBusy
                Application.DoEvents()
            Loop
        Next
    End Sub

    ''' <summary>
    ''' One handler serves all three event-type buttons, and the FTP target folder is rebuilt from
    ''' the current year on each change. For a series event, the folder name is taken from
    ''' txtFTPOrdner when the selection changes, so typing in that box afterwards does not alter
    ''' sServer until a button changes again.
    ''' </summary>
    Private Sub rbEvent_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbWochenevent.CheckedChanged, rbSpontan.CheckedChanged, rbSerienevent.CheckedChanged
        txtFTPOrdner.Visible = rbSerienevent.Checked
        If rbWochenevent.Checked Then sServer = "ftp://ftp.example/" & Date.Now.Year & "/Wochenevents/"
        If rbSpontan.Checked Then sServer = "ftp://ftp.example/" & Date.Now.Year & "/Spontanevents/"
        If rbSerienevent.Checked Then sServer = "ftp://ftp.example/" & Date.Now.Year & "/" & txtFTPOrdner.Text & "/"
        LinkLabel1.Text = sServer
    End Sub

    ''' <summary>
    ''' Compares the server's program and database version numbers with the local ones and offers to
    ''' start Updater.exe. This runs on BackgroundWorker1 during Form1_Load.
    ''' </summary>
    Private Sub CHECK_FOR_UPDATES()

        Dim sVersionurl As String
        Dim sVersionDBUrl As String
        Dim sChangeLogUrl As String
        Dim sDownloadUrl As String
        sVersionurl = "http://www.racing-league.example/events/Updates/Version.txt"
        sVersionDBUrl = "http://www.racing-league.example/events/Updates/VersionDB.txt"
        sChangeLogUrl = "http://www.racing-league.example/events/Updates/ChangeLog.txt"
        sDownloadUrl = "http://www.racing-league.example/events/Updates/ZENMETOR.exe"
        Dim sNeuesProgramm As String
        sNeuesProgramm = EXEPFAD & "\ZENMETOR.exe"
        Dim webClient As New System.Net.WebClient
        Try
            ' The downloaded text is converted implicitly to Integer, so text that is not a number
            ' throws and ends in the Catch with the same message as a network failure.
            Dim nVersion As Integer = webClient.DownloadString(sVersionurl)
            Dim nVersionDB As Integer = webClient.DownloadString(sVersionDBUrl)

            If nVersion > VERSION Then
                If MsgBox("Es ist eine neue Version verfügbar! Update ausführen?", vbYesNo + vbInformation, "Update verfügbar") = vbYes Then
                    ' The updater is started and this program then ends right away, so the
                    ' executable is not in use while it is replaced.
                    Process.Start(IO.Path.Combine(EXEPFAD, "Updater.exe"))
                    End
                End If
            End If

            ' The local database version comes from the VersionDB table through ERGEBNIS and is
            ' compared with the number downloaded above.
            READ_SQL("select VERSION as ERGEBNIS from VersionDB")

            If nVersionDB > ERGEBNIS Then
                If MsgBox("Es ist eine neue Datenbank Version verfügbar! Update ausführen?", vbYesNo + vbInformation, "Update verfügbar") = vbYes Then
                    Process.Start(IO.Path.Combine(EXEPFAD, "Updater.exe"))
                    End
                End If
            End If
        Catch ex As Exception
            ' Any exception inside the Try lands here, including failed conversions and errors
            ' from the version checks; no update is then offered.
            MsgBox("Kann Updateserver nicht erreichen! Keine Internetverbindung?", vbCritical + vbOKOnly, "Fehler")
        End Try


    End Sub

    ''' <summary>
    ''' Automatic mode turns off the four manual toolbar actions, and manual mode turns all four
    ''' back on without checking whether a log file or race data exist.
    ''' </summary>
    Private Sub CHECK_AUTOMATIC()

        If chkAutomatisch.Checked = True Then
            ToolStripButton1.Enabled = False
            TSLogLesen.Enabled = False
            TSAnalyseStart.Enabled = False
            TSClearAll.Enabled = False
        Else
            ToolStripButton1.Enabled = True
            TSLogLesen.Enabled = True
            TSAnalyseStart.Enabled = True
            TSClearAll.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Fills DGVResult from the given query. The adapter is built from the connection string, so
    ''' Fill uses its own connection. Opening conn first still sends an unreachable database into
    ''' the Catch, where the message is shown and the grid keeps its earlier source.
    ''' </summary>
    Private Sub READ_RESULT(SQL As String)
        Dim conn As OleDbConnection = New OleDbConnection()
        conn.ConnectionString = sConn
        Dim command As OleDbCommand = New OleDbCommand
        Dim da As OleDbDataAdapter = New OleDbDataAdapter(SQL, sConn)
        command.Connection = conn
        Dim ds As DataSet = New DataSet
        Dim dt As DataTable

        Try

            conn.Open()
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds, "result")
            conn.Close()
            dt = ds.Tables("result")
            With DGVResult
                ' Only one table is filled, so Tables(0) is the "result" table.
                .DataSource = ds.Tables(0)
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' The alternating row colors are set even when loading failed, so the grid looks the same
        ' either way.
        With DGVResult
            .RowsDefaultCellStyle.BackColor = Color.Silver
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke

        End With
    End Sub

    ''' <summary>
    ''' Works like READ_RESULT but fills DGVq with qualifying laps; the table name passed to Fill
    ''' has no meaning outside this DataSet.
    ''' </summary>
    Private Sub READ_LAPS_QUALY(SQL As String)
        Dim conn As OleDbConnection = New OleDbConnection()
        conn.ConnectionString = sConn
        Dim command As OleDbCommand = New OleDbCommand
        Dim da As OleDbDataAdapter = New OleDbDataAdapter(SQL, sConn)
        command.Connection = conn
        Dim ds As DataSet = New DataSet
        Dim dt As DataTable

        Try

            conn.Open()
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds, "DIVISION1")
            conn.Close()
            dt = ds.Tables("DIVISION1")
            With DGVq
                .DataSource = ds.Tables(0)
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        With DGVq
            .RowsDefaultCellStyle.BackColor = Color.Silver
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke

        End With
    End Sub


    ''' <summary>
    ''' Fills DGV, the race-lap grid. Its row count decides in Form1_Load whether TSAnalyseStart
    ''' starts enabled.
    ''' </summary>
    Private Sub READ_LAPS_RACE(SQL As String)
        Dim conn As OleDbConnection = New OleDbConnection()
        conn.ConnectionString = sConn
        Dim command As OleDbCommand = New OleDbCommand
        Dim da As OleDbDataAdapter = New OleDbDataAdapter(SQL, sConn)
        command.Connection = conn
        Dim ds As DataSet = New DataSet
        Dim dt As DataTable

        Try

            conn.Open()
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds, "DIVISION1")
            conn.Close()
            dt = ds.Tables("DIVISION1")
            With DGV
                .DataSource = ds.Tables(0)
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        With DGV
            .RowsDefaultCellStyle.BackColor = Color.Silver
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke

        End With
    End Sub

    ''' <summary>
    ''' Fills DGVTraining in the same way as the other three grid loaders.
    ''' </summary>
    Private Sub READ_LAPS_TRAINING(SQL As String)
        Dim conn As OleDbConnection = New OleDbConnection()
        conn.ConnectionString = sConn
        Dim command As OleDbCommand = New OleDbCommand
        Dim da As OleDbDataAdapter = New OleDbDataAdapter(SQL, sConn)
        command.Connection = conn
        Dim ds As DataSet = New DataSet
        Dim dt As DataTable

        Try

            conn.Open()
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds, "DIVISION1")
            conn.Close()
            dt = ds.Tables("DIVISION1")
            With DGVTraining
                .DataSource = ds.Tables(0)
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        With DGVTraining
            .RowsDefaultCellStyle.BackColor = Color.Silver
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke

        End With
    End Sub

    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        RESIZE_FORM()
    End Sub

    ''' <summary>
    ''' Sizes tabs and grids relative to the form. Example: a 1000×800 form gives a 950×600 tab
    ''' control, and the grids become 900 wide and 520 high. Any exception while sizing is ignored,
    ''' so a resize never interrupts the user.
    ''' </summary>
    Private Sub RESIZE_FORM()
        Try
            TabControl1.Width = Me.Width - 50
            TabControl1.Height = Me.Height - 200
            DGV.Width = TabControl1.Width - 50
            DGVq.Width = TabControl1.Width - 50
            DGVResult.Height = TabControl1.Height - 80
            DGVResult.Width = TabControl1.Width - 50
            DGVTraining.Height = TabControl1.Height - 80
            DGVTraining.Width = TabControl1.Width - 50
            DGVlapbylap.Height = TabControl1.Height - 80
            DGVlapbylap.Width = TabControl1.Width - 50
            DGVQualification.Height = TabControl1.Height - 80
            DGVQualification.Width = TabControl1.Width - 50
            DGVGaps.Height = TabControl1.Height - 80
            DGVGaps.Width = TabControl1.Width - 50
            pChart.Height = TabControl1.Height - 80
            pChart.Width = TabControl1.Width - 50
            gChart.Height = TabControl1.Height - 80
            gChart.Width = TabControl1.Width - 50
            DGV.Height = TabLapsFromLog.Height - 280 - DGV.Location.X
        Catch ex As Exception
        End Try

    End Sub

    ' ********** ANALYSE **********

    Private Sub GROUP_DRIVER()

        ' Clearing first makes the result table contain exactly the drivers now in the race log,
        ' one row each.
        EXECUTE_SQL("delete from result")

        Dim conn As New OleDbConnection
        Dim command As New OleDbCommand
        Dim createDataReader As System.Data.OleDb.OleDbDataReader
        conn.ConnectionString = sConn
        command.Connection = conn
        conn.Open()

        command.CommandText = "select DRIVER from RACELOG group by DRIVER order by DRIVER"

        createDataReader = command.ExecuteReader()

        Do While createDataReader.Read()
            ' Doubling single quotes keeps names with an apostrophe inside the SQL string literal;
            ' a name A'B is written as 'A''B'.
            EXECUTE_SQL("insert into result (driver) values ('" & Replace(createDataReader.Item("driver").ToString(), "'", "''") & "')")
        Loop
        createDataReader.Close()
        conn.Close()

    End Sub

    Private Sub btResult_Click(sender As Object, e As EventArgs) Handles btResult.Click
        Me.Cursor = Cursors.WaitCursor
        GET_DRIVER_RESULTS()
        READ_RESULT("SELECT * FROM result order by lapscalc desc, racetimebrutto asc")
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub GET_DRIVER_RESULTS()
        ' Each driver's race time is blanked before the results are recalculated.
        EXECUTE_SQL("update result set racetime = ''")


        ' The per-server fields must be filled before CALCULATE_RESULTS runs for any driver.
        GET_SERVER_VALUES()

        Dim conn As New OleDbConnection
        Dim command As New OleDbCommand
        Dim createDataReader As System.Data.OleDb.OleDbDataReader
        conn.ConnectionString = sConn
        command.Connection = conn
        conn.Open()

        ' Only drivers already in Result are calculated, so GROUP_DRIVER has to run first or the
        ' loop has nothing to do.
        command.CommandText = "select DRIVER from Result"

        createDataReader = command.ExecuteReader()

        Do While createDataReader.Read()
            CALCULATE_RESULTS(createDataReader.Item("driver"))
        Loop
        createDataReader.Close()
        conn.Close()

    End Sub

    ''' <summary>
    ''' For each server alias 1 to 8 that has race-log rows, the same four queries run. LSn gets
    ''' that server's highest lap. Sn gets the earliest date of lap MAXRACELAPS−1. IDn gets the
    ''' smallest id of lap MAXRACELAPS on that date. Sn then becomes "date time", using the earliest
    ''' time of lap MAXRACELAPS−1 on that date. With MAXRACELAPS = 20, Sn comes from lap 19 and IDn
    ''' from lap 20. A server with no rows keeps the field values it already had.
    ''' </summary>
    Private Sub GET_SERVER_VALUES()
        ' server 1
        READ_SQL("select count(*) as ergebnis from racelog  where serveralias = '1'")

        If ERGEBNIS > 0 Then
            READ_SQL("select max(lapnumber) as ergebnis from racelog where serveralias = '1'")
            LS1 = ERGEBNIS

            READ_SQL("select min(datum) as ergebnis from racelog where lapnumber = " & MAXRACELAPS - 1 & " and serveralias = '1'")
            S1 = ERGEBNIS

            ' ERGEBNIS here still holds the date that was just stored in S1, so this filter uses
            ' that same date.
            READ_SQL("select min(id) as ergebnis from racelog where lapnumber = " & MAXRACELAPS & " and serveralias = '1' and datum = '" & ERGEBNIS & "'")
            ID1 = ERGEBNIS
            READ_SQL("select min(zeit) as ergebnis from racelog where lapnumber = " & MAXRACELAPS - 1 & " and serveralias = '1' and datum = '" & S1 & "'")
            ' The date and time are joined with a single space, giving S1 the form "date time".
            S1 = S1 & " " & ERGEBNIS
        End If

        ' server 2
        READ_SQL("select count(*) as ergebnis from racelog  where serveralias = '2'")

        ' Server 2 repeats the server 1 steps; aliases are compared as text, so '2' must match the
        ' stored value exactly.
        If ERGEBNIS > 0 Then
            READ_SQL("select max(lapnumber) as ergebnis from racelog where serveralias = '2'")
            LS2 = ERGEBNIS

            READ_SQL("select min(datum) as ergebnis from racelog where lapnumber = " & MAXRACELAPS - 1 & " and serveralias = '2'")
            S2 = ERGEBNIS

            READ_SQL("select min(id) as ergebnis from racelog where lapnumber = " & MAXRACELAPS & " and serveralias = '2' and datum = '" & ERGEBNIS & "'")
            ID2 = ERGEBNIS
            READ_SQL("select min(zeit) as ergebnis from racelog where lapnumber = " & MAXRACELAPS - 1 & " and serveralias = '2' and datum = '" & S2 & "'")
            S2 = S2 & " " & ERGEBNIS
        End If

        ' server 3
        READ_SQL("select count(*) as ergebnis from racelog  where serveralias = '3'")

        ' Same four queries as above for server alias 3, filling LS3, S3 and ID3.
        If ERGEBNIS > 0 Then
            READ_SQL("select max(lapnumber) as ergebnis from racelog where serveralias = '3'")
            LS3 = ERGEBNIS

            READ_SQL("select min(datum) as ergebnis from racelog where lapnumber = " & MAXRACELAPS - 1 & " and serveralias = '3'")
            S3 = ERGEBNIS

            READ_SQL("select min(id) as ergebnis from racelog where lapnumber = " & MAXRACELAPS & " and serveralias = '3' and datum = '" & ERGEBNIS & "'")
            ID3 = ERGEBNIS
            READ_SQL("select min(zeit) as ergebnis from racelog where lapnumber = " & MAXRACELAPS - 1 & " and serveralias = '3' and datum = '" & S3 & "'")
            S3 = S3 & " " & ERGEBNIS
        End If

        ' server4
        READ_SQL("select count(*) as ergebnis from racelog  where serveralias = '4'")

        ' Same four queries for server alias 4, filling LS4, S4 and ID4.
        If ERGEBNIS > 0 Then
            READ_SQL("select max(lapnumber) as ergebnis from racelog where serveralias = '4'")
            LS4 = ERGEBNIS

            READ_SQL("select min(datum) as ergebnis from racelog where lapnumber = " & MAXRACELAPS - 1 & " and serveralias = '4'")
            S4 = ERGEBNIS

            READ_SQL("select min(id) as ergebnis from racelog where lapnumber = " & MAXRACELAPS & " and serveralias = '4' and datum = '" & ERGEBNIS & "'")
            ID4 = ERGEBNIS
            READ_SQL("select min(zeit) as ergebnis from racelog where lapnumber = " & MAXRACELAPS - 1 & " and serveralias = '4' and datum = '" & S4 & "'")
            S4 = S4 & " " & ERGEBNIS
        End If

        ' server5
        READ_SQL("select count(*) as ergebnis from racelog  where serveralias = '5'")

        ' Same four queries for server alias 5, filling LS5, S5 and ID5.
        If ERGEBNIS > 0 Then
            READ_SQL("select max(lapnumber) as ergebnis from racelog where serveralias = '5'")
            LS5 = ERGEBNIS

            READ_SQL("select min(datum) as ergebnis from racelog where lapnumber = " & MAXRACELAPS - 1 & " and serveralias = '5'")
            S5 = ERGEBNIS

            READ_SQL("select min(id) as ergebnis from racelog where lapnumber = " & MAXRACELAPS & " and serveralias = '5' and datum = '" & ERGEBNIS & "'")
            ID5 = ERGEBNIS
            READ_SQL("select min(zeit) as ergebnis from racelog where lapnumber = " & MAXRACELAPS - 1 & " and serveralias = '5' and datum = '" & S5 & "'")
            S5 = S5 & " " & ERGEBNIS
        End If

        ' server6
        READ_SQL("select count(*) as ergebnis from racelog  where serveralias = '6'")

        ' Same four queries for server alias 6, filling LS6, S6 and ID6.
        If ERGEBNIS > 0 Then
            READ_SQL("select max(lapnumber) as ergebnis from racelog where serveralias = '6'")
            LS6 = ERGEBNIS

            READ_SQL("select min(datum) as ergebnis from racelog where lapnumber = " & MAXRACELAPS - 1 & " and serveralias = '6'")
            S6 = ERGEBNIS

            READ_SQL("select min(id) as ergebnis from racelog where lapnumber = " & MAXRACELAPS & " and serveralias = '6' and datum = '" & ERGEBNIS & "'")
            ID6 = ERGEBNIS
            READ_SQL("select min(zeit) as ergebnis from racelog where lapnumber = " & MAXRACELAPS - 1 & " and serveralias = '6' and datum = '" & S6 & "'")
            S6 = S6 & " " & ERGEBNIS

        End If

        ' server7
        READ_SQL("select count(*) as ergebnis from racelog  where serveralias = '7'")

        ' Same four queries for server alias 7, filling LS7, S7 and ID7.
        If ERGEBNIS > 0 Then
            READ_SQL("select max(lapnumber) as ergebnis from racelog where serveralias = '7'")
            LS7 = ERGEBNIS

            READ_SQL("select min(datum) as ergebnis from racelog where lapnumber = " & MAXRACELAPS - 1 & " and serveralias = '7'")
            S7 = ERGEBNIS

            READ_SQL("select min(id) as ergebnis from racelog where lapnumber = " & MAXRACELAPS & " and serveralias = '7' and datum = '" & ERGEBNIS & "'")
            ID7 = ERGEBNIS
            READ_SQL("select min(zeit) as ergebnis from racelog where lapnumber = " & MAXRACELAPS - 1 & " and serveralias = '7' and datum = '" & S7 & "'")
            S7 = S7 & " " & ERGEBNIS
        End If

        ' server 8
        READ_SQL("select count(*) as ergebnis from racelog  where serveralias = '8'")

        ' Server alias 8 is the last one checked; a log row with a higher alias adds nothing to
        ' these fields.
        If ERGEBNIS > 0 Then
            READ_SQL("select max(lapnumber) as ergebnis from racelog where serveralias = '8'")
            LS8 = ERGEBNIS

            READ_SQL("select min(datum) as ergebnis from racelog where lapnumber = " & MAXRACELAPS - 1 & " and serveralias = '8'")
            S8 = ERGEBNIS

            READ_SQL("select min(id) as ergebnis from racelog where lapnumber = " & MAXRACELAPS & " and serveralias = '8' and datum = '" & ERGEBNIS & "'")
            ID8 = ERGEBNIS
            READ_SQL("select min(zeit) as ergebnis from racelog where lapnumber = " & MAXRACELAPS - 1 & " and serveralias = '8' and datum = '" & S8 & "'")
            S8 = S8 & " " & ERGEBNIS
        End If
    End Sub

End Class
