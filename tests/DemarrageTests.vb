''' <summary>
''' Drives the program's real start-up on the helper's UI thread and answers, in order, the login
''' dialog and then the establishment selection dialog that it opens. Dispose runs after the test
''' and closes every window, so a later test gets new default instances.
''' </summary>
Public Class DemarrageTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ToutFermer()
    End Sub

    ' The program's start: My.Application builds the main window, which opens the connection and
    ' shows the login dialog; the seeded user gets in and the selection dialog follows.
    <Fact>
    Public Sub Le_demarrage_ouvre_la_connexion_et_la_fenetre_de_connexion()
        NouvelleBase()
        ' Cleared so that the NotNull check at the end can only pass if start-up sets it again.
        ChaineDeConnexion = Nothing
        Dim Titre As String = Nothing
        ' Main runs with no arguments. Each modal window takes the next answer as it opens, and
        ' Executer fails if one of them never opens or an unexpected window appears.
        Executer(Sub() Gestion_Budget_Etablissement_Public.My.MyApplication.Main(New String() {}),
                 Repondre(Of FenetreConnexionUtilisateur)(Sub(F)
                                                              ' Read inside the answer, while the dialog is open
                                                              ' on the UI thread.
                                                              Titre = F.EtiquetteFenetre.Text
                                                              F.ZoneTexteMotdePasse.Text = "Admin"
                                                              F.BoutonEnregistrer.PerformClick()
                                                          End Sub),
                 Repondre(Of FenetreSelectionnerUnEtablissement)(Sub(F)
                                                                     ' Left as Appiquer leaves it, behind the trial check.
                                                                     Dim Principale = Fenetres.FenetreGestionBudgetEtablissementsPublics
                                                                     Principale.EtiquetteID_Etablissement.Text = "00001"
                                                                     Principale.EtiquetteAnneGestion.Text = "2019"
                                                                     F.Close()
                                                                     ' Queued with BeginInvoke so the main window closes
                                                                     ' after this dialog has closed. That ends the run
                                                                     ' Main started, and Executer can return.
                                                                     Principale.BeginInvoke(New Action(AddressOf Principale.Close))
                                                                 End Sub))
        Assert.Equal("Connecter", Titre)
        Assert.NotNull(ChaineDeConnexion)
        ' The start-up showed no MsgBox.
        Assert.Empty(Messages)
    End Sub
End Class
