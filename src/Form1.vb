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
            ' ContextMenuStrip1 is constructed with this container, so disposing the container
            ' here also disposes that menu strip, along with any other component registered in it.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Sans image")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Image du système", New System.Windows.Forms.TreeNode() {TreeNode1})
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Bilan des vitesses")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Résolution")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Tracés complémentaires")
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.TrackBar2 = New System.Windows.Forms.TrackBar()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.NouveuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OuvrirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnregistrerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalyserLeBAMEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChargerUneImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PositionnerLimageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FaireLeBilanDesActionsExtérieuresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AssocierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomCurseurToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalyserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalyserLeBilanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalyserLeRésultatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuProfToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DébloquerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComparerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComparerLeCorrToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CorrigerLeBAMEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangerLeMotDePasseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 718)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1184, 22)
        Me.StatusStrip1.TabIndex = 0
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(130, 17)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Images|*.jpg;*.jpeg;*.png;*.bmp;*.gif;*.tif;*.tiff|Tous les fichiers|*.*"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.TreeView1)
        Me.GroupBox1.Location = New System.Drawing.Point(914, 30)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(262, 250)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Etude"
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Name = "TreeView1"
        TreeNode1.Name = "Sans image"
        TreeNode1.Text = "Sans image"
        TreeNode2.Name = "Image du système"
        TreeNode2.Text = "Image du système"
        TreeNode3.Name = "Bilan des vitesses"
        TreeNode3.Text = "Bilan des vitesses"
        TreeNode4.Name = "Résolution"
        TreeNode4.Text = "Résolution"
        TreeNode5.Name = "Tracés complémentaires"
        TreeNode5.Text = "Tracés complémentaires"
        Me.TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode2, TreeNode3, TreeNode4, TreeNode5})
        Me.TreeView1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(914, 288)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Echelle des vitesses"
        '
        'TrackBar1
        '
        Me.TrackBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrackBar1.LargeChange = 100
        Me.TrackBar1.Location = New System.Drawing.Point(914, 304)
        Me.TrackBar1.Maximum = 10000
        Me.TrackBar1.Minimum = 1
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(262, 45)
        Me.TrackBar1.SmallChange = 10
        Me.TrackBar1.TabIndex = 3
        Me.TrackBar1.TickFrequency = 1000
        Me.TrackBar1.Value = 1000
        '
        'TrackBar2
        '
        Me.TrackBar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrackBar2.Location = New System.Drawing.Point(914, 346)
        Me.TrackBar2.Maximum = 40
        Me.TrackBar2.Name = "TrackBar2"
        Me.TrackBar2.Size = New System.Drawing.Size(262, 45)
        Me.TrackBar2.TabIndex = 4
        Me.TrackBar2.TickFrequency = 5
        Me.TrackBar2.Value = 30
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.Button5)
        Me.GroupBox2.Controls.Add(Me.Button3)
        Me.GroupBox2.Controls.Add(Me.Button4)
        Me.GroupBox2.Controls.Add(Me.Button7)
        Me.GroupBox2.Controls.Add(Me.Button8)
        Me.GroupBox2.Controls.Add(Me.Button11)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Location = New System.Drawing.Point(914, 392)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(262, 200)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tracés complémentaires"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(6, 19)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(122, 23)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "Point"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(134, 19)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(122, 23)
        Me.Button5.TabIndex = 1
        Me.Button5.Text = "Droite"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(6, 48)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(122, 23)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Perpendiculaire"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(134, 48)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(122, 23)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "Vecteur (module)"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(6, 77)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(122, 23)
        Me.Button7.TabIndex = 4
        Me.Button7.Text = "Copier un vecteur"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(134, 77)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(122, 23)
        Me.Button8.TabIndex = 5
        Me.Button8.Text = "Vecteur (longueur)"
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(6, 106)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(122, 23)
        Me.Button11.TabIndex = 6
        Me.Button11.Text = "Cercle"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.TextBox1)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Button6)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 135)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(250, 50)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Module du vecteur"
        Me.GroupBox3.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "V ="
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(36, 19)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(90, 20)
        Me.TextBox1.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(132, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "m.s-1"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(184, 17)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(60, 23)
        Me.Button6.TabIndex = 3
        Me.Button6.Text = "OK"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.Button9)
        Me.GroupBox4.Controls.Add(Me.Button10)
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Controls.Add(Me.Button13)
        Me.GroupBox4.Controls.Add(Me.Button14)
        Me.GroupBox4.Controls.Add(Me.Button12)
        Me.GroupBox4.Location = New System.Drawing.Point(914, 598)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(262, 112)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Document"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(6, 19)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(122, 23)
        Me.Button9.TabIndex = 0
        Me.Button9.Text = "Nouveau"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(134, 19)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(122, 23)
        Me.Button10.TabIndex = 1
        Me.Button10.Text = "Ouvrir"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(6, 48)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(122, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Enregistrer"
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(134, 48)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(122, 23)
        Me.Button13.TabIndex = 3
        Me.Button13.Text = "Imprimer"
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(6, 77)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(122, 23)
        Me.Button14.TabIndex = 4
        Me.Button14.Text = "Positionner l'image"
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(134, 77)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(122, 23)
        Me.Button12.TabIndex = 5
        Me.Button12.Text = "Zoom curseur"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NouveuToolStripMenuItem, Me.OuvrirToolStripMenuItem, Me.EnregistrerToolStripMenuItem, Me.ImprimerToolStripMenuItem, Me.AnalyserLeBAMEToolStripMenuItem, Me.AnalyserToolStripMenuItem, Me.MenuProfToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1184, 24)
        Me.MenuStrip1.TabIndex = 7
        '
        'NouveuToolStripMenuItem
        '
        Me.NouveuToolStripMenuItem.Name = "NouveuToolStripMenuItem"
        Me.NouveuToolStripMenuItem.Text = "Nouveau"
        '
        'OuvrirToolStripMenuItem
        '
        Me.OuvrirToolStripMenuItem.Name = "OuvrirToolStripMenuItem"
        Me.OuvrirToolStripMenuItem.Text = "Ouvrir"
        '
        'EnregistrerToolStripMenuItem
        '
        Me.EnregistrerToolStripMenuItem.Name = "EnregistrerToolStripMenuItem"
        Me.EnregistrerToolStripMenuItem.Text = "Enregistrer"
        '
        'ImprimerToolStripMenuItem
        '
        Me.ImprimerToolStripMenuItem.Name = "ImprimerToolStripMenuItem"
        Me.ImprimerToolStripMenuItem.Text = "Imprimer"
        '
        'AnalyserLeBAMEToolStripMenuItem
        '
        Me.AnalyserLeBAMEToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChargerUneImageToolStripMenuItem, Me.PositionnerLimageToolStripMenuItem, Me.FaireLeBilanDesActionsExtérieuresToolStripMenuItem, Me.AssocierToolStripMenuItem, Me.ZoomCurseurToolStripMenuItem})
        Me.AnalyserLeBAMEToolStripMenuItem.Name = "AnalyserLeBAMEToolStripMenuItem"
        Me.AnalyserLeBAMEToolStripMenuItem.Text = "Etude du BAME"
        '
        'ChargerUneImageToolStripMenuItem
        '
        Me.ChargerUneImageToolStripMenuItem.Name = "ChargerUneImageToolStripMenuItem"
        Me.ChargerUneImageToolStripMenuItem.Text = "Charger une image"
        '
        'PositionnerLimageToolStripMenuItem
        '
        Me.PositionnerLimageToolStripMenuItem.Name = "PositionnerLimageToolStripMenuItem"
        Me.PositionnerLimageToolStripMenuItem.Text = "Positionner l'image"
        '
        'FaireLeBilanDesActionsExtérieuresToolStripMenuItem
        '
        Me.FaireLeBilanDesActionsExtérieuresToolStripMenuItem.Name = "FaireLeBilanDesActionsExtérieuresToolStripMenuItem"
        Me.FaireLeBilanDesActionsExtérieuresToolStripMenuItem.Text = "Faire le bilan des actions extérieures"
        '
        'AssocierToolStripMenuItem
        '
        Me.AssocierToolStripMenuItem.Name = "AssocierToolStripMenuItem"
        Me.AssocierToolStripMenuItem.Text = "Associer"
        '
        'ZoomCurseurToolStripMenuItem
        '
        Me.ZoomCurseurToolStripMenuItem.Name = "ZoomCurseurToolStripMenuItem"
        Me.ZoomCurseurToolStripMenuItem.Text = "Zoom curseur"
        '
        'AnalyserToolStripMenuItem
        '
        Me.AnalyserToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnalyserLeBilanToolStripMenuItem, Me.AnalyserLeRésultatToolStripMenuItem})
        Me.AnalyserToolStripMenuItem.Name = "AnalyserToolStripMenuItem"
        Me.AnalyserToolStripMenuItem.Text = "Analyser"
        '
        'AnalyserLeBilanToolStripMenuItem
        '
        Me.AnalyserLeBilanToolStripMenuItem.Name = "AnalyserLeBilanToolStripMenuItem"
        Me.AnalyserLeBilanToolStripMenuItem.Text = "Analyser le bilan"
        '
        'AnalyserLeRésultatToolStripMenuItem
        '
        Me.AnalyserLeRésultatToolStripMenuItem.Name = "AnalyserLeRésultatToolStripMenuItem"
        Me.AnalyserLeRésultatToolStripMenuItem.Text = "Analyser le résultat"
        '
        'MenuProfToolStripMenuItem
        '
        Me.MenuProfToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DébloquerToolStripMenuItem, Me.ComparerToolStripMenuItem, Me.ComparerLeCorrToolStripMenuItem, Me.CorrigerLeBAMEToolStripMenuItem, Me.ChangerLeMotDePasseToolStripMenuItem})
        Me.MenuProfToolStripMenuItem.Name = "MenuProfToolStripMenuItem"
        Me.MenuProfToolStripMenuItem.Text = "Menu prof"
        '
        'DébloquerToolStripMenuItem
        '
        Me.DébloquerToolStripMenuItem.Name = "DébloquerToolStripMenuItem"
        Me.DébloquerToolStripMenuItem.Text = "Débloquer"
        '
        'ComparerToolStripMenuItem
        '
        Me.ComparerToolStripMenuItem.Name = "ComparerToolStripMenuItem"
        Me.ComparerToolStripMenuItem.Text = "Comparer"
        '
        'ComparerLeCorrToolStripMenuItem
        '
        Me.ComparerLeCorrToolStripMenuItem.Name = "ComparerLeCorrToolStripMenuItem"
        Me.ComparerLeCorrToolStripMenuItem.Text = "Comparer le corrigé"
        '
        'CorrigerLeBAMEToolStripMenuItem
        '
        Me.CorrigerLeBAMEToolStripMenuItem.Name = "CorrigerLeBAMEToolStripMenuItem"
        Me.CorrigerLeBAMEToolStripMenuItem.Text = "Corriger le BAME"
        '
        'ChangerLeMotDePasseToolStripMenuItem
        '
        Me.ChangerLeMotDePasseToolStripMenuItem.Name = "ChangerLeMotDePasseToolStripMenuItem"
        Me.ChangerLeMotDePasseToolStripMenuItem.Text = "Changer le mot de passe"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "xml"
        Me.SaveFileDialog1.Filter = "Etude CineGraph (*.xml)|*.xml"
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.DefaultExt = "xml"
        Me.OpenFileDialog2.Filter = "Etude CineGraph (*.xml)|*.xml"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1184, 740)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TrackBar1)
        Me.Controls.Add(Me.TrackBar2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "CineGraph"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


    ''' <summary>
    ''' Methods declared with Handles on these WithEvents fields are attached to whatever instance
    ''' the field holds. Assigning a new control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    ''' <summary>
    ''' The filter limits the picker to common raster image extensions, with a second "Tous les
    ''' fichiers" entry that shows every file.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' TreeView1 fills GroupBox1 and starts with four root nodes, and only the first root has a
    ''' child. Each node's Name equals its Text, so a lookup by key such as Nodes("Résolution")
    ''' finds the node whose caption is shown.
    ''' </summary>
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' TrackBar1 runs from 1 to 10000 and starts at 1000. Because Minimum is 1, its Value never
    ''' reaches zero. Arrow keys move it by 10 and PageUp or PageDown by 100.
    ''' </summary>
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    ''' <summary>
    ''' GroupBox3 starts hidden, so TextBox1 and Button6 inside it cannot be reached by the user
    ''' until code sets Visible to True.
    ''' </summary>
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextBox1 accepts any text, because the designer sets no input restriction, so any numeric
    ''' use of its contents must parse them first.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents AnalyserLeBAMEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnalyserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' SaveFileDialog1 and OpenFileDialog2 share the same XML filter and default extension. A name
    ''' typed without an extension therefore gets ".xml" appended.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuProfToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DébloquerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComparerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComparerLeCorrToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CorrigerLeBAMEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    ''' <summary>
    ''' PrintDialog1.Document points at PrintDocument1, so printer and page choices made in the
    ''' dialog go straight into that document's settings.
    ''' </summary>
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
    ''' <summary>
    ''' TrackBar2 keeps the default Minimum of 0, so unlike TrackBar1 its Value can be zero. It
    ''' ranges from 0 to 40 and starts at 30.
    ''' </summary>
    Friend WithEvents TrackBar2 As System.Windows.Forms.TrackBar
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    ''' <summary>
    ''' Several menu items and GroupBox4 buttons show the same caption, such as "Zoom curseur". They
    ''' are still separate controls, and each raises its own Click event.
    ''' </summary>
    Friend WithEvents ZoomCurseurToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnalyserLeBilanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
#End Region

    ''' <summary>
    ''' None of these fields has an initializer. Each Integer starts at 0, and each reference,
    ''' including TraceAccro, vecteurTMP and oXMLRacine, starts as Nothing until code assigns it.
    ''' </summary>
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
    ''' <summary>
    ''' Because it is typed Object, this field can hold any value. A value type stored here is
    ''' boxed, so reading it back needs a conversion.
    ''' </summary>
    Public vntLiaison As Object
    ''' <summary>
    ''' Boolean fields start as False, so the form runs outside this mode until code sets the flag.
    ''' </summary>
    Public ModeProf As Boolean
    ''' <summary>
    ''' Both strings start as Nothing. In VB the = operator and Len treat Nothing like a zero-length
    ''' string, but instance members such as .Length throw on it.
    ''' </summary>
    Private texteReso As String
    Private rapport As String
    ''' <summary>
    ''' Like ModeProf, these flags start as False.
    ''' </summary>
    Private rapporteleve As Boolean
    Private possec As Boolean
    Public ValZoom As Integer
    Private anciencompteurPT As Integer
    Private anciencompteurTC As Integer
    ''' <summary>
    ''' ValZoom, valzoom2, valzoomc and valzoominit are separate fields that all start at 0. Setting
    ''' one does not change the others.
    ''' </summary>
    Public valzoominit As Integer
    ''' <summary>
    ''' Alias ShellExecuteA binds the ANSI entry point, so every String argument is marshalled as
    ''' ANSI text. A return value above 32 means the shell accepted the request; 32 or less is an
    ''' error code.
    ''' </summary>
    Private Declare Function shellexecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameter As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

End Class
