' Wires the buttons of a budget management form for public establishments to shared add and edit
' dialogs. Each handler sets the dialog's title label, copies the current ministry, establishment
' or management year from this form's labels, and calls a loader or selection helper that fills
' the dialog. Only then does it open the dialog modally, so the handler waits until the dialog
' closes. Edit handlers take the record key from column 0 of the current row of a grid. Add
' handlers call the loader with a fixed key and carry on only when it returns False.
Partial Public Class FenetreGestionBudgetEtablissementsPublics
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set back to "." by Button1_Click, along with clearing the user's name labels, before the
    ''' login dialog is shown again.
    ''' </summary>
    Public WithEvents EtiquetteId_Utilisateur As System.Windows.Forms.Label
    Public WithEvents CahierGestionEtablissement As System.Windows.Forms.TabControl

 
    Private Sub BoutonFermerEtablissement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonChangerEtablissement.Click

        ' Both selection helpers are given fixed keys and this form as the target. They run before
        ' the establishment selection dialog opens modally.
        Selection_Un_Etablissement_Mixte("xxxxxxxxx", Me)
        Selection_Un_Minister_Mixte("xxxxxxxxxx", Me)
        FenetreSelectionnerUnEtablissement.ShowDialog()

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Clears the user shown on this form and primes the connection dialog's title and
        ' identification labels. ShowDialog blocks until that dialog closes, so anything it writes
        ' back to this form is visible once the handler returns.
        EtiquetteId_Utilisateur.Text = "."
        EtiquetteNomUtilisateur.Text = ""
        EtiquettePrenomUtilisateur.Text = ""
        FenetreConnexionUtilisateur.EtiquetteFenetre.Text = "Connecter"
        FenetreConnexionUtilisateur.Etiquetteidentification.Text = "00000"
        FenetreConnexionUtilisateur.ShowDialog()

    End Sub

    Private Sub BoutonAjouterTitredePerceptionEmis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAjouterTitredePerceptionEmis.Click

        ' The title is set before the loader runs, because this dialog instance is shared with
        ' other handlers and would otherwise keep an earlier title.
        FenetreAjouterModifierUnTitrePerceptionEmis.EtiquetteFenetre.Text = "Nouveau titre de perception emis"

        ' The ministry and establishment selections follow the loader's False result. This way
        ' they take this form's current IDs rather than anything the loader may have placed in the
        ' dialog.
        If Charger_Un_Titre_Perception_Emis_A_Modifier("xxxx", FenetreAjouterModifierUnTitrePerceptionEmis) = False Then
            Selection_Un_Minister_Mixte(EtiquetteId_Minister.Text, FenetreAjouterModifierUnTitrePerceptionEmis)
            Selection_Un_Etablissement_Mixte(EtiquetteID_Etablissement.Text, FenetreAjouterModifierUnTitrePerceptionEmis)
            FenetreAjouterModifierUnTitrePerceptionEmis.ShowDialog()
        End If

    End Sub

    Private Sub BoutonNouvelleRecetteHortBudgetaire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonNouvelleRecetteHortBudgetaire.Click

        FenetreAjouterModifierUneRecetteHortBudgetaire.EtiquetteFenetre.Text = "Ajouter nouvelle recette hort budgetaire"

        ' Add and modify for out-of-budget revenue share one dialog. Here the establishment and
        ' year are copied only after the loader returns False, and the rubric selection is given a
        ' fixed key.
        If Charger_Une_Recette_Hort_Budgetaire_A_Modifier("xxxxxx", FenetreAjouterModifierUneRecetteHortBudgetaire) = False Then
            FenetreAjouterModifierUneRecetteHortBudgetaire.EtiquetteID_Etablissement.Text = EtiquetteID_Etablissement.Text
            FenetreAjouterModifierUneRecetteHortBudgetaire.EtiquetteGestion.Text = EtiquetteAnneGestion.Text
            Selection_Une_Rubrique_Mixte("xxxxx", FenetreAjouterModifierUneRecetteHortBudgetaire)
            FenetreAjouterModifierUneRecetteHortBudgetaire.ShowDialog()
        Else
        End If


    End Sub

    Private Sub BoutonModfierRecetteHortBudgetaire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonModfierRecetteHortBudgetaire.Click

        FenetreAjouterModifierUneRecetteHortBudgetaire.EtiquetteFenetre.Text = "Modifier la recette hort budgetaire"

        ' The row key is read from column 0 of the grid's current row, and the dialog opens only
        ' when the loader returns True. The rubric is then selected from the ID the loader wrote
        ' into EtiquetteID_Rubrique, so that label must be filled by the loader first.
        If Charger_Une_Recette_Hort_Budgetaire_A_Modifier(GridRecettesHortBudgetaires.TextMatrix(GridRecettesHortBudgetaires.Row, 0), FenetreAjouterModifierUneRecetteHortBudgetaire) = True Then
            FenetreAjouterModifierUneRecetteHortBudgetaire.EtiquetteID_Etablissement.Text = EtiquetteID_Etablissement.Text
            FenetreAjouterModifierUneRecetteHortBudgetaire.EtiquetteGestion.Text = EtiquetteAnneGestion.Text
            Selection_Une_Rubrique_Mixte(FenetreAjouterModifierUneRecetteHortBudgetaire.EtiquetteID_Rubrique.Text, FenetreAjouterModifierUneRecetteHortBudgetaire)
            FenetreAjouterModifierUneRecetteHortBudgetaire.ShowDialog()
        Else
        End If


    End Sub

    Private Sub BoutonNouveauDepenseHortBudget_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonNouveauDepenseHortBudget.Click

        FenetreAjouterModifierUneDepenseHortBudgetaire.EtiquetteFenetre.Text = "Nouveau depense hort budget"
        ' Unlike the revenue handler, the establishment and year are copied into the dialog before
        ' the loader is called. Both rubric and revenue selections then use fixed keys.
        FenetreAjouterModifierUneDepenseHortBudgetaire.EtiquetteID_Etablissement.Text = EtiquetteID_Etablissement.Text
        FenetreAjouterModifierUneDepenseHortBudgetaire.EtiquetteGestion.Text = EtiquetteAnneGestion.Text

        If Charger_Une_Depense_Hort_Budgetaire_A_Modifier("xxxxx", FenetreAjouterModifierUneDepenseHortBudgetaire) = False Then
            Selection_Une_Rubrique_Mixte("xxxxx", FenetreAjouterModifierUneDepenseHortBudgetaire)
            Selection_Une_Recette_Hort_Budgetaire_Mixte("xxxx", FenetreAjouterModifierUneDepenseHortBudgetaire)
            FenetreAjouterModifierUneDepenseHortBudgetaire.ShowDialog()
        Else
        End If

    End Sub

    Private Sub BoutonModifierDepenseHortBudget_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonModifierDepenseHortBudget.Click

        FenetreAjouterModifierUneDepenseHortBudgetaire.EtiquetteFenetre.Text = "Modifier la depense hort budget"

        ' The record key is column 0 of the current grid row; the loader also fills the
        ' establishment and year of that expense. Its rubric and revenue are then selected from the
        ' IDs the loader put into the dialog.
        If Charger_Une_Depense_Hort_Budgetaire_A_Modifier(GridDepensesHortsBudgetaires.TextMatrix(GridDepensesHortsBudgetaires.Row, 0), FenetreAjouterModifierUneDepenseHortBudgetaire) = True Then
            Selection_Une_Rubrique_Mixte(FenetreAjouterModifierUneDepenseHortBudgetaire.EtiquetteID_Rubrique.Text, FenetreAjouterModifierUneDepenseHortBudgetaire)
            Selection_Une_Recette_Hort_Budgetaire_Mixte(FenetreAjouterModifierUneDepenseHortBudgetaire.EtiquetteID_Recette.Text, FenetreAjouterModifierUneDepenseHortBudgetaire)
            FenetreAjouterModifierUneDepenseHortBudgetaire.ShowDialog()
        Else
        End If

    End Sub

    Private Sub BoutonAjouterRecouvrement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAjouterRecouvrement.Click

        FenetreAjouterModifierUnRecouvrement.EtiquetteFenetre.Text = "Ajouter un recouvrement"

        ' When the loader returns False, the current ministry and establishment IDs are copied
        ' into the recovery dialog and it opens. No selection helper is called here.
        If Charger_Un_Recouvrement_A_Modifier("xxxx", FenetreAjouterModifierUnRecouvrement) = False Then
            FenetreAjouterModifierUnRecouvrement.EtiquetteID_Minister.Text = EtiquetteId_Minister.Text
            FenetreAjouterModifierUnRecouvrement.EtiquetteID_Etablissement.Text = EtiquetteID_Etablissement.Text
            FenetreAjouterModifierUnRecouvrement.ShowDialog()
        End If


    End Sub

    Private Sub BoutonTitreAnnulation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonTitreAnnulation.Click

        FenetreAjouterModifierUnTitreAnnulation.EtiquetteFenetre.Text = "Ajouter un titre de reduction (annulation)"
        ' These two labels are reset on every call, before the title selected in the grid is
        ' loaded into the dialog.
        FenetreAjouterModifierUnTitreAnnulation.EtiquetteIdentification.Text = "00000"
        FenetreAjouterModifierUnTitreAnnulation.EtiquetteID_TitrePerceptionEmi.Text = "....."

        ' The dialog opens only if the title whose key is in column 0 of the current grid row can
        ' be selected. Otherwise nothing happens.
        If Selection_Un_Titre_Perception_Emis_Mixte(GridTitresPerceptionsEmis.TextMatrix(GridTitresPerceptionsEmis.Row, 0), FenetreAjouterModifierUnTitreAnnulation) = True Then
            ' The amount already recovered on that title is computed from the same grid key and
            ' written as the label's text.
            FenetreAjouterModifierUnTitreAnnulation.EtiquetteMontantRecouvrer.Text = Recouvrement_Un_Titre_de_Perception_Emis(GridTitresPerceptionsEmis.TextMatrix(GridTitresPerceptionsEmis.Row, 0))
            ' The labels' text is converted to numbers implicitly before subtracting, so both must
            ' hold numeric text by this point. Earlier cancellations are taken off too, as in the
            ' titles grid. For example, Montant 1500, recovered 400 and reduced 300 give a remainder
            ' of 800.
            FenetreAjouterModifierUnTitreAnnulation.EtiquetteMontantReste.Text = FenetreAjouterModifierUnTitreAnnulation.EtiquetteMontant.Text - FenetreAjouterModifierUnTitreAnnulation.EtiquetteMontantRecouvrer.Text - Reduction_Titre_Perception_Emis(GridTitresPerceptionsEmis.TextMatrix(GridTitresPerceptionsEmis.Row, 0))
            FenetreAjouterModifierUnTitreAnnulation.ShowDialog()
        Else
        End If

    End Sub


    Private Sub BoutonAjouterMondatBudgetaire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAjouterMondatBudgetaire.Click

        FenetreAjouterModifierUnMondatBudgetaire.EtiquetteFenetre.Text = "Ajouter un mondat budgetaire"

        If Charger_Un_Mondat_Budgetaire_A_Modifier("xxxxxx", FenetreAjouterModifierUnMondatBudgetaire) = False Then

            Selection_Un_Etablissement_Mixte(EtiquetteID_Etablissement.Text, FenetreAjouterModifierUnMondatBudgetaire)
            ' The account state shown in the mandate dialog is computed from the establishment and
            ' management year: recoveries minus mandates for this year, plus earlier recoveries
            ' minus earlier mandates. For example, 5000 recovered, 3000 mandated, 1000 earlier
            ' recovered and 500 earlier mandated give 2500, which Chaine_Montant turns into the
            ' label text.
            FenetreAjouterModifierUnMondatBudgetaire.EtiquetteEtatCompte.Text = Chaine_Montant(Recouvrement_Etablissement(EtiquetteID_Etablissement.Text, EtiquetteAnneGestion.Text) - Mondats_Etablissement(EtiquetteID_Etablissement.Text, EtiquetteAnneGestion.Text) + Ancien_Recouvrement_Etablissement(EtiquetteID_Etablissement.Text, EtiquetteAnneGestion.Text) - Ancien_Mondats_Etablissement(EtiquetteID_Etablissement.Text, EtiquetteAnneGestion.Text))
            FenetreAjouterModifierUnMondatBudgetaire.ShowDialog()

        End If

    End Sub


End Class
