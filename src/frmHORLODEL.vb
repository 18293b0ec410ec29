' Edits an ordered list of display steps as the children of one root node in tvScript, then saves
' it, loads it, exports it to a folder, and turns images into .bin files. Each step keeps its
' command in Tag as ">Action key=value ...", its label in Text, the full path of any image file in
' ToolTipText, and whether it is exported in Checked. The step buttons add nodes with default
' tags. AffichagePanel reads the selected node's tag back into the panel controls through
' RecupInfos and RecupInfosWrite, and btnValider_Click writes the controls back into the tag. Red
' nodes mark missing image files, and ActiverBoutonExport uses them to block the transfer.
' BtnConvertir_Click runs the programs under Tools inside a temporary Tools\Temp working directory
' and changes the process current directory while it runs.
Imports System.Security.Permissions
Imports System.IO
Imports System.Drawing.Imaging

Public Class frmHORLODEL

    Dim mnIndex As Integer
    Dim moDragNode As Object
    Dim boFlagEC As Boolean
    Dim objDragNode As Object
    Dim tblDrag(3, 3) As String

    ''' <summary>
    ''' Adds an Animation step after the user picks a .bin file. The bare file name goes into the
    ''' tag, which the transfer writes to index.txt. The full path goes into ToolTipText, where
    ''' BtnTransfert_Click finds the file to copy and the loader checks that it still exists.
    ''' </summary>
    Private Sub BtnAnim_Click(sender As System.Object, e As System.EventArgs) Handles BtnAnim.Click
        Dim noeud As System.Windows.Forms.TreeNode

        With ofdFichier
            .InitialDirectory = "c:\"
            .FileName = ""
            .Filter = "BIN files (*.bin)|*.bin"
            .FilterIndex = 2
            .RestoreDirectory = True
        End With

        If ofdFichier.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' Only the last four characters are compared, without regard to case, so "LOGO.BIN"
            ' passes and "logo.bin.txt" is refused.
            If LCase(Microsoft.VisualBasic.Right(ofdFichier.SafeFileName, 4)) <> LCase(".bin") Then
                MessageBox.Show("Ce fichier n'est pas un """ & ".bin" & """", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The name without its four-character extension may hold at most 8 characters:
            ' "anim1234.bin" (12 - 4 = 8) passes, while "animation.bin" (13 - 4 = 9) is refused.
            If Len(ofdFichier.SafeFileName) - 4 > 8 Then
                MessageBox.Show("Le nom du fichier excède 8 caractéres", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            noeud = New System.Windows.Forms.TreeNode("Animation")
            ' These are the default parameters of a new animation. The user changes them in the
            ' panel, and btnValider_Click rebuilds this string with the keys in the same order.
            noeud.Tag = ">Animation FileName=" & Trim(ofdFichier.SafeFileName) & " Repeat=1 Speed=8"
            noeud.ToolTipText = ofdFichier.FileName
            noeud.Text = "Animation - " & Trim(ofdFichier.SafeFileName)
            noeud.Checked = True
            ' Steps are always children of the root node, and save, load and transfer walk only
            ' that level. A new step goes to the end of the list.
            Me.tvScript.Nodes(0).Nodes.Add(noeud)
            ' The panel is filled from the new node's tag before the node is selected. Every step
            ' button follows this same add, show, select sequence.
            AffichagePanel(tvScript.Nodes(0).LastNode)
            tvScript.SelectedNode = tvScript.Nodes(0).LastNode

            tvScript.ExpandAll()

        End If

    End Sub

    ''' <summary>
    ''' Adds a text step with four empty lines, shown for temps=5. RecupInfosWrite finds each line
    ''' by the L1 to L4 markers that follow it, so their order in the tag matters.
    ''' </summary>
    Private Sub BtnTexte_Click(sender As System.Object, e As System.EventArgs) Handles BtnTexte.Click
        Dim noeud As System.Windows.Forms.TreeNode
        noeud = New System.Windows.Forms.TreeNode("Texte")
        noeud.Tag = ">Write temps=5 L1= L2= L3= L4= "
        noeud.Checked = True
        Me.tvScript.Nodes(0).Nodes.Add(noeud)
        AffichagePanel(tvScript.Nodes(0).LastNode)
        tvScript.SelectedNode = tvScript.Nodes(0).LastNode

        tvScript.ExpandAll()

    End Sub
    ''' <summary>
    ''' Clock, temperature and backup steps carry only a temps value, which AffichagePanel shows in
    ''' TxtTemps for all three.
    ''' </summary>
    Private Sub BtnHorloge_Click(sender As System.Object, e As System.EventArgs) Handles BtnHorloge.Click
        Dim noeud As System.Windows.Forms.TreeNode
        noeud = New System.Windows.Forms.TreeNode("Horloge")
        noeud.Tag = ">Clock temps=20"
        noeud.Checked = True
        Me.tvScript.Nodes(0).Nodes.Add(noeud)
        AffichagePanel(tvScript.Nodes(0).LastNode)
        tvScript.SelectedNode = tvScript.Nodes(0).LastNode

        tvScript.ExpandAll()

    End Sub
    Private Sub BtnTemp_Click(sender As System.Object, e As System.EventArgs) Handles BtnTemp.Click
        Dim noeud As System.Windows.Forms.TreeNode
        noeud = New System.Windows.Forms.TreeNode("Température")
        noeud.Tag = ">Temperature temps=10"
        noeud.Checked = True
        Me.tvScript.Nodes(0).Nodes.Add(noeud)
        AffichagePanel(tvScript.Nodes(0).LastNode)
        tvScript.SelectedNode = tvScript.Nodes(0).LastNode

        tvScript.ExpandAll()

    End Sub
    Private Sub BtnPile_Click(sender As System.Object, e As System.EventArgs) Handles BtnPile.Click
        Dim noeud As System.Windows.Forms.TreeNode
        noeud = New System.Windows.Forms.TreeNode("Pile")
        noeud.Tag = ">Backup temps=30"
        noeud.Checked = True
        Me.tvScript.Nodes(0).Nodes.Add(noeud)
        AffichagePanel(tvScript.Nodes(0).LastNode)
        tvScript.SelectedNode = tvScript.Nodes(0).LastNode

        tvScript.ExpandAll()

    End Sub
    ''' <summary>
    ''' Runs the same file checks as BtnAnim_Click. A vertical scroll tag also holds a four-digit
    ''' height, which btnValider_Click keeps at four digits and at most 320, and the Up flag shown
    ''' in cmbSensV.
    ''' </summary>
    Private Sub BtnScrollV_Click(sender As System.Object, e As System.EventArgs) Handles BtnScrollV.Click
        Dim noeud As System.Windows.Forms.TreeNode
        With ofdFichier
            .InitialDirectory = "c:\"
            .FileName = ""
            .Filter = "BIN files (*.bin)|*.bin"
            .FilterIndex = 2
            .RestoreDirectory = True
        End With

        If ofdFichier.ShowDialog() = Windows.Forms.DialogResult.OK Then

            If LCase(Microsoft.VisualBasic.Right(ofdFichier.SafeFileName, 4)) <> LCase(".bin") Then
                MessageBox.Show("Ce fichier n'est pas un """ & ".bin" & """", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If Len(ofdFichier.SafeFileName) - 4 > 8 Then
                MessageBox.Show("Le nom du fichier excède 8 caractéres", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            noeud = New System.Windows.Forms.TreeNode("Scrolling Vertical")
            noeud.Tag = ">Vertical FileName=" & Trim(ofdFichier.SafeFileName) & " height=0128 Speed=18 Up=1"
            noeud.ToolTipText = ofdFichier.FileName
            noeud.Text = "Scrolling Vertical - " & Trim(ofdFichier.SafeFileName)
            noeud.Checked = True
            Me.tvScript.Nodes(0).Nodes.Add(noeud)
            AffichagePanel(tvScript.Nodes(0).LastNode)
            tvScript.SelectedNode = tvScript.Nodes(0).LastNode

            tvScript.ExpandAll()
        End If

    End Sub
    ''' <summary>
    ''' The horizontal counterpart of the vertical scroll holds a width, which btnValider_Click
    ''' limits to 1280, and the Left flag shown in cmbSensH.
    ''' </summary>
    Private Sub BtnScrollH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnScrollH.Click
        Dim noeud As System.Windows.Forms.TreeNode
        With ofdFichier
            .InitialDirectory = "c:\"
            .FileName = ""
            .Filter = "BIN files (*.bin)|*.bin"
            .FilterIndex = 2
            .RestoreDirectory = True
        End With

        If ofdFichier.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If LCase(Microsoft.VisualBasic.Right(ofdFichier.SafeFileName, 4)) <> LCase(".bin") Then
                MessageBox.Show("Ce fichier n'est pas un """ & ".bin" & """", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If Len(ofdFichier.SafeFileName) - 4 > 8 Then
                MessageBox.Show("Le nom du fichier excède 8 caractéres", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            noeud = New System.Windows.Forms.TreeNode("Scrolling Horizontal")
            noeud.Tag = ">Horizontal FileName=" & Trim(ofdFichier.SafeFileName) & " width=0128 Speed=18 Left=1"
            noeud.ToolTipText = ofdFichier.FileName
            noeud.Text = "Scrolling Horizontal - " & Trim(ofdFichier.SafeFileName)
            noeud.Checked = True
            Me.tvScript.Nodes(0).Nodes.Add(noeud)
            AffichagePanel(tvScript.Nodes(0).LastNode)
            tvScript.SelectedNode = tvScript.Nodes(0).LastNode

            tvScript.ExpandAll()
        End If

    End Sub

    ''' <summary>
    ''' Adds a color step with R, G and B at 1. AffichagePanel writes these values into the Text of
    ''' the three combo boxes.
    ''' </summary>
    Private Sub BtnSetCoul_Click(sender As System.Object, e As System.EventArgs) Handles BtnSetCoul.Click
        Dim noeud As System.Windows.Forms.TreeNode
        noeud = New System.Windows.Forms.TreeNode("Couleur")
        noeud.Tag = ">SetColor R=1 G=1 B=1"
        noeud.Checked = True
        Me.tvScript.Nodes(0).Nodes.Add(noeud)
        AffichagePanel(tvScript.Nodes(0).LastNode)
        tvScript.SelectedNode = tvScript.Nodes(0).LastNode

        tvScript.ExpandAll()
    End Sub

    ''' <summary>
    ''' After frmSetClock closes, Globals.HeureParam is converted by date_en_temp_unix and written
    ''' as a single line of Unix seconds to time.txt in the chosen folder. Any exception from the
    ''' dialogs or the write is shown with its full text.
    ''' </summary>
    Private Sub btnSetClock_Click(sender As System.Object, e As System.EventArgs) Handles btnSetClock.Click
        Try
            frmSetClock.ShowDialog()

            If fbdTransfert.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()

                Dim oFile As StreamWriter

                ' False opens the file for overwriting rather than appending, so time.txt only
                ' ever holds the latest value.
                oFile = New StreamWriter(Path.Combine(fbdTransfert.SelectedPath, "time.txt"), False)
                oFile.WriteLine(date_en_temp_unix(Globals.HeureParam))

                oFile.Close()
                MessageBox.Show("Pour affecter l'heure, laisser le bouton ""USER"" appuyé au démarrage de la carte.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            StatusStrip1.Visible = False
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.ToString, "HORLODEL - Erreur Set Clock", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    Private Sub tvScript_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles tvScript.DragDrop

    End Sub

    Private Sub tvScript_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles tvScript.DragEnter

    End Sub

    Private Sub tvScript_ItemDrag(sender As Object, e As System.Windows.Forms.ItemDragEventArgs) Handles tvScript.ItemDrag

    End Sub


    ''' <summary>
    ''' Clicking any node, the root included, selects it, refreshes the panel and rechecks the
    ''' transfer button. The panel therefore always matches the node that btnValider_Click will
    ''' edit.
    ''' </summary>
    Private Sub tvScript_NodeMouseClick(sender As Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvScript.NodeMouseClick
        tvScript.SelectedNode = e.Node
        Me.AffichagePanel(e.Node)
        ActiverBoutonExport()

    End Sub
    ''' <summary>
    ''' Shows in panParam only the controls for the action named in the node's tag and fills them
    ''' from the tag's values. A node without a tag, such as the root, gives an empty action, so the
    ''' panel stays blank and btnValider is hidden. TextBox1 always receives the raw tag.
    ''' </summary>
    Public Sub AffichagePanel(ByVal Noeud As TreeNode)
        Dim ctn As Control
        Dim Action As String

        ' All parameter controls are hidden first and each case shows only its own set. This is
        ' what lets controls of different actions share the positions set in frmHORLODEL_Load.
        For Each ctn In panParam.Controls
            ctn.Visible = False
        Next

        If Noeud.Tag = Nothing Then
            Action = ""
            btnValider.Visible = False
        Else
            ' The action is the word between the leading ">" and the first space. For ">Clock
            ' temps=20" the space is at 7, so Mid takes 5 characters from position 2, "Clock",
            ' which is lowercased to "clock".
            Action = LCase(Mid(Noeud.Tag, 2, InStr(Noeud.Tag, " ") - 2))
            btnValider.Visible = True
        End If

        Select Case Action
            Case "animation"
                Me.TxtFichier.Visible = True
                Me.lblFichier.Visible = True
                Me.BtnFichier.Visible = True
                Me.txtRepeat.Visible = True
                Me.lblRepeat.Visible = True
                Me.txtVitesse.Visible = True
                Me.lblVitesse.Visible = True
                Me.TxtFichier.Text = RecupInfos("filename", Noeud.Tag)
                Me.txtRepeat.Text = RecupInfos("repeat", Noeud.Tag)
                Me.txtVitesse.Text = RecupInfos("speed", Noeud.Tag)
                ' The full path comes from ToolTipText. btnValider_Click requires this box to be
                ' non-empty before it rewrites a file step.
                Me.txtCheminFichier.Text = Noeud.ToolTipText
            Case "write"
                Me.TxtTemps.Visible = True
                Me.LblTemps.Visible = True
                Me.txtTexte1.Visible = True
                Me.txtTexte2.Visible = True
                Me.txtTexte3.Visible = True
                Me.txtTexte4.Visible = True
                Me.lblTexte.Visible = True
                Me.TxtTemps.Text = RecupInfos("temps", Noeud.Tag)
                Me.txtTexte1.Text = RecupInfosWrite("L1", Noeud.Tag)
                Me.txtTexte2.Text = RecupInfosWrite("L2", Noeud.Tag)
                Me.txtTexte3.Text = RecupInfosWrite("L3", Noeud.Tag)
                Me.txtTexte4.Text = RecupInfosWrite("L4", Noeud.Tag)

            ' The three timed steps share one layout. Each of them holds only temps, and
            ' btnValider_Click rebuilds each one under its own action name.
            Case "clock", "temperature", "backup"
                Me.LblTemps.Visible = True
                Me.TxtTemps.Visible = True
                Me.TxtTemps.Text = RecupInfos("temps", Noeud.Tag)

            Case "vertical"
                Me.TxtFichier.Visible = True
                Me.lblFichier.Visible = True
                Me.BtnFichier.Visible = True
                Me.txtHeight.Visible = True
                Me.lblHeight.Visible = True
                Me.txtVitesse.Visible = True
                Me.lblVitesse.Visible = True
                Me.cmbSensV.Visible = True
                Me.lblSens.Visible = True
                Me.TxtFichier.Text = RecupInfos("filename", Noeud.Tag)
                Me.txtHeight.Text = RecupInfos("height", Noeud.Tag)
                Me.txtVitesse.Text = RecupInfos("speed", Noeud.Tag)
                ' The tag's "1" or "0" selects the combo item through the ValueMember set in
                ' frmHORLODEL_Load.
                Me.cmbSensV.SelectedValue = RecupInfos("up", Noeud.Tag)
                Me.txtCheminFichier.Text = Noeud.ToolTipText

            Case "horizontal"
                Me.TxtFichier.Visible = True
                Me.lblFichier.Visible = True
                Me.BtnFichier.Visible = True
                Me.txtWidth.Visible = True
                Me.lblWidth.Visible = True
                Me.txtVitesse.Visible = True
                Me.lblVitesse.Visible = True
                Me.cmbSensH.Visible = True
                Me.lblSens.Visible = True
                Me.TxtFichier.Text = RecupInfos("filename", Noeud.Tag)
                Me.txtWidth.Text = RecupInfos("width", Noeud.Tag)
                Me.txtVitesse.Text = RecupInfos("speed", Noeud.Tag)
                Me.cmbSensH.SelectedValue = RecupInfos("left", Noeud.Tag)
                Me.txtCheminFichier.Text = Noeud.ToolTipText
            Case "setcolor"
                Me.lblRGB.Visible = True
                Me.cmbR.Visible = True
                Me.cmbG.Visible = True
                Me.cmbB.Visible = True
                Me.lblR.Visible = True
                Me.lblG.Visible = True
                Me.lblB.Visible = True
                ' The keys R, G and B are single letters, so RecupInfos takes the first "r", "g"
                ' or "b" after the first space. In ">SetColor R=1 G=1 B=1" that is each key
                ' itself, because the "r" at the end of SetColor lies before the space.
                Me.cmbR.Text = RecupInfos("R", Noeud.Tag)
                Me.cmbG.Text = RecupInfos("G", Noeud.Tag)
                Me.cmbB.Text = RecupInfos("B", Noeud.Tag)

            Case "brightness"
                Me.cmbLuminosité.Visible = True
                Me.lblLuminosité.Visible = True
                ' The brightness key is Lux, the same key btnValider_Click writes and
                ' BtnLuminosité_Click sets to 9.
                Me.cmbLuminosité.Text = RecupInfos("lux", Noeud.Tag)

        End Select

        Me.TextBox1.Text = Noeud.Tag

    End Sub

    ''' <summary>
    ''' Returns the value of one key=value field of a tag. It searches for the key without regard to
    ''' case, starting at the first space, and takes what follows the "=" up to the next space or
    ''' the end of the tag. The first match wins, so a key must not appear as text inside an earlier
    ''' field, for example in a file name.
    ''' </summary>
    Public Function RecupInfos(ByVal clef As String, ByVal LigneCommande As String) As String
        Dim Position As Integer

        Position = InStr(LigneCommande, " ")

        Dim TempDeb As Integer

        ' Starting at the first space skips the action word. Without it, the key R in a SetColor
        ' tag would match the "r" that ends "SetColor".
        TempDeb = InStr(Position, LCase(LigneCommande), LCase(clef))

        Dim TempFin As Integer

        Dim Info As String

        TempFin = InStr(TempDeb, LigneCommande, " ")

        ' The value starts Len(key) + 1 characters after the key, which skips "key=". For
        ' ">Animation FileName=a.bin Repeat=1 Speed=8" and the key "repeat", the key is at 27 and
        ' the next space at 35, so the value starts at 34 and is 35 - 34 = 1 character long: "1".
        ' When the field is last, the length passed reaches past the end and Mid returns the rest:
        ' ">Clock temps=20" puts the key at 8 and the start at 14, giving "20".
        If TempFin <> 0 Then
            'il y a d'autres éléments à lire après 
            Info = Mid(LigneCommande, Len(clef) + 1 + TempDeb, TempFin - (Len(clef) + 1 + TempDeb))
        Else
            'on est en fin de chaine
            Info = Mid(LigneCommande, Len(clef) + 1 + TempDeb, Len(clef) + 1 + TempDeb)
        End If

        RecupInfos = Info
    End Function
    ''' <summary>
    ''' Text lines may contain spaces, so a line cannot end at the next space as in RecupInfos. L1
    ''' runs up to the first "l2", L2 up to "l3", L3 up to "l4", and L4 up to the end of the tag.
    ''' Any other key leaves the result Nothing.
    ''' </summary>
    Public Function RecupInfosWrite(ByVal clef As String, ByVal LigneCommande As String) As String
        Dim TempDeb As Integer
        Dim TempFin As Integer
        Dim Info As String

        clef = LCase(clef)

        If clef = "l1" Then
            TempDeb = InStr(LCase(LigneCommande), clef)
            TempFin = InStr(LCase(LigneCommande), "l2")
            ' Adding 3 skips "L1=". In ">Write temps=5 L1=AB L2=...", "l1" is at 16 and "l2" at
            ' 22, so Mid takes 22 - 16 - 3 = 3 characters from 19: "AB" and the space before L2.
            ' Positions come from the lowercased tag, so the markers match in either case.
            Info = Mid(LigneCommande, TempDeb + 3, TempFin - TempDeb - 3)
        ElseIf clef = "l2" Then
            TempDeb = InStr(LCase(LigneCommande), clef)
            TempFin = InStr(LCase(LigneCommande), "l3")
            Info = Mid(LigneCommande, TempDeb + 3, TempFin - TempDeb - 3)
        ElseIf clef = "l3" Then
            TempDeb = InStr(LCase(LigneCommande), clef)
            TempFin = InStr(LCase(LigneCommande), "l4")
            Info = Mid(LigneCommande, TempDeb + 3, TempFin - TempDeb - 3)
        ElseIf clef = "l4" Then
            TempFin = InStr(LCase(LigneCommande), "l4")
            ' L4 has no marker after it, so it runs from three characters past "l4" to the end of
            ' the tag.
            Info = Mid(LigneCommande, TempFin + 3)
        End If

        RecupInfosWrite = Info
    End Function
    ''' <summary>
    ''' Input is valid when every visible, enabled TextBox except the txtTexte lines holds a number
    ''' other than "0". TxtFichier is disabled and so is never checked. btnValider_Click runs this check
    ''' before calling CInt on the height and width fields.
    ''' </summary>
    Public Function okSaisie() As Boolean
        Dim ctn As Control
        Dim blChampVide As Boolean = True

        For Each ctn In panParam.Controls
            ' The name test leaves out the four txtTexte lines, which hold free text. Combo boxes
            ' are not TextBoxes, so they are not checked here.
            If ctn.Visible = True And TypeOf ctn Is TextBox And ctn.Enabled = True And InStr(LCase(ctn.Name), LCase("txttexte")) = 0 Then
                ' A blank, a "0" or a non-numeric entry makes the result False. The loop still
                ' checks the other controls, but the result cannot return to True.
                If Trim(ctn.Text) = "" Or Trim(ctn.Text) = "0" Or Not (IsNumeric(ctn.Text)) Then
                    blChampVide = False
                    okSaisie = blChampVide
                End If
            End If
        Next

        okSaisie = blChampVide
    End Function
    ''' <summary>
    ''' Rebuilds the selected node's tag from the panel controls once okSaisie accepts them. The
    ''' action comes from the node's current tag, not from the visible controls. Each case writes
    ''' its keys in the same order as the step buttons, so AffichagePanel and the transfer read them
    ''' the same way.
    ''' </summary>
    Private Sub btnValider_Click(sender As System.Object, e As System.EventArgs) Handles btnValider.Click
        Dim Action As String

        If okSaisie() = False Then
            MessageBox.Show("Erreur de saisie.", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If tvScript.SelectedNode.Tag = Nothing Then
            Action = ""
        Else
            ' Uses the same action extraction as AffichagePanel: the word between ">" and the
            ' first space, lowercased.
            Action = LCase(Mid(tvScript.SelectedNode.Tag, 2, InStr(tvScript.SelectedNode.Tag, " ") - 2))
        End If


        Select Case Action
            Case "animation"
                ' A file step is rewritten only when a path is set. ForeColor goes back to black
                ' only when that file exists, so a step the loader marked red stays red, and keeps
                ' blocking the transfer, until it points to an existing file.
                If Trim(txtCheminFichier.Text) <> "" Then
                    If File.Exists(txtCheminFichier.Text) Then
                        tvScript.SelectedNode.ForeColor = Color.Black
                    End If
                    tvScript.SelectedNode.Tag = ">Animation FileName=" & Trim(TxtFichier.Text) & " Repeat=" & txtRepeat.Text & " Speed=" & txtVitesse.Text
                    tvScript.SelectedNode.Text = "Animation - " & Trim(TxtFichier.Text)
                    tvScript.SelectedNode.ToolTipText = Trim(txtCheminFichier.Text)
                Else
                    MessageBox.Show("Fichier animation non renseigné.", "Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Case "write" '>Write temps=5 L1= L2= L3= L4= "
                ' Each text line is cut to 16 characters before it goes into the tag.
                tvScript.SelectedNode.Tag = ">Write temps=" & Me.TxtTemps.Text & " L1=" & Microsoft.VisualBasic.Left(Me.txtTexte1.Text, 16) & " L2=" & Microsoft.VisualBasic.Left(Me.txtTexte2.Text, 16) & " L3=" & Microsoft.VisualBasic.Left(Me.txtTexte3.Text, 16) & " L4=" & Microsoft.VisualBasic.Left(Me.txtTexte4.Text, 16)

                ' The label shows the first non-blank line, trimmed, cut to 8 characters and
                ' quoted with "...". A first line "Salut" gives Texte - "Salut...", and four blank
                ' lines give just "Texte".
                If Trim(txtTexte1.Text) <> "" Then
                    tvScript.SelectedNode.Text = "Texte - " & """" & Microsoft.VisualBasic.Left(Trim(txtTexte1.Text), 8) & "..." & """"

                ElseIf Trim(txtTexte2.Text) <> "" Then
                    tvScript.SelectedNode.Text = "Texte - " & """" & Microsoft.VisualBasic.Left(Trim(txtTexte2.Text), 8) & "..." & """"

                ElseIf Trim(txtTexte3.Text) <> "" Then
                    tvScript.SelectedNode.Text = "Texte - " & """" & Microsoft.VisualBasic.Left(Trim(txtTexte3.Text), 8) & "..." & """"

                ElseIf Trim(txtTexte4.Text) <> "" Then
                    tvScript.SelectedNode.Text = "Texte - " & """" & Microsoft.VisualBasic.Left(Trim(txtTexte4.Text), 8) & "..." & """"
                Else
                    tvScript.SelectedNode.Text = "Texte"
                End If
            Case "clock"
                tvScript.SelectedNode.Tag = ">Clock temps=" & Me.TxtTemps.Text
            Case "temperature"
                tvScript.SelectedNode.Tag = ">Temperature temps=" & Me.TxtTemps.Text
            Case "backup"
                tvScript.SelectedNode.Tag = ">Backup temps=" & Me.TxtTemps.Text
            Case "vertical"
                If Trim(txtCheminFichier.Text) <> "" Then
                    ' A height above 320 is refused with a warning, and the node is left
                    ' unchanged.
                    If CInt(txtHeight.Text) <= 320 Then
                        If File.Exists(txtCheminFichier.Text) Then
                            tvScript.SelectedNode.ForeColor = Color.Black
                        End If
                        ' CInt drops any leading zeros from the entry, so "0128" becomes "128".
                        ' Globals.AjoutCaractereDebut is then given "0" and 4, which matches the
                        ' four-digit form "0128" of a new step. Up takes cmbSensV's value, "1" or
                        ' "0".
                        tvScript.SelectedNode.Tag = ">Vertical FileName=" & Trim(TxtFichier.Text) & " " & "height=" & Globals.AjoutCaractereDebut(CInt(txtHeight.Text).ToString, "0", 4) & " " & "Speed=" & txtVitesse.Text & " " & "Up=" & cmbSensV.SelectedValue
                        tvScript.SelectedNode.Text = "Scrolling Vertical - " & Trim(TxtFichier.Text)
                        tvScript.SelectedNode.ToolTipText = Trim(txtCheminFichier.Text)
                    Else
                        MessageBox.Show("Saisir 320 maximum pour la hauteur.", "Erreur Hauteur", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    MessageBox.Show("Image pour scrolling non renseignée.", "Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                ' >Vertical FileName=nom.bin height=1088 Speed=15 Up=1
            Case "horizontal"
                If Trim(txtCheminFichier.Text) <> "" Then
                    ' Width follows the same rules as height, with 1280 as the limit, and Left
                    ' takes cmbSensH's value.
                    If CInt(txtWidth.Text) <= 1280 Then
                        If File.Exists(txtCheminFichier.Text) Then
                            tvScript.SelectedNode.ForeColor = Color.Black
                        End If
                        tvScript.SelectedNode.Tag = ">Horizontal FileName=" & Trim(TxtFichier.Text) & " " & "width=" & Globals.AjoutCaractereDebut(CInt(txtWidth.Text).ToString, "0", 4) & " " & "Speed=" & txtVitesse.Text & " " & "Left=" & cmbSensH.SelectedValue
                        tvScript.SelectedNode.Text = "Scrolling Horizontal - " & Trim(TxtFichier.Text)
                        tvScript.SelectedNode.ToolTipText = Trim(txtCheminFichier.Text)
                    Else
                        MessageBox.Show("Saisir 1280 maximum pour la largeur.", "Erreur largeur", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    MessageBox.Show("Image pour scrolling non renseignée.", "Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            Case "setcolor"
                tvScript.SelectedNode.Tag = ">SetColor R=" & cmbR.Text & " G=" & cmbG.Text & " B=" & cmbB.Text
            Case "brightness"
                tvScript.SelectedNode.Tag = ">Brightness Lux=" & Me.cmbLuminosité.Text
        End Select
        tvScript.SelectedNode = tvScript.SelectedNode
        ' This runs after every edit because a node's color may just have changed from red to
        ' black.
        ActiverBoutonExport()
        tvScript.Focus()
    End Sub

    ''' <summary>
    ''' Places the parameter controls of every action in overlapping spots of panParam.
    ''' AffichagePanel shows only one action's set at a time, so txtHeight and txtWidth can share
    ''' one spot, and cmbSensH, cmbSensV and txtTexte2 can share another.
    ''' </summary>
    Private Sub frmHORLODEL_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.Text & " " & Versions.HORLODELVersion
        LblTemps.Location = New System.Drawing.Point(19, 24)
        TxtTemps.Location = New System.Drawing.Point(94, 21)

        Me.lblTexte.Location = New System.Drawing.Point(19, 50)
        Me.txtTexte1.Location = New System.Drawing.Point(94, 47)
        Me.txtTexte2.Location = New System.Drawing.Point(94, 73)
        Me.txtTexte3.Location = New System.Drawing.Point(94, 99)
        Me.txtTexte4.Location = New System.Drawing.Point(94, 125)

        Me.cmbSensH.Location = New System.Drawing.Point(94, 73)
        Me.cmbSensV.Location = New System.Drawing.Point(94, 73)

        Me.lblSens.Location = New System.Drawing.Point(19, 79)

        Me.lblHeight.Location = New System.Drawing.Point(19, 103)
        Me.txtHeight.Location = New System.Drawing.Point(94, 103)

        Me.lblWidth.Location = New System.Drawing.Point(19, 103)
        Me.txtWidth.Location = New System.Drawing.Point(94, 103)

        Me.lblRGB.Location = New System.Drawing.Point(19, 24)

        Me.cmbR.Location = New System.Drawing.Point(97, 21)

        Me.cmbG.Location = New System.Drawing.Point(141, 21)

        Me.cmbB.Location = New System.Drawing.Point(185, 21)
        Me.lblR.Location = New System.Drawing.Point(107, 15)
        Me.lblG.Location = New System.Drawing.Point(152, 15)
        Me.lblB.Location = New System.Drawing.Point(198, 15)

        Me.lblLuminosité.Location = New System.Drawing.Point(19, 24)
        Me.cmbLuminosité.Location = New System.Drawing.Point(94, 21)
        Me.btnValider.Location = New System.Drawing.Point(300, 112)
        Me.panParam.Size = New System.Drawing.Point(437, 184)

        ' The direction combo boxes are bound to small tables. The "lbl" column holds "1" or "0",
        ' the value written to and read from the Up= and Left= keys, and "val" holds the text
        ' shown. For cmbSensH "1" means left, and for cmbSensV "1" means up.
        Dim tbl As DataTable
        tbl = New DataTable
        tbl.Columns.Add("lbl")
        tbl.Columns.Add("val")
        tbl.Rows.Add("1", "Vers la gauche")
        tbl.Rows.Add("0", "Vers la droite")

        cmbSensH.DataSource = tbl
        cmbSensH.ValueMember = "lbl"
        cmbSensH.DisplayMember = "val"


        tbl = New DataTable
        tbl.Columns.Add("lbl")
        tbl.Columns.Add("val")
        tbl.Rows.Add("1", "Vers la haut")
        tbl.Rows.Add("0", "Vers la bas")

        cmbSensV.DataSource = tbl
        cmbSensV.ValueMember = "lbl"
        cmbSensV.DisplayMember = "val"

        ' The converter list shows its rows in columns, and AllowDrop lets files and folders be
        ' dropped on it, which lvConverter_DragEnter and lvConverter_DragDrop handle.
        Me.lvConverter.View = View.Details
        Me.lvConverter.AllowDrop = True

    End Sub

    ''' <summary>
    ''' Moves the selected step one place up among its siblings. The clone is inserted before the
    ''' original is removed, so indexes refer to the unchanged list. With [A, B, C] and B selected,
    ''' inserting at 0 gives [B', A, B, C], and removing B leaves [B', A, C]. Level 0 is the root,
    ''' which is never moved.
    ''' </summary>
    Private Sub btnDeplacementHaut_Click(sender As System.Object, e As System.EventArgs) Handles btnDeplacementHaut.Click
        If Not tvScript.SelectedNode Is Nothing Then
            If tvScript.SelectedNode.Level <> 0 Then
                With tvScript.SelectedNode
                    Dim noeud As TreeNode = .Clone
                    .Parent.Nodes.Insert(.Index - 1, noeud)
                    .Remove()
                    tvScript.SelectedNode = noeud
                    tvScript.Focus()
                End With
            End If
        End If
    End Sub
    ''' <summary>
    ''' Moving down inserts two places on, because the original still occupies its own slot. With
    ''' [A, B, C, D] and B at index 1, inserting at 3 gives [A, B, C, B', D], and removing B leaves
    ''' [A, C, B', D]. The clone then becomes the selection.
    ''' </summary>
    Private Sub btnDeplacementBas_Click(sender As System.Object, e As System.EventArgs) Handles btnDeplacementBas.Click
        If Not tvScript.SelectedNode Is Nothing Then
            If tvScript.SelectedNode.Level <> 0 Then
                With tvScript.SelectedNode
                    Dim noeud As TreeNode = .Clone
                    .Parent.Nodes.Insert(.Index + 2, noeud)
                    .Remove()
                    tvScript.SelectedNode = noeud
                    tvScript.Focus()
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes the selected step, but never the root. It then refreshes the panel from the node the
    ''' tree selects next and rechecks the transfer button, since the deleted step may have been a
    ''' red one blocking it.
    ''' </summary>
    Private Sub btnSupp_Click(sender As System.Object, e As System.EventArgs) Handles btnSupp.Click
        If Not tvScript.SelectedNode Is Nothing Then
            If tvScript.SelectedNode.Level <> 0 Then
                tvScript.SelectedNode.Remove()
                AffichagePanel(tvScript.SelectedNode)
                ActiverBoutonExport()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Replaces the file of the step being edited. Only the panel fields change here; the node's
    ''' tag and ToolTipText take the new file when btnValider_Click runs.
    ''' </summary>
    Private Sub BtnFichier_Click(sender As System.Object, e As System.EventArgs) Handles BtnFichier.Click
        With ofdFichier
            .InitialDirectory = "c:\"
            .FileName = ""
            .Filter = "BIN files (*.bin)|*.bin"
            .FilterIndex = 2
            ' ofdFichier is shared with BtnAjFichiers_Click, which turns Multiselect on.
            .Multiselect = False
            .RestoreDirectory = True
        End With

        If ofdFichier.ShowDialog() = Windows.Forms.DialogResult.OK Then

            If LCase(Microsoft.VisualBasic.Right(ofdFichier.SafeFileName, 4)) <> LCase(".bin") Then
                MessageBox.Show("Ce fichier n'est pas un """ & ".bin" & """", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If Len(ofdFichier.SafeFileName) - 4 > 8 Then
                MessageBox.Show("Le nom du fichier excède 8 caractéres", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The bare name goes into TxtFichier, which feeds the tag. The full path goes into
            ' txtCheminFichier, which becomes the node's ToolTipText.
            TxtFichier.Text = ofdFichier.SafeFileName
            txtCheminFichier.Text = ofdFichier.FileName
        End If

    End Sub
    ''' <summary>
    ''' Writes the script into the chosen folder and copies the image files next to it. index.txt
    ''' gets the lines of Globals.InfoEnTete, then the tag of each checked step in tree order, then
    ''' a closing "#". Unchecked steps are left out of both the script and the copy.
    ''' </summary>
    Private Sub BtnTransfert_Click(sender As System.Object, e As System.EventArgs) Handles BtnTransfert.Click
        Try
            If fbdTransfert.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()


                StatusStrip1.Visible = True

                Dim oFile As StreamWriter

                oFile = New StreamWriter(fbdTransfert.SelectedPath & "\" & "index.txt", False)
                For i = 0 To UBound(Globals.InfoEnTete)
                    oFile.WriteLine(Globals.InfoEnTete(i))
                Next

                For Each Noeud As TreeNode In tvScript.Nodes(0).Nodes
                    If Noeud.Checked = True Then
                        oFile.WriteLine(Noeud.Tag)
                    End If
                Next
                oFile.WriteLine("#")

                oFile.Close()

                ' The bar's maximum counts every step, but it advances only for checked ones, so
                ' it can stop short of full when some steps are unchecked.
                Me.TSPGtransfert.Minimum = 1
                Me.TSPGtransfert.Maximum = tvScript.Nodes(0).Nodes.Count

                For Each Noeud As TreeNode In tvScript.Nodes(0).Nodes
                    If Noeud.Checked = True Then
                        Me.TSPGtransfert.Increment(1)
                        ' The status shows the text after the last backslash of the step's path,
                        ' such as "anim1.bin" for "C:\img\anim1.bin". The copy below uses the same
                        ' bare name in the target folder.
                        Me.TSSLtransfert.Text = "Transfert : " & Mid(Noeud.ToolTipText, InStrRev(Noeud.ToolTipText, "\") + 1)
                        Application.DoEvents()
                        ' Animation and scrolling files are copied when their source path
                        ' (ToolTipText) exists, under their bare file name, replacing any existing
                        ' copy.
                        If File.Exists(Noeud.ToolTipText) And (InStr(LCase(Noeud.Tag), LCase(">anim")) Or InStr(LCase(Noeud.Tag), LCase(">vert")) Or InStr(LCase(Noeud.Tag), LCase(">hori"))) Then
                            FileIO.FileSystem.CopyFile(Noeud.ToolTipText, fbdTransfert.SelectedPath & "\" & Mid(Noeud.ToolTipText, InStrRev(Noeud.ToolTipText, "\") + 1), True)
                        End If
                        Application.DoEvents()
                    End If

                Next

                Cursor.Current = Cursors.Default
                ' The confirmation appears only after every copy has finished. Any exception goes
                ' to the Catch block, which hides the status strip again.
                frmTransfertOK.ShowDialog()
            End If
        Catch ex As Exception
            StatusStrip1.Visible = False
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.ToString, "HORLODEL - Erreur transfert", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub TSMIquitter_Click(sender As System.Object, e As System.EventArgs) Handles TSMIquitter.Click
        Close()
    End Sub

    ''' <summary>
    ''' Each step is stored as one line, "Text;Tag;ToolTipText;Checked", with Checked written as
    ''' True or False. The loader finds the tag by its ">" and the last two fields from the end, so
    ''' only the label and the tag may hold a ";".
    ''' </summary>
    Private Sub TSMISaveScript_Click(sender As System.Object, e As System.EventArgs) Handles TSMISaveScript.Click
        Try

            Dim TitreRacine As String
            Dim NomScript As String
            Dim NomFichier As String

            ' The proposed file name is the root label after its first "-": "HORLODEL - demo"
            ' gives "demo" after Trim. A root without "-", such as the new-script "HORLODEL",
            ' gives "ScritpHDEL".
            TitreRacine = tvScript.Nodes(0).Text
            If InStr(TitreRacine, "-") = 0 Then
                NomScript = "ScritpHDEL"
            Else
                NomScript = Mid(TitreRacine, InStr(TitreRacine, "-") + 1, Len(TitreRacine) - InStr(TitreRacine, "-"))
            End If

            With SFDsaveScript
                .InitialDirectory = "c:\"
                .FileName = Trim(NomScript)
                .Filter = "HDS files (*.hds)|*.hds"
                .FilterIndex = 2
                .RestoreDirectory = True
            End With

            With SFDsaveScript
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim oFile As StreamWriter

                    ' Every step is saved, checked or not, so that reloading the script restores
                    ' the unchecked ones as well.
                    oFile = New StreamWriter(.FileName, False)
                    For Each Noeud As TreeNode In tvScript.Nodes(0).Nodes
                        oFile.WriteLine(Noeud.Text & ";" & Noeud.Tag & ";" & Noeud.ToolTipText & ";" & Noeud.Checked)
                    Next

                    oFile.Close()
                    ' After saving, the root is renamed "HORLODEL - " plus the saved file name
                    ' minus its last four characters. C:\s\demo.hds gives "HORLODEL - demo", and
                    ' the next save proposes "demo".
                    NomFichier = Microsoft.VisualBasic.Right(.FileName, Len(.FileName) - InStrRev(.FileName, "\"))
                    tvScript.Nodes(0).Text = "HORLODEL - " & Microsoft.VisualBasic.Left(NomFichier, Len(NomFichier) - 4)
                End If
            End With
        Catch ex As Exception
            StatusStrip1.Visible = False
            MessageBox.Show(ex.ToString, "HORLODEL - Erreur Sauvegarde", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub TSMIOuvrirScript_Click(sender As System.Object, e As System.EventArgs) Handles TSMIOuvrirScript.Click
        Dim oFile As StreamReader
        Dim Ligne As String
        Dim noeud As System.Windows.Forms.TreeNode
        Dim VarTreeText As String
        Dim VarSeparator1 As Integer
        Dim VarSeparator2 As Integer
        Dim VarScript As String
        Dim VarTip As String
        Dim VarCheck As String


        With ofdFichier
            .InitialDirectory = "c:\"
            .FileName = "ScritpHDEL"
            .Filter = "HDS files (*.hds)|*.hds"
            .FilterIndex = 2
            .RestoreDirectory = True
        End With

        If ofdFichier.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If LCase(Microsoft.VisualBasic.Right(ofdFichier.SafeFileName, 4)) <> LCase(".hds") Then
                MessageBox.Show("Ce fichier n'est pas un script pour l'HORLODEL""", "HORLODEL - Erreur script", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' Clearing the tree and creating a new root only happen after the extension check
            ' passes, so a refused file leaves the current script untouched.
            oFile = New StreamReader(ofdFichier.FileName)

            tvScript.Nodes.Clear()
            ' The root label is built from the file name without ".hds", in the form
            ' TSMISaveScript_Click later parses to propose a name.
            noeud = New System.Windows.Forms.TreeNode("HORLODEL - " & Microsoft.VisualBasic.Left(ofdFichier.SafeFileName, Len(ofdFichier.SafeFileName) - 4))
            tvScript.Nodes.Add(noeud)

            Ligne = oFile.ReadLine
            Do While Not IsNothing(Ligne)
                ' The tag starts with ">" and the last two fields are found from the end, so a
                ' ";" typed in a text stays in its step.
                VarSeparator1 = InStr(Ligne, ";>")
                VarTreeText = Microsoft.VisualBasic.Left(Ligne, VarSeparator1 - 1)

                ' For "Horloge;>Clock temps=20;;True", ";>" is at 8, so the label is "Horloge".
                ' The last ";" is at 25 and the one before it at 24, so the tag is the 15
                ' characters from position 9, ">Clock temps=20". The path between positions 24 and
                ' 25 is empty, and "True" remains for Checked.
                VarSeparator2 = InStrRev(Ligne, ";", InStrRev(Ligne, ";") - 1)
                VarScript = Mid(Ligne, VarSeparator1 + 1, VarSeparator2 - VarSeparator1 - 1)

                VarSeparator1 = InStr(VarSeparator2 + 1, Ligne, ";")
                VarTip = Mid(Ligne, VarSeparator2 + 1, VarSeparator1 - VarSeparator2 - 1)

                VarCheck = Mid(Ligne, VarSeparator1 + 1)

                noeud = New System.Windows.Forms.TreeNode(VarTreeText)
                noeud.Tag = VarScript
                noeud.ToolTipText = VarTip
                ' Animation and vertical scroll steps whose saved path no longer exists are drawn
                ' red. ActiverBoutonExport disables the transfer while any red step is checked.
                If (Not File.Exists(VarTip)) And (InStr(LCase(VarScript), LCase(">anim")) Or InStr(LCase(VarScript), LCase(">vert"))) Then
                    noeud.ForeColor = Color.Red
                End If
                ' The "True" or "False" text is converted to Boolean by the implicit conversion of
                ' Visual Basic.
                noeud.Checked = VarCheck
                tvScript.Nodes(0).Nodes.Add(noeud)
                noeud = Nothing
                Ligne = oFile.ReadLine
            Loop

            oFile.Close()
            tvScript.ExpandAll()
            ' The first step is shown and selected once the whole file is read.
            AffichagePanel(tvScript.Nodes(0).Nodes(0))
            tvScript.SelectedNode = tvScript.Nodes(0).Nodes(0)
            ActiverBoutonExport()
        End If

    End Sub
    ''' <summary>
    ''' Sans_Erreur becomes True when at least one checked step is red, and the transfer button is
    ''' enabled only when none is. Red comes from the loader and is cleared by btnValider_Click.
    ''' </summary>
    Public Sub ActiverBoutonExport()
        Dim Sans_Erreur As Boolean

        Sans_Erreur = False

        For Each Noeud As TreeNode In tvScript.Nodes(0).Nodes
            If Noeud.ForeColor = Color.Red And Noeud.Checked = True Then
                Sans_Erreur = True
            End If
        Next
        BtnTransfert.Enabled = Not Sans_Erreur
    End Sub

    ''' <summary>
    ''' A new script gets a root without a tag, so clicking it shows an empty panel and the next
    ''' save proposes "ScritpHDEL".
    ''' </summary>
    Private Sub TSMINouveauScript_Click(sender As System.Object, e As System.EventArgs) Handles TSMINouveauScript.Click
        tvScript.Nodes.Clear()
        Dim noeud As System.Windows.Forms.TreeNode
        noeud = New System.Windows.Forms.TreeNode("HORLODEL")
        tvScript.Nodes.Add(noeud)

        Dim ctn As Control

        For Each ctn In panParam.Controls
            ctn.Visible = False
        Next

    End Sub
    Private Sub TSSLtransfert_Click(sender As System.Object, e As System.EventArgs) Handles TSSLtransfert.Click

    End Sub
    ''' <summary>
    ''' Save is enabled only while the root has steps. This is rechecked each time the File menu is
    ''' clicked.
    ''' </summary>
    Private Sub TSMIfichier_Click(sender As System.Object, e As System.EventArgs) Handles TSMIfichier.Click
        If tvScript.Nodes(0).Nodes.Count = 0 Then
            TSMISaveScript.Enabled = False
        Else
            TSMISaveScript.Enabled = True
        End If

    End Sub

    Private Sub tvScript_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles tvScript.AfterSelect

    End Sub

    ''' <summary>
    ''' Adds a brightness step with Lux=9, which AffichagePanel shows in cmbLuminosité.
    ''' </summary>
    Private Sub BtnLuminosité_Click(sender As System.Object, e As System.EventArgs) Handles BtnLuminosité.Click
        Dim noeud As System.Windows.Forms.TreeNode

        noeud = New System.Windows.Forms.TreeNode("Luminosité")
        noeud.Tag = ">Brightness Lux=9"
        noeud.Checked = True
        Me.tvScript.Nodes(0).Nodes.Add(noeud)
        AffichagePanel(tvScript.Nodes(0).LastNode)
        tvScript.SelectedNode = tvScript.Nodes(0).LastNode

        tvScript.ExpandAll()
    End Sub
    ''' <summary>
    ''' Converts the time to UTC, with ToUniversalTime treating a Local or Unspecified value as
    ''' local time, then subtracts 1970-01-01. For example, 1970-01-02 00:00 UTC gives 86400.
    ''' Assigning the Double from TotalSeconds to a Long rounds it to the nearest whole second.
    ''' </summary>
    Public Function date_en_temp_unix(ByVal dt As DateTime) As Long
        Dim d1970 As New DateTime(1970, 1, 1)
        Dim ts As TimeSpan = dt.ToUniversalTime() - d1970
        Dim unixtime As Long = ts.TotalSeconds
        Return unixtime
    End Function


    ''' <summary>
    ''' Adds one converter row for each chosen image. The frame count of the first frame dimension
    ''' is above 1 for an animated GIF, which BtnConvertir_Click splits into frames. The image is
    ''' disposed right after counting, so the file is not held open.
    ''' </summary>
    Private Sub BtnAjFichiers_Click(sender As System.Object, e As System.EventArgs) Handles BtnAjFichiers.Click
        With ofdFichier
            .InitialDirectory = "c:\"
            .FileName = ""
            .Filter = "GIF files (*.gif)|*.gif|BMP files (*.bmp)|*.bmp|JPG files (*.jpg)|*.jpg|PNG files (*.png)|*.png"
            .FilterIndex = 2
            .Multiselect = True
            .RestoreDirectory = True
        End With

        If ofdFichier.ShowDialog() = Windows.Forms.DialogResult.OK Then

            'Recupération des images...
            For i As Integer = 0 To ofdFichier.FileNames.Length - 1
                Dim imgImage As Image
                Dim imgDimension As FrameDimension
                Dim nb As Integer
                imgImage = Image.FromFile(ofdFichier.FileNames(i))
                imgDimension = New FrameDimension(imgImage.FrameDimensionsList(0))
                nb = imgImage.GetFrameCount(imgDimension)
                imgImage.Dispose()

                Dim itm As New ListViewItem

                ' The columns are, in order: the name after the last backslash, the full path, the
                ' frame count, an empty status, and the last three characters of the path as the
                ' type, such as "png".
                itm.Text = Microsoft.VisualBasic.Right(ofdFichier.FileNames(i), Len(ofdFichier.FileNames(i)) - InStrRev(ofdFichier.FileNames(i), "\")) 'stra(0)
                itm.SubItems.Add(ofdFichier.FileNames(i)) 'stra(1)
                itm.SubItems.Add(nb) 'stra(2)
                itm.SubItems.Add("") ' stra(3)
                itm.SubItems.Add(Microsoft.VisualBasic.Right(ofdFichier.FileNames(i), 3)) ' stra(4)

                Me.lvConverter.Items.Add(itm)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Adds a folder row whose type is whichever of .bin or .png is more common among the folder's
    ''' top-level files, with a tie going to png. With 3 .bin and 3 .png files, the row gets png and
    ''' 3. BtnConvertir_Click then processes only files of that type from the folder.
    ''' </summary>
    Private Sub BtnAjDossiers_Click(sender As System.Object, e As System.EventArgs) Handles BtnAjDossiers.Click
        Dim nb As Integer
        Dim nbbin As Integer
        Dim nbpng As Integer
        Dim Di_Files As DirectoryInfo
        Dim Type As String

        If fbdTransfert.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Di_Files = New DirectoryInfo(fbdTransfert.SelectedPath)
            nbbin = Di_Files.GetFiles("*.bin").Length
            nbpng = Di_Files.GetFiles("*.png").Length
            If nbbin > nbpng Then
                nb = nbbin
                Type = "bin"
            Else
                nb = nbpng
                Type = "png"
            End If

            Dim itm As New ListViewItem

            itm.Text = Microsoft.VisualBasic.Right(fbdTransfert.SelectedPath, Len(fbdTransfert.SelectedPath) - InStrRev(fbdTransfert.SelectedPath, "\")) 'stra(0)
            itm.SubItems.Add(fbdTransfert.SelectedPath) 'stra(1)
            itm.SubItems.Add(nb) 'stra(2)
            itm.SubItems.Add("") ' stra(3)
            itm.SubItems.Add(Type) ' stra(4)

            Me.lvConverter.Items.Add(itm)
        End If
    End Sub

    Private Sub lvConverter_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles lvConverter.DragDrop

        Dim filesArray() As String
        Dim Extension As String
        Dim i As Integer
        Dim nb As Integer
        Dim nbbin As Integer
        Dim nbpng As Integer

        Dim Type As String

        'Fichiers est le nom ("Path") de ton fichier(s) à créer l'item
        filesArray = e.Data.GetData(DataFormats.FileDrop)

        For i = 0 To filesArray.Length - 1

            ' The extension is the last four characters, lowercased, so "Logo.PNG" is accepted.
            Extension = LCase(Microsoft.VisualBasic.Right(filesArray(i).ToString, 4))

            If Extension = ".png" Or Extension = ".jpg" Or Extension = ".bmp" Or Extension = ".gif" Or System.IO.File.GetAttributes(filesArray(i).ToString) = System.IO.FileAttributes.Directory Then

                If System.IO.File.GetAttributes(filesArray(i).ToString) = System.IO.FileAttributes.Directory Then

                    Dim Di_Files As DirectoryInfo

                    Di_Files = New DirectoryInfo(filesArray(i).ToString)
                    nbbin = Di_Files.GetFiles("*.bin").Length
                    nbpng = Di_Files.GetFiles("*.png").Length
                    If nbbin > nbpng Then
                        nb = nbbin
                        Type = "bin"
                    Else
                        nb = nbpng
                        Type = "png"
                    End If

                Else
                    Dim imgImage As Image
                    Dim imgDimension As FrameDimension
                    imgImage = Image.FromFile(filesArray(i))
                    imgDimension = New FrameDimension(imgImage.FrameDimensionsList(0))
                    nb = imgImage.GetFrameCount(imgDimension)
                    imgImage.Dispose()
                    ' As for chosen files, the type is the last three characters of the file name.
                    Type = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Right(filesArray(i), Len(filesArray(i)) - InStrRev(filesArray(i), "\")), 3)
                End If

                Dim itm As New ListViewItem

                itm.Text = Microsoft.VisualBasic.Right(filesArray(i), Len(filesArray(i)) - InStrRev(filesArray(i), "\")) 'stra(0)
                itm.SubItems.Add(filesArray(i)) 'stra(1)
                itm.SubItems.Add(nb) 'stra(2)
                itm.SubItems.Add("") ' stra(3)
                itm.SubItems.Add(Type) ' stra(4)

                Me.lvConverter.Items.Add(itm)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Only file drops get the Copy effect. Any other data keeps the default no-drop effect, so
    ''' lvConverter_DragDrop receives only file lists.
    ''' </summary>
    Private Sub lvConverter_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles lvConverter.DragEnter

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If

    End Sub
    ''' <summary>
    ''' For each row not yet done, copies its images into a fresh Tools\Temp folder and converts
    ''' them with the programs under Tools. It joins the results into one .bin, plus a .txt of
    ''' header parts for images, copies these to txtCheminDest and marks the row green. During the
    ''' loop the current directory is Temp, so Environment.CurrentDirectory means Temp, while
    ''' RepactuelExe keeps the starting folder for finding Tools and returning there at the end.
    ''' </summary>
    Private Sub BtnConvertir_Click(sender As System.Object, e As System.EventArgs) Handles BtnConvertir.Click
        Dim RepactuelExe As Object
        Dim i As Integer
        Dim Di_Temp As DirectoryInfo
        Dim Di_results As Object
        Dim Nom_fichier As String
        Dim j As Integer
        Dim fich As Boolean
        Dim nomcomplet As String
        Dim Type As String
        Dim nbfichtot As Integer
        Dim nbfich As Integer
        Dim FileTemp As System.IO.FileInfo

        If Trim(txtCheminDest.Text = "") Then
            MessageBox.Show("Veuillez saisir un chemin de sortie.", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If lvConverter.Items.Count = 0 Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        'Vérifie s'il existe un répertoire Temp et le supprime s'il existe
        fich = IO.Directory.Exists(Environment.CurrentDirectory + "\Tools\Temp")
        ' Temp is recreated empty so that files left from an earlier run cannot end up in this
        ' output.
        If fich = True Then
            IO.Directory.Delete(Environment.CurrentDirectory + "\Tools\Temp", True)
        End If

        'Crée le répertoire Temp
        IO.Directory.CreateDirectory(Environment.CurrentDirectory + "\Tools\Temp")

        'Sauvegarde le répertoire courant
        RepactuelExe = Environment.CurrentDirectory

        'Déplace le répertoire courant dans le répertoire temp
        IO.Directory.SetCurrentDirectory(Environment.CurrentDirectory + "\Tools\Temp")

        For i = 0 To lvConverter.Items.Count - 1

            ' A green row was converted by an earlier click and is skipped.
            If lvConverter.Items(i).ForeColor <> Color.Green Then

                ' A file is converted on its own, whatever its other attributes, and a folder is
                ' copied whole.
                If IsFichier(New FileInfo(lvConverter.Items(i).SubItems(1).Text)) Then

                    'Si Nbr d'image pour le gif est différent de 1
                    If CInt(lvConverter.Items(i).SubItems(2).Text) > 1 Then
                        ' An image with more than one frame is split by the external tool into PNG
                        ' files inside Temp. The type becomes png, so those frames are converted
                        ' below.
                        Type = "png"

                        lvConverter.Items(i).SubItems(3).Text = "Décomposition du gif"
                        AppelProgExt("""" & RepactuelExe & "\Tools\i_view32.exe " & """", """" & lvConverter.Items(i).SubItems(1).Text & """ /extract=(""" & Environment.CurrentDirectory & """,png) /cmdexit")

                    Else
                        ' A single image is copied into Temp under its own name and converted by
                        ' its recorded type.
                        File.Copy(lvConverter.Items(i).SubItems(1).Text, Environment.CurrentDirectory & "\" & lvConverter.Items(i).SubItems(0).Text, True)
                        Type = lvConverter.Items(i).SubItems(4).Text
                    End If
                Else
                    ' A folder's contents are copied into Temp, overwriting any files with the
                    ' same name.
                    FileIO.FileSystem.CopyDirectory(lvConverter.Items(i).SubItems(1).Text, Environment.CurrentDirectory, True)
                    Type = lvConverter.Items(i).SubItems(4).Text

                End If

                Di_Temp = New IO.DirectoryInfo(Environment.CurrentDirectory)

                Di_results = System.IO.Directory.GetFiles(Environment.CurrentDirectory)

                'On recupere le nom du fichier
                j = InStrRev(Di_results(0).ToString, "_")
                ' The output name is the first file name GetFiles returns, taken between its last
                ' backslash and its last underscore, or its extension when the name has no
                ' underscore. For example, Temp\clock_001.png gives clock, and the result is
                ' written as clock.bin; Temp\logo.png gives logo.
                nbfichtot = InStrRev(Di_results(0).ToString, "\")
                If j < nbfichtot Then j = InStrRev(Di_results(0).ToString, ".")
                Nom_fichier = Mid(Di_results(0).ToString, nbfichtot + 1, j - nbfichtot - 1)

                If Type <> "bin" Then

                    ' The row shows progress as "converted/total" while each file of the chosen
                    ' type is processed.
                    nbfichtot = Di_Temp.GetFiles("*." & Type).Length

                    nbfich = 0
                    lvConverter.Items(i).SubItems(2).Text = nbfichtot
                    lvConverter.Items(i).SubItems(3).Text = nbfich & "/" & nbfichtot

                    For Each FileTemp In Di_Temp.GetFiles("*." & Type)

                        nbfich = nbfich + 1
                        lvConverter.Items(i).SubItems(3).Text = nbfich & "/" & nbfichtot

                        Application.DoEvents()

                        ' AppelProgExt waits for the converter to exit, so its output is ready.
                        ' The code reads the output from a folder named after the file with
                        ' "_RGB332" appended, which holds name.raw and name.rawh. Both are copied
                        ' up into Temp and the folder is deleted; nomcomplet is the file name
                        ' minus its last four characters, such as ".png".
                        AppelProgExt("""" & RepactuelExe & "\Tools\img_cvt.exe" & """", " -i """ & FileTemp.FullName & """ -f 4")

                        nomcomplet = Microsoft.VisualBasic.Left(FileTemp.Name, Len(FileTemp.Name) - 4)

                        File.Copy(Environment.CurrentDirectory & "\" & nomcomplet & "_RGB332\" & nomcomplet & ".raw", Environment.CurrentDirectory & "\" & nomcomplet & ".raw", True)
                        File.Copy(Environment.CurrentDirectory & "\" & nomcomplet & "_RGB332\" & nomcomplet & ".rawh", Environment.CurrentDirectory & "\" & nomcomplet & ".rawh", True)

                        IO.Directory.Delete(Environment.CurrentDirectory & "\" & nomcomplet & "_RGB332", True)
                    Next
                    'Fichier multiple .png
                    '   TOTO.png
                    '   TITI.png
                    '   TUTU.png
                    '>TOTO.bin format RGB332 001FFFFF
                    '256=   |TOTO|TITI|TUTU|

                    Dim filraw As Object
                    ' "*.raw" also returns the .rawh files, because in .NET a three-character
                    ' extension pattern matches longer extensions that begin with it. Sorting by
                    ' name appends the frames in order, so clock_001 comes before clock_002.
                    filraw = IO.Directory.GetFiles(Environment.CurrentDirectory, "*.raw")
                    filraw.sort(filraw)

                    lvConverter.Items(i).SubItems(3).Text = "Création du fichier bin"
                    Application.DoEvents()

                    'écrit dans le nom du fichier dest le nom du dossier.

                    Using writer As New System.IO.FileStream(Environment.CurrentDirectory & "\" & Nom_fichier & ".bin", System.IO.FileMode.Create)

                        Using writerhead As New System.IO.FileStream(Environment.CurrentDirectory & "\" & Nom_fichier & ".txt", System.IO.FileMode.Create)
                            Using foo As New System.IO.BinaryWriter(writer)
                                Using foohead As New System.IO.BinaryWriter(writerhead)
                                    For Each filename1 As String In filraw
                                        Using reader As New FileStream(filename1, FileMode.Open)
                                            Using bar As New BinaryReader(reader)
                                                ' .rawh parts go to the .txt and all other parts go
                                                ' to the .bin. Each part is deleted once read, so
                                                ' only the joined outputs remain.
                                                If InStr(filename1.ToString, "rawh") Then
                                                    foohead.Write(bar.ReadBytes(reader.Length))
                                                Else
                                                    foo.Write(bar.ReadBytes(reader.Length))
                                                End If
                                            End Using
                                        End Using
                                        System.IO.File.Delete(filename1.ToString)
                                    Next
                                End Using
                            End Using
                        End Using
                    End Using

                    ' The header file is copied to the destination, overwriting any earlier copy,
                    ' and removed from Temp.
                    File.Copy(Environment.CurrentDirectory & "\" & Nom_fichier & ".txt", txtCheminDest.Text & "\" & Nom_fichier & ".txt", True)

                    File.Delete(Environment.CurrentDirectory & "\" & Nom_fichier & ".txt")

                Else
                    Dim NomFichierBIN As Object
                    ' For a bin row, the existing .bin files are joined as they are, in name
                    ' order, with no conversion.
                    NomFichierBIN = IO.Directory.GetFiles(Environment.CurrentDirectory, "*.bin")
                    NomFichierBIN.sort(NomFichierBIN)

                    Using writer As New System.IO.FileStream(Environment.CurrentDirectory & "\" & Nom_fichier & ".bin", System.IO.FileMode.Create)

                        Using foo As New System.IO.BinaryWriter(writer)
                            For Each filename2 As String In NomFichierBIN
                                Using reader As New FileStream(filename2, FileMode.Open)
                                    Using bar As New BinaryReader(reader)
                                        foo.Write(bar.ReadBytes(reader.Length))
                                    End Using
                                End Using
                            Next
                        End Using
                    End Using
                End If

                'Copie le fichier .bin dans le répertoire dest
                File.Copy(Environment.CurrentDirectory & "\" & Nom_fichier & ".bin", txtCheminDest.Text & "\" & Nom_fichier & ".bin", True)

                'Supprime le fichier .bin du répertoire temp
                File.Delete(Environment.CurrentDirectory & "\" & Nom_fichier & ".bin")

                'supprime tout sauf le répertoire temp
                Di_results = System.IO.Directory.GetFiles(Environment.CurrentDirectory)

                ' Only top-level files are cleared, so the next row starts without leftover files
                ' while Temp itself stays until the loop ends.
                For Each d In Di_results
                    File.Delete(d.ToString)
                Next

                lvConverter.Items(i).SubItems(3).Text = "Terminé"
                ' The green color is the marker that makes a later click skip this row.
                lvConverter.Items(i).ForeColor = Color.Green
                Application.DoEvents()
            End If
        Next

        'Remet le chemin de répertoire enregistré au début
        IO.Directory.SetCurrentDirectory(RepactuelExe)

        'Supprime le répertoire Temp précédement créé et bondé..
        IO.Directory.Delete(Environment.CurrentDirectory & "\Tools\Temp", True)

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Opens the folder dialog at the current destination path and keeps the previous value if the
    ''' dialog is cancelled.
    ''' </summary>
    Private Sub Button1_Click_1(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        fbdTransfert.SelectedPath = Me.txtCheminDest.Text
        If fbdTransfert.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.txtCheminDest.Text = fbdTransfert.SelectedPath
        End If

    End Sub

    ''' <summary>
    ''' Runs a program with the given arguments, without the shell and without a window. It blocks
    ''' until the program exits, so the caller can use the program's output files right afterwards.
    ''' </summary>
    Public Sub AppelProgExt(ByVal exe As String, ByVal args As String)
        Dim MyProcess As New Diagnostics.Process()

        'Indiquer le nom du processus
        With MyProcess.StartInfo
            .FileName = exe

            'Préciser les arguments du processus
            .Arguments = args

            'Pas de capture de la console du processus
            .RedirectStandardOutput = False

            'Lancer le processus sans passer par le shell
            .UseShellExecute = False

            .CreateNoWindow = True

        End With
        'lancer le logiciel 
        MyProcess.Start()
        MyProcess.WaitForExit()
        MyProcess.Close()
    End Sub

    Private Sub lvConverter_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lvConverter.SelectedIndexChanged

    End Sub
End Class
