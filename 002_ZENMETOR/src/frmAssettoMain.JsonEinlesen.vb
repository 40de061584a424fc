Imports System.IO
Imports Newtonsoft
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class frmAssettoMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes earlier starts for any driver who has more than one racelog row with lap number 1,
    ''' so only that driver's last start counts.
    ''' </summary>
    Private Sub CHECK4_LAPNUMBER_1()

        Dim cnSQL As New OleDbConnection
        Dim cmSQL As New OleDbCommand

        Dim rs As OleDbDataReader

        cnSQL.ConnectionString = sConn
        cmSQL.Connection = cnSQL

        cnSQL.Open()

        ' Grouping by driver with count > 1 returns only drivers who started more than once, and
        ' max(ID) is the id of their latest lap-1 row. Example: lap-1 rows with ids 5 and 40 give
        ' STARTS = 2 and ID = 40.
        cmSQL.CommandText = "SELECT Driver, count(lapnumber) as STARTS, max(ID) as ID FROM racelog where lapnumber = 1 group by driver having count(lapnumber) > 1"
        rs = cmSQL.ExecuteReader
        While rs.Read = True
            ' Without automatic mode each repeat starter gets a warning box; in automatic mode the
            ' same text is appended to INCIDENTS, one line per driver.
            If Not chkAutomatisch.Checked Then
                MsgBox(rs("Driver") & " hat das Rennen " & rs("STARTS") & " x gestartet! Nur sein letztes Rennen wird gewertet!", MsgBoxStyle.Exclamation, "Achtung")
            Else
                INCIDENTS = INCIDENTS & rs("Driver") & " hat das Rennen " & rs("STARTS") & " x gestartet! Nur sein letztes Rennen wird gewertet!" & vbNewLine
            End If

            ' Every racelog row of that driver with an id below the latest lap-1 row is deleted,
            ' laps of the earlier starts included. With ID = 40, rows 5 to 39 of that driver go.
            ' Single quotes in the name are doubled for the SQL literal.
            Call EXECUTE_SQL("delete from racelog  where driver = '" & Replace(rs("driver").ToString, "'", "''") & "' and id < " & rs("id"))
        End While
        cnSQL.Close()
    End Sub

    ''' <summary>
    ''' Counts lines by reading until EndOfStream, so an empty file gives 0 and a last line without
    ''' a line break still counts.
    ''' </summary>
    Private Function GetLines(ByVal DATEI As String) As Integer

        Dim n As Integer = 0

        Using fs As New FileStream(DATEI, FileMode.Open, FileAccess.Read)
            Using sr As New StreamReader(fs)
                While sr.EndOfStream = False
                    sr.ReadLine()
                    n += 1
                End While
            End Using
        End Using

        Return n
    End Function

    ''' <summary>
    ''' Reads the whole file as one JSON text, writes its laps to the database through
    ''' DeserializeToDataSet, then runs GROUP_DRIVER on what was stored.
    ''' </summary>
    Private Sub READ_DATEI_NEU(ByVal DATEI As String)

        Dim startTime = TimeOfDay

        ' COUNT_DS is the lap counter that SPLIT_ZEILE_NEU raises, so it starts from 0 on each
        ' import.
        COUNT_DS = 0

        GetLines(DATEI)

        Dim DS As String
        DS = File.ReadAllText(DATEI)
        DeserializeToDataSet(DS)

        GROUP_DRIVER()

        TSLInfo.Text = "fertig"
    End Sub

    ''' <summary>
    ''' Each top-level array becomes a DataTable, and each object in it becomes a row. Every object
    ''' is also written to the database as one lap through CONVERT_JSON_TO_DATBASE. Properties whose
    ''' JSON type GetColumnType does not map are left out of the row.
    ''' </summary>
    Public Function DeserializeToDataSet(json As String) As DataSet

        Dim x As Integer = 0
        Dim jsonObj As JObject = JObject.Parse(json)
        Dim ds As DataSet = New DataSet()
        For Each classEntry As JProperty In jsonObj.Properties()
            ' Look for arrays of objects
            If classEntry.Value.Type = JTokenType.Array Then
                ' Add a new table
                Dim tbl As DataTable = ds.Tables.Add(classEntry.Name)
                For Each tblRow As JObject In classEntry.Value.Children(Of JObject)()
                    Dim dr As DataRow = tbl.NewRow()
                    For Each dataItem As JProperty In tblRow.Properties()
                        ' Get the value and type of value stored in the item
                        Dim paramType As Type = GetColumnType(dataItem.Value.Type)
                        ' Only look for supported value types
                        If Not paramType Is Nothing Then
                            ' Add a column in the DataTable
                            Dim tblColumn As DataColumn = tbl.Columns.Item(dataItem.Name)
                            ' A column is created the first time a property name appears, typed by
                            ' that first value's JSON type.
                            If tblColumn Is Nothing Then
                                tblColumn = tbl.Columns.Add(dataItem.Name, paramType)
                            End If

                            ' These form-level fields are only set when the property is present.
                            ' An object without, say, "skin" passes on the skin of the previous
                            ' object.
                            Select Case dataItem.Name

                                Case "laptimestamp"
                                    timestamp = dataItem.Value.ToString

                                Case "trackname"
                                    trackname = dataItem.Value.ToObject(paramType)

                                Case "drivername"
                                    driver = dataItem.Value.ToObject(paramType)

                                Case "model"
                                    model = dataItem.Value.ToObject(paramType)

                                Case "skin"
                                    skin = dataItem.Value.ToObject(paramType)

                                Case "lapnumber"
                                    lapnumber = dataItem.Value.ToObject(paramType)

                                Case "laptime"
                                    laptime = dataItem.Value.ToObject(paramType)

                                Case "sessiontype"
                                    sessiontype = dataItem.Value.ToObject(paramType)

                                Case "serveralias"
                                    serveralias = dataItem.Value.ToObject(paramType)

                            End Select
                            ' Add the value to the table row
                            dr(dataItem.Name) = dataItem.Value.ToObject(paramType)
                        End If
                    Next
                    tbl.Rows.Add(dr)

                    ' Training laps are written only while chkTraining is checked, though they are
                    ' still added to the DataSet. x counts written laps, and DoEvents lets the
                    ' status label repaint during long imports.
                    If sessiontype = "Training" Then
                        If chkTraining.Checked = True Then
                            x = x + 1
                            Application.DoEvents()
                            TSLInfo.Text = "Satz: " & x
                            CONVERT_JSON_TO_DATBASE(timestamp, trackname, driver, model, skin, lapnumber, laptime, sessiontype, serveralias)
                        End If
                    Else
                        x = x + 1
                        Application.DoEvents()
                        TSLInfo.Text = "Satz: " & x
                        CONVERT_JSON_TO_DATBASE(timestamp, trackname, driver, model, skin, lapnumber, laptime, sessiontype, serveralias)
                    End If
                Next
            End If
        Next

        Return ds
    End Function

    ''' <summary>
    ''' Builds one INSERT statement for a lap and runs it. The session type picks the table, and the
    ''' text values are quoted with single quotes doubled.
    ''' </summary>
    Private Sub CONVERT_JSON_TO_DATBASE(timestamp As String, trackname As String, driver As String, model As String, skin As String, lapnumber As Integer,
                                        laptime As String, sessiontype As String, serveralias As Integer)

        Dim datum, zeit As String
        Dim arr2() As String
        Dim zeitsumme As Double
        Dim ZEILE As String
        Dim ztime As String

        ' Each log table has its own id counter, raised by one per inserted lap, so ids follow the
        ' order in which laps are read.
        Select Case sessiontype
            Case "Qualification"
                idQualy = idQualy + 1
                ZEILE = "insert into Qualylog (id, datum, zeit, zeitstempel, trackname, driver, model, skin, lapnumber, laptime, laptimesec, sessiontype, serveralias) values (" & idQualy & ", "
            Case "Race"
                idRace = idRace + 1
                ZEILE = "insert into Racelog (id, datum, zeit, zeitstempel, trackname, driver, model, skin, lapnumber, laptime, laptimesec, sessiontype, kumuliert, serveralias) values (" & idRace & ", "
            Case "Training"
                idTrain = idTrain + 1
                ZEILE = "insert into Trainlog (id, datum, zeit, zeitstempel, trackname, driver, model, skin, lapnumber, laptime, laptimesec, sessiontype, serveralias) values (" & idTrain & ", "

        End Select

        ' The first 10 characters become datum and characters 12 to 19 become zeit, skipping the
        ' separator at position 11. "YYYY-MM-DD hh:mm:ss" gives "YYYY-MM-DD" and "hh:mm:ss".
        datum = Mid(timestamp, 1, 10)
        zeit = Mid(timestamp, 12, 8)

        ZEILE = ZEILE & "'" & Replace(datum, "'", "''") & "', "
        ZEILE = ZEILE & "'" & Replace(zeit, "'", "''") & "', "

        ZEILE = ZEILE & "'" & Replace(timestamp, "'", "''") & "', "

        ZEILE = ZEILE & "'" & Replace(trackname, "'", "''") & "', "
        ZEILE = ZEILE & "'" & Replace(driver, "'", "''") & "', "
        ZEILE = ZEILE & "'" & Replace(model, "'", "''") & "', "
        ZEILE = ZEILE & "'" & Replace(skin, "'", "''") & "', "
        ZEILE = ZEILE & "'" & lapnumber & "', "

        ' The first three characters of laptime are dropped, and the rest is split into minutes
        ' and seconds. "00:01:23.456" gives "01:23.456", and 1 * 60 + 23.456 = 83.456 seconds.
        ztime = Mid(laptime, 4, Len(laptime))

        ZEILE = ZEILE & "'" & Replace(ztime, "'", "''") & "', "
        arr2 = ztime.Split(":"c)

        zeitsumme = zeitsumme + (arr2(0) * 60)
        ' The seconds get a comma before the string is turned into a number. That implicit
        ' conversion uses the current culture, so it reads the comma as the decimal separator only
        ' where the culture does.
        zeitsumme = zeitsumme + Replace(arr2(1), ".", ",")

        ZEILE = ZEILE & "'" & Replace(zeitsumme, ".", ",") & "', "
        ZEILE = ZEILE & "'" & Replace(sessiontype, "'", "''") & "', "

        If sessiontype = "Race" Then
            ' For race laps, kumuliert is this driver's earlier laptimesec sum (ids below the
            ' current one) plus this lap, written unquoted with a dot decimal. Earlier laps of
            ' 160.2 s plus 83.456 give 243.656.
            Call READ_SQL("select sum(laptimesec) as ergebnis from racelog where driver = '" & Replace(driver, "'", "''") & "' and id < " & idRace)
            ZEILE = ZEILE & Replace(ERGEBNIS + zeitsumme, ",", ".") & ", "
        End If

        ZEILE = ZEILE & "'" & serveralias & "')"

        Call EXECUTE_SQL(ZEILE)
    End Sub

    ''' <summary>
    ''' Maps JSON scalar token types to column types. Every other type, such as null, object or
    ''' array, gives Nothing, and the caller skips that property.
    ''' </summary>
    Function GetColumnType(ByVal tokenType As JTokenType) As Type
        Select Case tokenType
            Case JTokenType.String
                Return GetType(String)
            Case JTokenType.Integer
                Return GetType(Integer)
            Case JTokenType.Date
                Return GetType(DateTime)
            Case JTokenType.Boolean
                Return GetType(Boolean)
            Case JTokenType.Float
                Return GetType(Double)
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Parses one "$"-separated text record whose fields come in a fixed order: timestamp, track,
    ''' driver, model, skin, lap number, lap time, session type and server alias. Each field carries
    ''' a "name:" prefix that is stripped off.
    ''' </summary>
    Private Sub SPLIT_ZEILE_NEU(TEXT As String)
        Dim arr() As String
        Dim datum, zeit As String
        Dim arr2() As String
        Dim zeitsumme As Double
        Dim ZEILE As String
        Dim text2 As String
        Dim FELDER As String
        COUNT_DS = COUNT_DS + 1
        TSLInfo.Text = "Gezählte Runden: " & COUNT_DS


        arr = TEXT.Split("$"c)

        ' Removing line breaks and spaces joins date and time, so here zeit starts at character
        ' 11, not 12 as in the JSON path.
        text2 = Replace(arr(0), "laptimestamp:", "")
        text2 = Replace(text2, vbNewLine, "")
        text2 = Replace(text2, " ", "")

        datum = Mid(text2, 1, 10)
        zeit = Mid(text2, 11, 8)
        ' A record with fewer than eight fields fails here. Its raw text is shown and it is
        ' skipped, but it has already been counted in COUNT_DS.
        Try
            text2 = Replace(arr(7), "sessiontype:", "")
        Catch ex As Exception
            MsgBox(TEXT)
            Exit Sub
        End Try

        Select Case text2
            Case "Qualification"
                idQualy = idQualy + 1
                ZEILE = "insert into Qualylog (id, datum, zeit, trackname, driver, model, skin, lapnumber, laptime, laptimesec, sessiontype, serveralias) values (" & idQualy & ", "
            Case "Race"
                idRace = idRace + 1
                ZEILE = "insert into Racelog (id, datum, zeit, trackname, driver, model, skin, lapnumber, laptime, laptimesec, sessiontype, kumuliert, serveralias) values (" & idRace & ", "
            Case "Training"
                idTrain = idTrain + 1
                ZEILE = "insert into Trainlog (id, datum, zeit, trackname, driver, model, skin, lapnumber, laptime, laptimesec, sessiontype, serveralias) values (" & idTrain & ", "

        End Select

        ZEILE = ZEILE & "'" & Replace(datum, "'", "''") & "', "
        ZEILE = ZEILE & "'" & Replace(zeit, "'", "''") & "', "

        text2 = Replace(arr(1), "trackname:", "")
        ZEILE = ZEILE & "'" & Replace(text2, "'", "''") & "', "
        ' Line breaks inside the driver field become spaces. FELDER keeps the name for the
        ' cumulative-time query further down.
        text2 = Replace(arr(2), vbNewLine, " ")
        text2 = Replace(text2, "drivername:", "")

        ZEILE = ZEILE & "'" & Replace(text2, "'", "''") & "', "
        FELDER = text2

        text2 = Replace(arr(3), "model:", "")
        ZEILE = ZEILE & "'" & Replace(text2, "'", "''") & "', "

        text2 = Replace(arr(4), "skin:", "")
        ZEILE = ZEILE & "'" & Replace(text2, "'", "''") & "', "
        text2 = Replace(arr(5), "lapnumber:", "")
        ZEILE = ZEILE & "'" & Replace(text2, "'", "''") & "', "

        ' Val compares numerically, so "12" beats "9", and TSLmaxlaps keeps the highest lap number
        ' seen.
        If Val(TSLmaxlaps.Text) < Val(text2) Then
            TSLmaxlaps.Text = text2
        End If

        Application.DoEvents()

        text2 = Replace(arr(6), "laptime:", "")
        ' The lap time is trimmed and converted to seconds the same way as in
        ' CONVERT_JSON_TO_DATBASE.
        text2 = Mid(text2, 4, Len(text2))

        ZEILE = ZEILE & "'" & Replace(text2, "'", "''") & "', "

        arr2 = text2.Split(":"c)

        zeitsumme = zeitsumme + (arr2(0) * 60)

        zeitsumme = zeitsumme + Replace(arr2(1), ".", ",")
        ZEILE = ZEILE & "'" & Replace(zeitsumme, ".", ",") & "', "
        text2 = Replace(arr(7), "sessiontype:", "")
        ZEILE = ZEILE & "'" & Replace(text2, "'", "''") & "', "
        If text2 = "Race" Then
            Call READ_SQL("select sum(laptimesec) as ergebnis from racelog where driver = '" & Replace(FELDER, "'", "''") & "' and id < " & idRace)
            ZEILE = ZEILE & Replace(ERGEBNIS + zeitsumme, ",", ".") & ", "
        End If
        text2 = Replace(arr(8), "serveralias:", "")
        ' The serveralias field ends the record, so any closing brace attached to it is removed.
        text2 = Replace(text2, "}", "")

        ZEILE = ZEILE & "'" & Replace(text2, "'", "''") & "')"

        Call EXECUTE_SQL(ZEILE)

    End Sub

    ''' <summary>
    ''' Fills the driver box with "*" first, then each racelog driver once, sorted ascending by the
    ''' GROUP BY query.
    ''' </summary>
    Private Sub FILL_DRIVERBOX()
        Dim cnSQL As New OleDbConnection
        Dim cmSQL As New OleDbCommand


        Dim rs As OleDbDataReader


        cnSQL.ConnectionString = sConn
        cmSQL.Connection = cnSQL
        cbDriver.Items.Clear()
        cbDriver.Items.Add("*")
        cnSQL.Open()

        cmSQL.CommandText = "SELECT driver from racelog group by driver order by driver asc"
        rs = cmSQL.ExecuteReader


        While rs.Read = True
            cbDriver.Items.Add(rs("driver"))
        End While
        cnSQL.Close()
    End Sub

    ''' <summary>
    ''' Runs the server lookup, the after-race lap check and the driver grouping, then loads result
    ''' ordered by pos. The wait cursor shows for the whole sequence.
    ''' </summary>
    Private Sub btGroup_Click(sender As Object, e As EventArgs) Handles btGroup.Click

        Cursor = Cursors.WaitCursor
        GET_SERVER_VALUES()
        CHECK4LAPS_AFTER_RACE_END()
        GROUP_DRIVER()
        READ_RESULT("SELECT * FROM result order by pos")
        Cursor = Cursors.Arrow
    End Sub


End Class
