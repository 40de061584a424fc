' Stand-in for the league's web service and the update servers (not reachable here), on port 80.
'   /json/laps.php?func=getlaps&from=...&to=...&serveralias=(1,3)  the laps of laps/<host>.json in that
'                                                                  time range and on those servers
'   /events/Updates/<datei>                                        the file from updates/
' The first argument is the stubs folder.
Imports System.Net
Imports Newtonsoft.Json.Linq

''' <summary>
''' Serves one request at a time in an endless loop: laps.php filters the laps in the host's JSON
''' file by an ordinal comparison of timestamps and by server list, and any other path or error
''' gives 404.
''' </summary>
Module WebServer
    Sub Main(ByVal args As String())
        Dim ordner As String = args(0)
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://*:80/")
        listener.Start()
        While True
            Dim ctx = listener.GetContext()
            Dim antwort As Byte() = Nothing
            Try
                Dim pfad = ctx.Request.Url.AbsolutePath
                If pfad = "/json/laps.php" Then
                    antwort = Text.Encoding.UTF8.GetBytes(Runden(Path.Combine(ordner, "laps", ctx.Request.Url.Host & ".json"), ctx.Request.QueryString))
                ElseIf pfad.StartsWith("/events/Updates/") Then
                    antwort = File.ReadAllBytes(Path.Combine(ordner, "updates", Path.GetFileName(pfad)))
                End If
            Catch ex As Exception
                antwort = Nothing
            End Try
            If antwort Is Nothing Then
                ctx.Response.StatusCode = 404
            Else
                ctx.Response.ContentLength64 = antwort.Length
                ctx.Response.OutputStream.Write(antwort, 0, antwort.Length)
            End If
            ctx.Response.Close()
        End While
    End Sub

    Function Runden(ByVal datei As String, ByVal abfrage As Specialized.NameValueCollection) As String
        Dim von = abfrage("from"), bis = abfrage("to")
        Dim server = abfrage("serveralias").Trim("("c, ")"c).Split(","c)
        Dim log = JObject.Parse(File.ReadAllText(datei))
        Dim treffer = log("laps").Where(Function(l)
                                            Dim zeit = CStr(l("laptimestamp")).Substring(0, 16)
                                            Return String.CompareOrdinal(zeit, von) >= 0 AndAlso String.CompareOrdinal(zeit, bis) <= 0 AndAlso server.Contains(CStr(l("serveralias")))
                                        End Function)
        Return New JObject(New JProperty("laps", New JArray(treffer))).ToString()
    End Function
End Module
