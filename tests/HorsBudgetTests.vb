' The off-budget side of the main window: revenue, expenses and their rubrics, on the "Recettes OHB"
' and "Depenses OHB" tabs.
Public Class HorsBudgetTests
    Implements IDisposable

    Public Sub New()
        ' xUnit creates a new instance for each test and disposes it afterwards, so each test
        ' opens on a database rebuilt by NouvelleBase and leaves through ToutFermer.
        NouvelleBase()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ToutFermer()
    End Sub

    ' A rubric and one revenue of 1500 under it for establishment 00001 in 2019.
    Private Sub UneRecette()
        ' Rubric 00001 is the only one seeded, so index 0 of any rubric list in these tests picks
        ' DONS.
        Sql("INSERT INTO Rubriques VALUES ('00001', 'R1', 'DONS')")
        ' The revenue carries the ids 00001 and the year 2019 that Ouvrir opens the main window
        ' with, and its 1500 is what the expense tests spend from.
        Sql("INSERT INTO Recettes_Horts_Budgetaires VALUES ('00001', '00001', '00001', '2019', 'DON MAIRIE', '05/03/2019', 1500)")
    End Sub

    ' The main window on the given tab, as the user shows it before clicking its buttons (6 for
    ' "Recettes OHB", 7 for "Depenses OHB").
    Private Sub Ouvrir(Onglet As Integer)
        ' The main window is opened on the same ids and year as the seeded rows, so it lists them.
        OuvrirPrincipale("00001", "00001", "2019")
        ' The index counts tab pages from zero, the same index the tab titles are read back with
        ' through TabPages below.
        Executer(Sub() Fenetres.FenetreGestionBudgetEtablissementsPublics.CahierGestionEtablissement.SelectedIndex = Onglet)
    End Sub

    <Fact>
    Public Sub Une_recette_ajoutee_s_affiche_dans_la_grille_l_onglet_et_les_etiquettes()
        Sql("INSERT INTO Rubriques VALUES ('00001', 'R1', 'DONS')")
        Ouvrir(6)
        ' The button's click opens the revenue dialog, which Repondre hands to the lambda typed
        ' for FenetreAjouterModifierUneRecetteHortBudgetaire.
        Executer(Sub() Fenetres.FenetreGestionBudgetEtablissementsPublics.BoutonNouvelleRecetteHortBudgetaire.PerformClick(),
                 Repondre(Of FenetreAjouterModifierUneRecetteHortBudgetaire)(Sub(F)
                                                                                   F.ListeZoneTexteRubriques.SelectedIndex = 0
                                                                                   F.ZoneTexteRecette.Text = "DON MAIRIE"
                                                                                   ' The date is typed as dd/MM/yyyy text and comes
                                                                                   ' back in the grid exactly so.
                                                                                   F.ZoneTexteDateSizer.Text = "05/03/2019"
                                                                                   F.ZoneTexteMontant.Text = "1500"
                                                                                   ' No Annuler follows, so the passing save is what
                                                                                   ' closes the dialog.
                                                                                   F.BoutonEnregistrer.PerformClick()
                                                                               End Sub))
        ' An empty Messages shows that every check of the dialog passed on the first save.
        Assert.Empty(Messages)
        Executer(Sub()
                     Dim F = Fenetres.FenetreGestionBudgetEtablissementsPublics
                     ' The header row plus the one new revenue.
                     Assert.Equal(2, F.GridRecettesHortBudgetaires.Rows)
                     Assert.Equal("00001", F.GridRecettesHortBudgetaires.TextMatrix(1, 1))
                     Assert.Equal("DON MAIRIE", F.GridRecettesHortBudgetaires.TextMatrix(1, 4))
                     Assert.Equal("05/03/2019", F.GridRecettesHortBudgetaires.TextMatrix(1, 5))
                     Assert.Equal(Chaine_Montant(1500), F.GridRecettesHortBudgetaires.TextMatrix(1, 6))
                     ' The seventh tab's title ends with the total of the revenues, here the
                     ' single 1500.
                     Assert.Equal("Recettes OHB: " & Chaine_Montant(1500), F.CahierGestionEtablissement.TabPages(6).Text)
                     Assert.Equal(Chaine_Montant(1500), F.EtiquetteRecetteHortBudget.Text)
                     ' With no expense yet the balance equals the revenue: 1500 - 0.
                     Assert.Equal(Chaine_Montant(1500), F.EtiquetteSoldeHortBudget.Text)
                 End Sub)
        ' Gestion is not typed in the dialog; it takes the year 2019 that the main window was
        ' opened with.
        Assert.Equal("2019", Sql("SELECT Gestion FROM Recettes_Horts_Budgetaires WHERE Identification = '00001'"))
    End Sub

    <Fact>
    Public Sub Un_montant_de_recette_non_numerique_est_refuse()
        Sql("INSERT INTO Rubriques VALUES ('00001', 'R1', 'DONS')")
        Ouvrir(6)
        Executer(Sub() Fenetres.FenetreGestionBudgetEtablissementsPublics.BoutonNouvelleRecetteHortBudgetaire.PerformClick(),
                 Repondre(Of FenetreAjouterModifierUneRecetteHortBudgetaire)(Sub(F)
                                                                                   F.ListeZoneTexteRubriques.SelectedIndex = 0
                                                                                   F.ZoneTexteRecette.Text = "DON MAIRIE"
                                                                                   F.ZoneTexteDateSizer.Text = "05/03/2019"
                                                                                   ' 15A is not a number, so the save is refused with
                                                                                   ' the amount message and the dialog stays open,
                                                                                   ' which is why Annuler follows.
                                                                                   F.ZoneTexteMontant.Text = "15A"
                                                                                   F.BoutonEnregistrer.PerformClick()
                                                                                   F.BoutonAnnuler.PerformClick()
                                                                               End Sub))
        Assert.Equal({"Taper le montant de recette"}, Messages)
        ' Neither the refused save nor Annuler wrote a row.
        Assert.Equal(0L, Sql("SELECT COUNT(*) FROM Recettes_Horts_Budgetaires"))
    End Sub

    <Fact>
    Public Sub Une_recette_modifiee_sur_la_ligne_choisie_s_affiche()
        UneRecette()
        ' A second revenue of 300, so the edit must hit the chosen row and not the first.
        Sql("INSERT INTO Recettes_Horts_Budgetaires VALUES ('00002', '00001', '00001', '2019', 'VENTE', '06/03/2019', 300)")
        Ouvrir(6)
        Executer(Sub()
                     Dim P = Fenetres.FenetreGestionBudgetEtablissementsPublics
                     ' Row 2 is the second data row, revenue 00002, which the edit dialog must
                     ' load.
                     Cliquer(P.GridRecettesHortBudgetaires, 2)
                     P.BoutonModfierRecetteHortBudgetaire.PerformClick()
                 End Sub,
                 Repondre(Of FenetreAjouterModifierUneRecetteHortBudgetaire)(Sub(F)
                                                                                   Assert.Equal("00002", F.EtiquetteIdentification.Text)
                                                                                   Assert.Equal("VENTE", F.ZoneTexteRecette.Text)
                                                                                   ' The rubric label shows the stored rubric before
                                                                                   ' any choice is made in the list.
                                                                                   Assert.Equal("DONS", F.EtiquetteRubrique.Text)
                                                                                   F.ListeZoneTexteRubriques.SelectedIndex = 0
                                                                                   F.ZoneTexteRecette.Text = "VENTE DE BOIS"
                                                                                   ' The date is left as loaded, and only the label and
                                                                                   ' the amount change, 300 becoming 400.
                                                                                   F.ZoneTexteMontant.Text = "400"
                                                                                   F.BoutonEnregistrer.PerformClick()
                                                                               End Sub))
        Assert.Empty(Messages)
        Executer(Sub()
                     Dim F = Fenetres.FenetreGestionBudgetEtablissementsPublics
                     ' The header plus the two revenues, with the edited one still on row 2.
                     Assert.Equal(3, F.GridRecettesHortBudgetaires.Rows)
                     Assert.Equal("VENTE DE BOIS", F.GridRecettesHortBudgetaires.TextMatrix(2, 4))
                     Assert.Equal(Chaine_Montant(400), F.GridRecettesHortBudgetaires.TextMatrix(2, 6))
                     ' The untouched 1500 plus 400 in place of 300 gives 1900.
                     Assert.Equal("Recettes OHB: " & Chaine_Montant(1900), F.CahierGestionEtablissement.TabPages(6).Text)
                 End Sub)
        ' There are still two rows: the save updated revenue 00002 instead of adding one.
        Assert.Equal(2L, Sql("SELECT COUNT(*) FROM Recettes_Horts_Budgetaires"))
    End Sub

    <Fact>
    Public Sub Une_rubrique_s_ajoute_et_se_modifie_depuis_la_fenetre_de_recette()
        Sql("INSERT INTO Rubriques VALUES ('00001', 'R1', 'DONS')")
        Ouvrir(6)
        Executer(Sub() Fenetres.FenetreGestionBudgetEtablissementsPublics.BoutonNouvelleRecetteHortBudgetaire.PerformClick(),
                 Repondre(Of FenetreAjouterModifierUneRecetteHortBudgetaire)(Sub(F)
                                                                                   ' Button1 opens the add-rubric dialog, served by the
                                                                                   ' first rubric Repondre, and Button2, with DONS
                                                                                   ' selected, opens the edit dialog, served by the
                                                                                   ' second; handlers of one type are matched in the
                                                                                   ' order the dialogs appear.
                                                                                   F.Button1.PerformClick()
                                                                                   F.ListeZoneTexteRubriques.SelectedIndex = 0
                                                                                   F.Button2.PerformClick()
                                                                                   ' The revenue dialog is closed without saving, so
                                                                                   ' only the rubric dialogs wrote.
                                                                                   F.BoutonAnnuler.PerformClick()
                                                                               End Sub),
                 Repondre(Of FenetreAjouterModifierUneRubrique)(Sub(R)
                                                                    R.ZoneTexteCodification.Text = "R2"
                                                                    R.ZoneTexteRubrique.Text = "SUBVENTIONS"
                                                                    R.BoutonEnregistrer.PerformClick()
                                                                End Sub),
                 Repondre(Of FenetreAjouterModifierUneRubrique)(Sub(R)
                                                                    ' The edit dialog loads the name of the selected
                                                                    ' rubric.
                                                                    Assert.Equal("DONS", R.ZoneTexteRubrique.Text)
                                                                    R.ZoneTexteRubrique.Text = "DONS ET LEGS"
                                                                    R.BoutonEnregistrer.PerformClick()
                                                                End Sub))
        Assert.Empty(Messages)
        ' The revenue dialog, opened again, lists the added and the renamed rubric.
        Dim Liste As New Collections.Generic.List(Of String)
        Executer(Sub() Fenetres.FenetreGestionBudgetEtablissementsPublics.BoutonNouvelleRecetteHortBudgetaire.PerformClick(),
                 Repondre(Of FenetreAjouterModifierUneRecetteHortBudgetaire)(Sub(F)
                                                                                   ' The list is copied while the dialog is open and
                                                                                   ' checked after it closes.
                                                                                   For Each Element In F.ListeZoneTexteRubriques.Items
                                                                                       Liste.Add(Element)
                                                                                   Next
                                                                                   F.BoutonAnnuler.PerformClick()
                                                                               End Sub))
        ' DONS no longer appears: the rename replaced it rather than adding a rubric.
        Assert.Equal({"DONS ET LEGS", "SUBVENTIONS"}, Liste)
        ' The new rubric took the next identification, 00002, and kept the typed code.
        Assert.Equal("R2", Sql("SELECT Codification FROM Rubriques WHERE Identification = '00002'"))
    End Sub

    <Fact>
    Public Sub Une_depense_ajoutee_depense_sa_recette_et_s_affiche()
        UneRecette()
        ' Tab 7 shows the expenses, but the revenue grid is still filled and can be read there.
        Ouvrir(7)
        ' Before any expense, the revenue grid holds the header plus revenue 00001.
        Assert.Equal(2, Lire(Function() Fenetres.FenetreGestionBudgetEtablissementsPublics.GridRecettesHortBudgetaires.Rows))
        Executer(Sub() Fenetres.FenetreGestionBudgetEtablissementsPublics.BoutonNouveauDepenseHortBudget.PerformClick(),
                 Repondre(Of FenetreAjouterModifierUneDepenseHortBudgetaire)(Sub(F)
                                                                                   F.ListeZoneTexteRubriques.SelectedIndex = 0
                                                                                   F.ListeZoneTexteRecettes.SelectedIndex = 0
                                                                                   ' Choosing the revenue fills the amount with its
                                                                                   ' full 1500, since nothing has been spent from it
                                                                                   ' yet.
                                                                                   Assert.Equal("1500", F.ZoneTexteMontantDepense.Text)
                                                                                   ' The date defaults to today, written through CStr
                                                                                   ' in the current culture's short form.
                                                                                   Assert.Equal(CStr(Date.Today), F.ZoneTexteDateSizer.Text)
                                                                                   F.BoutonEnregistrer.PerformClick()
                                                                               End Sub))
        Assert.Empty(Messages)
        Executer(Sub()
                     Dim F = Fenetres.FenetreGestionBudgetEtablissementsPublics
                     Assert.Equal(2, F.GridDepensesHortsBudgetaires.Rows)
                     Assert.Equal(CStr(Date.Today), F.GridDepensesHortsBudgetaires.TextMatrix(1, 3))
                     ' Unlike the revenue grid, this column shows the raw amount and not the form
                     ' Chaine_Montant gives.
                     Assert.Equal("1500", F.GridDepensesHortsBudgetaires.TextMatrix(1, 4))
                     Assert.Equal("00001", F.GridDepensesHortsBudgetaires.TextMatrix(1, 6))
                     Assert.Equal("Depenses OHB: " & Chaine_Montant(1500), F.CahierGestionEtablissement.TabPages(7).Text)
                     Assert.Equal(Chaine_Montant(1500), F.EtiquetteDepenseHortBudget.Text)
                     ' The balance is revenue less expense: 1500 - 1500 = 0.
                     Assert.Equal(Chaine_Montant(0), F.EtiquetteSoldeHortBudget.Text)
                     ' The spent revenue has left the revenue grid.
                     Assert.Equal(1, F.GridRecettesHortBudgetaires.Rows)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Une_depense_modifiee_s_ouvre_chargee_et_s_enregistre()
        UneRecette()
        ' An expense of the whole 1500, dated 01/01/2019.
        Sql("INSERT INTO Depenses_Horts_Budgetaires VALUES ('00001', '00001', '2019', '01/01/2019', 1500, '00001', '00001')")
        Ouvrir(7)
        Executer(Sub()
                     Dim P = Fenetres.FenetreGestionBudgetEtablissementsPublics
                     ' Row 1 is the only expense, the one the edit dialog must load.
                     Cliquer(P.GridDepensesHortsBudgetaires, 1)
                     P.BoutonModifierDepenseHortBudget.PerformClick()
                 End Sub,
                 Repondre(Of FenetreAjouterModifierUneDepenseHortBudgetaire)(Sub(F)
                                                                                   Assert.Equal("00001", F.EtiquetteIdentification.Text)
                                                                                   Assert.Equal("01/01/2019", F.ZoneTexteDateSizer.Text)
                                                                                   Assert.Equal("DONS", F.EtiquetteRubrique.Text)
                                                                                   ' Both labels show the rubric and the revenue stored
                                                                                   ' with the expense, before any choice is made in the
                                                                                   ' lists.
                                                                                   Assert.Equal("DON MAIRIE", F.EtiquetteRecette.Text)
                                                                                   F.ListeZoneTexteRubriques.SelectedIndex = 0
                                                                                   ' Choosing the revenue again refills the date with
                                                                                   ' today, as the grid shows after saving; the loaded
                                                                                   ' 01/01/2019 lies far outside the 90-day window.
                                                                                   F.ListeZoneTexteRecettes.SelectedIndex = 0
                                                                                   F.BoutonEnregistrer.PerformClick()
                                                                               End Sub))
        Assert.Empty(Messages)
        Assert.Equal(CStr(Date.Today), Lire(Function() Fenetres.FenetreGestionBudgetEtablissementsPublics.GridDepensesHortsBudgetaires.TextMatrix(1, 3)))
        ' There is still one row: the expense was updated in place.
        Assert.Equal(1L, Sql("SELECT COUNT(*) FROM Depenses_Horts_Budgetaires"))
    End Sub

    ' The expense spends from 0.01 up to what its revenue has left, on a date within the last 90 days.
    <Fact>
    Public Sub Une_depense_hors_montant_ou_hors_delai_est_refusee()
        UneRecette()
        Ouvrir(7)
        Executer(Sub() Fenetres.FenetreGestionBudgetEtablissementsPublics.BoutonNouveauDepenseHortBudget.PerformClick(),
                 Repondre(Of FenetreAjouterModifierUneDepenseHortBudgetaire)(Sub(F)
                                                                                   F.ListeZoneTexteRubriques.SelectedIndex = 0
                                                                                   F.ListeZoneTexteRecettes.SelectedIndex = 0
                                                                                   ' 2000 is above the 1500 the revenue holds, so the
                                                                                   ' first save is refused with the amount message.
                                                                                   F.ZoneTexteMontantDepense.Text = "2000"
                                                                                   F.BoutonEnregistrer.PerformClick()
                                                                                   F.ZoneTexteMontantDepense.Text = "1000"
                                                                                   ' 91 days back is one day past the window, which
                                                                                   ' gives the date message; with today the third save
                                                                                   ' passes and spends 1000, leaving 500.
                                                                                   F.ZoneTexteDateSizer.Text = CStr(Date.Today.AddDays(-91))
                                                                                   F.BoutonEnregistrer.PerformClick()
                                                                                   F.ZoneTexteDateSizer.Text = CStr(Date.Today)
                                                                                   F.BoutonEnregistrer.PerformClick()
                                                                               End Sub))
        Assert.Equal({"Taper le montant de recette", "Taper la date de sizerDate minimal"}, Messages)
        ' Of 1500, 500 are left: 600 is refused, 500 is spent.
        Executer(Sub() Fenetres.FenetreGestionBudgetEtablissementsPublics.BoutonNouveauDepenseHortBudget.PerformClick(),
                 Repondre(Of FenetreAjouterModifierUneDepenseHortBudgetaire)(Sub(F)
                                                                                   F.ListeZoneTexteRubriques.SelectedIndex = 0
                                                                                   F.ListeZoneTexteRecettes.SelectedIndex = 0
                                                                                   F.ZoneTexteMontantDepense.Text = "600"
                                                                                   F.BoutonEnregistrer.PerformClick()
                                                                                   F.ZoneTexteMontantDepense.Text = "500"
                                                                                   F.BoutonEnregistrer.PerformClick()
                                                                               End Sub))
        ' Only the refusal of 600 is expected in Messages for this round.
        Assert.Equal({"Taper le montant de recette"}, Messages)
        ' 1000 from the first dialog plus 500 here gives 1500, the whole revenue.
        Assert.Equal(1500.0, Sql("SELECT SUM(MontantDepense) FROM Depenses_Horts_Budgetaires"))
    End Sub
End Class
