''' <summary>The rules the script editor rests on.</summary>
Public Class Regles

    <Fact>
    Sub RecupInfos_lit_chaque_clef_des_commandes_ecrites()
        Dim f = Demarrer()
        Sur(Sub()
                ' A key is found whatever its case, so "filename" matches FileName and "R" matches
                ' R=. The value runs to the next space and keeps leading zeros such as 01 and
                ' 0128.
                Dim anim = ">Animation FileName=a.bin Repeat=01 Speed=8"
                Assert.Equal({"a.bin", "01", "8"}, {f.RecupInfos("filename", anim), f.RecupInfos("repeat", anim), f.RecupInfos("speed", anim)})
                Dim vertical = ">Vertical FileName=v.bin height=0128 Speed=8 Up=1"
                Assert.Equal({"0128", "1"}, {f.RecupInfos("height", vertical), f.RecupInfos("up", vertical)})
                Dim horizontal = ">Horizontal FileName=h.bin width=1280 Speed=4 Left=0"
                Assert.Equal({"1280", "4", "0"}, {f.RecupInfos("width", horizontal), f.RecupInfos("speed", horizontal), f.RecupInfos("left", horizontal)})
                Dim couleur = ">SetColor R=7 G=0 B=3"
                Assert.Equal({"7", "0", "3"}, {f.RecupInfos("R", couleur), f.RecupInfos("G", couleur), f.RecupInfos("B", couleur)})
                Assert.Equal("9", f.RecupInfos("lux", ">Brightness Lux=9"))
                ' The trailing space after the last value, as Image and LoadFont commands are
                ' written, does not change the value read.
                Assert.Equal({"i.bin", "005"}, {f.RecupInfos("filename", ">Image FileName=i.bin temps=005 "), f.RecupInfos("temps", ">Image FileName=i.bin temps=005 ")})
                Assert.Equal("f.bin", f.RecupInfos("filename", ">LoadFont FileName=f.bin "))
                ' What follows a ";" is a comment and is not read.
                Assert.Equal("020", f.RecupInfos("temps", ">Clock temps=020;30 secondes"))
            End Sub)
    End Sub

    <Fact>
    Sub RecupInfosWrite_lit_les_quatre_lignes()
        Dim f = Demarrer()
        Sur(Sub()
                ' As Valider writes it: each line padded to 16, L1 after its eight spaces.
                Dim ecrite = ">Write temps=042 L1=        Bonjour          L2=" & Space(16) & " L3=tout le monde    L4=fin" & Space(13)
                ' A line's value runs from after its "Ln=" to the next line key or the end, and L1
                ' loses its first eight characters. So 8 spaces + Bonjour + 10 spaces give Bonjour
                ' + 10, and L2's 16 spaces plus the separating space give 17.
                Assert.Equal({"Bonjour" & Space(10), Space(17), "tout le monde" & Space(4), "fin" & Space(13)},
                             {f.RecupInfosWrite("L1", ecrite), f.RecupInfosWrite("L2", ecrite), f.RecupInfosWrite("L3", ecrite), f.RecupInfosWrite("L4", ecrite)})
                ' As a new Texte or Score step writes it: no space between the lines.
                Dim nouvelle = ">Score FileName=s.bin temps=005 L1=" & Space(24) & "L2=" & Space(16) & "L3=" & Space(16) & "L4=" & Space(16)
                ' With no separating spaces each value is 16 wide, and L1's 24 spaces minus the
                ' eight dropped also give 16.
                Assert.Equal({Space(16), Space(16), Space(16)}, {f.RecupInfosWrite("L1", nouvelle), f.RecupInfosWrite("L2", nouvelle), f.RecupInfosWrite("L4", nouvelle)})
            End Sub)
    End Sub

    <Fact>
    Sub Valider_refuse_chaque_champ_au_dela_de_sa_limite()
        Dim cheminBin = Path.Combine(Path.GetTempPath(), "limite.bin")
        File.WriteAllBytes(cheminBin, {0})
        Demarrer()
        ' Each field is tried at limit + 1, which must show its titled error, then at the limit,
        ' which must pass with no dialog. The limit then appears in the step's command as
        ' "=limit": txtHeight 321 fails and 320 gives "=320".
        Dim verifier = Sub(bouton As Func(Of frmPrincipale, Object), champ As Func(Of frmPrincipale, TextBox), limite As Integer, titre As String)
                           Cliquer(bouton, Fichier(cheminBin))
                           Sur(Sub() champ(Principale()).Text = CStr(limite + 1))
                           Assert.Equal({titre}, Cliquer(Function(f) f.btnValider, Ok))
                           Sur(Sub() champ(Principale()).Text = CStr(limite))
                           Assert.Empty(Cliquer(Function(f) f.btnValider))
                           Assert.Contains("=" & limite, Scripteur.Commande(Sur(Function() Principale().tvScript.SelectedNode)))
                       End Sub
        ' Limits: height 320, width 1280, repeat 99, duration 999.
        verifier(Function(f) f.BtnScrollV, Function(f) f.txtHeight, 320, "Erreur Hauteur")
        verifier(Function(f) f.BtnScrollH, Function(f) f.txtWidth, 1280, "Erreur Largeur")
        verifier(Function(f) f.BtnAnim, Function(f) f.txtRepeat, 99, "Erreur Répétition")
        verifier(Function(f) f.BtnHorloge, Function(f) f.txtTemps, 999, "Erreur Durée")
    End Sub

    <Fact>
    Sub SecondeEnHeure_donne_minutes_et_secondes_et_les_heures_des_qu_il_y_en_a()
        ' Seconds become mm:ss, with hours added once there is a whole hour. 125 = 2 min 5 s gives
        ' 02:05, and 7322 = 7200 + 120 + 2 gives 02:02:02.
        Assert.Equal({"00:05", "02:05", "10:00", "02:02:02"}, {5, 125, 600, 7322}.Select(Function(s) HORLODELSC.Globals.SecondeEnHeure(s)))
    End Sub

End Class
