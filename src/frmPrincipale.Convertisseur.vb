' Drives the converter tab and a few script-building buttons of the main form. Images, GIFs and
' folders dropped on lvConverter become rows whose columns hold name, full path, frame count,
' status and source format. BtnConvertir later reads those columns back and stages each pending
' row in Tools\Temp. It runs external tools through AppelProgExt, concatenates their outputs into
' a .bin (plus a .txt for images) and copies the result to the chosen output folder. The image,
' font, clock and date buttons each build a TreeNode carrying a TagNoeud command and hand it to
' AjouterNoeud, while the remaining handlers resize the form per tab, refresh panels and labels,
' and load a preview picture that sits beside a .bin path.
Imports System.IO
' Recherche de fichiers

Partial Public Class frmPrincipale
    Inherits System.Windows.Forms.Form


    ' *****************************************************************************************************************************
    ' *****************************************************************************************************************************
    ' *
    ' *                                                   Onglet Convertiseur
    ' *
    ' *****************************************************************************************************************************
    ' *****************************************************************************************************************************


    ' *****************************************************************************************************************
    ' PROCEDURE Evènementiel du convertisseur
    ' *****************************************************************************************************************
    Private Sub lvConverter_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvConverter.DragDrop

        Dim Extension As String
        Dim SFichiers() As String
        Dim ITemp As ListViewItem
        Dim NbrFrames As Integer
        Dim NbrPNGs As Integer
        Dim NbrBINs As Integer
        Dim Format As String
        Dim Info As DirectoryInfo
        Dim dimension As System.Drawing.Imaging.FrameDimension
        Dim imageObj As Image

        ' ****** remplissage de la listbox ******

        SFichiers = e.Data.GetData(DataFormats.FileDrop)
        ' Each dropped path is handled on its own; a path that is neither one of the four image
        ' extensions nor a directory is skipped without a message.
        For i = 0 To SFichiers.Length - 1
            ' Right(...,4) takes the last four characters, e.g. "Logo.PNG" gives ".png", so the
            ' extension test ignores case.
            Extension = LCase(Microsoft.VisualBasic.Right(SFichiers(i), 4))   ' "4" = 4 lettres
            If Extension = ".png" Or Extension = ".jpg" Or Extension = ".bmp" Or Extension = ".gif" Or IO.File.GetAttributes(SFichiers(i)) = FileAttributes.Directory Then
                If IO.File.GetAttributes(SFichiers(i)) = FileAttributes.Directory Then
                    Info = New DirectoryInfo(SFichiers(i))
                    NbrBINs = Info.GetFiles("*.bin").Length
                    NbrPNGs = Info.GetFiles("*.png").Length
                    ' A folder is classed by whichever file type it holds more of; only a strict
                    ' majority of .bin files gives "bin", so a tie such as 3 and 3, or an empty
                    ' folder, gives "png" with 3 or 0 as frame count.
                    If NbrBINs > NbrPNGs Then
                        NbrFrames = NbrBINs
                        Format = "bin"
                    Else
                        NbrFrames = NbrPNGs
                        Format = "png"
                    End If

                Else
                    ' Détermine le nombre de frames pour un gif
                    imageObj = Image.FromFile(SFichiers(i))
                    ' The frame count is read along the image's first frame dimension; a still
                    ' PNG, JPG or BMP reports 1 and an animated GIF its number of frames, and
                    ' BtnConvertir uses a count above 1 to choose extraction.
                    dimension = New System.Drawing.Imaging.FrameDimension(imageObj.FrameDimensionsList(0))
                    NbrFrames = imageObj.GetFrameCount(dimension)
                    ' Disposing at once releases the file, which Image.FromFile keeps open for as
                    ' long as the image lives.
                    imageObj.Dispose()

                    ' récupére l'extension
                    Format = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Right(SFichiers(i), Microsoft.VisualBasic.Len(SFichiers(i)) - Microsoft.VisualBasic.InStrRev(SFichiers(i), IO.Path.DirectorySeparatorChar)), 3)
                End If


                ' BtnConvertir reads these columns back by index: 0 name after the last separator,
                ' 1 full path, 2 frame count, 3 status (empty until converted), 4 format, which
                ' for a file is the last three characters of its name, e.g. "C:\img\Clock.gif"
                ' gives "Clock.gif" and "gif".
                ITemp = New ListViewItem
                ITemp.Text = Microsoft.VisualBasic.Right(SFichiers(i), Microsoft.VisualBasic.Len(SFichiers(i)) - Microsoft.VisualBasic.InStrRev(SFichiers(i), IO.Path.DirectorySeparatorChar))
                ITemp.SubItems.Add(SFichiers(i))
                ITemp.SubItems.Add(NbrFrames)
                ITemp.SubItems.Add("")
                ITemp.SubItems.Add(Format)
                lvConverter.Items.Add(ITemp)
            End If


        Next

    End Sub

    Private Sub lvConverter_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvConverter.DragEnter
        ' Without the Copy effect the drop is refused and DragDrop never fires, so data other than
        ' a file list is ignored.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy

    End Sub

    ''' <summary>
    ''' Test doubles as the extension being processed and as a breadcrumb naming the last file step,
    ''' which the Catch appends to the error message so a failing copy can be located.
    ''' </summary>
    Private Sub BtnConvertir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnConvertir.Click

        Dim MonNomBin As String
        Dim Test As String
        ' Captured before the working directory moves, because the external tools and the final
        ' cleanup are located from it.
        Dim CheminDepart As String = Environment.CurrentDirectory


        Try

            If Trim(txtCheminDest.Text) = "" Then
                MessageBox.Show("Veuillez saisir un chemin de sortie.", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If lvConverter.Items.Count = 0 Then Exit Sub ' on ne fait rien si la liste est vide

            ' The wait cursor lasts only for the run; both the normal end and the Catch put back
            ' the default one.
            Cursor.Current = Cursors.WaitCursor

            ' Temp is wiped, recreated and made the current directory, so from here every
            ' Environment.CurrentDirectory means Tools\Temp. CheminDepart keeps the starting folder to
            ' find the converters and to be restored at the end, or in the Catch after an error.
            If Directory.Exists(Environment.CurrentDirectory + "\Tools\Temp") Then Directory.Delete(Environment.CurrentDirectory + "\Tools\Temp", True)
            Directory.CreateDirectory(Environment.CurrentDirectory + "\Tools\Temp")
            Directory.SetCurrentDirectory(Environment.CurrentDirectory + "\Tools\Temp")

            For i = 0 To lvConverter.Items.Count - 1 'Boucle sur chaque ligne de la listview
                ' Rows turned green by an earlier run are skipped, so pressing the button again
                ' only processes new or failed rows.
                If lvConverter.Items.Item(i).ForeColor <> Color.Green Then
                    If IsFichier(New FileInfo(lvConverter.Items.Item(i).SubItems.Item(1).Text)) Then         '******* Le converter travail sur un fichier
                        ' Column 2 holds the count set at drop time; a GIF with several frames is
                        ' split into PNG files in Temp by i_view32.exe, which is why Test becomes
                        ' "png" rather than the source format.
                        If CInt(lvConverter.Items.Item(i).SubItems.Item(2).Text) > 1 Then  '******* le nombre de frames est > 1 -> ANIMATION
                            lvConverter.Items.Item(i).SubItems.Item(3).Text = "Décomposition du gif"
                            AppelProgExt(CheminDepart & "\Tools\i_view32.exe", _
                             """" & lvConverter.Items.Item(i).SubItems.Item(1).Text & """" & " /extract=(""" & Environment.CurrentDirectory & """,png) /cmdexit")

                            Test = "png"
                        Else
                            ' Still images and single-frame GIFs are copied under their own name,
                            ' and Test then takes the format column, e.g. "jpg", so only that file
                            ' is picked up below.
                            Test = "1 -       " & lvConverter.Items.Item(i).SubItems.Item(1).Text & " ****   " & Environment.CurrentDirectory + "\" & lvConverter.Items.Item(i).SubItems.Item(0).Text
                            IO.File.Copy(lvConverter.Items.Item(i).SubItems.Item(1).Text, Environment.CurrentDirectory + "\" & lvConverter.Items.Item(i).SubItems.Item(0).Text, True)
                            Test = lvConverter.Items.Item(i).SubItems.Item(4).Text
                        End If
                    Else                                                                                ' ******* Le convertisseur travail sur un dossier 
                        ' A folder's contents are copied into Temp, overwriting same-named files,
                        ' and Test takes "bin" or "png" as decided at drop time.
                        Test = "2 -      " & lvConverter.Items.Item(i).SubItems.Item(1).Text + " ****   " + Environment.CurrentDirectory
                        FileIO.FileSystem.CopyDirectory(lvConverter.Items.Item(i).SubItems.Item(1).Text, Environment.CurrentDirectory, True)
                        Test = lvConverter.Items.Item(i).SubItems.Item(4).Text
                    End If
                    Dim Infos As New DirectoryInfo(Environment.CurrentDirectory)
                    Dim LstFichiers As Object = IO.Directory.GetFiles(Environment.CurrentDirectory)
                    LstFichiers.Sort(LstFichiers)

                    ' The output base name is the file name without its last extension, e.g.
                    ' "Clock.gif" gives "Clock"; a folder keeps its full name.
                    If IsFichier(New FileInfo(lvConverter.Items.Item(i).SubItems.Item(1).Text)) Then
                        MonNomBin = lvConverter.Items.Item(i).SubItems.Item(0).Text
                        MonNomBin = Microsoft.VisualBasic.Left(MonNomBin, Microsoft.VisualBasic.InStrRev(MonNomBin, ".") - 1)
                    Else
                        MonNomBin = lvConverter.Items.Item(i).SubItems.Item(0).Text
                    End If

                    Dim MonIndex As Integer = 0 ' Index des images
                    Dim NbrFrames As Integer
                    ' Counted after staging, so for an extracted GIF this is the number of PNGs
                    ' actually written, and it replaces the drop-time count in column 2 below.
                    NbrFrames = Infos.GetFiles("*." & Test).Length

                    If Test <> "bin" Then  ' ******* IL S'AGIT D'UNE ANIMATION *******
                        lvConverter.Items.Item(i).SubItems.Item(2).Text = NbrFrames
                        lvConverter.Items.Item(i).SubItems.Item(3).Text = MonIndex & "/" & NbrFrames

                        ' Each frame goes through img_cvt.exe; the code expects a <name>_RGB332
                        ' folder holding <name>.raw and <name>.rawh, copies both up into Temp and
                        ' removes the folder so only flat files remain for concatenation.
                        For Each foundFile As FileInfo In Infos.GetFiles("*." & Test)
                            MonIndex = MonIndex + 1

                            lvConverter.Items.Item(i).SubItems.Item(3).Text = MonIndex & "/" & NbrFrames
                            ' DoEvents lets the list repaint the progress text, since the whole
                            ' conversion runs on the UI thread and AppelProgExt blocks until each
                            ' tool exits.
                            Application.DoEvents()

                            AppelProgExt(CheminDepart & "\Tools\img_cvt.exe", " -i " & """" & foundFile.FullName & """" & " -f 4")

                            ' Strips the four-character extension, e.g. "frame01.png" gives
                            ' "frame01", the name the tool's outputs are looked up under.
                            Dim MonNomBMP As String = Microsoft.VisualBasic.Left(foundFile.Name, Microsoft.VisualBasic.Len(foundFile.Name) - 4)

                            Test = "3 -      " + Environment.CurrentDirectory + "\" + MonNomBMP + "_RGB332\" + MonNomBMP + ".raw ****   " + Environment.CurrentDirectory + "\" + MonNomBMP + ".raw"
                            IO.File.Copy(Environment.CurrentDirectory + "\" + MonNomBMP + "_RGB332\" + MonNomBMP + ".raw", Environment.CurrentDirectory + "\" + MonNomBMP + ".raw", True)

                            Test = "4 -      " + Environment.CurrentDirectory + "\" + MonNomBMP + "_RGB332\" + MonNomBMP + ".rawh ****   " + Environment.CurrentDirectory + "\" + MonNomBMP + ".rawh"
                            IO.File.Copy(Environment.CurrentDirectory + "\" + MonNomBMP + "_RGB332\" + MonNomBMP + ".rawh", Environment.CurrentDirectory + "\" + MonNomBMP + ".rawh", True)

                            Directory.Delete(Environment.CurrentDirectory + "\" + MonNomBMP + "_RGB332", True)
                        Next

                        ' "*.raw*" returns the .raw and the .rawh files together; the loop below
                        ' relies on that to fill both outputs.
                        Dim LstRAWs As Object = IO.Directory.GetFiles(Environment.CurrentDirectory, "*.raw*")
                        ' The late-bound Sort resolves to Array.Sort, so frames are appended in
                        ' sorted path order and the staged names must sort in the intended
                        ' playback order.
                        LstRAWs.Sort(LstRAWs)


                        ' Création du fichier bin
                        lvConverter.Items.Item(i).SubItems.Item(3).Text = "Création du fichier bin"
                        Application.DoEvents()
                        ' The .bin receives every .raw file and the .txt every .rawh file, back to
                        ' back; each temporary file is deleted once appended.
                        Using fsBIN As New IO.FileStream(Environment.CurrentDirectory + "\" + MonNomBin + ".bin", FileMode.Create)
                            Using fsTXT As New IO.FileStream(Environment.CurrentDirectory + "\" + MonNomBin + ".txt", FileMode.Create)
                                Using wRGB As New IO.BinaryWriter(fsBIN)
                                    Using wRGBH As New IO.BinaryWriter(fsTXT)
                                        For Each foundFile As String In LstRAWs
                                            ' ------- lecture du fichier temporaire à la suite du fichier bin final
                                            Using fsTemp As New IO.FileStream(foundFile, FileMode.Open)
                                                Using rTemp As New IO.BinaryReader(fsTemp)

                                                    ' InStr returns the match position, non-zero
                                                    ' counting as true, so any path containing "rawh"
                                                    ' anywhere goes to the .txt.
                                                    If InStr(foundFile, "rawh") Then
                                                        wRGBH.Write(rTemp.ReadBytes(CInt(fsTemp.Length)))
                                                    Else
                                                        wRGB.Write(rTemp.ReadBytes(CInt(fsTemp.Length)))
                                                    End If

                                                End Using
                                            End Using
                                            System.IO.File.Delete(foundFile)
                                        Next
                                    End Using
                                End Using
                            End Using
                        End Using
                        Test = "5 -        " + Environment.CurrentDirectory + "\" + MonNomBin + ".txt ****   " + txtCheminDest.Text + "\" + MonNomBin + ".txt"
                        ' The .txt is copied out and removed here; the .bin is copied in the
                        ' shared step after the If, which both branches reach.
                        IO.File.Copy(Environment.CurrentDirectory + "\" + MonNomBin + ".txt", txtCheminDest.Text + "\" + MonNomBin + ".txt", True)
                        System.IO.File.Delete(Environment.CurrentDirectory + "\" + MonNomBin + ".txt")

                    Else  '*****  IL S'AGIT D'UNE FONTE
                        ' TRI les .bin
                        Dim LstBINs As Object = IO.Directory.GetFiles(Environment.CurrentDirectory, "*.bin")
                        ' Fonts are not converted: the staged .bin files are joined as they are,
                        ' in sorted order, and the progress only ever shows 1 of their count.
                        LstBINs.Sort(LstBINs)
                        MonIndex += 1
                        lvConverter.Items.Item(i).SubItems.Item(3).Text = MonIndex & "/" & NbrFrames
                        Application.DoEvents()


                        Using fsTempI As New IO.FileStream(Environment.CurrentDirectory + "\" + MonNomBin + ".bin", FileMode.Create)
                            Using binBin As New IO.BinaryWriter(fsTempI)
                                ' ------- Lecture et écriture ---------
                                For Each foundFile As String In LstBINs
                                    Using fsTemp As New IO.FileStream(foundFile, FileMode.Open)
                                        Using binTemp As New IO.BinaryReader(fsTemp)
                                            binBin.Write(binTemp.ReadBytes(CInt(fsTemp.Length)))
                                        End Using
                                    End Using
                                Next
                            End Using
                        End Using


                    End If

                    Test = "6 -      " + Environment.CurrentDirectory + "\" + MonNomBin + ".bin ****    " + txtCheminDest.Text + "\" + MonNomBin + ".bin"
                    ' Overwrites a same-named file in the destination; txtCheminDest is used as
                    ' typed, joined with a backslash.
                    IO.File.Copy(Environment.CurrentDirectory + "\" + MonNomBin + ".bin", txtCheminDest.Text + "\" + MonNomBin + ".bin", True)
                    System.IO.File.Delete(Environment.CurrentDirectory + "\" + MonNomBin + ".bin")


                    ' Remaining files are cleared so the next row starts from an empty Temp;
                    ' GetFiles lists files only, so subfolders copied from a source folder stay.
                    LstFichiers = IO.Directory.GetFiles(Environment.CurrentDirectory)
                    For Each foundFile In LstFichiers
                        System.IO.File.Delete(foundFile.ToString)
                    Next


                    lvConverter.Items.Item(i).SubItems.Item(3).Text = "Terminé"
                    ' Green is the marker tested at the top of the loop to skip finished rows.
                    lvConverter.Items.Item(i).ForeColor = Color.Green

                    Application.DoEvents()
                End If
            Next

            ' Restored before deleting, so the relative path below resolves to the start folder's
            ' Tools\Temp and Temp is no longer the working directory.
            Directory.SetCurrentDirectory(CheminDepart)


            ' Supprime le dossier Temp
            Directory.Delete(Environment.CurrentDirectory + "\Tools\Temp", True)

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' After an error Temp is left in place; it is deleted and recreated at the start of
            ' the next run.
            Directory.SetCurrentDirectory(CheminDepart)
            Cursor.Current = Cursors.Default

            ' Test holds the last breadcrumb or extension assigned, pointing at the step that
            ' failed.
            MessageBox.Show(ex.Message + vbCr + "*****************************************************" + vbCr + ex.ToString() + vbCr + "*****************************************************" + vbCr + vbCr + vbCr + Test, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the folder picker at the last output folder and, on OK, stores the choice in the
    ''' settings and shows it in txtCheminDest, which BtnConvertir uses as destination.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Force le chemin de départ de fbdTransfert
        fbdTransfert.SelectedPath = DerCheminConvSortie

        If fbdTransfert.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            ' Enregistre la dernière version 
            DerCheminConvSortie = fbdTransfert.SelectedPath

            Globals.Settings.chemins.CheminConvSortie = DerCheminConvSortie
            sm.Save(Globals.Settings, SettingFileName)

            txtCheminDest.Text = fbdTransfert.SelectedPath
            DerCheminConvSortie = fbdTransfert.SelectedPath

        End If

    End Sub

    ' *****************************************************************************************************************
    ' Lancement d'un programme externe sans affichage console
    ' *****************************************************************************************************************
    Public Sub AppelProgExt(ByVal exe As String, ByVal args As String)
        ' Starts exe with args without a console window and blocks until it exits; callers read
        ' the tool's output files right after, which relies on this wait. The exit code is not
        ' examined, and a failure to start throws to the caller.
        Dim MyProcess As New Process
        ' On instancie le nom de l’éxécutable
        With MyProcess.StartInfo
            .FileName = exe
            ' On lui spécifie ses arguments
            .Arguments = args
            .RedirectStandardOutput = False

            ' CreateNoWindow only takes effect when UseShellExecute is False.
            .UseShellExecute = False
            .CreateNoWindow = True
        End With
        'On démare puis on attends la fin du process
        MyProcess.Start()
        MyProcess.WaitForExit() ' Attendre la fin de l'exécution
        MyProcess.Close()
    End Sub

    ' ------------------------------- Pour Chargement image BIN avec le params.txt ------------------------------------
    ' Charger Image
    Private Sub btnImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage.Click
        ' Lets the user pick a .bin and, if it passes the checks, adds an Image command node for
        ' it to the script through AjouterNoeud.
        Dim MonNoeud As TreeNode

        ofdFichier.InitialDirectory = DerCheminImage
        ofdFichier.FileName = ""
        ofdFichier.Filter = "BIN files (*.bin)|*.bin"
        ofdFichier.FilterIndex = 2
        ' RestoreDirectory puts the working directory back after the dialog closes.
        ofdFichier.RestoreDirectory = True

        If ofdFichier.ShowDialog() = DialogResult.OK Then
            ' Enregistre la dernière version 
            DerCheminImage = Microsoft.VisualBasic.Left(ofdFichier.FileName, InStrRev(ofdFichier.FileName, IO.Path.DirectorySeparatorChar))

            If LCase(Microsoft.VisualBasic.Right(ofdFichier.SafeFileName, 4)) <> LCase(".bin") Then
                MessageBox.Show("Ce fichier n'est pas un "".bin""", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' The base name may be at most eight characters: "CLOCK12.bin" (7) passes,
                ' "animation.bin" (9) is rejected.
                If Microsoft.VisualBasic.Len(ofdFichier.SafeFileName) - 4 > 8 Then
                    MessageBox.Show("Le nom du fichier excède 8 caractéres", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' The "Animation" text given here is replaced below by "Image - " and the file
                    ' name; the command, the SD folder and the full path in the tooltip travel
                    ' with the node.
                    MonNoeud = New TreeNode("Animation")
                    Dim MonTag As New TagNoeud
                    MonTag.CdeHorlodel = ">Image FileName=" & Trim(ofdFichier.SafeFileName) + " temps=005 "
                    MonTag.CheminDossierSD = "\Image"
                    MonNoeud.Tag = MonTag
                    MonNoeud.ToolTipText = ofdFichier.FileName
                    MonNoeud.Text = "Image - " & Trim(ofdFichier.SafeFileName)
                    AjouterNoeud(MonNoeud)

                End If
            End If
        End If
    End Sub

    Private Sub btnRGBclock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRGBclock.Click
        ' Needs no file, so the node's SD folder is empty and only the fixed command is stored.
        Dim MonNoeud As New TreeNode("Heure Bitmap")
        Dim MonTag As New TagNoeud

        MonTag.CdeHorlodel = ">RGBClock temps=020"
        MonTag.CheminDossierSD = ""
        MonNoeud.Tag = MonTag
        AjouterNoeud(MonNoeud)

    End Sub

    Private Sub btnRGBDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRGBDate.Click
        ' Same as the clock button, with the date command and node text.
        Dim MonNoeud As New TreeNode("Date Bitmap")
        Dim MonTag As New TagNoeud

        MonTag.CdeHorlodel = ">RGBDate temps=020"
        MonTag.CheminDossierSD = ""
        MonNoeud.Tag = MonTag
        AjouterNoeud(MonNoeud)

    End Sub

    Private Sub btnLoadFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadFont.Click
        Dim MonNoeud As TreeNode

        ' Same flow and checks as btnImage_Click, but remembers DerCheminFont and builds a
        ' LoadFont command whose SD folder is the root.
        ofdFichier.InitialDirectory = DerCheminFont
        ofdFichier.FileName = ""
        ofdFichier.Filter = "BIN files (*.bin)|*.bin"
        ofdFichier.FilterIndex = 2
        ofdFichier.RestoreDirectory = True

        If ofdFichier.ShowDialog() = DialogResult.OK Then
            ' Enregistre la dernière version 
            DerCheminFont = Microsoft.VisualBasic.Left(ofdFichier.FileName, InStrRev(ofdFichier.FileName, IO.Path.DirectorySeparatorChar))

            If LCase(Microsoft.VisualBasic.Right(ofdFichier.SafeFileName, 4)) <> LCase(".bin") Then
                MessageBox.Show("Ce fichier n'est pas un "".bin""", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If Microsoft.VisualBasic.Len(ofdFichier.SafeFileName) - 4 > 8 Then
                    MessageBox.Show("Le nom du fichier excède 8 caractéres", "HORLODEL - Erreur fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Else
                    MonNoeud = New TreeNode("Font")
                    Dim MonTag As New TagNoeud
                    MonTag.CdeHorlodel = ">LoadFont FileName=" & Trim(ofdFichier.SafeFileName) & " "
                    MonTag.CheminDossierSD = "\"
                    MonNoeud.Tag = MonTag
                    MonNoeud.ToolTipText = ofdFichier.FileName
                    MonNoeud.Text = "Font - " & Trim(ofdFichier.SafeFileName)
                    AjouterNoeud(MonNoeud)

                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Index 0 is the converter tab and gets the narrow layout; every other tab widens the form,
    ''' the tab control and panParam together.
    ''' </summary>
    Private Sub TabControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl.Click
        'Page Convertisseur
        If TabControl.SelectedIndex = 0 Then
            ' Redimensionnement
            Me.Width = 761
            TabControl.Width = 732

            panParam.Width = 438

        Else
            ' Redimensionnement
            Me.Width = 1049
            TabControl.Width = 1021
            panParam.Width = 728

        End If
    End Sub

    Private Sub tvScript_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvScript.KeyUp
        ' Runs after every key release, so moving through the tree with the keyboard refreshes the
        ' panel for the newly selected node.
        AffichagePanel(tvScript.SelectedNode)
    End Sub

    Private Sub txtTemps_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTemps.TextChanged
        ' A blank field shows "00:00", a numeric one shows SecondeEnHeure's result in parentheses,
        ' and other text leaves the label as it was; CLng rounds to even, e.g. "90.5" gives 90.
        If Trim(txtTemps.Text) <> "" Then
            If IsNumeric(txtTemps.Text) Then lblTradSecondes.Text = "(" & SecondeEnHeure(CLng(txtTemps.Text)) & ")"
        Else
            lblTradSecondes.Text = "00:00"
        End If

    End Sub

    ''' <summary>
    ''' The error image is shown first so it stays when no matching picture exists. The previous
    ''' preview, and the error image when a picture replaces it, are released.
    ''' </summary>
    Public Sub ChargementPreview()
        ' Img is a form field holding the picture shown; the old one is released before being
        ' replaced.
        If Not Img Is Nothing Then Img.Dispose()
        Img = New Bitmap(My.Resources.ErrImgPreview)
        Dim ImgErreur As Bitmap = Img
        pctbPreview.Image = Img
        pctbPreview.Visible = True

        If Trim(txtCheminFichier.Text) <> "" Then
            ' Extension suivant l'extension indiquée
            Dim Gif As String
            Dim Bmp As String
            Dim Png As String
            Dim Jpeg As String
            ' The last four characters of the path are swapped for each image extension, e.g.
            ' "D:\sd\Clock.bin" gives "D:\sd\Clock.gif"; the first existing file in the order gif,
            ' jpg, png, bmp is loaded.
            Gif = Microsoft.VisualBasic.Left(txtCheminFichier.Text, Microsoft.VisualBasic.Len(txtCheminFichier.Text) - 4) + ".gif"
            Jpeg = Microsoft.VisualBasic.Left(txtCheminFichier.Text, Microsoft.VisualBasic.Len(txtCheminFichier.Text) - 4) + ".jpg"
            Png = Microsoft.VisualBasic.Left(txtCheminFichier.Text, Microsoft.VisualBasic.Len(txtCheminFichier.Text) - 4) + ".png"
            Bmp = Microsoft.VisualBasic.Left(txtCheminFichier.Text, Microsoft.VisualBasic.Len(txtCheminFichier.Text) - 4) + ".bmp"

            If IO.File.Exists(Gif) Then
                Img = New Bitmap(Gif)
            ElseIf IO.File.Exists(Jpeg) Then
                Img = New Bitmap(Jpeg)
            ElseIf IO.File.Exists(Png) Then
                Img = New Bitmap(Png)
            ElseIf IO.File.Exists(Bmp) Then
                Img = New Bitmap(Bmp)
            End If

            pctbPreview.Image = Img
            If Not Img Is ImgErreur Then ImgErreur.Dispose()
        End If
    End Sub

    Private Sub pctbPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub btnSupLigne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSupLigne.Click
        ' Removes only the focused row, not every selected one, and does nothing when no row has
        ' focus.
        If lvConverter.FocusedItem IsNot Nothing Then
            lvConverter.Items.RemoveAt(lvConverter.FocusedItem.Index)
        End If
    End Sub

End Class
