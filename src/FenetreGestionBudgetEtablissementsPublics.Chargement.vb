' Loads a window for one establishment's budget year, choosing what to show from two identifier
' labels. Without a user it opens the login dialog, with a user but no establishment it opens the
' establishment picker, and with both it fills the grids, tabs and summary labels for that
' establishment and year. Activation is tracked so that re-enabling after a dialog hands the
' window to Reactiver_Apres_Le_Dialogue with a callback that raises Activated again.
Partial Public Class FenetreGestionBudgetEtablissementsPublics
    Inherits System.Windows.Forms.Form

    Private Sub FenetreGestionBudgetEtablissmentPublic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Ouvrir_La_Connexion()
        ' And binds tighter than Or, so this branch is taken whenever the user label is "."
        ' whatever the establishment label holds; for example establishment "12" with user "."
        ' still opens the login dialog.
        If EtiquetteID_Etablissement.Text = "." And EtiquetteId_Utilisateur.Text = "." Or EtiquetteID_Etablissement.Text <> "." And EtiquetteId_Utilisateur.Text = "." Then
            Ouvrir_La_Connexion()
            My.Forms.FenetreConnexionUtilisateur.EtiquetteFenetre.Text = "Connecter"
            My.Forms.FenetreConnexionUtilisateur.Etiquetteidentification.Text = "00000"
            ' ShowDialog blocks until the login window closes, and nothing below runs afterwards
            ' in this Load.
            My.Forms.FenetreConnexionUtilisateur.ShowDialog()
        ElseIf EtiquetteID_Etablissement.Text = "." And EtiquetteId_Utilisateur.Text <> "." Then
            My.Forms.FenetreSelectionnerUnEtablissement.ShowDialog()
        Else
            Afficher_Titres_Perceptions_Emis(EtiquetteID_Etablissement.Text, GridTitresPerceptionsEmis, CahierGestionEtablissement)
            Operations_Sur_Tableau_Recouvrements.Redimonsionner_Grid_Pour_Tableau_Recouvrements_Titre_Perception_Emis(GridRecouvrementsTitrePerceptionEmis)
            ' For year "2023" this builds "31/12/2023", which CDate parses under the current
            ' culture as day then month.
            Afficher_Recettes_Horts_Budgetaites(EtiquetteID_Etablissement.Text, CDate("31/12/" + EtiquetteAnneGestion.Text), GridRecettesHortBudgetaires, CahierGestionEtablissement)
            Afficher_Depenses_Horts_Budgetaites(EtiquetteID_Etablissement.Text, CDate("31/12/" + EtiquetteAnneGestion.Text), GridDepensesHortsBudgetaires, CahierGestionEtablissement)
            ' CInt throws InvalidCastException if the year label is not numeric.
            Afficher_Recouvrements(EtiquetteID_Etablissement.Text, GridRecouvrements, CahierGestionEtablissement, CInt(EtiquetteAnneGestion.Text))
            Afficher_Mondat_Dudgetaires(EtiquetteID_Etablissement.Text, GridMondats, CahierGestionEtablissement, CInt(EtiquetteAnneGestion.Text))
            Afficher_Budgets(EtiquetteID_Etablissement.Text, GridBudgets, CahierGestionEtablissement, CInt(EtiquetteAnneGestion.Text))
            Afficher_Details_Budgets(EtiquetteID_Etablissement.Text, GridDetailsBudgets, CahierGestionEtablissement, CInt(EtiquetteAnneGestion.Text))
            ' Fills the four budget labels and the four HortBudget labels from the same
            ' establishment and year-end date.
            Etat_Recapitulatif_Etablissement(EtiquetteID_Etablissement.Text, CDate("31/12/" + EtiquetteAnneGestion.Text), EtiquetteReliquat, EtiquetteRecette, EtiquetteDepense, EtiquetteSolde, EtiquetteReliquatHortBudget, EtiquetteRecetteHortBudget, EtiquetteDepenseHortBudget, EtiquetteSoldeHortBudget)
        End If

    End Sub

    ' Activated reloads the lists: once this window has been activated, it is raised again when a
    ' dialog opened from here closes.
    Private DejaActivee As Boolean

    Protected Overrides Sub OnActivated(ByVal e As System.EventArgs)
        DejaActivee = True
        MyBase.OnActivated(e)
    End Sub

    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        MyBase.OnEnabledChanged(e)
        ' Closing a modal dialog re-enables this window; the flag keeps enabling before the first
        ' activation from triggering a reload.
        If Enabled And DejaActivee Then Reactiver_Apres_Le_Dialogue(Me, Sub() OnActivated(EventArgs.Empty))
    End Sub
End Class
