''' <summary>
''' Reads, lists, adds and edits rows of the Recettes_Horts_Budgetaires table through ADO
''' recordsets, and puts the values into MSFlexGrid grids, combo boxes and late-bound form controls.
''' Three module-level recordsets are shared: one for the whole table, one for any query the caller
''' supplies, and one for a row looked up by Identification. Each Ouvrir_ routine replaces its
''' recordset with a freshly opened one, and the routines that read it close it before returning.
''' Results go into public fields (RecetteHortBudgetaireCharger, RecetteRecetteHortBudgetaireCourt,
''' GestionRecettesHortsBudgets), which callers read after the matching call. The display routines
''' write to fixed column indexes without setting Cols, so the matching Redimonsionner_ routine has
''' to run first.
''' </summary>
Module Operations_Sur_Tableau_Recettes_Horts_Budgetaires

    ''' <summary>
    ''' In-memory copy of one table row, with one member per column of the same name. Montant is an
    ''' Integer, so assigning a field value to it goes through Visual Basic's numeric conversion.
    ''' </summary>
    Structure RecetteHortBudgetaire
        Dim Identification, ID_Rubrique As String
        Dim ID_Etablissement As String
        Dim Gestion As String
        Dim Recette As String
        Dim DateSizer As String
        Dim Montant As Integer
    End Structure

    ''' <summary>
    ''' Filled by Charger_Une_Recette_Hort_Budgetaire only when a row is found. After a miss it
    ''' keeps whatever the previous successful load put there.
    ''' </summary>
    Public RecetteHortBudgetaireCharger As RecetteHortBudgetaire
    ''' <summary>
    ''' Identification of the shortest name found by the last successful
    ''' Rechercher_La_Recette_Hort_Budgetaire_Court. Proposer_Une_Recette_Hort_Budgetaire_Plus_Court
    ''' reads it right after that call.
    ''' </summary>
    Public RecetteRecetteHortBudgetaireCourt As String
    ''' <summary>
    ''' The first recordset backs the whole-table query used when adding a row. The second backs
    ''' every caller-supplied query, including the listing, search and yearly-sum queries, so only
    ''' one of those can be open at a time.
    ''' </summary>
    Public RecordsetRecettesHortsBudgetaires, RecordsetRecettesHortsBudgetairesFiltrer As ADODB.Recordset
    Public RecordsetUneRecetteHortBudgetaire As ADODB.Recordset
    ''' <summary>
    ''' Receives the three yearly sums computed by Gestion_Recette_Hort_Budget. Its Gestion,
    ''' Reliquat and Instanse members are only valid after that routine has run.
    ''' </summary>
    Public GestionRecettesHortsBudgets As MontantsGestion

    ''' <summary>
    ''' Opens the whole table with a client-side, optimistically locked cursor. This cursor supports
    ''' AddNew, MoveLast and RecordCount in Ajouter_Une_Recette_Hort_Budgetaire. The caller must
    ''' close the recordset afterwards.
    ''' </summary>
    Sub Ouvrir_Tableau_Recettes_Horts_Budgetaires()

        Dim requette As String

        requette = "Select * From Recettes_Horts_Budgetaires"

        RecordsetRecettesHortsBudgetaires = New ADODB.Recordset

        With RecordsetRecettesHortsBudgetaires
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(requette)
        End With

    End Sub

    ''' <summary>
    ''' Runs any SQL text the caller gives against the same connection string. Callers build that
    ''' text themselves and must double any single quotes in values they embed.
    ''' </summary>
    Sub Ouvrir_Tableau_Recettes_Horts_Budgetaires_Filtrer(ByVal RequetteFilter As String)


        RecordsetRecettesHortsBudgetairesFiltrer = New ADODB.Recordset

        With RecordsetRecettesHortsBudgetairesFiltrer

            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(RequetteFilter)

        End With

    End Sub

    Sub Ouvrir_Recette_Hort_Budgetaire(ByVal Identification As String)

        Dim requette As String

        ' Single quotes in the value are doubled so it stays inside the SQL literal. No wildcard
        ' is appended, so the Like matches the whole value unless the value itself contains
        ' pattern characters.
        requette = "Select * From Recettes_Horts_Budgetaires WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"

        RecordsetUneRecetteHortBudgetaire = New ADODB.Recordset

        With RecordsetUneRecetteHortBudgetaire

            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(requette)

        End With

    End Sub

    ''' <summary>
    ''' Lists the rows returned by the filter query, keeping only those whose Montant is greater
    ''' than the value Recette_Hort_Budget_Depense returns for their Identification. Data rows start
    ''' at 1 under the header row, and the grid grows one row per kept record. For example, three
    ''' kept records give Rows = 4.
    ''' </summary>
    Sub Afficher_Tableau_Recettes_Horts_Budgetaires_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        Dim i As Integer

        Call Ouvrir_Tableau_Recettes_Horts_Budgetaires_Filtrer(RequetteFilter)

        If RecordsetRecettesHortsBudgetairesFiltrer.EOF Then

            ' Nothing matched, so only the header row is left and the previous listing is cleared.
            MicrosoftFlexGrid.Rows = 1

        Else

            Do While Not RecordsetRecettesHortsBudgetairesFiltrer.EOF

                ' Recette_Hort_Budget_Depense is called once per row, so the cost of the listing
                ' grows with the number of rows the filter returns.
                If Recette_Hort_Budget_Depense(RecordsetRecettesHortsBudgetairesFiltrer.Fields("Identification").Value) < (RecordsetRecettesHortsBudgetairesFiltrer.Fields("Montant").Value) Then

                    i = i + 1

                    MicrosoftFlexGrid.Rows = i + 1
                    MicrosoftFlexGrid.TextMatrix(i, 0) = RecordsetRecettesHortsBudgetairesFiltrer.Fields("Identification").Value
                    MicrosoftFlexGrid.TextMatrix(i, 1) = RecordsetRecettesHortsBudgetairesFiltrer.Fields("ID_Rubrique").Value
                    MicrosoftFlexGrid.TextMatrix(i, 2) = RecordsetRecettesHortsBudgetairesFiltrer.Fields("ID_Etablissement").Value
                    MicrosoftFlexGrid.TextMatrix(i, 3) = RecordsetRecettesHortsBudgetairesFiltrer.Fields("Gestion").Value
                    MicrosoftFlexGrid.TextMatrix(i, 4) = RecordsetRecettesHortsBudgetairesFiltrer.Fields("Recette").Value
                    MicrosoftFlexGrid.TextMatrix(i, 5) = RecordsetRecettesHortsBudgetairesFiltrer.Fields("DateSizer").Value
                    ' Montant goes through Val and CStr first, so Chaine_Montant always receives a
                    ' numeric string, even when the field holds text.
                    MicrosoftFlexGrid.TextMatrix(i, 6) = Chaine_Montant(CStr(Val(RecordsetRecettesHortsBudgetairesFiltrer.Fields("Montant").Value)))
                    MicrosoftFlexGrid.ColAlignment(6) = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter

                End If

                RecordsetRecettesHortsBudgetairesFiltrer.MoveNext()

            Loop

            ' Drops the rows of the previous listing when fewer entries are shown, none included.
            MicrosoftFlexGrid.Rows = i + 1

        End If

        RecordsetRecettesHortsBudgetairesFiltrer.Close()

    End Sub

    ''' <summary>
    ''' Fills column 1 of the seven-row property grid built by
    ''' Redimonsionner_Grid_Proprieter_Tableau_Recettes_Horts_Budgetaires, one field per row in the
    ''' same order as the labels in column 0. When nothing matches, the seven value cells are
    ''' blanked.
    ''' </summary>
    Sub Afficher_Detail_Recette_Hort_Budgetaire_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        Dim i As Integer

        Call Ouvrir_Recette_Hort_Budgetaire(Identification)

        If RecordsetUneRecetteHortBudgetaire.EOF Then

            MicrosoftFlexGrid.TextMatrix(0, 1) = ""
            MicrosoftFlexGrid.TextMatrix(1, 1) = ""
            MicrosoftFlexGrid.TextMatrix(2, 1) = ""
            MicrosoftFlexGrid.TextMatrix(3, 1) = ""
            MicrosoftFlexGrid.TextMatrix(4, 1) = ""
            MicrosoftFlexGrid.TextMatrix(5, 1) = ""
            MicrosoftFlexGrid.TextMatrix(6, 1) = ""

        Else

            ' If several rows match the Identification pattern, each pass overwrites the same
            ' seven cells, so the last row read is the one shown.
            Do While Not RecordsetUneRecetteHortBudgetaire.EOF

                i = i + 1

                MicrosoftFlexGrid.Rows = 7
                MicrosoftFlexGrid.TextMatrix(0, 1) = RecordsetUneRecetteHortBudgetaire.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(1, 1) = RecordsetUneRecetteHortBudgetaire.Fields("ID_Rubrique").Value
                MicrosoftFlexGrid.TextMatrix(2, 1) = RecordsetUneRecetteHortBudgetaire.Fields("ID_Etablissement").Value
                MicrosoftFlexGrid.TextMatrix(3, 1) = RecordsetUneRecetteHortBudgetaire.Fields("Gestion").Value
                MicrosoftFlexGrid.TextMatrix(4, 1) = RecordsetUneRecetteHortBudgetaire.Fields("Recette").Value
                MicrosoftFlexGrid.TextMatrix(5, 1) = RecordsetUneRecetteHortBudgetaire.Fields("DateSizer").Value
                MicrosoftFlexGrid.TextMatrix(6, 1) = Chaine_Montant(RecordsetUneRecetteHortBudgetaire.Fields("Montant").Value)
                MicrosoftFlexGrid.ColAlignment(1) = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter

                RecordsetUneRecetteHortBudgetaire.MoveNext()

            Loop

        End If

        RecordsetUneRecetteHortBudgetaire.Close()

    End Sub

    ''' <summary>
    ''' Sets up the seven-column listing grid used by
    ''' Afficher_Tableau_Recettes_Horts_Budgetaires_Filtrer. Columns 0 to 2 get zero width, so
    ''' Identification, ID_Rubrique and ID_Etablissement are hidden but their cells can still be
    ''' read through TextMatrix.
    ''' </summary>
    Sub Redimonsionner_Grid_Pour_Tableau_Recettes_Horts_Budgetaires(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        MicrosoftFlexGrid.Cols = 7
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(0, 1) = "ID_Rubrique:"
        MicrosoftFlexGrid.TextMatrix(0, 2) = "ID_Etablissement:"
        MicrosoftFlexGrid.TextMatrix(0, 3) = "Gestion:"
        MicrosoftFlexGrid.TextMatrix(0, 4) = "Recette:"
        MicrosoftFlexGrid.TextMatrix(0, 5) = "Date:"
        MicrosoftFlexGrid.TextMatrix(0, 6) = "Montant:"

        MicrosoftFlexGrid.ColWidth(0) = MicrosoftFlexGrid.Width * 0 / 100 * 14.6
        MicrosoftFlexGrid.ColWidth(1) = MicrosoftFlexGrid.Width * 0 / 100 * 14.6
        MicrosoftFlexGrid.ColWidth(2) = MicrosoftFlexGrid.Width * 0 / 100 * 14.6
        ' Each visible column gets a quarter of the control width times the same factor. For
        ' example, with Width 400 the result is 400 * 25 / 100 * 14.6 = 1460.
        MicrosoftFlexGrid.ColWidth(3) = MicrosoftFlexGrid.Width * 25 / 100 * 14.6
        MicrosoftFlexGrid.ColWidth(4) = MicrosoftFlexGrid.Width * 25 / 100 * 14.6
        MicrosoftFlexGrid.ColWidth(5) = MicrosoftFlexGrid.Width * 25 / 100 * 14.6
        MicrosoftFlexGrid.ColWidth(6) = MicrosoftFlexGrid.Width * 25 / 100 * 14.6

    End Sub

    ''' <summary>
    ''' Walks the data rows from 1 to Rows - 1 and replaces each cell in the given column whose text
    ''' is a known recette Identification with that row's ID_Rubrique. Cells that match no row are
    ''' left as they are. Each lookup runs a query through Charger_Une_Recette_Hort_Budgetaire and
    ''' overwrites RecetteHortBudgetaireCharger.
    ''' </summary>
    Sub Replace_Identificateur_Recette_Hort_Budgetaire_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, ByVal IndexColone As Integer)

        Dim i As Integer
        Dim Arret As Boolean

        Do While Not Arret

            i = i + 1

            Select Case Charger_Une_Recette_Hort_Budgetaire(MicrosoftFlexGrid.TextMatrix(i, IndexColone))
                Case False

                    Arret = False

                Case True

                    MicrosoftFlexGrid.TextMatrix(i, IndexColone) = RecetteHortBudgetaireCharger.ID_Rubrique

            End Select

            ' The loop stops only after handling the row whose index equals Rows - 1. For example,
            ' with Rows = 5 it processes rows 1, 2, 3 and 4.
            Select Case i
                Case MicrosoftFlexGrid.Rows - 1

                    Arret = True

                Case Else

                    Arret = False

            End Select

        Loop

    End Sub

    ''' <summary>
    ''' Builds the vertical detail layout: field labels in column 0, rows 0 to 6, and values in
    ''' column 1. The label column gets 20% and the value column 80% of the width, each scaled by
    ''' the same factor as the listing grid.
    ''' </summary>
    Sub Redimonsionner_Grid_Proprieter_Tableau_Recettes_Horts_Budgetaires(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 7
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(1, 0) = "ID_Rubrique:"
        MicrosoftFlexGrid.TextMatrix(2, 0) = "ID_Etablissement:"
        MicrosoftFlexGrid.TextMatrix(3, 0) = "Gestion:"
        MicrosoftFlexGrid.TextMatrix(4, 0) = "Recette:"
        MicrosoftFlexGrid.TextMatrix(5, 0) = "Date:"
        MicrosoftFlexGrid.TextMatrix(6, 0) = "Montant:"

        MicrosoftFlexGrid.ColWidth(0) = MicrosoftFlexGrid.Width * 0.2 * 14.6
        MicrosoftFlexGrid.ColWidth(1) = MicrosoftFlexGrid.Width * 0.8 * 14.6

    End Sub

    ''' <summary>
    ''' Refills a pair of parallel combo boxes, identifications in the first and names in the
    ''' second, so that the same index points to the same row in both.
    ''' Synchroniser_Listes_Zone_de_Texte_Recettes_Horts_Budgetaires depends on that alignment.
    ''' </summary>
    Sub Filtere_TABLEAU_Recettes_Horts_Budgetaires_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As System.Windows.Forms.ComboBox, ByVal ListeZoneTexteChamps As System.Windows.Forms.ComboBox, ByVal RequetteFilter As String)

        Dim i As Integer
        Dim Arret As Boolean

        If ListeZoneTexteID_Champs.Items.Count = 0 Then

        Else

            ' Items are removed from the last index down to 0, using one index for both lists.
            ' Removing from the end keeps the remaining indexes valid, and the second list must
            ' hold at least as many items as the first.
            i = ListeZoneTexteID_Champs.Items.Count - 1

            Do While Not Arret

                ListeZoneTexteID_Champs.Items.RemoveAt(i)
                ListeZoneTexteChamps.Items.RemoveAt(i)

                i = i - 1

                Select Case i

                    Case Is < 0

                        Arret = True

                    Case Else

                        Arret = False

                End Select

            Loop

        End If

        Call Ouvrir_Tableau_Recettes_Horts_Budgetaires_Filtrer(RequetteFilter)

        If RecordsetRecettesHortsBudgetairesFiltrer.EOF Then

        Else

            Do While Not RecordsetRecettesHortsBudgetairesFiltrer.EOF

                ' Same keep rule as the grid listing: a row is added only when its Montant exceeds
                ' the value Recette_Hort_Budget_Depense returns for it. Both Add calls run
                ' together so the two lists stay index-aligned.
                If Recette_Hort_Budget_Depense(RecordsetRecettesHortsBudgetairesFiltrer.Fields("Identification").Value) < RecordsetRecettesHortsBudgetairesFiltrer.Fields("Montant").Value Then

                    i = i + 1

                    ListeZoneTexteID_Champs.Items.Add(RecordsetRecettesHortsBudgetairesFiltrer.Fields("Identification").Value)
                    ListeZoneTexteChamps.Items.Add(RecordsetRecettesHortsBudgetairesFiltrer.Fields("Recette").Value)

                End If

                RecordsetRecettesHortsBudgetairesFiltrer.MoveNext()

            Loop

        End If

        RecordsetRecettesHortsBudgetairesFiltrer.Close()

    End Sub

    ''' <summary>
    ''' Blanks the seven detail labels of a selection window. The window is late bound, so it must
    ''' expose controls with exactly these names, or the call fails at run time.
    ''' </summary>
    Sub Initialisation_Une_Recette_Hort_Budgetaire_Selectionner(ByVal FenetreSelectionner As Object)

        FenetreSelectionner.EtiquetteID_Recette.Text = ""
        FenetreSelectionner.EtiquetteID_Rubrique.Text = ""
        FenetreSelectionner.EtiquetteID_Etablissement.Text = ""
        FenetreSelectionner.EtiquetteGestion.Text = ""
        FenetreSelectionner.EtiquetteRecette.Text = ""
        FenetreSelectionner.EtiquetteDateSizer.Text = ""
        FenetreSelectionner.EtiquetteMontant.Text = ""

    End Sub

    ''' <summary>
    ''' Completes a name as the user types. It looks up the shortest name starting with Texte and
    ''' loads that row into the window. If nothing starts with Texte, only the identification label
    ''' is set to "00000" and the other controls keep their text.
    ''' </summary>
    Sub Proposer_Une_Recette_Hort_Budgetaire_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)

        If Rechercher_La_Recette_Hort_Budgetaire_Court(Texte) = False Then

            Fenetre.EtiquetteID_Recette.Text = "00000"

        Else

            Charger_Une_Recette_Hort_Budgetaire(RecetteRecetteHortBudgetaireCourt)

            Fenetre.EtiquetteID_Recette.Text = RecetteHortBudgetaireCharger.Identification
            Fenetre.EtiquetteID_Rubrique.Text = RecetteHortBudgetaireCharger.ID_Rubrique
            Fenetre.EtiquetteID_Etablissement.Text = RecetteHortBudgetaireCharger.ID_Etablissement
            Fenetre.EtiquetteGestion.Text = RecetteHortBudgetaireCharger.Gestion
            Fenetre.ZoneTexteRecette.Text = RecetteHortBudgetaireCharger.Recette
            Fenetre.EtiquetteDateSizer.Text = RecetteHortBudgetaireCharger.DateSizer
            Fenetre.EtiquetteMontant.Text = RecetteHortBudgetaireCharger.Montant

            ' Selects the part the user has not typed, so the next keystroke replaces it. For
            ' example, typing "Lo" with the proposal "Loyer" gives SelectionStart 2 and
            ' SelectionLength 3, which highlights "yer".
            Fenetre.ZoneTexteRecette.SelectionStart = Len(Texte)
            Fenetre.ZoneTexteRecette.SelectionLength = Len(Fenetre.ZoneTexteRecette.Text) - Len(Texte)

        End If

    End Sub

    ''' <summary>
    ''' Copies the selection from the name list to the identifier list and shows both items in the
    ''' labels. This is correct only while both lists were filled in the same order.
    ''' </summary>
    Sub Synchroniser_Listes_Zone_de_Texte_Recettes_Horts_Budgetaires(ByVal ListeZoneTexteIDentificateur As System.Windows.Forms.ComboBox, ByVal ListeZoneTexteChamp As System.Windows.Forms.ComboBox, ByVal EtiquetteIdentification As System.Windows.Forms.Label, ByVal EtiquetteChamp As System.Windows.Forms.Label)

        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex

        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem

    End Sub

    ''' <summary>
    ''' Appends a row whose Identification is the current row count plus one, formatted to five
    ''' digits. For example, 41 existing rows give "00042", and an empty table gives "00001". Counts
    ''' above 99999 produce six digits. Because the structure is passed ByVal, the caller's copy
    ''' never receives the generated Identification.
    ''' </summary>
    Function Ajouter_Une_Recette_Hort_Budgetaire(ByVal La_RecetteHortBudgetaire As RecetteHortBudgetaire) As Boolean

        Dim Compteur As Long

        Call Ouvrir_Tableau_Recettes_Horts_Budgetaires()

        Select Case RecordsetRecettesHortsBudgetaires.EOF

            Case False

                ' The recordset is client-side, so RecordCount here is the number of rows in the
                ' table.
                RecordsetRecettesHortsBudgetaires.MoveLast()
                Compteur = RecordsetRecettesHortsBudgetaires.RecordCount + 1

            Case True

                Compteur = 1

        End Select

        La_RecetteHortBudgetaire.Identification = Format(Compteur, "00000")

        RecordsetRecettesHortsBudgetaires.AddNew()

        RecordsetRecettesHortsBudgetaires.Fields("Identification").Value = La_RecetteHortBudgetaire.Identification
        RecordsetRecettesHortsBudgetaires.Fields("ID_Rubrique").Value = La_RecetteHortBudgetaire.ID_Rubrique
        RecordsetRecettesHortsBudgetaires.Fields("ID_Etablissement").Value = La_RecetteHortBudgetaire.ID_Etablissement
        RecordsetRecettesHortsBudgetaires.Fields("Gestion").Value = La_RecetteHortBudgetaire.Gestion
        RecordsetRecettesHortsBudgetaires.Fields("Recette").Value = La_RecetteHortBudgetaire.Recette
        RecordsetRecettesHortsBudgetaires.Fields("DateSizer").Value = La_RecetteHortBudgetaire.DateSizer
        RecordsetRecettesHortsBudgetaires.Fields("Montant").Value = La_RecetteHortBudgetaire.Montant

        ' Update writes the new row through the optimistic lock. A failure raises an exception
        ' rather than returning False, so True below only means the call reached its end.
        RecordsetRecettesHortsBudgetaires.Update()

        RecordsetRecettesHortsBudgetaires.Close()

        Ajouter_Une_Recette_Hort_Budgetaire = True

    End Function

    ''' <summary>
    ''' Rewrites every column of the first row matching the Identification with the values in the
    ''' structure. The Identification itself is rewritten with the same value. It returns False and
    ''' changes nothing when no row matches.
    ''' </summary>
    Function Modifier_Une_Recette_Hort_Budgetaire(ByVal La_RecetteHortBudgetaire As RecetteHortBudgetaire) As Boolean

        Call Ouvrir_Recette_Hort_Budgetaire(La_RecetteHortBudgetaire.Identification)

        If RecordsetUneRecetteHortBudgetaire.EOF Then

            Modifier_Une_Recette_Hort_Budgetaire = False

        Else

            RecordsetUneRecetteHortBudgetaire.Fields("Identification").Value = La_RecetteHortBudgetaire.Identification
            RecordsetUneRecetteHortBudgetaire.Fields("ID_Rubrique").Value = La_RecetteHortBudgetaire.ID_Rubrique
            RecordsetUneRecetteHortBudgetaire.Fields("ID_Etablissement").Value = La_RecetteHortBudgetaire.ID_Etablissement
            RecordsetUneRecetteHortBudgetaire.Fields("Gestion").Value = La_RecetteHortBudgetaire.Gestion
            RecordsetUneRecetteHortBudgetaire.Fields("Recette").Value = La_RecetteHortBudgetaire.Recette
            RecordsetUneRecetteHortBudgetaire.Fields("DateSizer").Value = La_RecetteHortBudgetaire.DateSizer
            RecordsetUneRecetteHortBudgetaire.Fields("Montant").Value = La_RecetteHortBudgetaire.Montant

            RecordsetUneRecetteHortBudgetaire.Update()

            Modifier_Une_Recette_Hort_Budgetaire = True

        End If

        RecordsetUneRecetteHortBudgetaire.Close()

    End Function

    ''' <summary>
    ''' Loads the matching row into RecetteHortBudgetaireCharger and returns True. Returns False
    ''' without touching that field when nothing matches. The recordset is closed in both cases.
    ''' </summary>
    Function Charger_Une_Recette_Hort_Budgetaire(ByVal Identification As String) As Boolean

        Call Ouvrir_Recette_Hort_Budgetaire(Identification)

        If RecordsetUneRecetteHortBudgetaire.EOF Then

            Charger_Une_Recette_Hort_Budgetaire = False

        Else

            RecetteHortBudgetaireCharger.Identification = RecordsetUneRecetteHortBudgetaire.Fields("Identification").Value
            RecetteHortBudgetaireCharger.ID_Rubrique = RecordsetUneRecetteHortBudgetaire.Fields("ID_Rubrique").Value
            RecetteHortBudgetaireCharger.ID_Etablissement = RecordsetUneRecetteHortBudgetaire.Fields("ID_Etablissement").Value
            RecetteHortBudgetaireCharger.Gestion = RecordsetUneRecetteHortBudgetaire.Fields("Gestion").Value
            RecetteHortBudgetaireCharger.Recette = RecordsetUneRecetteHortBudgetaire.Fields("Recette").Value
            RecetteHortBudgetaireCharger.DateSizer = RecordsetUneRecetteHortBudgetaire.Fields("DateSizer").Value
            RecetteHortBudgetaireCharger.Montant = RecordsetUneRecetteHortBudgetaire.Fields("Montant").Value

            Charger_Une_Recette_Hort_Budgetaire = True

        End If

        RecordsetUneRecetteHortBudgetaire.Close()

    End Function

    ''' <summary>
    ''' Fills an add/modify window from the matching row. On a miss it resets the identification
    ''' label to "00000" and blanks the other controls. The window is late bound and must expose an
    ''' EtiquetteIdentification control.
    ''' </summary>
    Function Charger_Une_Recette_Hort_Budgetaire_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean

        Call Ouvrir_Recette_Hort_Budgetaire(Identification)

        If RecordsetUneRecetteHortBudgetaire.EOF Then

            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Rubrique.Text = ""
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""
            FenetreAjouterModifier.EtiquetteGestion.Text = ""
            FenetreAjouterModifier.ZoneTexteRecette.Text = ""
            FenetreAjouterModifier.ZoneTexteDateSizer.Text = ""
            FenetreAjouterModifier.ZoneTexteMontant.Text = ""

            RecordsetUneRecetteHortBudgetaire.Close()
            Charger_Une_Recette_Hort_Budgetaire_A_Modifier = False

        Else

            FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUneRecetteHortBudgetaire.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Rubrique.Text = RecordsetUneRecetteHortBudgetaire.Fields("ID_Rubrique").Value
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUneRecetteHortBudgetaire.Fields("ID_Etablissement").Value
            FenetreAjouterModifier.EtiquetteGestion.Text = RecordsetUneRecetteHortBudgetaire.Fields("Gestion").Value
            FenetreAjouterModifier.ZoneTexteRecette.Text = RecordsetUneRecetteHortBudgetaire.Fields("Recette").Value
            FenetreAjouterModifier.ZoneTexteDateSizer.Text = RecordsetUneRecetteHortBudgetaire.Fields("DateSizer").Value
            FenetreAjouterModifier.ZoneTexteMontant.Text = RecordsetUneRecetteHortBudgetaire.Fields("Montant").Value

            RecordsetUneRecetteHortBudgetaire.Close()
            Charger_Une_Recette_Hort_Budgetaire_A_Modifier = True

        End If

    End Function

    ''' <summary>
    ''' Same as Charger_Une_Recette_Hort_Budgetaire_A_Modifier, except the identification goes to a
    ''' control named EtiquetteID_Recette. Use this one for windows that name the control that way.
    ''' </summary>
    Function Charger_Une_Recette_Hort_Budgetaire_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean

        Call Ouvrir_Recette_Hort_Budgetaire(Identification)

        If RecordsetUneRecetteHortBudgetaire.EOF Then

            FenetreAjouterModifier.EtiquetteID_Recette.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Rubrique.Text = ""
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""
            FenetreAjouterModifier.EtiquetteGestion.Text = ""
            FenetreAjouterModifier.ZoneTexteRecette.Text = ""
            FenetreAjouterModifier.ZoneTexteDateSizer.Text = ""
            FenetreAjouterModifier.ZoneTexteMontant.Text = ""

            RecordsetUneRecetteHortBudgetaire.Close()
            Charger_Une_Recette_Hort_Budgetaire_A_Modifier_Mixte = False

        Else

            FenetreAjouterModifier.EtiquetteID_Recette.Text = RecordsetUneRecetteHortBudgetaire.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Rubrique.Text = RecordsetUneRecetteHortBudgetaire.Fields("ID_Rubrique").Value
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUneRecetteHortBudgetaire.Fields("ID_Etablissement").Value
            FenetreAjouterModifier.EtiquetteGestion.Text = RecordsetUneRecetteHortBudgetaire.Fields("Gestion").Value
            FenetreAjouterModifier.ZoneTexteRecette.Text = RecordsetUneRecetteHortBudgetaire.Fields("Recette").Value
            FenetreAjouterModifier.ZoneTexteDateSizer.Text = RecordsetUneRecetteHortBudgetaire.Fields("DateSizer").Value
            FenetreAjouterModifier.ZoneTexteMontant.Text = RecordsetUneRecetteHortBudgetaire.Fields("Montant").Value

            RecordsetUneRecetteHortBudgetaire.Close()
            Charger_Une_Recette_Hort_Budgetaire_A_Modifier_Mixte = True

        End If

    End Function

    ''' <summary>
    ''' Shows the matching row in the seven read-only labels of a selection window. On a miss each
    ''' label shows "." and the function returns False.
    ''' </summary>
    Function Selection_Une_Recette_Hort_Budgetaire(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean

        Call Ouvrir_Recette_Hort_Budgetaire(Identification)

        If RecordsetUneRecetteHortBudgetaire.EOF Then

            FenetreSelectionner.EtiquetteID_Recette.Text = "."
            FenetreSelectionner.EtiquetteID_Rubrique.Text = "."
            FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
            FenetreSelectionner.EtiquetteGestion.Text = "."
            FenetreSelectionner.EtiquetteRecette.Text = "."
            FenetreSelectionner.EtiquetteDateSizer.Text = "."
            FenetreSelectionner.EtiquetteMontant.Text = "."

            Selection_Une_Recette_Hort_Budgetaire = False

        Else

            FenetreSelectionner.EtiquetteID_Recette.Text = RecordsetUneRecetteHortBudgetaire.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Rubrique.Text = RecordsetUneRecetteHortBudgetaire.Fields("ID_Rubrique").Value
            FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUneRecetteHortBudgetaire.Fields("ID_Etablissement").Value
            FenetreSelectionner.EtiquetteGestion.Text = RecordsetUneRecetteHortBudgetaire.Fields("Gestion").Value
            FenetreSelectionner.EtiquetteRecette.Text = RecordsetUneRecetteHortBudgetaire.Fields("Recette").Value
            FenetreSelectionner.EtiquetteDateSizer.Text = RecordsetUneRecetteHortBudgetaire.Fields("DateSizer").Value
            FenetreSelectionner.EtiquetteMontant.Text = RecordsetUneRecetteHortBudgetaire.Fields("Montant").Value

            Selection_Une_Recette_Hort_Budgetaire = True

        End If

        RecordsetUneRecetteHortBudgetaire.Close()

    End Function

    ''' <summary>
    ''' Variant for windows without establishment and Gestion labels: only five labels are written,
    ''' whether or not a row is found.
    ''' </summary>
    Function Selection_Une_Recette_Hort_Budgetaire_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean

        Call Ouvrir_Recette_Hort_Budgetaire(Identification)

        If RecordsetUneRecetteHortBudgetaire.EOF Then

            FenetreSelectionner.EtiquetteID_Recette.Text = "."
            FenetreSelectionner.EtiquetteID_Rubrique.Text = "."
            FenetreSelectionner.EtiquetteRecette.Text = "."
            FenetreSelectionner.EtiquetteDateSizer.Text = "."
            FenetreSelectionner.EtiquetteMontant.Text = "."

            Selection_Une_Recette_Hort_Budgetaire_Mixte = False

        Else

            FenetreSelectionner.EtiquetteID_Recette.Text = RecordsetUneRecetteHortBudgetaire.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Rubrique.Text = RecordsetUneRecetteHortBudgetaire.Fields("ID_Rubrique").Value
            FenetreSelectionner.EtiquetteRecette.Text = RecordsetUneRecetteHortBudgetaire.Fields("Recette").Value
            FenetreSelectionner.EtiquetteDateSizer.Text = RecordsetUneRecetteHortBudgetaire.Fields("DateSizer").Value
            FenetreSelectionner.EtiquetteMontant.Text = RecordsetUneRecetteHortBudgetaire.Fields("Montant").Value

            Selection_Une_Recette_Hort_Budgetaire_Mixte = True

        End If

        RecordsetUneRecetteHortBudgetaire.Close()

    End Function

    ''' <summary>
    ''' Finds the shortest Recette that starts with the given text, using the appended % as the
    ''' wildcard, and stores its Identification in RecetteRecetteHortBudgetaireCourt. Returns False
    ''' and leaves that field unchanged when nothing starts with the text.
    ''' </summary>
    Function Rechercher_La_Recette_Hort_Budgetaire_Court(ByVal TexteaChercher As String) As Boolean

        Dim Longueur, Recherche As Integer
        Dim Identificateur As String
        Dim Requette As String

        Requette = "Select * From Recettes_Horts_Budgetaires Where Recette Like '" & Replace(TexteaChercher, "'", "''") & "%'"

        Call Ouvrir_Tableau_Recettes_Horts_Budgetaires_Filtrer(Requette)

        If RecordsetRecettesHortsBudgetairesFiltrer.EOF = True Then

            Rechercher_La_Recette_Hort_Budgetaire_Court = False

        Else

            Identificateur = ""

            Do While Not RecordsetRecettesHortsBudgetairesFiltrer.EOF

                Longueur = Len(RecordsetRecettesHortsBudgetairesFiltrer.Fields("Recette").Value)

                ' Recherche starts at 0, so the first row read sets the current best length and
                ' Identification.
                Select Case Recherche
                    Case Is <= 0

                        Recherche = Longueur
                        Identificateur = RecordsetRecettesHortsBudgetairesFiltrer.Fields("Identification").Value

                End Select

                ' Only a strictly shorter name replaces the current best, so among names of equal
                ' length the first one read wins. For example, for "Lo" over "Loyer" (5), "Locaux"
                ' (6) and "Lot" (3), the result is "Lot".
                Select Case Longueur
                    Case Recherche

                    Case Is < Recherche

                        Identificateur = RecordsetRecettesHortsBudgetairesFiltrer.Fields("Identification").Value
                        Recherche = Len(RecordsetRecettesHortsBudgetairesFiltrer.Fields("Recette").Value)

                    Case Is > Recherche

                End Select

                RecordsetRecettesHortsBudgetairesFiltrer.MoveNext()

            Loop

            RecetteRecetteHortBudgetaireCourt = Identificateur

            Rechercher_La_Recette_Hort_Budgetaire_Court = True

        End If

        RecordsetRecettesHortsBudgetairesFiltrer.Close()

    End Function

    ''' <summary>
    ''' Computes three sums of Montant for one establishment, keyed on the calendar year of
    ''' DateGestion. Rows whose Gestion equals that year go into Gestion, earlier years into
    ''' Reliquat, and later years into Instanse. The three queries run one after another on the
    ''' shared filtered recordset, each closed before the next one opens.
    ''' </summary>
    Sub Gestion_Recette_Hort_Budget(ByVal ID_Etablissement As String, ByVal DateGestion As Date)

        Dim Requette As String = ""

        ' Gestion is compared with the year as a quoted literal. For a date in 2020 this condition
        ' reads Gestion ='2020'.
        Requette = "Select Sum(Montant) as TotalRecette " & " From Recettes_Horts_Budgetaires " & "Where Gestion ='" & Year(DateGestion) & "' " & "And ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "'"

        Call Ouvrir_Tableau_Recettes_Horts_Budgetaires_Filtrer(Requette)

        ' SUM over no matching rows returns NULL rather than 0, so the NULL case is stored as 0
        ' explicitly.
        If IsDBNull(RecordsetRecettesHortsBudgetairesFiltrer.Fields("TotalRecette").Value) Then

            GestionRecettesHortsBudgets.Gestion = 0

        Else

            GestionRecettesHortsBudgets.Gestion = RecordsetRecettesHortsBudgetairesFiltrer.Fields("TotalRecette").Value

        End If

        RecordsetRecettesHortsBudgetairesFiltrer.Close()

        ' Same sum restricted to earlier years with Gestion <'2020', which feeds Reliquat.
        Requette = "Select Sum(Montant) as TotalRecette " & " From Recettes_Horts_Budgetaires " & "Where Gestion <'" & Year(DateGestion) & "' " & "And ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "'"

        Call Ouvrir_Tableau_Recettes_Horts_Budgetaires_Filtrer(Requette)

        If IsDBNull(RecordsetRecettesHortsBudgetairesFiltrer.Fields("TotalRecette").Value) Then

            GestionRecettesHortsBudgets.Reliquat = 0

        Else

            GestionRecettesHortsBudgets.Reliquat = RecordsetRecettesHortsBudgetairesFiltrer.Fields("TotalRecette").Value

        End If

        RecordsetRecettesHortsBudgetairesFiltrer.Close()

        ' Same sum restricted to later years with Gestion >'2020', which feeds Instanse.
        Requette = "Select Sum(Montant) as TotalRecette " & " From Recettes_Horts_Budgetaires " & "Where Gestion >'" & Year(DateGestion) & "' " & "And ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "'"

        Call Ouvrir_Tableau_Recettes_Horts_Budgetaires_Filtrer(Requette)

        If IsDBNull(RecordsetRecettesHortsBudgetairesFiltrer.Fields("TotalRecette").Value) Then

            GestionRecettesHortsBudgets.Instanse = 0

        Else

            GestionRecettesHortsBudgets.Instanse = RecordsetRecettesHortsBudgetairesFiltrer.Fields("TotalRecette").Value

        End If

        RecordsetRecettesHortsBudgetairesFiltrer.Close()

    End Sub

End Module
