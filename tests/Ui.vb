Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program as a user does: its main window lives on one UI thread for the whole run,
''' the tests act on it through Sur, and the modal dialogs it opens are answered by a timer.
''' </summary>
Friend Module Ui

    ''' <summary>The folder the program starts in: it holds Tools and HDELSCconf.xml.</summary>
    Friend ReadOnly Depart As String = Path.GetDirectoryName(GetType(Demarrage).Assembly.Location)
    Private contexte As SynchronizationContext
    Private echappee As Exception

    Private Sub Lancer()
        If contexte IsNot Nothing Then Exit Sub
        Environment.CurrentDirectory = Depart
        File.Delete(Path.Combine(Depart, "HDELSCconf.xml"))
        Dim pret As New ManualResetEventSlim()
        Dim fil As New Thread(Sub()
                                  contexte = New WindowsFormsSynchronizationContext()
                                  ' An exception that the program lets escape ends it: here it fails the step.
                                  AddHandler Application.ThreadException, Sub(s, e) If echappee Is Nothing Then echappee = e.Exception
                                  pret.Set()
                                  Application.Run()
                              End Sub)
        fil.SetApartmentState(ApartmentState.STA)
        fil.IsBackground = True
        fil.Start()
        pret.Wait()
    End Sub

    ''' <summary>Runs a step on the UI thread and waits for it.</summary>
    Friend Sub Sur(ByVal etape As Action)
        Lancer()
        Dim erreur As Exception = Nothing
        echappee = Nothing
        contexte.Send(Sub()
                          Try
                              etape()
                          Catch ex As Exception
                              erreur = ex
                          End Try
                      End Sub, Nothing)
        If erreur Is Nothing Then erreur = echappee
        If erreur IsNot Nothing Then Throw New TargetInvocationException(erreur)
    End Sub

    Friend Function Sur(Of T)(ByVal lecture As Func(Of T)) As T
        Dim valeur As T
        Sur(Sub() valeur = lecture())
        Return valeur
    End Function

    ''' <summary>The main window as the program holds it, My.Forms' frmPrincipale (UI thread only).</summary>
    Friend Function Principale() As frmPrincipale
        Return HORLODELSC.My.MyProject.Forms.frmPrincipale
    End Function

    ''' <summary>
    ''' Closes the open main window (it saves its folders) and starts a new one the way the
    ''' program's start does, through My.Application's OnCreateMainForm.
    ''' </summary>
    Friend Function Demarrer() As frmPrincipale
        Return Sur(Function()
                       Environment.CurrentDirectory = Depart
                       Dim ouverte = Application.OpenForms.OfType(Of frmPrincipale)().FirstOrDefault()
                       If ouverte IsNot Nothing Then ouverte.Close()
                       Dim app As New HORLODELSC.My.MyApplication()
                       Dim type = GetType(HORLODELSC.My.MyApplication)
                       type.GetMethod("OnCreateMainForm", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(app, Nothing)
                       Dim fenetre = CType(type.GetProperty("MainForm", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(app), Form)
                       fenetre.Show()
                       Return DirectCast(fenetre, frmPrincipale)
                   End Function)
    End Function

    ''' <summary>
    ''' Clicks a control on the UI thread; each answer in turn handles the next modal dialog that
    ''' opens meanwhile. Returns the captions of the dialogs answered, file and folder pickers aside.
    ''' </summary>
    Friend Function Cliquer(ByVal bouton As Func(Of frmPrincipale, Object), ByVal ParamArray reponses As Action(Of Form)()) As List(Of String)
        Dim titres As New List(Of String)
        Sur(Sub()
                Dim attente As New Queue(Of Action(Of Form))(reponses)
                Dim dejaVus As New List(Of Form)
                Dim minuterie As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler minuterie.Tick, Sub()
                                               Dim dialogue = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not dejaVus.Contains(f))
                                               If dialogue Is Nothing Then Exit Sub
                                               dejaVus.Add(dialogue)
                                               If dialogue.GetType().DeclaringType IsNot GetType(CommonDialog) Then titres.Add(dialogue.Text)
                                               ' A dialog no answer was given for is dismissed, and its caption tells the test.
                                               If attente.Count = 0 Then Ok(dialogue) Else attente.Dequeue()(dialogue)
                                           End Sub
                minuterie.Start()
                Try
                    Dim cible = bouton(Principale())
                    If TypeOf cible Is ToolStripItem Then
                        DirectCast(cible, ToolStripItem).PerformClick()
                    Else
                        DirectCast(cible, Button).PerformClick()
                    End If
                Finally
                    minuterie.Dispose()
                End Try
            End Sub)
        Return titres
    End Function

    ''' <summary>A new empty folder in the temporary folder.</summary>
    Friend Function NouveauDossier() As String
        Dim chemin = Path.Combine(Path.GetTempPath(), "hdelsc-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(chemin)
        Return chemin
    End Function

    ''' <summary>A file of the folder whose content is its own name.</summary>
    Friend Function Creer(ByVal dossier As String, ByVal nom As String) As String
        Dim chemin = Path.Combine(dossier, nom)
        File.WriteAllText(chemin, nom)
        Return chemin
    End Function

    ''' <summary>Clicks a node of the tree as the mouse does.</summary>
    Friend Sub ClicNoeud(ByVal noeud As TreeNode)
        Sur(Sub() GetType(TreeView).GetMethod("OnNodeMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(noeud.TreeView, {New TreeNodeMouseClickEventArgs(noeud, MouseButtons.Left, 1, 0, 0)}))
    End Sub

    ''' <summary>All the controls inside a form, at every depth.</summary>
    Friend Function Controles(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Controles(c)))
    End Function

    ''' <summary>Answers Mono's file dialog: types the full path and presses Open or Save.</summary>
    Friend Function Fichier(ByVal chemin As String) As Action(Of Form)
        Return Sub(dialogue)
                   Controles(dialogue).OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = chemin
                   Controles(dialogue).OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save" OrElse b.Text = "Ouvrir" OrElse b.Text = "Enregistrer").PerformClick()
               End Sub
    End Function

    ''' <summary>Answers a folder dialog, which opens on the folder the program preset: OK.</summary>
    Friend ReadOnly DossierOk As Action(Of Form) = Sub(dialogue) Controles(dialogue).OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()

    ''' <summary>Answers a message box or a one-button dialog: OK.</summary>
    Friend ReadOnly Ok As Action(Of Form) = Sub(dialogue)
                                                Dim bouton = Controles(dialogue).OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "OK")
                                                If bouton Is Nothing Then dialogue.Close() Else bouton.PerformClick()
                                            End Sub

End Module
