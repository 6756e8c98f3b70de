Imports System.Security.Cryptography
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Xml
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is False when running from a finalizer. In that case other managed
        ' objects may already be finalized, so the container is only touched on an explicit
        ' Dispose.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs last and always runs, even when there is no container, so the form's
        ' own handle and child controls are still released.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' This can stay Nothing when no component is ever added, which is why Dispose checks it first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Methods declared with Handles on these WithEvents fields are attached to whatever instance
    ''' the field holds. Assigning a new control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents AnalyserLeBAMEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnalyserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuProfToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DébloquerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComparerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComparerLeCorrToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CorrigerLeBAMEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ChargerUneImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FaireLeBilanDesActionsExtérieuresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AssocierToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnalyserLeRésultatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangerLeMotDePasseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents EnregistrerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OuvrirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImprimerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NouveuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PositionnerLimageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrackBar2 As System.Windows.Forms.TrackBar
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents ZoomCurseurToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnalyserLeBilanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
#End Region

    Public compteurTC As Integer
    Public compteurPT As Integer
    Public compteurTCM As Integer
    Public compteurPTM As Integer
    Public MemoVscroll As Integer
    Public MemoHscroll As Integer
    Public valzoom2 As Integer
    Public compteurTCC As Integer
    Public compteurPTC As Integer
    Public deltaxc As Integer
    Public deltayc As Integer
    Public valzoomc As Integer
    Public TraceAccro As MemoAccroche
    Public TraceAccro2 As MemoAccroche
    Public vecteurTMP As vect
    Private intersec As Coord
    Public oXMLRacine As System.Xml.XmlNode
    Public vntLiaison As Object
    ''' <summary>
    ''' Boolean fields start as False, so the form runs outside this mode until code sets the flag.
    ''' </summary>
    Public ModeProf As Boolean
    Private texteReso As String
    Private rapport As String
    Private rapporteleve As Boolean
    Private possec As Boolean
    Public ValZoom As Integer
    Private anciencompteurPT As Integer
    Private anciencompteurTC As Integer
    Public valzoominit As Integer
    ''' <summary>
    ''' Alias ShellExecuteA binds the ANSI entry point, so every String argument is marshalled as
    ''' ANSI text. A return value above 32 means the shell accepted the request; 32 or less is an
    ''' error code.
    ''' </summary>
    Private Declare Function shellexecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameter As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

End Class
