''' <summary>
''' Fills the main window's establishment labels, grids and tab captions. The budget summary and the
''' off-budget tab captions are computed from shared global totals (RecouvrementGestion,
''' MondatGestion, GestionRecettesHortsBudgets, GestionDepensesHortsBudgets), which the code reads
''' right after calling the routines that compute them for an establishment and date. Each display
''' method follows the same order: build a SQL filter with the establishment ID's quotes doubled,
''' size the flex grid, fill it from that query, and then write a total or a count into a fixed tab
''' page of the passed TabControl.
''' </summary>
Module Gestion_Fenetre_Principale

#Region "Etats Etablissement"

    Public Sub Etat_Recapitulatif_Etablissement(ByVal ID_Etablissement As String, ByVal DateEtat As Date, ByVal EtiquetteReliquat As Label, ByVal EtiquetteRecette As Label, ByVal EtiquetteDepenses As Label, ByVal EtiquetteSolde As Label, ByVal EtiquetteReliquatOHB As Label, ByVal EtiquetteRecetteOHB As Label, ByVal EtiquetteDepensesOHB As Label, ByVal EtiquetteSoldeOHB As Label)

        '**********************************************Etat Budgétaire************************************************
        Recouvrements_Gestion_Etablissement(ID_Etablissement, DateEtat)
        ' Both computing calls must run before the lines below read RecouvrementGestion and
        ' MondatGestion, or those lines would show totals left over from an earlier establishment
        ' or date.
        Mondats_Gestion_Etablissement(ID_Etablissement, DateEtat)
        ' The carried-over balance is receipts' reliquat minus mandates' reliquat. For example,
        ' 1000 - 200 gives 800; with receipts of 500 and expenses of 300, the balance line gives
        ' 800 + 500 - 300 = 1000.
        EtiquetteReliquat.Text = Str(RecouvrementGestion.Reliquat - MondatGestion.Reliquat)
        EtiquetteRecette.Text = Str(RecouvrementGestion.Gestion)
        EtiquetteDepenses.Text = Str(MondatGestion.Gestion)
        ' Val re-reads the Str text of the three labels. Str and Val both use a period as the
        ' decimal separator, so the round trip does not depend on the culture.
        EtiquetteSolde.Text = Str(Val(EtiquetteReliquat.Text) + Val(EtiquetteRecette.Text) - Val(EtiquetteDepenses.Text))

        ' Formatting happens only after the balance has been computed, so Val above parsed plain
        ' Str output rather than whatever Chaine_Montant returns.
        EtiquetteReliquat.Text = Chaine_Montant(EtiquetteReliquat.Text)
        EtiquetteRecette.Text = Chaine_Montant(EtiquetteRecette.Text)
        EtiquetteDepenses.Text = Chaine_Montant(EtiquetteDepenses.Text)
        EtiquetteSolde.Text = Chaine_Montant(EtiquetteSolde.Text)

        '**********************************************Etat Hor Budgétaire************************************************
        Gestion_Recette_Hort_Budget(ID_Etablissement, DateEtat)
        ' The off-budget block repeats the same compute, read, sum and format order, using the
        ' off-budget globals instead.
        Gestion_Depenses_Horts_Budgets(ID_Etablissement, DateEtat)
        EtiquetteReliquatOHB.Text = Str(GestionRecettesHortsBudgets.Reliquat - GestionDepensesHortsBudgets.Reliquat)
        EtiquetteRecetteOHB.Text = Str(GestionRecettesHortsBudgets.Gestion)
        EtiquetteDepensesOHB.Text = Str(GestionDepensesHortsBudgets.Gestion)
        EtiquetteSoldeOHB.Text = Str(Val(EtiquetteReliquatOHB.Text) + Val(EtiquetteRecetteOHB.Text) - Val(EtiquetteDepensesOHB.Text))

        EtiquetteReliquatOHB.Text = Chaine_Montant(EtiquetteReliquatOHB.Text)
        EtiquetteRecetteOHB.Text = Chaine_Montant(EtiquetteRecetteOHB.Text)
        EtiquetteDepensesOHB.Text = Chaine_Montant(EtiquetteDepensesOHB.Text)
        EtiquetteSoldeOHB.Text = Chaine_Montant(EtiquetteSoldeOHB.Text)

    End Sub

#End Region

#Region "Affichage "

#Region "Affichage Titre Perceptions Emis"
    Public Sub Afficher_Titres_Perceptions_Emis(ByVal ID_Etablissement As String, ByVal GridTitresPerceptionsEmis As AxMSFlexGridLib.AxMSFlexGrid, ByVal CahierGestionEtablissement As TabControl)
        ' Single quotes in the ID are doubled so that the value stays inside the SQL string
        ' literal.
        Dim Requet As String = "Select * From Titres_Perceptions_Emis where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "'"

        Redimonsionner_Grid_Pour_Tableau_Titres_Perceptions_Emis(GridTitresPerceptionsEmis)

        Afficher_Tableau_Titres_Perceptions_Emis_Filtrer(Requet, GridTitresPerceptionsEmis, False)

        ' This runs after the grid has been filled, and works on column index 2.
        Replace_Identificateur_Chapitre_Recette_Sur_Grid(GridTitresPerceptionsEmis, 2)

        ' The count is read after the grid fill. For example, 5 gives the caption "Titres
        ' Perceptions Emis(5)", while 0 or less leaves the plain caption with no count.
        Dim Instanse As Integer = TitresPerceptionsEmisEtablissementChargre.Instanses
        If Instanse > 0 Then
            CahierGestionEtablissement.TabPages(2).Text = "Titres Perceptions Emis(" & TitresPerceptionsEmisEtablissementChargre.Instanses & ")"
        Else
            CahierGestionEtablissement.TabPages(2).Text = "Titres Perceptions Emis"
        End If
    End Sub

#End Region

#Region "Affichage Recouvrements et  Titre d'annulation Titre de Perception  Emis  "

    Public Sub Afficher_Recouvrements_et_Titre_Annulation_Titre_Perception_Emis(ByVal GridRecouvrementsTitrePerceptionEmis As AxMSFlexGridLib.AxMSFlexGrid, ByVal ID_TitrePerceptionEmis As String)

        ' The grid is sized once. Then recovery rows and cancellation rows are both written into
        ' this same grid, in that order.
        Redimonsionner_Grid_Pour_Tableau_Recouvrements_Titre_Perception_Emis(GridRecouvrementsTitrePerceptionEmis)

        Afficher_Tableau_Recouvrements_Titre_Perception_Emis(ID_TitrePerceptionEmis, GridRecouvrementsTitrePerceptionEmis)

        Afficher_Tableau_Titres_Annulations_Titre_Perception_Emis(ID_TitrePerceptionEmis, GridRecouvrementsTitrePerceptionEmis)
    End Sub

#End Region

#Region "Affichage Budgets"

    Public Sub Afficher_Budgets(ByVal ID_Etablissement As String, ByVal GridBudgets As AxMSFlexGridLib.AxMSFlexGrid, ByVal CahierGestionEtablissement As TabControl, ByVal AnneGestion As Integer)
        ' AnneGestion is an Integer, so it is concatenated without quotes. Here the year filter is
        ' on the AnneeGestion column.
        Dim Requet As String = "Select * From Budgets where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' and AnneeGestion = " & AnneGestion

        Redimonsionner_Grid_Pour_Tableau_Budgets(GridBudgets)

        Afficher_Tableau_Budgets_Filtrer(Requet, GridBudgets)

        ' The Budget tab (index 1) shows the Depense amount from Budget_Etablissement for the same
        ' establishment and year.
        CahierGestionEtablissement.TabPages(1).Text = "Budget: " & Chaine_Montant(Str(Budget_Etablissement(ID_Etablissement, AnneGestion).Depense))
    End Sub
#End Region

#Region "Affichage Details  Budgets"
    Public Sub Afficher_Details_Budgets(ByVal ID_Etablissement As String, ByVal GridDetailsBudgets As AxMSFlexGridLib.AxMSFlexGrid, ByVal CahierGestionEtablissement As TabControl, ByVal AnneGestion As Integer)
        ' This filter uses a column spelled AnneGestion, unlike the AnneeGestion column in the
        ' Budgets query.
        Dim Requet As String = "Select * From Details_Budgets where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' and AnneGestion = " & AnneGestion
        Redimonsionner_Grid_Pour_Tableau_Details_Budgets(GridDetailsBudgets)

        Afficher_Tableau_Details_Budgets_Filtrer(Requet, GridDetailsBudgets)
    End Sub

#End Region

#Region "Affichage Recouvrement "
    Public Sub Afficher_Recouvrements(ByVal ID_Etablissement As String, ByVal GridRecouvrements As AxMSFlexGridLib.AxMSFlexGrid, ByVal CahierGestionEtablissement As TabControl, ByVal AnneGestion As Integer)
        ' Rows are limited to recoveries dated in the given year and are ordered by title ID.
        Dim Requet As String = "Select * From Recouvrements WHERE ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' and year(DateRecouvrement) = " & AnneGestion & " Order By ID_TitrePerceptionEmis"

        Redimonsionner_Grid_Pour_Tableau_Recouvrements(GridRecouvrements)
        Afficher_Tableau_Recouvrements_Filtrer_Par_Titre(Requet, GridRecouvrements)
        Replace_Identificateur_Titre_Perception_Emis_Sur_Grid(GridRecouvrements, 2)
        ' The caption total is the year's recoveries plus earlier recoveries minus earlier
        ' mandates. For example, 3000 + 1200 - 400 shows 3800 on tab index 3.
        CahierGestionEtablissement.TabPages(3).Text = "Recouvrement: " & Chaine_Montant(Str(Recouvrement_Etablissement(ID_Etablissement, AnneGestion) + Ancien_Recouvrement_Etablissement(ID_Etablissement, AnneGestion) - Ancien_Mondats_Etablissement(ID_Etablissement, AnneGestion)))
    End Sub

#End Region

#Region "Affichage Mondats Budgétaires "
    Public Sub Afficher_Mondat_Dudgetaires(ByVal ID_Etablissement As String, ByVal Gridmondats As AxMSFlexGridLib.AxMSFlexGrid, ByVal CahierGestionEtablissement As TabControl, ByVal AnneGestion As Integer)
        ' Only mandates whose DateMondat falls in the given year are listed.
        Dim Requet As String = "Select * From Mondats_Budgetaires Where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' and Year(DateMondat) =" & AnneGestion & ""
        Redimonsionner_Grid_Pour_Tableau_Mondats_Budgetaires(Gridmondats)

        Afficher_Tableau_Mondats_Budgetaires_Filtrer(Requet, Gridmondats)

        ' The caption on tab index 4 is "Mondats" followed directly by the formatted total for the
        ' year.
        CahierGestionEtablissement.TabPages(4).Text = "Mondats" & Chaine_Montant(Str(Mondats_Etablissement(ID_Etablissement, AnneGestion)))
    End Sub

#End Region

#Region "Affichage Recette Hors Budget  "
    Public Sub Afficher_Recettes_Horts_Budgetaites(ByVal ID_Etablissement As String, ByVal DateGestion As Date, ByVal GridRecettesHortsBudgetaires As AxMSFlexGridLib.AxMSFlexGrid, ByVal CahierGestionEtablissement As TabControl)

        ' This query has no date filter, so the grid lists all of the establishment's off-budget
        ' receipts ordered by rubric, while the caption total depends on DateGestion.
        Dim Requet As String = "Select * From Recettes_Horts_Budgetaires Where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' Order By ID_Rubrique"

        Redimonsionner_Grid_Pour_Tableau_Recettes_Horts_Budgetaires(GridRecettesHortsBudgetaires)
        Afficher_Tableau_Recettes_Horts_Budgetaires_Filtrer(Requet, GridRecettesHortsBudgetaires)
        Gestion_Recette_Hort_Budget(ID_Etablissement, DateGestion)
        ' Both globals are recomputed here because the caption combines receipt and expense
        ' reliquats.
        Gestion_Depenses_Horts_Budgets(ID_Etablissement, DateGestion)

        Dim Total As Double = 0
        ' For example, receipt reliquat 500, expense reliquat 200 and receipts in management 1000
        ' give 500 - 200 + 1000 = 1300.
        Total = GestionRecettesHortsBudgets.Reliquat - GestionDepensesHortsBudgets.Reliquat + GestionRecettesHortsBudgets.Gestion
        CahierGestionEtablissement.TabPages(6).Text = "Recettes OHB: " & Chaine_Montant(Str(Total))
    End Sub

#End Region

#Region "Affichage Depnses Hors Budgetaires "
    Public Sub Afficher_Depenses_Horts_Budgetaites(ByVal ID_Etablissement As String, ByVal DateGestion As Date, ByVal GridDepensesHortsBudgetaires As AxMSFlexGridLib.AxMSFlexGrid, ByVal CahierGestionEtablissement As TabControl)
        Dim Requet As String = "Select * From Depenses_Horts_Budgetaires Where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' Order By ID_Rubrique"
        Redimonsionner_Grid_Pour_Tableau_Depenses_Horts_Budgetaires(GridDepensesHortsBudgetaires)
        Afficher_Tableau_Depenses_Horts_Budgetaires_Filtrer(Requet, GridDepensesHortsBudgetaires)
        ' Only the expense global is needed for this caption, so only it is recomputed before
        ' GestionDepensesHortsBudgets.Gestion is read.
        Gestion_Depenses_Horts_Budgets(ID_Etablissement, DateGestion)

        ' The caption goes on tab index 7, so the TabControl must have at least eight pages when
        ' this method is called.
        CahierGestionEtablissement.TabPages(7).Text = "Depenses OHB: " & Chaine_Montant(Str(GestionDepensesHortsBudgets.Gestion))
    End Sub
#End Region

#End Region

End Module
