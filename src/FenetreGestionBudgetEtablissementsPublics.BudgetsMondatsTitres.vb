' Handles the buttons and grid events of the establishment budget form, covering budgets, budget
' details, mandates, operations on credited accounts, perception titles, collections and
' cancellation titles. Each edit button takes the key in column 0 of the selected grid row and
' asks a Charger_* function, sometimes given the target dialog itself, to load that record. Only
' when the loader returns the expected result does the handler fill the dialog's labels with ids
' and derived amounts and call ShowDialog. Several handlers read shared variables such as
' BudgetCharger, MondatBudgetaireCharger, TitrePerceptionEmisCharger and ChapitreRecetteCharger,
' so each read must come after the matching Charger_* call. The Activated handler drives the
' session: it asks for a login, then an establishment, then reloads every grid and summary label
' for the management year.
Partial Public Class FenetreGestionBudgetEtablissementsPublics
    Inherits System.Windows.Forms.Form

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        'Modifier mondat
        FenetreAjouterModifierUnMondatBudgetaire.EtiquetteFenetre.Text = "Modifier un mondat budgetaire"
        ' The mandate key is column 0 of the selected GridMondats row, and the dialog opens only
        ' when the loader returns True.
        If Charger_Un_Mondat_Budgetaire_A_Modifier(GridMondats.TextMatrix(GridMondats.Row, 0), FenetreAjouterModifierUnMondatBudgetaire) Then
            Selection_Un_Etablissement_Mixte(EtiquetteID_Etablissement.Text, FenetreAjouterModifierUnMondatBudgetaire)
            ' The account state is the establishment's collections minus its mandates for the
            ' year, plus the gross amount of the mandate being edited, so that this mandate does
            ' not count against itself. For example, collections 1000 and mandates 700 including
            ' this 200 give 1000 - 700 + 200 = 500. The text box is read after the loader has run
            ' on this dialog, and its text is converted to a number by late binding.
            FenetreAjouterModifierUnMondatBudgetaire.EtiquetteEtatCompte.Text = Chaine_Montant(Recouvrement_Etablissement(EtiquetteID_Etablissement.Text, EtiquetteAnneGestion.Text) - Mondats_Etablissement(EtiquetteID_Etablissement.Text, EtiquetteAnneGestion.Text) + FenetreAjouterModifierUnMondatBudgetaire.ZoneTexteMontantBrut.Text)

            FenetreAjouterModifierUnMondatBudgetaire.ShowDialog()
        Else

        End If
    End Sub

    Private Sub BoutonAjouterBudget_Click(sender As Object, e As EventArgs) Handles BoutonAjouterBudget.Click
        'Ajouter budget
        FenetreAjouterModifierUnBudget.EtiquetteFenetre.Text = "Ajouter un nouveau budget"
        ' The add path goes on only when loading under the key "xxxx" returns False. If a budget
        ' were found under that key, no dialog would open.
        If Charger_Un_Budget_A_Modifier("xxxx", FenetreAjouterModifierUnBudget) = False Then

            ' The dialog is given the establishment's overall expense and revenue totals for the
            ' year shown on this form, so the user sees them while entering the new budget.
            FenetreAjouterModifierUnBudget.EtiquetteMontantGlobalDepense.Text = Budget_Etablissement(EtiquetteID_Etablissement.Text, EtiquetteAnneGestion.Text).Depense
            FenetreAjouterModifierUnBudget.EtiquetteMontantGlobalRecette.Text = Budget_Etablissement(EtiquetteID_Etablissement.Text, EtiquetteAnneGestion.Text).Recette
            FenetreAjouterModifierUnBudget.EtiquetteID_Etablissement.Text = EtiquetteID_Etablissement.Text
            FenetreAjouterModifierUnBudget.ZoneTexteAnneeGestion.Text = EtiquetteAnneGestion.Text
            FenetreAjouterModifierUnBudget.ShowDialog()

        Else

        End If


    End Sub

    Private Sub BoutonModifierBudget_Click(sender As Object, e As EventArgs) Handles BoutonModifierBudget.Click
        'Modifier budget
        FenetreAjouterModifierUnBudget.EtiquetteFenetre.Text = "Modifier un budget"
        ' The edit path needs the loader to return True for the budget key in column 0 of the
        ' selected GridBudgets row. Only the establishment id is then copied; the other fields are
        ' left to the loader.
        If Charger_Un_Budget_A_Modifier(GridBudgets.TextMatrix(GridBudgets.Row, 0), FenetreAjouterModifierUnBudget) Then

            FenetreAjouterModifierUnBudget.EtiquetteID_Etablissement.Text = EtiquetteID_Etablissement.Text
            FenetreAjouterModifierUnBudget.ShowDialog()
        Else

        End If
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        'Ajouter details budget
        FenetreAjouterModifierUnDetailBudget.EtiquetteFenetre.Text = "Ajouter les details budgetaires"
        If Charger_Un_Budget(GridBudgets.TextMatrix(GridBudgets.Row, 0)) = False Then
            MsgBox("Selectionner un budget")
        Else
            ' The result of this call is ignored.
            Charger_Un_Detail_Budget_A_Modifier("xxxxxx", FenetreAjouterModifierUnDetailBudget)

            ' The year comes from the loaded budget, not from this form's year label, so the
            ' figures below follow the selected budget.
            FenetreAjouterModifierUnDetailBudget.EtiquetteAnneGestion.Text = BudgetCharger.AnneeGestion

            FenetreAjouterModifierUnDetailBudget.EtiquetteMontantBudgetSizer.Text = Chaine_Montant(Montant_Details_Budget(EtiquetteID_Etablissement.Text, BudgetCharger.AnneeGestion).Depense)
            ' The remainder is the budget's expense total minus what its details already cover.
            ' For example, a budget of 5000 with 3200 in details leaves 1800.
            FenetreAjouterModifierUnDetailBudget.EtiquetteMontantBudgetReste.Text = Chaine_Montant(Budget_Etablissement(EtiquetteID_Etablissement.Text, BudgetCharger.AnneeGestion).Depense - Montant_Details_Budget(EtiquetteID_Etablissement.Text, BudgetCharger.AnneeGestion).Depense)
            FenetreAjouterModifierUnDetailBudget.EtiquetteID_Minister.Text = EtiquetteId_Minister.Text

            FenetreAjouterModifierUnDetailBudget.EtiquetteID_Budget.Text = GridBudgets.TextMatrix(GridBudgets.Row, 0)

            FenetreAjouterModifierUnDetailBudget.EtiquetteID_Etablissement.Text = EtiquetteID_Etablissement.Text
            FenetreAjouterModifierUnDetailBudget.ShowDialog()
        End If
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        'Ajouter details mondat
        FenetreAjouterModifierUnDetailMondatBudgetaire.EtiquetteFenetre.Text = "Ajouter détails mondats"
        If Charger_Un_Detail_Mondat_Budgetaire_A_Modifier("xxxxx", FenetreAjouterModifierUnDetailMondatBudgetaire) = False Then
            If Selection_Un_Mondat_Budgetaire_Mixte(GridMondats.TextMatrix(GridMondats.Row, 0), FenetreAjouterModifierUnDetailMondatBudgetaire) Then
                FenetreAjouterModifierUnDetailMondatBudgetaire.EtiquetteID_Minister.Text = EtiquetteId_Minister.Text
                FenetreAjouterModifierUnDetailMondatBudgetaire.EtiquetteID_Etablissement.Text = EtiquetteID_Etablissement.Text
                ' The amount shown is computed from the selected mandate, the year and the
                ' establishment, and is formatted by Chaine_Montant.
                FenetreAjouterModifierUnDetailMondatBudgetaire.EtiquetteMontantSizer.Text = Chaine_Montant(Montant_Sizer_Mondat(GridMondats.TextMatrix(GridMondats.Row, 0), EtiquetteAnneGestion.Text, EtiquetteID_Etablissement.Text))
                FenetreAjouterModifierUnDetailMondatBudgetaire.ShowDialog()
            Else

            End If
        Else

        End If
    End Sub

    Private Sub SplitContainer1_Panel1_Paint(sender As Object, e As PaintEventArgs) Handles SplitContainer1.Paint

    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        'ajouter compte a credites
        FenetreAjouterModifierUneOperationsurCompteaCredite.EtiquetteFenetre.Text = "Ajouter compte a credites modats"
        FenetreAjouterModifierUneOperationsurCompteaCredite.EtiquetteID_Etablissement.Text = EtiquetteID_Etablissement.Text
        FenetreAjouterModifierUneOperationsurCompteaCredite.EtiquetteIdentification.Text = "....."
        ' Loading fills MondatBudgetaireCharger, which the next lines read. Nothing opens when the
        ' load returns False.
        If Charger_Un_Mondat_Budgetaire(GridMondats.TextMatrix(GridMondats.Row, 0)) Then

            FenetreAjouterModifierUneOperationsurCompteaCredite.EtiquetteID_Mondat.Text = MondatBudgetaireCharger.Identification
            FenetreAjouterModifierUneOperationsurCompteaCredite.EtiquetteMontantMondat.Text = MondatBudgetaireCharger.MontantBrut
            FenetreAjouterModifierUneOperationsurCompteaCredite.EtiquetteMontantSizer.Text = Montant_Mondat_Credite(MondatBudgetaireCharger.Identification)
            FenetreAjouterModifierUneOperationsurCompteaCredite.EtiquetteMontantReste.Text = FenetreAjouterModifierUneOperationsurCompteaCredite.EtiquetteMontantMondat.Text - FenetreAjouterModifierUneOperationsurCompteaCredite.EtiquetteMontantSizer.Text
            FenetreAjouterModifierUneOperationsurCompteaCredite.ShowDialog()
        Else

        End If
    End Sub

    Private Sub GridMondats_Enter(sender As Object, e As EventArgs) Handles GridMondats.Enter

    End Sub

    ''' <summary>
    ''' A click on a mandate refills the two lower grids with that mandate's details and with its
    ''' credited-account operations.
    ''' </summary>
    Private Sub GridMondats_ClickEvent(sender As Object, e As EventArgs) Handles GridMondats.ClickEvent
        'Afficher le contenu du mondat
        Dim R As String = ""
        ' Single quotes in the key are doubled, so a quote cannot end the SQL string literal
        ' early.
        R = "Select * From Details_Mondats_Budgetaires Where ID_Mondat Like '" & Replace(GridMondats.TextMatrix(GridMondats.Row, 0), "'", "''") & "'"
        ' Each grid is resized for its table before it is filled, and identifier columns are
        ' rewritten after the fill, since they only exist once rows are present.
        Redimonsionner_Grid_Pour_Tableau_Details_Mondats_Budgetaires(GridDetailsMondat)
        Afficher_Tableau_Details_Mondats_Budgetaires_Filtrer(R, GridDetailsMondat)
        Replace_Identificateur_Article_Budgetaire_Sur_Grid(GridDetailsMondat, 1)
        Replace_Identificateur_Mondat_Budgetaire_Sur_Grid(GridDetailsMondat, 2)


        ' The same key and escaping are reused for the credited-account operations, and column 3
        ' of that grid is rewritten afterwards.
        R = "Select * From Operations_sur_Comptes_a_Credites Where ID_Mondat Like '" & Replace(GridMondats.TextMatrix(GridMondats.Row, 0), "'", "''") & "'"
        Redimonsionner_Grid_Pour_Tableau_Operations_sur_Comptes_a_Credites(GridComptesCreditesMondat)
        Afficher_Tableau_Operations_sur_Comptes_a_Credites_Filtrer(R, GridComptesCreditesMondat)
        Replace_Identificateur_Compte_a_credite_Sur_Grid(GridComptesCreditesMondat, 3)
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        'Supprimer mondat
        If Charger_Un_Mondat_Budgetaire(GridMondats.TextMatrix(GridMondats.Row, 0)) Then

            ' The delete dialog only shows the loaded mandate's identification, date, number and
            ' formatted gross amount.
            FenetreSupprimerMondatBudgetaire.EtiquetteIdentification.Text = MondatBudgetaireCharger.Identification
            FenetreSupprimerMondatBudgetaire.EtiquetteDateMondat.Text = MondatBudgetaireCharger.DateMondat
            FenetreSupprimerMondatBudgetaire.EtiquetteNumero.Text = MondatBudgetaireCharger.Numero
            FenetreSupprimerMondatBudgetaire.EtiquetteMontantBrut.Text = Chaine_Montant(MondatBudgetaireCharger.MontantBrut)

            FenetreSupprimerMondatBudgetaire.ShowDialog()
        End If
    End Sub

    Private Sub BoutonModifierTitrePercetionEmis_Click(sender As Object, e As EventArgs) Handles BoutonModifierTitrePercetionEmis.Click
        'Modiffier un titre de perception emis
        FenetreAjouterModifierUnTitrePerceptionEmis.EtiquetteFenetre.Text = "Modifier le titre de perception emis"
        If Charger_Un_Titre_Perception_Emis_A_Modifier(GridTitresPerceptionsEmis.TextMatrix(GridTitresPerceptionsEmis.Row, 0), FenetreAjouterModifierUnTitrePerceptionEmis) Then
            ' The ministry and the establishment of this form are selected in the dialog before
            ' the title's revenue chapter is handled.
            Selection_Un_Minister_Mixte(EtiquetteId_Minister.Text, FenetreAjouterModifierUnTitrePerceptionEmis)
            Selection_Un_Etablissement_Mixte(EtiquetteID_Etablissement.Text, FenetreAjouterModifierUnTitrePerceptionEmis)
            ' The title is loaded so that TitrePerceptionEmisCharger holds the selected title, whose
            ' chapter is selected and loaded below.
            Charger_Un_Titre_Perception_Emis(GridTitresPerceptionsEmis.TextMatrix(GridTitresPerceptionsEmis.Row, 0))
            Selection_Un_Chapitre_Recette_Mixte(TitrePerceptionEmisCharger.ID_ChapitreRecette, FenetreAjouterModifierUnTitrePerceptionEmis)
            Charger_Un_Chapitre_Recette(TitrePerceptionEmisCharger.ID_ChapitreRecette)
            ' The identifier goes in while its list is still empty: the chapter text then refills
            ' both lists, and under Mono a refill clears the text of a list whose item was selected.
            FenetreAjouterModifierUnTitrePerceptionEmis.ListeZoneTexteID_ChapitresRecettes.Text = ChapitreRecetteCharger.Identification
            FenetreAjouterModifierUnTitrePerceptionEmis.ListeZoneTexteChapitresRecettes.Text = ChapitreRecetteCharger.ChapitreRecette
            FenetreAjouterModifierUnTitrePerceptionEmis.ShowDialog()
        End If
    End Sub

    Private Sub GridTitresPersptionEmis_Enter(sender As Object, e As EventArgs) Handles GridTitresPerceptionsEmis.Enter

    End Sub

    Private Sub GridTitresPersptionEmis_ClickEvent(sender As Object, e As EventArgs) Handles GridTitresPerceptionsEmis.ClickEvent
        'Afficher Recouvrements
        Afficher_Recouvrements_et_Titre_Annulation_Titre_Perception_Emis(GridRecouvrementsTitrePerceptionEmis, GridTitresPerceptionsEmis.TextMatrix(GridTitresPerceptionsEmis.Row, 0))
    End Sub

    Private Sub BoutonModifierRecouvrement_Click(sender As Object, e As EventArgs) Handles BoutonModifierRecouvrementTitreAnnulation.Click
        ' Column 2 tells a cancellation title's row from a collection's.
        If GridRecouvrementsTitrePerceptionEmis.TextMatrix(GridRecouvrementsTitrePerceptionEmis.Row, 2) = "TITRE D'ANNULATION" Then
            'Modifier un titre d'annulation
            FenetreAjouterModifierUnTitreAnnulation.EtiquetteFenetre.Text = "Modifier un titre de reduction (annulation)"
            FenetreAjouterModifierUnTitreAnnulation.EtiquetteID_TitrePerceptionEmi.Text = "....."
            If Charger_Un_Titre_Annulation_A_Modifier(GridRecouvrementsTitrePerceptionEmis.TextMatrix(GridRecouvrementsTitrePerceptionEmis.Row, 0), FenetreAjouterModifierUnTitreAnnulation) Then
                Selection_Un_Titre_Perception_Emis_Mixte(GridTitresPerceptionsEmis.TextMatrix(GridTitresPerceptionsEmis.Row, 0), FenetreAjouterModifierUnTitreAnnulation)
                ' The amount already collected on the selected perception title is shown so that
                ' the remainder below can use it.
                FenetreAjouterModifierUnTitreAnnulation.EtiquetteMontantRecouvrer.Text = Recouvrement_Un_Titre_de_Perception_Emis(GridTitresPerceptionsEmis.TextMatrix(GridTitresPerceptionsEmis.Row, 0))
                ' The cancellation being changed is added back, so that it does not count against itself.
                FenetreAjouterModifierUnTitreAnnulation.EtiquetteMontantReste.Text = FenetreAjouterModifierUnTitreAnnulation.EtiquetteMontant.Text - FenetreAjouterModifierUnTitreAnnulation.EtiquetteMontantRecouvrer.Text - Reduction_Titre_Perception_Emis(GridTitresPerceptionsEmis.TextMatrix(GridTitresPerceptionsEmis.Row, 0)) + FenetreAjouterModifierUnTitreAnnulation.ZoneTexteMontant.Text
                FenetreAjouterModifierUnTitreAnnulation.ShowDialog()
            End If
            ' Leaving here keeps the collection path below from also running for a cancellation
            ' row.
            Exit Sub
        End If
        'Modifier un recouvrement
        FenetreAjouterModifierUnRecouvrement.EtiquetteFenetre.Text = "Modifier un recouvrement"
        ' The collection path runs for any row whose column 2 is not the cancellation marker.
        If Charger_Un_Recouvrement_A_Modifier(GridRecouvrementsTitrePerceptionEmis.TextMatrix(GridRecouvrementsTitrePerceptionEmis.Row, 0), FenetreAjouterModifierUnRecouvrement) Then
            FenetreAjouterModifierUnRecouvrement.EtiquetteID_Minister.Text = EtiquetteId_Minister.Text
            FenetreAjouterModifierUnRecouvrement.EtiquetteID_Etablissement.Text = EtiquetteID_Etablissement.Text

            Selection_Un_Titre_Perception_Emis_Mixte(GridTitresPerceptionsEmis.TextMatrix(GridTitresPerceptionsEmis.Row, 0), FenetreAjouterModifierUnRecouvrement)
            Charger_Un_Titre_Perception_Emis(GridTitresPerceptionsEmis.TextMatrix(GridTitresPerceptionsEmis.Row, 0))
            FenetreAjouterModifierUnRecouvrement.ListeZoneTexteTitresPerceptionsEmis.Text = TitrePerceptionEmisCharger.TitrePerceptionEmis
            FenetreAjouterModifierUnRecouvrement.ListeZoneTexteID_TitresPerceptionsEmis.Text = TitrePerceptionEmisCharger.Identification
            Selection_Un_Chapitre_Recette_Mixte(TitrePerceptionEmisCharger.ID_ChapitreRecette, FenetreAjouterModifierUnRecouvrement)
            Charger_Un_Chapitre_Recette(TitrePerceptionEmisCharger.ID_ChapitreRecette)
            FenetreAjouterModifierUnRecouvrement.ListeZoneTexteID_ChapitresRecettes.Text = ChapitreRecetteCharger.Identification
            FenetreAjouterModifierUnRecouvrement.ListeZoneTexteChapitresRecettes.Text = ChapitreRecetteCharger.ChapitreRecette
            FenetreAjouterModifierUnRecouvrement.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Row changes also refresh the lower grid, so moving the selection without a click keeps it in
    ''' step.
    ''' </summary>
    Private Sub GridTitresPerceptionsEmis_RowColChange(sender As Object, e As EventArgs) Handles GridTitresPerceptionsEmis.RowColChange
        'Afficher les recouvrements
        Afficher_Recouvrements_et_Titre_Annulation_Titre_Perception_Emis(GridRecouvrementsTitrePerceptionEmis, GridTitresPerceptionsEmis.TextMatrix(GridTitresPerceptionsEmis.Row, 0))
    End Sub

    ''' <summary>
    ''' The form is activated again whenever a modal dialog it opened closes, so the grids and
    ''' totals below are reloaded after each add, edit or delete dialog.
    ''' </summary>
    Private Sub FenetreGestionBudgetEtablissementsPublics_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        ' And binds tighter than Or, so both alternatives require the user label to be "." and the
        ' test holds whenever no user is set, whatever the establishment label holds.
        If EtiquetteID_Etablissement.Text = "." And EtiquetteId_Utilisateur.Text = "." Or EtiquetteID_Etablissement.Text <> "." And EtiquetteId_Utilisateur.Text = "." Then
            ' The connection is opened before the login dialog is shown.
            Ouvrir_La_Connexion()
            FenetreConnexionUtilisateur.EtiquetteFenetre.Text = "Connecter"
            FenetreConnexionUtilisateur.Etiquetteidentification.Text = "00000"
            FenetreConnexionUtilisateur.ShowDialog()
        Else
            ' A user is set but no establishment, so the user is asked to pick one first.
            If EtiquetteID_Etablissement.Text = "." And EtiquetteId_Utilisateur.Text <> "." Then
                FenetreSelectionnerUnEtablissement.ShowDialog()
            Else

                Afficher_Titres_Perceptions_Emis(EtiquetteID_Etablissement.Text, GridTitresPerceptionsEmis, CahierGestionEtablissement)
                ' The cut-off date is built as day/month/year from the management year. For
                ' example, year 2019 gives "31/12/2019".
                Afficher_Recettes_Horts_Budgetaites(EtiquetteID_Etablissement.Text, "31/12/" & EtiquetteAnneGestion.Text, GridRecettesHortBudgetaires, CahierGestionEtablissement)
                Afficher_Depenses_Horts_Budgetaites(EtiquetteID_Etablissement.Text, "31/12/" & EtiquetteAnneGestion.Text, GridDepensesHortsBudgetaires, CahierGestionEtablissement)
                Afficher_Recouvrements(EtiquetteID_Etablissement.Text, GridRecouvrements, CahierGestionEtablissement, EtiquetteAnneGestion.Text)
                Afficher_Mondat_Dudgetaires(EtiquetteID_Etablissement.Text, GridMondats, CahierGestionEtablissement, EtiquetteAnneGestion.Text)
                Afficher_Budgets(EtiquetteID_Etablissement.Text, GridBudgets, CahierGestionEtablissement, EtiquetteAnneGestion.Text)
                Afficher_Details_Budgets(EtiquetteID_Etablissement.Text, GridDetailsBudgets, CahierGestionEtablissement, EtiquetteAnneGestion.Text)
                ' The summary puts the budget and off-budget carryover, revenue, expense and
                ' balance as of the year-end date into the eight labels passed.
                Etat_Recapitulatif_Etablissement(EtiquetteID_Etablissement.Text, "31/12/" & EtiquetteAnneGestion.Text, EtiquetteReliquat, EtiquetteRecette, EtiquetteDepense, EtiquetteSolde, EtiquetteReliquatHortBudget, EtiquetteRecetteHortBudget, EtiquetteDepenseHortBudget, EtiquetteSoldeHortBudget)

                ' The year label text is compared with the number 2019 through late-bound
                ' conversion. A year such as 2020 shows the message, and End then stops the whole
                ' application at once, without further event code. Earlier years fall to Case Else
                ' and do nothing.
                Select Case EtiquetteAnneGestion.Text
                    Case Is > 2019
                        MsgBox("Fin periode d'essai")
                        End
                    Case Else
                End Select
            End If
        End If

    End Sub
End Class
