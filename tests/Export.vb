''' <summary>Export to the SD card, set clock, script files and the remembered folders.</summary>
Public Class Export

    ''' <summary>
    ''' Each test uses its own folder from NouveauDossier, and sortie is the root that the export
    ''' writes to.
    ''' </summary>
    Private ReadOnly dossier As String = NouveauDossier()
    Private ReadOnly sortie As String = Path.Combine(dossier, "sd")
    ''' <summary>
    ''' These are the indexes of the two sections under the script tree's root: Demarrage first,
    ''' Principal second.
    ''' </summary>
    Private Const Principal As Integer = 1, Demarrage As Integer = 0

    Public Sub New()
        Directory.CreateDirectory(sortie)
        Demarrer()
    End Sub

    ''' <summary>
    ''' The export test expects each file made here to contain its own name.
    ''' </summary>
    Private Function Creer(ByVal nom As String) As String
        Return Ui.Creer(dossier, nom)
    End Function

    Private Shared Sub Choisir(ByVal section As Integer)
        Sur(Sub() Principale().tvScript.SelectedNode = Principale().tvScript.Nodes(0).Nodes(section))
    End Sub

    ''' <summary>Demarrage: Horloge, Animation a.bin; Principal: Texte, Image i.bin, Scrolling vertical s.bin, Font f.bin.</summary>
    Private Sub Remplir()
        Choisir(Demarrage)
        Cliquer(Function(f) f.BtnHorloge)
        ' Each file step opens a file dialog, which is answered with a file created in the test
        ' folder.
        Cliquer(Function(f) f.BtnAnim, Fichier(Creer("a.bin")))
        Choisir(Principal)
        Cliquer(Function(f) f.BtnTexte)
        Cliquer(Function(f) f.btnImage, Fichier(Creer("i.bin")))
        Cliquer(Function(f) f.BtnScrollV, Fichier(Creer("s.bin")))
        Cliquer(Function(f) f.btnLoadFont, Fichier(Creer("f.bin")))
    End Sub

    <Fact>
    Sub L_export_ecrit_les_fichiers_de_commandes_et_copie_les_fichiers()
        Remplir()
        Dim texte = Scripteur.Etapes(Principal)(0)
        ' The first Principal step is Texte. After it is unchecked and its node clicked, index.txt
        ' has no line for it, so unchecked steps are not exported.
        Sur(Sub() texte.Checked = False)
        ClicNoeud(texte)
        ' The folder dialog, accepted as opened, returns sortie. The transfer ends with a single
        ' "HORLODEL Transfert" message.
        HORLODELSC.Globals.DerCheminExport = sortie
        Assert.Equal({"HORLODEL Transfert"}, Cliquer(Function(f) f.BtnTransfert, DossierOk, Ok))

        ' Both command files start with the InfoEnTete lines, the first being the version comment.
        ' They then hold one command per checked step and end with "#": preindex.txt takes
        ' Demarrage and index.txt takes Principal.
        Dim entete = HORLODELSC.Globals.InfoEnTete.Select(Function(l) CStr(l)).ToList()
        Assert.Equal("// HORLODELSC V1.3", entete(0))
        Assert.Equal(entete.Concat({">Clock temps=020", ">Animation FileName=a.bin Repeat=01 Speed=8", "#"}), File.ReadAllLines(Path.Combine(sortie, "preindex.txt")))
        Assert.Equal(entete.Concat({">Image FileName=i.bin temps=005 ", ">Vertical FileName=s.bin height=0128 Speed=8 Up=1", ">LoadFont FileName=f.bin ", "#"}), File.ReadAllLines(Path.Combine(sortie, "index.txt")))
        ' Files are copied by step kind: animations into Anim, scrollings into Scroll and images
        ' into Image. The font goes to the root, its only file besides the two command files.
        Assert.Equal("a.bin", File.ReadAllText(Path.Combine(sortie, "Anim", "a.bin")))
        Assert.Equal("s.bin", File.ReadAllText(Path.Combine(sortie, "Scroll", "s.bin")))
        Assert.Equal("i.bin", File.ReadAllText(Path.Combine(sortie, "Image", "i.bin")))
        Assert.Equal("f.bin", File.ReadAllText(Path.Combine(sortie, "f.bin")))
        Assert.Equal({"f.bin", "index.txt", "preindex.txt"}, Directory.GetFiles(sortie).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n, StringComparer.Ordinal))
        Sur(Sub()
                Assert.Equal(sortie, HORLODELSC.Globals.DerCheminExport)
                ' The status label keeps the last file copied, and the status strip is hidden once
                ' the transfer ends.
                Assert.Equal("Transfert : f.bin", Principale().TSSLtransfert.Text)
                Assert.False(Principale().StatusStrip1.Visible)
            End Sub)
    End Sub

    <Fact>
    Sub Un_script_se_sauvegarde_et_se_rouvre_a_l_identique()
        Remplir()
        ' The font step is unchecked, so the checked state is part of what must survive saving and
        ' reopening.
        Sur(Sub() Scripteur.Etapes(Principal)(3).Checked = False)
        ' A ";" typed in a text stays inside its step.
        ClicNoeud(Scripteur.Etapes(Principal)(0))
        Sur(Sub() Principale().txtTexte1.Text = "Oui;non")
        Cliquer(Function(f) f.btnValider)
        Dim script = Path.Combine(dossier, "demo.hds")
        ' Snapshot of every step, as section, node text, command, SD folder, tooltip and checked
        ' state joined with "|", to compare before and after the round trip.
        Dim lire = Function() Sur(Function() Principale().tvScript.Nodes(0).Nodes.Cast(Of TreeNode)().SelectMany(Function(s) s.Nodes.Cast(Of TreeNode)().Select(Function(n) String.Join("|", s.Text, n.Text, Scripteur.Commande(n), CType(n.Tag, HORLODELSC.Globals.TagNoeud).CheminDossierSD, n.ToolTipText, n.Checked))).ToList())
        Dim avant = lire()
        ' Two Demarrage steps and four Principal steps.
        Assert.Equal(6, avant.Count)

        ' Saving renames the root after the file name and remembers the file's folder with a
        ' trailing separator.
        Cliquer(Function(f) f.TSMISaveScript, Fichier(script))
        Assert.Equal("HORLODEL - demo", Sur(Function() Principale().tvScript.Nodes(0).Text))
        Assert.Equal(dossier & Path.DirectorySeparatorChar, HORLODELSC.Globals.DerCheminScript)
        Cliquer(Function(f) f.TSMINouveauScript)
        Assert.Empty(lire())
        ' DerCheminScript is pointed elsewhere first, so the next assertion shows that opening a
        ' script sets it again.
        HORLODELSC.Globals.DerCheminScript = HORLODELSC.Globals.DerCheminExport
        Cliquer(Function(f) f.TSMIOuvrirScript, Fichier(script))
        Assert.Equal(avant, lire())
        Assert.Equal("HORLODEL - demo", Sur(Function() Principale().tvScript.Nodes(0).Text))
        Assert.Equal(dossier & Path.DirectorySeparatorChar, HORLODELSC.Globals.DerCheminScript)
        Assert.True(Sur(Function() Principale().BtnTransfert.Enabled))

        ' Opened again with the animation's and the scrolling's files gone: both turn red, and
        ' Export waits until no checked step is red.
        File.Delete(Path.Combine(dossier, "a.bin"))
        File.Delete(Path.Combine(dossier, "s.bin"))
        File.Delete(Path.Combine(dossier, "i.bin"))
        ' Reopening with the step files deleted marks steps red. Red nodes are gathered from both
        ' sections by their ForeColor.
        Cliquer(Function(f) f.TSMIOuvrirScript, Fichier(script))
        Dim rouges = Function() Sur(Function() Principale().tvScript.Nodes(0).Nodes.Cast(Of TreeNode)().SelectMany(Function(s) s.Nodes.Cast(Of TreeNode)()).Where(Function(n) n.ForeColor = Color.Red).Select(Function(n) n.Text).ToArray())
        Assert.Equal({"Animation - a.bin", "Scrolling Vertical - s.bin"}, rouges())
        Assert.False(Sur(Function() Principale().BtnTransfert.Enabled))
        ' Unchecking the red scrolling still leaves BtnTransfert disabled while the red animation
        ' in Demarrage stays checked. Each state is checked after a node click.
        Sur(Sub() Scripteur.Etapes(Principal)(2).Checked = False)
        ClicNoeud(Scripteur.Etapes(Principal)(0))
        Assert.False(Sur(Function() Principale().BtnTransfert.Enabled))
        Sur(Sub() Scripteur.Etapes(Demarrage)(1).Checked = False)
        ClicNoeud(Scripteur.Etapes(Principal)(0))
        Assert.True(Sur(Function() Principale().BtnTransfert.Enabled))

        ' Quitter closes the window.
        Cliquer(Function(f) f.TSMIquitter)
        Assert.False(Sur(Function() Application.OpenForms.OfType(Of frmPrincipale)().Any()))
    End Sub

    <Fact>
    Sub Un_script_ecrit_a_la_main_s_ouvre_sans_arreter_le_programme()
        Dim script = Path.Combine(dossier, "main.hds")
        ' A step lacking one of its keys shows that field empty.
        File.WriteAllLines(script, {"//HORLODELSC V1.3", "//demarrage", "//principal", "Animation - a.bin;>Animation FileName=a.bin Speed=8;\Anim;;True"})
        ' In a record, ";" separates the node text, the command, the SD folder, an empty fourth
        ' field and True. The record follows //principal, so it lands in the Principal section.
        Assert.Empty(Cliquer(Function(f) f.TSMIOuvrirScript, Fichier(script)))
        ClicNoeud(Scripteur.Etapes(Principal)(0))
        ' The command has no Repeat key, so txtRepeat shows empty while FileName and Speed are
        ' filled.
        Assert.Equal({"a.bin", "", "8"}, Sur(Function() {Principale().TxtFichier.Text, Principale().txtRepeat.Text, Principale().cmbVitesse.Text}))
        ' A line that is not a step record is reported.
        File.WriteAllLines(script, {"//HORLODELSC V1.3", "//demarrage", "Horloge"})
        ' A lone "Horloge" has no ";" fields. Opening it reports HORLODEL - Erreur script, and the
        ' click still returns normally.
        Assert.Equal({"HORLODEL - Erreur script"}, Cliquer(Function(f) f.TSMIOuvrirScript, Fichier(script), Ok))
    End Sub

    <Fact>
    Sub Set_clock_ecrit_l_heure_choisie_en_temps_unix()
        Dim choisie As New Date(2027, 3, 25, 14, 7, 9)
        ' Answers the "Heure" dialog by setting its single DateTimePicker to the chosen time, then
        ' accepting.
        Dim heure As Action(Of Form) = Sub(dialogue)
                                           Controles(dialogue).OfType(Of DateTimePicker)().Single().Value = choisie
                                           Ok(dialogue)
                                       End Sub
        HORLODELSC.Globals.DerCheminExport = sortie
        ' The dialogs come in order: the time, the export folder, then an Information message.
        Assert.Equal({"Heure", "Information"}, Cliquer(Function(f) f.btnSetClock, heure, DossierOk, Ok))
        ' The date has no kind, so DateTimeOffset applies the local offset; time.txt must hold
        ' those Unix seconds.
        Assert.Equal(New DateTimeOffset(choisie).ToUnixTimeSeconds().ToString(), File.ReadAllText(Path.Combine(sortie, "time.txt")).Trim())
    End Sub

    <Fact>
    Sub Les_derniers_dossiers_sont_gardes_d_un_demarrage_a_l_autre()
        ' Adding an animation remembers its folder with a trailing separator, and DerCheminExport
        ' is set directly. By the time Demarrer returns, the chemins element of the config holds
        ' both.
        Cliquer(Function(f) f.BtnAnim, Fichier(Creer("a.bin")))
        HORLODELSC.Globals.DerCheminExport = sortie
        Demarrer()
        Dim conf = Path.Combine(Depart, "HDELSCconf.xml")
        Dim chemins = Xml.Linq.XDocument.Load(conf).Descendants("chemins").Single()
        Assert.Equal(dossier & Path.DirectorySeparatorChar, chemins.Element("CheminAnim").Value)
        Assert.Equal(sortie, chemins.Element("CheminExport").Value)

        ' Read at the next start.
        Sur(Sub() Principale().Close())
        ' The window is closed and the file edited. At the next Demarrer the edited CheminScroll
        ' is read back into its global, and CheminAnim is read back too.
        chemins.Element("CheminScroll").Value = sortie
        chemins.Document.Save(conf)
        Demarrer()
        Assert.Equal(sortie, HORLODELSC.Globals.DerCheminScroll)
        Assert.Equal(dossier & Path.DirectorySeparatorChar, HORLODELSC.Globals.DerCheminAnim)
    End Sub

    <Fact>
    Sub date_en_temp_unix_compte_les_secondes_depuis_1970_en_UTC()
        Dim f = Demarrer()
        Sur(Sub()
                ' The epoch gives 0, and a local time is converted with its own offset. 1.5 s past
                ' the epoch gives 2 here, where ToUnixTimeSeconds would give 1.
                Assert.Equal(0L, f.date_en_temp_unix(New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)))
                Assert.Equal(1798761600L, f.date_en_temp_unix(New Date(2027, 1, 1, 0, 0, 0, DateTimeKind.Utc)))
                Dim locale As New Date(2027, 7, 14, 23, 30, 0, DateTimeKind.Local)
                Assert.Equal(New DateTimeOffset(locale).ToUnixTimeSeconds(), f.date_en_temp_unix(locale))
                Assert.Equal(2L, f.date_en_temp_unix(New Date(1970, 1, 1, 0, 0, 1, 500, DateTimeKind.Utc)))
            End Sub)
    End Sub

End Class
