<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHORLODEL
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("HORLODEL")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHORLODEL))
        Me.tvScript = New System.Windows.Forms.TreeView()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TxtTemps = New System.Windows.Forms.TextBox()
        Me.LblTemps = New System.Windows.Forms.Label()
        Me.lblFichier = New System.Windows.Forms.Label()
        Me.TxtFichier = New System.Windows.Forms.TextBox()
        Me.cmbR = New System.Windows.Forms.ComboBox()
        Me.cmbG = New System.Windows.Forms.ComboBox()
        Me.cmbB = New System.Windows.Forms.ComboBox()
        Me.lblRGB = New System.Windows.Forms.Label()
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.txtHeight = New System.Windows.Forms.TextBox()
        Me.lblVitesse = New System.Windows.Forms.Label()
        Me.txtVitesse = New System.Windows.Forms.TextBox()
        Me.lblRepeat = New System.Windows.Forms.Label()
        Me.txtRepeat = New System.Windows.Forms.TextBox()
        Me.lblTexte = New System.Windows.Forms.Label()
        Me.txtTexte1 = New System.Windows.Forms.TextBox()
        Me.txtTexte2 = New System.Windows.Forms.TextBox()
        Me.txtTexte3 = New System.Windows.Forms.TextBox()
        Me.txtTexte4 = New System.Windows.Forms.TextBox()
        Me.panParam = New System.Windows.Forms.Panel()
        Me.lblSens = New System.Windows.Forms.Label()
        Me.cmbSensV = New System.Windows.Forms.ComboBox()
        Me.cmbSensH = New System.Windows.Forms.ComboBox()
        Me.txtWidth = New System.Windows.Forms.TextBox()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.lblB = New System.Windows.Forms.Label()
        Me.lblG = New System.Windows.Forms.Label()
        Me.lblR = New System.Windows.Forms.Label()
        Me.cmbLuminosité = New System.Windows.Forms.ComboBox()
        Me.lblLuminosité = New System.Windows.Forms.Label()
        Me.txtCheminFichier = New System.Windows.Forms.TextBox()
        Me.BtnFichier = New System.Windows.Forms.Button()
        Me.btnValider = New System.Windows.Forms.Button()
        Me.ofdFichier = New System.Windows.Forms.OpenFileDialog()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.tabScripteur = New System.Windows.Forms.TabPage()
        Me.tabConvertisseur = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtCheminDest = New System.Windows.Forms.TextBox()
        Me.BtnConvertir = New System.Windows.Forms.Button()
        Me.BtnAjDossiers = New System.Windows.Forms.Button()
        Me.lvConverter = New System.Windows.Forms.ListView()
        Me.chFichier = New System.Windows.Forms.ColumnHeader()
        Me.chChemin = New System.Windows.Forms.ColumnHeader()
        Me.chNbFrames = New System.Windows.Forms.ColumnHeader()
        Me.chProgress = New System.Windows.Forms.ColumnHeader()
        Me.chType = New System.Windows.Forms.ColumnHeader()
        Me.BtnAjFichiers = New System.Windows.Forms.Button()
        Me.fbdTransfert = New System.Windows.Forms.FolderBrowserDialog()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSSLdummy = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSSLtransfert = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSPGtransfert = New System.Windows.Forms.ToolStripProgressBar()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.TSMIfichier = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMINouveauScript = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMIOuvrirScript = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMISaveScript = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMIquitter = New System.Windows.Forms.ToolStripMenuItem()
        Me.SFDsaveScript = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.BtnScrollH = New System.Windows.Forms.Button()
        Me.btnSetClock = New System.Windows.Forms.Button()
        Me.BtnLuminosité = New System.Windows.Forms.Button()
        Me.BtnTransfert = New System.Windows.Forms.Button()
        Me.btnSupp = New System.Windows.Forms.Button()
        Me.btnDeplacementBas = New System.Windows.Forms.Button()
        Me.btnDeplacementHaut = New System.Windows.Forms.Button()
        Me.BtnSetCoul = New System.Windows.Forms.Button()
        Me.BtnScrollV = New System.Windows.Forms.Button()
        Me.BtnPile = New System.Windows.Forms.Button()
        Me.BtnTemp = New System.Windows.Forms.Button()
        Me.BtnHorloge = New System.Windows.Forms.Button()
        Me.BtnTexte = New System.Windows.Forms.Button()
        Me.BtnAnim = New System.Windows.Forms.Button()
        Me.panParam.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.tabScripteur.SuspendLayout()
        Me.tabConvertisseur.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tvScript
        '
        Me.tvScript.CheckBoxes = True
        Me.tvScript.HideSelection = False
        Me.tvScript.Location = New System.Drawing.Point(6, 6)
        Me.tvScript.Name = "tvScript"
        TreeNode4.Name = "Papa"
        TreeNode4.Text = "HORLODEL"
        Me.tvScript.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode4})
        Me.tvScript.ShowNodeToolTips = True
        Me.tvScript.Size = New System.Drawing.Size(222, 260)
        Me.tvScript.TabIndex = 0
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(173, 76)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(354, 20)
        Me.TextBox1.TabIndex = 7
        Me.TextBox1.Visible = False
        '
        'TxtTemps
        '
        Me.TxtTemps.Location = New System.Drawing.Point(22, 130)
        Me.TxtTemps.Name = "TxtTemps"
        Me.TxtTemps.Size = New System.Drawing.Size(102, 20)
        Me.TxtTemps.TabIndex = 10
        Me.TxtTemps.Visible = False
        '
        'LblTemps
        '
        Me.LblTemps.AutoSize = True
        Me.LblTemps.Location = New System.Drawing.Point(19, 114)
        Me.LblTemps.Name = "LblTemps"
        Me.LblTemps.Size = New System.Drawing.Size(36, 13)
        Me.LblTemps.TabIndex = 11
        Me.LblTemps.Text = "Durée"
        Me.ToolTip1.SetToolTip(Me.LblTemps, "Temps d'affichage en seconde(s)")
        Me.LblTemps.Visible = False
        '
        'lblFichier
        '
        Me.lblFichier.AutoSize = True
        Me.lblFichier.Location = New System.Drawing.Point(19, 24)
        Me.lblFichier.Name = "lblFichier"
        Me.lblFichier.Size = New System.Drawing.Size(38, 13)
        Me.lblFichier.TabIndex = 13
        Me.lblFichier.Text = "Fichier"
        Me.lblFichier.Visible = False
        '
        'TxtFichier
        '
        Me.TxtFichier.Enabled = False
        Me.TxtFichier.Location = New System.Drawing.Point(94, 20)
        Me.TxtFichier.Name = "TxtFichier"
        Me.TxtFichier.Size = New System.Drawing.Size(102, 20)
        Me.TxtFichier.TabIndex = 12
        Me.TxtFichier.Visible = False
        '
        'cmbR
        '
        Me.cmbR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbR.FormattingEnabled = True
        Me.cmbR.Items.AddRange(New Object() {"0", "1"})
        Me.cmbR.Location = New System.Drawing.Point(149, 154)
        Me.cmbR.Name = "cmbR"
        Me.cmbR.Size = New System.Drawing.Size(38, 21)
        Me.cmbR.TabIndex = 14
        Me.cmbR.Visible = False
        '
        'cmbG
        '
        Me.cmbG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbG.FormattingEnabled = True
        Me.cmbG.Items.AddRange(New Object() {"0", "1"})
        Me.cmbG.Location = New System.Drawing.Point(193, 154)
        Me.cmbG.Name = "cmbG"
        Me.cmbG.Size = New System.Drawing.Size(38, 21)
        Me.cmbG.TabIndex = 15
        Me.cmbG.Visible = False
        '
        'cmbB
        '
        Me.cmbB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbB.FormattingEnabled = True
        Me.cmbB.Items.AddRange(New Object() {"0", "1"})
        Me.cmbB.Location = New System.Drawing.Point(237, 154)
        Me.cmbB.Name = "cmbB"
        Me.cmbB.Size = New System.Drawing.Size(38, 21)
        Me.cmbB.TabIndex = 16
        Me.cmbB.Visible = False
        '
        'lblRGB
        '
        Me.lblRGB.AutoSize = True
        Me.lblRGB.Location = New System.Drawing.Point(153, 187)
        Me.lblRGB.Name = "lblRGB"
        Me.lblRGB.Size = New System.Drawing.Size(43, 13)
        Me.lblRGB.TabIndex = 17
        Me.lblRGB.Text = "Couleur"
        Me.lblRGB.Visible = False
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = True
        Me.lblHeight.Location = New System.Drawing.Point(253, 10)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(45, 13)
        Me.lblHeight.TabIndex = 19
        Me.lblHeight.Text = "Hauteur"
        Me.ToolTip1.SetToolTip(Me.lblHeight, "Hauteur de l'image 320px max")
        Me.lblHeight.Visible = False
        '
        'txtHeight
        '
        Me.txtHeight.Location = New System.Drawing.Point(307, 7)
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.Size = New System.Drawing.Size(102, 20)
        Me.txtHeight.TabIndex = 18
        Me.txtHeight.Visible = False
        '
        'lblVitesse
        '
        Me.lblVitesse.AutoSize = True
        Me.lblVitesse.Location = New System.Drawing.Point(19, 50)
        Me.lblVitesse.Name = "lblVitesse"
        Me.lblVitesse.Size = New System.Drawing.Size(41, 13)
        Me.lblVitesse.TabIndex = 21
        Me.lblVitesse.Text = "Vitesse"
        Me.ToolTip1.SetToolTip(Me.lblVitesse, "Vitesse de défilement ou d'animation")
        Me.lblVitesse.Visible = False
        '
        'txtVitesse
        '
        Me.txtVitesse.Location = New System.Drawing.Point(94, 46)
        Me.txtVitesse.Name = "txtVitesse"
        Me.txtVitesse.Size = New System.Drawing.Size(102, 20)
        Me.txtVitesse.TabIndex = 20
        Me.txtVitesse.Visible = False
        '
        'lblRepeat
        '
        Me.lblRepeat.AutoSize = True
        Me.lblRepeat.Location = New System.Drawing.Point(18, 79)
        Me.lblRepeat.Name = "lblRepeat"
        Me.lblRepeat.Size = New System.Drawing.Size(51, 13)
        Me.lblRepeat.TabIndex = 23
        Me.lblRepeat.Text = "Boucle(s)"
        Me.ToolTip1.SetToolTip(Me.lblRepeat, "Nombre de répétitions")
        Me.lblRepeat.Visible = False
        '
        'txtRepeat
        '
        Me.txtRepeat.Location = New System.Drawing.Point(94, 73)
        Me.txtRepeat.Name = "txtRepeat"
        Me.txtRepeat.Size = New System.Drawing.Size(102, 20)
        Me.txtRepeat.TabIndex = 22
        Me.txtRepeat.Visible = False
        '
        'lblTexte
        '
        Me.lblTexte.AutoSize = True
        Me.lblTexte.Location = New System.Drawing.Point(262, 209)
        Me.lblTexte.Name = "lblTexte"
        Me.lblTexte.Size = New System.Drawing.Size(34, 13)
        Me.lblTexte.TabIndex = 25
        Me.lblTexte.Text = "Texte"
        Me.ToolTip1.SetToolTip(Me.lblTexte, "16 caractères maximum par ligne")
        Me.lblTexte.Visible = False
        '
        'txtTexte1
        '
        Me.txtTexte1.Location = New System.Drawing.Point(307, 154)
        Me.txtTexte1.MaxLength = 16
        Me.txtTexte1.Name = "txtTexte1"
        Me.txtTexte1.Size = New System.Drawing.Size(125, 20)
        Me.txtTexte1.TabIndex = 24
        Me.txtTexte1.Visible = False
        '
        'txtTexte2
        '
        Me.txtTexte2.Location = New System.Drawing.Point(307, 180)
        Me.txtTexte2.MaxLength = 16
        Me.txtTexte2.Name = "txtTexte2"
        Me.txtTexte2.Size = New System.Drawing.Size(125, 20)
        Me.txtTexte2.TabIndex = 26
        Me.txtTexte2.Visible = False
        '
        'txtTexte3
        '
        Me.txtTexte3.Location = New System.Drawing.Point(307, 206)
        Me.txtTexte3.MaxLength = 16
        Me.txtTexte3.Name = "txtTexte3"
        Me.txtTexte3.Size = New System.Drawing.Size(125, 20)
        Me.txtTexte3.TabIndex = 27
        Me.txtTexte3.Visible = False
        '
        'txtTexte4
        '
        Me.txtTexte4.Location = New System.Drawing.Point(307, 232)
        Me.txtTexte4.MaxLength = 16
        Me.txtTexte4.Name = "txtTexte4"
        Me.txtTexte4.Size = New System.Drawing.Size(125, 20)
        Me.txtTexte4.TabIndex = 28
        Me.txtTexte4.Visible = False
        '
        'panParam
        '
        Me.panParam.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panParam.Controls.Add(Me.lblSens)
        Me.panParam.Controls.Add(Me.cmbSensV)
        Me.panParam.Controls.Add(Me.cmbSensH)
        Me.panParam.Controls.Add(Me.txtWidth)
        Me.panParam.Controls.Add(Me.lblWidth)
        Me.panParam.Controls.Add(Me.lblB)
        Me.panParam.Controls.Add(Me.lblG)
        Me.panParam.Controls.Add(Me.lblR)
        Me.panParam.Controls.Add(Me.cmbLuminosité)
        Me.panParam.Controls.Add(Me.lblLuminosité)
        Me.panParam.Controls.Add(Me.txtCheminFichier)
        Me.panParam.Controls.Add(Me.BtnFichier)
        Me.panParam.Controls.Add(Me.btnValider)
        Me.panParam.Controls.Add(Me.lblFichier)
        Me.panParam.Controls.Add(Me.lblVitesse)
        Me.panParam.Controls.Add(Me.txtTexte4)
        Me.panParam.Controls.Add(Me.TxtTemps)
        Me.panParam.Controls.Add(Me.txtTexte3)
        Me.panParam.Controls.Add(Me.LblTemps)
        Me.panParam.Controls.Add(Me.txtTexte2)
        Me.panParam.Controls.Add(Me.TxtFichier)
        Me.panParam.Controls.Add(Me.lblTexte)
        Me.panParam.Controls.Add(Me.cmbR)
        Me.panParam.Controls.Add(Me.txtTexte1)
        Me.panParam.Controls.Add(Me.cmbG)
        Me.panParam.Controls.Add(Me.lblRepeat)
        Me.panParam.Controls.Add(Me.cmbB)
        Me.panParam.Controls.Add(Me.txtRepeat)
        Me.panParam.Controls.Add(Me.lblRGB)
        Me.panParam.Controls.Add(Me.txtHeight)
        Me.panParam.Controls.Add(Me.txtVitesse)
        Me.panParam.Controls.Add(Me.lblHeight)
        Me.panParam.Location = New System.Drawing.Point(279, 6)
        Me.panParam.Name = "panParam"
        Me.panParam.Size = New System.Drawing.Size(437, 260)
        Me.panParam.TabIndex = 29
        '
        'lblSens
        '
        Me.lblSens.AutoSize = True
        Me.lblSens.Location = New System.Drawing.Point(253, 65)
        Me.lblSens.Name = "lblSens"
        Me.lblSens.Size = New System.Drawing.Size(31, 13)
        Me.lblSens.TabIndex = 42
        Me.lblSens.Text = "Sens"
        Me.ToolTip1.SetToolTip(Me.lblSens, "Sens du scrolling")
        Me.lblSens.Visible = False
        '
        'cmbSensV
        '
        Me.cmbSensV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSensV.FormattingEnabled = True
        Me.cmbSensV.Location = New System.Drawing.Point(307, 65)
        Me.cmbSensV.Name = "cmbSensV"
        Me.cmbSensV.Size = New System.Drawing.Size(102, 21)
        Me.cmbSensV.TabIndex = 41
        Me.cmbSensV.Visible = False
        '
        'cmbSensH
        '
        Me.cmbSensH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSensH.FormattingEnabled = True
        Me.cmbSensH.Location = New System.Drawing.Point(307, 92)
        Me.cmbSensH.Name = "cmbSensH"
        Me.cmbSensH.Size = New System.Drawing.Size(102, 21)
        Me.cmbSensH.TabIndex = 40
        Me.cmbSensH.Visible = False
        '
        'txtWidth
        '
        Me.txtWidth.Location = New System.Drawing.Point(307, 36)
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Size = New System.Drawing.Size(102, 20)
        Me.txtWidth.TabIndex = 39
        Me.txtWidth.Visible = False
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = True
        Me.lblWidth.Location = New System.Drawing.Point(253, 36)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(43, 13)
        Me.lblWidth.TabIndex = 38
        Me.lblWidth.Text = "Largeur"
        Me.ToolTip1.SetToolTip(Me.lblWidth, "Hauteur de l'image 320px max")
        Me.lblWidth.Visible = False
        '
        'lblB
        '
        Me.lblB.AutoSize = True
        Me.lblB.Location = New System.Drawing.Point(250, 133)
        Me.lblB.Name = "lblB"
        Me.lblB.Size = New System.Drawing.Size(14, 13)
        Me.lblB.TabIndex = 37
        Me.lblB.Text = "B"
        Me.lblB.Visible = False
        '
        'lblG
        '
        Me.lblG.AutoSize = True
        Me.lblG.Location = New System.Drawing.Point(203, 133)
        Me.lblG.Name = "lblG"
        Me.lblG.Size = New System.Drawing.Size(15, 13)
        Me.lblG.TabIndex = 36
        Me.lblG.Text = "G"
        Me.lblG.Visible = False
        '
        'lblR
        '
        Me.lblR.AutoSize = True
        Me.lblR.Location = New System.Drawing.Point(162, 133)
        Me.lblR.Name = "lblR"
        Me.lblR.Size = New System.Drawing.Size(15, 13)
        Me.lblR.TabIndex = 35
        Me.lblR.Text = "R"
        Me.lblR.Visible = False
        '
        'cmbLuminosité
        '
        Me.cmbLuminosité.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLuminosité.FormattingEnabled = True
        Me.cmbLuminosité.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cmbLuminosité.Location = New System.Drawing.Point(86, 222)
        Me.cmbLuminosité.Name = "cmbLuminosité"
        Me.cmbLuminosité.Size = New System.Drawing.Size(38, 21)
        Me.cmbLuminosité.TabIndex = 34
        Me.cmbLuminosité.Visible = False
        '
        'lblLuminosité
        '
        Me.lblLuminosité.AutoSize = True
        Me.lblLuminosité.Location = New System.Drawing.Point(19, 225)
        Me.lblLuminosité.Name = "lblLuminosité"
        Me.lblLuminosité.Size = New System.Drawing.Size(57, 13)
        Me.lblLuminosité.TabIndex = 33
        Me.lblLuminosité.Text = "Luminosité"
        Me.lblLuminosité.Visible = False
        '
        'txtCheminFichier
        '
        Me.txtCheminFichier.Location = New System.Drawing.Point(22, 164)
        Me.txtCheminFichier.Name = "txtCheminFichier"
        Me.txtCheminFichier.Size = New System.Drawing.Size(97, 20)
        Me.txtCheminFichier.TabIndex = 31
        Me.txtCheminFichier.Visible = False
        '
        'BtnFichier
        '
        Me.BtnFichier.Location = New System.Drawing.Point(202, 20)
        Me.BtnFichier.Name = "BtnFichier"
        Me.BtnFichier.Size = New System.Drawing.Size(29, 20)
        Me.BtnFichier.TabIndex = 30
        Me.BtnFichier.Text = "..."
        Me.BtnFichier.UseVisualStyleBackColor = True
        Me.BtnFichier.Visible = False
        '
        'btnValider
        '
        Me.btnValider.Location = New System.Drawing.Point(164, 209)
        Me.btnValider.Name = "btnValider"
        Me.btnValider.Size = New System.Drawing.Size(66, 34)
        Me.btnValider.TabIndex = 29
        Me.btnValider.Text = "Valider"
        Me.btnValider.UseVisualStyleBackColor = True
        Me.btnValider.Visible = False
        '
        'ofdFichier
        '
        Me.ofdFichier.FileName = "ofdFichier"
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.tabScripteur)
        Me.TabControl.Controls.Add(Me.tabConvertisseur)
        Me.TabControl.Location = New System.Drawing.Point(12, 96)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(732, 304)
        Me.TabControl.TabIndex = 33
        '
        'tabScripteur
        '
        Me.tabScripteur.BackColor = System.Drawing.SystemColors.MenuBar
        Me.tabScripteur.Controls.Add(Me.tvScript)
        Me.tabScripteur.Controls.Add(Me.btnSupp)
        Me.tabScripteur.Controls.Add(Me.panParam)
        Me.tabScripteur.Controls.Add(Me.btnDeplacementBas)
        Me.tabScripteur.Controls.Add(Me.btnDeplacementHaut)
        Me.tabScripteur.Location = New System.Drawing.Point(4, 22)
        Me.tabScripteur.Name = "tabScripteur"
        Me.tabScripteur.Padding = New System.Windows.Forms.Padding(3)
        Me.tabScripteur.Size = New System.Drawing.Size(724, 278)
        Me.tabScripteur.TabIndex = 0
        Me.tabScripteur.Text = "Scripteur"
        Me.tabScripteur.UseVisualStyleBackColor = True
        '
        'tabConvertisseur
        '
        Me.tabConvertisseur.Controls.Add(Me.Label1)
        Me.tabConvertisseur.Controls.Add(Me.Button1)
        Me.tabConvertisseur.Controls.Add(Me.txtCheminDest)
        Me.tabConvertisseur.Controls.Add(Me.BtnConvertir)
        Me.tabConvertisseur.Controls.Add(Me.BtnAjDossiers)
        Me.tabConvertisseur.Controls.Add(Me.lvConverter)
        Me.tabConvertisseur.Controls.Add(Me.BtnAjFichiers)
        Me.tabConvertisseur.Location = New System.Drawing.Point(4, 22)
        Me.tabConvertisseur.Name = "tabConvertisseur"
        Me.tabConvertisseur.Padding = New System.Windows.Forms.Padding(3)
        Me.tabConvertisseur.Size = New System.Drawing.Size(724, 278)
        Me.tabConvertisseur.TabIndex = 1
        Me.tabConvertisseur.Text = "Convertisseur"
        Me.tabConvertisseur.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 226)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Chemin de sortie :"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(353, 245)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(29, 20)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtCheminDest
        '
        Me.txtCheminDest.Enabled = False
        Me.txtCheminDest.Location = New System.Drawing.Point(19, 245)
        Me.txtCheminDest.Name = "txtCheminDest"
        Me.txtCheminDest.Size = New System.Drawing.Size(328, 20)
        Me.txtCheminDest.TabIndex = 5
        '
        'BtnConvertir
        '
        Me.BtnConvertir.Location = New System.Drawing.Point(525, 171)
        Me.BtnConvertir.Name = "BtnConvertir"
        Me.BtnConvertir.Size = New System.Drawing.Size(65, 33)
        Me.BtnConvertir.TabIndex = 4
        Me.BtnConvertir.Text = "Convertir"
        Me.BtnConvertir.UseVisualStyleBackColor = True
        '
        'BtnAjDossiers
        '
        Me.BtnAjDossiers.Location = New System.Drawing.Point(525, 38)
        Me.BtnAjDossiers.Name = "BtnAjDossiers"
        Me.BtnAjDossiers.Size = New System.Drawing.Size(113, 20)
        Me.BtnAjDossiers.TabIndex = 3
        Me.BtnAjDossiers.Text = "Ajouter un dossier"
        Me.BtnAjDossiers.UseVisualStyleBackColor = True
        '
        'lvConverter
        '
        Me.lvConverter.AllowDrop = True
        Me.lvConverter.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chFichier, Me.chChemin, Me.chNbFrames, Me.chProgress, Me.chType})
        Me.lvConverter.Location = New System.Drawing.Point(19, 24)
        Me.lvConverter.Name = "lvConverter"
        Me.lvConverter.Size = New System.Drawing.Size(500, 180)
        Me.lvConverter.TabIndex = 2
        Me.lvConverter.UseCompatibleStateImageBehavior = False
        '
        'chFichier
        '
        Me.chFichier.Text = "Fichier \ Dossier"
        Me.chFichier.Width = 110
        '
        'chChemin
        '
        Me.chChemin.Text = "Chemin"
        Me.chChemin.Width = 260
        '
        'chNbFrames
        '
        Me.chNbFrames.Text = "Images"
        Me.chNbFrames.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.chNbFrames.Width = 50
        '
        'chProgress
        '
        Me.chProgress.Text = "Progression"
        Me.chProgress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.chProgress.Width = 76
        '
        'chType
        '
        Me.chType.Text = "Type"
        Me.chType.Width = 0
        '
        'BtnAjFichiers
        '
        Me.BtnAjFichiers.Location = New System.Drawing.Point(525, 64)
        Me.BtnAjFichiers.Name = "BtnAjFichiers"
        Me.BtnAjFichiers.Size = New System.Drawing.Size(113, 20)
        Me.BtnAjFichiers.TabIndex = 1
        Me.BtnAjFichiers.Text = "Ajouter des fichiers"
        Me.BtnAjFichiers.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSSLdummy, Me.TSSLtransfert, Me.TSPGtransfert})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 401)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(746, 22)
        Me.StatusStrip1.TabIndex = 35
        Me.StatusStrip1.Text = "StatusStrip1"
        Me.StatusStrip1.Visible = False
        '
        'TSSLdummy
        '
        Me.TSSLdummy.Name = "TSSLdummy"
        Me.TSSLdummy.Size = New System.Drawing.Size(433, 17)
        Me.TSSLdummy.Text = "                                                                                                                                              "
        '
        'TSSLtransfert
        '
        Me.TSSLtransfert.AutoSize = False
        Me.TSSLtransfert.ForeColor = System.Drawing.Color.Red
        Me.TSSLtransfert.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSSLtransfert.Name = "TSSLtransfert"
        Me.TSSLtransfert.Size = New System.Drawing.Size(146, 17)
        Me.TSSLtransfert.Text = "Transfert : 12345678.bin     "
        Me.TSSLtransfert.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TSPGtransfert
        '
        Me.TSPGtransfert.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSPGtransfert.AutoSize = False
        Me.TSPGtransfert.Name = "TSPGtransfert"
        Me.TSPGtransfert.Size = New System.Drawing.Size(140, 16)
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMIfichier})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(746, 24)
        Me.MenuStrip1.TabIndex = 37
        Me.MenuStrip1.Text = "Fichier"
        '
        'TSMIfichier
        '
        Me.TSMIfichier.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMINouveauScript, Me.TSMIOuvrirScript, Me.TSMISaveScript, Me.ToolStripSeparator1, Me.TSMIquitter})
        Me.TSMIfichier.Name = "TSMIfichier"
        Me.TSMIfichier.Size = New System.Drawing.Size(54, 20)
        Me.TSMIfichier.Text = "Fichier"
        '
        'TSMINouveauScript
        '
        Me.TSMINouveauScript.Name = "TSMINouveauScript"
        Me.TSMINouveauScript.Size = New System.Drawing.Size(195, 22)
        Me.TSMINouveauScript.Text = "Nouveau script ..."
        '
        'TSMIOuvrirScript
        '
        Me.TSMIOuvrirScript.Name = "TSMIOuvrirScript"
        Me.TSMIOuvrirScript.Size = New System.Drawing.Size(195, 22)
        Me.TSMIOuvrirScript.Text = "Ouvrir un script ..."
        '
        'TSMISaveScript
        '
        Me.TSMISaveScript.Name = "TSMISaveScript"
        Me.TSMISaveScript.Size = New System.Drawing.Size(195, 22)
        Me.TSMISaveScript.Text = "Sauvegarder le script ..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(192, 6)
        '
        'TSMIquitter
        '
        Me.TSMIquitter.Name = "TSMIquitter"
        Me.TSMIquitter.Size = New System.Drawing.Size(195, 22)
        Me.TSMIquitter.Text = "Quitter"
        '
        'BtnScrollH
        '
        Me.BtnScrollH.Image = My.Resources.Resources.scrollH
        Me.BtnScrollH.Location = New System.Drawing.Point(292, 28)
        Me.BtnScrollH.Name = "BtnScrollH"
        Me.BtnScrollH.Size = New System.Drawing.Size(50, 50)
        Me.BtnScrollH.TabIndex = 41
        Me.ToolTip1.SetToolTip(Me.BtnScrollH, "Scrolling Horizontal")
        Me.BtnScrollH.UseVisualStyleBackColor = True
        '
        'btnSetClock
        '
        Me.btnSetClock.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSetClock.Image = CType(resources.GetObject("btnSetClock.Image"), System.Drawing.Image)
        Me.btnSetClock.Location = New System.Drawing.Point(549, 28)
        Me.btnSetClock.Name = "btnSetClock"
        Me.btnSetClock.Size = New System.Drawing.Size(50, 50)
        Me.btnSetClock.TabIndex = 40
        Me.ToolTip1.SetToolTip(Me.btnSetClock, "Régler date et heure")
        Me.btnSetClock.UseVisualStyleBackColor = True
        '
        'BtnLuminosité
        '
        Me.BtnLuminosité.Image = My.Resources.Resources.brightness
        Me.BtnLuminosité.Location = New System.Drawing.Point(460, 27)
        Me.BtnLuminosité.Name = "BtnLuminosité"
        Me.BtnLuminosité.Size = New System.Drawing.Size(50, 50)
        Me.BtnLuminosité.TabIndex = 38
        Me.ToolTip1.SetToolTip(Me.BtnLuminosité, "Luminosité")
        Me.BtnLuminosité.UseVisualStyleBackColor = True
        '
        'BtnTransfert
        '
        Me.BtnTransfert.Enabled = False
        Me.BtnTransfert.Image = My.Resources.Resources.Transfert
        Me.BtnTransfert.Location = New System.Drawing.Point(670, 27)
        Me.BtnTransfert.Name = "BtnTransfert"
        Me.BtnTransfert.Size = New System.Drawing.Size(50, 50)
        Me.BtnTransfert.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.BtnTransfert, "Export")
        Me.BtnTransfert.UseVisualStyleBackColor = True
        '
        'btnSupp
        '
        Me.btnSupp.Image = My.Resources.Resources.delete
        Me.btnSupp.Location = New System.Drawing.Point(240, 152)
        Me.btnSupp.Name = "btnSupp"
        Me.btnSupp.Size = New System.Drawing.Size(20, 20)
        Me.btnSupp.TabIndex = 32
        Me.btnSupp.UseVisualStyleBackColor = True
        '
        'btnDeplacementBas
        '
        Me.btnDeplacementBas.Image = My.Resources.Resources.FlecheBas
        Me.btnDeplacementBas.Location = New System.Drawing.Point(240, 87)
        Me.btnDeplacementBas.Name = "btnDeplacementBas"
        Me.btnDeplacementBas.Size = New System.Drawing.Size(20, 45)
        Me.btnDeplacementBas.TabIndex = 31
        Me.btnDeplacementBas.UseVisualStyleBackColor = True
        '
        'btnDeplacementHaut
        '
        Me.btnDeplacementHaut.Image = My.Resources.Resources.FlecheHaut
        Me.btnDeplacementHaut.Location = New System.Drawing.Point(240, 27)
        Me.btnDeplacementHaut.Name = "btnDeplacementHaut"
        Me.btnDeplacementHaut.Size = New System.Drawing.Size(20, 45)
        Me.btnDeplacementHaut.TabIndex = 30
        Me.btnDeplacementHaut.UseVisualStyleBackColor = True
        '
        'BtnSetCoul
        '
        Me.BtnSetCoul.Image = My.Resources.Resources.couleur
        Me.BtnSetCoul.Location = New System.Drawing.Point(348, 28)
        Me.BtnSetCoul.Name = "BtnSetCoul"
        Me.BtnSetCoul.Size = New System.Drawing.Size(50, 50)
        Me.BtnSetCoul.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.BtnSetCoul, "Couleur")
        Me.BtnSetCoul.UseVisualStyleBackColor = True
        '
        'BtnScrollV
        '
        Me.BtnScrollV.Image = CType(resources.GetObject("BtnScrollV.Image"), System.Drawing.Image)
        Me.BtnScrollV.Location = New System.Drawing.Point(236, 28)
        Me.BtnScrollV.Name = "BtnScrollV"
        Me.BtnScrollV.Size = New System.Drawing.Size(50, 50)
        Me.BtnScrollV.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.BtnScrollV, "Scrolling Vertical")
        Me.BtnScrollV.UseVisualStyleBackColor = True
        '
        'BtnPile
        '
        Me.BtnPile.Image = My.Resources.Resources.battery
        Me.BtnPile.Location = New System.Drawing.Point(404, 28)
        Me.BtnPile.Name = "BtnPile"
        Me.BtnPile.Size = New System.Drawing.Size(50, 50)
        Me.BtnPile.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.BtnPile, "Niveau de la batterie")
        Me.BtnPile.UseVisualStyleBackColor = True
        '
        'BtnTemp
        '
        Me.BtnTemp.Image = My.Resources.Resources.Temp
        Me.BtnTemp.Location = New System.Drawing.Point(180, 27)
        Me.BtnTemp.Name = "BtnTemp"
        Me.BtnTemp.Size = New System.Drawing.Size(50, 50)
        Me.BtnTemp.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.BtnTemp, "Temperature")
        Me.BtnTemp.UseVisualStyleBackColor = True
        '
        'BtnHorloge
        '
        Me.BtnHorloge.AutoSize = True
        Me.BtnHorloge.Image = My.Resources.Resources.horloge
        Me.BtnHorloge.Location = New System.Drawing.Point(124, 27)
        Me.BtnHorloge.Name = "BtnHorloge"
        Me.BtnHorloge.Size = New System.Drawing.Size(50, 50)
        Me.BtnHorloge.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.BtnHorloge, "Date - Heure")
        Me.BtnHorloge.UseVisualStyleBackColor = True
        '
        'BtnTexte
        '
        Me.BtnTexte.Image = My.Resources.Resources.Texte
        Me.BtnTexte.Location = New System.Drawing.Point(68, 27)
        Me.BtnTexte.Name = "BtnTexte"
        Me.BtnTexte.Size = New System.Drawing.Size(50, 50)
        Me.BtnTexte.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.BtnTexte, "Texte")
        Me.BtnTexte.UseVisualStyleBackColor = True
        '
        'BtnAnim
        '
        Me.BtnAnim.Image = CType(resources.GetObject("BtnAnim.Image"), System.Drawing.Image)
        Me.BtnAnim.Location = New System.Drawing.Point(12, 28)
        Me.BtnAnim.Name = "BtnAnim"
        Me.BtnAnim.Size = New System.Drawing.Size(50, 50)
        Me.BtnAnim.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.BtnAnim, "Animation")
        Me.BtnAnim.UseVisualStyleBackColor = True
        '
        'frmHORLODEL
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(746, 423)
        Me.Controls.Add(Me.BtnScrollH)
        Me.Controls.Add(Me.btnSetClock)
        Me.Controls.Add(Me.BtnLuminosité)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.BtnTransfert)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.BtnSetCoul)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.BtnScrollV)
        Me.Controls.Add(Me.BtnPile)
        Me.Controls.Add(Me.BtnTemp)
        Me.Controls.Add(Me.BtnHorloge)
        Me.Controls.Add(Me.BtnTexte)
        Me.Controls.Add(Me.BtnAnim)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmHORLODEL"
        Me.Text = "HORLODEL Scripteur \ Convertisseur"
        Me.panParam.ResumeLayout(False)
        Me.panParam.PerformLayout()
        Me.TabControl.ResumeLayout(False)
        Me.tabScripteur.ResumeLayout(False)
        Me.tabConvertisseur.ResumeLayout(False)
        Me.tabConvertisseur.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tvScript As System.Windows.Forms.TreeView
    Friend WithEvents BtnAnim As System.Windows.Forms.Button
    Friend WithEvents BtnTexte As System.Windows.Forms.Button
    Friend WithEvents BtnHorloge As System.Windows.Forms.Button
    Friend WithEvents BtnTemp As System.Windows.Forms.Button
    Friend WithEvents BtnPile As System.Windows.Forms.Button
    Friend WithEvents BtnScrollV As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents BtnSetCoul As System.Windows.Forms.Button
    Friend WithEvents TxtTemps As System.Windows.Forms.TextBox
    Friend WithEvents LblTemps As System.Windows.Forms.Label
    Friend WithEvents lblFichier As System.Windows.Forms.Label
    Friend WithEvents TxtFichier As System.Windows.Forms.TextBox
    Friend WithEvents cmbR As System.Windows.Forms.ComboBox
    Friend WithEvents cmbG As System.Windows.Forms.ComboBox
    Friend WithEvents cmbB As System.Windows.Forms.ComboBox
    Friend WithEvents lblRGB As System.Windows.Forms.Label
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents txtHeight As System.Windows.Forms.TextBox
    Friend WithEvents lblVitesse As System.Windows.Forms.Label
    Friend WithEvents txtVitesse As System.Windows.Forms.TextBox
    Friend WithEvents lblRepeat As System.Windows.Forms.Label
    Friend WithEvents txtRepeat As System.Windows.Forms.TextBox
    Friend WithEvents lblTexte As System.Windows.Forms.Label
    Friend WithEvents txtTexte1 As System.Windows.Forms.TextBox
    Friend WithEvents txtTexte2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTexte3 As System.Windows.Forms.TextBox
    Friend WithEvents txtTexte4 As System.Windows.Forms.TextBox
    Friend WithEvents panParam As System.Windows.Forms.Panel
    Friend WithEvents btnValider As System.Windows.Forms.Button
    Friend WithEvents btnDeplacementHaut As System.Windows.Forms.Button
    Friend WithEvents btnDeplacementBas As System.Windows.Forms.Button
    Friend WithEvents btnSupp As System.Windows.Forms.Button
    Friend WithEvents BtnFichier As System.Windows.Forms.Button
    Friend WithEvents ofdFichier As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtCheminFichier As System.Windows.Forms.TextBox
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents tabScripteur As System.Windows.Forms.TabPage
    Friend WithEvents tabConvertisseur As System.Windows.Forms.TabPage
    Friend WithEvents BtnTransfert As System.Windows.Forms.Button
    Friend WithEvents fbdTransfert As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TSPGtransfert As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents TSSLtransfert As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents TSMIfichier As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMINouveauScript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMIOuvrirScript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMISaveScript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMIquitter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SFDsaveScript As System.Windows.Forms.SaveFileDialog
    Friend WithEvents TSSLdummy As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents BtnLuminosité As System.Windows.Forms.Button
    Friend WithEvents lblLuminosité As System.Windows.Forms.Label
    Friend WithEvents cmbLuminosité As System.Windows.Forms.ComboBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents btnSetClock As System.Windows.Forms.Button
    Friend WithEvents lblB As System.Windows.Forms.Label
    Friend WithEvents lblG As System.Windows.Forms.Label
    Friend WithEvents lblR As System.Windows.Forms.Label
    Friend WithEvents BtnScrollH As System.Windows.Forms.Button
    Friend WithEvents txtWidth As System.Windows.Forms.TextBox
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents cmbSensV As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSensH As System.Windows.Forms.ComboBox
    Friend WithEvents lblSens As System.Windows.Forms.Label
    Friend WithEvents BtnAjFichiers As System.Windows.Forms.Button
    Friend WithEvents lvConverter As System.Windows.Forms.ListView
    Friend WithEvents chFichier As System.Windows.Forms.ColumnHeader
    Friend WithEvents chChemin As System.Windows.Forms.ColumnHeader
    Friend WithEvents chProgress As System.Windows.Forms.ColumnHeader
    Friend WithEvents BtnAjDossiers As System.Windows.Forms.Button
    Friend WithEvents BtnConvertir As System.Windows.Forms.Button
    Friend WithEvents txtCheminDest As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chNbFrames As System.Windows.Forms.ColumnHeader
    Friend WithEvents chType As System.Windows.Forms.ColumnHeader

End Class
