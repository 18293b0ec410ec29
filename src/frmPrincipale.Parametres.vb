' Reads, shows and checks the parameters of clock script commands, and exports a time file for
' setting the board's clock. A click on a tree node passes its command line (read late-bound from
' the node's Tag.cdehorlodel) to AffichagePanel. AffichagePanel hides every control in panParam
' and shows only the ones that command uses, filling them through RecupInfos or RecupInfosWrite.
' okSaisie then checks the visible numeric boxes against the limits that AffichagePanel shows in
' lblInfo. The panel controls, the preview image Img and the last export folder DerCheminExport
' are shared with the rest of the form.
Imports System.IO

Partial Public Class frmPrincipale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the modal frmSetClock dialog first, then asks for a folder that starts at the last
    ''' export folder. If the folder dialog is cancelled, nothing is written and DerCheminExport is
    ''' left unchanged.
    ''' </summary>
    Private Sub btnSetClock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetClock.Click

        Try
            frmSetClock.ShowDialog()
            fbdTransfert.SelectedPath = DerCheminExport
            If fbdTransfert.ShowDialog = Windows.Forms.DialogResult.OK Then
                DerCheminExport = fbdTransfert.SelectedPath
                Cursor.Current = Cursors.WaitCursor
                ' Lets the wait cursor appear before the file is written.
                Application.DoEvents()
                ' The StreamWriter path constructor creates time.txt, or overwrites an existing
                ' one. The file holds a single line: Globals.HeureParam converted by
                ' date_en_temp_unix.
                Dim FichierParam As New StreamWriter(fbdTransfert.SelectedPath & "\time.txt")
                FichierParam.WriteLine(date_en_temp_unix(Globals.HeureParam))
                FichierParam.Close()
                MessageBox.Show("Pour affecter l'heure, laisser le bouton ""USER"" appuyé au démarrage de la carte.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            ' Any failure, in either dialog or in the file write, ends here. The cursor is
            ' restored and the full exception text is shown.
            StatusStrip1.Visible = False
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.ToString, "HORLODEL - Erreur Set Clock", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub tvScript_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvScript.DragDrop

    End Sub

    Private Sub tvScript_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvScript.DragEnter

    End Sub

    Private Sub tvScript_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles tvScript.ItemDrag

    End Sub

    Private Sub tvScript_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvScript.NodeMouseClick
        'Valide le fait qu'on soit toujour sur le noeud actuellement survolé par la souris
        tvScript.SelectedNode = e.Node
        'Affiche la ligne de commande du noeud sélectionné
        AffichagePanel(e.Node)
        ActiverBoutonExport()

    End Sub

    ''' <summary>
    ''' Rebuilds the parameter panel for one node. The command name is the text up to and including
    ''' the first space. It picks the Case, and each Case shows its controls and fills them from the
    ''' keys of the command line.
    ''' </summary>
    Public Sub AffichagePanel(ByVal Noeud As TreeNode)
        'On rend invisible toutes les composants du panel paramétre
        Dim ctrl As Control
        For Each ctrl In panParam.Controls
            ctrl.Visible = False
        Next

        Dim Commande As String
        ' In VB, comparing a String with Nothing is also true for an empty string, so an empty
        ' command line also hides btnValider.
        If Noeud.Tag.cdehorlodel = Nothing Then
            Commande = ""
            btnValider.Visible = False
        Else
            ' For a line starting ">Clock temps", InStr finds the space at 7 and Mid keeps 7
            ' characters, giving ">Clock ". A line with no space gives length 0, which yields ""
            ' and matches no Case.
            Commande = Mid(Noeud.Tag.cdehorlodel, 1, InStr(Noeud.Tag.cdehorlodel, " "))
            btnValider.Visible = True
        End If

        'Supprimer la preview
        If Not Img Is Nothing Then
            ' The previous preview is released before a new one can be loaded. Only the Animation,
            ' Score, Image and LoadFont cases call ChargementPreview.
            Img.Dispose()
        End If

        'Selon la commande, on affiche les composants correspondants aux paramètres présents dans la ligne de commande
        Select Case Commande
            ' lblInfo is moved beside the field it limits. The limits it shows (99, 999, 320,
            ' 1280) are the same ones okSaisie enforces.
            Case ">Animation "
                TxtFichier.Visible = True : lblFichier.Visible = True : BtnFichier.Visible = True
                txtRepeat.Visible = True : lblRepeat.Visible = True
                lblInfo.Visible = True : lblInfo.Text = "99 fois max" : lblInfo.Location = New Point(200, 76)
                cmbVitesse.Visible = True : lblVitesse.Visible = True
                TxtFichier.Text = (RecupInfos("filename", Noeud.Tag.cdehorlodel)) : txtRepeat.Text = (RecupInfos("repeat", Noeud.Tag.cdehorlodel))
                cmbVitesse.Text = (RecupInfos("speed", Noeud.Tag.cdehorlodel))
                txtCheminFichier.Text = Noeud.ToolTipText
                ChargementPreview()
            Case ">Write "
                txtTemps.Visible = True : LblTemps.Visible = True
                lblInfo.Visible = True : lblInfo.Text = "999 secondes max" : lblInfo.Location = New Point(200, 49)
                txtTexte1.Visible = True : txtTexte2.Visible = True
                txtTexte3.Visible = True : txtTexte4.Visible = True
                lblTexte.Visible = True : lblTradSecondes.Visible = True
                txtTemps.Text = (RecupInfos("temps", Noeud.Tag.cdehorlodel))
                txtTexte1.Text = (RecupInfosWrite("L1", Noeud.Tag.cdehorlodel))
                txtTexte2.Text = (RecupInfosWrite("L2", Noeud.Tag.cdehorlodel))
                txtTexte3.Text = (RecupInfosWrite("L3", Noeud.Tag.cdehorlodel))
                txtTexte4.Text = (RecupInfosWrite("L4", Noeud.Tag.cdehorlodel))
            ' These five commands share a single parameter, the display time read from the key
            ' "temps".
            Case ">Clock ", ">Temperature ", ">BackupCell ", ">RGBClock ", ">RGBDate "
                LblTemps.Visible = True : txtTemps.Visible = True
                lblInfo.Visible = True : lblInfo.Text = "999 secondes max" : lblInfo.Location = New Point(200, 49)
                txtTemps.Text = (RecupInfos("temps", Noeud.Tag.cdehorlodel))
            Case ">Vertical "
                TxtFichier.Visible = True : lblFichier.Visible = True : BtnFichier.Visible = True
                txtHeight.Visible = True : lblHeight.Visible = True : cmbVitesse.Visible = True
                lblVitesse.Visible = True : cmbSensV.Visible = True : lblSens.Visible = True
                lblWarning.Visible = True : lblWarning.Text = "!!ATTENTION!! l'image doit faire " & vbCr & "impérativement 128px de largeur"
                lblInfo.Visible = True : lblInfo.Text = "320px max" : lblInfo.Location = New Point(200, 106)
                TxtFichier.Text = (RecupInfos("filename", Noeud.Tag.cdehorlodel)) : txtHeight.Text = (RecupInfos("height", Noeud.Tag.cdehorlodel))
                ' The direction combo is set through SelectedValue, so the text found after "up"
                ' must equal a value in that combo's data source, or no item is selected.
                cmbVitesse.Text = (RecupInfos("speed", Noeud.Tag.cdehorlodel)) : cmbSensV.SelectedValue = (RecupInfos("up", Noeud.Tag.cdehorlodel))
                txtCheminFichier.Text = Noeud.ToolTipText
            Case ">Horizontal "
                TxtFichier.Visible = True : lblFichier.Visible = True : BtnFichier.Visible = True
                txtWidth.Visible = True : lblWidth.Visible = True
                cmbVitesse.Visible = True : lblVitesse.Visible = True
                cmbSensH.Visible = True : lblSens.Visible = True
                lblWarning.Visible = True : lblWarning.Text = "!!ATTENTION!! l'image doit faire " & vbCr & "impérativement 32px de hauteur"
                lblInfo.Visible = True : lblInfo.Text = "1280px max" : lblInfo.Location = New Point(200, 106)
                TxtFichier.Text = (RecupInfos("filename", Noeud.Tag.cdehorlodel)) : txtWidth.Text = (RecupInfos("width", Noeud.Tag.cdehorlodel))
                cmbVitesse.Text = (RecupInfos("speed", Noeud.Tag.cdehorlodel)) : cmbSensH.SelectedValue = (RecupInfos("left", Noeud.Tag.cdehorlodel))
                txtCheminFichier.Text = Noeud.ToolTipText
            Case ">SetColor "
                lblRGB.Visible = True : cmbR.Visible = True : cmbG.Visible = True : cmbB.Visible = True
                lblR.Visible = True : lblG.Visible = True : lblB.Visible = True
                cmbR.Text = (RecupInfos("R", Noeud.Tag.cdehorlodel)) : cmbG.Text = (RecupInfos("G", Noeud.Tag.cdehorlodel)) : cmbB.Text = (RecupInfos("B", Noeud.Tag.cdehorlodel))
            Case ">Brightness "
                cmbLuminosité.Visible = True : lblLuminosité.Visible = True
                cmbLuminosité.Text = (RecupInfos("lux", Noeud.Tag.cdehorlodel))
            Case ">Score "
                TxtFichier.Visible = True : lblFichier.Visible = True : BtnFichier.Visible = True
                txtTemps.Visible = True : LblTemps.Visible = True
                lblInfo.Visible = True : lblInfo.Text = "999 secondes max" : lblInfo.Location = New Point(200, 49)
                txtTexte1.Visible = True : txtTexte2.Visible = True
                txtTexte3.Visible = True : txtTexte4.Visible = True
                lblTexte.Visible = True
                txtTemps.Text = (RecupInfos("temps", Noeud.Tag.cdehorlodel))
                TxtFichier.Text = (RecupInfos("filename", Noeud.Tag.cdehorlodel))
                txtTexte1.Text = (RecupInfosWrite("L1", Noeud.Tag.cdehorlodel))
                txtTexte2.Text = (RecupInfosWrite("L2", Noeud.Tag.cdehorlodel))
                txtTexte3.Text = (RecupInfosWrite("L3", Noeud.Tag.cdehorlodel))
                txtTexte4.Text = (RecupInfosWrite("L4", Noeud.Tag.cdehorlodel))
                txtCheminFichier.Text = Noeud.ToolTipText
                ChargementPreview()
            Case ">Image "
                TxtFichier.Visible = True : lblFichier.Visible = True : BtnFichier.Visible = True
                txtTemps.Visible = True : LblTemps.Visible = True
                lblInfo.Visible = True : lblInfo.Text = "999 secondes max" : lblInfo.Location = New Point(200, 49)
                TxtFichier.Text = (RecupInfos("filename", Noeud.Tag.cdehorlodel))
                txtTemps.Text = (RecupInfos("temps", Noeud.Tag.cdehorlodel))
                txtCheminFichier.Text = Noeud.ToolTipText
                ChargementPreview()
            Case ">LoadFont "
                TxtFichier.Visible = True : lblFichier.Visible = True : BtnFichier.Visible = True
                TxtFichier.Text = (RecupInfos("filename", Noeud.Tag.cdehorlodel))
                txtCheminFichier.Text = Noeud.ToolTipText
                ChargementPreview()
        End Select

        ' The raw command line is shown here even when no Case matched.
        TextBox1.Text = Noeud.Tag.cdehorlodel
    End Sub

    ''' <summary>
    ''' Returns the value that follows a key on a command line. The search ignores case and drops
    ''' anything after ";". The value starts one character after the key, since that character
    ''' separates key from value, and ends at the next space or at the end of the line. Lines passed
    ''' from AffichagePanel always contain a space, because their command name matched a Case.
    ''' </summary>
    Public Function RecupInfos(ByVal clef As String, ByVal LigneCommande As String) As String
        'Supprime la partie éventuellement saisie en commentaire après la ligne de commande
        If InStr(LigneCommande, ";") <> 0 Then LigneCommande = Mid(LigneCommande, 1, InStr(LigneCommande, ";") - 1)
        'Trouve la position de la clef dans la ligne de commande
        Dim termCmd As Integer = InStr(LigneCommande, " ")
        ' The search starts at the first space, so the command name itself is never taken as the
        ' key. Only the first occurrence after that point is used.
        Dim PosClef As Integer = InStr(termCmd, LCase(LigneCommande), LCase(clef))
        ' A key missing from the line gives an empty value.
        If PosClef = 0 Then Return ""
        'Cherche la position du premier espace après la clef
        Dim finValeur As Integer = InStr(PosClef, LigneCommande, " ")
        'Récupère la valeur de la clef
        If Not finValeur = Nothing Then
            ' Example: with the key "temps" found at 26 and the next space at 33, the value starts
            ' at 26+5+1=32 and its length is 33-32=1, so one character is returned.
            Return Mid(LigneCommande, Len(clef) + 1 + PosClef, (finValeur - (Len(clef) + 1 + PosClef)))
        Else
            ' The last value runs to the end of the line.
            Return Mid(LigneCommande, Len(clef) + 1 + PosClef)
        End If
    End Function

    ''' <summary>
    ''' Unlike RecupInfos, nothing after ";" is removed, so a text line may contain ";". Each marker
    ''' is searched from the start of the line, ignoring case. The first "l2", "l3" or "l4" found,
    ''' even inside an earlier line's text, sets where that text ends. Any key other than L1 to L4
    ''' returns Nothing.
    ''' </summary>
    Public Function RecupInfosWrite(ByVal clef As String, ByVal LigneCommande As String) As String
        'RecupInfosWrite car lors d'un Write, on doit pouvoir récupérer un espace, en prenant en compte dans son retour la valeur après le l(chiffre)

        clef = LCase(clef)
        If clef = "l1" Then
            Dim Pos1 As Integer = InStr(LCase(LigneCommande), clef)
            Dim Pos2 As Integer = InStr(LCase(LigneCommande), "l2")
            ' The L1 key is skipped with its eight spaces. Everything up to the next marker is
            ' returned, including inner spaces and any space just before that marker.
            ' This is why Write text cannot go through RecupInfos, which stops at the first space.
            Return Mid(LigneCommande, Pos1 + Len(Globals.paramW_L1), Pos2 - Pos1 - Len(Globals.paramW_L1))
        ElseIf clef = "l2" Then
            Dim Pos1 As Integer = InStr(LCase(LigneCommande), clef)
            Dim Pos2 As Integer = InStr(LCase(LigneCommande), "l3")
            ' L2 and L3 skip the two-letter marker plus one separator. Example: with L2 at 40 and
            ' L3 at 48, Mid(line, 43, 5) returns characters 43 to 47, including any space just
            ' before L3.
            Return Mid(LigneCommande, Pos1 + 3, Pos2 - Pos1 - 3)
        ElseIf clef = "l3" Then
            Dim Pos1 As Integer = InStr(LCase(LigneCommande), clef)
            Dim Pos2 As Integer = InStr(LCase(LigneCommande), "l4")
            Return Mid(LigneCommande, Pos1 + 3, Pos2 - Pos1 - 3)
        ElseIf clef = "l4" Then
            Dim Pos2 As Integer = InStr(LCase(LigneCommande), "l4")
            ' L4 is the last text line, so it runs from three characters after its marker to the
            ' end of the line.
            Return Mid(LigneCommande, Pos2 + 3)
        End If
    End Function

    ''' <summary>
    ''' Shows an error message for the first control that fails, in panParam.Controls order, and
    ''' returns False. It returns True when every control passes, including when no text box is
    ''' visible.
    ''' </summary>
    Public Function okSaisie() As Boolean
        'Vérifie que toutes les champs sont correctement et entièrement remplis si ils sont visible, enable et ne correspondent pas au textbox textesX de la commande Write
        Dim btexte As Boolean = True
        Dim ctrl As Control
        For Each ctrl In panParam.Controls
            ' The check applies only to visible, enabled TextBoxes whose name does not contain
            ' "txttexte", so the four text lines of Write and Score may hold any text. Blank text,
            ' a trimmed "0" and non-numeric text are all refused.
            If ctrl.Visible = True And TypeOf ctrl Is TextBox And ctrl.Enabled = True And InStr(LCase(ctrl.Name), LCase("txttexte")) = 0 Then
                'Le champ n'est pas saisi, est égal à 0 ou n'est pas numérique
                If (Trim(ctrl.Text) = "" Or Trim(ctrl.Text) = "0" Or Not IsNumeric(ctrl.Text)) Then
                    MessageBox.Show("Erreur de saisie.", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If
            'Vérifie que les valeurs ans les txtbox ne dépassent pas leur max respectif s'il visible ou enable
            If Not InStr(LCase(ctrl.Name), LCase("txtheight")) = 0 And ctrl.Visible = True Then
                ' For an enabled box, the numeric test above has already run in this same
                ' iteration, so CInt receives numeric text. CInt rounds a decimal entry before it
                ' is compared with the limit.
                If CInt(txtHeight.Text) > 320 Then
                    MessageBox.Show("Saisir 320 maximum pour la hauteur.", "Erreur Hauteur", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            ElseIf Not InStr(LCase(ctrl.Name), LCase("txtwidth")) = 0 And ctrl.Visible = True Then
                If CInt(txtWidth.Text) > 1280 Then
                    MessageBox.Show("Saisir 1280 maximum pour la largeur.", "Erreur Largeur", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            ElseIf Not InStr(LCase(ctrl.Name), LCase("txtrepeat")) = 0 And ctrl.Visible = True Then
                If CInt(txtRepeat.Text) > 99 Then
                    MessageBox.Show("Saisir 99 répétitions maximum.", "Erreur Répétition", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            ElseIf Not InStr(LCase(ctrl.Name), LCase("txttemps")) = 0 And ctrl.Visible = True Then
                If CInt(txtTemps.Text) > 999 Then
                    MessageBox.Show("Saisir 999 secondes maximum.", "Erreur Durée", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            End If

        Next
        ' Reached only when no visible field is missing, zero, non-numeric or above its limit.
        Return True
    End Function

End Class
