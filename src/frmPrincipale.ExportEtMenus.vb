' These handlers, part of the main form, work on a step tree whose root holds two sections: child
' 0 for start steps and child 1 for program steps. Each step node keeps its command and SD folder
' in its Tag and its PC file path in its ToolTipText. Saving writes both sections to a .hds text
' file. Opening rebuilds the tree from such a file and then calls ActiverBoutonExport, which
' decides whether export is allowed. Export writes index files and copies the checked steps' files
' to a folder, and two buttons queue image files or folders in lvConverter. Last-used folders are
' kept in DerCheminExport, DerCheminScript and DerCheminConvFichier.
Imports System.IO

Partial Public Class frmPrincipale
    Inherits System.Windows.Forms.Form

#Region "Transfert Module/appli"
    ''' <summary>
    ''' Writes preindex.txt from the start section and index.txt from the program section, then
    ''' copies each checked step's PC file into the chosen folder. Any exception hides the status
    ''' strip, restores the cursor and shows the full exception text.
    ''' </summary>
    Private Sub BtnTransfert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTransfert.Click

        Dim Noeud As TreeNode
        Dim Vstrm As StreamWriter
        Dim I As Integer

        Try

            ' The dialog opens on the last export folder, and only an OK choice updates that
            ' folder.
            fbdTransfert.SelectedPath = DerCheminExport
            If fbdTransfert.ShowDialog() = DialogResult.OK Then
                DerCheminExport = fbdTransfert.SelectedPath
                Cursor.Current = Cursors.WaitCursor
                ' DoEvents lets the wait cursor and status strip paint before the blocking file
                ' work starts.
                System.Windows.Forms.Application.DoEvents()
                StatusStrip1.Visible = True
                If Not Directory.Exists(fbdTransfert.SelectedPath & "\Anim") Then Directory.CreateDirectory(fbdTransfert.SelectedPath & "\Anim")   'Normalement pas utile
                If Not Directory.Exists(fbdTransfert.SelectedPath & "\") Then Directory.CreateDirectory(fbdTransfert.SelectedPath & "\")     'Normalement pas utile
                If Not Directory.Exists(fbdTransfert.SelectedPath & "\Image") Then Directory.CreateDirectory(fbdTransfert.SelectedPath & "\Image")   'Normalement pas utile
                If Not Directory.Exists(fbdTransfert.SelectedPath & "\Scroll") Then Directory.CreateDirectory(fbdTransfert.SelectedPath & "\Scroll")   'Normalement pas utile

                'Sauvegarde les fichiers pour preindex et index
                Vstrm = New StreamWriter(fbdTransfert.SelectedPath & "\preindex.txt", False)
                ' Both index files begin with the same header lines from Globals.InfoEnTete. Then
                ' come the commands of the checked steps only, and a final "#" line.
                For I = 0 To UBound(Globals.InfoEnTete)
                    Vstrm.WriteLine(Globals.InfoEnTete(I))
                Next

                For Each Noeud In tvScript.Nodes(0).Nodes(0).Nodes   ' 0 : "Script Start"
                    If Noeud.Checked = True Then Vstrm.WriteLine(Noeud.Tag.CdeHorlodel)
                Next
                Vstrm.WriteLine("#")
                Vstrm.Close()

                Vstrm = New StreamWriter(fbdTransfert.SelectedPath & "\index.txt", False)
                For I = 0 To UBound(Globals.InfoEnTete)
                    Vstrm.WriteLine(Globals.InfoEnTete(I))
                Next
                For Each Noeud In tvScript.Nodes(0).Nodes(1).Nodes   ' 1 : "Script Programme"
                    If Noeud.Checked = True Then Vstrm.WriteLine(Noeud.Tag.CdeHorlodel)
                Next
                Vstrm.WriteLine("#")
                Vstrm.Close()

                TSPGtransfert.Minimum = 1
                ' Maximum counts every step in both sections, but Increment runs only for checked
                ' ones. With unchecked steps the bar therefore stops short of its end.
                TSPGtransfert.Maximum = tvScript.Nodes(0).Nodes(0).Nodes.Count + tvScript.Nodes(0).Nodes(1).Nodes.Count   ' "Script Start" et "script programme"

                For Each Noeud In tvScript.Nodes(0).Nodes(0).Nodes   ' Script Start
                    If Noeud.Checked = True Then
                        TSPGtransfert.Increment(1)
                        ' The status text shows the part after the last separator. With no
                        ' separator, InStrRev returns 0 and the whole path is shown.
                        TSSLtransfert.Text = "Transfert : " & Mid(Noeud.ToolTipText, InStrRev(Noeud.ToolTipText, IO.Path.DirectorySeparatorChar) + 1)
                        System.Windows.Forms.Application.DoEvents()
                        ' A file is copied only when it exists on the PC and the step's SD folder
                        ' is not blank, and an existing target is overwritten. With "D:\Carte", SD
                        ' folder "\Anim" and file "C:\x\a.bin", the target is
                        ' "D:\Carte\Anim\a.bin".
                        If System.IO.File.Exists(Noeud.ToolTipText) And Trim(Noeud.Tag.CheminDossierSD) <> "" Then FileIO.FileSystem.CopyFile(Noeud.ToolTipText, fbdTransfert.SelectedPath & Noeud.Tag.CheminDossierSD & "\" & Mid(Noeud.ToolTipText, InStrRev(Noeud.ToolTipText, IO.Path.DirectorySeparatorChar) + 1), True)
                        System.Windows.Forms.Application.DoEvents()
                    End If
                Next

                ' Same copy pass as above, for the program section.
                For Each Noeud In tvScript.Nodes(0).Nodes(1).Nodes   ' Script Programme
                    If Noeud.Checked = True Then
                        TSPGtransfert.Increment(1)
                        TSSLtransfert.Text = "Transfert : " & Mid(Noeud.ToolTipText, InStrRev(Noeud.ToolTipText, IO.Path.DirectorySeparatorChar) + 1)
                        System.Windows.Forms.Application.DoEvents()
                        If System.IO.File.Exists(Noeud.ToolTipText) And Trim(Noeud.Tag.CheminDossierSD) <> "" Then FileIO.FileSystem.CopyFile(Noeud.ToolTipText, fbdTransfert.SelectedPath & Noeud.Tag.CheminDossierSD & "\" & Mid(Noeud.ToolTipText, InStrRev(Noeud.ToolTipText, IO.Path.DirectorySeparatorChar) + 1), True)
                        System.Windows.Forms.Application.DoEvents()
                    End If
                Next

                Cursor.Current = Cursors.Default

                ' The confirmation dialog appears only when both index files and all copies
                ' finished without an exception.
                frmTransfertOK.ShowDialog()

            End If
        Catch ex As Exception
            StatusStrip1.Visible = False
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.ToString, "HORLODEL - Erreur transfert", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Menu quitter"
    Private Sub TSMIquitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMIquitter.Click
        Me.Close()
    End Sub
#End Region

#Region "Menu sauvegarde"
    ''' <summary>
    ''' Saves the tree as a .hds file and renames the root after the chosen file name.
    ''' </summary>
    Private Sub TSMISaveScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMISaveScript.Click
        Dim NomScript As String
        Dim TitreRacine As String
        Dim Noeud As TreeNode
        Dim Vstrm As StreamWriter
        Dim filename As String
        Try
            TitreRacine = tvScript.Nodes(0).Text
            ' The suggested name is the root title after its first "-". "HORLODEL - Horloge" gives
            ' " Horloge", which is trimmed to "Horloge", and a title with no "-" falls back to
            ' "ScritpHDEL".
            If InStr(TitreRacine, "-") = 0 Then
                NomScript = "ScritpHDEL"
            Else
                NomScript = Mid(TitreRacine, InStr(TitreRacine, "-") + 1, Len(TitreRacine) - InStr(TitreRacine, "-"))
            End If
            SFDsaveScript.InitialDirectory = DerCheminScript
            SFDsaveScript.FileName = Trim(NomScript)
            SFDsaveScript.Filter = "HDS files (*.hds)|*.hds"
            SFDsaveScript.FilterIndex = 2
            SFDsaveScript.RestoreDirectory = True
            If SFDsaveScript.ShowDialog() = DialogResult.OK Then
                ' Keeps the folder part including its trailing separator, so "C:\s\Horloge.hds"
                ' stores "C:\s\".
                DerCheminScript = Microsoft.VisualBasic.Left(SFDsaveScript.FileName, InStrRev(SFDsaveScript.FileName, IO.Path.DirectorySeparatorChar))
                Vstrm = New StreamWriter(SFDsaveScript.FileName, False)
                ' Ecriture de l'entete CSV
                Vstrm.WriteLine(BaliseVersionHORLODELSC)
                ' The file is laid out as version marker, start marker, start records,
                ' BalisePrincipal, then program records. The opener relies on this order: it skips
                ' two lines, reads start records up to BalisePrincipal, then reads program records
                ' to end of file.
                Vstrm.WriteLine(BaliseDemarrage)
                'sauvegarde des noeuds "start"
                For Each Noeud In tvScript.Nodes(0).Nodes(0).Nodes   ' 0 : "Script Start"
                    ' Each record is text;command;SD folder;PC path;checked (True/False). The
                    ' opener finds the command by its ">" and the last three fields from the end,
                    ' so only the text and the command may contain a ";".
                    Vstrm.WriteLine(Noeud.Text & ";" & Noeud.Tag.CdeHorlodel & ";" & Noeud.Tag.CheminDossierSD & ";" & Noeud.ToolTipText & ";" & Noeud.Checked)
                Next
                'sauvegarde des noeuds "Programme"
                Vstrm.WriteLine(BalisePrincipal)
                For Each Noeud In tvScript.Nodes(0).Nodes(1).Nodes   ' 1 : "Script Programme"
                    Vstrm.WriteLine(Noeud.Text & ";" & Noeud.Tag.CdeHorlodel & ";" & Noeud.Tag.CheminDossierSD & ";" & Noeud.ToolTipText & ";" & Noeud.Checked)
                Next
                Vstrm.Close()
                ' The name after the last separator loses its last 4 characters (".hds") for the
                ' root title.
                filename = Microsoft.VisualBasic.Right(SFDsaveScript.FileName, Len(SFDsaveScript.FileName) - InStrRev(SFDsaveScript.FileName, IO.Path.DirectorySeparatorChar))
                ' "C:\s\Horloge.hds" becomes "Horloge.hds" and then the title "HORLODEL -
                ' Horloge".
                tvScript.Nodes(0).Text = "HORLODEL - " & Microsoft.VisualBasic.Left(filename, Len(filename) - 4)
            End If
        Catch ex As Exception
            StatusStrip1.Visible = False
            MessageBox.Show(ex.ToString, "HORLODEL - Erreur Sauvegarde", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Menu ouvrir"
    ''' <summary>
    ''' Rebuilds the tree from a .hds file. The reader is opened before the Try, so the Finally
    ''' closes it on both success and failure.
    ''' </summary>
    Private Sub TSMIOuvrirScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMIOuvrirScript.Click
        ofdFichier.InitialDirectory = DerCheminScript
        ofdFichier.FileName = "ScritpHDEL"
        ofdFichier.Filter = "HDS files (*.hds)|*.hds"
        ofdFichier.FilterIndex = 2
        ofdFichier.RestoreDirectory = True
        If ofdFichier.ShowDialog = DialogResult.OK Then
            DerCheminScript = Microsoft.VisualBasic.Left(ofdFichier.FileName, InStrRev(ofdFichier.FileName, IO.Path.DirectorySeparatorChar))
            ' The extension check ignores case, so ".HDS" is accepted. Any other name is refused
            ' before the tree is touched.
            If Not LCase(Microsoft.VisualBasic.Right(ofdFichier.SafeFileName, 4)) = LCase(".hds") Then
                MessageBox.Show("Ce fichier n'est pas un script pour l'HORLODEL""", "HORLODEL - Erreur script", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' Ouvre le StreamReader
            Dim sr As New StreamReader(ofdFichier.FileName)
            Try
                ' The base nodes are rebuilt with " - " and the file name without ".hds" as the
                ' title suffix.
                CreaNoeudsBase(" - " & Microsoft.VisualBasic.Left(ofdFichier.SafeFileName, Len(ofdFichier.SafeFileName) - 4))
                ' C'est parti
                Dim str As String
                Dim pos As Integer
                Dim pos1 As Integer
                Dim Desc As String
                Dim CdeHorlodel As String
                Dim CheminDossierSD As String
                Dim CheminDossierPC As String
                Dim Coch As String
                Dim NNode As TreeNode
                Dim VTagNoeud As New TagNoeud

                str = sr.ReadLine   'deux premieres lignes: commentaire + version

                str = sr.ReadLine   'Ligne de cartouche
                ' The first two reads consume the version and start markers written by the save.
                ' This third read is the first start record, or BalisePrincipal when the start
                ' section is empty.
                str = sr.ReadLine   'premiere ligne de fichier

                ' If the file ends without BalisePrincipal, str becomes Nothing and InStr returns
                ' 0. Mid with length -1 then throws, and the Catch reports the error.
                While str <> BalisePrincipal
                    ' The text ends at the ";" before the command's ">", and the command at the third
                    ' ";" from the end, so a ";" typed in a text stays in its step. The last three
                    ' fields end at the next ";" and the fifth is the rest of the line.
                    ' "Clock;>anim1;\Anim;C:\a.bin;True" gives "Clock", ">anim1", "\Anim", "C:\a.bin"
                    ' and "True".
                    pos = InStr(str, ";>")
                    Desc = Mid(str, 1, pos - 1)
                    ' For "Clock;>anim1;\Anim;C:\a.bin;True", pos is 6. The last three ";" are at
                    ' 28, 19 and 13, so pos1 is 13 and the command is Mid(str, 7, 6), which is
                    ' ">anim1". Then pos becomes 19, giving "\Anim", and pos1 becomes 28, giving
                    ' "C:\a.bin" and "True".
                    pos1 = InStrRev(str, ";", InStrRev(str, ";", InStrRev(str, ";") - 1) - 1)
                    CdeHorlodel = Mid(str, pos + 1, pos1 - pos - 1)
                    pos = InStr(pos1 + 1, str, ";")
                    CheminDossierSD = Mid(str, pos1 + 1, pos - pos1 - 1)
                    pos1 = InStr(pos + 1, str, ";")
                    CheminDossierPC = Mid(str, pos + 1, pos1 - pos - 1)
                    Coch = Mid(str, pos1 + 1)

                    NNode = New TreeNode(Desc)
                    ' Cree le data du TreeNode
                    VTagNoeud.CdeHorlodel = CdeHorlodel
                    VTagNoeud.CheminDossierSD = CheminDossierSD
                    NNode.Tag = VTagNoeud
                    NNode.ToolTipText = CheminDossierPC
                    ' A step is drawn red when its PC file is missing and its command contains
                    ' ">anim" or ">vert" in any case. ActiverBoutonExport reads that red colour.
                    If Not File.Exists(CheminDossierPC) And (InStr(LCase(CdeHorlodel), LCase(">anim")) Or InStr(LCase(CdeHorlodel), LCase(">vert"))) Then NNode.ForeColor = Drawing.Color.Red
                    ' The text "True" or "False" is converted to Boolean. Any other text throws
                    ' and stops the opening.
                    NNode.Checked = Coch
                    tvScript.Nodes(0).Nodes(0).Nodes.Add(NNode)     '0 = "Sc Start"
                    NNode = Nothing

                    str = sr.ReadLine
                End While

                ' Skips the BalisePrincipal line, then reads program records until ReadLine
                ' returns Nothing at end of file.
                str = sr.ReadLine

                While Not IsNothing(str)
                    pos = InStr(str, ";>")
                    Desc = Mid(str, 1, pos - 1)
                    pos1 = InStrRev(str, ";", InStrRev(str, ";", InStrRev(str, ";") - 1) - 1)
                    CdeHorlodel = Mid(str, pos + 1, pos1 - pos - 1)
                    pos = InStr(pos1 + 1, str, ";")
                    CheminDossierSD = Mid(str, pos1 + 1, pos - pos1 - 1)
                    pos1 = InStr(pos + 1, str, ";")
                    CheminDossierPC = Mid(str, pos + 1, pos1 - pos - 1)
                    Coch = Mid(str, pos1 + 1)

                    NNode = New TreeNode(Desc)
                    ' Cree le data du TreeNode
                    VTagNoeud.CdeHorlodel = CdeHorlodel
                    VTagNoeud.CheminDossierSD = CheminDossierSD
                    NNode.Tag = VTagNoeud
                    NNode.ToolTipText = CheminDossierPC
                    If Not File.Exists(CheminDossierPC) And (InStr(LCase(CdeHorlodel), LCase(">anim")) Or InStr(LCase(CdeHorlodel), LCase(">vert"))) Then NNode.ForeColor = Drawing.Color.Red
                    NNode.Checked = Coch
                    tvScript.Nodes(0).Nodes(1).Nodes.Add(NNode)     '1 = "Sc Principal"
                    NNode = Nothing
                    str = sr.ReadLine
                End While
                tvScript.ExpandAll()
                ' After loading, the start section is shown in the panel and selected. The export
                ' button is then recomputed from the newly loaded red and checked states.
                AffichagePanel(tvScript.Nodes(0).Nodes(0))
                tvScript.SelectedNode = tvScript.Nodes(0).Nodes(0)
                ActiverBoutonExport()
            Catch ex As Exception
                ' A line that is not a step record stops the opening.
                MessageBox.Show(ex.ToString, "HORLODEL - Erreur script", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' Referme le StreamReader
                sr.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Walks every step in every section under the root. It is called after opening, so a loaded
    ''' script with a missing animation file that is still checked blocks export.
    ''' </summary>
    Public Sub ActiverBoutonExport()
        Dim Noeud As TreeNode
        Dim AuMoinsUnFC As Boolean = False
        For Each Section As TreeNode In tvScript.Nodes(0).Nodes
            For Each Noeud In Section.Nodes
                If Noeud.ForeColor = Drawing.Color.Red And Noeud.Checked Then AuMoinsUnFC = True
            Next
        Next
        ' Export is disabled when any checked step drawn in red is found in either section.
        BtnTransfert.Enabled = Not AuMoinsUnFC

    End Sub
#End Region

#Region "Menu nouveau"
    ''' <summary>
    ''' Clears the tree, rebuilds the base nodes with an empty title suffix and hides every control
    ''' in the parameter panel.
    ''' </summary>
    Private Sub TSMINouveauScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMINouveauScript.Click
        Dim CtrlHorlodel As Control

        tvScript.Nodes.Clear()
        CreaNoeudsBase("")

        For Each CtrlHorlodel In panParam.Controls
            CtrlHorlodel.Visible = False
        Next
    End Sub
#End Region

#Region "Ajout de fichiers à convertir pour l'animation"

    ''' <summary>
    ''' Adds each selected image to lvConverter with its name, full path, frame count, an empty
    ''' column and its last three characters as type.
    ''' </summary>
    Private Sub BtnAjFichiers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAjFichiers.Click
        Dim DureeAnim As System.Drawing.Imaging.FrameDimension
        Dim Image1 As System.Drawing.Image
        Dim Lines As ListViewItem
        Dim i As Integer
        ofdFichier.InitialDirectory = DerCheminConvFichier
        ofdFichier.FileName = ""
        ofdFichier.Filter = "GIF files (*.gif)|*.gif|BMP files (*.bmp)|*.bmp|JPG files (*.jpg)|*.jpg|PNG files (*.png)|*.png"
        ofdFichier.FilterIndex = 2
        ofdFichier.Multiselect = True
        ofdFichier.RestoreDirectory = True
        If ofdFichier.ShowDialog = DialogResult.OK Then
            ' FileName is the first selected file, and its folder is stored and saved to the
            ' settings file before the images are read.
            DerCheminConvFichier = Microsoft.VisualBasic.Left(ofdFichier.FileName, InStrRev(ofdFichier.FileName, IO.Path.DirectorySeparatorChar))
            Globals.Settings.chemins.CheminConvFichier = DerCheminConvFichier                   'Sauvegarde positif des derniers chemins utilisés
            sm.Save(Globals.Settings, SettingFileName)
            For i = 0 To ofdFichier.FileNames.Length - 1
                Image1 = System.Drawing.Image.FromFile(ofdFichier.FileNames(i))
                ' The frame count is taken along the image's first frame dimension. For an
                ' animated GIF this is its frame count, and for a still image it is 1.
                DureeAnim = New System.Drawing.Imaging.FrameDimension(Image1.FrameDimensionsList(0))
                Dim fc As Integer = Image1.GetFrameCount(DureeAnim)
                ' Disposing right after counting releases the image file, which Image.FromFile
                ' keeps open while the image lives.
                Image1.Dispose()
                Lines = New ListViewItem
                Lines.Text = Microsoft.VisualBasic.Right(ofdFichier.FileNames(i), Len(ofdFichier.FileNames(i)) - InStrRev(ofdFichier.FileNames(i), IO.Path.DirectorySeparatorChar))
                Lines.SubItems.Add(ofdFichier.FileNames(i))
                Lines.SubItems.Add(fc)
                Lines.SubItems.Add("")
                ' "C:\img\loop.gif" gives the name "loop.gif" and the type "gif".
                Lines.SubItems.Add(Microsoft.VisualBasic.Right(ofdFichier.FileNames(i), 3))
                lvConverter.Items.Add(Lines)
            Next
        End If
    End Sub
#End Region

#Region "Ajout de dossier à convertir pour l'animation"
    ''' <summary>
    ''' Adds one lvConverter row for a folder, counting only its top-level .bin and .png files.
    ''' </summary>
    Private Sub BtnAjDossiers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAjDossiers.Click
        fbdTransfert.SelectedPath = DerCheminConvFichier
        If fbdTransfert.ShowDialog() = DialogResult.OK Then
            DerCheminConvFichier = fbdTransfert.SelectedPath
            Globals.Settings.chemins.CheminConvFichier = DerCheminConvFichier                   'Sauvegarde positif des derniers chemins utilisés
            sm.Save(Globals.Settings, SettingFileName)
            'Combien de bin / png
            Dim Repertoire As New System.IO.DirectoryInfo(fbdTransfert.SelectedPath)
            DerCheminConvFichier = fbdTransfert.SelectedPath
            Dim Lines As ListViewItem
            Dim comptebin, comptepng As Integer
            Dim Compte As Integer
            Dim BinouPng As String
            comptebin = Repertoire.GetFiles("*.bin").Length
            comptepng = Repertoire.GetFiles("*.png").Length
            ' The larger count wins, and a tie goes to png. For example, 3 bin and 5 png give 5
            ' "png", and an empty folder gives 0 "png".
            If comptebin > comptepng Then
                Compte = comptebin
                BinouPng = "bin"
            Else
                Compte = comptepng
                BinouPng = "png"
            End If
            Lines = New ListViewItem
            Lines.Text = Microsoft.VisualBasic.Right(fbdTransfert.SelectedPath, Len(fbdTransfert.SelectedPath) - InStrRev(fbdTransfert.SelectedPath, IO.Path.DirectorySeparatorChar))
            Lines.SubItems.Add(fbdTransfert.SelectedPath)
            Lines.SubItems.Add(Compte)
            Lines.SubItems.Add("")
            Lines.SubItems.Add(BinouPng)
            lvConverter.Items.Add(Lines)
        End If
    End Sub
#End Region


#Region "Convertisseur de temps Unix"

    ''' <summary>
    ''' Converts dt to UTC, so an Unspecified date is treated as local time. It then subtracts
    ''' midnight of 1 January 1970 and returns the seconds, so 00:01:30 UTC that day gives 90.
    ''' </summary>
    Public Function date_en_temp_unix(ByVal dt As DateTime) As Long
        ' Basic notion
        Dim date1min As DateTime = New DateTime(1970, 1, 1)
        Dim result As Double = (dt.ToUniversalTime() - date1min).TotalSeconds
        ' CType from Double to Long rounds to the nearest whole second, with halves going to the
        ' even value.
        Return CType(result, Long)
    End Function

#End Region

#Region "Gestion du boutton mise à jour HORLODEL non pertinente"
    Private Sub TSSLtransfert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSSLtransfert.Click

    End Sub
#End Region

#Region "Simulation du menu"
    ''' <summary>
    ''' Runs when the File menu is clicked and enables Save only when the root has section nodes
    ''' under it.
    ''' </summary>
    Private Sub TSMIfichier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMIfichier.Click
        'permet l'activation ou non du bouton sauvegarder
        If tvScript.Nodes(0).Nodes.Count = 0 Then       ' Les nodes racine 0 est le script start. Le node racine 1 est le script programme
            TSMISaveScript.Enabled = False
        Else
            TSMISaveScript.Enabled = True
        End If
    End Sub
#End Region

End Class
