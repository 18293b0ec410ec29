''' <summary>
''' Starts the application and checks its main window. The window must be the one Principale
''' returns, it must be visible and carry the version title, and its script tree must have a single
''' root holding the Demarrage and Principal sections in that order. Each of the three button groups
''' must be visible and end within the window's client width.
''' </summary>
Public Class Demarrage

    <Fact>
    Sub La_fenetre_principale_s_ouvre_avec_l_arbre_du_script()
        Dim fenetre = Demarrer()
        Sur(Sub()
                Assert.Same(Principale(), fenetre)
                Assert.True(fenetre.Visible)
                Assert.Equal("HORLODELSC V1.3", fenetre.Text)
                Dim racine = fenetre.tvScript.Nodes.Cast(Of TreeNode)().Single()
                Assert.Equal("HORLODEL", racine.Text)
                Assert.Equal({"Demarrage", "Principal"}, racine.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                ' The three button groups stand inside the window as designed.
                For Each groupe In {fenetre.gbAffichage, fenetre.gbParametrage, fenetre.gpExport}
                    Assert.True(groupe.Visible AndAlso groupe.Right <= fenetre.ClientSize.Width, groupe.Text)
                Next
            End Sub)
    End Sub

End Class
