' Button handlers that each build a TreeNode for one script step, store a Globals.TagNoeud in its
' Tag and pass it to AjouterNoeud. The Tag carries a command line beginning with ">" and the
' folder on the SD card where the step's file belongs, or an empty folder when no file is used.
' Steps tied to a file open ofdFichier, remember the chosen folder in DerCheminAnim,
' DerCheminImage or DerCheminScroll for the next dialog, and refuse names that do not end in .bin
' or whose base name is longer than 8 characters. The other steps use fixed default commands.
' AjouterNoeud files each new node under child 0 or child 1 of the tree's first root, chosen from
' the current selection.
Imports System.Drawing.Imaging
Imports System.Drawing

Partial Public Class frmPrincipale
    Inherits System.Windows.Forms.Form


    '*******************************************************************
    ' bouton ajout Animation()
    '*******************************************************************
    Private Sub BtnAnim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAnim.Click
        ' The dialog opens in the last folder used for animations, and clearing FileName stops the
        ' previously chosen name from being prefilled.
        ofdFichier.InitialDirectory = DerCheminAnim
        ofdFichier.FileName = ""

        ofdFichier.Filter = "BIN files (*.bin)|*.bin"
        ofdFichier.FilterIndex = 2
        ofdFichier.RestoreDirectory = True

        If ofdFichier.ShowDialog() = DialogResult.OK Then
            ' Keeps the path up to and including the last separator, so "C:\Anims\feu.bin" becomes
            ' "C:\Anims\". It runs before the checks below, so a rejected file still changes the
            ' next starting folder.
            DerCheminAnim = Strings.Left(ofdFichier.FileName, InStrRev(ofdFichier.FileName, IO.Path.DirectorySeparatorChar))

            ' Compares the last four characters without regard to case, so ".BIN" passes. The
            ' check is still needed because a typed name can get past the dialog filter.
            If LCase(Strings.Right(ofdFichier.SafeFileName, 4)) <> LCase(".bin") Then
                MessageBox.Show("Ce fichier n'est pas un "".bin""", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error) ' Display message
                Exit Sub
            End If
            ' Subtracting the 4 characters of ".bin" gives the base name length: "ABCDEFGH.bin"
            ' (12) gives 8 and is accepted, while "ABCDEFGHI.bin" (13) gives 9 and is rejected.
            If Len(ofdFichier.SafeFileName) - 4 > 8 Then
                MessageBox.Show("Le nom du fichier excède 8 caractéres", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error) ' Display message
                Exit Sub
            End If

            Dim noeud As New TreeNode("Animation")
            Dim tagNoeud As Globals.TagNoeud

            ' Only the bare file name goes into the command, with default Repeat=01 and Speed=8.
            ' CheminDossierSD records the card folder the file belongs in.
            tagNoeud.CdeHorlodel = ">Animation FileName=" & Trim(ofdFichier.SafeFileName) & " Repeat=01 Speed=8"
            tagNoeud.CheminDossierSD = "\Anim"

            noeud.Tag = tagNoeud
            ' The tooltip keeps the full local path while the node text shows only the file name.
            noeud.ToolTipText = ofdFichier.FileName
            noeud.Text = "Animation" & " - " & Trim(ofdFichier.SafeFileName)

            AjouterNoeud(noeud)
        End If
    End Sub

    '*******************************************************************
    ' bouton ajout Ecriture()
    '*******************************************************************
    Private Sub BtnTexte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTexte.Click

        Dim noeud As New TreeNode("Texte")
        Dim tagNoeud As Globals.TagNoeud


        ' The command starts with empty text lines: L1 gets eight literal spaces that L2 to L4 do
        ' not, and each field is followed by the result of Globals.AjoutCaractereDebut on an empty
        ' string with " " and 16.
        tagNoeud.CdeHorlodel = ">Write temps=005 L1=" & "        " & Globals.AjoutCaractereDebut("", " ", 16) & "L2=" & Globals.AjoutCaractereDebut("", " ", 16) & "L3=" & Globals.AjoutCaractereDebut("", " ", 16) & "L4=" & Globals.AjoutCaractereDebut("", " ", 16)
        ' No file is attached, so no card folder is recorded.
        tagNoeud.CheminDossierSD = ""

        noeud.Tag = tagNoeud

        AjouterNoeud(noeud)

    End Sub

    '*******************************************************************
    ' bouton ajout Horloge()
    '*******************************************************************
    Private Sub BtnHorloge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHorloge.Click

        Dim noeud As New TreeNode("Horloge")
        Dim tagNoeud As Globals.TagNoeud


        ' A fixed default command with no dialog. The Temperature, BackupCell, Brightness and
        ' SetColor handlers below follow the same pattern with their own defaults.
        tagNoeud.CdeHorlodel = ">Clock temps=020"
        tagNoeud.CheminDossierSD = ""

        noeud.Tag = tagNoeud

        AjouterNoeud(noeud)

    End Sub

    '*******************************************************************
    ' bouton ajout Temperature()
    '*******************************************************************
    Private Sub BtnTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTemp.Click

        Dim noeud As New TreeNode("Température")
        Dim tagNoeud As Globals.TagNoeud


        tagNoeud.CdeHorlodel = ">Temperature temps=010"
        tagNoeud.CheminDossierSD = ""

        noeud.Tag = tagNoeud

        AjouterNoeud(noeud)

    End Sub

    '*******************************************************************
    ' bouton ajout Etat Pile ()
    '*******************************************************************
    Private Sub BtnPile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPile.Click

        Dim noeud As New TreeNode("Pile")
        Dim tagNoeud As Globals.TagNoeud


        tagNoeud.CdeHorlodel = ">BackupCell temps=030"
        tagNoeud.CheminDossierSD = ""

        noeud.Tag = tagNoeud

        AjouterNoeud(noeud)

    End Sub

    '*******************************************************************
    ' bouton ajout Luminosite()
    '*******************************************************************
    Private Sub BtnLuminosité_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLuminosité.Click

        Dim noeud As New TreeNode("Luminosité")
        Dim tagNoeud As Globals.TagNoeud


        tagNoeud.CdeHorlodel = ">Brightness Lux=9"
        tagNoeud.CheminDossierSD = ""

        noeud.Tag = tagNoeud

        AjouterNoeud(noeud)

    End Sub

    '*******************************************************************
    ' bouton ajout Score()
    '*******************************************************************
    Private Sub BtnScore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnScore.Click
        ' Score files are looked for in the image folder memory, not the animation one, and that
        ' memory is updated below.
        ofdFichier.InitialDirectory = DerCheminImage
        ofdFichier.FileName = ""

        ofdFichier.Filter = "BIN files (*.bin)|*.bin"
        ofdFichier.FilterIndex = 2
        ofdFichier.RestoreDirectory = True

        If ofdFichier.ShowDialog() = DialogResult.OK Then
            DerCheminImage = Strings.Left(ofdFichier.FileName, InStrRev(ofdFichier.FileName, IO.Path.DirectorySeparatorChar))

            If LCase(Strings.Right(ofdFichier.SafeFileName, 4)) <> LCase(".bin") Then
                MessageBox.Show("Ce fichier n'est pas un "".bin""", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error) ' Display message
                Exit Sub
            End If
            If Len(ofdFichier.SafeFileName) - 4 > 8 Then
                MessageBox.Show("Le nom du fichier excède 8 caractéres", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error) ' Display message
                Exit Sub
            End If

            Dim noeud As New TreeNode("Score")
            Dim tagNoeud As Globals.TagNoeud

            ' Joins the chosen file name with the same empty four-line text layout used by the
            ' Write step.
            tagNoeud.CdeHorlodel = ">Score FileName=" & Trim(ofdFichier.SafeFileName) & " temps=005 L1=" & "        " & Globals.AjoutCaractereDebut("", " ", 16) & "L2=" & Globals.AjoutCaractereDebut("", " ", 16) & "L3=" & Globals.AjoutCaractereDebut("", " ", 16) & "L4=" & Globals.AjoutCaractereDebut("", " ", 16)
            ' Score files are filed under the image folder on the card.
            tagNoeud.CheminDossierSD = "\Image"

            noeud.Tag = tagNoeud
            noeud.ToolTipText = ofdFichier.FileName
            noeud.Text = "Score" & " - " & Trim(ofdFichier.SafeFileName)

            AjouterNoeud(noeud)
        End If
    End Sub

    '*******************************************************************
    ' bouton ajout ScrollV()
    '*******************************************************************
    Private Sub BtnScrollV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnScrollV.Click

        ' Both scroll handlers share DerCheminScroll, so a file picked for a vertical scroll sets
        ' the starting folder for a horizontal one and the reverse.
        ofdFichier.InitialDirectory = DerCheminScroll
        ofdFichier.FileName = ""

        ofdFichier.Filter = "BIN files (*.bin)|*.bin"
        ofdFichier.FilterIndex = 2
        ofdFichier.RestoreDirectory = True

        If ofdFichier.ShowDialog() = DialogResult.OK Then

            DerCheminScroll = Strings.Left(ofdFichier.FileName, InStrRev(ofdFichier.FileName, IO.Path.DirectorySeparatorChar))

            If LCase(Strings.Right(ofdFichier.SafeFileName, 4)) <> LCase(".bin") Then
                MessageBox.Show("Ce fichier n'est pas un "".bin""", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error) ' Display message
                Exit Sub
            End If
            If Len(ofdFichier.SafeFileName) - 4 > 8 Then
                MessageBox.Show("Le nom du fichier excède 8 caractéres", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error) ' Display message
                Exit Sub
            End If

            Dim noeud As New TreeNode("Scrolling Vertical")
            Dim tagNoeud As Globals.TagNoeud


            ' Default scroll height 0128, speed 8 and direction flag Up=1. The horizontal handler
            ' uses width=0128 and Left=1 instead.
            tagNoeud.CdeHorlodel = ">Vertical FileName=" & Trim(ofdFichier.SafeFileName) & " height=0128 Speed=8 Up=1"
            tagNoeud.CheminDossierSD = "\Scroll"

            noeud.Tag = tagNoeud
            noeud.ToolTipText = ofdFichier.FileName
            noeud.Text = "Scrolling Vertical" & " - " & Trim(ofdFichier.SafeFileName)

            AjouterNoeud(noeud)
        End If

    End Sub

    '*******************************************************************
    ' bouton ajout ScrollH()
    '*******************************************************************
    Private Sub BtnScrollH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnScrollH.Click

        ofdFichier.InitialDirectory = DerCheminScroll
        ofdFichier.FileName = ""

        ofdFichier.Filter = "BIN files (*.bin)|*.bin"
        ofdFichier.FilterIndex = 2
        ofdFichier.RestoreDirectory = True

        If ofdFichier.ShowDialog() = DialogResult.OK Then

            ' Same folder memory as the vertical scroll handler, updated before the file checks.
            DerCheminScroll = Strings.Left(ofdFichier.FileName, InStrRev(ofdFichier.FileName, IO.Path.DirectorySeparatorChar))

            If LCase(Strings.Right(ofdFichier.SafeFileName, 4)) <> LCase(".bin") Then
                MessageBox.Show("Ce fichier n'est pas un "".bin""", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error) ' Display message
                Exit Sub
            End If
            If Len(ofdFichier.SafeFileName) - 4 > 8 Then
                MessageBox.Show("Le nom du fichier excède 8 caractéres", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error) ' Display message
                Exit Sub
            End If

            Dim noeud As New TreeNode("Scrolling Horizontal")
            Dim tagNoeud As Globals.TagNoeud


            tagNoeud.CdeHorlodel = ">Horizontal FileName=" & Trim(ofdFichier.SafeFileName) & " width=0128 Speed=8 Left=1"
            tagNoeud.CheminDossierSD = "\Scroll"

            noeud.Tag = tagNoeud

            noeud.ToolTipText = ofdFichier.FileName
            noeud.Text = "Scrolling Horizontal" & " - " & Trim(ofdFichier.SafeFileName)

            AjouterNoeud(noeud)
        End If

    End Sub

    '*******************************************************************
    ' bouton ajout Couleur()
    '*******************************************************************
    Private Sub BtnSetCoul_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSetCoul.Click

        Dim noeud As New TreeNode("Couleur")
        Dim tagNoeud As Globals.TagNoeud


        ' Default colour with all three components at 1.
        tagNoeud.CdeHorlodel = ">SetColor R=1 G=1 B=1"
        tagNoeud.CheminDossierSD = ""

        noeud.Tag = tagNoeud

        AjouterNoeud(noeud)

    End Sub
    '*******************************************************************
    ' AjouterNoeud()
    ' Ajoute un noeud dans l'arbre a partir du noeud selectionné
    '*******************************************************************
    Public Sub AjouterNoeud(ByVal noeud As TreeNode)

        ' With nothing selected, or with a root node selected, the selection falls back to child 1
        ' of the first root, so the step goes into that branch. Both fallbacks need the first root
        ' to have at least two children; otherwise Item throws.
        If IsNothing(tvScript.SelectedNode) Then ' Choix Demarrage / Boucle
            tvScript.SelectedNode = tvScript.Nodes.Item(0).Nodes.Item(1)
        ElseIf IsNothing(tvScript.SelectedNode.Parent) Then
            tvScript.SelectedNode = tvScript.Nodes.Item(0).Nodes.Item(1)
        End If

        ' Or evaluates both sides, which works here only because the block above ensures
        ' SelectedNode.Parent is not Nothing. Only the "Demarrage" node itself or a direct child
        ' of it sends the step to child 0. Any other selection, including a deeper descendant,
        ' sends it to child 1.
        If tvScript.SelectedNode.Text = "Demarrage" Or tvScript.SelectedNode.Parent.Text = "Demarrage" Then
            ' Nodes.Add appends at the end of the branch rather than placing the step after the
            ' selected node.
            tvScript.Nodes.Item(0).Nodes.Item(0).Nodes.Add(noeud)
        Else
            tvScript.Nodes.Item(0).Nodes.Item(1).Nodes.Add(noeud)
        End If

        ' The new step starts out checked.
        noeud.Checked = True

        ' Sélectionnez le noeud ajouté et affichez ses propriétés dans le panel Config
        AffichagePanel(noeud)

        ' Selecting the new node makes the next addition land in the same branch, because its
        ' parent is that branch. For example, after adding under "Demarrage", the next click still
        ' adds there.
        tvScript.SelectedNode = noeud
        ' Expands every node so the added step is visible whatever branch it landed in.
        tvScript.ExpandAll()

    End Sub


End Class
