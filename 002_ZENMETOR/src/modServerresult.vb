''' <summary>
''' Turns a count of seconds into text shaped "00:mm:ss.fraction" by splitting the rounded seconds
''' on a comma decimal separator.
''' </summary>
Module modServerresult
    Public Function stime(ByVal x As Double) As String
        Dim teil() As String
        Dim h, dh, min, sec As Double
        Dim s, s1, s2, s3, ss As String

        h = Int(x / 3600)
        x = x - h * 3600
        min = Int(x / 60)
        x = x - min * 60
        s = Math.Round(x, 3)
        ss = s
        ' With a comma culture, 3725.5 gives min 2 and s "5,5", so "00:02:05.5"; whole hours are
        ' removed and printed as "00".
        teil = ss.Split(",")

        If Len(teil(0)) = 1 Then s2 = "0" & teil(0) Else s2 = teil(0)

        x = Math.Round(x, 3)

        s1 = "00"

        s3 = min

        If Len(s3) = 1 Then s3 = "0" & s3

        Dim nachkomma As String = "0"
        If teil.Length > 1 Then nachkomma = teil(1)

        stime = s1 & ":" & s3 & ":" & s2 & "." & nachkomma

    End Function
End Module
