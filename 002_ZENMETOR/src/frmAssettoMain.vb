' Declares the designer half of the main form: the controls it holds, the form-level state its
' other methods share, a constructor and a disposal override. Control fields are declared
' WithEvents, so any handler with a matching Handles clause attaches when the field is assigned.
' The private fields below them carry values between calls. Their defaults come from their
' initializers or from the language: Nothing for strings, zero for numbers and DateTime.MinValue
' for STARTZEIT. The constructor must build the controls before anything touches them, and Dispose
' releases the components container before passing on to the base form.
Imports System.Data.SqlClient
Imports System.Security
Imports System.Net
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAssettoMain
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These are Friend rather than Private, so other code in the same assembly can reach the
    ''' controls. Each stays Nothing until InitializeComponent assigns it, and reassigning a
    ''' WithEvents field moves its Handles-bound handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents DGVQualification As System.Windows.Forms.DataGridView
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents DGVGaps As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSAnalyseStart As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSLogLesen As System.Windows.Forms.ToolStripButton
    Friend WithEvents AnzeigeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZeigeButtonsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSLLogfile As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSClearAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ResultGesamtToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GridEinfachToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GridKomplettToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TT1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents DGVTraining As System.Windows.Forms.DataGridView
    Friend WithEvents chkTraining As System.Windows.Forms.CheckBox
    Friend WithEvents DebugToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SummenOvertakesAuf0SetzenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SummenLapsLedAuf0SetzenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents pChart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents chkAutomatisch As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents btReadFile As System.Windows.Forms.Button
    Friend WithEvents btResult As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents btGroup As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents btCalculatePos As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btDifferenz As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents AdressStringAnzeigenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZeigeIncidentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolbarAktivierenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents gChart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents btUpload As System.Windows.Forms.Button
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents txtFTPOrdner As System.Windows.Forms.TextBox
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents rbSerienevent As System.Windows.Forms.RadioButton
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents rbWochenevent As System.Windows.Forms.RadioButton
    Friend WithEvents rbSpontan As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Button12 As System.Windows.Forms.Button

    ''' <summary>
    ''' Form-level strings that start as Nothing; because they are fields rather than locals, a
    ''' value set by one method stays visible to every later call until it is overwritten.
    ''' </summary>
    Private timestamp As String
    Private trackname As String
    Private driver As String
    Private model As String
    Private skin As String
    Private lapnumber As String
    Private laptime As String
    Private sessiontype As String
    Private serveralias As String
    ''' <summary>
    ''' Field initializers run before the constructor body, so this path is computed once per form
    ''' instance from whatever modVariablen.EXEPFAD holds at that moment, and later changes to
    ''' EXEPFAD do not move it. For example, with EXEPFAD = "C:\App" the path becomes
    ''' "C:\App\logfiles\tmp.txt".
    ''' </summary>
    Private LOGDATEI As String = modVariablen.EXEPFAD & "\logfiles\tmp.txt"
    Private TMP As String = String.Empty
    ''' <summary>
    ''' The year segment is taken from Date.Now when the form is constructed, so a form left open
    ''' across New Year keeps the earlier year's folder.
    ''' </summary>
    Private sServer As String = "ftp://ftp.example/" & Date.Now.Year & "/Wochenevents/"
    Private TXT As String
    Private AbZeichen As String
    Private BisZeichen As String
    ''' <summary>
    ''' Long rather than Integer; both start at 0.
    ''' </summary>
    Private Pos1 As Long
    Private Pos2 As Long
    Private datum As String
    Private SRVhtml As String = "0"
    Private USER As String = "ftpuser"
    Private PASS As String = "<FTP_PASSWORD>"
    ''' <summary>
    ''' None of these has an initializer, so until assigned they read as 0, 0.0, Nothing or
    ''' DateTime.MinValue rather than raising an error.
    ''' </summary>
    Private MAXRACELAPS As Integer
    Private LAST_LAP_WINNER As Double
    Private MINRACETIME As Double
    Private Referenzzeit As String
    Private idRace As Integer
    Private idQualy As Integer
    Private idTrain As Integer
    Private STARTZEIT As DateTime
    ''' <summary>
    ''' The explicit 0 equals the Integer default and only makes the starting count visible.
    ''' </summary>
    Private COUNT_DS As Integer = 0
    Private INCIDENTS As String = ""
    ''' <summary>
    ''' Five parallel groups of eight numbered fields (S, Stime, SDate, LS, ID); the strings start
    ''' as Nothing and LS1–LS8 and ID1–ID8 start at 0.
    ''' </summary>
    Private S1 As String
    Private S2 As String
    Private S3 As String
    Private S4 As String
    Private S5 As String
    Private S6 As String
    Private S7 As String
    Private S8 As String
    Private S1time As String
    Private S2time As String
    Private S3time As String
    Private S4time As String
    Private S5time As String
    Private S6time As String
    Private S7time As String
    Private S8time As String
    Private S1Date As String
    Private S2Date As String
    Private S3Date As String
    Private S4Date As String
    Private S5Date As String
    Private S6Date As String
    Private S7Date As String
    Private S8Date As String
    Private LS1 As Integer
    Private LS2 As Integer
    Private LS3 As Integer
    Private LS4 As Integer
    Private LS5 As Integer
    Private LS6 As Integer
    Private LS7 As Integer
    Private LS8 As Integer
    Private ID1 As Integer
    Private ID2 As Integer
    Private ID3 As Integer
    Private ID4 As Integer
    Private ID5 As Integer
    Private ID6 As Integer
    Private ID7 As Integer
    Private ID8 As Integer

    ''' <summary>
    ''' InitializeComponent must run before any code uses a control field, because those fields are
    ''' Nothing until it returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure MyBase.Dispose still runs if disposing the container throws,
        ' so the base form's resources are released either way.
        Try
            ' When disposing is False the call comes from the finalizer, where other managed
            ' objects may already be gone, so the container is left alone. The Nothing check
            ' covers a form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
