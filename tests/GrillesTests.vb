' The lists of the program, drawn by the grid stand-in and filled by the modules.
Public Class GrillesTests
    Implements IDisposable

    Public Sub New()
        ' xUnit builds a new instance for each test and disposes it afterwards, so every test
        ' starts on the database NouvelleBase rebuilds and ends through ToutFermer.
        NouvelleBase()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ToutFermer()
    End Sub

    <Fact>
    Public Sub Un_module_remplit_une_grille_sous_son_entete()
        ' Two budgets of 2019, of which only the first has establishment 00001, so only it may
        ' pass the Like filter below.
        Sql("INSERT INTO Budgets VALUES ('00001', '00001', 2019, 1500, 1200), ('00002', '00002', 2019, 9, 9)")
        Dim Grille As New AxMSFlexGridLib.AxMSFlexGrid
        Redimonsionner_Grid_Pour_Tableau_Budgets(Grille)
        Afficher_Tableau_Budgets_Filtrer("Select * From Budgets Where ID_Etablissement Like '00001'", Grille)
        ' One header row plus the single matching budget gives 2 rows.
        Assert.Equal(2, Grille.Rows)
        Assert.Equal("Gestion:", Grille.TextMatrix(0, 2))
        Assert.Equal("00001", Grille.TextMatrix(1, 0))
        Assert.Equal(Chaine_Montant(1500), Grille.TextMatrix(1, 3))
        ' Row 2 lies past the last row and reading it throws, which proves the second budget was
        ' not added.
        Assert.ThrowsAny(Of Exception)(Function() Grille.TextMatrix(2, 0))
    End Sub

    <Fact>
    Public Sub Un_clic_sur_un_titre_affiche_ses_recouvrements()
        Sql("INSERT INTO Titres_Perceptions_Emis VALUES ('00001', '00001', '00001', 1, '2019-02-01', 'Loyer', 1000), ('00002', '00001', '00001', 2, '2019-02-02', 'Vente', 500)")
        Sql("INSERT INTO Recouvrements (Identification, ID_Etablissement, ID_TitrePerceptionEmis, DateRecouvrement, Montant) VALUES ('00001', '00001', '00002', '2019-03-01', 100), ('00002', '00001', '00002', '2019-04-01', 50)")
        OuvrirPrincipale("00001", "00001", "2019")
        Executer(Sub()
                     Dim F = Fenetres.FenetreGestionBudgetEtablissementsPublics
                     Cliquer(F.GridTitresPerceptionsEmis, 2)
                     Assert.Equal("00002", F.GridTitresPerceptionsEmis.TextMatrix(F.GridTitresPerceptionsEmis.Row, 0))
                     ' The header plus the two collections of title 00002 gives 3 rows, since
                     ' title 00001 has none.
                     Assert.Equal(3, F.GridRecouvrementsTitrePerceptionEmis.Rows)
                     Assert.Equal(Chaine_Montant(50), F.GridRecouvrementsTitrePerceptionEmis.TextMatrix(2, 5))
                 End Sub)
    End Sub
End Class
