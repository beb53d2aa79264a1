' Payment orders (mondats) on the main window's Mondats tab: orders, their details, their
' cancellation, the operations on credited accounts and the accounts themselves.
' The order dialogs accept only order dates within 90 days of today, while the main window (year
' 2019, behind the trial check) lists only orders of 2019: new orders are typed with today's date
' and checked in the table; the lists are checked on orders seeded in 2019.
Public Class MondatsTests
    Implements IDisposable

    ''' <summary>
    ''' This form is typed into the dialogs; the table keeps dates as yyyy-MM-dd, so the queries
    ''' pass today in that form instead.
    ''' </summary>
    Private ReadOnly Aujourdhui As String = Date.Today.ToString("dd/MM/yyyy")

    Public Sub New()
        ' xUnit makes a new instance for each test, so each test starts from this seeding on a
        ' rebuilt database, and ToutFermer closes everything after it.
        NouvelleBase()
        Sql("INSERT INTO Etablissements VALUES ('00001', '00001', 'E01', 'Lycee Ibn Sina', 'Rue 1', 'CG01')")
        ' The collections of establishment 00001 are 5000 in 2019 and 1000 in 2018, and the latter
        ' counts only toward the earlier-year part of the balance.
        Sql("INSERT INTO Recouvrements (Identification, ID_Etablissement, ID_TitrePerceptionEmis, DateRecouvrement, Montant) VALUES ('00001', '00001', '00001', '2019-02-01', 5000), ('00002', '00001', '00001', '2018-05-01', 1000)")
        ' Orders 00001 (number 3, 1500) and 00002 (number 4, 700) fall in 2019 and total 2200;
        ' order 00003 of 2018 (400) is not listed but still lowers the balance.
        Sql("INSERT INTO Mondats_Budgetaires VALUES ('00001', '00001', '3', '2019-03-01', 1500), ('00002', '00001', '4', '2019-04-01', 700), ('00003', '00001', '1', '2018-06-01', 400)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ToutFermer()
    End Sub

    ' The main window on its Mondats tab, the given order row selected, then the button clicked.
    Private Sub Cliquer_Sur(Bouton As Func(Of FenetreGestionBudgetEtablissementsPublics, Button), Ligne As Integer, ParamArray Reponses() As Action(Of Form))
        Executer(Sub()
                     Dim F = Fenetres.FenetreGestionBudgetEtablissementsPublics
                     ' Selecting pageMondats first puts the main window on the tab whose grid and
                     ' buttons are used next.
                     F.CahierGestionEtablissement.SelectedTab = F.pageMondats
                     ' Ligne 0 skips the row click for actions such as adding, which need no
                     ' selected order; row 1 is order 00001 and row 2 is order 00002.
                     If Ligne > 0 Then Cliquer(F.GridMondats, Ligne)
                     ' Bouton picks the button off the main window, so one helper serves every
                     ' action, and Reponses go on to Executer in the order the dialogs are
                     ' expected.
                     Bouton(F).PerformClick()
                 End Sub, Reponses)
    End Sub

    <Fact>
    Public Sub Ajouter_un_mondat_montre_le_solde_et_enregistre_le_mondat()
        OuvrirPrincipale("00001", "00001", "2019")
        Dim Solde As String = Nothing
        Cliquer_Sur(Function(F) F.BoutonAjouterMondatBudgetaire, 0,
                    Repondre(Of FenetreAjouterModifierUnMondatBudgetaire)(Sub(F)
                                                                            ' The balance label is read on opening, before any
                                                                            ' amount is typed.
                                                                            Solde = F.EtiquetteEtatCompte.Text
                                                                            F.ZoneTexteNumero.Text = "12"
                                                                            F.ZoneTexteDateMondat.Text = Aujourdhui
                                                                            ' 3400 equals the balance exactly and is accepted;
                                                                            ' one more is refused in the next test.
                                                                            F.ZoneTexteMontantBrut.Text = "3400"
                                                                            F.BoutonEnregistrer.PerformClick()
                                                                        End Sub))
        ' Collections less orders of 2019, plus those of earlier years: 5000 - 2200 + 1000 - 400.
        Assert.Equal(Chaine_Montant(3400), Solde)
        Assert.Empty(Messages)
        ' The new order takes identification 00004, after the three seeded ones, and today goes in
        ' as @p0 in the stored date form.
        Assert.Equal(3400.0, Sql("SELECT MontantBrut FROM Mondats_Budgetaires WHERE Identification = '00004' AND ID_Etablissement = '00001' AND Numero = '12' AND DateMondat = @p0", Date.Today.ToString("yyyy-MM-dd")))
    End Sub

    <Fact>
    Public Sub Un_mondat_au_dela_du_solde_sans_numero_ou_trop_ancien_est_refuse()
        OuvrirPrincipale("00001", "00001", "2019")
        Cliquer_Sur(Function(F) F.BoutonAjouterMondatBudgetaire, 0,
                    Repondre(Of FenetreAjouterModifierUnMondatBudgetaire)(Sub(F)
                                                                              F.ZoneTexteNumero.Text = "12"
                                                                              F.ZoneTexteDateMondat.Text = Aujourdhui
                                                                              ' 3401 is one above the 3400 balance, which gives
                                                                              ' the gross-amount message.
                                                                              F.ZoneTexteMontantBrut.Text = "3401"
                                                                              F.BoutonEnregistrer.PerformClick()
                                                                              F.ZoneTexteMontantBrut.Text = "3400"
                                                                              ' With the amount back at 3400, an empty number
                                                                              ' gives the number message.
                                                                              F.ZoneTexteNumero.Text = ""
                                                                              F.BoutonEnregistrer.PerformClick()
                                                                              F.ZoneTexteNumero.Text = "12"
                                                                              ' 91 days back is one day past the window, which
                                                                              ' gives the date message.
                                                                              F.ZoneTexteDateMondat.Text = Date.Today.AddDays(-91).ToString("dd/MM/yyyy")
                                                                              F.BoutonEnregistrer.PerformClick()
                                                                              ' Each refused save leaves the dialog open, so
                                                                              ' Annuler closes it.
                                                                              F.BoutonAnnuler.PerformClick()
                                                                          End Sub))
        Assert.Equal({"taper le montant brut", "taper numero de mondat", "taper la date du mondatDate minimal"}, Messages)
        ' Only the three seeded orders remain.
        Assert.Equal(3L, Sql("SELECT COUNT(*) FROM Mondats_Budgetaires"))
    End Sub

    <Fact>
    Public Sub Modifier_le_mondat_selectionne()
        OuvrirPrincipale("00001", "00001", "2019")
        Dim Montant As String = Nothing, Solde As String = Nothing
        ' Button6 on row 2 opens the edit dialog on order 00002, number 4.
        Cliquer_Sur(Function(F) F.Button6, 2,
                    Repondre(Of FenetreAjouterModifierUnMondatBudgetaire)(Sub(F)
                                                                            Montant = F.ZoneTexteMontantBrut.Text
                                                                            Solde = F.EtiquetteEtatCompte.Text
                                                                            ' The stored date, April 2019, lies outside the
                                                                            ' 90-day window, so it is retyped as today before
                                                                            ' 900 is saved.
                                                                            F.ZoneTexteDateMondat.Text = Aujourdhui
                                                                            F.ZoneTexteMontantBrut.Text = "900"
                                                                            F.BoutonEnregistrer.PerformClick()
                                                                        End Sub))
        Assert.Equal("700", Montant)
        ' Collections less orders of 2019, plus this order's own amount: 5000 - 2200 + 700.
        Assert.Equal(Chaine_Montant(3500), Solde)
        Assert.Empty(Messages)
        ' The identification and the number are kept, while the amount and the date take the typed
        ' values.
        Assert.Equal(900.0, Sql("SELECT MontantBrut FROM Mondats_Budgetaires WHERE Identification = '00002' AND Numero = '4' AND DateMondat = @p0", Date.Today.ToString("yyyy-MM-dd")))
        ' There are still three orders: the edit updated one rather than adding one.
        Assert.Equal(3L, Sql("SELECT COUNT(*) FROM Mondats_Budgetaires"))
    End Sub

    <Fact>
    Public Sub Annuler_un_mondat_le_retire_avec_ses_details_et_operations()
        ' A detail and an operation tied to order 00001 show that the cancellation takes them
        ' along.
        Sql("INSERT INTO Details_Mondats_Budgetaires VALUES ('00001', '00001', '00001', 1000, '00001', 2019)")
        Sql("INSERT INTO Operations_sur_Comptes_a_Credites VALUES ('00001', '00001', '00001', '00001', 1500)")
        OuvrirPrincipale("00001", "00001", "2019")
        ' The dialog's own Annuler closes it and marks nothing.
        Cliquer_Sur(Function(F) F.Button12, 1, Repondre(Of FenetreSupprimerMondatBudgetaire)(Sub(F) F.BoutonAnnuler.PerformClick()))
        ' A cancelled order stays in the table with its establishment id turned to A00001, as the
        ' checks at the end count; after Annuler there is none.
        Assert.Equal(0L, Sql("SELECT COUNT(*) FROM Mondats_Budgetaires WHERE ID_Etablissement = 'A00001'"))
        Dim Numero As String = Nothing
        ' Button12 on row 1 opens the cancel dialog on order 00001.
        Cliquer_Sur(Function(F) F.Button12, 1,
                    Repondre(Of FenetreSupprimerMondatBudgetaire)(Sub(F)
                                                                    Numero = F.EtiquetteNumero.Text
                                                                    F.BoutonEnregistrer.PerformClick()
                                                                End Sub))
        ' The dialog shows the number of order 00001, which is 3.
        Assert.Equal("3", Numero)
        Executer(Sub()
                     Dim F = Fenetres.FenetreGestionBudgetEtablissementsPublics
                     ' The header plus order 00002, since the cancelled order has left the list.
                     Assert.Equal(2, F.GridMondats.Rows)
                     Assert.Equal("00002", F.GridMondats.TextMatrix(1, 0))
                     ' The tab title is Mondats with the amount appended directly: 2200 - 1500 =
                     ' 700.
                     Assert.Equal("Mondats" & Chaine_Montant(700), F.pageMondats.Text)
                     Assert.Equal(Chaine_Montant(700), F.EtiquetteDepense.Text)
                 End Sub)
        ' Each of the three tables now holds one row under A00001: the order, its detail and its
        ' operation.
        For Each Table In {"Mondats_Budgetaires", "Details_Mondats_Budgetaires", "Operations_sur_Comptes_a_Credites"}
            Assert.Equal(1L, Sql("SELECT COUNT(*) FROM " & Table & " WHERE ID_Etablissement = 'A00001'"))
        Next
    End Sub

    <Fact>
    Public Sub Ajouter_des_details_montre_l_article_et_le_reste_du_mondat()
        ' Article 00001, Fournitures, has a 2019 budget of 3000, and order 00001 already carries a
        ' detail of 500.
        Sql("INSERT INTO Articles_Budgetaires VALUES ('00001', '00001', '00001', '00001', 'Depense', '611', 'Fournitures'), ('00002', '00001', '00001', '00001', 'Depense', '612', 'Entretien')")
        Sql("INSERT INTO Details_Budgets VALUES ('00001', '00001', '00001', '00001', '00001', 3000, 'Depense', 2019, '00001')")
        Sql("INSERT INTO Details_Mondats_Budgetaires VALUES ('00001', '00001', '00001', 500, '00001', 2019)")
        OuvrirPrincipale("00001", "00001", "2019")
        Dim Lu As New List(Of String)
        Cliquer_Sur(Function(F) F.Button10, 1,
                    Repondre(Of FenetreAjouterModifierUnDetailMondatBudgetaire)(Sub(F)
                                                                                    ' Index 0 picks Fournitures, the first article
                                                                                    ' listed.
                                                                                    F.ListeZoneTexteArticles.SelectedIndex = 0
                                                                                    Lu.AddRange({F.EtiquetteMontantReste.Text, F.EtiquetteArticle.Text, F.EtiquetteMontantBudgetArticle.Text, F.EtiquetteDepensesArticle.Text, F.EtiquetteBudgetResteArticle.Text})
                                                                                    F.ZoneTexteMontant.Text = "400"
                                                                                    F.BoutonEnregistrer.PerformClick()
                                                                                    ' The refused save leaves the dialog open for
                                                                                    ' Annuler to close.
                                                                                    F.BoutonAnnuler.PerformClick()
                                                                                End Sub))
        ' Order 1500 less its 500 detail leaves 1000, and the article's budget of 3000 less the
        ' 500 spent leaves 2500.
        Assert.Equal({Chaine_Montant(1000), "Fournitures", Chaine_Montant(3000), Chaine_Montant(500), Chaine_Montant(2500)}, Lu)
        ' The dialog takes only orders dated in the 90 days around today; the 2019 order is refused.
        Assert.Equal({"taper la date du mondatDate minimal"}, Messages)
    End Sub

    <Fact>
    Public Sub Un_clic_sur_un_mondat_montre_ses_details_et_ses_operations()
        Sql("INSERT INTO Articles_Budgetaires VALUES ('00001', '00001', '00001', '00001', 'Depense', '611', 'Fournitures')")
        ' Two details of order 00001, of 1000 and 500.
        Sql("INSERT INTO Details_Mondats_Budgetaires VALUES ('00001', '00001', '00001', 1000, '00001', 2019), ('00002', '00001', '00001', 500, '00001', 2019)")
        Sql("INSERT INTO Comptes_a_credites VALUES ('00001', 'C01', 'Fournisseur A', 'CCP')")
        Sql("INSERT INTO Operations_sur_Comptes_a_Credites VALUES ('00001', '00001', '00001', '00001', 1500)")
        OuvrirPrincipale("00001", "00001", "2019")
        Executer(Sub()
                     Dim F = Fenetres.FenetreGestionBudgetEtablissementsPublics
                     ' The header plus the two 2019 orders; order 00003 of 2018 is not listed.
                     Assert.Equal(3, F.GridMondats.Rows)
                     ' 1500 + 700 = 2200, which counts the 2019 orders only.
                     Assert.Equal("Mondats" & Chaine_Montant(2200), F.pageMondats.Text)
                     Assert.Equal(Chaine_Montant(2200), F.EtiquetteDepense.Text)
                     ' Carry-over (1000 - 400) plus collections (5000) less orders (2200).
                     Assert.Equal(Chaine_Montant(3400), F.EtiquetteSolde.Text)
                     ' Clicking order 00001 refills both lower grids with its details and
                     ' operations.
                     Cliquer(F.GridMondats, 1)
                     ' The header plus the two details of order 00001.
                     Assert.Equal(3, F.GridDetailsMondat.Rows)
                     Assert.Equal("Fournitures", F.GridDetailsMondat.TextMatrix(2, 1))
                     ' Column 2 joins the order's number and its date in dd/MM/yyyy with an
                     ' underscore.
                     Assert.Equal("3_01/03/2019", F.GridDetailsMondat.TextMatrix(2, 2))
                     ' Row 2 is the second detail, of 500.
                     Assert.Equal(Chaine_Montant(500), F.GridDetailsMondat.TextMatrix(2, 3))
                     Assert.Equal(2, F.GridComptesCreditesMondat.Rows)
                     ' Column 3 shows the account's name, found through the operation's account
                     ' id.
                     Assert.Equal("Fournisseur A", F.GridComptesCreditesMondat.TextMatrix(1, 3))
                     Cliquer(F.GridMondats, 2)
                     ' Order 00002 has neither details nor operations, so both grids keep only
                     ' their header.
                     Assert.Equal(1, F.GridDetailsMondat.Rows)
                     Assert.Equal(1, F.GridComptesCreditesMondat.Rows)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Ajouter_une_operation_sur_un_compte_a_credite()
        Sql("INSERT INTO Comptes_a_credites VALUES ('00001', 'C01', 'Fournisseur A', 'CCP'), ('00002', 'C02', 'Regie', 'Caisse')")
        ' An operation of 200 is already recorded on order 00001.
        Sql("INSERT INTO Operations_sur_Comptes_a_Credites VALUES ('00001', '00001', '00001', '00002', 200)")
        OuvrirPrincipale("00001", "00001", "2019")
        Dim Lu As New List(Of String)
        Cliquer_Sur(Function(F) F.Button11, 1,
                    Repondre(Of FenetreAjouterModifierUneOperationsurCompteaCredite)(Sub(F)
                                                                                       F.ListeZoneTexteComptesaCredites.SelectedIndex = 0
                                                                                       Lu.AddRange({F.EtiquetteMontantReste.Text, F.EtiquetteCompte.Text, F.EtiquetteType.Text})
                                                                                       F.ZoneTexteMontant.Text = "300"
                                                                                       F.BoutonEnregistrer.PerformClick()
                                                                                   End Sub))
        ' What is left of the order, 1500 - 200 = 1300, is shown raw and not in the form
        ' Chaine_Montant gives, and the labels show the chosen account's name and type.
        Assert.Equal({"1300", "Fournisseur A", "CCP"}, Lu)
        Assert.Empty(Messages)
        Executer(Sub()
                     Dim F = Fenetres.FenetreGestionBudgetEtablissementsPublics
                     Cliquer(F.GridMondats, 1)
                     ' The header, then the seeded operation, then the new one on row 2.
                     Assert.Equal(3, F.GridComptesCreditesMondat.Rows)
                     Assert.Equal("Fournisseur A", F.GridComptesCreditesMondat.TextMatrix(2, 3))
                     Assert.Equal(Chaine_Montant(300), F.GridComptesCreditesMondat.TextMatrix(2, 4))
                 End Sub)
        ' The new operation takes identification 00002 and ties together the establishment, order
        ' 00001 and the chosen account 00001.
        Assert.Equal(300.0, Sql("SELECT Montant FROM Operations_sur_Comptes_a_Credites WHERE Identification = '00002' AND ID_Etablissement = '00001' AND ID_Mondat = '00001' AND ID_CompteaCredite = '00001'"))
    End Sub

    <Fact>
    Public Sub Ajouter_et_modifier_un_compte_a_credite()
        Sql("INSERT INTO Comptes_a_credites VALUES ('00001', 'C01', 'Fournisseur A', 'CCP')")
        OuvrirPrincipale("00001", "00001", "2019")
        Dim Nom As String = Nothing
        Cliquer_Sur(Function(F) F.Button11, 1,
                    Repondre(Of FenetreAjouterModifierUneOperationsurCompteaCredite)(Sub(F)
                                                                                         ' The add button opens the first account dialog and
                                                                                         ' the edit button, with account 00001 chosen, opens
                                                                                         ' the second, and the handlers are taken in that
                                                                                         ' order.
                                                                                         F.BoutonAjouterUnCompte.PerformClick()
                                                                                         F.ListeZoneTexteComptesaCredites.SelectedIndex = 0
                                                                                         F.BoutonModifierCompte.PerformClick()
                                                                                         ' The operation dialog is closed without saving an
                                                                                         ' operation.
                                                                                         F.BoutonAnnuler.PerformClick()
                                                                                     End Sub),
                    Repondre(Of FenetreAjouterModifierUnCompteacredite)(Sub(F)
                                                                            ' BCA passes the type check here, while Banque is
                                                                            ' refused in the next test.
                                                                            F.ListeZoneTexteType.Text = "BCA"
                                                                            F.ZoneTexteCodification.Text = "C03"
                                                                            F.ZoneTexteCompte.Text = "Tresor"
                                                                            F.BoutonEnregistrer.PerformClick()
                                                                        End Sub),
                    Repondre(Of FenetreAjouterModifierUnCompteacredite)(Sub(F)
                                                                            ' The edit dialog loads the chosen account's name.
                                                                            Nom = F.ZoneTexteCompte.Text
                                                                            F.ZoneTexteCompte.Text = "Fournisseur B"
                                                                            F.BoutonEnregistrer.PerformClick()
                                                                        End Sub))
        Assert.Equal("Fournisseur A", Nom)
        Assert.Empty(Messages)
        ' The added account takes identification 00002 with its typed code and type.
        Assert.Equal("Tresor", Sql("SELECT Compte FROM Comptes_a_credites WHERE Identification = '00002' AND Codification = 'C03' AND Type = 'BCA'"))
        ' The edit renamed account 00001 and kept its code and type.
        Assert.Equal("Fournisseur B", Sql("SELECT Compte FROM Comptes_a_credites WHERE Identification = '00001' AND Codification = 'C01' AND Type = 'CCP'"))
    End Sub

    <Fact>
    Public Sub Une_operation_sans_compte_et_un_type_de_compte_hors_liste_sont_refuses()
        Sql("INSERT INTO Comptes_a_credites VALUES ('00001', 'C01', 'Fournisseur A', 'CCP')")
        OuvrirPrincipale("00001", "00001", "2019")
        Dim Compte As String = Nothing
        Cliquer_Sur(Function(F) F.Button11, 1,
                    Repondre(Of FenetreAjouterModifierUneOperationsurCompteaCredite)(Sub(F)
                                                                                         F.ZoneTexteMontant.Text = "300"
                                                                                         ' No account is chosen yet, so the save gives the
                                                                                         ' account message.
                                                                                         F.BoutonEnregistrer.PerformClick()
                                                                                         F.ListeZoneTexteComptesaCredites.SelectedIndex = 0
                                                                                         ' Choosing and then clearing the account leaves no
                                                                                         ' choice again, and the second save repeats the same
                                                                                         ' message.
                                                                                         F.ListeZoneTexteComptesaCredites.SelectedIndex = -1
                                                                                         Compte = F.EtiquetteCompte.Text
                                                                                         F.BoutonEnregistrer.PerformClick()
                                                                                         F.BoutonAjouterUnCompte.PerformClick()
                                                                                         F.BoutonAnnuler.PerformClick()
                                                                                     End Sub),
                    Repondre(Of FenetreAjouterModifierUnCompteacredite)(Sub(F)
                                                                            ' Banque is refused by the type check, which gives
                                                                            ' the third message, and Annuler then closes the
                                                                            ' account dialog.
                                                                            F.ListeZoneTexteType.Text = "Banque"
                                                                            F.ZoneTexteCodification.Text = "C03"
                                                                            F.ZoneTexteCompte.Text = "Tresor"
                                                                            F.BoutonEnregistrer.PerformClick()
                                                                            F.BoutonAnnuler.PerformClick()
                                                                        End Sub))
        ' A cleared choice shows "." in the account's labels.
        Assert.Equal(".", Compte)
        Assert.Equal({"Identificateur compte a credit auto. importer", "Identificateur compte a credit auto. importer", "selectionner le type compe (CPP. Order extrene. Ordre interne)"}, Messages)
        ' Neither refused attempt saved an operation.
        Assert.Equal(0L, Sql("SELECT COUNT(*) FROM Operations_sur_Comptes_a_Credites"))
        ' Only the seeded account remains, since Tresor was not added.
        Assert.Equal(1L, Sql("SELECT COUNT(*) FROM Comptes_a_credites"))
    End Sub
End Class
