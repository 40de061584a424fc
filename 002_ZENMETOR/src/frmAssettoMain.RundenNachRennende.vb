' For each of eight servers, marked by serveralias '1' to '8' in the racelog table, trims the rows
' logged after a per-server id threshold (ID1 to ID8) so that each driver keeps only one of them.
' Each server's pass first deletes lap-1 rows past the threshold. It then lists drivers with more
' than one remaining row, looks up each driver's lowest id through READ_SQL and deletes that
' driver's later rows. With chkAutomatisch unchecked, each deletion is confirmed in a dialog and a
' summary is shown per server. When it is checked, deletions run without asking and their
' statements are appended to the shared INCIDENTS text. One connection, command and reader are
' reused, opened and closed around each server in turn.
Option Explicit On
Partial Public Class frmAssettoMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The servers run strictly one after another. Nothing here catches exceptions, so an error in
    ''' one server's queries stops the method before the later servers are handled. The code relies
    ''' on sConn and the thresholds ID1 to ID8 being set before it is called.
    ''' </summary>
    Private Sub CHECK4LAPS_AFTER_RACE_END()
        Dim objConn2 As New OleDb.OleDbConnection
        Dim objcmd2 As New OleDb.OleDbCommand
        Dim reader2 As OleDb.OleDbDataReader
        ' antwort is a String but holds either the dialog result or 6. The later comparison with
        ' vbYes converts it back to a number, so both forms match Yes.
        Dim antwort As String
        ' Collects the delete statements that actually ran for the current server, one per line.
        ' It is emptied before each server's loop.
        Dim buffer As String
        objConn2.ConnectionString = sConn
        objcmd2.Connection = objConn2
        ' Lap-1 rows past the threshold are removed before counting, so they neither add to a
        ' driver's total nor become the kept row. Example: a driver has rows 101 (lap 1) and 108
        ' after ID1 = 100. Row 101 is deleted, the count drops to 1, the driver is not listed, and
        ' 108 stays.
        Call EXECUTE_SQL("delete from racelog where serveralias = '1' and lapnumber = 1 and id > " & ID1)
        objConn2.Open()
        ' HAVING count(driver) > 1 picks only drivers with at least two rows past the threshold.
        ' Drivers with a single row are never prompted and never changed.
        objcmd2.CommandText = "SELECT Driver, count(driver) FROM racelog where id > " & ID1 & " and serveralias = '1' group by driver having count(driver) > 1"
        reader2 = objcmd2.ExecuteReader()
        buffer = ""
        Do While reader2.Read = True
            ' Looks for the driver's lowest id on this server after the threshold, which is their
            ' first row once lap 1 is gone. The quote is doubled only in the SQL. The prompt and
            ' log text show the name as stored.
            READ_SQL("select min(id) as ergebnis from racelog where serveralias = '1' and driver = '" & Replace(reader2("driver").ToString(), "'", "''") & "' and id > " & ID1)
            ' In manual mode the dialog shows the exact delete statement that will run. Answering
            ' No skips this driver, leaving all of its rows and keeping it out of the summary.
            If chkAutomatisch.Checked = False Then
                antwort = MsgBox("Folgende Runde löschen? Fahrer ist öfter als 1x nach dem Sieger durch´s Ziel gefahren!" + Chr(13) + Chr(10) + "delete from racelog  where serveralias = '1' and driver = '" & reader2("driver") & "' and id > " & ERGEBNIS, MsgBoxStyle.YesNo, "Prüfen:")
            Else
                ' 6 equals vbYes, so automatic mode takes the same path as a Yes answer for every
                ' listed driver.
                antwort = 6
            End If

            If antwort = vbYes Then
                ' Uses id > ERGEBNIS, so the row holding the lowest id is kept and every later row
                ' of that driver on this server is deleted. Example: with ID1 = 100 and rows 105,
                ' 112 and 120, ERGEBNIS is 105, so 112 and 120 are deleted and 105 stays.
                Call EXECUTE_SQL("delete from racelog  where serveralias = '1' and driver = '" & Replace(reader2("driver").ToString(), "'", "''") & "' and id > " & ERGEBNIS)
                ' Each confirmed driver adds one CRLF-terminated line, so the summary lists the
                ' statements in the order the reader returned the drivers.
                buffer = buffer & "delete from racelog  where serveralias = '1' and driver = '" & reader2("driver") & "' and id > " & ERGEBNIS & Chr(13) & Chr(10)

            End If

        Loop
        ' Closing here ends server 1's pass; the same connection is reopened for server 2 below.
        objConn2.Close()
        ' A summary dialog appears only if at least one deletion ran for this server. Its title
        ' carries ID1 and the server number.
        If chkAutomatisch.Checked = False Then
            If Not buffer = "" Then
                MsgBox(buffer, MsgBoxStyle.Exclamation, ID1 & " - Server 1: mehr als 1 Runde nach Rennende:")
            End If
        Else
            If Not buffer = "" Then
                ' buffer already ends with CRLF, so the added CRLF leaves a blank line between
                ' server blocks in INCIDENTS. Servers with no deletions add nothing.
                INCIDENTS = INCIDENTS & buffer & Chr(13) & Chr(10)
            End If
        End If
        ' Server 2 repeats the same steps with ID2 as its threshold. Only the serveralias, the
        ' threshold and the dialog title differ between the blocks.
        Call EXECUTE_SQL("delete from racelog where serveralias = '2' and lapnumber = 1 and id > " & ID2)
        objConn2.Open()
        objcmd2.CommandText = "SELECT Driver, count(driver) FROM racelog where id > " & ID2 & " and serveralias = '2' group by driver having count(driver) > 1"
        reader2 = objcmd2.ExecuteReader()
        ' Emptied again so that server 2's summary or INCIDENTS entry holds only its own
        ' statements.
        buffer = ""
        Do While reader2.Read = True
            ' The lowest id is searched above the same ID2 used by the count query, so the kept
            ' row is one of the rows that were counted.
            READ_SQL("select min(id) as ergebnis from racelog where serveralias = '2' and driver = '" & Replace(reader2("driver").ToString(), "'", "''") & "' and id > " & ID2)
            If chkAutomatisch.Checked = False Then
                antwort = MsgBox("Folgende Runde löschen? Fahrer ist öfter als 1x nach dem Sieger durch´s Ziel gefahren!" + Chr(13) + Chr(10) + "delete from racelog  where serveralias = '2' and driver = '" & reader2("driver") & "' and id > " & ERGEBNIS, MsgBoxStyle.YesNo, "Prüfen:")
            Else
                antwort = 6
            End If

            If antwort = vbYes Then
                ' ERGEBNIS is refreshed for every driver, so each delete uses that driver's own
                ' lowest id, not a value left from the previous driver.
                Call EXECUTE_SQL("delete from racelog  where serveralias = '2' and driver = '" & Replace(reader2("driver").ToString(), "'", "''") & "' and id > " & ERGEBNIS)
                buffer = buffer & "delete from racelog  where serveralias = '2' and driver = '" & reader2("driver") & "' and id > " & ERGEBNIS & Chr(13) & Chr(10)

            End If

        Loop
        objConn2.Close()
        If chkAutomatisch.Checked = False Then
            If Not buffer = "" Then
                MsgBox(buffer, MsgBoxStyle.Exclamation, ID2 & " - Server 2: mehr als 1 Runde nach Rennende:")
            End If
        Else
            If Not buffer = "" Then
                INCIDENTS = INCIDENTS & buffer & Chr(13) & Chr(10)
            End If
        End If

        ' Server 3's lap-1 cleanup runs only now, after servers 1 and 2 have been fully processed
        ' and their dialogs answered.
        Call EXECUTE_SQL("delete from racelog where serveralias = '3' and lapnumber = 1 and id > " & ID3)
        objConn2.Open()
        objcmd2.CommandText = "SELECT Driver, count(driver) FROM racelog where id > " & ID3 & " and serveralias = '3' group by driver having count(driver) > 1"
        reader2 = objcmd2.ExecuteReader()
        buffer = ""
        Do While reader2.Read = True
            READ_SQL("select min(id) as ergebnis from racelog where serveralias = '3' and driver = '" & Replace(reader2("driver").ToString(), "'", "''") & "' and id > " & ID3)
            If chkAutomatisch.Checked = False Then
                antwort = MsgBox("Folgende Runde löschen? Fahrer ist öfter als 1x nach dem Sieger durch´s Ziel gefahren!" + Chr(13) + Chr(10) + "delete from racelog  where serveralias = '3' and driver = '" & reader2("driver") & "' and id > " & ERGEBNIS, MsgBoxStyle.YesNo, "Prüfen:")
            Else
                antwort = 6
            End If

            If antwort = vbYes Then
                Call EXECUTE_SQL("delete from racelog  where serveralias = '3' and driver = '" & Replace(reader2("driver").ToString(), "'", "''") & "' and id > " & ERGEBNIS)
                buffer = buffer & "delete from racelog  where serveralias = '3' and driver = '" & reader2("driver") & "' and id > " & ERGEBNIS & Chr(13) & Chr(10)

            End If

        Loop
        objConn2.Close()
        If chkAutomatisch.Checked = False Then
            If Not buffer = "" Then
                MsgBox(buffer, MsgBoxStyle.Exclamation, ID3 & " - Server 3: mehr als 1 Runde nach Rennende:")
            End If
        Else
            If Not buffer = "" Then
                INCIDENTS = INCIDENTS & buffer & Chr(13) & Chr(10)
            End If
        End If
        ' Server 4 uses ID4. The thresholds are independent, so a row's id matters only relative
        ' to its own server's threshold.
        Call EXECUTE_SQL("delete from racelog where serveralias = '4' and lapnumber = 1 and id > " & ID4)
        objConn2.Open()
        objcmd2.CommandText = "SELECT Driver, count(driver) FROM racelog where id > " & ID4 & " and serveralias = '4' group by driver having count(driver) > 1"
        reader2 = objcmd2.ExecuteReader()
        buffer = ""
        Do While reader2.Read = True
            READ_SQL("select min(id) as ergebnis from racelog where serveralias = '4' and driver = '" & Replace(reader2("driver").ToString(), "'", "''") & "' and id > " & ID4)
            If chkAutomatisch.Checked = False Then
                antwort = MsgBox("Folgende Runde löschen? Fahrer ist öfter als 1x nach dem Sieger durch´s Ziel gefahren!" + Chr(13) + Chr(10) + "delete from racelog  where serveralias = '4' and driver = '" & reader2("driver") & "' and id > " & ERGEBNIS, MsgBoxStyle.YesNo, "Prüfen:")
            Else
                antwort = 6
            End If

            If antwort = vbYes Then
                Call EXECUTE_SQL("delete from racelog  where serveralias = '4' and driver = '" & Replace(reader2("driver").ToString(), "'", "''") & "' and id > " & ERGEBNIS)
                buffer = buffer & "delete from racelog  where serveralias = '4' and driver = '" & reader2("driver") & "' and id > " & ERGEBNIS & Chr(13) & Chr(10)

            End If

        Loop
        objConn2.Close()
        If chkAutomatisch.Checked = False Then
            If Not buffer = "" Then
                MsgBox(buffer, MsgBoxStyle.Exclamation, ID4 & " - Server 4: mehr als 1 Runde nach Rennende:")
            End If
        Else
            If Not buffer = "" Then
                INCIDENTS = INCIDENTS & buffer & Chr(13) & Chr(10)
            End If
        End If
        ' The deletes filter on both serveralias and driver, so a driver with the same name on
        ' another server is not touched in this pass.
        Call EXECUTE_SQL("delete from racelog where serveralias = '5' and lapnumber = 1 and id > " & ID5)
        objConn2.Open()
        objcmd2.CommandText = "SELECT Driver, count(driver) FROM racelog where id > " & ID5 & " and serveralias = '5' group by driver having count(driver) > 1"
        reader2 = objcmd2.ExecuteReader()
        buffer = ""
        Do While reader2.Read = True
            READ_SQL("select min(id) as ergebnis from racelog where serveralias = '5' and driver = '" & Replace(reader2("driver").ToString(), "'", "''") & "' and id > " & ID5)
            If chkAutomatisch.Checked = False Then
                antwort = MsgBox("Folgende Runde löschen? Fahrer ist öfter als 1x nach dem Sieger durch´s Ziel gefahren!" + Chr(13) + Chr(10) + "delete from racelog  where serveralias = '5' and driver = '" & reader2("driver") & "' and id > " & ERGEBNIS, MsgBoxStyle.YesNo, "Prüfen:")
            Else
                antwort = 6
            End If

            If antwort = vbYes Then
                Call EXECUTE_SQL("delete from racelog  where serveralias = '5' and driver = '" & Replace(reader2("driver").ToString(), "'", "''") & "' and id > " & ERGEBNIS)
                buffer = buffer & "delete from racelog  where serveralias = '5' and driver = '" & reader2("driver") & "' and id > " & ERGEBNIS & Chr(13) & Chr(10)

            End If

        Loop
        objConn2.Close()
        If chkAutomatisch.Checked = False Then
            If Not buffer = "" Then
                MsgBox(buffer, MsgBoxStyle.Exclamation, ID5 & " - Server 5: mehr als 1 Runde nach Rennende:")
            End If
        Else
            If Not buffer = "" Then
                INCIDENTS = INCIDENTS & buffer & Chr(13) & Chr(10)
            End If
        End If
        ' If ID6 is at or above every id stored for server 6, both the lap-1 delete and the count
        ' query match nothing, and the loop body never runs.
        Call EXECUTE_SQL("delete from racelog where serveralias = '6' and lapnumber = 1 and id > " & ID6)
        objConn2.Open()
        objcmd2.CommandText = "SELECT Driver, count(driver) FROM racelog where id > " & ID6 & " and serveralias = '6' group by driver having count(driver) > 1"
        reader2 = objcmd2.ExecuteReader()
        buffer = ""
        Do While reader2.Read = True
            READ_SQL("select min(id) as ergebnis from racelog where serveralias = '6' and driver = '" & Replace(reader2("driver").ToString(), "'", "''") & "' and id > " & ID6)
            If chkAutomatisch.Checked = False Then
                antwort = MsgBox("Folgende Runde löschen? Fahrer ist öfter als 1x nach dem Sieger durch´s Ziel gefahren!" + Chr(13) + Chr(10) + "delete from racelog  where serveralias = '6' and driver = '" & reader2("driver") & "' and id > " & ERGEBNIS, MsgBoxStyle.YesNo, "Prüfen:")
            Else
                antwort = 6
            End If

            If antwort = vbYes Then
                Call EXECUTE_SQL("delete from racelog  where serveralias = '6' and driver = '" & Replace(reader2("driver").ToString(), "'", "''") & "' and id > " & ERGEBNIS)
                buffer = buffer & "delete from racelog  where serveralias = '6' and driver = '" & reader2("driver") & "' and id > " & ERGEBNIS & Chr(13) & Chr(10)

            End If

        Loop
        objConn2.Close()
        If chkAutomatisch.Checked = False Then
            If Not buffer = "" Then
                MsgBox(buffer, MsgBoxStyle.Exclamation, ID6 & " - Server 6: mehr als 1 Runde nach Rennende:")
            End If
        Else
            If Not buffer = "" Then
                INCIDENTS = INCIDENTS & buffer & Chr(13) & Chr(10)
            End If
        End If
        ' Server 7 follows the same order as the others: lap-1 delete, count, lowest id, confirm,
        ' delete, report.
        Call EXECUTE_SQL("delete from racelog where serveralias = '7' and lapnumber = 1 and id > " & ID7)
        objConn2.Open()
        objcmd2.CommandText = "SELECT Driver, count(driver) FROM racelog where id > " & ID7 & " and serveralias = '7' group by driver having count(driver) > 1"
        reader2 = objcmd2.ExecuteReader()
        buffer = ""
        Do While reader2.Read = True
            READ_SQL("select min(id) as ergebnis from racelog where serveralias = '7' and driver = '" & Replace(reader2("driver").ToString(), "'", "''") & "' and id > " & ID7)
            If chkAutomatisch.Checked = False Then
                antwort = MsgBox("Folgende Runde löschen? Fahrer ist öfter als 1x nach dem Sieger durch´s Ziel gefahren!" + Chr(13) + Chr(10) + "delete from racelog  where serveralias = '7' and driver = '" & reader2("driver") & "' and id > " & ERGEBNIS, MsgBoxStyle.YesNo, "Prüfen:")
            Else
                antwort = 6
            End If

            If antwort = vbYes Then
                Call EXECUTE_SQL("delete from racelog  where serveralias = '7' and driver = '" & Replace(reader2("driver").ToString(), "'", "''") & "' and id > " & ERGEBNIS)
                buffer = buffer & "delete from racelog  where serveralias = '7' and driver = '" & reader2("driver") & "' and id > " & ERGEBNIS & Chr(13) & Chr(10)

            End If

        Loop
        objConn2.Close()
        If chkAutomatisch.Checked = False Then
            If Not buffer = "" Then
                MsgBox(buffer, MsgBoxStyle.Exclamation, ID7 & " - Server 7: mehr als 1 Runde nach Rennende:")
            End If
        Else
            If Not buffer = "" Then
                INCIDENTS = INCIDENTS & buffer & Chr(13) & Chr(10)
            End If
        End If
        ' Server 8 is the last pass. After it, INCIDENTS holds, in automatic mode, one block for
        ' each server that had deletions.
        Call EXECUTE_SQL("delete from racelog where serveralias = '8' and lapnumber = 1 and id > " & ID8)
        objConn2.Open()
        objcmd2.CommandText = "SELECT Driver, count(driver) FROM racelog where id > " & ID8 & " and serveralias = '8' group by driver having count(driver) > 1"
        reader2 = objcmd2.ExecuteReader()
        buffer = ""
        Do While reader2.Read = True
            READ_SQL("select min(id) as ergebnis from racelog where serveralias = '8' and driver = '" & Replace(reader2("driver").ToString(), "'", "''") & "' and id > " & ID8)
            If chkAutomatisch.Checked = False Then
                antwort = MsgBox("Folgende Runde löschen? Fahrer ist öfter als 1x nach dem Sieger durch´s Ziel gefahren!" + Chr(13) + Chr(10) + "delete from racelog  where serveralias = '8' and driver = '" & reader2("driver") & "' and id > " & ERGEBNIS, MsgBoxStyle.YesNo, "Prüfen:")
            Else
                antwort = 6
            End If

            If antwort = vbYes Then
                Call EXECUTE_SQL("delete from racelog  where serveralias = '8' and driver = '" & Replace(reader2("driver").ToString(), "'", "''") & "' and id > " & ERGEBNIS)
                buffer = buffer & "delete from racelog  where serveralias = '8' and driver = '" & reader2("driver") & "' and id > " & ERGEBNIS & Chr(13) & Chr(10)

            End If

        Loop
        objConn2.Close()
        If chkAutomatisch.Checked = False Then
            If Not buffer = "" Then
                MsgBox(buffer, MsgBoxStyle.Exclamation, ID8 & " - Server 8: mehr als 1 Runde nach Rennende:")
            End If
        Else
            If Not buffer = "" Then
                ' This is the final append. When the method returns, the accumulated INCIDENTS
                ' text covers all eight servers in server order.
                INCIDENTS = INCIDENTS & buffer & Chr(13) & Chr(10)
            End If
        End If
    End Sub
End Class
