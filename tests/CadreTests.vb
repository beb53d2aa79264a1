' The program's frame: login, establishment and year, establishments, ministries, change of
' establishment and of user, the main window's load with its totals, and the trial check.
Imports System.Diagnostics
Imports System.Linq

Public Class CadreTests
    Implements IDisposable

    ' Set in the child process that runs a scenario ending in End.
    Private Const Enfant As String = "CADRE_TESTS_ENFANT"
    Private Const FinAtteinte As String = "FIN DU SCENARIO ATTEINTE"

    Public Sub New()
        NouvelleBase()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ToutFermer()
    End Sub

    Private ReadOnly Property Principale As FenetreGestionBudgetEtablissementsPublics
        Get
            Return Fenetres.FenetreGestionBudgetEtablissementsPublics
        End Get
    End Property

    ' Pumps the UI thread for the given time (the window manager's activation arrives late).
    Private Sub Attendre(Secondes As Integer)
        Dim Fin As Date = Date.Now.AddSeconds(Secondes)
        While Date.Now < Fin
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Private Function Liste(Zone As ComboBox) As String()
        Return Zone.Items.Cast(Of Object).Select(Function(x) CStr(x)).ToArray()
    End Function

    ' What a list shows once its window has handled what is pending (the re-activation that
    ' follows the closing of a dialog it opened).
    Private Function ListeAffichee(Zone As ComboBox) As String()
        Application.DoEvents()
        Return Liste(Zone)
    End Function

    ' Leaves the main window as "Appiquer" leaves it, behind the trial check (an establishment and
    ' year 2019), and closes the selection: the main window's next activation then reloads its
    ' lists instead of opening the selection again.
    Private Sub FermerCommeAppiquer(F As Form)
        Principale.EtiquetteID_Etablissement.Text = "00001"
        Principale.EtiquetteAnneGestion.Text = "2019"
        F.Close()
    End Sub

    ' Runs this test method again in a child process (its scenario ends the process with End) and
    ' returns what it printed.
    Private Function LancerEnfant(Methode As String) As String
        Dim Info As New ProcessStartInfo("mono", "xunit.console.exe Tests.dll -method Tests.CadreTests." & Methode & " -noshadow") With {
            .WorkingDirectory = Application.StartupPath, .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Info.EnvironmentVariables(Enfant) = "1"
        Using P As Process = Process.Start(Info)
            Dim Erreurs = P.StandardError.ReadToEndAsync()
            Dim Sortie As String = P.StandardOutput.ReadToEnd()
            P.WaitForExit()
            Assert.True(P.ExitCode = 0, Sortie & Left(Erreurs.Result, 3000))
            Return Sortie
        End Using
    End Function

    Private Sub ImprimerLesMessagesALaSortie()
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() Console.WriteLine("Messages a la sortie : " & String.Join(" | ", Messages))
    End Sub

    Private Sub SemerMinistersEtEtablissements()
        Sql("INSERT INTO Ministers (Identification, Minister) VALUES ('00001', 'EDUCATION'), ('00002', 'SANTE')")
        Sql("INSERT INTO Etablissements VALUES ('00001', '00002', 'H01', 'HOPITAL B', 'ORAN', '4001'), ('00002', '00001', 'L01', 'LYCEE Z', 'ALGER', '4002'), ('00003', '00001', 'C01', 'COLLEGE A', 'BLIDA', '4003')")
    End Sub

    ' The login opened by the main window refuses an empty field (that field's message) and
    ' a wrong password, then lets the seeded user in; the main window shows the user's name.
    <Fact>
    Public Sub La_connexion_refuse_un_champ_vide_et_un_mauvais_mot_de_passe_puis_laisse_entrer()
        Dim Nom As String = Nothing
        Executer(Sub() Principale.Show(),
                 Repondre(Of FenetreConnexionUtilisateur)(Sub(F)
                                                              F.ZoneTexteNom.Text = "" : F.BoutonEnregistrer.PerformClick()
                                                              F.ZoneTexteNom.Text = "Admin" : F.ZoneTextePrenom.Text = "" : F.BoutonEnregistrer.PerformClick()
                                                              F.ZoneTextePrenom.Text = "Admin" : F.ZoneTexteMotdePasse.Text = "" : F.BoutonEnregistrer.PerformClick()
                                                              F.ZoneTexteMotdePasse.Text = "Faux" : F.BoutonEnregistrer.PerformClick()
                                                              F.ZoneTexteMotdePasse.Text = "Admin" : F.BoutonEnregistrer.PerformClick()
                                                          End Sub),
                 Repondre(Of FenetreSelectionnerUnEtablissement)(Sub(F)
                                                                     Nom = Principale.EtiquetteNomUtilisateur.Text
                                                                     FermerCommeAppiquer(F)
                                                                 End Sub))
        Assert.Equal({"Taper le nom de l'utilisateur", "Taper le prenom de l'utilisateur", "Taper le mot de passe", "Utilisateur invalide"}, Messages)
        Assert.Equal("Admin", Nom)
    End Sub

    ' Annuler on the login ends the program.
    <Fact>
    Public Sub Annuler_la_connexion_finit_le_programme()
        If Environment.GetEnvironmentVariable(Enfant) Is Nothing Then
            Dim Sortie As String = LancerEnfant(NameOf(Annuler_la_connexion_finit_le_programme))
            Assert.Contains("Messages a la sortie", Sortie)
            Assert.DoesNotContain(FinAtteinte, Sortie)
            Return
        End If
        ImprimerLesMessagesALaSortie()
        Executer(Sub() Principale.Show(),
                 Repondre(Of FenetreConnexionUtilisateur)(Sub(F) F.BoutonAnnuler.PerformClick()))
        Console.WriteLine(FinAtteinte)
    End Sub

    ' Jobs 3 and 6: "Changer l'etablissement" clears the main window's establishment and reopens the
    ' selection, whose lists are grouped by ministry; picking one fills its labels; no year
    ' picked gives "selectionner un gestion".
    <Fact>
    Public Sub Changer_d_etablissement_rouvre_la_selection_groupee_par_minister()
        SemerMinistersEtEtablissements()
        OuvrirPrincipale("00001", "00002", "2019")
        Dim Noms As String() = Nothing, Ids As String() = Nothing, Etiquettes As String() = Nothing
        Dim EtablissementPrincipale As String = Nothing
        Executer(Sub() Principale.BoutonChangerEtablissement.PerformClick(),
                 Repondre(Of FenetreSelectionnerUnEtablissement)(Sub(F)
                                                                     EtablissementPrincipale = Principale.EtiquetteID_Etablissement.Text
                                                                     Noms = Liste(F.ListeZoneTexteEtablissements)
                                                                     Ids = Liste(F.ListeZoneTexteID_Etablissements)
                                                                     F.ListeZoneTexteEtablissements.SelectedIndex = 2
                                                                     Etiquettes = {F.EtiquetteIdentification.Text, F.EtiquetteCodification.Text, F.EtiquetteEtablissement.Text, F.EtiquetteAdresse.Text, F.EtiquetteCompteGeneral.Text, F.EtiquetteId_Minister.Text, F.EtiquetteMinister.Text}
                                                                     F.BoutonValider.PerformClick()
                                                                     FermerCommeAppiquer(F)
                                                                 End Sub))
        Assert.Equal(".", EtablissementPrincipale)
        Assert.Equal({"COLLEGE A", "LYCEE Z", "HOPITAL B"}, Noms)
        Assert.Equal({"00003", "00002", "00001"}, Ids)
        Assert.Equal({"00001", "H01", "HOPITAL B", "ORAN", "4001", "00002", "SANTE"}, Etiquettes)
        Assert.Equal({"selectionner un gestion"}, Messages)
    End Sub

    ' "Appiquer" copies the establishment, its ministry and the year into the main window.
    ' The years offered are past 2019, so the main window's next load ends the program (trial
    ' check): the scenario runs in a child process, which prints what the main window shows.
    <Fact>
    Public Sub Appiquer_copie_l_etablissement_le_minister_et_l_annee_dans_la_principale()
        If Environment.GetEnvironmentVariable(Enfant) Is Nothing Then
            Assert.Contains("Principale : 00002 LYCEE Z L01 00001 EDUCATION " & (Year(Today) - 1), LancerEnfant(NameOf(Appiquer_copie_l_etablissement_le_minister_et_l_annee_dans_la_principale)))
            Return
        End If
        SemerMinistersEtEtablissements()
        OuvrirPrincipale("00001", "00002", "2019")
        Executer(Sub() Principale.BoutonChangerEtablissement.PerformClick(),
                 Repondre(Of FenetreSelectionnerUnEtablissement)(Sub(F)
                                                                    F.ListeZoneTexteEtablissements.SelectedIndex = 1
                                                                    F.ListeZoneTexteAnneGestion.SelectedIndex = 0
                                                                    F.BoutonValider.PerformClick()
                                                                    Dim P = Principale
                                                                    Console.WriteLine("Principale : " & String.Join(" ", P.EtiquetteID_Etablissement.Text, P.EtiquetteEtablissement.Text, P.EtiquetteCodificationEtablissement.Text, P.EtiquetteId_Minister.Text, P.EtiquetteMinister.Text, P.EtiquetteAnneGestion.Text))
                                                                End Sub))
    End Sub

    ' A year past 2019 given to the main window (as the selection dialog leaves it): its
    ' load ends in the trial check, "Fin periode d'essai", and the program ends (child process).
    <Fact>
    Public Sub Une_annee_apres_2019_finit_le_programme_par_la_periode_d_essai()
        If Environment.GetEnvironmentVariable(Enfant) Is Nothing Then
            Dim Sortie As String = LancerEnfant(NameOf(Une_annee_apres_2019_finit_le_programme_par_la_periode_d_essai))
            ' How often the harness caught the message before the process was gone depends on
            ' timing: every message caught is the trial check's.
            Const Debut As String = "Messages a la sortie : "
            Dim Ligne As String = Sortie.Split({vbLf}, StringSplitOptions.None).First(Function(x) x.StartsWith(Debut))
            Assert.All(Ligne.Substring(Debut.Length).TrimEnd().Split({" | "}, StringSplitOptions.None), Sub(x) Assert.Equal("Fin periode d'essai", x))
            Assert.DoesNotContain(FinAtteinte, Sortie)
            Return
        End If
        ImprimerLesMessagesALaSortie()
        OuvrirPrincipale("00001", "00001", "2020")
        Executer(Sub() Attendre(10))
        Console.WriteLine(FinAtteinte)
    End Sub

    ' The selection's Nouveau and Modifier open the establishment dialog; the saved rows
    ' appear in the selection's lists when it closes. Modifier with nothing picked, and a save
    ' with an empty code, are refused.
    <Fact>
    Public Sub Nouveau_et_Modifier_un_etablissement_depuis_la_selection()
        Sql("INSERT INTO Ministers (Identification, Minister) VALUES ('00001', 'EDUCATION')")
        Sql("INSERT INTO Etablissements VALUES ('00001', '00001', 'L01', 'LYCEE A', 'ORAN', '4001')")
        OuvrirPrincipale("00001", "00001", "2019")
        Dim ApresAjout As String() = Nothing, ApresModification As String() = Nothing, Charge As String = Nothing
        Executer(Sub() Principale.BoutonChangerEtablissement.PerformClick(),
                 Repondre(Of FenetreSelectionnerUnEtablissement)(Sub(S)
                                                                     S.Button2.PerformClick()
                                                                     S.Button1.PerformClick()
                                                                     ApresAjout = ListeAffichee(S.ListeZoneTexteEtablissements)
                                                                     S.ListeZoneTexteEtablissements.SelectedIndex = Array.IndexOf(ApresAjout, "LYCEE A")
                                                                     S.Button2.PerformClick()
                                                                     ApresModification = ListeAffichee(S.ListeZoneTexteEtablissements)
                                                                     FermerCommeAppiquer(S)
                                                                 End Sub),
                 Repondre(Of FenetreAjouterModifierUnEtablissement)(Sub(E)
                                                                        E.ListeZoneTexteMinisters.SelectedIndex = 0
                                                                        E.ZoneTexteEtablissement.Text = "COLLEGE C"
                                                                        E.ZoneTexteAdresse.Text = "BLIDA"
                                                                        E.ZoneTexteCompteGeneral.Text = "4002"
                                                                        E.BoutonEnregistrer.PerformClick()
                                                                        ' Closing the refusal re-activates the dialog, which reloads its
                                                                        ' ministry lists: the ministry is picked again.
                                                                        E.ListeZoneTexteMinisters.SelectedIndex = 0
                                                                        E.ZoneTexteCodification.Text = "C02"
                                                                        E.BoutonEnregistrer.PerformClick()
                                                                    End Sub),
                 Repondre(Of FenetreAjouterModifierUnEtablissement)(Sub(E)
                                                                        Charge = E.ZoneTexteCodification.Text & " " & E.ZoneTexteEtablissement.Text & " " & E.EtiquetteMinister.Text
                                                                        E.ZoneTexteEtablissement.Text = "LYCEE B"
                                                                        E.BoutonEnregistrer.PerformClick()
                                                                    End Sub))
        Assert.Equal({"selectionner l'etablissement a modifier", "Taper le code etablissement"}, Messages)
        Assert.Equal({"COLLEGE C", "LYCEE A"}, ApresAjout)
        Assert.Equal("L01 LYCEE A EDUCATION", Charge)
        Assert.Equal({"COLLEGE C", "LYCEE B"}, ApresModification)
        Assert.Equal("00002/00001/C02/COLLEGE C/BLIDA/4002", Sql("SELECT Identification || '/' || Id_Minister || '/' || Codification || '/' || Etablissement || '/' || Adresse || '/' || CompteGeneral FROM Etablissements WHERE Etablissement = 'COLLEGE C'"))
        Assert.Equal("L01/LYCEE B", Sql("SELECT Codification || '/' || Etablissement FROM Etablissements WHERE Identification = '00001'"))
    End Sub

    ' The establishment dialog's two buttons add and modify a ministry; the lists show it
    ' when the ministry dialog closes. Modifier with no ministry picked, and an empty name, are
    ' refused.
    <Fact>
    Public Sub Nouveau_et_Modifier_un_minister_depuis_l_etablissement()
        Sql("INSERT INTO Ministers (Identification, Minister) VALUES ('00001', 'EDUCATION')")
        OuvrirPrincipale("00001", "00001", "2019")
        Dim ApresAjout As String() = Nothing, ApresModification As String() = Nothing, Charge As String = Nothing
        Executer(Sub() Principale.BoutonChangerEtablissement.PerformClick(),
                 Repondre(Of FenetreSelectionnerUnEtablissement)(Sub(S)
                                                                     S.Button1.PerformClick()
                                                                     FermerCommeAppiquer(S)
                                                                 End Sub),
                 Repondre(Of FenetreAjouterModifierUnEtablissement)(Sub(E)
                                                                        E.Button2.PerformClick()
                                                                        E.Button1.PerformClick()
                                                                        ApresAjout = ListeAffichee(E.ListeZoneTexteMinisters)
                                                                        E.ListeZoneTexteMinisters.SelectedIndex = 1
                                                                        E.Button2.PerformClick()
                                                                        ApresModification = ListeAffichee(E.ListeZoneTexteMinisters)
                                                                        E.Close()
                                                                    End Sub),
                 Repondre(Of FenetreAjouterModifierUnMinister)(Sub(M)
                                                                   M.BoutonEnregistrer.PerformClick()
                                                                   M.ZoneTexteMinister.Text = "SANTE"
                                                                   M.BoutonEnregistrer.PerformClick()
                                                               End Sub),
                 Repondre(Of FenetreAjouterModifierUnMinister)(Sub(M)
                                                                   Charge = M.EtiquetteIdentification.Text & " " & M.ZoneTexteMinister.Text
                                                                   M.ZoneTexteMinister.Text = "SANTE PUBLIQUE"
                                                                   M.BoutonEnregistrer.PerformClick()
                                                               End Sub))
        Assert.Equal({"Selectionner le minister a modifier", "Taper la nomination minister"}, Messages)
        Assert.Equal({"EDUCATION", "SANTE"}, ApresAjout)
        Assert.Equal("00002 SANTE", Charge)
        Assert.Equal({"EDUCATION", "SANTE PUBLIQUE"}, ApresModification)
        Assert.Equal("SANTE PUBLIQUE", Sql("SELECT Minister FROM Ministers WHERE Identification = '00002'"))
    End Sub

    ' The main window's user button reopens the login, titled "Connecter", which lets the
    ' seeded user in again.
    <Fact>
    Public Sub Changer_d_utilisateur_rouvre_la_connexion_qui_accepte_l_utilisateur()
        OuvrirPrincipale("00001", "00001", "2019")
        Dim Titre As String = Nothing
        Executer(Sub() Principale.Button1.PerformClick(),
                 Repondre(Of FenetreConnexionUtilisateur)(Sub(F)
                                                              Titre = F.EtiquetteFenetre.Text
                                                              F.ZoneTexteMotdePasse.Text = "Admin"
                                                              F.BoutonEnregistrer.PerformClick()
                                                          End Sub))
        Assert.Empty(Messages)
        Assert.Equal("Connecter", Titre)
        Assert.Equal("Admin", Lire(Function() Principale.EtiquetteNomUtilisateur.Text))
        Assert.NotEqual(".", Lire(Function() Principale.EtiquetteId_Utilisateur.Text))
    End Sub

    ' For an establishment and a year, every grid is filled and the summary labels and tab
    ' captions show the totals of that establishment: the year's amounts, earlier years as
    ' carry-over (Reliquat), other establishments and other years left out.
    <Fact>
    Public Sub La_principale_affiche_les_grilles_et_les_totaux_de_l_etablissement_et_de_l_annee()
        Sql("INSERT INTO Budgets VALUES ('00001', '00001', 2019, 5000, 4000), ('00002', '00001', 2018, 900, 900), ('00003', '00002', 2019, 700, 700)")
        Sql("INSERT INTO Details_Budgets VALUES ('00001', '00001', '00001', '00001', '00001', 3000, 'Depense', 2019, '00001')")
        Sql("INSERT INTO Titres_Perceptions_Emis VALUES ('00001', '00001', '00001', 1, '2019-01-10', 'Loyer', 2000), ('00002', '00001', '00001', 2, '2019-02-10', 'Vente', 800), ('00003', '00002', '00001', 1, '2019-01-10', 'Autre', 90)")
        Sql("INSERT INTO Recouvrements VALUES ('00001', '00001', '00001', '2019-03-01', 1000), ('00002', '00001', '00002', '2019-12-31', 500), ('00003', '00001', '00001', '2018-05-01', 300), ('00004', '00002', '00003', '2019-03-01', 90)")
        Sql("INSERT INTO Mondats_Budgetaires VALUES ('00001', '00001', '1', '2019-04-01', 700.5), ('00002', '00001', '2', '2018-02-01', 100), ('00003', '00002', '1', '2019-04-01', 55)")
        Sql("INSERT INTO Recettes_Horts_Budgetaires VALUES ('00001', '00001', '00001', '2019', 'Dons', '2019-05-01', 400), ('00002', '00001', '00001', '2018', 'Dons', '2018-05-01', 250), ('00003', '00001', '00002', '2019', 'Dons', '2019-05-01', 33)")
        Sql("INSERT INTO Depenses_Horts_Budgetaires VALUES ('00001', '00001', '2019', '2019-06-01', 150, '00001', '00001'), ('00002', '00001', '2018', '2018-06-01', 50, '00001', '00002'), ('00003', '00002', '2019', '2019-06-01', 11, '00001', '00003')")
        OuvrirPrincipale("00001", "00001", "2019")
        Executer(Sub()
                     Dim P = Principale
                     Assert.Equal({2, 2, 3, 3, 2, 3, 3}, {P.GridBudgets.Rows, P.GridDetailsBudgets.Rows, P.GridTitresPerceptionsEmis.Rows, P.GridRecouvrements.Rows, P.GridMondats.Rows, P.GridRecettesHortBudgetaires.Rows, P.GridDepensesHortsBudgetaires.Rows})
                     ' Budget: carry-over 300 - 100, collections 1000 + 500, orders 700.5, cents kept.
                     Assert.Equal({Chaine_Montant(200), Chaine_Montant(1500), Chaine_Montant("700.5"), Chaine_Montant("999.5")}, {P.EtiquetteReliquat.Text, P.EtiquetteRecette.Text, P.EtiquetteDepense.Text, P.EtiquetteSolde.Text})
                     ' Off budget: carry-over 250 - 50, revenue 400, expenses 150.
                     Assert.Equal({Chaine_Montant(200), Chaine_Montant(400), Chaine_Montant(150), Chaine_Montant(450)}, {P.EtiquetteReliquatHortBudget.Text, P.EtiquetteRecetteHortBudget.Text, P.EtiquetteDepenseHortBudget.Text, P.EtiquetteSoldeHortBudget.Text})
                     Dim Pages = P.CahierGestionEtablissement.TabPages
                     Assert.Equal("Budget: " & Chaine_Montant(5000), Pages(1).Text)
                     Assert.Equal("Titres Perceptions Emis(2)", Pages(2).Text)
                     Assert.Equal("Recouvrement: " & Chaine_Montant(1500 + 300 - 100), Pages(3).Text)
                     Assert.Equal("Mondats" & Chaine_Montant("700.5"), Pages(4).Text)
                     Assert.Equal("Recettes OHB: " & Chaine_Montant(250 - 50 + 400), Pages(6).Text)
                     Assert.Equal("Depenses OHB: " & Chaine_Montant(150), Pages(7).Text)
                 End Sub)
        Assert.Empty(Messages)
    End Sub
End Class
