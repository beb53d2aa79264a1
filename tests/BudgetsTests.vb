' The Budgets tab of the main window: budgets, budget details, articles, sections and chapters.
Public Class BudgetsTests
    Implements IDisposable

    Public Sub New()
        NouvelleBase()
        Sql("INSERT INTO Ministers VALUES ('00001', 'SANTE', 'Ministere de la sante')")
        Sql("INSERT INTO Sections VALUES ('00001', 'S1', 'FONCTIONNEMENT', '00001')")
        Sql("INSERT INTO Chapitres VALUES ('00001', '00001', '00001', 'C1', 'MATERIEL')")
        Sql("INSERT INTO Articles_Budgetaires VALUES ('00001', '00001', '00001', '00001', 'Normal', '6110', 'FOURNITURES')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ToutFermer()
    End Sub

    ' The main window on its Budgets tab, for establishment 00001 of minister 00001 in 2019.
    Private Shared Sub OuvrirBudgets()
        OuvrirPrincipale("00001", "00001", "2019")
        Executer(Sub() Fenetres.FenetreGestionBudgetEtablissementsPublics.CahierGestionEtablissement.SelectedIndex = 1)
    End Sub

    ' Clicks "Nouveau" budget and answers the budget dialog.
    Private Shared Sub Nouveau_Budget(Reponse As Action(Of FenetreAjouterModifierUnBudget))
        Executer(Sub() Fenetres.FenetreGestionBudgetEtablissementsPublics.BoutonAjouterBudget.PerformClick(),
                 Repondre(Reponse))
    End Sub

    ' Selects a row of the budgets grid and clicks the button that works on it.
    Private Shared Sub Sur_Le_Budget(Ligne As Integer, Bouton As Func(Of FenetreGestionBudgetEtablissementsPublics, Button), ParamArray Reponses() As Action(Of Form))
        Executer(Sub()
                     Dim P = Fenetres.FenetreGestionBudgetEtablissementsPublics
                     Cliquer(P.GridBudgets, Ligne)
                     Bouton(P).PerformClick()
                 End Sub, Reponses)
    End Sub

    ' Opens the details dialog of the first budget, answers it and closes it with Annuler, as it
    ' stays open after a detail is added; the dialogs it opens take the answers that follow.
    Private Shared Sub Par_Le_Detail(Reponse As Action(Of FenetreAjouterModifierUnDetailBudget), ParamArray Suite() As Action(Of Form))
        Dim Reponses As New List(Of Action(Of Form)) From {Repondre(Of FenetreAjouterModifierUnDetailBudget)(Sub(F)
                                                                                                                  Reponse(F)
                                                                                                                  F.BoutonAnnuler.PerformClick()
                                                                                                              End Sub)}
        Reponses.AddRange(Suite)
        Sur_Le_Budget(1, Function(P) P.Button9, Reponses.ToArray())
    End Sub

    ' Opens the article dialog from the details dialog, answers it and closes it with Annuler;
    ' the section or chapter dialog it opens takes the answer that follows.
    Private Shared Sub Par_L_Article(Reponse As Action(Of FenetreAjouterModifierUnArticleBudgetaire), Suite As Action(Of Form))
        Par_Le_Detail(Sub(F) F.BoutonAjouterUnArticle.PerformClick(),
                      Repondre(Of FenetreAjouterModifierUnArticleBudgetaire)(Sub(A)
                                                                                 Reponse(A)
                                                                                 A.BoutonAnnuler.PerformClick()
                                                                             End Sub),
                      Suite)
    End Sub

    ' A new budget stores the typed totals less the year's existing ones (1500 - 1000, 1200 - 800);
    ' the grid lists it and the tab caption shows the new spending total.
    <Fact>
    Public Sub Nouveau_budget_enregistre_la_difference_et_s_affiche()
        Sql("INSERT INTO Budgets VALUES ('00001', '00001', 2019, 1000, 800)")
        OuvrirBudgets()
        Nouveau_Budget(Sub(F)
                           F.ZoneTexteMontantGlobalDepense.Text = "1500"
                           F.ZoneTexteMontantGlobalRecette.Text = "1200"
                           F.BoutonEnregistrer.PerformClick()
                       End Sub)
        Assert.Empty(Messages)
        Assert.Equal(500.0, CDbl(Sql("SELECT MontantGlobalDepense FROM Budgets WHERE Identification = '00002' AND AnneeGestion = 2019 AND ID_Etablissement = '00001'")))
        Assert.Equal(400.0, CDbl(Sql("SELECT MontantGlobalRecette FROM Budgets WHERE Identification = '00002'")))
        Executer(Sub()
                     Dim P = Fenetres.FenetreGestionBudgetEtablissementsPublics
                     Assert.Equal(3, P.GridBudgets.Rows)
                     Assert.Equal(Chaine_Montant(500), P.GridBudgets.TextMatrix(2, 3))
                     Assert.Equal("Budget: " & Chaine_Montant(1500), P.CahierGestionEtablissement.TabPages(1).Text)
                 End Sub)
    End Sub

    ' A budget amount that is not a number is refused with the message of its box, and nothing is saved.
    <Fact>
    Public Sub Un_montant_de_budget_non_numerique_est_refuse()
        OuvrirBudgets()
        Nouveau_Budget(Sub(F)
                           F.ZoneTexteMontantGlobalDepense.Text = "1500"
                           F.ZoneTexteMontantGlobalRecette.Text = "abc"
                           F.BoutonEnregistrer.PerformClick()
                           F.ZoneTexteMontantGlobalRecette.Text = "1200"
                           F.ZoneTexteMontantGlobalDepense.Text = "x"
                           F.BoutonEnregistrer.PerformClick()
                           F.BoutonAnnuler.PerformClick()
                       End Sub)
        Assert.Equal({"Taper le montant des recettes", "Taper le montant global CP"}, Messages)
        Assert.Equal(0L, Sql("SELECT COUNT(*) FROM Budgets"))
    End Sub

    ' Modifier opens the budget of the selected row, and the amounts typed replace its own.
    <Fact>
    Public Sub Modifier_le_budget_selectionne()
        Sql("INSERT INTO Budgets VALUES ('00001', '00001', 2019, 1000, 800), ('00002', '00001', 2019, 300, 200)")
        OuvrirBudgets()
        Dim Lus As String() = Nothing
        Sur_Le_Budget(2, Function(P) P.BoutonModifierBudget,
                      Repondre(Of FenetreAjouterModifierUnBudget)(Sub(F)
                                                                      Lus = {F.EtiquetteIdentification.Text, F.ZoneTexteMontantGlobalDepense.Text, F.ZoneTexteMontantGlobalRecette.Text}
                                                                      F.ZoneTexteMontantGlobalDepense.Text = "350"
                                                                      F.ZoneTexteMontantGlobalRecette.Text = "250"
                                                                      F.BoutonEnregistrer.PerformClick()
                                                                  End Sub))
        Assert.Equal({"00002", "300", "200"}, Lus)
        Assert.Empty(Messages)
        Assert.Equal(350.0, CDbl(Sql("SELECT MontantGlobalDepense FROM Budgets WHERE Identification = '00002'")))
        Assert.Equal(250.0, CDbl(Sql("SELECT MontantGlobalRecette FROM Budgets WHERE Identification = '00002'")))
        Assert.Equal(Chaine_Montant(350), Lire(Function() Fenetres.FenetreGestionBudgetEtablissementsPublics.GridBudgets.TextMatrix(2, 3)))
    End Sub

    ' A detail of the selected budget: the article picked and the amount typed are saved; the
    ' dialog's labels move the amount from the rest to the allotted total, and the main window's
    ' details grid lists it. Opened again, the dialog lists it and its labels count it; a new
    ' amount for the same article stores only the change (1800 over 1500 stores 300).
    <Fact>
    Public Sub Details_du_budget_selectionne()
        Sql("INSERT INTO Budgets VALUES ('00001', '00001', 2019, 5000, 800)")
        OuvrirBudgets()
        Dim Labels As String() = Nothing
        Par_Le_Detail(Sub(F)
                          F.ListeZoneTexteArticles.SelectedIndex = 0
                          F.ZoneTexteMontant.Text = "1500"
                          F.BoutonEnregistrer.PerformClick()
                          Labels = {F.EtiquetteMontantBudgetReste.Text, F.EtiquetteMontantBudgetSizer.Text}
                      End Sub)
        Assert.Empty(Messages)
        Assert.Equal({"3500", "1500"}, Labels)
        Assert.Equal(1500.0, CDbl(Sql("SELECT Montant FROM Details_Budgets WHERE Identification = '00001' AND ID_Budget = '00001' AND ID_Section = '00001' AND ID_Chapitre = '00001' AND ID_Article = '00001' AND Type = 'Depense' AND AnneGestion = 2019 AND ID_Etablissement = '00001'")))
        Assert.Equal(Chaine_Montant(1500), Lire(Function() Fenetres.FenetreGestionBudgetEtablissementsPublics.GridDetailsBudgets.TextMatrix(1, 5)))

        Dim Grille As String() = Nothing
        Par_Le_Detail(Sub(F)
                          Labels = {F.EtiquetteMontantBudgetReste.Text, F.EtiquetteMontantBudgetSizer.Text}
                          Grille = {F.GridDetailsBudgets.TextMatrix(1, 4), F.GridDetailsBudgets.TextMatrix(1, 5)}
                          F.ListeZoneTexteArticles.SelectedIndex = 0
                          F.ZoneTexteMontant.Text = "1800"
                          F.BoutonEnregistrer.PerformClick()
                          F.ZoneTexteMontant.Text = "2000"
                          F.BoutonEnregistrer.PerformClick()
                      End Sub)
        Assert.Equal({Chaine_Montant(3500), Chaine_Montant(1500)}, Labels)
        Assert.Equal({"FOURNITURES", Chaine_Montant(1500)}, Grille)
        Assert.Equal(300.0, CDbl(Sql("SELECT Montant FROM Details_Budgets WHERE Identification = '00002'")))
        ' Saved again without picking the article anew, the change is counted from the 1800 just saved.
        Assert.Equal(200.0, CDbl(Sql("SELECT Montant FROM Details_Budgets WHERE Identification = '00003'")))
    End Sub

    ' Details need a budget: with none the user is told to select one. Once a budget is added,
    ' an article typed that is not in the list and an amount that is not a number are refused.
    <Fact>
    Public Sub Details_refuses()
        OuvrirBudgets()
        Executer(Sub() Fenetres.FenetreGestionBudgetEtablissementsPublics.Button9.PerformClick())
        Assert.Equal({"Selectionner un budget"}, Messages)

        Nouveau_Budget(Sub(F)
                           F.ZoneTexteMontantGlobalDepense.Text = "1000"
                           F.ZoneTexteMontantGlobalRecette.Text = "800"
                           F.BoutonEnregistrer.PerformClick()
                       End Sub)
        Par_Le_Detail(Sub(F)
                          F.ListeZoneTexteArticles.Text = "9999"
                          F.ZoneTexteMontant.Text = "100"
                          F.BoutonEnregistrer.PerformClick()
                          F.ListeZoneTexteArticles.Text = ""
                          F.ListeZoneTexteArticles.SelectedIndex = 0
                          F.ZoneTexteMontant.Text = "abc"
                          F.BoutonEnregistrer.PerformClick()
                      End Sub)
        Assert.Equal({"Identification auto. importer par le system", "sizer le montant article budgetaire"}, Messages)
        Assert.Equal(0L, Sql("SELECT COUNT(*) FROM Details_Budgets"))
    End Sub

    ' From the details dialog, "Nouveau article" saves the section, chapter, type, code and name
    ' picked; "Modifier un article" opens the picked article and saves its changes.
    <Fact>
    Public Sub Nouveau_et_modifier_un_article()
        Sql("INSERT INTO Budgets VALUES ('00001', '00001', 2019, 1000, 800)")
        OuvrirBudgets()
        Par_Le_Detail(Sub(F) F.BoutonAjouterUnArticle.PerformClick(),
                      Repondre(Of FenetreAjouterModifierUnArticleBudgetaire)(Sub(A)
                                                                                 A.ListeZoneTexteSections.SelectedIndex = 0
                                                                                 A.ListeZoneTexteChapitres.SelectedIndex = 0
                                                                                 A.ListeZoneTexteType.SelectedIndex = 1
                                                                                 A.ZoneTexteCodification.Text = "6120"
                                                                                 A.ZoneTexteArticle.Text = "MOBILIER"
                                                                                 A.BoutonEnregistrer.PerformClick()
                                                                             End Sub))
        Assert.Empty(Messages)
        Assert.Equal(1L, Sql("SELECT COUNT(*) FROM Articles_Budgetaires WHERE Identification = '00002' AND ID_Chapitre = '00001' AND ID_Minister = '00001' AND ID_Section = '00001' AND Type = 'Speciale' AND Codification = '6120' AND Article = 'MOBILIER'"))

        Dim Lus As String() = Nothing
        Par_Le_Detail(Sub(F)
                          F.ListeZoneTexteArticles.SelectedIndex = 0
                          F.BoutonModifierArticle.PerformClick()
                      End Sub,
                      Repondre(Of FenetreAjouterModifierUnArticleBudgetaire)(Sub(A)
                                                                                 Lus = {A.ZoneTexteCodification.Text, A.ZoneTexteArticle.Text, A.ListeZoneTexteSections.Text, A.ListeZoneTexteChapitres.Text}
                                                                                 A.ZoneTexteArticle.Text = "FOURNITURES DE BUREAU"
                                                                                 A.BoutonEnregistrer.PerformClick()
                                                                             End Sub))
        Assert.Equal({"6110", "FOURNITURES", "FONCTIONNEMENT", "MATERIEL"}, Lus)
        Assert.Empty(Messages)
        Assert.Equal("FOURNITURES DE BUREAU", Sql("SELECT Article FROM Articles_Budgetaires WHERE Identification = '00001'"))
    End Sub

    ' From the article dialog, a new section gets the article's minister; Modifier opens the
    ' section picked and saves its changes.
    <Fact>
    Public Sub Nouvelle_et_modifier_une_section()
        Sql("INSERT INTO Budgets VALUES ('00001', '00001', 2019, 1000, 800)")
        OuvrirBudgets()
        Par_L_Article(Sub(A) A.BoutonAjouterUneSection.PerformClick(),
                      Repondre(Of FenetreAjouterModifierUneSection)(Sub(S)
                                                                        S.ZoneTexteCodification.Text = "S2"
                                                                        S.ZoneTexteSection.Text = "INVESTISSEMENT"
                                                                        S.BoutonEnregistrer.PerformClick()
                                                                    End Sub))
        Assert.Empty(Messages)
        Assert.Equal(1L, Sql("SELECT COUNT(*) FROM Sections WHERE Identification = '00002' AND Codification = 'S2' AND Section = 'INVESTISSEMENT' AND ID_Minister = '00001'"))

        Dim Lue As String = Nothing
        Par_L_Article(Sub(A)
                          A.ListeZoneTexteSections.SelectedIndex = 0
                          A.BoutonModifierSection.PerformClick()
                      End Sub,
                      Repondre(Of FenetreAjouterModifierUneSection)(Sub(S)
                                                                        Lue = S.ZoneTexteSection.Text
                                                                        S.ZoneTexteSection.Text = "FONCTIONNEMENT COURANT"
                                                                        S.BoutonEnregistrer.PerformClick()
                                                                    End Sub))
        Assert.Equal("FONCTIONNEMENT", Lue)
        Assert.Empty(Messages)
        Assert.Equal("FONCTIONNEMENT COURANT", Sql("SELECT Section FROM Sections WHERE Identification = '00001'"))
    End Sub

    ' From the article dialog, a new chapter goes under the section picked (none picked: refused);
    ' Modifier opens the chapter picked and saves its changes.
    <Fact>
    Public Sub Nouveau_et_modifier_un_chapitre()
        Sql("INSERT INTO Budgets VALUES ('00001', '00001', 2019, 1000, 800)")
        OuvrirBudgets()
        Par_L_Article(Sub(A)
                          A.BoutonAjouterChapitre.PerformClick()
                          A.ListeZoneTexteSections.SelectedIndex = 0
                          A.BoutonAjouterChapitre.PerformClick()
                      End Sub,
                      Repondre(Of FenetreAjouterModifierUnChapitre)(Sub(C)
                                                                        C.ZoneTexteCodification.Text = "C2"
                                                                        C.ZoneTexteChapitre.Text = "ENTRETIEN"
                                                                        C.BoutonEnregistrer.PerformClick()
                                                                    End Sub))
        Assert.Equal({"selectionner une section"}, Messages)
        Assert.Equal(1L, Sql("SELECT COUNT(*) FROM Chapitres WHERE Identification = '00002' AND ID_Section = '00001' AND ID_Minister = '00001' AND Codification = 'C2' AND Chapitre = 'ENTRETIEN'"))

        Dim Lue As String = Nothing
        Par_L_Article(Sub(A)
                          A.ListeZoneTexteSections.SelectedIndex = 0
                          A.ListeZoneTexteChapitres.SelectedIndex = 0
                          A.BoutonModifierChapitre.PerformClick()
                      End Sub,
                      Repondre(Of FenetreAjouterModifierUnChapitre)(Sub(C)
                                                                        Lue = C.ZoneTexteChapitre.Text
                                                                        C.ZoneTexteChapitre.Text = "MATERIEL ET MOBILIER"
                                                                        C.BoutonEnregistrer.PerformClick()
                                                                    End Sub))
        Assert.Equal("MATERIEL", Lue)
        Assert.Empty(Messages)
        Assert.Equal("MATERIEL ET MOBILIER", Sql("SELECT Chapitre FROM Chapitres WHERE Identification = '00001'"))
    End Sub
End Class
