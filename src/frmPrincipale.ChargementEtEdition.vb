' Edits the HORLODEL script tree of the main form and keeps the last-used folders in step with a
' settings file. The tree has a root, two sections and, at level 2, the steps. Each node's Tag
' holds a TagNoeud whose CdeHorlodel is the command line and whose CheminDossierSD is a folder
' string. Load builds the empty tree and reads the settings file into the Der* folder fields; the
' file picker fills the file fields; Valider rebuilds the selected step's command from the panel;
' and the move and delete buttons reorder or drop steps. FormClosing writes the Der* fields back
' to the same settings file.
Imports System.IO

Partial Public Class frmPrincipale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the selected step's command from the panel fields. The keyword already stored in
    ''' the tag, not the panel, picks which command is rebuilt, so a step cannot change its command
    ''' type here. After any branch, even a refused one, the Export state is refreshed and focus
    ''' returns to the tree.
    ''' </summary>
    Private Sub btnValider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValider.Click
        Dim ValCmd As String
        Dim infoNoeud As TagNoeud

        If Not okSaisie() Then
            Exit Sub
        End If

        ' The keyword is the text up to and including the first space: ">Image FileName=LOGO.bin
        ' temps=005" gives ">Image ". A command with no space makes InStr return 0 and Mid return
        ' "". That case, like an empty or Nothing command (the root and the two sections), matches
        ' no case and leaves the tag as it is.
        If tvScript.SelectedNode.Tag.CdeHorlodel = Nothing Then
            ValCmd = ""
        Else
            ValCmd = Mid(tvScript.SelectedNode.Tag.CdeHorlodel, 1, InStr(tvScript.SelectedNode.Tag.CdeHorlodel, " "))
        End If
        Select Case ValCmd
            Case ">Animation "
                ' A blank path leaves the tag unchanged. Exit Select still runs the refresh that
                ' follows the Select.
                If Trim(txtCheminFichier.Text) = "" Then
                    MessageBox.Show("Fichier animation non renseigné.", "Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Select
                End If
                ' A step is only ever turned black here, when its file exists. A missing file
                ' leaves its colour as it was, and the same holds in every file-based case below.
                If System.IO.File.Exists(txtCheminFichier.Text) = True Then
                    tvScript.SelectedNode.ForeColor = Color.Black
                End If
                ' Only the name from TxtFichier goes into the command, and the full path goes into
                ' the tooltip. Repeat goes through AjoutCaractereDebut with "0" and 2, while every
                ' time field below uses 3.
                infoNoeud.CdeHorlodel = ">Animation FileName=" & Trim(TxtFichier.Text) & " Repeat=" & Globals.AjoutCaractereDebut(txtRepeat.Text, "0", 2) & " Speed=" & cmbVitesse.Text
                infoNoeud.CheminDossierSD = "\Anim"
                tvScript.SelectedNode.Tag = infoNoeud
                tvScript.SelectedNode.Text = "Animation - " & Trim(TxtFichier.Text)
                tvScript.SelectedNode.ToolTipText = Trim(txtCheminFichier.Text)


            Case ">Write "
                ' Each of the four lines is cut to 16 characters with Strings.Left before
                ' AjoutCaractereFin is given " " and 16, so a longer entry loses its tail.
                infoNoeud.CdeHorlodel = ">Write temps=" & Globals.AjoutCaractereDebut(txtTemps.Text, "0", 3) & " L1=        " & Globals.AjoutCaractereFin(Strings.Left(txtTexte1.Text, 16), " ", 16) & " L2=" & Globals.AjoutCaractereFin(Strings.Left(txtTexte2.Text, 16), " ", 16) & " L3=" & Globals.AjoutCaractereFin(Strings.Left(txtTexte3.Text, 16), " ", 16) & " L4=" & Globals.AjoutCaractereFin(Strings.Left(txtTexte4.Text, 16), " ", 16)
                infoNoeud.CheminDossierSD = ""
                tvScript.SelectedNode.Tag = infoNoeud
                ' The label uses the first non-blank line, trimmed and cut to 8 characters: "
                ' Bonjour le monde" gives Texte - "Bonjour ...".
                If Trim(txtTexte1.Text) <> "" Then
                    tvScript.SelectedNode.Text = "Texte - """ & Strings.Left(Trim(txtTexte1.Text), 8) & "..."""
                ElseIf Trim(txtTexte2.Text) <> "" Then
                    tvScript.SelectedNode.Text = "Texte - """ & Strings.Left(Trim(txtTexte2.Text), 8) & "..."""
                ElseIf Trim(txtTexte3.Text) <> "" Then
                    tvScript.SelectedNode.Text = "Texte - """ & Strings.Left(Trim(txtTexte3.Text), 8) & "..."""
                ElseIf Trim(txtTexte4.Text) <> "" Then
                    tvScript.SelectedNode.Text = "Texte - """ & Strings.Left(Trim(txtTexte4.Text), 8) & "..."""
                Else
                    tvScript.SelectedNode.Text = "Texte"
                End If

            ' Clock, Temperature, BackupCell, RGBClock and RGBDate carry only a time. These cases,
            ' and SetColor and Brightness, leave the node's label, colour and tooltip untouched.
            Case ">Clock "
                infoNoeud.CdeHorlodel = ">Clock temps=" & Globals.AjoutCaractereDebut(txtTemps.Text, "0", 3)
                infoNoeud.CheminDossierSD = ""
                tvScript.SelectedNode.Tag = infoNoeud

            Case ">Temperature "
                infoNoeud.CdeHorlodel = ">Temperature temps=" & Globals.AjoutCaractereDebut(txtTemps.Text, "0", 3)
                infoNoeud.CheminDossierSD = ""
                tvScript.SelectedNode.Tag = infoNoeud

            Case ">BackupCell "
                infoNoeud.CdeHorlodel = ">BackupCell temps=" & Globals.AjoutCaractereDebut(txtTemps.Text, "0", 3)
                infoNoeud.CheminDossierSD = ""
                tvScript.SelectedNode.Tag = infoNoeud

            Case ">Vertical "
                If Trim(txtCheminFichier.Text) <> "" Then
                    If System.IO.File.Exists(txtCheminFichier.Text) = True Then
                        tvScript.SelectedNode.ForeColor = Color.Black
                    End If
                    ' CInt then ToString drops leading zeros and spaces before the width of 3 is
                    ' applied, so "  07" becomes "7" first. Up= takes the lbl column of the combo
                    ' built in Load: "1" for up, "0" for down.
                    infoNoeud.CdeHorlodel = ">Vertical FileName=" & Trim(TxtFichier.Text) & " " & "height=" & Globals.AjoutCaractereDebut(CInt(txtHeight.Text).ToString, "0", 3) & " " & "Speed=" & cmbVitesse.Text & " " & "Up=" & cmbSensV.SelectedValue
                    infoNoeud.CheminDossierSD = "\Scroll"
                    tvScript.SelectedNode.Tag = infoNoeud
                    tvScript.SelectedNode.Text = "Scrolling Vertical - " & Trim(TxtFichier.Text)
                    tvScript.SelectedNode.ToolTipText = Trim(txtCheminFichier.Text)
                Else
                    MessageBox.Show("Image pour scrolling non renseignée.", "Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            Case ">Horizontal "
                If Trim(txtCheminFichier.Text) <> "" Then
                    If System.IO.File.Exists(txtCheminFichier.Text) = True Then
                        tvScript.SelectedNode.ForeColor = Color.Black
                    End If
                    ' Same shape as Vertical, with a width argument of 4 and Left= taken from
                    ' cmbSensH: "1" for left, "0" for right.
                    infoNoeud.CdeHorlodel = ">Horizontal FileName=" & Trim(TxtFichier.Text) & " " & "width=" & Globals.AjoutCaractereDebut(CInt(txtWidth.Text).ToString, "0", 4) & " " & "Speed=" & cmbVitesse.Text & " " & "Left=" & cmbSensH.SelectedValue
                    infoNoeud.CheminDossierSD = "\Scroll"
                    tvScript.SelectedNode.Tag = infoNoeud
                    tvScript.SelectedNode.Text = "Scrolling Horizontal - " & Trim(TxtFichier.Text)
                    tvScript.SelectedNode.ToolTipText = Trim(txtCheminFichier.Text)
                Else
                    MessageBox.Show("Image pour scrolling non renseignée.", "Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            Case ">SetColor "
                infoNoeud.CdeHorlodel = ">SetColor R=" & cmbR.Text & " G=" & cmbG.Text & " B=" & cmbB.Text
                infoNoeud.CheminDossierSD = ""
                tvScript.SelectedNode.Tag = infoNoeud

            Case ">Brightness "
                infoNoeud.CdeHorlodel = ">Brightness Lux=" & cmbLuminosité.Text
                infoNoeud.CheminDossierSD = ""
                tvScript.SelectedNode.Tag = infoNoeud

            Case ">Score "
                If Trim(txtCheminFichier.Text) <> "" Then
                    If System.IO.File.Exists(txtCheminFichier.Text) = True Then
                        tvScript.SelectedNode.ForeColor = Color.Black
                    End If
                    ' Same four-line text layout as Write, with the image name placed ahead of the
                    ' time.
                    infoNoeud.CdeHorlodel = ">Score FileName=" & Trim(TxtFichier.Text) & " temps=" & Globals.AjoutCaractereDebut(txtTemps.Text, "0", 3) & " L1=        " & Globals.AjoutCaractereFin(Strings.Left(txtTexte1.Text, 16), " ", 16) & " L2=" & Globals.AjoutCaractereFin(Strings.Left(txtTexte2.Text, 16), " ", 16) & " L3=" & Globals.AjoutCaractereFin(Strings.Left(txtTexte3.Text, 16), " ", 16) & " L4=" & Globals.AjoutCaractereFin(Strings.Left(txtTexte4.Text, 16), " ", 16)
                    infoNoeud.CheminDossierSD = "\Image"
                    tvScript.SelectedNode.Tag = infoNoeud
                    tvScript.SelectedNode.Text = "Score - " & Trim(TxtFichier.Text)
                    tvScript.SelectedNode.ToolTipText = Trim(txtCheminFichier.Text)
                Else
                    MessageBox.Show("Fichier animation non renseigné.", "Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            Case ">Image "
                If Trim(txtCheminFichier.Text) <> "" Then
                    If System.IO.File.Exists(txtCheminFichier.Text) = True Then
                        tvScript.SelectedNode.ForeColor = Color.Black
                    End If
                    infoNoeud.CdeHorlodel = ">Image FileName=" & Trim(TxtFichier.Text) & " temps=" & Globals.AjoutCaractereDebut(txtTemps.Text, "0", 3)
                    infoNoeud.CheminDossierSD = "\Image"
                    tvScript.SelectedNode.Tag = infoNoeud
                    tvScript.SelectedNode.Text = "Image - " & Trim(TxtFichier.Text)
                    tvScript.SelectedNode.ToolTipText = Trim(txtCheminFichier.Text)
                Else
                    MessageBox.Show("Fichier image non renseigné.", "Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            Case ">RGBClock "
                infoNoeud.CdeHorlodel = ">RGBClock temps=" & Globals.AjoutCaractereDebut(txtTemps.Text, "0", 3)
                infoNoeud.CheminDossierSD = ""
                tvScript.SelectedNode.Tag = infoNoeud

            Case ">RGBDate "
                infoNoeud.CdeHorlodel = ">RGBDate temps=" & Globals.AjoutCaractereDebut(txtTemps.Text, "0", 3)
                infoNoeud.CheminDossierSD = ""
                tvScript.SelectedNode.Tag = infoNoeud
            Case ">LoadFont "
                If Trim(txtCheminFichier.Text) <> "" Then
                    If System.IO.File.Exists(txtCheminFichier.Text) = True Then
                        tvScript.SelectedNode.ForeColor = Color.Black
                    End If
                    infoNoeud.CdeHorlodel = ">LoadFont FileName=" & Trim(TxtFichier.Text) & " "
                    infoNoeud.CheminDossierSD = "\"
                    tvScript.SelectedNode.Tag = infoNoeud
                    tvScript.SelectedNode.Text = "Font - " & Trim(TxtFichier.Text)
                    tvScript.SelectedNode.ToolTipText = Trim(txtCheminFichier.Text)
                Else
                    MessageBox.Show("Fichier animation non renseigné.", "Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
        End Select

        tvScript.SelectedNode = tvScript.SelectedNode
        ' Export availability is recomputed after the tag and the colour may have changed.
        ActiverBoutonExport()
        tvScript.Focus()

    End Sub

    ''' <summary>
    ''' Copies the Der* folders, which the file dialogs update while the form runs, back into the
    ''' settings. It then saves them to the file that Load chose, so the next run opens in the same
    ''' folders.
    ''' </summary>
    Private Sub frmPrincipale_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        With Globals.Settings.chemins
            .CheminConvFichier = DerCheminConvFichier
            .CheminConvSortie = DerCheminConvSortie
            .CheminExport = DerCheminExport
            .CheminFichier = DerCheminFichier
            .CheminScript = DerCheminScript
            .CheminAnim = DerCheminAnim
            .CheminImage = DerCheminImage
            .CheminScroll = DerCheminScroll
            .CheminFont = DerCheminFont
        End With
        sm.Save(Globals.Settings, SettingFileName)

    End Sub
    ''' <summary>
    ''' Replaces the whole tree with a root named "HORLODEL" plus NomScript, and the Demarrage and
    ''' Principal sections at indexes 0 and 1. Steps go beneath these at level 2, which the move and
    ''' delete buttons rely on. All three nodes get a tag with an empty command and folder, so
    ''' Valider matches no case on them.
    ''' </summary>
    Private Sub CreaNoeudsBase(ByVal NomScript As String)

        tvScript.Nodes.Clear()
        Dim NoeudRacine As New TreeNode
        Dim infoNoeud As TagNoeud

        infoNoeud = New TagNoeud
        infoNoeud.CdeHorlodel = ""
        infoNoeud.CheminDossierSD = ""

        NoeudRacine = New TreeNode("HORLODEL" & NomScript)
        tvScript.Nodes.Add(NoeudRacine)

        tvScript.Nodes.Item(0).Tag = infoNoeud
        tvScript.Nodes.Item(0).Nodes.Add("Demarrage")
        tvScript.Nodes.Item(0).Nodes.Item(0).Tag = infoNoeud
        tvScript.Nodes.Item(0).Nodes.Add("Principal")
        tvScript.Nodes.Item(0).Nodes.Item(1).Tag = infoNoeud
        tvScript.ExpandAll()


    End Sub

    ''' <summary>
    ''' Lays out the parameter panel, binds the two direction combos, creates the empty tree and
    ''' then loads the settings into the Der* folder fields.
    ''' </summary>
    Private Sub frmPrincipale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = Me.Text & " " & Versions.HORLODELVersion
        ' Several controls share a spot: txtTexte1, cmbSensH and cmbSensV all sit at (94, 73), and
        ' lblHeight and lblWidth both sit at (19, 103).
        LblTemps.Location = New Point(19, 48)
        txtTemps.Location = New Point(94, 46)
        lblTradSecondes.Location = New Point(150, 49)
        lblTexte.Location = New Point(19, 76)
        txtTexte1.Location = New Point(94, 73)
        txtTexte2.Location = New Point(94, 99)
        txtTexte3.Location = New Point(94, 125)
        txtTexte4.Location = New Point(94, 152)
        cmbSensH.Location = New Point(94, 73)
        cmbSensV.Location = New Point(94, 73)
        lblSens.Location = New Point(19, 79)
        lblHeight.Location = New Point(19, 103)
        txtHeight.Location = New Point(94, 103)
        lblWidth.Location = New Point(19, 103)
        txtWidth.Location = New Point(94, 103)
        lblRGB.Location = New Point(19, 24)
        cmbR.Location = New Point(97, 21)
        cmbG.Location = New Point(141, 21)
        cmbB.Location = New Point(185, 21)
        lblR.Location = New Point(107, 15)
        lblG.Location = New Point(152, 15)
        lblB.Location = New Point(198, 15)
        lblLuminosité.Location = New Point(19, 24)
        cmbLuminosité.Location = New Point(94, 21)
        pctbPreview.Location = New Point(245, 13)
        btnValider.Location = New Point(300, 112)
        panParam.Size = New Point(438, 184)
        Me.Width = 761
        TabControl.Width = 732
        lblWarning.Location = New Point(238, 16)

        Dim dtSens As DataTable = New DataTable
        dtSens.Columns.Add("lbl")
        dtSens.Columns.Add("val")
        ' The lbl column is the ValueMember and holds the code written after Left= or Up=. The val
        ' column holds the French text that is shown.
        dtSens.Rows.Add("1", "Vers la gauche")
        dtSens.Rows.Add("0", "Vers la droite")

        cmbSensH.DataSource = dtSens
        cmbSensH.ValueMember = "lbl"
        cmbSensH.DisplayMember = "val"

        Dim dtSens2 As DataTable = New DataTable
        dtSens2.Columns.Add("lbl")
        dtSens2.Columns.Add("val")
        dtSens2.Rows.Add("1", "Vers la haut")
        dtSens2.Rows.Add("0", "Vers la bas")

        cmbSensV.DataSource = dtSens2
        cmbSensV.ValueMember = "lbl"
        cmbSensV.DisplayMember = "val"

        lvConverter.View = View.Details
        lvConverter.AllowDrop = True
        LblInfoConv.Text = TexteInfoConvertisseur

        ' An empty name gives a root labelled just HORLODEL.
        CreaNoeudsBase("")

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''   afectation des valeurs du repertoire à celle du fichier    ''
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        SettingFileName = System.Environment.CurrentDirectory + "\" & "HDELSCconf.xml"
        ' On a first run the current in-memory settings are written, so the Load below has a file
        ' to read. If reading fails anyway, a new Settings replaces them, and the Der* folders
        ' take its values.
        If Not File.Exists(SettingFileName) Then
            sm.Save(Globals.Settings, SettingFileName)
        End If

        Try
            Globals.Settings = sm.Load(SettingFileName)
        Catch ex As Exception
            Globals.Settings = New Settings
        End Try

        ' The Der* fields seed the dialogs' initial folders and are written back on closing.
        With Globals.Settings.chemins
            DerCheminConvFichier = .CheminConvFichier
            DerCheminConvSortie = .CheminConvSortie
            DerCheminExport = .CheminExport
            DerCheminFichier = .CheminFichier
            DerCheminScript = .CheminScript
            DerCheminAnim = .CheminAnim
            DerCheminImage = .CheminImage
            DerCheminScroll = .CheminScroll
            DerCheminFont = .CheminFont
        End With


    End Sub

    Private Sub btnDeplacementHaut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeplacementHaut.Click

        Dim nodeOrigine As TreeNode
        Dim nodeCopie As TreeNode

        If tvScript.SelectedNode IsNot Nothing Then

            ' Level 2 is a step; the root and the two sections stay where they are.
            If tvScript.SelectedNode.Level = 2 Then

                nodeOrigine = tvScript.SelectedNode
                nodeCopie = nodeOrigine.Clone()
                ' The copy goes in before the original is removed, so Index still counts the
                ' original. Example: A, B, C with C selected gives A, C', B, C, then A, C', B.
                ' Clone copies the child nodes and Tag, so the whole branch moves. The first step
                ' stays first.
                nodeOrigine.Parent.Nodes.Insert(Math.Max(nodeOrigine.Index - 1, 0), nodeCopie)
                nodeOrigine.Remove()
                ' The original node is gone, so the copy must be selected explicitly to keep the
                ' same step selected.
                tvScript.SelectedNode = nodeCopie
                tvScript.Focus()
            End If

        End If

    End Sub
    Private Sub btnDeplacementBas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeplacementBas.Click

        Dim nodeOrigine As TreeNode
        Dim nodeCopie As TreeNode


        If tvScript.SelectedNode IsNot Nothing Then

            If tvScript.SelectedNode.Level = 2 Then

                nodeOrigine = tvScript.SelectedNode
                nodeCopie = nodeOrigine.Clone()
                ' Inserting at Index + 2 places the copy after the next sibling; removing the
                ' original then pulls everything up one slot. Example: A, B, C with A selected
                ' gives A, B, A', C, then B, A', C. The last step stays last.
                nodeOrigine.Parent.Nodes.Insert(Math.Min(nodeOrigine.Index + 2, nodeOrigine.Parent.Nodes.Count), nodeCopie)
                nodeOrigine.Remove()
                ' As in the upward move, the copy becomes the selection because the original node
                ' no longer exists.
                tvScript.SelectedNode = nodeCopie
                tvScript.Focus()
            End If

        End If


    End Sub
    Private Sub btnSupp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupp.Click
        If tvScript.SelectedNode IsNot Nothing Then

            ' Only steps are deleted, so the tree always keeps its root and its two sections.
            If tvScript.SelectedNode.Level = 2 Then
                ' The tree may leave nothing selected: a neighbour, or the section, is selected.
                Dim voisin As TreeNode = If(tvScript.SelectedNode.NextNode, If(tvScript.SelectedNode.PrevNode, tvScript.SelectedNode.Parent))
                tvScript.SelectedNode.Remove()
                If tvScript.SelectedNode Is Nothing Then tvScript.SelectedNode = voisin
                ' The panel is redrawn for whatever is now selected. With no sibling left, that is
                ' the section node.
                AffichagePanel(tvScript.SelectedNode)
                ' A deleted red step may have been the one holding Export back.
                ActiverBoutonExport()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Picks a .bin file and fills TxtFichier with its name and txtCheminFichier with its full
    ''' path. Valider later writes these into FileName= and the tooltip.
    ''' </summary>
    Private Sub BtnFichier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFichier.Click
        ofdFichier.InitialDirectory = DerCheminFichier
        ofdFichier.FileName = ""
        ofdFichier.Filter = "BIN files (*.bin)|*.bin"
        ofdFichier.FilterIndex = 2
        ofdFichier.Multiselect = False
        ofdFichier.RestoreDirectory = True

        If ofdFichier.ShowDialog = DialogResult.OK Then
            ' The folder, separator included, is kept before the checks, so even a rejected file
            ' moves the next dialog's start: C:\Anims\LOGO.bin gives C:\Anims\.
            DerCheminFichier = Strings.Left(ofdFichier.FileName, InStrRev(ofdFichier.FileName, IO.Path.DirectorySeparatorChar))

            ' The extension is compared in lower case, so LOGO.BIN passes.
            If LCase(Strings.Right((ofdFichier.SafeFileName), 4)) <> LCase(".bin") Then
                MessageBox.Show("Ce fichier n'est pas un "".bin""", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The name without its four-character extension may have at most 8 characters:
            ' ABCDEFGH.bin (12 - 4 = 8) passes, and ABCDEFGHI.bin (9) is refused.
            If Len(ofdFichier.SafeFileName) - 4 > 8 Then
                MessageBox.Show("Le nom du fichier excède 8 caractéres", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            TxtFichier.Text = ofdFichier.SafeFileName
            txtCheminFichier.Text = ofdFichier.FileName

            ' ChargementPreview runs only after both fields hold the accepted file.
            ChargementPreview()

        End If

    End Sub

End Class
