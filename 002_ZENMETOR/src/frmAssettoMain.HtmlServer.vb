' Builds a race report web page for one server by filling an HTML template with tables taken from
' the database and from the form's grids. It also handles two groups of radio buttons that reload
' those grids for a chosen server. HTML_SERVER_NEU collects the result rows, the qualification and
' lap-by-lap grid contents, the progression of the fastest lap and a set of brief facts. It
' replaces the placeholders in Templates\index.html under EXEPFAD and writes the page into the
' html folder there. Many steps call READ_SQL and then read the shared ERGEBNIS, so each value has
' to be used before the next READ_SQL call replaces it.
Imports System.IO

Partial Public Class frmAssettoMain
    Inherits Form


    ''' <summary>
    ''' Turns any value into a string with Convert.ToString and HTML-encodes it, so characters such
    ''' as &lt; or &amp; in names, skins or times show up as text instead of markup.
    ''' Convert.ToString turns Nothing into an empty string.
    ''' </summary>
    Private Shared Function HtmlText(ByVal value As Object) As String
        Return System.Net.WebUtility.HtmlEncode(Convert.ToString(value))
    End Function

    ''' <summary>
    ''' SRVNummer is put into SQL both unquoted (result.server) and quoted (racelog, qualylog
    ''' serveralias), so it must be a bare server number. The qualification and lap-by-lap sections
    ''' copy DGVQualification and DGVlapbylap as they are at call time, so those grids must already
    ''' hold this server's data.
    ''' </summary>
    Private Sub HTML_SERVER_NEU(ByVal SRVNummer As String)

        ' One connection and one command are reused for every section here. The connection is
        ' opened and closed around each direct reader, while the shared ERGEBNIS lookups go
        ' through READ_SQL.
        Dim cn As New OleDb.OleDbConnection
        Dim cmd As New OleDb.OleDbCommand
        cn.ConnectionString = sConn
        cmd.Connection = cn
        TSLInfo.Text = "HTML für Server " & SRVNummer & " wird generiert"
        Dim MaxAnzahlFahrer As Integer
        Dim MaxAnzahlQual As Integer
        Dim Druckzeile As Integer
        Dim DriverCountIndexQual As Integer
        Dim sDatensatz As String = ""
        Dim Datensatz As String
        Dim QualiDatensatzZeile As String
        Dim DatensatzQualifikation As String

        cn.Open()

        '***Drivers on Track Section

        cmd.CommandText = "select * from result where server = " & SRVNummer & " " & "order by serverpos asc"

        Dim reader As OleDb.OleDbDataReader
        ' Rows come back ordered by serverpos, so the driver table is built in finishing order.
        reader = cmd.ExecuteReader()
        While reader.Read
            ' Each result row becomes one table row. Columns with no data source (car class,
            ' qualification gap, ballast, penalty) get a fixed "-". Numeric fields are written
            ' without encoding.
            Datensatz = ""
            Datensatz = Datensatz & "<tr>" & vbNewLine
            Datensatz = Datensatz & "<td class=" & Chr(34) & "summary_finish" & Chr(34) & ">" & reader("serverpos") & "</td>" & vbNewLine
            Datensatz = Datensatz & "<td class=" & Chr(34) & "summary_driver" & Chr(34) & ">" & HtmlText(reader("driver")) & "</td>" & vbNewLine
            Datensatz = Datensatz & "<td class=" & Chr(34) & "summary_team" & Chr(34) & ">" & HtmlText(reader("skin")) & "</td>" & vbNewLine
            Datensatz = Datensatz & "<td class=" & Chr(34) & "summary_car" & Chr(34) & ">" & HtmlText(reader("model")) & "</td>" & vbNewLine
            Datensatz = Datensatz & "<td class=" & Chr(34) & "summary_carclass" & Chr(34) & ">" & "-" & "</td>" & vbNewLine
            Datensatz = Datensatz & "<td class=" & Chr(34) & "summary_laps" & Chr(34) & ">" & reader("laps") & "</td>" & vbNewLine
            Datensatz = Datensatz & "<td class=" & Chr(34) & "summary_racetime" & Chr(34) & ">" & HtmlText(reader("racetime")) & "</td>" & vbNewLine
            '*** hier greift die behandlung auf die Ausgabe der Summary wenn ein Fahrer nicht den Führungsrundenauswertung hat
            READ_SQL("select laps2server as ergebnis from result where driver = '" & Replace(reader("driver").ToString(), "'", "''") & "'")
            ' The gap cell depends on laps2server, looked up by driver name, with quotes doubled
            ' for SQL. When it is 0 the driver finished on the lead lap, and the gap is shown in
            ' seconds, for example "+ 12.4". When it is 2 the cell reads "- 2 Laps".
            If ERGEBNIS = 0 Then
                'Schreibe Sekunden
                Datensatz = Datensatz & "<td class=" & Chr(34) & "summary_racediff" & Chr(34) & ">+ " & reader("sec2server") & "</td>" & vbNewLine
            Else
                Datensatz = Datensatz & "<td class=" & Chr(34) & "summary_racediff" & Chr(34) & ">- " & reader("laps2server") & " Laps</td>" & vbNewLine
            End If
            Datensatz = Datensatz & "<td class=" & Chr(34) & "summary_fastestlap" & Chr(34) & ">" & HtmlText(reader("fastestlap")) & "</td>" & vbNewLine
            Datensatz = Datensatz & "<td class=" & Chr(34) & "summary_qualposition" & Chr(34) & ">" & reader("qposserver") & "</td>" & vbNewLine
            Datensatz = Datensatz & "<td class=" & Chr(34) & "summary_quallaptime" & Chr(34) & ">" & HtmlText(reader("fastestqualy")) & "</td>" & vbNewLine
            Datensatz = Datensatz & "<td class=" & Chr(34) & "summary_qualdiff" & Chr(34) & ">" & "-" & "</td>" & vbNewLine
            Datensatz = Datensatz & "<td class=" & Chr(34) & "summary_lapsled" & Chr(34) & ">" & reader("LL") & "</td>" & vbNewLine
            Datensatz = Datensatz & "<td class=" & Chr(34) & "summary_overtakes" & Chr(34) & ">" & reader("OVT") & "</td>" & vbNewLine
            Datensatz = Datensatz & "<td class=" & Chr(34) & "summary_ballast" & Chr(34) & ">" & "-" & "</td>" & vbNewLine
            Datensatz = Datensatz & "<td class=" & Chr(34) & "summary_penalty" & Chr(34) & ">" & "-" & "</td>" & vbNewLine
            Datensatz = Datensatz & "</tr>" & vbNewLine
            ' sDatensatz collects the whole driver section, which later replaces
            ' ***DRIVERSECTION***.
            sDatensatz = sDatensatz & Datensatz & vbNewLine & vbNewLine & vbNewLine

        End While
        cn.Close()
        '*** Qualifikation Daten
        QualiDatensatzZeile = ""
        DatensatzQualifikation = ""
        '***** hier den Textkörper für die Qual Section generieren

        Dim DriverName() As String

        ' Counts the distinct drivers in this server's racelog. ReDim with that count n gives an
        ' array with indices 0 to n, one more element than there are drivers.
        READ_SQL("SELECT Count(*) AS ERGEBNIS FROM (SELECT DISTINCT driver FROM racelog AS T where serveralias = '" & SRVNummer & "')")
        ReDim DriverName(ERGEBNIS)
        '***
        '*********************************************
        '*** Erzeuge Name der Fahrer als Zeile
        '*********************************************
        '***
        MaxAnzahlFahrer = ERGEBNIS

        Druckzeile = 0

        '** Erzeugen der Textkörper
        Dim spalte As DataGridViewColumn
        Dim ColumnCount As Integer
        Dim rowCount As Integer
        Dim spalte2 As DataGridViewColumn
        Dim ColumnCount2 As Integer
        Dim rowCount2 As Integer

        For Each spalte In DGVQualification.Columns
            ' One header cell per grid column, then a closing </tr>. The string starts with <td>
            ' and has no opening row tag, so the template placeholder has to sit after one.
            DatensatzQualifikation = DatensatzQualifikation & "<td>" & HtmlText(spalte.HeaderText) & "</td>" & vbNewLine
        Next
        DatensatzQualifikation = DatensatzQualifikation & "</tr>" & vbNewLine & vbNewLine
        '
        ' HIER START DER DATEN
        '
        For rowCount = 0 To (DGVQualification.Rows.Count - 1)
            QualiDatensatzZeile = QualiDatensatzZeile & "<tr>" & vbNewLine
            'Hier die LApnumber als Zeilennummer angeben wird gewünscht
            QualiDatensatzZeile = QualiDatensatzZeile & "<td class='lap_number'>" & rowCount + 1 & "</td>" & vbNewLine
            ' Column 0 is skipped because the row's first cell is replaced by a running number,
            ' rowCount + 1, so grid row 0 is shown as 1. In VB a Nothing cell value compares equal
            ' to "", so empty and null cells both print "-".
            For ColumnCount = 1 To (DGVQualification.Columns.Count - 1)
                If DGVQualification.Rows(rowCount).Cells(ColumnCount).Value <> "" Then
                    QualiDatensatzZeile = QualiDatensatzZeile & "<td>" & HtmlText(DGVQualification.Rows(rowCount).Cells(ColumnCount).Value) & "</td>" & vbNewLine
                Else
                    QualiDatensatzZeile = QualiDatensatzZeile & "<td>" & "-" & "</td>" & vbNewLine
                End If
            Next
            QualiDatensatzZeile = QualiDatensatzZeile & "</tr>" & vbNewLine & vbNewLine
        Next

        '
        'HIER STOP DER DATEN

        cn.Close()

        ' Header cells followed by all data rows form the text that replaces
        ' ***QUALIFICATIONSECTION***.
        DatensatzQualifikation = DatensatzQualifikation & QualiDatensatzZeile & vbNewLine & vbNewLine
        QualiDatensatzZeile = ""

        '*** Hier beginnt die Fastest Laps Section
        'Werte ermitteln, die für die Fastest Laps Daten ausgegeben werden
        ' Suche den schnellsten Lap in der Tabelle racelog
        ' hole den Datensatz vom Fahrer mit dem schnellsten Lap ab und schreibe die Daten in die Variable Gesamtdaten
        'ERGEBNIS muss Laptimesec sein!
        '
        Dim FastesLapBestimmtVirt As Double = 9999
        Dim Gesamtdaten As String = ""

        ' Walks laps 1 to MAXRACELAPS and takes the minimum laptimesec of each lap. A row is added
        ' only when that minimum beats the best so far, which starts at 9999. So the table shows
        ' how the fastest lap improved. Example: minima 95.2, 93.8 and 94.1 for laps 1 to 3 add
        ' rows for laps 1 and 2 only.
        For i = 1 To MAXRACELAPS
            READ_SQL("select min(laptimesec) as ergebnis from racelog where lapnumber = " & i & " and serveralias = '" & SRVNummer & "'")
            If FastesLapBestimmtVirt > ERGEBNIS Then
                FastesLapBestimmtVirt = ERGEBNIS
                cn.Open()
                ' ERGEBNIS is turned into text and any decimal comma becomes a dot, so a value
                ' shown as 93,8 reaches SQL as 93.8. If several drivers share that exact time on
                ' that lap, each one gets a row.
                cmd.CommandText = "select * from racelog where serveralias = '" & SRVNummer & "' and lapnumber = " & i & " and laptimesec = " & Replace(ERGEBNIS, ",", ".")
                reader = cmd.ExecuteReader()
                While reader.Read
                    Gesamtdaten = Gesamtdaten & "<tr class=><td>" & i & "</td>" & _
                                         "<td style=" & Chr(34) & "text-align: left;" & Chr(34) & ">" & _
                                         "&nbsp;&nbsp;" & HtmlText(reader("driver")) & "&nbsp;&nbsp;" & _
                                         "</td><td>&nbsp;" & _
                                         HtmlText(reader("laptime")) & _
                                         "&nbsp;" & _
                                         "</td><td>&nbsp;&nbsp;" & _
                                         HtmlText(reader("model")) & "&nbsp;&nbsp;</td>" & _
                                         "</tr>" & vbNewLine
                End While
                cn.Close()
            End If
        Next


        Dim QualiDatensatzZeileQual As String = ""
        Dim DatensatzQualifikationQual As String = ""

        '***** hier den Textkörper für die Lap by Lap Section generieren

        Dim DriverNameQual() As String

        ' Repeats the distinct-driver count for the lap-by-lap section. It has the same array
        ' sizing as the qualification section.
        READ_SQL("SELECT Count(*) AS ERGEBNIS FROM (SELECT DISTINCT driver FROM racelog AS T where serveralias = '" & SRVNummer & "')")
        ReDim DriverNameQual(ERGEBNIS)
        '***
        '*********************************************
        '*** Erzeuge Name der Fahrer als Zeile
        '*********************************************
        '***
        MaxAnzahlQual = ERGEBNIS
        DriverCountIndexQual = 0

        '** Erzeugen der Textkörper

        For Each spalte2 In DGVlapbylap.Columns
            ' The lap-by-lap table is built in the same way as the qualification table: header
            ' cells, a closing </tr>, then one row per grid row.
            DatensatzQualifikationQual = DatensatzQualifikationQual & "<td>" & HtmlText(spalte2.HeaderText) & "</td>" & vbNewLine
        Next
        DatensatzQualifikationQual = DatensatzQualifikationQual & "</tr>" & vbNewLine & vbNewLine
        '
        ' HIER START DER DATEN
        '

        For rowCount2 = 0 To (DGVlapbylap.Rows.Count - 1)
            QualiDatensatzZeileQual = QualiDatensatzZeileQual & "<tr>" & vbNewLine
            'Hier die LApnumber als Zeilennummer angeben wird gewünscht
            QualiDatensatzZeileQual = QualiDatensatzZeileQual & "<td class='lap_number'>" & rowCount2 + 1 & "</td>" & vbNewLine
            ' As before, column 0 gives way to the generated row number, and empty cells become
            ' "-".
            For ColumnCount2 = 1 To (DGVlapbylap.Columns.Count - 1)
                If DGVlapbylap.Rows(rowCount2).Cells(ColumnCount2).Value <> "" Then
                    QualiDatensatzZeileQual = QualiDatensatzZeileQual & "<td>" & HtmlText(DGVlapbylap.Rows(rowCount2).Cells(ColumnCount2).Value) & "</td>" & vbNewLine
                Else
                    QualiDatensatzZeileQual = QualiDatensatzZeileQual & "<td>" & "-" & "</td>" & vbNewLine
                End If
            Next
            QualiDatensatzZeileQual = QualiDatensatzZeileQual & "</tr>" & vbNewLine & vbNewLine
        Next
        '
        'HIER STOP DER DATEN

        cn.Close()


        ' This text replaces ***RACEDATASECTION***.
        DatensatzQualifikationQual = DatensatzQualifikationQual & QualiDatensatzZeileQual & vbNewLine & vbNewLine
        QualiDatensatzZeileQual = ""
        '
        ' ******* Recherchieren und das eigentliche Rennen in den HTML ablegen
        '**** .
        Dim htmlTemplateFile As FileStream
        Dim myData As String
        Dim WriteFile As FileStream
        Dim writer As StreamWriter
        Dim sr As StreamReader

        myData = ""
        ' FileMode.Open requires the template to exist under EXEPFAD\Templates. If it is missing,
        ' an exception is thrown before any output is written.
        htmlTemplateFile = New FileStream(EXEPFAD & "\Templates\index.html", FileMode.Open)
        '   Auslesen der Dateien und in die Variable myData laden.
        '
        sr = New StreamReader(htmlTemplateFile)
        ' The template is read line by line and vbNewLine is appended to each line, so the page is
        ' rebuilt with CRLF line endings.
        Do While sr.Peek() <> -1
            myData = myData & sr.ReadLine & vbNewLine
        Loop
        ' Closing the StreamReader also closes the underlying template FileStream.
        sr.Close()

        '   Umbenennen von Platzhaltern im neuen Template
        '
        '   Vom Template -> ALTE Zeile Suchen
        '           MEINE Zeile Ersetzen
        '           MEINData Schreiben
        '           File nach AusgabeFile schreiben.

        READ_SQL("select trackname as ergebnis from racelog group by trackname")
        ' Placeholders come in two styles, HTML comments and ***NAME*** markers. Replace swaps
        ' every occurrence of each one. The track name comes from racelog as a whole, and the
        ' title combines it with the server number.
        myData = Replace(myData, "<!-- TitleHere -->", HtmlText(ERGEBNIS & " Server: " & SRVNummer))
        myData = Replace(myData, "***TRACKNAME***", HtmlText(ERGEBNIS))
        myData = Replace(myData, "<!-- BriefInfoTrack -->", HtmlText(ERGEBNIS))


        ' rbABB picks which simulator name fills both simulator placeholders.
        If rbABB.Checked Then
            ' hier "GT Legends" GT_Legends
            myData = Replace(myData, "***SIMNAME***", "GT Legends")
            myData = Replace(myData, "<!-- BriefInfoSimulator -->", "GT Legends")
        Else
            'Hier "Assetto Corsa" Assetto_Corsa
            myData = Replace(myData, "***SIMNAME***", "Assetto Corsa")
            myData = Replace(myData, "<!-- BriefInfoSimulator -->", "Assetto Corsa")
        End If

        ' The earliest racelog date for this server fills both date placeholders without HTML
        ' encoding.
        READ_SQL("select min(datum) as ergebnis from racelog where serveralias = '" & SRVNummer & "'")
        myData = Replace(myData, "***DATE***", ERGEBNIS)
        myData = Replace(myData, "<!-- BriefInfoRaceDate -->", ERGEBNIS)

        ' The four section strings go in as raw HTML, since their cell values were already encoded
        ' when they were built.
        myData = Replace(myData, "***DRIVERSECTION***", sDatensatz)
        myData = Replace(myData, "***QUALIFICATIONSECTION***", DatensatzQualifikation)
        myData = Replace(myData, "***RACEDATASECTION***", DatensatzQualifikationQual)
        myData = Replace(myData, "***FASTESTLAPSDATA***", Gesamtdaten)

        ' The winner is the result row with serverpos 1 on this server.
        READ_SQL("select driver as ergebnis from result where serverpos = 1 and server = " & SRVNummer)
        myData = Replace(myData, "<!-- BriefInfoWinner -->", HtmlText(ERGEBNIS))

        READ_SQL("select min(laptime) as ergebnis from qualylog where serveralias = '" & SRVNummer & "'")
        myData = Replace(myData, "<!-- BriefInfoPoleTime -->", HtmlText(ERGEBNIS))

        ' This query is built from ERGEBNIS while it still holds the pole time from the line
        ' above. Moving another READ_SQL call between the two would look up the wrong time.
        READ_SQL("select driver as ergebnis from qualylog where serveralias = '" & SRVNummer & "' and laptime = '" & ERGEBNIS & "'")
        myData = Replace(myData, "<!-- BriefInfoPole -->", HtmlText(ERGEBNIS))

        READ_SQL("select min(laptime) as ergebnis from racelog where serveralias = '" & SRVNummer & "'")
        myData = Replace(myData, "<!-- BriefInfoFastestLapTime -->", HtmlText(ERGEBNIS))

        ' Same pattern as the pole: the owner is found by matching the racelog laptime text to the
        ' minimum just read into ERGEBNIS.
        READ_SQL("select driver as ergebnis from racelog where serveralias = '" & SRVNummer & "' and laptime = '" & ERGEBNIS & "'")
        myData = Replace(myData, "<!-- BriefInfoFastestLapOwner -->", HtmlText(ERGEBNIS))
        myData = Replace(myData, "<!-- BriefInfoLaps -->", MAXRACELAPS)
        READ_SQL("select count(*) as ergebnis from result where server = " & SRVNummer)
        ' The driver count is the number of result rows for this server.
        myData = Replace(myData, "<!-- BriefInfoDrivers -->", ERGEBNIS)

        ' This date covers the whole racelog, not just this server. Each "-" becomes "_", and the
        ' date is used as the common prefix for the positions and gaps images, the gaps page and
        ' the log archive link.
        READ_SQL("select min(datum) as ergebnis from racelog")
        ERGEBNIS = Replace(ERGEBNIS, "-", "_")

        myData = Replace(myData, "***png***", ERGEBNIS & "_Positions_Server_" & SRVNummer & ".png")
        myData = Replace(myData, "***gapspng***", ERGEBNIS & "_Gaps_Server_" & SRVNummer & ".png")
        myData = Replace(myData, "***gaps***", ERGEBNIS & "_Gaps_Server_" & SRVNummer & ".html")
        myData = Replace(myData, "***ZIPLINK***", ERGEBNIS & "_log.7z")

        ' The file name date is queried again, this time for this server only. The output file is
        ' EXEPFAD\html\<date>_Server<n>.html.
        READ_SQL("select min(datum) as ergebnis from racelog where serveralias = '" & SRVNummer & "'")
        ERGEBNIS = Replace(ERGEBNIS, "-", "_")

        Dim myDatum As Date
        '  Schreibpfad für Dateien
        WriteFile = New FileStream(EXEPFAD & "\html\" & ERGEBNIS & "_Server" & SRVNummer & ".html", FileMode.Create)
        writer = New StreamWriter(WriteFile)
        writer.Write(myData)
        '   File/Stream schliessen
        writer.Close()
        ' The confirmation box appears only when chkAutomatisch is unchecked, so automatic runs do
        ' not stop on a dialog.
        If chkAutomatisch.Checked = False Then
            MsgBox("HTML für Server " & SRVNummer & " ist erstellt in: " & EXEPFAD & "\html\" & ERGEBNIS & "_Server" & SRVNummer & ".html")
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for the button being unchecked as well as the one being checked. The
    ''' Checked test makes the reload run once per switch. Each server button filters Racelog and
    ''' Qualylog by serveralias. rbAlles orders qualifying laps by date, time and lap, while the
    ''' per-server buttons order them by laptime.
    ''' </summary>
    Private Sub RadioButtonsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbServer8.CheckedChanged, rbServer7.CheckedChanged, rbServer6.CheckedChanged, rbServer5.CheckedChanged, rbAlles.CheckedChanged, rbServer4.CheckedChanged, rbServer3.CheckedChanged, rbServer2.CheckedChanged, rbServer1.CheckedChanged
        Dim RadioB As RadioButton
        RadioB = CType(sender, RadioButton)
        If RadioB.Checked = True Then
            Select Case RadioB.Name
                Case "rbAlles"
                    READ_LAPS_RACE("SELECT * FROM Racelog order by datum asc, zeit, lapnumber asc, driver asc")
                    READ_LAPS_QUALY("SELECT * FROM Qualylog order by datum asc, zeit asc , lapnumber asc, driver asc")
                Case "rbServer1"
                    READ_LAPS_RACE("SELECT * FROM Racelog where serveralias = '1' order by datum asc, zeit, lapnumber asc, driver asc")
                    READ_LAPS_QUALY("SELECT * FROM Qualylog where serveralias = '1' order by laptime asc")
                Case "rbServer2"
                    READ_LAPS_RACE("SELECT * FROM Racelog where serveralias = '2' order by datum asc, zeit, lapnumber asc, driver asc")
                    READ_LAPS_QUALY("SELECT * FROM Qualylog where serveralias = '2' order by laptime asc")
                Case "rbServer3"
                    READ_LAPS_RACE("SELECT * FROM Racelog where serveralias = '3' order by datum asc, zeit, lapnumber asc, driver asc")
                    READ_LAPS_QUALY("SELECT * FROM Qualylog where serveralias = '3' order by laptime asc")
                Case "rbServer4"
                    READ_LAPS_RACE("SELECT * FROM Racelog where serveralias = '4' order by datum asc, zeit, lapnumber asc, driver asc")
                    READ_LAPS_QUALY("SELECT * FROM Qualylog where serveralias = '4' order by laptime asc")

                Case "rbServer5"
                    READ_LAPS_RACE("SELECT * FROM Racelog where serveralias = '5' order by datum asc, zeit, lapnumber asc, driver asc")
                    READ_LAPS_QUALY("SELECT * FROM Qualylog where serveralias = '5' order by laptime asc")

                Case "rbServer6"
                    READ_LAPS_RACE("SELECT * FROM Racelog where serveralias = '6' order by datum asc, zeit, lapnumber asc, driver asc")
                    READ_LAPS_QUALY("SELECT * FROM Qualylog where serveralias = '6' order by laptime asc")

                Case "rbServer7"
                    READ_LAPS_RACE("SELECT * FROM Racelog where serveralias = '7' order by datum asc, zeit, lapnumber asc, driver asc")
                    READ_LAPS_QUALY("SELECT * FROM Qualylog where serveralias = '7' order by laptime asc")

                Case "rbServer8"
                    READ_LAPS_RACE("SELECT * FROM Racelog where serveralias = '8' order by datum asc, zeit, lapnumber asc, driver asc")
                    READ_LAPS_QUALY("SELECT * FROM Qualylog where serveralias = '8' order by laptime asc")


            End Select
        End If
    End Sub

    Private Sub RadioButtons2Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAllesS8.CheckedChanged, rbAllesS7.CheckedChanged, rbAllesS6.CheckedChanged, rbAllesS5.CheckedChanged, rbAllesS4.CheckedChanged, rbAllesS3.CheckedChanged, rbAllesS2.CheckedChanged, rbAllesS1.CheckedChanged, rbResultAlles.CheckedChanged
        Dim RadioB As RadioButton
        RadioB = CType(sender, RadioButton)
        ' The gaps, lap-by-lap and qualification grids are emptied on every event, even for the
        ' button being unchecked, before any checks. Columns are removed one at a time from index
        ' 0.
        While DGVGaps.Columns.Count <> 0

            DGVGaps.Columns.Remove(DGVGaps.Columns.Item(0).HeaderText)

        End While
        While DGVlapbylap.Columns.Count <> 0

            DGVlapbylap.Columns.Remove(DGVlapbylap.Columns.Item(0).HeaderText)

        End While

        While DGVQualification.Columns.Count <> 0

            DGVQualification.Columns.Remove(DGVQualification.Columns.Item(0).HeaderText)

        End While
        ' If the result table is empty the handler stops here and leaves the three grids without
        ' columns.
        READ_SQL("select count(*) as Ergebnis from result")
        If ERGEBNIS = 0 Then
            Exit Sub
        End If
        READ_SQL("select count(*) as Ergebnis from result")
        If ERGEBNIS = 0 Then
            Exit Sub
        End If

        ' rbResultAlles loads all results and laps and sets SRVhtml to "0". It fills the grid
        ' header and data only when DGVResult has rows, clears both charts and renames the HTML
        ' button. Each server button stores its number in SRVhtml and passes it to SHOW_RESULTS.
        If RadioB.Checked = True Then
            Select Case RadioB.Name
                Case "rbResultAlles"
                    READ_RESULT("SELECT * FROM result order by pos asc")
                    SRVhtml = "0"
                    READ_LAPS_RACE("SELECT * FROM Racelog order by datum asc, zeit, lapnumber asc, driver asc")
                    READ_LAPS_QUALY("SELECT * FROM Qualylog order by datum asc, zeit asc , lapnumber asc, driver asc")
                    If DGVResult.Rows.Count > 0 Then
                        WRITE_HEADER_TO_GRID()
                        WRITE_DATA_TO_GRID()
                    End If
                    pChart.Series.Clear()
                    gChart.Series.Clear()
                    ToolStripButton2.Text = "HTML Gesamtauswertung"
                Case "rbAllesS1"
                    SRVhtml = "1"
                    SHOW_RESULTS(SRVhtml)
                Case "rbAllesS2"
                    SRVhtml = "2"
                    SHOW_RESULTS(SRVhtml)
                Case "rbAllesS3"
                    SRVhtml = "3"
                    SHOW_RESULTS(SRVhtml)
                Case "rbAllesS4"
                    SRVhtml = "4"
                    SHOW_RESULTS(SRVhtml)
                Case "rbAllesS5"
                    SRVhtml = "5"
                    SHOW_RESULTS(SRVhtml)
                Case "rbAllesS6"
                    SRVhtml = "6"
                    SHOW_RESULTS(SRVhtml)
                Case "rbAllesS7"
                    SRVhtml = "7"
                    SHOW_RESULTS(SRVhtml)
                Case "rbAllesS8"
                    SRVhtml = "8"
                    SHOW_RESULTS(SRVhtml)
            End Select
        End If

    End Sub


End Class
