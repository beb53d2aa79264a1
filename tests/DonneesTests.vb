' The program's data layer as its modules use it: ADODB recordsets on the shipped schema.
Public Class DonneesTests
    ''' <summary>
    ''' xUnit builds one instance per test, so each test starts on a fresh database with the
    ''' program's connection open.
    ''' </summary>
    Public Sub New()
        NouvelleBase()
    End Sub

    ''' <summary>
    ''' Only the expense varies. Establishment, year and revenue stay fixed, so the tests tell rows
    ''' apart by their expense.
    ''' </summary>
    Private Function UnBudget(Depense As Double) As Operations_Sur_Tableau_Budgets.Budget
        Dim B As New Operations_Sur_Tableau_Budgets.Budget
        B.ID_Etablissement = "00001"
        B.AnneeGestion = 2019
        B.MontantGlobalDepense = Depense
        B.MontantGlobalRecette = 800
        Return B
    End Function

    <Fact>
    Public Sub Une_ligne_ajoutee_se_relit_et_une_ligne_modifiee_garde_ses_valeurs()
        Ajouter_Un_Budget(UnBudget(1000))
        Ajouter_Un_Budget(UnBudget(500))
        ' The second insert reads back as 00002, so added rows get sequential text ids from 00001.
        Assert.True(Charger_Un_Budget("00002"))
        Assert.Equal(500.0, BudgetCharger.MontantGlobalDepense)
        Assert.Equal(2019, BudgetCharger.AnneeGestion)

        Dim B = UnBudget(700)
        ' Modifier_Un_Budget finds its row by this id.
        B.Identification = "00002"
        Assert.True(Modifier_Un_Budget(B))
        Assert.True(Charger_Un_Budget("00002"))
        Assert.Equal(700.0, BudgetCharger.MontantGlobalDepense)
        ' Row 00001 still holds 1000, so the change touched only row 00002.
        Assert.True(Charger_Un_Budget("00001"))
        Assert.Equal(1000.0, BudgetCharger.MontantGlobalDepense)
        ' This budget has no Identification, so no row matches and the call reports False.
        Assert.False(Modifier_Un_Budget(UnBudget(1)))
    End Sub

    <Fact>
    Public Sub Une_somme_sans_ligne_vaut_zero_et_les_annees_filtrent_les_dates()
        ' With no rows, the sum is 0, not an error.
        Assert.Equal(0.0, Budget_Etablissement("00001", 2019).Depense)
        ' Three recoveries: 300 in 2018, 400 in March 2019 and 50 on the last day of 2019.
        Sql("INSERT INTO Recouvrements (Identification, ID_Etablissement, ID_TitrePerceptionEmis, DateRecouvrement, Montant) VALUES ('00001', '00001', '00001', '2018-05-02', 300), ('00002', '00001', '00001', '2019-03-04', 400), ('00003', '00001', '00002', '2019-12-31', 50)")
        ' 2019 gives 400 + 50 = 450, so a date on 31 December still counts in its year.
        Assert.Equal(450.0, Recouvrement_Etablissement("00001", 2019))
        ' Earlier years give only the 2018 row, 300.
        Assert.Equal(300.0, Ancien_Recouvrement_Etablissement("00001", 2019))
        Recouvrements_Gestion_Etablissement("00001", New Date(2019, 6, 30))
        ' Up to 30 June 2019, only the 400 counts. The 50 falls after the date, and the 300
        ' belongs to an earlier year.
        Assert.Equal(400.0, RecouvrementGestion.Gestion)
        Dim Grille As New AxMSFlexGridLib.AxMSFlexGrid
        Dim Cahier As New TabControl
        For i As Integer = 0 To 4
            Cahier.TabPages.Add("")
        Next
        Afficher_Recouvrements("00001", Grille, Cahier, 2019)
        Assert.Equal(3, Grille.Rows)
    End Sub

    <Fact>
    Public Sub Un_champ_absent_du_resultat_leve_une_erreur()
        Ajouter_Un_Budget(UnBudget(1000))
        ' The query returns only Identification, so the display fails when it reads the other
        ' fields. Any exception type passes.
        Assert.ThrowsAny(Of Exception)(Sub() Afficher_Tableau_Budgets_Filtrer("Select Identification From Budgets", New AxMSFlexGridLib.AxMSFlexGrid))
    End Sub

    ' The combo lists and the prefix searches of the tables without a name column read the parent
    ' id beside each row: the title, the revenue or the order.
    <Fact>
    Public Sub Les_listes_et_recherches_lisent_l_identifiant_du_parent()
        Sql("INSERT INTO Recouvrements (Identification, ID_Etablissement, ID_TitrePerceptionEmis, DateRecouvrement, Montant) VALUES ('00001', '00001', '00007', '2019-03-04', 400)")
        ' The second cancellation's title id has four characters, and the list must show it as
        ' stored.
        Sql("INSERT INTO Titres_Annulations VALUES ('00001', '00012', 1, '2019-03-04', 300), ('00002', '0001', 2, '2019-03-04', 100)")
        Sql("INSERT INTO Depenses_Horts_Budgetaires VALUES ('00001', '00001', '2019', '2019-06-01', 150, '00001', '00003')")
        Sql("INSERT INTO Operations_sur_Comptes_a_Credites VALUES ('00001', '00001', '00002', '00001', 1500)")
        Dim Identifiants As New ComboBox, Champs As New ComboBox
        Filtere_TABLEAU_Recouvrements_Sur_Liste_Zone_Texte(Identifiants, Champs, "Select * From Recouvrements")
        Assert.Equal("00007", Champs.Items(0))
        Filtere_TABLEAU_Titres_Annulations_Sur_Liste_Zone_Texte(Identifiants, Champs, "Select * From Titres_Annulations")
        ' Both parent title ids appear in row order, unchanged.
        Assert.Equal("00012 0001", Champs.Items(0) & " " & Champs.Items(1))
        Filtere_TABLEAU_Depenses_Horts_Budgetaires_Sur_Liste_Zone_Texte(Identifiants, Champs, "Select * From Depenses_Horts_Budgetaires")
        Assert.Equal("00003", Champs.Items(0))
        Filtere_TABLEAU_Operations_sur_Comptes_a_Credites_Sur_Liste_Zone_Texte(Identifiants, Champs, "Select * From Operations_sur_Comptes_a_Credites")
        Assert.Equal("00002", Champs.Items(0))
        ' The prefix 000 matches both cancellations, and TitreAnnulationCourt holds 00002
        ' afterwards.
        Assert.True(Rechercher_Le_Titre_Annulation_Court("000"))
        Assert.Equal("00002", TitreAnnulationCourt)
        Assert.True(Rechercher_La_Depense_Hort_Budgetaire_Court("0000"))
        ' No id in the row starts with 1.
        Assert.False(Rechercher_La_Depense_Hort_Budgetaire_Court("1"))
    End Sub

    ' An order-day link holds two text ids; a revenue selected into the expense dialog fills its
    ' revenue label and leaves the expense's own id alone.
    <Fact>
    Public Sub Les_identifiants_charges_restent_du_texte_a_leur_place()
        Sql("INSERT INTO Mandats_Journees VALUES ('00001', '00004', '00002')")
        Assert.True(Charger_Un_Mandat_Journee("00001"))
        ' Both ids come back as the text stored, with leading zeros kept.
        Assert.Equal({"00004", "00002"}, {MandatJourneeCharger.ID_Mandat, MandatJourneeCharger.ID_Journee})
        Sql("INSERT INTO Recettes_Horts_Budgetaires VALUES ('00003', '00001', '00001', '2019', 'DON', '05/03/2019', 1500)")
        Dim F As New FenetreAjouterModifierUneDepenseHortBudgetaire
        ' Set beforehand so the test can show that selecting a revenue leaves this label alone.
        F.EtiquetteIdentification.Text = "00009"
        Assert.True(Selection_Une_Recette_Hort_Budgetaire("00003", F))
        Assert.Equal({"00003", "00009"}, {F.EtiquetteID_Recette.Text, F.EtiquetteIdentification.Text})
        ' The form was created here and never shown, so the test disposes it.
        F.Dispose()
    End Sub
End Class
