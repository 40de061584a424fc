''' <summary>
''' Fills the main form's shared ToolTip component TT1 with German hover hints, one SetToolTip call
''' for each of sixteen controls. The hints cover the log-file download settings, the server and
''' driver filters of the qualifying and race grids, and the three ways of deleting laps.
''' </summary>
Module ToolTips
    ''' <summary>
    ''' Uses the default instance of frmAssettoMain, so its controls must exist before this runs.
    ''' Calling it again replaces the earlier texts.
    ''' </summary>
    Public Sub SET_TOOLTIPS()
        ' The hint asks the user to enter the download conditions before the log file is fetched.
        frmAssettoMain.TT1.SetToolTip(frmAssettoMain.GroupBox4, "Rahmenbedingungen zum Download des Logfiles müssen eingegeben werden")
        ' vbCrLf splits the hint over two lines.
        frmAssettoMain.TT1.SetToolTip(frmAssettoMain.Button6, "Logfile wird erstellt und als tmp.txt in ...\logfiles gespeichert" & vbCrLf & _
                                      "Das Browserfenster öffnet sich nur zur Kontrolle. Wenn Automatik aktiviert ist öffnet sich das Browserfenster nicht!)")
        ' Warns that the log file stays incomplete unless every event server used is ticked.
        frmAssettoMain.TT1.SetToolTip(frmAssettoMain.GroupBox5, "Die benutzten Eventserver müssen markiert werden, sonst ist das Logfile unvollständig")
        ' The two server radio buttons name the colour used to mark each server for an event:
        ' black here, green on the next line.
        frmAssettoMain.TT1.SetToolTip(frmAssettoMain.rbZENMETOR, "Für ein Event auf Schwarz markieren")
        frmAssettoMain.TT1.SetToolTip(frmAssettoMain.rbABB, "Für ein Event auf Grün markieren")
        frmAssettoMain.TT1.SetToolTip(frmAssettoMain.txtaddressstring, "Diese Adresse wird zum Download des Logfiles benutzt")
        ' Tells the user that with automatic mode on, the evaluations and the HTML files are
        ' produced without any further click.
        frmAssettoMain.TT1.SetToolTip(frmAssettoMain.chkAutomatisch, "Die Auswertungen UND die html Dateien werden vollautomatisch erstellt, kein weiterer Klick ist nötig!")
        frmAssettoMain.TT1.SetToolTip(frmAssettoMain.DGVq, "Die Qualyrunden werden hier angezeigt")
        frmAssettoMain.TT1.SetToolTip(frmAssettoMain.DGV, "Die Rennrunden werden hier angezeigt")
        ' GroupBox1 and GroupBox2 share the same text, one for each grid's server filter.
        frmAssettoMain.TT1.SetToolTip(frmAssettoMain.GroupBox1, "Nur ausgewählten Server werden angezeigt")
        ' rbRunde, rbFahrer and rbStrecke choose what btLöschenLaps deletes: the selected laps,
        ' all laps of the selected driver, or all laps of the selected track.
        frmAssettoMain.TT1.SetToolTip(frmAssettoMain.rbRunde, "Selektierte Rennrunden können gelöscht werden! Mehrfachauswahl ist möglich!")
        frmAssettoMain.TT1.SetToolTip(frmAssettoMain.rbFahrer, "Alle Runden des im Rennrundengrid selektierten Fahrers werden gelöscht")
        frmAssettoMain.TT1.SetToolTip(frmAssettoMain.rbStrecke, "Alle Runden der im Rennrundengrid selektierten Strecke werden gelöscht")
        frmAssettoMain.TT1.SetToolTip(frmAssettoMain.btLöschenLaps, "Der gewählte Löschvorgang wird durchgeführt!" & vbCrLf & "Jeder Datensatz muss mit 'Ok' bestätigt werden")
        frmAssettoMain.TT1.SetToolTip(frmAssettoMain.cbDriver, "Filtert die Anzeige nach dem ausgewählten Fahrer")
        frmAssettoMain.TT1.SetToolTip(frmAssettoMain.GroupBox2, "Nur ausgewählten Server werden angezeigt")
    End Sub
End Module
