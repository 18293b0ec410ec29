Imports System.Drawing.Imaging
Imports System.Reflection

''' <summary>The converter tab: its list of images and folders, and the conversion to .bin.</summary>
Public Class Convertisseur

    ''' <summary>
    ''' Each test instance works in its own folder from NouveauDossier, with the conversion's output
    ''' folder sortie inside it.
    ''' </summary>
    Private ReadOnly dossier As String = NouveauDossier()
    Private ReadOnly sortie As String = Path.Combine(dossier, "sortie")
    ''' <summary>
    ''' An animated GIF from the data folder; the conversion test expects three 4×2 frames from it,
    ''' plain red, lime and blue.
    ''' </summary>
    Private Shared ReadOnly Gif As String = Path.Combine(Depart, "data", "anim.gif")

    ''' <summary>
    ''' The output folder has to exist before a test types it into txtCheminDest. The window is then
    ''' started and tab index 1, the converter tab, is selected.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(sortie)
        Demarrer()
        Sur(Sub() Principale().TabControl.SelectedIndex = 1)
    End Sub

    ''' <summary>An image whose pixels, row after row, take the colours given.</summary>
    Private Function Image(ByVal chemin As String, ByVal largeur As Integer, ByVal ParamArray couleurs As Color()) As String
        Directory.CreateDirectory(Path.GetDirectoryName(chemin))
        ' The height is the number of colours divided by the width, so six colours at width 3 give
        ' a 3×2 bitmap. Colour i lands at column i Mod width and row i \ width.
        Using bitmap As New Bitmap(largeur, couleurs.Length \ largeur)
            For i = 0 To couleurs.Length - 1
                bitmap.SetPixel(i Mod largeur, i \ largeur, couleurs(i))
            Next
            ' Paths ending in .jpg are saved as JPEG and all others as PNG. The conversion test
            ' reads exact colours back, and only from PNG images.
            bitmap.Save(chemin, If(chemin.EndsWith(".jpg"), ImageFormat.Jpeg, ImageFormat.Png))
        End Using
        Return chemin
    End Function

    Private Shared Function Lignes() As String()()
        ' Each list row comes back as an array of its subitem texts. The assertions read the
        ' columns as name, path, count, status and type.
        Return Sur(Function() Principale().lvConverter.Items.Cast(Of ListViewItem)().Select(Function(l) l.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text).ToArray()).ToArray())
    End Function

    ''' <summary>
    ''' Simulates a drop on the converter list. The protected Control.OnDragDrop is found by
    ''' reflection and called on the ListView with a FileDrop data object holding the given paths.
    ''' </summary>
    Private Shared Sub Deposer(ByVal ParamArray chemins As String())
        Sur(Sub()
                Dim liste = Principale().lvConverter
                Dim depot As New DataObject(DataFormats.FileDrop, chemins)
                GetType(Control).GetMethod("OnDragDrop", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(liste, {New DragEventArgs(depot, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)})
            End Sub)
    End Sub

    <Fact>
    Sub La_liste_recoit_fichiers_dossiers_et_depots()
        Dim png = Image(Path.Combine(dossier, "fixe.png"), 1, Color.Red)
        Dim jpg = Image(Path.Combine(dossier, "photo.jpg"), 1, Color.Red)
        Dim frames = Path.Combine(dossier, "Sonic")
        Image(Path.Combine(frames, "Sonic_001.png"), 1, Color.Red)
        Image(Path.Combine(frames, "Sonic_002.png"), 1, Color.Red)
        Dim parts = Path.Combine(dossier, "Police")
        Directory.CreateDirectory(parts)
        For Each nom In {"Police_001.bin", "Police_002.bin", "Police_003.bin"}
            File.WriteAllBytes(Path.Combine(parts, nom), {1})
        Next

        ' The file dialog answers with three quoted paths at once. Afterwards the remembered file
        ' folder ends with a directory separator.
        Cliquer(Function(f) f.BtnAjFichiers, Fichier("""" & png & """ """ & jpg & """ """ & Gif & """"))
        Assert.Equal(dossier & Path.DirectorySeparatorChar, HORLODELSC.Globals.DerCheminConvFichier)
        ' The folder dialog is accepted as opened, so it returns the Sonic folder set here. The
        ' config later stores that folder with no trailing separator.
        HORLODELSC.Globals.DerCheminConvFichier = frames
        Cliquer(Function(f) f.BtnAjDossiers, DossierOk)
        File.WriteAllText(Path.Combine(dossier, "notes.txt"), "")
        ' A folder of .bin parts, the GIF again and a .txt file are dropped together. The expected
        ' rows hold no notes.txt, and the GIF appears a second time, so duplicates are kept.
        Deposer(parts, Gif, Path.Combine(dossier, "notes.txt"))
        ' A GIF counts its frames (3) and a folder counts its files (2 or 3). The type column
        ' takes the extension of the file, or of the files in the folder.
        Assert.Equal({
            {"fixe.png", png, "1", "", "png"},
            {"photo.jpg", jpg, "1", "", "jpg"},
            {"anim.gif", Gif, "3", "", "gif"},
            {"Sonic", frames, "2", "", "png"},
            {"Police", parts, "3", "", "bin"},
            {"anim.gif", Gif, "3", "", "gif"}}.Cast(Of String)(), Lignes().SelectMany(Function(l) l))
        Assert.Equal(frames, XDocumentChemin("CheminConvFichier"))

        ' The focused row is removed.
        Sur(Sub() Principale().lvConverter.FocusedItem = Principale().lvConverter.Items(1))
        ' Removes the focused row, photo.jpg at index 1, and leaves the order of the rest
        ' unchanged.
        Cliquer(Function(f) f.btnSupLigne)
        Assert.Equal({"fixe.png", "anim.gif", "Sonic", "Police", "anim.gif"}, Lignes().Select(Function(l) l(0)))

        ' The output folder is chosen in a folder dialog and remembered.
        HORLODELSC.Globals.DerCheminConvSortie = sortie
        Cliquer(Function(f) f.Button1, DossierOk)
        Assert.Equal(sortie, Sur(Function() Principale().txtCheminDest.Text))
        Assert.Equal(sortie, XDocumentChemin("CheminConvSortie"))
    End Sub

    ''' <summary>
    ''' Reads one element by name from HDELSCconf.xml in the start folder. Single throws if the
    ''' element is missing or repeated.
    ''' </summary>
    Private Shared Function XDocumentChemin(ByVal nom As String) As String
        Return Xml.Linq.XDocument.Load(Path.Combine(Depart, "HDELSCconf.xml")).Descendants(nom).Single().Value
    End Function

    <Fact>
    Sub Convertir_donne_un_bin_par_ligne()
        ' In the one-byte RRRGGGBB format, the last colour packs as 0x24 And 0xE0 = 0x20, (0x48
        ' And 0xE0) >> 3 = 0x08 and 0x80 >> 6 = 0x02, giving 0x2A.
        Dim fixe = Image(Path.Combine(dossier, "fixe.png"), 3, Color.Red, Color.Lime, Color.Blue, Color.White, Color.Black, Color.FromArgb(&H24, &H48, &H80))
        Dim frames = Path.Combine(dossier, "Sonic")
        ' The frames are written out of order, yet Sonic.bin expects 001, 002, 003, so a folder's
        ' images are taken in name order.
        Image(Path.Combine(frames, "Sonic_002.png"), 2, Color.Lime, Color.Lime)
        Image(Path.Combine(frames, "Sonic_001.png"), 2, Color.Red, Color.Blue)
        Image(Path.Combine(frames, "Sonic_003.png"), 2, Color.White, Color.Black)
        Dim parts = Path.Combine(dossier, "Police")
        Directory.CreateDirectory(parts)
        ' The parts are concatenated in name order as well: {1, 2} then {3, 4, 5}.
        File.WriteAllBytes(Path.Combine(parts, "Police_002.bin"), {3, 4, 5})
        File.WriteAllBytes(Path.Combine(parts, "Police_001.bin"), {1, 2})
        Deposer(Gif, fixe, frames, parts)

        ' No output folder: a message, nothing converted.
        Assert.Equal({"Erreur"}, Cliquer(Function(f) f.BtnConvertir, Ok))
        Assert.Empty(Directory.GetFiles(sortie))

        Sur(Sub() Principale().txtCheminDest.Text = sortie)
        ' An empty result means no dialog appeared during the whole conversion.
        Assert.Empty(Cliquer(Function(f) f.BtnConvertir))

        ' Pure colours in the one-byte format: red keeps only its top three bits (0xE0), lime only
        ' its green bits (0x1C) and blue only its top two bits (0x03).
        Dim rouge As Byte = &HE0, vert As Byte = &H1C, bleu As Byte = &H3, blanc As Byte = &HFF, noir As Byte = 0
        ' The GIF's frames follow one another in frame order, 8 bytes each and 24 in all. anim.txt
        ' lists each extracted frame's name, width and height.
        Assert.Equal({rouge, rouge, rouge, rouge, rouge, rouge, rouge, rouge, vert, vert, vert, vert, vert, vert, vert, vert, bleu, bleu, bleu, bleu, bleu, bleu, bleu, bleu}, File.ReadAllBytes(Path.Combine(sortie, "anim.bin")))
        Assert.Equal("anim_0001 4 2" & vbCrLf & "anim_0002 4 2" & vbCrLf & "anim_0003 4 2" & vbCrLf, File.ReadAllText(Path.Combine(sortie, "anim.txt")))
        Assert.Equal({rouge, vert, bleu, blanc, noir, CByte(&H2A)}, File.ReadAllBytes(Path.Combine(sortie, "fixe.bin")))
        Assert.Equal("fixe 3 2" & vbCrLf, File.ReadAllText(Path.Combine(sortie, "fixe.txt")))
        Assert.Equal({rouge, bleu, vert, vert, blanc, noir}, File.ReadAllBytes(Path.Combine(sortie, "Sonic.bin")))
        Assert.Equal("Sonic_001 2 1" & vbCrLf & "Sonic_002 2 1" & vbCrLf & "Sonic_003 2 1" & vbCrLf, File.ReadAllText(Path.Combine(sortie, "Sonic.txt")))
        Assert.Equal({CByte(1), CByte(2), CByte(3), CByte(4), CByte(5)}, File.ReadAllBytes(Path.Combine(sortie, "Police.bin")))
        ' Police only joins its parts and gets no .txt, which makes seven output files.
        Assert.Equal(7, Directory.GetFiles(sortie).Length)
        Sur(Sub()
                For Each ligne As ListViewItem In Principale().lvConverter.Items
                    Assert.Equal("Terminé", ligne.SubItems(3).Text)
                    Assert.Equal(Color.Green, ligne.ForeColor)
                Next
                ' After the conversion the working directory must be back at the start folder, and
                ' Tools\Temp must be gone.
                Assert.Equal(Depart, Environment.CurrentDirectory)
                Assert.False(Directory.Exists(Path.Combine(Depart, "Tools", "Temp")))
            End Sub)
    End Sub

    <Fact>
    Sub Convertir_repart_apres_une_erreur()
        Deposer(Gif)
        Sur(Sub() Principale().txtCheminDest.Text = sortie)
        ' Deleting the output folder after its path is typed makes the conversion fail. The second
        ' run then shows that the failure leaves nothing blocking a new conversion.
        Directory.Delete(sortie)
        Assert.Equal({"Erreur"}, Cliquer(Function(f) f.BtnConvertir, Ok))

        ' The folder is back: the next Convertir works as after a restart.
        Directory.CreateDirectory(sortie)
        Assert.Empty(Cliquer(Function(f) f.BtnConvertir))
        Assert.True(File.Exists(Path.Combine(sortie, "anim.bin")))
        Assert.Equal(Color.Green, Sur(Function() Principale().lvConverter.Items(0).ForeColor))
    End Sub

End Class
