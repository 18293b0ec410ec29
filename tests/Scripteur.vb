''' <summary>The script editor: adding, showing, editing, moving and deleting steps.</summary>
Public Class Scripteur

    ''' <summary>
    ''' Each test gets its own empty folder in the temporary folder, since xUnit builds a new
    ''' instance of the class for every test.
    ''' </summary>
    Private ReadOnly dossier As String = NouveauDossier()
    ''' <summary>
    ''' These are the indexes of the two sections under the tree's root node. Demarrage comes first
    ''' and Principal second.
    ''' </summary>
    Private Const Principal As Integer = 1, Demarrage As Integer = 0

    ''' <summary>
    ''' The constructor runs before every test. Demarrer closes any open main window and opens a new
    ''' one, so each test starts with both sections empty.
    ''' </summary>
    Public Sub New()
        Demarrer()
    End Sub

    ''' <summary>
    ''' The file is created in this test's folder, and its content is its own name.
    ''' </summary>
    Private Function Creer(ByVal nom As String) As String
        Return Ui.Creer(dossier, nom)
    End Function

    ''' <summary>
    ''' The nodes are read on the UI thread, and ToList copies them into a list. That list does not
    ''' follow later clicks, so it is read again after each change.
    ''' </summary>
    Friend Shared Function Etapes(ByVal section As Integer) As List(Of TreeNode)
        Return Sur(Function() Principale().tvScript.Nodes(0).Nodes(section).Nodes.Cast(Of TreeNode)().ToList())
    End Function

    ''' <summary>
    ''' The command is held in the node's Tag as a TagNoeud. CType throws if the Tag is of another
    ''' type.
    ''' </summary>
    Friend Shared Function Commande(ByVal noeud As TreeNode) As String
        Return CType(noeud.Tag, HORLODELSC.Globals.TagNoeud).CdeHorlodel
    End Function

    <Fact>
    Sub Une_etape_sans_fichier_va_dans_la_section_choisie()
        ' Each key is the exact command its button must produce. The keys, in the order they are
        ' enumerated, are later compared with the tree's order, so each click must append its step
        ' at the end.
        Dim boutons As New Dictionary(Of String, Func(Of frmPrincipale, Object)) From {
            {">Write temps=005 L1=" & Space(24) & "L2=" & Space(16) & "L3=" & Space(16) & "L4=" & Space(16), Function(f) f.BtnTexte},
            {">Clock temps=020", Function(f) f.BtnHorloge},
            {">Temperature temps=010", Function(f) f.BtnTemp},
            {">BackupCell temps=030", Function(f) f.BtnPile},
            {">Brightness Lux=9", Function(f) f.BtnLuminosité},
            {">SetColor R=1 G=1 B=1", Function(f) f.BtnSetCoul},
            {">RGBClock temps=020", Function(f) f.btnRGBclock},
            {">RGBDate temps=020", Function(f) f.btnRGBDate}}
        For Each bouton In boutons
            ' With nothing selected, the new step goes into Principal.
            Sur(Sub() Principale().tvScript.SelectedNode = Nothing)
            ' An empty list means no dialog opened during the click.
            Assert.Empty(Cliquer(bouton.Value))
        Next
        Assert.Equal(boutons.Keys, Etapes(Principal).Select(AddressOf Commande))
        Assert.Equal({"Texte", "Horloge", "Température", "Pile", "Luminosité", "Couleur", "Heure Bitmap", "Date Bitmap"}, Etapes(Principal).Select(Function(n) n.Text))
        ' A newly added step starts checked.
        Assert.True(Etapes(Principal).All(Function(n) n.Checked))

        ' With Demarrage, or one of its steps, selected the step goes into Demarrage.
        Sur(Sub() Principale().tvScript.SelectedNode = Principale().tvScript.Nodes(0).Nodes(Demarrage))
        ' After the first click the selection may have moved to the new step. The second step
        ' still lands in Demarrage.
        Cliquer(Function(f) f.BtnHorloge)
        Cliquer(Function(f) f.BtnTemp)
        Assert.Equal({">Clock temps=020", ">Temperature temps=010"}, Etapes(Demarrage).Select(AddressOf Commande))
        Assert.Equal(8, Etapes(Principal).Count)
    End Sub

    <Fact>
    Sub Une_etape_avec_un_fichier_bin_est_ajoutee_ou_refusee()
        ' Every button here opens a file picker and is answered with the same file.
        Dim ajouts As New Dictionary(Of Func(Of frmPrincipale, Object), String) From {
            {Function(f) f.BtnAnim, ">Animation FileName=anim.bin Repeat=01 Speed=8"},
            {Function(f) f.BtnScore, ">Score FileName=anim.bin temps=005 L1=" & Space(24) & "L2=" & Space(16) & "L3=" & Space(16) & "L4=" & Space(16)},
            {Function(f) f.BtnScrollV, ">Vertical FileName=anim.bin height=0128 Speed=8 Up=1"},
            {Function(f) f.BtnScrollH, ">Horizontal FileName=anim.bin width=0128 Speed=8 Left=1"},
            {Function(f) f.btnImage, ">Image FileName=anim.bin temps=005 "},
            {Function(f) f.btnLoadFont, ">LoadFont FileName=anim.bin "}}
        Dim chemin = Creer("anim.bin")
        For Each ajout In ajouts
            ' File pickers are left out of the returned captions, so an empty list means no
            ' message box appeared.
            Assert.Empty(Cliquer(ajout.Key, Fichier(chemin)))
        Next
        Dim ajoutees = Etapes(Principal)
        Assert.Equal(ajouts.Values, ajoutees.Select(AddressOf Commande))
        ' Each kind of step records its own folder for the SD card. Both scrolls share one, and
        ' Font uses the root.
        Assert.Equal({"\Anim", "\Image", "\Scroll", "\Scroll", "\Image", "\"}, ajoutees.Select(Function(n) CType(n.Tag, HORLODELSC.Globals.TagNoeud).CheminDossierSD))
        ' The node text is the kind's label followed by " - anim.bin".
        Assert.Equal({"Animation", "Score", "Scrolling Vertical", "Scrolling Horizontal", "Image", "Font"}, ajoutees.Select(Function(n) n.Text.Replace(" - anim.bin", "")))
        Assert.True(ajoutees.All(Function(n) n.ToolTipText = chemin))
        ' Each dialog keeps the folder picked, with its separator, for the next time.
        Dim attendu = dossier & Path.DirectorySeparatorChar
        Assert.Equal({attendu, attendu, attendu, attendu}, {HORLODELSC.Globals.DerCheminAnim, HORLODELSC.Globals.DerCheminImage, HORLODELSC.Globals.DerCheminScroll, HORLODELSC.Globals.DerCheminFont})

        ' A dialog closed with no file adds nothing.
        For Each ajout In ajouts
            ' No answer is given, so Cliquer dismisses the picker and no file is chosen.
            Assert.Empty(Cliquer(ajout.Key))
        Next
        Assert.Equal(6, Etapes(Principal).Count)

        ' Not a .bin, or a name over 8 characters: refused with a message, nothing added.
        For Each refuse In {Creer("anim.txt"), Creer("neufcarac.bin")}
            ' The file answers the picker and Ok closes the message box that follows. Only the
            ' message box caption is returned.
            Assert.Equal({"HORLODEL - Erreur fichier"}, Cliquer(Function(f) f.BtnAnim, Fichier(refuse), Ok))
            Assert.Equal({"HORLODEL - Erreur fichier"}, Cliquer(Function(f) f.btnLoadFont, Fichier(refuse), Ok))
        Next
        Assert.Equal(6, Etapes(Principal).Count)
        ' "huitcara" has exactly 8 characters, which is the limit that still passes; "neufcarac"
        ' has 9 and was refused.
        Assert.Empty(Cliquer(Function(f) f.BtnAnim, Fichier(Creer("huitcara.bin"))))
        Assert.Equal(7, Etapes(Principal).Count)
    End Sub

    <Fact>
    Sub Cliquer_une_etape_remplit_le_panneau_et_montre_l_apercu()
        Dim chemin = Creer("anim.bin")
        ' A PNG with the same base name as the .bin sits next to it. Its size, 20×10, shows that
        ' the preview loaded this file.
        Using apercu As New Bitmap(20, 10)
            apercu.Save(Path.Combine(dossier, "anim.png"), Imaging.ImageFormat.Png)
        End Using
        Cliquer(Function(f) f.BtnAnim, Fichier(chemin))
        Cliquer(Function(f) f.BtnHorloge)
        ClicNoeud(Etapes(Principal)(0))
        Sur(Sub()
                Dim f = Principale()
                Assert.Equal({"anim.bin", "01", "8", chemin}, {f.TxtFichier.Text, f.txtRepeat.Text, f.cmbVitesse.Text, f.txtCheminFichier.Text})
                ' An animation step shows repeat and speed but not the duration.
                Assert.True(f.txtRepeat.Visible AndAlso f.cmbVitesse.Visible AndAlso Not f.txtTemps.Visible)
                Assert.True(f.pctbPreview.Visible)
                Assert.Equal(New Size(20, 10), f.pctbPreview.Image.Size)
                Assert.True(f.BtnTransfert.Enabled)
            End Sub)
        ' A clock step shows the duration and hides the animation fields and the preview.
        ClicNoeud(Etapes(Principal)(1))
        Sur(Sub()
                Dim f = Principale()
                Assert.True(f.txtTemps.Visible AndAlso Not f.txtRepeat.Visible AndAlso Not f.pctbPreview.Visible)
                Assert.Equal("020", f.txtTemps.Text)
            End Sub)
    End Sub

    <Fact>
    Sub Valider_reconstruit_la_commande_ou_refuse_la_saisie()
        Cliquer(Function(f) f.BtnTexte)
        ClicNoeud(Etapes(Principal)(0))
        Sur(Sub()
                Principale().txtTemps.Text = "42"
                Principale().txtTexte1.Text = "Bonjour"
                Principale().txtTexte3.Text = "tout le monde"
            End Sub)
        Assert.Empty(Cliquer(Function(f) f.btnValider))
        ' Worked example: "42" becomes "042". "Bonjour" (7 characters) gets 8 spaces before it and
        ' 9 after, filling 24 columns. "tout le monde" is padded to 16. Each field is then
        ' followed by one separating space, except the last.
        Dim attendu = ">Write temps=042 L1=        Bonjour          L2=" & Space(16) & " L3=tout le monde    L4=" & Space(16)
        Assert.Equal(attendu, Commande(Etapes(Principal)(0)))
        ' The label shows the first line followed by "...".
        Assert.Equal("Texte - ""Bonjour...""", Etapes(Principal)(0).Text)
        ' Shown again and validated unchanged, the command stays the same.
        ClicNoeud(Etapes(Principal)(0))
        Assert.Equal("Bonjour", Sur(Function() Principale().txtTexte1.Text.Trim()))
        Cliquer(Function(f) f.btnValider)
        Assert.Equal(attendu, Commande(Etapes(Principal)(0)))

        ' An empty, zero, non-numeric or over-limit field is refused and the command kept.
        For Each saisie In {"", "0", "abc", "1000"}
            Sur(Sub() Principale().txtTemps.Text = saisie)
            Assert.Single(Cliquer(Function(f) f.btnValider, Ok))
            Assert.Equal(attendu, Commande(Etapes(Principal)(0)))
        Next
    End Sub

    <Fact>
    Sub Valider_garde_le_fichier_de_chaque_etape_image_et_font()
        Cliquer(Function(f) f.btnImage, Fichier(Creer("image.bin")))
        Cliquer(Function(f) f.btnLoadFont, Fichier(Creer("police.bin")))
        ClicNoeud(Etapes(Principal)(0))
        Sur(Sub() Principale().txtTemps.Text = "7")
        Cliquer(Function(f) f.btnValider)
        ' "7" is padded to "007". The trailing space that was there when the step was added is no
        ' longer present.
        Assert.Equal(">Image FileName=image.bin temps=007", Commande(Etapes(Principal)(0)))
        ' This new image step is appended at index 2, so the font step stays at index 1.
        ' Validating it must keep police.bin, not the file picked last.
        Cliquer(Function(f) f.btnImage, Fichier(Creer("autre.bin")))
        ClicNoeud(Etapes(Principal)(1))
        Cliquer(Function(f) f.btnValider)
        ' The font command keeps its trailing space.
        Assert.Equal(">LoadFont FileName=police.bin ", Commande(Etapes(Principal)(1)))
    End Sub

    <Fact>
    Sub Le_fichier_d_une_etape_se_change()
        Cliquer(Function(f) f.BtnAnim, Fichier(Creer("anim.bin")))
        Dim nouveau = Creer("autre.bin")
        ClicNoeud(Etapes(Principal)(0))
        ' This changes the selected step's file and keeps its folder in DerCheminFichier.
        Cliquer(Function(f) f.BtnFichier, Fichier(nouveau))
        Assert.Equal(dossier & Path.DirectorySeparatorChar, HORLODELSC.Globals.DerCheminFichier)
        ' The new file reaches the command, label and tooltip only once the step is validated.
        Cliquer(Function(f) f.btnValider)
        Dim etape = Etapes(Principal)(0)
        Assert.Equal(">Animation FileName=autre.bin Repeat=01 Speed=8", Commande(etape))
        Assert.Equal("Animation - autre.bin", etape.Text)
        Assert.Equal(nouveau, etape.ToolTipText)
    End Sub

    <Fact>
    Sub Les_etapes_montent_descendent_et_se_suppriment_dans_leur_section()
        Cliquer(Function(f) f.BtnHorloge)
        Cliquer(Function(f) f.BtnTemp)
        Cliquer(Function(f) f.BtnPile)
        Dim ordre = Function() String.Join(",", Etapes(Principal).Select(Function(n) n.Text))
        ' The index counts within Principal only.
        Dim choisir = Sub(i As Integer) Sur(Sub() Principale().tvScript.SelectedNode = Principale().tvScript.Nodes(0).Nodes(Principal).Nodes(i))

        choisir(0)
        ' Moving up the first step leaves the order as it was.
        Cliquer(Function(f) f.btnDeplacementHaut)
        Assert.Equal("Horloge,Température,Pile", ordre())
        Cliquer(Function(f) f.btnDeplacementBas)
        Assert.Equal("Température,Horloge,Pile", ordre())
        Cliquer(Function(f) f.btnDeplacementBas)
        ' Moving down the last step does nothing.
        Cliquer(Function(f) f.btnDeplacementBas)
        Assert.Equal("Température,Pile,Horloge", ordre())
        Cliquer(Function(f) f.btnDeplacementHaut)
        Assert.Equal("Température,Horloge,Pile", ordre())

        ' Deleting the last step selects its neighbour; a section is neither moved nor deleted.
        choisir(2)
        ' After the last step is deleted, the step before it becomes selected. The next two
        ' deletions then empty the section.
        Cliquer(Function(f) f.btnSupp)
        Assert.Equal("Température,Horloge", ordre())
        Assert.Equal("Horloge", Sur(Function() Principale().tvScript.SelectedNode.Text))
        Cliquer(Function(f) f.btnSupp)
        Cliquer(Function(f) f.btnSupp)
        Assert.Empty(Etapes(Principal))
        Sur(Sub() Principale().tvScript.SelectedNode = Principale().tvScript.Nodes(0).Nodes(Demarrage))
        ' With a section node selected, neither delete nor move changes the tree.
        Cliquer(Function(f) f.btnSupp)
        Cliquer(Function(f) f.btnDeplacementBas)
        Assert.Equal({"Demarrage", "Principal"}, Sur(Function() Principale().tvScript.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray()))
        ' Demarrage is still selected, so the new step goes there.
        Cliquer(Function(f) f.BtnHorloge)
        Assert.Single(Etapes(Demarrage))
    End Sub

    <Fact>
    Sub La_duree_saisie_s_affiche_en_minutes_et_secondes()
        Cliquer(Function(f) f.BtnHorloge)
        Sur(Sub() Principale().txtTemps.Text = "125")
        ' 125 seconds is 2 minutes 5 seconds, shown in parentheses. An empty field shows "00:00"
        ' without them.
        Assert.Equal("(02:05)", Sur(Function() Principale().lblTradSecondes.Text))
        Sur(Sub() Principale().txtTemps.Text = "")
        Assert.Equal("00:00", Sur(Function() Principale().lblTradSecondes.Text))
    End Sub

End Class
