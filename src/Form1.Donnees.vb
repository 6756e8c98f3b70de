' Holds the main form's shared data: the status-bar prompts, fixed-size arrays of result and trace
' records, an XML document and a magnifier process. The constructor shows the idle prompt and
' gives every TraceCompl entry a black pen. DefAM switches the prompt and explains the mouse
' buttons. Closing the form stops the magnifier process and deletes its executable.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prompts shown in ToolStripStatusLabel1. Etat0 is the idle prompt set at startup, and DefAM
    ''' switches to Etat2.
    ''' </summary>
    Public Etat0 As String = "En attente de commande"
    Private Etat1 As String = "Choisir l'image du système à étudier"
    Private Etat2 As String = "Localiser un point particulier"
    Private Etat3 As String = "Glisser, puis relacher le bouton pour déposer ce point"
    Public Etat4 As String = "Cliquer pour valider la direction"
    Private Etat5 As String = "Localiser un point"
    Private Etat6 As String = "Situer un premier point de passage"
    Private Etat7 As String = "Situer un second point de passage"
    Private Etat8 As String = "Choisir une droite ou une vitesse"
    Private Etat9 As String = "Choisir un point de départ du vecteur"
    Private Etat10 As String = "Orienter et diriger ce vecteur"
    Private Etat12 As String = "Donner un module au vecteur"
    Private Etat11 As String = "Sélectionner un vecteur existant"
    Private Etat13 As String = "Sélectionner un point de départ"
    Private Etat14 As String = "Sélectionner un point d'arriver"
    Private Etat15 As String = "Sélectionner une première vitesse ou droite"
    Private Etat16 As String = "Sélectionner une seconde vitesse ou droite"
    Public Etat17 As String = "Choisir un vecteur à associer"
    Public Etat18 As String = "Choisir un centre"
    Public Etat19 As String = "Placer le cercle"
  
    ''' <summary>
    ''' VB bounds are upper indexes, so (10) gives 11 slots (0 to 10) and (100) gives 101 slots.
    ''' </summary>
    Public ListeResult(10) As MemoResult
    Public Trace(10) As MemoTrace
    Public TraceCompl(100) As MemoComple

    Public ModuleTheo(10) As String
    Public TraceM(10) As MemoTrace
    Public TraceComplM(100) As MemoComple

    Public TraceM2(10) As MemoTrace
    Public TracecomplM2(100) As MemoComple

    Public ListeResultC(10) As MemoResult
    Public TraceC(10) As MemoTrace
    Public TraceComplC(100) As MemoComple

    Public oXMLDoc As New Xml.XmlDocument
    ''' <summary>
    ''' Created unstarted here; the closing handler stops it.
    ''' </summary>
    Private ploupe As New Process

    Public Sub New()
        InitializeComponent()
        ' InitializeComponent must run first, because before it the status label does not exist
        ' yet.
        Me.ToolStripStatusLabel1.Text = Me.Etat0
        ' The loop covers each of TraceCompl's 101 slots. Only TraceCompl gets a default black
        ' pen; the M, M2 and C arrays keep their declared values.
        For j = 0 To 100
            Me.TraceCompl(j).coul = System.Drawing.Pens.Black
        Next j

    End Sub

    ''' <summary>
    ''' Only updates the prompt and shows the instructions; it changes no other state.
    ''' </summary>
    Public Sub DefAM()
        Me.ToolStripStatusLabel1.Text = Me.Etat2
        MsgBox("> Clic gauche : création d'un point particulier connu" + vbNewLine + "> Clic droit : arrêter la création", MsgBoxStyle.Information, "Sélection des points d'application des actions mécaniques :")
    End Sub

#Region "Gestion de la fermeture du programme"
    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Kill throws on a magnifier that was never started or has already ended; the error is
            ' swallowed, so closing always goes on, and the file is deleted all the same below.
            ploupe.Kill()
            ' Waits until the killed magnifier has ended, so its file is no longer in use.
            ploupe.WaitForExit(5000)
        Catch ex As Exception
        End Try
        Try
            ' Any failure here, such as the file being absent or still locked, is ignored so that
            ' closing goes on.
            My.Computer.FileSystem.DeleteFile(My.Application.Info.DirectoryPath + "\LoupeCurseur.exe")
        Catch ex As Exception
        End Try

    End Sub

#End Region

End Class
