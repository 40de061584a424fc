' Adds a web client field whose events the main form can handle, and a routine that builds a JSON
' serializer and a JSON text reader over a fixed string.
Imports System
Imports System.Data.SqlTypes
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization
Imports System.Windows.Forms.DataVisualization.Charting

Imports Newtonsoft
Imports Newtonsoft.Json

Partial Public Class frmAssettoMain
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    ''' <summary>
    ''' WithEvents lets methods of this form handle the client's events through Handles clauses.
    ''' </summary>
    Private WithEvents Upload As System.Net.WebClient
#End Region

    Private Sub TEST()
        Dim reader As Newtonsoft.Json.JsonTextReader
        Dim serializer As New Newtonsoft.Json.JsonSerializer()
        ' Creating the reader only wraps the string; no JSON is read until Read is called.
        reader = New Newtonsoft.Json.JsonTextReader(New System.IO.StringReader("jhgjg"))
    End Sub

End Class
