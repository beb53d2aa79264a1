''' <summary>
''' Keeps the Budgets table in step with WinForms screens through ADO recordsets: it lists, filters,
''' loads, adds, updates and totals budgets, and writes the results into FlexGrid controls, combo
''' boxes and labels. Each reader opens one of three module-level recordsets through an Ouvrir_
''' helper, walks it, then closes it, so a helper's recordset is only valid until the next call
''' reuses it. Single-budget lookups share RecordsetUnBudget and leave their result in
''' BudgetCharger, while the prefix search leaves the shortest match in BudgetCourt for
''' Proposer_Un_Budget_Plus_Court to load. Forms passed as Object are late-bound, so the named label
''' and text box members must exist at run time.
''' </summary>
Module Operations_Sur_Tableau_Budgets

    ''' <summary>
    ''' Full-table recordset, opened by Ouvrir_Tableau_Budgets and used only by Ajouter_Un_Budget to
    ''' append a row.
    ''' </summary>
    Public RecordsetBudgets As ADODB.Recordset
    ''' <summary>
    ''' Shared by every query built from caller SQL (grid fill, combo fill, prefix search, sums);
    ''' each open replaces the previous instance, so these calls must not overlap.
    ''' </summary>
    Public RecordsetBudgetsFiltrer As ADODB.Recordset
    ''' <summary>
    ''' Holds the rows matching one identification; opened by Ouvrir_Budget and closed by whichever
    ''' method called it.
    ''' </summary>
    Public RecordsetUnBudget As ADODB.Recordset
    ''' <summary>
    ''' Last budget read by Charger_Un_Budget; it keeps its old values when a lookup fails, so read
    ''' it only after a True return.
    ''' </summary>
    Public BudgetCharger As Budget
    ''' <summary>
    ''' Identification found by Rechercher_Le_Budget_Court, read afterwards by
    ''' Proposer_Un_Budget_Plus_Court.
    ''' </summary>
    Public BudgetCourt As String

    ''' <summary>
    ''' In-memory copy of one Budgets row; each field matches a column of the same name read and
    ''' written below.
    ''' </summary>
    Public Structure Budget
        Public Identification As String
        Public ID_Etablissement As String
        Public AnneeGestion As Integer
        Public MontantGlobalDepense As Double
        Public MontantGlobalRecette As Double
    End Structure
    ''' <summary>
    ''' Opens every row of Budgets for editing; the caller must close RecordsetBudgets when done.
    ''' </summary>
    Public Sub Ouvrir_Tableau_Budgets()
        Dim query As String
        query = "Select * From Budgets"
        RecordsetBudgets = New ADODB.Recordset
        With RecordsetBudgets
            .ActiveConnection = ChaineDeConnexion
            ' Cursor type 2 and lock type 3 are ADO's dynamic cursor and optimistic locking; with
            ' the client cursor location set next, ADO brings the rows to the client, which is
            ' what lets RecordCount and MoveLast in Ajouter_Un_Budget work.
            .CursorType = 2
            .LockType = 3
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(query)
        End With
    End Sub
    ''' <summary>
    ''' Runs any complete SQL statement given by the caller into RecordsetBudgetsFiltrer with the
    ''' same cursor settings; the caller owns closing it.
    ''' </summary>
    Public Sub Ouvrir_Tableau_Budgets_Filtrer(ByVal RequetteFilter As String)
        RecordsetBudgetsFiltrer = New ADODB.Recordset
        With RecordsetBudgetsFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = 2
            .LockType = 3
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(RequetteFilter)
        End With
    End Sub
    Public Sub Ouvrir_Budget(ByVal Identification As String)
        Dim query As String
        ' Single quotes are doubled so the identification can sit inside the SQL string literal;
        ' without a % the Like compares against the whole value.
        query = "Select * From Budgets WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"
        RecordsetUnBudget = New ADODB.Recordset
        With RecordsetUnBudget
            .ActiveConnection = ChaineDeConnexion
            .CursorType = 2
            .LockType = 3
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(query)
        End With
    End Sub
    ''' <summary>
    ''' Fills a list grid from a SQL filter: row 0 stays for headers and each record takes the next
    ''' row. With three records Rows ends at 4; with none it drops to 1, leaving only the header
    ''' row.
    ''' </summary>
    Public Sub Afficher_Tableau_Budgets_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim i As Integer
        ' *****************Remplir  FlexGrid *******************
        Ouvrir_Tableau_Budgets_Filtrer(RequetteFilter)
        ' An empty result must still shrink the grid, otherwise rows from a previous fill would
        ' stay visible.
        If RecordsetBudgetsFiltrer.EOF Then
            MicrosoftFlexGrid.Rows = 1
        Else
            Do While Not RecordsetBudgetsFiltrer.EOF
                i = i + 1
                ' Rows grows one at a time so TextMatrix(i, …) always addresses an existing row.
                MicrosoftFlexGrid.Rows = i + 1
                MicrosoftFlexGrid.TextMatrix(i, 0) = RecordsetBudgetsFiltrer.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(i, 1) = RecordsetBudgetsFiltrer.Fields("ID_Etablissement").Value
                MicrosoftFlexGrid.TextMatrix(i, 2) = RecordsetBudgetsFiltrer.Fields("AnneeGestion").Value
                MicrosoftFlexGrid.TextMatrix(i, 3) = Chaine_Montant(RecordsetBudgetsFiltrer.Fields("MontantGlobalDepense").Value)
                MicrosoftFlexGrid.TextMatrix(i, 4) = Chaine_Montant(RecordsetBudgetsFiltrer.Fields("MontantGlobalRecette").Value)

                RecordsetBudgetsFiltrer.MoveNext()
            Loop
        End If
        ' *****************  FIN Remplir  FlexGrid *******************
        RecordsetBudgetsFiltrer.Close()
    End Sub   ' Afficher Tableau Budgets
    ''' <summary>
    ''' Shows one budget vertically in column 1, rows 0 to 4, matching the labels laid out by
    ''' Redimonsionner_Grid_Proprieter_Tableau_Budgets. If several rows match, each overwrites the
    ''' same cells, so the last one remains.
    ''' </summary>
    Public Sub Afficher_Detail_Budget_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim i As Integer
        ' *****************Remplir  FlexGrid *******************
        Ouvrir_Budget(Identification)
        ' Rows is not set on this path, so the grid must already have at least five rows.
        If RecordsetUnBudget.EOF Then
            MicrosoftFlexGrid.TextMatrix(0, 1) = ""
            MicrosoftFlexGrid.TextMatrix(1, 1) = ""
            MicrosoftFlexGrid.TextMatrix(2, 1) = ""
            MicrosoftFlexGrid.TextMatrix(3, 1) = ""
            MicrosoftFlexGrid.TextMatrix(4, 1) = ""
        Else
            Do While Not RecordsetUnBudget.EOF
                i = i + 1
                ' Forcing five rows keeps the indexes 0 to 4 below valid even if the grid was
                ' resized elsewhere.
                MicrosoftFlexGrid.Rows = 5
                MicrosoftFlexGrid.TextMatrix(0, 1) = RecordsetUnBudget.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(1, 1) = RecordsetUnBudget.Fields("ID_Etablissement").Value
                MicrosoftFlexGrid.TextMatrix(2, 1) = RecordsetUnBudget.Fields("AnneeGestion").Value
                MicrosoftFlexGrid.TextMatrix(3, 1) = RecordsetUnBudget.Fields("MontantGlobalDepense").Value
                MicrosoftFlexGrid.TextMatrix(4, 1) = RecordsetUnBudget.Fields("MontantGlobalRecette").Value
                RecordsetUnBudget.MoveNext()
            Loop
        End If
        ' *****************  FIN Remplir  FlexGrid *******************
        RecordsetUnBudget.Close()
    End Sub   ' Afficher_Detail_Budget_Sur_Grid
    ''' <summary>
    ''' Sets up the five-column list layout used by Afficher_Tableau_Budgets_Filtrer, with headers
    ''' in row 0.
    ''' </summary>
    Public Sub Redimonsionner_Grid_Pour_Tableau_Budgets(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        ' *****************Dimentionner  FlexGrid *******************
        MicrosoftFlexGrid.Cols = 5

        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(0, 1) = "ID_Etablissement:"
        MicrosoftFlexGrid.TextMatrix(0, 2) = "Gestion:"
        MicrosoftFlexGrid.TextMatrix(0, 3) = "Montant global CP:"
        MicrosoftFlexGrid.TextMatrix(0, 4) = "Montant global recettes:"
        ' Widths come from a share of the control width times 14.3. With Width 5000, column 2 gets
        ' 5000*20/100*14.3 = 14300 and columns 3 and 4 get 28600, while columns 0 and 1 work out
        ' to zero width.
        MicrosoftFlexGrid.ColWidth(0) = MicrosoftFlexGrid.Width * 0 / 100 * 14.3
        MicrosoftFlexGrid.ColWidth(1) = MicrosoftFlexGrid.Width * 0 / 100 * 14.3
        MicrosoftFlexGrid.ColWidth(2) = MicrosoftFlexGrid.Width * 20 / 100 * 14.3
        MicrosoftFlexGrid.ColWidth(3) = MicrosoftFlexGrid.Width * 40 / 100 * 14.3
        MicrosoftFlexGrid.ColWidth(4) = MicrosoftFlexGrid.Width * 40 / 100 * 14.3
    End Sub  ' Dimensionner_Grid_Pour_Tableau_Budgets
    ''' <summary>
    ''' Walks data rows 1 to Rows-1 of one column and replaces each cell that is a known budget
    ''' identification with that budget's ID_Etablissement; cells with no match are left unchanged.
    ''' </summary>
    Public Sub Replace_Identificateur_Budget_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, ByVal IndexColone As Integer)
        Dim w As Integer
        Dim Sortie As Boolean

        ' Sortie becomes True once w reaches the last row, so with Rows = 4 the loop visits rows
        ' 1, 2 and 3 and a header-only grid is skipped entirely.
        Do While Not Sortie AndAlso w < MicrosoftFlexGrid.Rows - 1
            w = w + 1
            ' Charger_Un_Budget overwrites BudgetCharger on each hit, so after the loop it holds
            ' the last matched budget.
            Select Case Charger_Un_Budget(MicrosoftFlexGrid.TextMatrix(w, IndexColone))
                Case (False)
                    Sortie = False
                Case (True)
                    MicrosoftFlexGrid.TextMatrix(w, IndexColone) = BudgetCharger.ID_Etablissement
            End Select
            If w >= MicrosoftFlexGrid.Rows - 1 Then
                Sortie = True
            Else
                Sortie = False
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Lays out the detail grid as five label rows in column 0, with values in column 1.
    ''' </summary>
    Public Sub Redimonsionner_Grid_Proprieter_Tableau_Budgets(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        ' *****************Dimentionner  FlexGrid *******************
        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 5

        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(1, 0) = "ID_Etablissement:"
        MicrosoftFlexGrid.TextMatrix(2, 0) = "Gestion:"
        MicrosoftFlexGrid.TextMatrix(3, 0) = "Montant global CP:"
        MicrosoftFlexGrid.TextMatrix(4, 0) = "Montant global recettes:"
        ' With Width 5000, column 0 becomes 5000*0.2*14.6 = 14600 and column 1 becomes 58400.
        MicrosoftFlexGrid.ColWidth(0) = MicrosoftFlexGrid.Width * 0.2 * 14.6
        MicrosoftFlexGrid.ColWidth(1) = MicrosoftFlexGrid.Width * 0.8 * 14.6
    End Sub  ' Dimensionner_Grid_Proprieter_Tableau_Budgets
    ''' <summary>
    ''' Refills two combo boxes side by side, identifications in one and ID_Etablissement in the
    ''' other, so that the same index in both refers to the same budget;
    ''' Synchroniser_Listes_Zone_de_Texte_Budgets depends on that pairing.
    ''' </summary>
    Public Sub Filtere_TABLEAU_Budgets_Sur_Liste_Zone_Texte _
                          (ByVal ListeZoneTexteID_Champs As System.Windows.Forms.ComboBox,
                           ByVal ListeZoneTexteChamps As System.Windows.Forms.ComboBox, ByVal RequetteFilter As String)
        Dim x As Integer
        Dim y As Integer
        Dim Sortie As Boolean
        ' Box Vider
        If Not ListeZoneTexteID_Champs.Items.Count = 0 Then
            x = 0
            ' Removing from the last index down avoids shifting the indexes still to be removed;
            ' the second box is assumed to have at least as many items as the first.
            For x = ListeZoneTexteID_Champs.Items.Count - 1 To 0 Step -1
                ListeZoneTexteID_Champs.Items.RemoveAt(x)
                ListeZoneTexteChamps.Items.RemoveAt(x)
            Next x
        End If
        '*****************************fin vide box
        Ouvrir_Tableau_Budgets_Filtrer(RequetteFilter)
        If RecordsetBudgetsFiltrer.EOF Then
        Else
            ' Both boxes get one item per record in the same order, which keeps their indexes
            ' aligned.
            Do While Not RecordsetBudgetsFiltrer.EOF
                y = y + 1
                ListeZoneTexteID_Champs.Items.Add(RecordsetBudgetsFiltrer.Fields("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetBudgetsFiltrer.Fields("ID_Etablissement").Value)
                RecordsetBudgetsFiltrer.MoveNext()
            Loop
        End If
        RecordsetBudgetsFiltrer.Close()
    End Sub
    ''' <summary>
    ''' Empties the five detail labels of a late-bound form before a new selection is shown.
    ''' </summary>
    Public Sub Initialisation_Un_Budget_Selectionner(ByVal FenetreSelectionner As Object)
        FenetreSelectionner.EtiquetteID_.Text = ""
        FenetreSelectionner.EtiquetteID_Etablissement.Text = ""
        FenetreSelectionner.EtiquetteAnneeGestion.Text = ""
        FenetreSelectionner.EtiquetteMontantGlobalDepense.Text = ""
        FenetreSelectionner.EtiquetteMontantGlobalRecette.Text = ""
    End Sub
    ''' <summary>
    ''' Autocompletes a typed prefix: it finds the shortest identification starting with Texte,
    ''' shows that budget in the form's labels, and selects the untyped tail of the form's text box.
    ''' </summary>
    Public Sub Proposer_Un_Budget_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)

        ' Chercher le budget le plus proche
        If Rechercher_Le_Budget_Court(Texte) = False Then
            ' With no match the identification label shows "00000" and the other labels are
            ' blanked.
            Fenetre.EtiquetteID_.Text = "00000"
            Fenetre.EtiquetteID_Etablissement.Text = ""
            Fenetre.EtiquetteAnneeGestion.Text = ""
            Fenetre.EtiquetteMontantGlobalDepense.Text = ""
            Fenetre.EtiquetteMontantGlobalRecette.Text = ""
        Else
            ' Its return value is not checked; the row was just found by the prefix search, so
            ' BudgetCharger is expected to be refreshed.
            Charger_Un_Budget(BudgetCourt)
            Fenetre.EtiquetteID_.Text = BudgetCharger.Identification
            Fenetre.EtiquetteID_Etablissement.Text = BudgetCharger.ID_Etablissement
            Fenetre.EtiquetteAnneeGestion.Text = BudgetCharger.AnneeGestion
            Fenetre.EtiquetteMontantGlobalDepense.Text = BudgetCharger.MontantGlobalDepense
            Fenetre.EtiquetteMontantGlobalRecette.Text = BudgetCharger.MontantGlobalRecette
            ' Selects from the end of the typed text to the end of the box, so if Texte is "001"
            ' and the box holds "00123", the selection starts at 3 with length 2.
            Fenetre.ZoneTexte.SelectionStart = Len(Texte)
            Fenetre.ZoneTexte.SelectionLength = Len(Fenetre.ZoneTexte.Text) - Len(Texte)
        End If
    End Sub  ' Proposer_Un_Budget_Plus_Court
    ''' <summary>
    ''' Aligns the identification combo with the selection made in the other combo, then copies both
    ''' selected items into their labels.
    ''' </summary>
    Public Sub Synchroniser_Listes_Zone_de_Texte_Budgets _
                    (ByVal ListeZoneTexteIDentificateur As System.Windows.Forms.ComboBox, ByVal ListeZoneTexteChamp As _
                    System.Windows.Forms.ComboBox, ByVal EtiquetteIdentification As System.Windows.Forms.Label, ByVal EtiquetteChamp As System.Windows.Forms.Label)


        ' Works only because Filtere_TABLEAU_Budgets_Sur_Liste_Zone_Texte fills both boxes in the
        ' same order.
        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem
    End Sub
    ''' <summary>
    ''' Appends a budget whose identification is built from the current row count; the function sets
    ''' True at the start and no path changes it. Le_Budget is a structure passed ByVal, so the new
    ''' identification is not seen by the caller.
    ''' </summary>
    Public Function Ajouter_Un_Budget(ByVal Le_Budget As Budget) As Boolean
        ' Accés aux donnes
        Ajouter_Un_Budget = True
        '      '*************** Lecture DATA Base ************************
        Ouvrir_Tableau_Budgets()
        '       ' *************** FIN Lecture DATA Base ************************
        Dim derni As Long ' dernier champ
        ' MoveLast forces the client cursor to the end before RecordCount is read.
        If RecordsetBudgets.EOF = False Then
            RecordsetBudgets.MoveLast()
            ' With 7 existing rows the next number is 8; an empty table starts at 1.
            derni = RecordsetBudgets.RecordCount + 1
        ElseIf RecordsetBudgets.EOF = True Then
            ' table vide
            derni = 1
        End If
        ' Zero-pads to five digits, so 8 becomes "00008".
        Le_Budget.Identification = Format(derni, "00000")
        RecordsetBudgets.AddNew()
        RecordsetBudgets.Fields("Identification").Value = Le_Budget.Identification
        RecordsetBudgets.Fields("ID_Etablissement").Value = Le_Budget.ID_Etablissement
        RecordsetBudgets.Fields("AnneeGestion").Value = Le_Budget.AnneeGestion
        RecordsetBudgets.Fields("MontantGlobalDepense").Value = Le_Budget.MontantGlobalDepense
        RecordsetBudgets.Fields("MontantGlobalRecette").Value = Le_Budget.MontantGlobalRecette
        RecordsetBudgets.Update()
        RecordsetBudgets.Close()
    End Function ' Ajouter_un_budget 
    ''' <summary>
    ''' Rewrites the first row matching Le_Budget.Identification with all of its fields and returns
    ''' True, or returns False without writing when no row matches.
    ''' </summary>
    Public Function Modifier_Un_Budget(ByVal Le_Budget As Budget) As Boolean
        Ouvrir_Budget(Le_Budget.Identification)
        Modifier_Un_Budget = False
        If RecordsetUnBudget.EOF Then
        Else
            ' Identification is rewritten with the same value it was looked up by.
            RecordsetUnBudget.Fields("Identification").Value = Le_Budget.Identification
            RecordsetUnBudget.Fields("ID_Etablissement").Value = Le_Budget.ID_Etablissement
            RecordsetUnBudget.Fields("AnneeGestion").Value = Le_Budget.AnneeGestion
            RecordsetUnBudget.Fields("MontantGlobalDepense").Value = Le_Budget.MontantGlobalDepense
            RecordsetUnBudget.Fields("MontantGlobalRecette").Value = Le_Budget.MontantGlobalRecette
            RecordsetUnBudget.Update()
            Modifier_Un_Budget = True
        End If
        RecordsetUnBudget.Close()
    End Function  ' Modifier_Un_Budget
    ''' <summary>
    ''' Reads one budget into BudgetCharger and returns True, or returns False and leaves
    ''' BudgetCharger as it was when nothing matches.
    ''' </summary>
    Public Function Charger_Un_Budget(ByVal Identification As String) As Boolean
        Ouvrir_Budget(Identification)
        Charger_Un_Budget = False
        If RecordsetUnBudget.EOF Then
        Else
            BudgetCharger.Identification = RecordsetUnBudget.Fields("Identification").Value
            BudgetCharger.ID_Etablissement = RecordsetUnBudget.Fields("ID_Etablissement").Value
            BudgetCharger.AnneeGestion = RecordsetUnBudget.Fields("AnneeGestion").Value
            BudgetCharger.MontantGlobalDepense = RecordsetUnBudget.Fields("MontantGlobalDepense").Value
            BudgetCharger.MontantGlobalRecette = RecordsetUnBudget.Fields("MontantGlobalRecette").Value

            Charger_Un_Budget = True
        End If
        RecordsetUnBudget.Close()
    End Function  ' Charger_Un_Budget
    ''' <summary>
    ''' Loads a budget into the edit form's identification label and text boxes for editing and
    ''' returns whether it was found; the recordset is closed on both paths before returning.
    ''' </summary>
    Public Function Charger_Un_Budget_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        Dim TestExistance As String

        Ouvrir_Budget(Identification)
        ' A missing budget shows "00000" with empty fields so the form looks like a blank record.
        If RecordsetUnBudget.EOF Then
            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""
            FenetreAjouterModifier.ZoneTexteAnneeGestion.Text = ""
            FenetreAjouterModifier.ZoneTexteMontantGlobalDepense.Text = ""
            FenetreAjouterModifier.ZoneTexteMontantGlobalRecette.Text = ""
            RecordsetUnBudget.Close()
            Return False
        Else
            FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUnBudget.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUnBudget.Fields("ID_Etablissement").Value
            FenetreAjouterModifier.ZoneTexteAnneeGestion.Text = RecordsetUnBudget.Fields("AnneeGestion").Value
            FenetreAjouterModifier.ZoneTexteMontantGlobalDepense.Text = RecordsetUnBudget.Fields("MontantGlobalDepense").Value
            FenetreAjouterModifier.ZoneTexteMontantGlobalRecette.Text = RecordsetUnBudget.Fields("MontantGlobalRecette").Value

            RecordsetUnBudget.Close()
            Return True
        End If
    End Function  ' Charger Un Budget A Modifier
    ''' <summary>
    ''' Same loading as Charger_Un_Budget_A_Modifier, but the form's identification label is the
    ''' member named EtiquetteID_.
    ''' </summary>
    Public Function Charger_Un_Budget_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        Dim TestExistance As String

        Ouvrir_Budget(Identification)
        If RecordsetUnBudget.EOF Then
            FenetreAjouterModifier.EtiquetteID_.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""
            FenetreAjouterModifier.ZoneTexteAnneeGestion.Text = ""
            FenetreAjouterModifier.ZoneTexteMontantGlobalDepense.Text = ""
            FenetreAjouterModifier.ZoneTexteMontantGlobalRecette.Text = ""
            RecordsetUnBudget.Close()
            Return False
        Else
            FenetreAjouterModifier.EtiquetteID_.Text = RecordsetUnBudget.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUnBudget.Fields("ID_Etablissement").Value
            FenetreAjouterModifier.ZoneTexteAnneeGestion.Text = RecordsetUnBudget.Fields("AnneeGestion").Value
            FenetreAjouterModifier.ZoneTexteMontantGlobalDepense.Text = RecordsetUnBudget.Fields("MontantGlobalDepense").Value
            FenetreAjouterModifier.ZoneTexteMontantGlobalRecette.Text = RecordsetUnBudget.Fields("MontantGlobalRecette").Value

            RecordsetUnBudget.Close()
            Return True
        End If
    End Function  ' Charger Un Budget A Modifier Mixte
    ''' <summary>
    ''' Shows a budget in a selection form and returns whether it was found; on no match the five
    ''' labels display "." and the recordset is closed before returning.
    ''' </summary>
    Public Function Selection_Un_Budget(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Ouvrir_Budget(Identification)
        If RecordsetUnBudget.EOF Then
            FenetreSelectionner.EtiquetteID_.Text = "."
            FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
            FenetreSelectionner.EtiquetteAnneeGestion.Text = "."
            FenetreSelectionner.EtiquetteMontantGlobalDepense.Text = "."
            FenetreSelectionner.EtiquetteMontantGlobalRecette.Text = "."
            RecordsetUnBudget.Close()
            Return False
        Else
            FenetreSelectionner.EtiquetteIdentification.Text = RecordsetUnBudget.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUnBudget.Fields("ID_Etablissement").Value
            FenetreSelectionner.EtiquetteAnneeGestion.Text = RecordsetUnBudget.Fields("AnneeGestion").Value
            FenetreSelectionner.EtiquetteMontantGlobalDepense.Text = RecordsetUnBudget.Fields("MontantGlobalDepense").Value
            FenetreSelectionner.EtiquetteMontantGlobalRecette.Text = RecordsetUnBudget.Fields("MontantGlobalRecette").Value
            RecordsetUnBudget.Close()
            Return True
        End If

    End Function  'Selection Un Budget
    ''' <summary>
    ''' Selection display for forms whose identification label is EtiquetteID_, used on both the
    ''' found and not-found paths.
    ''' </summary>
    Public Function Selection_Un_Budget_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Ouvrir_Budget(Identification)
        If RecordsetUnBudget.EOF Then
            FenetreSelectionner.EtiquetteID_.Text = "."
            FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
            FenetreSelectionner.EtiquetteAnneeGestion.Text = "."
            FenetreSelectionner.EtiquetteMontantGlobalDepense.Text = "."
            FenetreSelectionner.EtiquetteMontantGlobalRecette.Text = "."
            RecordsetUnBudget.Close()
            Return False
        Else
            FenetreSelectionner.EtiquetteID_.Text = RecordsetUnBudget.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUnBudget.Fields("ID_Etablissement").Value
            FenetreSelectionner.EtiquetteAnneeGestion.Text = RecordsetUnBudget.Fields("AnneeGestion").Value
            FenetreSelectionner.EtiquetteMontantGlobalDepense.Text = RecordsetUnBudget.Fields("MontantGlobalDepense").Value
            FenetreSelectionner.EtiquetteMontantGlobalRecette.Text = RecordsetUnBudget.Fields("MontantGlobalRecette").Value
            RecordsetUnBudget.Close()
            Return True
        End If

    End Function  'Selection_Un_Budget_Mixte
    ''' <summary>
    ''' Finds, among identifications starting with the given text, the shortest one and stores it in
    ''' BudgetCourt; it returns False and leaves BudgetCourt unchanged when none start with it.
    ''' </summary>
    Public Function Rechercher_Le_Budget_Court(ByVal TexteaChercher As String) As Boolean
        Dim requette As String


        ' The trailing % turns the Like into a prefix match, and doubled quotes keep the text
        ' inside the literal.
        requette = "Select * From Budgets Where Identification Like '" & Replace(TexteaChercher, "'", "''") & "%'"
        Ouvrir_Tableau_Budgets_Filtrer(requette)

        If RecordsetBudgetsFiltrer.EOF Then
            Rechercher_Le_Budget_Court = False
        Else
            Dim ResultatChercheId As String = ""
            Dim LongeurChaine As Integer
            Dim LongeurChercher As Integer
            Do While Not RecordsetBudgetsFiltrer.EOF
                LongeurChaine = Len(RecordsetBudgetsFiltrer.Fields("Identification").Value)
                ' LongeurChercher starts at 0, so the first record seeds both the best length and
                ' the best identification.
                Select Case LongeurChercher
                    Case Is <= 0
                        LongeurChercher = LongeurChaine
                        ResultatChercheId = RecordsetBudgetsFiltrer.Fields("Identification").Value
                End Select
                ' Only a strictly shorter value replaces the best, so among equal lengths the
                ' first one returned wins. For "001" with rows "00123" then "0012", the result is
                ' "0012".
                Select Case LongeurChaine
                    Case LongeurChercher
                    Case Is < LongeurChercher
                        ResultatChercheId = RecordsetBudgetsFiltrer.Fields("Identification").Value
                        LongeurChercher = Len(RecordsetBudgetsFiltrer.Fields("Identification").Value)
                    Case Is > LongeurChercher
                End Select
                RecordsetBudgetsFiltrer.MoveNext()
            Loop
            ' Set only on this path, so a failed search keeps the previous value.
            BudgetCourt = ResultatChercheId
            Rechercher_Le_Budget_Court = True
        End If
        RecordsetBudgetsFiltrer.Close()
    End Function  'Rechercher_Le_Budget_Court
    ''' <summary>
    ''' Totals returned by Budget_Etablissement: the sum of expenses and the sum of receipts.
    ''' </summary>
    Public Structure MontantBudgetEtablissement
        Public Depense As Double
        Public Recette As Double
    End Structure
    ''' <summary>
    ''' Sums an establishment's budgets for one management year with two separate SUM queries, one
    ''' per column, each closed before the next opens.
    ''' </summary>
    Public Function Budget_Etablissement(ByVal ID_Etablissement As String, ByVal AnneExercice As Integer) As MontantBudgetEtablissement
        Dim TotalDepense As Double = 0
        Dim TotalRecette As Double = 0
        Dim Reponse As String
        Dim request As String

        ' *****************Montant Budgete *******************
        request = "Select Sum(MontantGlobalDepense) as TotalDepenseBudget From Budgets where AnneeGestion = " & AnneExercice & " And ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "'"
        Ouvrir_Tableau_Budgets_Filtrer(request)
        ' SUM over no matching rows returns NULL, which is turned into 0, so an establishment with
        ' no budget for the year yields Depense = 0 and Recette = 0.
        If IsDBNull(RecordsetBudgetsFiltrer.Fields("TotalDepenseBudget").Value) Then
            TotalDepense = 0
        Else
            TotalDepense = RecordsetBudgetsFiltrer.Fields("TotalDepenseBudget").Value
        End If
        RecordsetBudgetsFiltrer.Close()
        request = "Select Sum(MontantGlobalRecette) as TotalRecetteBudget From Budgets where AnneeGestion = " & AnneExercice & " And ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "'"
        Ouvrir_Tableau_Budgets_Filtrer(request)
        If IsDBNull(RecordsetBudgetsFiltrer.Fields("TotalRecetteBudget").Value) Then
            TotalRecette = 0
        Else
            TotalRecette = RecordsetBudgetsFiltrer.Fields("TotalRecetteBudget").Value
        End If
        RecordsetBudgetsFiltrer.Close()
        ' The function result is filled field by field through its own name and returned
        ' implicitly at End Function.
        Budget_Etablissement.Depense = TotalDepense
        Budget_Etablissement.Recette = TotalRecette
        ' *****************Montant Budgete *******************

    End Function
End Module
