''' <summary>
''' Reads, writes, shows and totals rows of the Details_Budgets table through ADO recordsets, and
''' feeds the results to grids, combo boxes and late-bound windows. The Ouvrir_ procedures reopen
''' three module-level recordsets on every call, and each caller opens, uses and closes its
''' recordset in one pass. Single-row work looks up by Identification through Ouvrir_Detail_Budget.
''' Lists and sums run a caller-built SQL string through Ouvrir_Tableau_Details_Budgets_Filtrer.
''' Charger_Un_Detail_Budget and Rechercher_Le_Detail_Budget_Court leave their results in the shared
''' fields DetailBudgetCharger and ID_EtablissementDetailBudgetCourt, and other procedures read
''' those fields right after calling them. The two Redimonsionner procedures lay out the columns or
''' rows that the Afficher procedures then fill.
''' </summary>
Module Operations_Sur_Tableau_Details_Budgets


    'Programme de chargé de manipuler la Table Details_Budgets de la BASE DE DONNEE
    '-------------------------------------------------------------------
    'Déclarations des variables et Types utilisés pour la gestion du Tableau Details_Budgets
    '-------------------------------------------------------------------

    'Declaration Tableau

    Structure DetailBudget
        ''' <summary>
        ''' One row of Details_Budgets, with a member for each of the nine columns this module reads
        ''' and writes; the Identification value is a five-digit string such as "00042" when
        ''' Ajouter_Un_Detail_Budget creates the row.
        ''' </summary>
        Dim Identification As String
        Dim ID_Budget As String
        Dim ID_Section As String
        Dim ID_Chapitre As String
        Dim ID_Article As String
        Dim Montant As Double
        Dim Type As String
        Dim AnneGestion As Integer
        Dim ID_Etablissement As String
    End Structure

    ''' <summary>
    ''' Shared output of Charger_Un_Detail_Budget; it is filled only when that call returns True,
    ''' and on a miss it keeps whatever row was loaded before, so read it only after a True result.
    ''' </summary>
    Public DetailBudgetCharger As DetailBudget

    ''' <summary>
    ''' Despite its name, holds the Identification (not the ID_Etablissement) of the row picked by
    ''' Rechercher_Le_Detail_Budget_Court, and Proposer_Un_Detail_Budget_Plus_Court passes it to
    ''' Charger_Un_Detail_Budget.
    ''' </summary>
    Public ID_EtablissementDetailBudgetCourt As String

    ''' <summary>
    ''' Whole-table recordset, used only by Ajouter_Un_Detail_Budget to count rows and append a new
    ''' one.
    ''' </summary>
    Public RecordsetDetailsBudgets As ADODB.Recordset
    ''' <summary>
    ''' Filtered recordset shared by the list, grid, search and sum procedures; each call to
    ''' Ouvrir_Tableau_Details_Budgets_Filtrer replaces it, so none of those procedures may run
    ''' while another is still walking it.
    ''' </summary>
    Public RecordsetDetailsBudgetsFiltrer As ADODB.Recordset
    ''' <summary>
    ''' Single-row recordset shared by every lookup by Identification; calling
    ''' Charger_Un_Detail_Budget while another procedure is iterating this recordset would replace
    ''' it under that loop.
    ''' </summary>
    Public RecordsetUnDetailBudget As ADODB.Recordset

    Structure MontantDetailsBudget
        ''' <summary>
        ''' Result of Montant_Details_Budget: Depense sums rows whose Type is 'Depense', Recette
        ''' sums all other rows for the same establishment and year.
        ''' </summary>
        Dim Depense As Double
        Dim Recette As Double
    End Structure

    'Ouvrir_Tableau_Details_Budgets()
    '-------------------------------------------------------------------
    Public Sub Ouvrir_Tableau_Details_Budgets()
        Dim Requette As String = "Select * From Details_Budgets"

        RecordsetDetailsBudgets = New ADODB.Recordset

        With RecordsetDetailsBudgets
            ' The connection string is assigned directly, so ADO opens a connection of its own for
            ' this recordset rather than sharing one.
            .ActiveConnection = Gestion_Bases_de_Donnees.ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            ' A client-side cursor makes ADO serve a static, fully fetched set even though
            ' adOpenDynamic is requested, which is what lets Ajouter_Un_Detail_Budget rely on
            ' RecordCount.
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(Requette)
        End With
    End Sub

    'Ouvrir_Tableau_Details_Budgets_Filtrer()
    '-------------------------------------------------------------------
    Public Sub Ouvrir_Tableau_Details_Budgets_Filtrer(ByVal RequetteFilter As String)

        ' The caller supplies the whole SQL text; the columns it selects must include every field
        ' the calling procedure later reads by name.
        RecordsetDetailsBudgetsFiltrer = New ADODB.Recordset

        With RecordsetDetailsBudgetsFiltrer
            .ActiveConnection = Gestion_Bases_de_Donnees.ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(RequetteFilter)
        End With
    End Sub

    'Ouvrir_Detail_Budget()
    '-------------------------------------------------------------------
    Public Sub Ouvrir_Detail_Budget(ByVal Identification As String)
        ' Quotes in the value are doubled so it stays inside the SQL literal, e.g. O'B becomes
        ' 'O''B'. No wildcard is appended, so a plain value matches exactly, but a % or _ in the
        ' input acts as a LIKE pattern and can match several rows.
        Dim Requette As String = "Select * From Details_Budgets WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"

        RecordsetUnDetailBudget = New ADODB.Recordset

        With RecordsetUnDetailBudget
            .ActiveConnection = Gestion_Bases_de_Donnees.ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(Requette)
        End With
    End Sub

    'Afficher_Tableau_Details_Budgets_Filtrer()
    '-------------------------------------------------------------------
    Public Sub Afficher_Tableau_Details_Budgets_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        ' Row counter starting at 0 so the first record lands in row 1, below the header row
        ' written by Redimonsionner_Grid_Pour_Tableau_Details_Budgets.
        Dim Ligne As Integer

        ' Column 5 holds the amount, aligned right-centre.
        MicrosoftFlexGrid.set_ColAlignment(5, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)

        ' RequetteFilter must select all nine columns read below by name, in any order, or the
        ' Fields lookup fails.
        Ouvrir_Tableau_Details_Budgets_Filtrer(RequetteFilter)

        If RecordsetDetailsBudgetsFiltrer.EOF Then

            ' With no match the grid keeps only its fixed header row, removing any rows left from
            ' an earlier display.
            MicrosoftFlexGrid.Rows = 1

        Else

            Do Until RecordsetDetailsBudgetsFiltrer.EOF = True
                Ligne = Ligne + 1
                ' Rows is set to the current count plus the header on every record, so a grid that
                ' held more rows before is cut down on the first pass and ends with exactly one
                ' row per record plus one.
                MicrosoftFlexGrid.Rows = Ligne + 1

                MicrosoftFlexGrid.set_TextMatrix(Ligne, 0, RecordsetDetailsBudgetsFiltrer.Fields("Identification").Value)
                MicrosoftFlexGrid.set_TextMatrix(Ligne, 1, RecordsetDetailsBudgetsFiltrer.Fields("ID_Budget").Value)
                MicrosoftFlexGrid.set_TextMatrix(Ligne, 2, RecordsetDetailsBudgetsFiltrer.Fields("ID_Section").Value)
                MicrosoftFlexGrid.set_TextMatrix(Ligne, 3, RecordsetDetailsBudgetsFiltrer.Fields("ID_Chapitre").Value)
                MicrosoftFlexGrid.set_TextMatrix(Ligne, 4, RecordsetDetailsBudgetsFiltrer.Fields("ID_Article").Value)
                ' Only the amount goes through Chaine_Montant before display; the other eight
                ' columns are written as raw field values.
                MicrosoftFlexGrid.set_TextMatrix(Ligne, 5, Modules_Substanse_Commune.Chaine_Montant(RecordsetDetailsBudgetsFiltrer.Fields("Montant").Value))
                MicrosoftFlexGrid.set_TextMatrix(Ligne, 6, RecordsetDetailsBudgetsFiltrer.Fields("Type").Value)
                MicrosoftFlexGrid.set_TextMatrix(Ligne, 7, RecordsetDetailsBudgetsFiltrer.Fields("AnneGestion").Value)
                MicrosoftFlexGrid.set_TextMatrix(Ligne, 8, RecordsetDetailsBudgetsFiltrer.Fields("ID_Etablissement").Value)

                RecordsetDetailsBudgetsFiltrer.MoveNext()
            Loop

        End If

        ' Closed here because Ouvrir_Tableau_Details_Budgets_Filtrer does not close the previous
        ' recordset before replacing it.
        RecordsetDetailsBudgetsFiltrer.Close()
    End Sub

    'Afficher_Detail_Detail_Budget_Sur_Grid()
    '-------------------------------------------------------------------
    Public Sub Afficher_Detail_Detail_Budget_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        ' Fills the vertical property grid laid out by
        ' Redimonsionner_Grid_Proprieter_Tableau_Details_Budgets, where row n of column 1 holds
        ' the value whose label sits in row n of column 0.
        Ouvrir_Detail_Budget(Identification)

        If RecordsetUnDetailBudget.EOF Then

            ' On a miss every value cell is blanked, so the grid must already have at least nine
            ' rows.
            MicrosoftFlexGrid.set_TextMatrix(0, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(1, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(2, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(3, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(4, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(5, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(6, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(7, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(8, 1, "")

        Else

            ' When the Identification pattern matches several rows, each pass overwrites the same
            ' nine cells, so the last matching row is what stays shown.
            Do Until RecordsetUnDetailBudget.EOF = True

                MicrosoftFlexGrid.set_TextMatrix(0, 1, RecordsetUnDetailBudget.Fields("Identification").Value)
                MicrosoftFlexGrid.set_TextMatrix(1, 1, RecordsetUnDetailBudget.Fields("ID_Budget").Value)
                MicrosoftFlexGrid.set_TextMatrix(2, 1, RecordsetUnDetailBudget.Fields("ID_Section").Value)
                MicrosoftFlexGrid.set_TextMatrix(3, 1, RecordsetUnDetailBudget.Fields("ID_Chapitre").Value)
                MicrosoftFlexGrid.set_TextMatrix(4, 1, RecordsetUnDetailBudget.Fields("ID_Article").Value)
                ' Unlike the list grid, the amount is shown here as the raw field value, not
                ' passed through Chaine_Montant.
                MicrosoftFlexGrid.set_TextMatrix(5, 1, RecordsetUnDetailBudget.Fields("Montant").Value)
                MicrosoftFlexGrid.set_TextMatrix(6, 1, RecordsetUnDetailBudget.Fields("Type").Value)
                MicrosoftFlexGrid.set_TextMatrix(7, 1, RecordsetUnDetailBudget.Fields("AnneGestion").Value)
                MicrosoftFlexGrid.set_TextMatrix(8, 1, RecordsetUnDetailBudget.Fields("ID_Etablissement").Value)

                RecordsetUnDetailBudget.MoveNext()
            Loop

        End If

        RecordsetUnDetailBudget.Close()
    End Sub

    'Redimonsionner_Grid_Pour_Tableau_Details_Budgets()
    '-------------------------------------------------------------------
    Public Sub Redimonsionner_Grid_Pour_Tableau_Details_Budgets(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        ' Nine columns in the same order that Afficher_Tableau_Details_Budgets_Filtrer writes into
        ' them.
        MicrosoftFlexGrid.Cols = 9

        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(0, 1, "ID_Budget:")
        MicrosoftFlexGrid.set_TextMatrix(0, 2, "ID_Section:")
        MicrosoftFlexGrid.set_TextMatrix(0, 3, "ID_Chapitre:")
        MicrosoftFlexGrid.set_TextMatrix(0, 4, "Article:")
        MicrosoftFlexGrid.set_TextMatrix(0, 5, "Montant:")
        MicrosoftFlexGrid.set_TextMatrix(0, 6, "Type:")
        MicrosoftFlexGrid.set_TextMatrix(0, 7, "Gestion:")
        MicrosoftFlexGrid.set_TextMatrix(0, 8, "ID_Etablissement:")

        ' A factor of 0 gives a width of 0 for columns 0 to 3, so they stay in the grid holding
        ' their values but take no room on screen.
        MicrosoftFlexGrid.set_ColWidth(0, MicrosoftFlexGrid.Width * 0 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(1, MicrosoftFlexGrid.Width * 0 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(2, MicrosoftFlexGrid.Width * 0 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(3, MicrosoftFlexGrid.Width * 0 / 100 * 14.3)
        ' Width is scaled by the percentage and then by 14.3 (14.6 for the later columns); for a
        ' grid Width of 1000, column 4 gets 1000*40/100*14.3 = 5720 and columns 5 to 7 get
        ' 1000*20/100*14.6 = 2920 each.
        MicrosoftFlexGrid.set_ColWidth(4, MicrosoftFlexGrid.Width * 40 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(5, MicrosoftFlexGrid.Width * 20 / 100 * 14.6)
        MicrosoftFlexGrid.set_ColWidth(6, MicrosoftFlexGrid.Width * 20 / 100 * 14.6)
        MicrosoftFlexGrid.set_ColWidth(7, MicrosoftFlexGrid.Width * 20 / 100 * 14.6)
        ' Column 8, ID_Etablissement, also gets width 0 like the first four columns.
        MicrosoftFlexGrid.set_ColWidth(8, MicrosoftFlexGrid.Width * 0 / 100 * 14.6)
    End Sub

    'Replace_Identificateur_Detail_Budget_Sur_Grid()
    '-------------------------------------------------------------------
    Public Sub Replace_Identificateur_Detail_Budget_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, ByVal IndexColone As Integer)
        ' Starts at 0 and is incremented before first use, so row 0 (the header) is never looked
        ' up.
        Dim Ligne As Integer
        Dim Fin As Boolean

        ' Row 1 is read before the end test, so the grid needs at least two rows; with Rows = 2
        ' exactly one row is processed and the loop stops.
        Do Until Fin = True
            Ligne = Ligne + 1

            ' Each cell in the chosen column is taken as a detail Identification; on a match the
            ' cell is replaced by that detail's ID_Budget, e.g. "00007" becomes the ID_Budget
            ' stored on row 00007, and on a miss the cell keeps its text.
            Select Case Charger_Un_Detail_Budget(MicrosoftFlexGrid.get_TextMatrix(Ligne, IndexColone))
                Case False
                    Fin = False
                Case True
                    MicrosoftFlexGrid.set_TextMatrix(Ligne, IndexColone, DetailBudgetCharger.ID_Budget)
            End Select

            ' The loop stops once the last row index, Rows - 1, has been handled.
            Select Case Ligne
                Case Is >= MicrosoftFlexGrid.Rows - 1
                    Fin = True
                Case Else
                    Fin = False
            End Select
        Loop
    End Sub

    'Redimonsionner_Grid_Proprieter_Tableau_Details_Budgets()
    '-------------------------------------------------------------------
    Public Sub Redimonsionner_Grid_Proprieter_Tableau_Details_Budgets(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        ' Two columns and nine rows: labels in column 0, values in column 1, one row for each
        ' field of DetailBudget.
        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 9

        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(1, 0, "ID_Budget:")
        MicrosoftFlexGrid.set_TextMatrix(2, 0, "ID_Section:")
        MicrosoftFlexGrid.set_TextMatrix(3, 0, "ID_Chapitre:")
        MicrosoftFlexGrid.set_TextMatrix(4, 0, "ID_Article:")
        MicrosoftFlexGrid.set_TextMatrix(5, 0, "Montant:")
        MicrosoftFlexGrid.set_TextMatrix(6, 0, "Type:")
        MicrosoftFlexGrid.set_TextMatrix(7, 0, "AnneGestion:")
        MicrosoftFlexGrid.set_TextMatrix(8, 0, "ID_Etablissement:")

        ' The label column gets 20 percent and the value column 80 percent of Width, each times
        ' 14.6; for Width 1000 that is 2920 and 11680.
        MicrosoftFlexGrid.set_ColWidth(0, MicrosoftFlexGrid.Width * 0.2 * 14.6)
        MicrosoftFlexGrid.set_ColWidth(1, MicrosoftFlexGrid.Width * 0.8 * 14.6)
    End Sub

    'Filtere_TABLEAU_Details_Budgets_Sur_Liste_Zone_Texte()
    '-------------------------------------------------------------------
    Public Sub Filtere_TABLEAU_Details_Budgets_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As ComboBox, ByVal ListeZoneTexteChamps As ComboBox, ByVal RequetteFilter As String)
        Dim Fin As Boolean
        Dim Compteur As Integer
        Dim Indice As Integer

        ' Both combo boxes are cleared from the last index down to 0; the same index is removed
        ' from each, so both lists must hold the same number of items, or RemoveAt fails on the
        ' shorter one.
        If ListeZoneTexteID_Champs.Items.Count = 0 Then

        Else
            Indice = 0
            Indice = ListeZoneTexteID_Champs.Items.Count - 1

            Do Until Fin = True
                ListeZoneTexteID_Champs.Items.RemoveAt(Indice)
                ListeZoneTexteChamps.Items.RemoveAt(Indice)
                Indice = Indice - 1

                Select Case Indice
                    Case Is < 0
                        Fin = True
                    Case Else
                        Fin = False
                End Select
            Loop
        End If

        ' RequetteFilter must select Identification and ID_Etablissement, which are read by name
        ' below.
        Ouvrir_Tableau_Details_Budgets_Filtrer(RequetteFilter)

        If RecordsetDetailsBudgetsFiltrer.EOF Then

        Else
            ' The two lists are filled in step, so index i in the first list is always the
            ' Identification of the row whose ID_Etablissement sits at index i in the second list;
            ' Synchroniser_Listes_Zone_de_Texte_Details_Budgets relies on this pairing.
            Do Until RecordsetDetailsBudgetsFiltrer.EOF = True
                Compteur = Compteur + 1
                ListeZoneTexteID_Champs.Items.Add(RecordsetDetailsBudgetsFiltrer.Fields("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetDetailsBudgetsFiltrer.Fields("ID_Etablissement").Value)
                RecordsetDetailsBudgetsFiltrer.MoveNext()
            Loop
        End If

        RecordsetDetailsBudgetsFiltrer.Close()
    End Sub

    'Initialisation_Un_Detail_Budget()
    '-------------------------------------------------------------------
    Public Sub Initialisation_Un_Detail_Budget_Selectionner(ByVal FenetreSelectionner)
        ' The window is late bound (the parameter has no declared type), so each label name is
        ' resolved at run time, and a window lacking one of these members raises an error at that
        ' line.
        FenetreSelectionner.EtiquetteID_ID_Etablissement.Text = ""
        FenetreSelectionner.EtiquetteID_Budget.Text = ""
        FenetreSelectionner.EtiquetteID_Section.Text = ""
        FenetreSelectionner.EtiquetteID_Chapitre.Text = ""
        FenetreSelectionner.EtiquetteID_Article.Text = ""
        FenetreSelectionner.EtiquetteMontant.Text = ""
        FenetreSelectionner.EtiquetteType.Text = ""
        FenetreSelectionner.EtiquetteAnneGestion.Text = ""
        FenetreSelectionner.EtiquetteID_Etablissement.Text = ""
    End Sub

    'Proposer_Un_Detail_Budget_Plus_Court()
    '-------------------------------------------------------------------
    Public Sub Proposer_Un_Detail_Budget_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)

        ' Behaves like autocomplete: finds the row whose ID_Etablissement is the shortest one
        ' starting with Texte, then fills the window from it and selects the part the user has not
        ' typed.
        If Rechercher_Le_Detail_Budget_Court(Texte) = False Then

            ' When no row starts with Texte, only the identification label is changed, to "00000",
            ' and the other labels keep their earlier text.
            Fenetre.EtiquetteID_ID_Etablissement.Text = "00000" ' Inialisation par zero si aucun enregistrement trouvé

        Else
            ' Loads by the Identification left in ID_EtablissementDetailBudgetCourt, so
            ' DetailBudgetCharger holds the proposed row for the lines below.
            Charger_Un_Detail_Budget(ID_EtablissementDetailBudgetCourt)

            Fenetre.EtiquetteID_ID_Etablissement.Text = DetailBudgetCharger.Identification
            Fenetre.EtiquetteID_Budget.Text = DetailBudgetCharger.ID_Budget
            Fenetre.EtiquetteID_Section.Text = DetailBudgetCharger.ID_Section
            Fenetre.EtiquetteID_Chapitre.Text = DetailBudgetCharger.ID_Chapitre
            Fenetre.EtiquetteID_Article.Text = DetailBudgetCharger.ID_Article
            Fenetre.EtiquetteMontant.Text = DetailBudgetCharger.Montant
            Fenetre.EtiquetteType.Text = DetailBudgetCharger.Type
            Fenetre.EtiquetteAnneGestion.Text = DetailBudgetCharger.AnneGestion

            Fenetre.ZoneTexteID_Etablissement.Text = DetailBudgetCharger.ID_Etablissement
            ' Selects the completed tail so further typing replaces it: typed "AB" completed to
            ' "ABCD" gives SelectionStart 2 and SelectionLength 4 - 2 = 2.
            Fenetre.ZoneTexteID_Etablissement.SelectionStart = Len(Texte)
            Fenetre.ZoneTexteID_Etablissement.SelectionLength = Len(Fenetre.ZoneTexteID_Etablissement.Text) - Len(Texte)

        End If
    End Sub

    'Synchroniser_Listes_Zone_de_Texte_Details_Budgets()
    '-------------------------------------------------------------------
    Public Sub Synchroniser_Listes_Zone_de_Texte_Details_Budgets(ByVal ListeZoneTexteIDentificateur As ComboBox, ByVal ListeZoneTexteChamp As ComboBox, ByVal EtiquetteIdentification As Label, ByVal EtiquetteChamp As Label)

        ' The field list drives the identifier list by index, so this holds only while both lists
        ' were filled in step, as Filtere_TABLEAU_Details_Budgets_Sur_Liste_Zone_Texte does.
        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem

    End Sub

    'Ajouter_Un_Detail_Budget()
    '-------------------------------------------------------------------
    'Permert d'ajouter un detail_budget dans la liste Details_Budgets
    'Renvoi False en cas d'échec d'addition du Detail_Budget.

    'Renvoi True lorsque l'ajoue dans la liste des Details_Budgets a réussi.
    '-------------------------------------------------------------------

    Public Function Ajouter_Un_Detail_Budget(ByVal Le_DetailBudget As DetailBudget) As Boolean
        ' Long holds the next number before it is formatted as a five-digit string.
        Dim NewIdentification As Long

        ' Opens the whole table, both to count its rows and to append the new row through the same
        ' recordset.
        Ouvrir_Tableau_Details_Budgets() 'Charger la liste des Details_Budgets

        If RecordsetDetailsBudgets.EOF = False Then

            RecordsetDetailsBudgets.MoveLast()
            ' The new number is the row count plus one, e.g. 41 rows give 42, formatted below as
            ' "00042"; an empty table gives 1, i.e. "00001".
            NewIdentification = RecordsetDetailsBudgets.RecordCount + 1

        ElseIf RecordsetDetailsBudgets.EOF = True Then

            NewIdentification = 1

        End If

        ' Le_DetailBudget is a structure passed ByVal, so this Identification is set on the local
        ' copy only and the caller's value does not change.
        Le_DetailBudget.Identification = Format(NewIdentification, "00000")


        RecordsetDetailsBudgets.AddNew()

        RecordsetDetailsBudgets.Fields("Identification").Value = Le_DetailBudget.Identification
        RecordsetDetailsBudgets.Fields("ID_Budget").Value = Le_DetailBudget.ID_Budget
        RecordsetDetailsBudgets.Fields("ID_Section").Value = Le_DetailBudget.ID_Section
        RecordsetDetailsBudgets.Fields("ID_Chapitre").Value = Le_DetailBudget.ID_Chapitre
        RecordsetDetailsBudgets.Fields("ID_Article").Value = Le_DetailBudget.ID_Article
        RecordsetDetailsBudgets.Fields("Montant").Value = Le_DetailBudget.Montant
        RecordsetDetailsBudgets.Fields("Type").Value = Le_DetailBudget.Type
        RecordsetDetailsBudgets.Fields("AnneGestion").Value = Le_DetailBudget.AnneGestion
        RecordsetDetailsBudgets.Fields("ID_Etablissement").Value = Le_DetailBudget.ID_Etablissement

        ' Update writes the new row to the database; if it fails, the error is raised from here
        ' and True is not returned.
        RecordsetDetailsBudgets.Update()

        RecordsetDetailsBudgets.Close()

        Return True

    End Function

    'Modifier_Un_Detail_Budget() 
    '-------------------------------------------------------------------
    'Permert de modifier un detail_budget dans la liste Details_Budgets
    'Renvoi false Si le Detail_Budget à modifier n'a pas été trouvé
    'Renvoi true si: Le Detail_Budget à modifier a été trouvé et la modifiaction a abouti.
    '-------------------------------------------------------------------

    Public Function Modifier_Un_Detail_Budget(ByVal Le_DetailBudget As DetailBudget) As Boolean

        ' Finds the row to change by the Identification carried in the structure itself, so that
        ' member must already hold an existing value such as "00042".
        Ouvrir_Detail_Budget(Le_DetailBudget.Identification)

        If RecordsetUnDetailBudget.EOF Then

            Modifier_Un_Detail_Budget = False

        Else

            ' Identification is written back with the value it was found by, so the row keeps its
            ' key while every other column is replaced.
            RecordsetUnDetailBudget.Fields("Identification").Value = Le_DetailBudget.Identification
            RecordsetUnDetailBudget.Fields("ID_Budget").Value = Le_DetailBudget.ID_Budget
            RecordsetUnDetailBudget.Fields("ID_Section").Value = Le_DetailBudget.ID_Section
            RecordsetUnDetailBudget.Fields("ID_Chapitre").Value = Le_DetailBudget.ID_Chapitre
            RecordsetUnDetailBudget.Fields("ID_Article").Value = Le_DetailBudget.ID_Article
            RecordsetUnDetailBudget.Fields("Montant").Value = Le_DetailBudget.Montant
            RecordsetUnDetailBudget.Fields("Type").Value = Le_DetailBudget.Type
            RecordsetUnDetailBudget.Fields("AnneGestion").Value = Le_DetailBudget.AnneGestion
            RecordsetUnDetailBudget.Fields("ID_Etablissement").Value = Le_DetailBudget.ID_Etablissement
            RecordsetUnDetailBudget.Update()

            Modifier_Un_Detail_Budget = True

        End If

        ' Closed on both paths, so the shared single-row recordset is always released before
        ' returning.
        RecordsetUnDetailBudget.Close()

    End Function

    'Charger_Un_Detail_Budget()
    '-------------------------------------------------------------------
    'Permert de charger un detail_budget dans la liste Details_Budgets
    'Renvoi false Si le Detail_Budget à charger n'a pas été trouvé
    'Renvoi true si:Le Detail_Budget à charger a été trouvé et le rechargement à abouti.
    '-------------------------------------------------------------------

    Public Function Charger_Un_Detail_Budget(ByVal Identification As String) As Boolean

        ' Looks up by Identification and copies all nine columns into the shared
        ' DetailBudgetCharger.
        Ouvrir_Detail_Budget(Identification)

        If RecordsetUnDetailBudget.EOF Then

            Charger_Un_Detail_Budget = False

        Else

            ' Values are assigned with implicit conversion, e.g. Montant to Double and AnneGestion
            ' to Integer, so a Null column raises an error here.
            DetailBudgetCharger.Identification = RecordsetUnDetailBudget.Fields("Identification").Value
            DetailBudgetCharger.ID_Budget = RecordsetUnDetailBudget.Fields("ID_Budget").Value
            DetailBudgetCharger.ID_Section = RecordsetUnDetailBudget.Fields("ID_Section").Value
            DetailBudgetCharger.ID_Chapitre = RecordsetUnDetailBudget.Fields("ID_Chapitre").Value
            DetailBudgetCharger.ID_Article = RecordsetUnDetailBudget.Fields("ID_Article").Value
            DetailBudgetCharger.Montant = RecordsetUnDetailBudget.Fields("Montant").Value
            DetailBudgetCharger.Type = RecordsetUnDetailBudget.Fields("Type").Value
            DetailBudgetCharger.AnneGestion = RecordsetUnDetailBudget.Fields("AnneGestion").Value
            DetailBudgetCharger.ID_Etablissement = RecordsetUnDetailBudget.Fields("ID_Etablissement").Value

            Charger_Un_Detail_Budget = True

        End If

        RecordsetUnDetailBudget.Close()

    End Function


    'Charger_Un_Detail_Budget_A_Modifier()
    '-------------------------------------------------------------------
    'Permert de Charger un detail_budget à modifier dans la liste Details_Budgets
    'Renvoi false Si le Detail_Budget à charger n'a pas été trouvé
    'Renvoi true si: Le Detail_Budget à charger a été trouvé et le rechargement à abouti.
    '-------------------------------------------------------------------
    Public Function Charger_Un_Detail_Budget_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean

        ' Fills the add/modify window used for editing the amount: every other field goes to a
        ' label, while the amount goes to ZoneTexteMontant so it can be edited.
        Ouvrir_Detail_Budget(Identification)

        If RecordsetUnDetailBudget.EOF Then
            ' On a miss the identification label shows "00000" and the other fields are emptied;
            ' the recordset is closed before each Return, since neither path reaches a common
            ' Close.
            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Budget.Text = ""
            FenetreAjouterModifier.EtiquetteID_Section.Text = ""
            FenetreAjouterModifier.EtiquetteID_Chapitre.Text = ""
            FenetreAjouterModifier.EtiquetteID_Article.Text = ""
            FenetreAjouterModifier.ZoneTexteMontant.Text = ""
            FenetreAjouterModifier.EtiquetteAnneGestion.Text = ""
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""


            RecordsetUnDetailBudget.Close()

            Return False
        Else
            FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUnDetailBudget.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Budget.Text = RecordsetUnDetailBudget.Fields("ID_Budget").Value
            FenetreAjouterModifier.EtiquetteID_Section.Text = RecordsetUnDetailBudget.Fields("ID_Section").Value
            FenetreAjouterModifier.EtiquetteID_Chapitre.Text = RecordsetUnDetailBudget.Fields("ID_Chapitre").Value
            FenetreAjouterModifier.EtiquetteID_Article.Text = RecordsetUnDetailBudget.Fields("ID_Article").Value
            FenetreAjouterModifier.ZoneTexteMontant.Text = RecordsetUnDetailBudget.Fields("Montant").Value
            ' Type is not written in this procedure; the Mixte variant below also fills it,
            ' through a combo box.
            FenetreAjouterModifier.EtiquetteAnneGestion.Text = RecordsetUnDetailBudget.Fields("AnneGestion").Value
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUnDetailBudget.Fields("ID_Etablissement").Value

            RecordsetUnDetailBudget.Close()


            Return True
        End If
    End Function

    'Charger_Un_Detail_Budget_A_Modifier_Mixte()
    '-------------------------------------------------------------------
    'Permert de Charger un detail_budget à modifier dans la liste Details_Budgets
    'Renvoi false Si le Detail_Budget à charger n'a pas été trouvé
    'Renvoi true si: Le Detail_Budget à charger a été trouvé et le rechargement à abouti.
    '-------------------------------------------------------------------
    Public Function Charger_Un_Detail_Budget_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean

        ' Same lookup as Charger_Un_Detail_Budget_A_Modifier, but for a window where Type and
        ' AnneGestion are editable controls, and where the identification goes to
        ' EtiquetteID_ID_Etablissement.
        Ouvrir_Detail_Budget(Identification)

        If RecordsetUnDetailBudget.EOF Then
            FenetreAjouterModifier.EtiquetteID_ID_Etablissement.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Budget.Text = ""
            FenetreAjouterModifier.EtiquetteID_Section.Text = ""
            FenetreAjouterModifier.EtiquetteID_Chapitre.Text = ""
            FenetreAjouterModifier.EtiquetteID_Article.Text = ""
            FenetreAjouterModifier.ZoneTexteMontant.Text = ""
            FenetreAjouterModifier.ListeZoneTexteType.Text = ""
            FenetreAjouterModifier.ZoneTexteAnneGestion.Text = ""
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""

            RecordsetUnDetailBudget.Close()

            Return False
        Else
            FenetreAjouterModifier.EtiquetteID_ID_Etablissement.Text = RecordsetUnDetailBudget.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Budget.Text = RecordsetUnDetailBudget.Fields("ID_Budget").Value
            FenetreAjouterModifier.EtiquetteID_Section.Text = RecordsetUnDetailBudget.Fields("ID_Section").Value
            FenetreAjouterModifier.EtiquetteID_Chapitre.Text = RecordsetUnDetailBudget.Fields("ID_Chapitre").Value
            FenetreAjouterModifier.EtiquetteID_Article.Text = RecordsetUnDetailBudget.Fields("ID_Article").Value
            FenetreAjouterModifier.ZoneTexteMontant.Text = RecordsetUnDetailBudget.Fields("Montant").Value
            ' Setting the combo box Text shows the stored Type even when it is not one of the list
            ' items.
            FenetreAjouterModifier.ListeZoneTexteType.Text = RecordsetUnDetailBudget.Fields("Type").Value
            FenetreAjouterModifier.ZoneTexteAnneGestion.Text = RecordsetUnDetailBudget.Fields("AnneGestion").Value
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUnDetailBudget.Fields("ID_Etablissement").Value

            RecordsetUnDetailBudget.Close()

            Return True
        End If
    End Function

    'Selection_Un_Detail_Budget()
    '-------------------------------------------------------------------
    'Cette fonction permet de charger un detail_budget à selectionner dans la liste Details_Budgets
    'et le retourne en resultat
    'Renvoi false si le Detail_Budget à selectionner n'a pas été trouvé.

    'Renvoi true si le Detail_Budget à selectionner a été trouvé et retourné en resultat.
    '-------------------------------------------------------------------

    Public Function Selection_Un_Detail_Budget(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean

        ' Fills a read-only selection window; a miss shows "." in every label, so an unknown
        ' Identification is visible on screen, unlike the blank labels left by
        ' Initialisation_Un_Detail_Budget_Selectionner.
        Ouvrir_Detail_Budget(Identification)

        If RecordsetUnDetailBudget.EOF Then

            FenetreSelectionner.EtiquetteID_ID_Etablissement.Text = "."
            FenetreSelectionner.EtiquetteID_Budget.Text = "."
            FenetreSelectionner.EtiquetteID_Section.Text = "."
            FenetreSelectionner.EtiquetteID_Chapitre.Text = "."
            FenetreSelectionner.EtiquetteID_Article.Text = "."
            FenetreSelectionner.EtiquetteMontant.Text = "."
            FenetreSelectionner.EtiquetteType.Text = "."
            FenetreSelectionner.EtiquetteAnneGestion.Text = "."
            FenetreSelectionner.EtiquetteID_Etablissement.Text = "."

            Selection_Un_Detail_Budget = False
        Else

            ' The Identification goes into EtiquetteID_ID_Etablissement, and ID_Etablissement into
            ' its own label further down.
            FenetreSelectionner.EtiquetteID_ID_Etablissement.Text = RecordsetUnDetailBudget.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Budget.Text = RecordsetUnDetailBudget.Fields("ID_Budget").Value
            FenetreSelectionner.EtiquetteID_Section.Text = RecordsetUnDetailBudget.Fields("ID_Section").Value
            FenetreSelectionner.EtiquetteID_Chapitre.Text = RecordsetUnDetailBudget.Fields("ID_Chapitre").Value
            FenetreSelectionner.EtiquetteID_Article.Text = RecordsetUnDetailBudget.Fields("ID_Article").Value
            FenetreSelectionner.EtiquetteMontant.Text = RecordsetUnDetailBudget.Fields("Montant").Value
            FenetreSelectionner.EtiquetteType.Text = RecordsetUnDetailBudget.Fields("Type").Value
            FenetreSelectionner.EtiquetteAnneGestion.Text = RecordsetUnDetailBudget.Fields("AnneGestion").Value
            FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUnDetailBudget.Fields("ID_Etablissement").Value

            Selection_Un_Detail_Budget = True

        End If


        RecordsetUnDetailBudget.Close()

    End Function

    'Selection_Un_Detail_Budget_Mixte()
    '-------------------------------------------------------------------
    'Cette fonction permet de charger un detail_budget à selectionner dans la liste Details_Budgets
    'et le retourne en resultat
    'Renvoi false si le Detail_Budget à selectionner n'a pas été trouvé.

    'Renvoi true si le Detail_Budget à selectionner a été trouvé et retourné en resultat.
    '-------------------------------------------------------------------

    Public Function Selection_Un_Detail_Budget_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean

        ' Same body as Selection_Un_Detail_Budget, taking a window of the same late-bound label
        ' names.
        Ouvrir_Detail_Budget(Identification)

        If RecordsetUnDetailBudget.EOF Then

            FenetreSelectionner.EtiquetteID_ID_Etablissement.Text = "."
            FenetreSelectionner.EtiquetteID_Budget.Text = "."
            FenetreSelectionner.EtiquetteID_Section.Text = "."
            FenetreSelectionner.EtiquetteID_Chapitre.Text = "."
            FenetreSelectionner.EtiquetteID_Article.Text = "."
            FenetreSelectionner.EtiquetteMontant.Text = "."
            FenetreSelectionner.EtiquetteType.Text = "."
            FenetreSelectionner.EtiquetteAnneGestion.Text = "."
            FenetreSelectionner.EtiquetteID_Etablissement.Text = "."

            Selection_Un_Detail_Budget_Mixte = False
        Else

            FenetreSelectionner.EtiquetteID_ID_Etablissement.Text = RecordsetUnDetailBudget.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Budget.Text = RecordsetUnDetailBudget.Fields("ID_Budget").Value
            FenetreSelectionner.EtiquetteID_Section.Text = RecordsetUnDetailBudget.Fields("ID_Section").Value
            FenetreSelectionner.EtiquetteID_Chapitre.Text = RecordsetUnDetailBudget.Fields("ID_Chapitre").Value
            FenetreSelectionner.EtiquetteID_Article.Text = RecordsetUnDetailBudget.Fields("ID_Article").Value
            FenetreSelectionner.EtiquetteMontant.Text = RecordsetUnDetailBudget.Fields("Montant").Value
            FenetreSelectionner.EtiquetteType.Text = RecordsetUnDetailBudget.Fields("Type").Value
            FenetreSelectionner.EtiquetteAnneGestion.Text = RecordsetUnDetailBudget.Fields("AnneGestion").Value
            FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUnDetailBudget.Fields("ID_Etablissement").Value

            Selection_Un_Detail_Budget_Mixte = True

        End If


        ' Closed after either branch, so the shared single-row recordset never stays open after
        ' this call.
        RecordsetUnDetailBudget.Close()

    End Function

    'Rechercher_Le_Detail_Budget_Court()
    '-------------------------------------------------------------------
    'Cette fonction permet de retourner l'identidiant du detail_budget dont la designation est la plus proche à celle passée en parametre
    'Renvoi false si aucun identifiant proche n'a été trouvé.

    'Renvoi true si l'identifiant proche a été retouné en resultat.
    '-------------------------------------------------------------------

    Public Function Rechercher_Le_Detail_Budget_Court(ByVal TexteaChercher As String) As Boolean
        Dim Requette As String
        Dim IdDetailBudgetProposer As String
        Dim LengeurCourteIdDetailBudget As Integer

        ' The % after the escaped text makes this a prefix search on ID_Etablissement, e.g. "AB"
        ' matches "AB", "ABC" and "ABD".
        Requette = "Select * From Details_Budgets Where ID_Etablissement Like '" & Replace(TexteaChercher, "'", "''") & "%'"

        Ouvrir_Tableau_Details_Budgets_Filtrer(Requette)

        If RecordsetDetailsBudgetsFiltrer.EOF Then

            Rechercher_Le_Detail_Budget_Court = False

        Else
            IdDetailBudgetProposer = ""

            Do Until RecordsetDetailsBudgetsFiltrer.EOF = True
                Dim LengeurDetailBudget As Integer = Len(RecordsetDetailsBudgetsFiltrer.Fields("ID_Etablissement").Value)

                ' LengeurCourteIdDetailBudget starts at 0, so the first record always takes this
                ' branch and becomes the current best.
                Select Case LengeurCourteIdDetailBudget

                    Case Is <= 0
                        LengeurCourteIdDetailBudget = LengeurDetailBudget
                        IdDetailBudgetProposer = RecordsetDetailsBudgetsFiltrer.Fields("Identification").Value

                End Select

                ' Only a strictly shorter ID_Etablissement replaces the best, so on equal lengths
                ' the first row read wins. E.g. "ABC"(00001), "AB"(00002), "ABD"(00003) give 3
                ' then 2, so the final choice is 00002.
                Select Case LengeurDetailBudget

                    Case Is = LengeurCourteIdDetailBudget

                    Case Is < LengeurCourteIdDetailBudget
                        IdDetailBudgetProposer = RecordsetDetailsBudgetsFiltrer.Fields("Identification").Value
                        LengeurCourteIdDetailBudget = Len(RecordsetDetailsBudgetsFiltrer.Fields("ID_Etablissement").Value)

                    Case Is > LengeurCourteIdDetailBudget

                End Select

                RecordsetDetailsBudgetsFiltrer.MoveNext()

            Loop

            ' The Identification of the shortest match is stored in the shared field, where
            ' Proposer_Un_Detail_Budget_Plus_Court picks it up.
            ID_EtablissementDetailBudgetCourt = IdDetailBudgetProposer
            Rechercher_Le_Detail_Budget_Court = True

        End If

        ' Closed on both the found and the not-found path.
        RecordsetDetailsBudgetsFiltrer.Close()
    End Function


    'Montant_Details_Budget()
    '-------------------------------------------------------------------
    'Cette fonction permet de retourner en resultat une structure MontantDetailsBudget contenant :
    '-Depense: la somme des montants des details_budgets de Depense d'un etablisssement donné pendant une année donnée
    '-Recette: la somme des montants des details_budgets de Recette  d'un etablisssement donné pendant une année donnée

    '-------------------------------------------------------------------

    Public Function Montant_Details_Budget(ByVal Id_Etablissement As String, ByVal AnneExercice As Integer) As MontantDetailsBudget
        Dim Requette As String

        ' The function name serves as the result variable, and both totals start at 0 before the
        ' queries run.
        Montant_Details_Budget.Depense = 0

        Montant_Details_Budget.Recette = 0

        'Somme Tout les Details_Budgets de Type Depense

        Requette = "Select Sum(Montant) as DepenseSizer From Details_Budgets where ID_Etablissement Like '" & Replace(Id_Etablissement, "'", "''") & "' And AnneGestion =" & AnneExercice & " And Type Like'Depense'"

        Ouvrir_Tableau_Details_Budgets_Filtrer(Requette)


        ' SUM over no matching rows still returns one row, with a Null value, so IsDBNull catches
        ' the "nothing spent" case and keeps the total at 0.
        If IsDBNull(RecordsetDetailsBudgetsFiltrer.Fields("DepenseSizer").Value) Then

            Montant_Details_Budget.Depense = 0

        Else

            ' E.g. Depense rows of 100 and 50 for this establishment and year give 150 here.
            Montant_Details_Budget.Depense = RecordsetDetailsBudgetsFiltrer.Fields("DepenseSizer").Value

        End If

        RecordsetDetailsBudgetsFiltrer.Close()

        'Somme Tout les Details_Budgets de Type Recette

        Requette = "Select Sum(Montant) as RecetteSizer From Details_Budgets where ID_Etablissement Like '" & Replace(Id_Etablissement, "'", "''") & "' And AnneGestion =" & AnneExercice & " and Type Not Like 'Depense'"

        ' The second query takes every row whose Type is not 'Depense', so any other Type value,
        ' not only 'Recette', is counted in Recette.
        Ouvrir_Tableau_Details_Budgets_Filtrer(Requette)


        ' Same Null check as above: with no non-Depense rows for that establishment and year,
        ' Recette stays 0.
        If IsDBNull(RecordsetDetailsBudgetsFiltrer.Fields("RecetteSizer").Value) Then

            Montant_Details_Budget.Recette = 0

        Else

            Montant_Details_Budget.Recette = RecordsetDetailsBudgetsFiltrer.Fields("RecetteSizer").Value

        End If

        RecordsetDetailsBudgetsFiltrer.Close()

    End Function

    'Montant_Details_Dugetaire_D_Un_Article()
    '-------------------------------------------------------------------
    'Cette fonction permet de retourner en resultat la somme des montants des details_budgets d'un etablisssement donné pendant une année donnée
    'pour un compte artcle precis
    '-------------------------------------------------------------------

    Public Function Montant_Details_Dugetaire_D_Un_Article(ByVal Id_Etablissement As String, ByVal AnneExercice As Integer, ByVal ID_Article As String) As Double
        Dim Requette As String

        ' The year is inserted as an unquoted number, while the establishment and article are
        ' escaped string literals.
        Montant_Details_Dugetaire_D_Un_Article = 0


        ' No Type filter is applied, so Depense and Recette rows of that article are summed
        ' together.
        Requette = "Select Sum(Montant) as TotalArticleBudgetaire From Details_Budgets where ID_Etablissement Like '" & Replace(Id_Etablissement, "'", "''") & "' And AnneGestion =" & AnneExercice & " And ID_Article Like'" & Replace(ID_Article, "'", "''") & "'"

        Ouvrir_Tableau_Details_Budgets_Filtrer(Requette)


        ' A SUM with no matching rows returns Null, which is turned into 0 here instead of raising
        ' a conversion error.
        If IsDBNull(RecordsetDetailsBudgetsFiltrer.Fields("TotalArticleBudgetaire").Value) Then

            Montant_Details_Dugetaire_D_Un_Article = 0

        Else

            Montant_Details_Dugetaire_D_Un_Article = RecordsetDetailsBudgetsFiltrer.Fields("TotalArticleBudgetaire").Value

        End If

        RecordsetDetailsBudgetsFiltrer.Close()

    End Function

End Module
