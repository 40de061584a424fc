' Builds two HTML report files from race data: an overall result page and a lap-gap page for one
' server. Both read a template from the Templates folder under EXEPFAD, fill in placeholders or
' add generated table rows, and write the page to the html folder. The output file name comes from
' the earliest datum in racelog. Values come from SQL run through READ_SQL, whose answer is read
' from ERGEBNIS right after each call, and from grids the form has already filled (DGVq, DGV,
' DGVResult, DGVGaps). Every query overwrites ERGEBNIS, so each READ_SQL call must stay directly
' before the line that reads its result.
Imports System.IO

Partial Public Class frmAssettoMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the overall result page in three parts: the header template with its placeholders
    ''' replaced, one table row per DGVResult row, and then the footer template.
    ''' </summary>
    Private Sub HTML_Standard()
        Dim COLOR As String
        Dim COMPLETEVALUE As Integer
        COLOR = "#ffffff"
        Dim FILETEMP As String = String.Empty
        ' FileMode.Open throws if the template is missing. Each line is read and gets a CrLf
        ' added, so the line breaks in the output are normalised to CrLf.
        Dim filestream1 As New System.IO.FileStream(EXEPFAD + "\Templates\header.txt", FileMode.Open)
        Dim streamreader1 As New System.IO.StreamReader(filestream1)
        While streamreader1.Peek <> -1
            FILETEMP &= streamreader1.ReadLine() & vbCrLf
        End While
        streamreader1.Close()
        ' The track name fills both the page title and the header placeholder, and is passed
        ' through HtmlText first.
        READ_SQL("select trackname as ergebnis from racelog")
        FILETEMP = Replace(FILETEMP, "**TITLE**", HtmlText(ERGEBNIS))
        FILETEMP = Replace(FILETEMP, "**HEADER_TRACK**", HtmlText(ERGEBNIS))

        READ_SQL("select driver as ergebnis from result where pos = 1")
        FILETEMP = Replace(FILETEMP, "**WINNER**", HtmlText(ERGEBNIS))

        ' The same block is repeated for servers 1 to 8, each filling its own QUOTEn placeholder.
        ' Race times starting with D are counted as not arrived. Example: 10 rows with 2 D-times
        ' gives "Server 1: 8 / 10 (80 %)", and 7 of 9 gives 77.8 %.
        READ_SQL("select count(*) as ERGEBNIS from result where SERVER = 1")
        Dim SERVERCOUNT As Integer = ERGEBNIS
        ' When a server has no rows, the division by zero is skipped and its QUOTEn placeholder is
        ' left in the page unchanged.
        If SERVERCOUNT > 0 Then
            READ_SQL("select count(*) as ERGEBNIS from result where SERVER = 1 and RACETIME like 'D%'")
            COMPLETEVALUE = ERGEBNIS
            FILETEMP = Replace(FILETEMP, "**QUOTE1**", "Server 1: " & (SERVERCOUNT) - COMPLETEVALUE & " / " & (SERVERCOUNT) & " (" & Math.Round((((SERVERCOUNT) - COMPLETEVALUE) * 100 / SERVERCOUNT), 1) & " %)")
        End If
        READ_SQL("select count(*) as ERGEBNIS from result where SERVER = 2")
        SERVERCOUNT = ERGEBNIS
        If SERVERCOUNT > 0 Then
            READ_SQL("select count(*) as ERGEBNIS from result where SERVER = 2 and RACETIME like 'D%'")
            COMPLETEVALUE = ERGEBNIS
            FILETEMP = Replace(FILETEMP, "**QUOTE2**", "Server 2: " & (SERVERCOUNT) - COMPLETEVALUE & " / " & (SERVERCOUNT) & " (" & Math.Round((((SERVERCOUNT) - COMPLETEVALUE) * 100 / SERVERCOUNT), 1) & " %)")
        End If
        READ_SQL("select count(*) as ERGEBNIS from result where SERVER = 3")
        SERVERCOUNT = ERGEBNIS
        If SERVERCOUNT > 0 Then
            READ_SQL("select count(*) as ERGEBNIS from result where SERVER = 3 and RACETIME like 'D%'")
            COMPLETEVALUE = ERGEBNIS
            FILETEMP = Replace(FILETEMP, "**QUOTE3**", "Server 3: " & (SERVERCOUNT) - COMPLETEVALUE & " / " & (SERVERCOUNT) & " (" & Math.Round((((SERVERCOUNT) - COMPLETEVALUE) * 100 / SERVERCOUNT), 1) & " %)")
        End If
        READ_SQL("select count(*) as ERGEBNIS from result where SERVER = 4")
        SERVERCOUNT = ERGEBNIS
        If SERVERCOUNT > 0 Then
            READ_SQL("select count(*) as ERGEBNIS from result where SERVER = 4 and RACETIME like 'D%'")
            COMPLETEVALUE = ERGEBNIS
            FILETEMP = Replace(FILETEMP, "**QUOTE4**", "Server 4: " & (SERVERCOUNT) - COMPLETEVALUE & " / " & (SERVERCOUNT) & " (" & Math.Round((((SERVERCOUNT) - COMPLETEVALUE) * 100 / SERVERCOUNT), 1) & " %)")
        End If
        READ_SQL("select count(*) as ERGEBNIS from result where SERVER = 5")
        SERVERCOUNT = ERGEBNIS
        If SERVERCOUNT > 0 Then
            READ_SQL("select count(*) as ERGEBNIS from result where SERVER = 5 and RACETIME like 'D%'")
            COMPLETEVALUE = ERGEBNIS
            FILETEMP = Replace(FILETEMP, "**QUOTE5**", "Server 5: " & (SERVERCOUNT) - COMPLETEVALUE & " / " & (SERVERCOUNT) & " (" & Math.Round((((SERVERCOUNT) - COMPLETEVALUE) * 100 / SERVERCOUNT), 1) & " %)")
        End If
        READ_SQL("select count(*) as ERGEBNIS from result where SERVER = 6")
        SERVERCOUNT = ERGEBNIS
        If SERVERCOUNT > 0 Then
            READ_SQL("select count(*) as ERGEBNIS from result where SERVER = 6 and RACETIME like 'D%'")
            COMPLETEVALUE = ERGEBNIS
            FILETEMP = Replace(FILETEMP, "**QUOTE6**", "Server 6: " & (SERVERCOUNT) - COMPLETEVALUE & " / " & (SERVERCOUNT) & " (" & Math.Round((((SERVERCOUNT) - COMPLETEVALUE) * 100 / SERVERCOUNT), 1) & " %)")
        End If
        READ_SQL("select count(*) as ERGEBNIS from result where SERVER = 7")
        SERVERCOUNT = ERGEBNIS
        If SERVERCOUNT > 0 Then
            READ_SQL("select count(*) as ERGEBNIS from result where SERVER = 7 and RACETIME like 'D%'")
            COMPLETEVALUE = ERGEBNIS
            FILETEMP = Replace(FILETEMP, "**QUOTE7**", "Server 7: " & (SERVERCOUNT) - COMPLETEVALUE & " / " & (SERVERCOUNT) & " (" & Math.Round((((SERVERCOUNT) - COMPLETEVALUE) * 100 / SERVERCOUNT), 1) & " %)")
        End If
        READ_SQL("select count(*) as ERGEBNIS from result where SERVER = 8")
        SERVERCOUNT = ERGEBNIS
        If SERVERCOUNT > 0 Then
            READ_SQL("select count(*) as ERGEBNIS from result where SERVER = 8 and RACETIME like 'D%'")
            COMPLETEVALUE = ERGEBNIS
            FILETEMP = Replace(FILETEMP, "**QUOTE8**", "Server 8: " & (SERVERCOUNT) - COMPLETEVALUE & " / " & (SERVERCOUNT) & " (" & Math.Round((((SERVERCOUNT) - COMPLETEVALUE) * 100 / SERVERCOUNT), 1) & " %)")
        End If

        ' The earliest datum is inserted as it is, without HtmlText.
        READ_SQL("select min(datum) as ERGEBNIS from racelog")
        FILETEMP = Replace(FILETEMP, "**DATE**", ERGEBNIS)


        ' After the ascending sort on laptime, row 0 supplies the pole driver and the pole time.
        ' This needs at least one row in DGVq.
        DGVq.Sort(DGVq.Columns("laptime"), System.ComponentModel.ListSortDirection.Ascending)

        FILETEMP = Replace(FILETEMP, "**POLEPOSITION**", HtmlText(DGVq.Rows(0).Cells("Driver").Value))
        FILETEMP = Replace(FILETEMP, "**POLETIME**", DGVq.Rows(0).Cells("laptime").Value)

        ' DGV is sorted the same way, so its row 0 gives the fastest race lap.
        Me.DGV.Sort(Me.DGV.Columns("laptime"), System.ComponentModel.ListSortDirection.Ascending)

        FILETEMP = Replace(FILETEMP, "**FASTESTLAP**", HtmlText(DGV.Rows(0).Cells("Driver").Value))
        FILETEMP = Replace(FILETEMP, "**FASTESTLAPTIME**", DGV.Rows(0).Cells("laptime").Value)

        ' Example: 20 result rows with 3 D-times gives "17 / 20 sind angekommen (85 %)". The
        ' arrived count uses the ERGEBNIS value from this query.
        READ_SQL("select count(*) as ERGEBNIS from result where RACETIME like 'D%'")
        COMPLETEVALUE = ERGEBNIS
        FILETEMP = Replace(FILETEMP, "**DRIVERS**", CStr(DGVResult.RowCount - ERGEBNIS) & " / " & CStr(DGVResult.Rows.Count) & " sind angekommen (" & Math.Round((((DGVResult.RowCount - ERGEBNIS) * 100) / DGVResult.Rows.Count), 1) & " %)")


        ' Rows are written in POS order and appended straight after the header text, so the header
        ' template has to end where the table rows begin.
        DGVResult.Sort(DGVResult.Columns("POS"), System.ComponentModel.ListSortDirection.Ascending)

        For I = 0 To DGVResult.RowCount - 1
            ' Row colours alternate grey (even index) and white (odd index). A row whose serverpos
            ' is 1 is always gold, overriding the alternation.
            If I Mod 2 = 0 Then
                COLOR = "#D7D7D7"
            Else
                COLOR = "#ffffff"
            End If

            If DGVResult.Rows(I).Cells("serverpos").Value = 1 Then
                COLOR = "#FFCC33"
            End If

            FILETEMP &= "<TR BGCOLOR=" & COLOR & " >" & "  <TD nowrap " & "align = center >" & CInt(DGVResult.Rows(I).Cells("POS").Value) & "</TD>" & vbCrLf
            FILETEMP &= "<TD nowrap>" & HtmlText(DGVResult.Rows(I).Cells("Driver").Value) & "</TD>" & vbCrLf
            FILETEMP &= "<TD nowrap " & "align = center>" & DGVResult.Rows(I).Cells("LapsCalc").Value & "</TD>" & vbCrLf

            ' Only drivers who completed MAXRACELAPS laps show their race time. Everyone else
            ' shows "- " followed by difftext.
            If DGVResult.Rows(I).Cells("LapsCalc").Value = MAXRACELAPS Then
                FILETEMP &= "<TD nowrap " & "align = center>" & DGVResult.Rows(I).Cells("racetime").Value & "</TD>" & vbCrLf
            Else
                FILETEMP &= "<TD nowrap " & "align = center>- " & DGVResult.Rows(I).Cells("difftext").Value & "</TD>" & vbCrLf
            End If

            ' A racetime of exactly "DNF" shows DNF in this column. Otherwise it shows "+ "
            ' followed by racetimebrutto.
            If DGVResult.Rows(I).Cells("racetime").Value = "DNF" Then
                FILETEMP &= "<TD nowrap " & "align = center>" & " DNF " & "</TD>" & vbCrLf
            Else
                FILETEMP &= "<TD nowrap " & "align = center>+ " & DGVResult.Rows(I).Cells("racetimebrutto").Value & "</TD>" & vbCrLf
            End If

            FILETEMP &= "<TD nowrap " & "align = center>" & DGVResult.Rows(I).Cells("FastestLap").Value & "</TD>" & vbCrLf
            FILETEMP &= "<TD nowrap " & "align = center>" & DGVResult.Rows(I).Cells("fastestlappos").Value & "</TD>" & vbCrLf

            FILETEMP &= "<TD nowrap " & "align = center>" & DGVResult.Rows(I).Cells("fastestqualy").Value & "</TD>" & vbCrLf
            FILETEMP &= "<TD nowrap " & "align = center>" & DGVResult.Rows(I).Cells("qualylappos").Value & "</TD>" & vbCrLf

            FILETEMP &= "<TD nowrap " & "align = center>" & DGVResult.Rows(I).Cells("Server").Value & "</TD>" & vbCrLf
            FILETEMP &= "<TD nowrap " & "align = center>" & DGVResult.Rows(I).Cells("ServerPos").Value & "</TD>" & vbCrLf

            FILETEMP &= "<TD nowrap>" & HtmlText(DGVResult.Rows(I).Cells("model").Value) & "</TD>" & vbCrLf
            FILETEMP &= "<TD nowrap>" & HtmlText(DGVResult.Rows(I).Cells("skin").Value) & "</TD>" & vbCrLf
            FILETEMP &= "</TR>" & vbCrLf & vbCrLf
        Next

        ' The footer is appended after the last row and closes the table and page that the header
        ' opened.
        Dim filestream3 As New System.IO.FileStream(EXEPFAD + "\Templates\footer.txt", FileMode.Open)
        Dim streamreader3 As New System.IO.StreamReader(filestream3)
        While streamreader3.Peek <> -1
            FILETEMP &= streamreader3.ReadLine() & vbCrLf
        End While
        streamreader3.Close()
        READ_SQL("select min(datum) as ergebnis from racelog")
        ' Hyphens in the earliest datum become underscores before it is used as the file name
        ' prefix.
        ERGEBNIS = Replace(ERGEBNIS, "-", "_")

        Dim saveDate As Date = Nothing

        ' FileMode.Create overwrites a page written earlier for the same prefix.
        Dim filestream2 As New System.IO.FileStream(EXEPFAD + "\html\" + ERGEBNIS + "_Gesamt.html", FileMode.Create)
        Dim streamwriter1 As New System.IO.StreamWriter(filestream2)
        streamwriter1.Write(FILETEMP)
        streamwriter1.Close()
        ' The confirmation box with the file path appears only when chkAutomatisch is unchecked,
        ' so automatic runs are not interrupted.
        If chkAutomatisch.Checked = False Then
            MsgBox(EXEPFAD & "\html\" & ERGEBNIS & "_Gesamt.html", MsgBoxStyle.Information, "Datei erstellt:")
        End If


    End Sub


    ''' <summary>
    ''' Builds the gap table for one server. The header row has one "#n" column and one "-" column
    ''' per distinct driver, and each DGVGaps row becomes one lap line.
    ''' </summary>
    Private Sub HTML_GAPS(SERVER As String)
        TSLInfo.Text = "GAPS für Server " & SRVhtml & " wird generiert"
        Dim FILETEMP As String = ""
        Dim DOKUTEMP As String = ""

        ' Single quotes in SERVER are doubled so the value stays inside the SQL string literal.
        READ_SQL("SELECT Count(*) AS ERGEBNIS FROM (SELECT DISTINCT driver FROM racelog AS T where serveralias = '" & Replace(SERVER, "'", "''") & "')")

        FILETEMP = "<tr class='gaps_header'>" & vbNewLine
        FILETEMP &= "<td>&nbsp;Lap&nbsp;</td>" & vbNewLine

        ' Example: 3 distinct drivers give the header cells "Lap", "#1", "-", "#2", "-", "#3",
        ' "-", which matches the two cells per driver written for each lap.
        For I = 1 To CInt(ERGEBNIS)
            FILETEMP &= "<td>#" & I & "</td>" & vbNewLine & "<td>-</td>" & vbNewLine
        Next

        FILETEMP &= "</tr>" & vbNewLine & vbNewLine

        ' The grid row index x is written as the lap number, so row 0 appears as lap 0.
        For x = 0 To DGVGaps.RowCount - 1
            DOKUTEMP &= "<tr>" & vbNewLine
            DOKUTEMP &= "<td class='lap_number'>" & x & "</td>" & vbNewLine
            ' Column 0 is skipped. The grid is read in groups of three starting at column 1:
            ' column y gives the name cell and column y+2 the gap cell, and column y+1 is not
            ' output.
            For y = 1 To DGVGaps.ColumnCount - 1 Step 3
                DOKUTEMP &= "<td> " & HtmlText(DGVGaps.Rows(x).Cells(y).Value) & " </td>" & vbNewLine
                ' All spaces are removed from the gap value before it is wrapped in the gaps_time
                ' span.
                DOKUTEMP &= "<td><span class='gaps_time'> " & Replace(DGVGaps.Rows(x).Cells(y + 2).Value, " ", "") & " </span></td>" & vbNewLine
            Next
            DOKUTEMP &= "</tr> " & vbNewLine & vbNewLine
        Next

        Dim TEMPCONTENT As String = ""

        Dim filestream As New System.IO.FileStream(EXEPFAD + "\Templates\gaps.html", FileMode.Open)
        Dim streamreader As New System.IO.StreamReader(filestream)
        While streamreader.Peek <> -1
            TEMPCONTENT &= streamreader.ReadLine() & vbCrLf
        End While
        streamreader.Close()

        ' The generated header row and lap rows replace the two marker lines in the gaps.html
        ' template.
        TEMPCONTENT = Replace(TEMPCONTENT, "***GAPS HEADER***", FILETEMP)
        TEMPCONTENT = Replace(TEMPCONTENT, "***GAPS DATA***", DOKUTEMP)

        READ_SQL("select min(datum) as ergebnis from racelog")
        ERGEBNIS = Replace(ERGEBNIS, "-", "_")
        ' The file name uses the earliest datum with hyphens turned into underscores, plus
        ' SRVhtml. FileMode.Create overwrites any earlier file with that name.
        Dim filestream2 As New System.IO.FileStream(EXEPFAD & "\html\" & ERGEBNIS & "_Gaps_Server_" & SRVhtml & ".html", FileMode.Create)
        Dim streamwriter As New System.IO.StreamWriter(filestream2)
        streamwriter.Write(TEMPCONTENT)
        streamwriter.Close()
    End Sub

End Class
