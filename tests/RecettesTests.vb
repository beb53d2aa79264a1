' The revenue side of the main window: revenue titles, their collections and cancellation titles,
' and the revenue chapters the titles belong to.
Public Class RecettesTests
    Implements IDisposable

    ''' <summary>
    ''' Each test starts from a new base holding one minister, one establishment and two revenue
    ''' chapters, '00001' coded 70 VENTES and '00002' coded 71 LOYERS. The tests that pick index 1
    ''' in a chapter list expect chapter '00002' to be stored or shown.
    ''' </summary>
    Public Sub New()
        NouvelleBase()
        Sql("INSERT INTO Ministers VALUES ('00001', 'Sante', 'MS')")
        Sql("INSERT INTO Etablissements VALUES ('00001', '00001', 'E01', 'Hopital', 'Rue 1', '4711')")
        Sql("INSERT INTO Chapitres_Recettes VALUES ('00001', '00001', '70', 'VENTES', '00000'), ('00002', '00001', '71', 'LOYERS', '00000')")
    End Sub

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test and disposes it afterwards, so this
    ''' runs once after every test, just as the constructor runs once before it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ToutFermer()
    End Sub

    ''' <summary>
    ''' Returns today moved by Decalage days, as dd/MM/yyyy text for the dialogs' date boxes. For
    ''' example, Jour(91) is 91 days from today and Jour(-91) is 91 days back.
    ''' </summary>
    Private Shared Function Jour(Decalage As Integer) As String
        Return Date.Today.AddDays(Decalage).ToString("dd/MM/yyyy")
    End Function

    ' A title of 1000 dated today, with a collection of 400 and a cancellation of 300.
    Private Shared Sub UnTitreRecouvreEtAnnule()
        ' The rows inserted straight into the base take the date as yyyy-MM-dd, passed as @p0,
        ' while the dialogs are typed the dd/MM/yyyy form that Jour gives.
        Dim Aujourdhui = Date.Today.ToString("yyyy-MM-dd")
        ' Title '00001' belongs to chapter '00002' (71 LOYERS), is number 1 and has an amount of
        ' 1000.
        Sql("INSERT INTO Titres_Perceptions_Emis VALUES ('00001', '00001', '00002', 1, @p0, 'LOYER', 1000)", Aujourdhui)
        Sql("INSERT INTO Recouvrements (Identification, ID_Etablissement, ID_TitrePerceptionEmis, DateRecouvrement, Montant) VALUES ('00001', '00001', '00001', @p0, 400)", Aujourdhui)
        ' Cancellation number 1 of title '00001'. What remains of the title is then 1000 - 400 -
        ' 300 = 300, the figure later tests read back or go past.
        Sql("INSERT INTO Titres_Annulations VALUES ('00001', '00001', 1, @p0, 300)", Aujourdhui)
    End Sub

    ' The main window opened on the given tab, the given title row clicked (none when 0), then the
    ' button clicked; the dialogs that open take the answers.
    Private Shared Sub Cliquer_Sur(Onglet As Func(Of FenetreGestionBudgetEtablissementsPublics, TabPage), Ligne As Integer, Bouton As Func(Of FenetreGestionBudgetEtablissementsPublics, Button), ParamArray Reponses() As Action(Of Form))
        OuvrirPrincipale("00001", "00001", "2019")
        ' Row 0 of these grids is the header: with one title the grid has 2 rows and its data sits
        ' on row 1, so 0 can stand for no row. The tab is chosen first, then the row is clicked,
        ' and the button comes last so that its dialog opens with that title selected.
        Executer(Sub()
                     Dim F = Fenetres.FenetreGestionBudgetEtablissementsPublics
                     F.CahierGestionEtablissement.SelectedTab = Onglet(F)
                     If Ligne > 0 Then Cliquer(F.GridTitresPerceptionsEmis, Ligne)
                     Bouton(F).PerformClick()
                 End Sub, Reponses)
    End Sub

    ' The main window on the titles tab, the first title clicked, then the given row of its
    ' collections and cancellations clicked and "Modifer" pressed.
    Private Shared Sub Modifier_Sous_Le_Titre(Ligne As Integer, Reponse As Action(Of Form))
        OuvrirPrincipale("00001", "00001", "2019")
        Executer(Sub()
                     Dim F = Fenetres.FenetreGestionBudgetEtablissementsPublics
                     ' Clicking the first title fills the lower grid with that title's collections
                     ' and cancellations. The row clicked there then decides which dialog
                     ' "Modifier" opens: row 1 opens the collection dialog and row 2 opens the
                     ' cancellation dialog in the tests below.
                     F.CahierGestionEtablissement.SelectedTab = F.PageTitresPercetionsEmis
                     Cliquer(F.GridTitresPerceptionsEmis, 1)
                     Cliquer(F.GridRecouvrementsTitrePerceptionEmis, Ligne)
                     F.BoutonModifierRecouvrementTitreAnnulation.PerformClick()
                 End Sub, Reponse)
    End Sub

    ''' <summary>
    ''' Chapitre is an index in the dialog's chapter list, not an identifier. With the seeded
    ''' chapters, index 1 gives chapter '00002'.
    ''' </summary>
    Private Shared Sub Remplir(F As FenetreAjouterModifierUnTitrePerceptionEmis, Chapitre As Integer, Titre As String, Numero As String, DateTitre As String, Montant As String)
        F.ListeZoneTexteChapitresRecettes.SelectedIndex = Chapitre
        F.ZoneTexteTitrePerceptionEmis.Text = Titre
        F.ZoneTexteNumero.Text = Numero
        F.ZoneTexteDateTitre.Text = DateTitre
        F.ZoneTexteMontant.Text = Montant
    End Sub

    ''' <summary>
    ''' A new title of 1500 in chapter index 1 is saved as chapter '00002'. It fills the only data
    ''' row: column 2 shows "codification.chapter", column 7 shows the collected amount of 0, and
    ''' column 8 shows the remaining 1500, which is the whole amount while nothing is collected.
    ''' </summary>
    <Fact>
    Public Sub Ajouter_un_titre_le_montre_avec_son_reste()
        Cliquer_Sur(Function(F) F.PageTitresPercetionsEmis, 0, Function(F) F.BoutonAjouterTitredePerceptionEmis,
                 Repondre(Of FenetreAjouterModifierUnTitrePerceptionEmis)(Sub(T)
                                                                              Remplir(T, 1, "LOYER MARS", "12", Jour(0), "1500")
                                                                              T.BoutonEnregistrer.PerformClick()
                                                                          End Sub))
        ' An empty Messages list means the save raised no validation message.
        Assert.Empty(Messages)
        Assert.Equal("00002", Sql("SELECT ID_ChapitreRecette FROM Titres_Perceptions_Emis"))
        Executer(Sub()
                     Dim G = Fenetres.FenetreGestionBudgetEtablissementsPublics.GridTitresPerceptionsEmis
                     Assert.Equal(2, G.Rows)
                     Assert.Equal("71.LOYERS", G.TextMatrix(1, 2))
                     Assert.Equal("LOYER MARS", G.TextMatrix(1, 5))
                     Assert.Equal(Chaine_Montant(0), G.TextMatrix(1, 7))
                     Assert.Equal(Chaine_Montant(1500), G.TextMatrix(1, 8))
                 End Sub)
    End Sub

    <Fact>
    Public Sub Modifier_un_titre_garde_son_chapitre()
        ' Two titles are inserted, and only the first is under LOYERS. The dialog reading "LOYERS"
        ' shows that grid row 1 is title '00001' and that the dialog preselects its chapter. Only
        ' the amount is changed, so the chapter must stay '00002', and with no collections the
        ' remaining amount is the new 1200.
        Sql("INSERT INTO Titres_Perceptions_Emis VALUES ('00001', '00001', '00002', 1, @p0, 'LOYER', 1000), ('00002', '00001', '00001', 2, @p0, 'VENTE', 500)", Date.Today.ToString("yyyy-MM-dd"))
        Dim Chapitre As String = Nothing
        Cliquer_Sur(Function(F) F.PageTitresPercetionsEmis, 1, Function(F) F.BoutonModifierTitrePercetionEmis,
                 Repondre(Of FenetreAjouterModifierUnTitrePerceptionEmis)(Sub(T)
                                                                              Chapitre = T.ListeZoneTexteChapitresRecettes.Text
                                                                              T.ZoneTexteMontant.Text = "1200"
                                                                              T.BoutonEnregistrer.PerformClick()
                                                                          End Sub))
        Assert.Empty(Messages)
        Assert.Equal("LOYERS", Chapitre)
        Assert.Equal("00002", Sql("SELECT ID_ChapitreRecette FROM Titres_Perceptions_Emis WHERE Identification = '00001'"))
        Assert.Equal(1200.0, Sql("SELECT Montant FROM Titres_Perceptions_Emis WHERE Identification = '00001'"))
        Assert.Equal(Chaine_Montant(1200), Lire(Function() Fenetres.FenetreGestionBudgetEtablissementsPublics.GridTitresPerceptionsEmis.TextMatrix(1, 8)))
    End Sub

    <Fact>
    Public Sub Choisir_un_titre_montre_ses_recouvrements_et_annulations()
        ' Each title gets one collection, and only title '00001' gets a cancellation. That
        ' cancellation has number 7, so column 3 of the lower grid is seen to show the
        ' cancellation's own number.
        Dim Aujourdhui = Date.Today.ToString("yyyy-MM-dd")
        Sql("INSERT INTO Titres_Perceptions_Emis VALUES ('00001', '00001', '00002', 1, @p0, 'LOYER', 1000), ('00002', '00001', '00001', 2, @p0, 'VENTE', 500)", Aujourdhui)
        Sql("INSERT INTO Recouvrements (Identification, ID_Etablissement, ID_TitrePerceptionEmis, DateRecouvrement, Montant) VALUES ('00001', '00001', '00001', @p0, 400), ('00002', '00001', '00002', @p0, 100)", Aujourdhui)
        Sql("INSERT INTO Titres_Annulations VALUES ('00001', '00001', 7, @p0, 300)", Aujourdhui)
        OuvrirPrincipale("00001", "00001", "2019")
        Executer(Sub()
                     Dim F = Fenetres.FenetreGestionBudgetEtablissementsPublics
                     F.CahierGestionEtablissement.SelectedTab = F.PageTitresPercetionsEmis
                     Dim G = F.GridRecouvrementsTitrePerceptionEmis
                     ' Title row 2 is clicked before row 1. The lower grid goes from 2 rows to 3,
                     ' not to 5, so each click refills it rather than adding to it. Its collection
                     ' is listed before its cancellation.
                     Cliquer(F.GridTitresPerceptionsEmis, 2)
                     Assert.Equal(2, G.Rows)
                     Assert.Equal(Chaine_Montant(100), G.TextMatrix(1, 5))
                     Cliquer(F.GridTitresPerceptionsEmis, 1)
                     Assert.Equal(3, G.Rows)
                     Assert.Equal({"RECOUVREMENT", Chaine_Montant(400)}, {G.TextMatrix(1, 2), G.TextMatrix(1, 5)})
                     Assert.Equal({"TITRE D'ANNULATION", "7", Chaine_Montant(300)}, {G.TextMatrix(2, 2), G.TextMatrix(2, 3), G.TextMatrix(2, 5)})
                 End Sub)
    End Sub

    <Fact>
    Public Sub Ajouter_un_recouvrement_diminue_le_reste_du_titre()
        ' The chapter is chosen before the title in the collection dialog. After a collection of
        ' 400, the titles grid shows 400 collected and 1000 - 400 = 600 remaining.
        Sql("INSERT INTO Titres_Perceptions_Emis VALUES ('00001', '00001', '00002', 1, @p0, 'LOYER', 1000)", Date.Today.ToString("yyyy-MM-dd"))
        Cliquer_Sur(Function(F) F.PageRecouvrements, 0, Function(F) F.BoutonAjouterRecouvrement,
                 Repondre(Of FenetreAjouterModifierUnRecouvrement)(Sub(R)
                                                                       R.ListeZoneTexteChapitresRecettes.SelectedIndex = 1
                                                                       R.ListeZoneTexteTitresPerceptionsEmis.SelectedIndex = 0
                                                                       R.ZoneTexteDateRecouvrement.Text = Jour(0)
                                                                       R.ZoneTexteMontant.Text = "400"
                                                                       R.BoutonEnregistrer.PerformClick()
                                                                   End Sub))
        Assert.Empty(Messages)
        Assert.Equal(400.0, Sql("SELECT Montant FROM Recouvrements WHERE ID_TitrePerceptionEmis = '00001' AND ID_Etablissement = '00001'"))
        Executer(Sub()
                     Dim G = Fenetres.FenetreGestionBudgetEtablissementsPublics.GridTitresPerceptionsEmis
                     Assert.Equal(Chaine_Montant(400), G.TextMatrix(1, 7))
                     Assert.Equal(Chaine_Montant(600), G.TextMatrix(1, 8))
                 End Sub)
    End Sub

    <Fact>
    Public Sub Modifier_un_recouvrement_du_titre_selectionne()
        ' The dialog opens with the stored 400 already filled in. Saving 700 must change that row
        ' rather than add one, so the count stays 1 and the remaining amount becomes 1000 - 700 =
        ' 300.
        Sql("INSERT INTO Titres_Perceptions_Emis VALUES ('00001', '00001', '00002', 1, @p0, 'LOYER', 1000)", Date.Today.ToString("yyyy-MM-dd"))
        Sql("INSERT INTO Recouvrements (Identification, ID_Etablissement, ID_TitrePerceptionEmis, DateRecouvrement, Montant) VALUES ('00001', '00001', '00001', @p0, 400)", Date.Today.ToString("yyyy-MM-dd"))
        Modifier_Sous_Le_Titre(1,
                 Repondre(Of FenetreAjouterModifierUnRecouvrement)(Sub(R)
                                                                       Assert.Equal("400", R.ZoneTexteMontant.Text)
                                                                       R.ListeZoneTexteChapitresRecettes.SelectedIndex = 1
                                                                       R.ListeZoneTexteTitresPerceptionsEmis.SelectedIndex = 0
                                                                       R.ZoneTexteMontant.Text = "700"
                                                                       R.BoutonEnregistrer.PerformClick()
                                                                   End Sub))
        Assert.Empty(Messages)
        Assert.Equal(1L, Sql("SELECT COUNT(*) FROM Recouvrements"))
        Assert.Equal(700.0, Sql("SELECT Montant FROM Recouvrements WHERE Identification = '00001'"))
        Assert.Equal(Chaine_Montant(300), Lire(Function() Fenetres.FenetreGestionBudgetEtablissementsPublics.GridTitresPerceptionsEmis.TextMatrix(1, 8)))
    End Sub

    <Fact>
    Public Sub Modifier_le_titre_d_annulation_choisi_sous_le_titre()
        ' Row 2 under the title is the cancellation of 300. Its dialog shows 600 remaining, which
        ' is 1000 - 400: the cancellation being edited is left out of the remainder, unlike the
        ' 300 shown when a new cancellation is added.
        UnTitreRecouvreEtAnnule()
        Dim Reste As String = Nothing, Lignes As String() = Nothing
        Modifier_Sous_Le_Titre(2,
                 Repondre(Of FenetreAjouterModifierUnTitreAnnulation)(Sub(A)
                                                                          Reste = A.EtiquetteMontantReste.Text
                                                                          A.ZoneTexteMontant.Text = "500"
                                                                          A.BoutonEnregistrer.PerformClick()
                                                                      End Sub))
        ' Raising the cancellation to 500 fits within the 600, so the collections still add up to
        ' 400. The remaining amount becomes 1000 - 400 - 500 = 100.
        Assert.Empty(Messages)
        Assert.Equal("600", Reste)
        Assert.Equal(500.0, Sql("SELECT Montant FROM Titres_Annulations WHERE Identification = '00001' AND ID_TitrePerceptionEmis = '00001' AND Numero = 1"))
        Assert.Equal(400.0, Sql("SELECT SUM(Montant) FROM Recouvrements"))
        Executer(Sub()
                     Dim F = Fenetres.FenetreGestionBudgetEtablissementsPublics
                     Dim G = F.GridRecouvrementsTitrePerceptionEmis
                     Assert.Equal(Chaine_Montant(100), F.GridTitresPerceptionsEmis.TextMatrix(1, 8))
                     ' After the save, the title is clicked again so the lower grid is read as it
                     ' is filled now.
                     Cliquer(F.GridTitresPerceptionsEmis, 1)
                     Lignes = {G.TextMatrix(1, 2), G.TextMatrix(1, 5), G.TextMatrix(2, 2), G.TextMatrix(2, 5)}
                 End Sub)
        Assert.Equal({"RECOUVREMENT", Chaine_Montant(400), "TITRE D'ANNULATION", Chaine_Montant(500)}, Lignes)
    End Sub

    ' A second cancellation that goes past what remains: the excess becomes a negative collection
    ' and an off-budget revenue.
    <Fact>
    Public Sub Annuler_au_dela_du_reste_passe_l_exces_hors_budget()
        ' The dialog shows the 300 left. Cancellation number 2 of 500 is stored whole, and the 200
        ' above what remains becomes collection '00002' of -200 plus an off-budget revenue of 200.
        ' The title then has 400 - 200 = 200 collected and 300 + 500 = 800 cancelled, which makes
        ' up its 1000.
        UnTitreRecouvreEtAnnule()
        Dim Reste As String = Nothing
        Cliquer_Sur(Function(F) F.PageTitresPercetionsEmis, 1, Function(F) F.BoutonTitreAnnulation,
                 Repondre(Of FenetreAjouterModifierUnTitreAnnulation)(Sub(A)
                                                                          Reste = A.EtiquetteMontantReste.Text
                                                                          A.ZoneTexteNumero.Text = "2"
                                                                          A.ZoneTexteDateTitre.Text = Jour(0)
                                                                          A.ZoneTexteMontant.Text = "500"
                                                                          A.BoutonEnregistrer.PerformClick()
                                                                      End Sub))
        Assert.Empty(Messages)
        Assert.Equal("300", Reste)
        Assert.Equal(500.0, Sql("SELECT Montant FROM Titres_Annulations WHERE Identification = '00002' AND ID_TitrePerceptionEmis = '00001'"))
        Assert.Equal(-200.0, Sql("SELECT Montant FROM Recouvrements WHERE Identification = '00002' AND ID_TitrePerceptionEmis = '00001'"))
        Assert.Equal(200.0, Sql("SELECT Montant FROM Recettes_Horts_Budgetaires WHERE ID_Etablissement = '00001' AND ID_Rubrique = '00001'"))
        ' The title is settled now, so the titles grid no longer lists it.
        Assert.Equal(1, Lire(Function() Fenetres.FenetreGestionBudgetEtablissementsPublics.GridTitresPerceptionsEmis.Rows))
    End Sub

    <Fact>
    Public Sub Nouveau_chapitre_recette_avec_l_article_choisi()
        ' Three articles are inserted. The new-chapter dialog lists only "VENTE PRODUITS" and an
        ' entry "Recette etablissement", so neither ACHATS nor AUTRE MINISTERE is offered.
        Sql("INSERT INTO Articles_Budgetaires VALUES ('00001', '00001', '00001', '00001', 'Speciale', '7011', 'VENTE PRODUITS'), ('00002', '00001', '00001', '00001', 'Normal', '6011', 'ACHATS'), ('00003', '00002', '00002', '00002', 'Speciale', '7012', 'AUTRE MINISTERE')")
        Dim Articles As String = Nothing
        Cliquer_Sur(Function(F) F.PageTitresPercetionsEmis, 0, Function(F) F.BoutonAjouterTitredePerceptionEmis,
                 Repondre(Of FenetreAjouterModifierUnTitrePerceptionEmis)(Sub(T)
                                                                              ' Button1 opens the chapter dialog, which the second
                                                                              ' answer fills. The title dialog is then cancelled,
                                                                              ' so the only row saved is the chapter.
                                                                              T.Button1.PerformClick()
                                                                              T.BoutonAnnuler.PerformClick()
                                                                          End Sub),
                 Repondre(Of FenetreAjouterModifierUnChapitreRecette)(Sub(C)
                                                                          For Each Article In C.ListeZoneTexteArticlesBudgetaires.Items
                                                                              Articles &= Article & ";"
                                                                          Next
                                                                          ' Index 0 is "VENTE PRODUITS", which is article
                                                                          ' '00001'. The new chapter takes identification
                                                                          ' '00003', after the two seeded ones.
                                                                          C.ListeZoneTexteArticlesBudgetaires.SelectedIndex = 0
                                                                          C.ZoneTexteCodification.Text = "72"
                                                                          C.ZoneTexteChapitreRecette.Text = "SUBVENTIONS"
                                                                          C.BoutonEnregistrer.PerformClick()
                                                                      End Sub))
        Assert.Empty(Messages)
        Assert.Equal("VENTE PRODUITS;Recette etablissement;", Articles)
        Assert.Equal("00001", Sql("SELECT ID_ArticleBudgetaire FROM Chapitres_Recettes WHERE Identification = '00003' AND ID_Minister = '00001' AND Codification = '72' AND ChapitreRecette = 'SUBVENTIONS'"))
    End Sub

    <Fact>
    Public Sub Modifier_le_chapitre_recette_choisi_garde_son_article()
        Sql("INSERT INTO Articles_Budgetaires VALUES ('00001', '00001', '00001', '00001', 'Speciale', '7011', 'VENTE PRODUITS')")
        ' Chapter 71 LOYERS is tied to article '00001' before the test runs.
        Sql("UPDATE Chapitres_Recettes SET ID_ArticleBudgetaire = '00001' WHERE Identification = '00002'")
        Dim Article As String = Nothing
        Cliquer_Sur(Function(F) F.PageTitresPercetionsEmis, 0, Function(F) F.BoutonAjouterTitredePerceptionEmis,
                 Repondre(Of FenetreAjouterModifierUnTitrePerceptionEmis)(Sub(T)
                                                                              ' With chapter index 1 selected, Button2 opens the
                                                                              ' chapter dialog on that chapter. The dialog shows
                                                                              ' its article, and renaming it must keep the count
                                                                              ' at 2, the codification at 71 and the article at
                                                                              ' '00001'.
                                                                              T.ListeZoneTexteChapitresRecettes.SelectedIndex = 1
                                                                              T.Button2.PerformClick()
                                                                              T.BoutonAnnuler.PerformClick()
                                                                          End Sub),
                 Repondre(Of FenetreAjouterModifierUnChapitreRecette)(Sub(C)
                                                                          Article = C.ListeZoneTexteArticlesBudgetaires.Text
                                                                          C.ZoneTexteChapitreRecette.Text = "LOYERS ET CHARGES"
                                                                          C.BoutonEnregistrer.PerformClick()
                                                                      End Sub))
        Assert.Empty(Messages)
        Assert.Equal("VENTE PRODUITS", Article)
        Assert.Equal(2L, Sql("SELECT COUNT(*) FROM Chapitres_Recettes"))
        Assert.Equal("00001", Sql("SELECT ID_ArticleBudgetaire FROM Chapitres_Recettes WHERE Identification = '00002' AND Codification = '71' AND ChapitreRecette = 'LOYERS ET CHARGES'"))
    End Sub

    <Fact>
    Public Sub Une_date_de_titre_a_plus_de_90_jours_est_refusee()
        Cliquer_Sur(Function(F) F.PageTitresPercetionsEmis, 0, Function(F) F.BoutonAjouterTitredePerceptionEmis,
                 Repondre(Of FenetreAjouterModifierUnTitrePerceptionEmis)(Sub(T)
                                                                              ' The date is tried at 91 days ahead, then at 91
                                                                              ' days back, and each save is refused. The two
                                                                              ' messages come in that order, and nothing is saved.
                                                                              Remplir(T, 0, "VENTE", "1", Jour(91), "100")
                                                                              T.BoutonEnregistrer.PerformClick()
                                                                              T.ZoneTexteDateTitre.Text = Jour(-91)
                                                                              T.BoutonEnregistrer.PerformClick()
                                                                              T.BoutonAnnuler.PerformClick()
                                                                          End Sub))
        Assert.Equal({"taper la date du titreDate maximal", "taper la date du titreDate minimal"}, Messages)
        Assert.Equal(0L, Sql("SELECT COUNT(*) FROM Titres_Perceptions_Emis"))
    End Sub

    ' What remains of a title takes off its collections and its cancellations.
    <Fact>
    Public Sub Un_recouvrement_au_dela_du_reste_est_refuse()
        ' The title has 300 left, so 301 is one over. Unlike the cancellation above, a collection
        ' past what remains is refused with a message instead of being moved off budget, and the
        ' single seeded collection stays alone.
        UnTitreRecouvreEtAnnule()
        Cliquer_Sur(Function(F) F.PageRecouvrements, 0, Function(F) F.BoutonAjouterRecouvrement,
                 Repondre(Of FenetreAjouterModifierUnRecouvrement)(Sub(R)
                                                                       R.ListeZoneTexteChapitresRecettes.SelectedIndex = 1
                                                                       R.ListeZoneTexteTitresPerceptionsEmis.SelectedIndex = 0
                                                                       R.ZoneTexteDateRecouvrement.Text = Jour(0)
                                                                       R.ZoneTexteMontant.Text = "301"
                                                                       R.BoutonEnregistrer.PerformClick()
                                                                       R.BoutonAnnuler.PerformClick()
                                                                   End Sub))
        Assert.Equal({"Taper le montant recouvrer"}, Messages)
        Assert.Equal(1L, Sql("SELECT COUNT(*) FROM Recouvrements"))
    End Sub
End Class
