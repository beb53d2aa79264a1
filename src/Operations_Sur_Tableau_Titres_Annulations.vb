''' <summary>
''' Reads, lists, adds and updates rows of the Titres_Annulations table through ADODB, and shows
''' them on MSFlexGrid grids, combo boxes and late-bound form labels. Each Ouvrir routine replaces
''' one of three shared recordsets, and its caller reads from it and then closes it, so these calls
''' must not overlap on the same recordset. Charger_Un_Titre_Annulation copies one row into the
''' shared TitreAnnulationCharger, which Replace_Identificateur and Proposer then read.
''' Rechercher_Le_Titre_Annulation_Court leaves its pick in TitreAnnulationCourt for
''' Proposer_Un_Titre_Annulation_Plus_Court to load. SQL text is built by doubling single quotes in
''' user values so they stay inside the quoted literal.
''' </summary>
Module Operations_Sur_Tableau_Titres_Annulations
    ''' <summary>
    ''' One row of Titres_Annulations; each member is read from and written to the table column of
    ''' the same name.
    ''' </summary>
    Structure TitreAnnulation
        ''' <summary>
        ''' Five-digit zero-padded text built by Ajouter_Un_Titre_Annulation, for example "00042".
        ''' </summary>
        Dim Identification As String                        'Notre clé primaire.
        Dim ID_TitrePerceptionEmis As String
        Dim Numero As Integer
        Dim DateTitre As Date
        Dim Montant As Double
    End Structure

    ''' <summary>
    ''' Replaced on each call to Ouvrir_Tableau_Titres_Annulations and closed by
    ''' Ajouter_Un_Titre_Annulation after its insert.
    ''' </summary>
    Public RecordsetTitresAnnulations As ADODB.Recordset       'Tout les titres annulations.
    ''' <summary>
    ''' Shared by every routine that runs a filter query; each one reopens it, reads it to the end
    ''' and closes it.
    ''' </summary>
    Public RecordsetTitresAnnulationsFiltrer As ADODB.Recordset    'Tout les titres annulations filtrer.
    ''' <summary>
    ''' Holds the rows matching one Identification; reopened and closed by each loader, selector and
    ''' Modifier.
    ''' </summary>
    Public RecordsetUnTitreAnnulation As ADODB.Recordset       'Un seul titre annulation.

    ''' <summary>
    ''' Filled only when Charger_Un_Titre_Annulation finds a row; on a miss it keeps the values of
    ''' the previous successful load.
    ''' </summary>
    Public TitreAnnulationCharger As TitreAnnulation        'Un titre annulation, pour modification.
    ''' <summary>
    ''' Holds the Identification, not the ID_TitrePerceptionEmis, of the row picked by
    ''' Rechercher_Le_Titre_Annulation_Court.
    ''' </summary>
    Public TitreAnnulationCourt As String                   'Un Titre annulation à cherche sil exist et le quel est plus courte et qui debute par les memes lettres.

#Region ""
    ''' <summary>
    ''' Opens the whole table with a client-side cursor, so Ajouter_Un_Titre_Annulation can call
    ''' MoveLast and read RecordCount on it.
    ''' </summary>
    Sub Ouvrir_Tableau_Titres_Annulations()
        Dim Requette As String
        Requette = "Select * From Titres_Annulations"
        RecordsetTitresAnnulations = New ADODB.Recordset
        With RecordsetTitresAnnulations
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(Requette)
        End With
    End Sub
    ''' <summary>
    ''' Runs the caller's SQL as given, with no escaping here, so callers must double single quotes
    ''' in any value they put in the query.
    ''' </summary>
    Sub Ouvrir_Tableau_Titres_Annulations_Filtrer(ByVal RequetteFilter As String)
        RecordsetTitresAnnulationsFiltrer = New ADODB.Recordset
        With RecordsetTitresAnnulationsFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(RequetteFilter)
        End With
    End Sub
    Sub Ouvrir_Titre_Annulation(ByVal Identification As String)
        Dim Requette As String
        ' Doubling each single quote keeps the Identification inside the literal; LIKE with no %
        ' compares the whole value.
        Requette = "Select * From Titres_Annulations WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"
        RecordsetUnTitreAnnulation = New ADODB.Recordset
        With RecordsetUnTitreAnnulation
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(Requette)
        End With
    End Sub
#End Region
#Region ""
    ''' <summary>
    ''' Fills a grid whose row 0 is the header, one record per row starting at row 1, in columns 0
    ''' to 4.
    ''' </summary>
    Sub Afficher_Tableau_Titres_Annulations_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim Ligne As Integer
        Call Ouvrir_Tableau_Titres_Annulations_Filtrer(RequetteFilter)
        ' With no match only the header row is kept.
        If RecordsetTitresAnnulationsFiltrer.EOF Then
            MicrosoftFlexGrid.Rows = 1
        Else
            While Not RecordsetTitresAnnulationsFiltrer.EOF
                Ligne = Ligne + 1
                ' Rows is set again on each record, so it ends at record count + 1 and drops any
                ' rows left from an earlier, longer listing.
                MicrosoftFlexGrid.Rows = Ligne + 1
                MicrosoftFlexGrid.TextMatrix(Ligne, 0) = RecordsetTitresAnnulationsFiltrer.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(Ligne, 1) = RecordsetTitresAnnulationsFiltrer.Fields("ID_TitrePerceptionEmis").Value
                MicrosoftFlexGrid.TextMatrix(Ligne, 2) = RecordsetTitresAnnulationsFiltrer.Fields("Numero").Value
                MicrosoftFlexGrid.TextMatrix(Ligne, 3) = RecordsetTitresAnnulationsFiltrer.Fields("DateTitre").Value
                MicrosoftFlexGrid.TextMatrix(Ligne, 4) = RecordsetTitresAnnulationsFiltrer.Fields("Montant").Value
                RecordsetTitresAnnulationsFiltrer.MoveNext()
            End While
        End If
        RecordsetTitresAnnulationsFiltrer.Close()
    End Sub
    ''' <summary>
    ''' Appends the cancellation titles of one issued title below whatever rows the grid already
    ''' holds, so a caller can list them after other entries; the grid needs at least six columns.
    ''' </summary>
    Sub Afficher_Tableau_Titres_Annulations_Titre_Perception_Emis(ByVal ID_TitrePerceptionEmis As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim RequetteFilter As String = ""
        Dim Ligne As Integer
        RequetteFilter = "Select * From Titres_Annulations Where ID_TitrePerceptionEmis Like '" & Replace(ID_TitrePerceptionEmis, "'", "''") & "'"
        ' Column 5 stays the current column so that each Row change in the loop makes
        ' CellAlignment apply to the amount cell of that row.
        MicrosoftFlexGrid.Col = 5
        Call Ouvrir_Tableau_Titres_Annulations_Filtrer(RequetteFilter)
        If RecordsetTitresAnnulationsFiltrer.EOF Then
        Else
            ' Starts after the last existing row: a grid with 3 rows and 2 matches gets rows 3 and
            ' 4 filled and ends with 5 rows.
            Ligne = MicrosoftFlexGrid.Rows - 1
            While Not RecordsetTitresAnnulationsFiltrer.EOF
                Ligne = Ligne + 1
                MicrosoftFlexGrid.Rows = Ligne + 1
                MicrosoftFlexGrid.TextMatrix(Ligne, 0) = RecordsetTitresAnnulationsFiltrer.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(Ligne, 1) = RecordsetTitresAnnulationsFiltrer.Fields("ID_TitrePerceptionEmis").Value
                ' Fixed label in column 2 that marks these rows as cancellation titles; the stored
                ' fields move one column right from Numero on.
                MicrosoftFlexGrid.TextMatrix(Ligne, 2) = "TITRE D'ANNULATION"
                MicrosoftFlexGrid.TextMatrix(Ligne, 3) = RecordsetTitresAnnulationsFiltrer.Fields("Numero").Value
                MicrosoftFlexGrid.TextMatrix(Ligne, 4) = RecordsetTitresAnnulationsFiltrer.Fields("DateTitre").Value
                ' The amount goes through Chaine_Montant, while the other listings put the raw
                ' Montant value in the grid.
                MicrosoftFlexGrid.TextMatrix(Ligne, 5) = Chaine_Montant(RecordsetTitresAnnulationsFiltrer.Fields("Montant").Value)
                RecordsetTitresAnnulationsFiltrer.MoveNext()
                MicrosoftFlexGrid.Row = Ligne
                MicrosoftFlexGrid.CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
            End While
        End If
        RecordsetTitresAnnulationsFiltrer.Close()
    End Sub
    ''' <summary>
    ''' Writes one record into column 1 of the five-row layout that
    ''' Redimonsionner_Grid_Proprieter_Tableau_Titres_Annulations sets up, with row order
    ''' Identification, ID_TitrePerceptionEmis, Numero, Date, Montant.
    ''' </summary>
    Sub Afficher_Detail_Titre_Annulation_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim Ligne As Integer
        Call Ouvrir_Titre_Annulation(Identification)
        ' When nothing matches, the five value cells are blanked so no earlier record stays on
        ' screen.
        If RecordsetUnTitreAnnulation.EOF Then
            MicrosoftFlexGrid.TextMatrix(0, 1) = ""
            MicrosoftFlexGrid.TextMatrix(1, 1) = ""
            MicrosoftFlexGrid.TextMatrix(2, 1) = ""
            MicrosoftFlexGrid.TextMatrix(3, 1) = ""
            MicrosoftFlexGrid.TextMatrix(4, 1) = ""
        Else
            ' If several rows match, each one overwrites the same cells and the last one read is
            ' what stays shown.
            While Not RecordsetUnTitreAnnulation.EOF
                Ligne = Ligne + 1
                MicrosoftFlexGrid.Rows = 5
                MicrosoftFlexGrid.TextMatrix(0, 1) = RecordsetUnTitreAnnulation.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(1, 1) = RecordsetUnTitreAnnulation.Fields("ID_TitrePerceptionEmis").Value
                MicrosoftFlexGrid.TextMatrix(2, 1) = RecordsetUnTitreAnnulation.Fields("Numero").Value
                MicrosoftFlexGrid.TextMatrix(3, 1) = RecordsetUnTitreAnnulation.Fields("DateTitre").Value
                MicrosoftFlexGrid.TextMatrix(4, 1) = RecordsetUnTitreAnnulation.Fields("Montant").Value
                RecordsetUnTitreAnnulation.MoveNext()
            End While
        End If
        RecordsetUnTitreAnnulation.Close()
    End Sub
    ''' <summary>
    ''' Sets up the five header cells and column widths used by
    ''' Afficher_Tableau_Titres_Annulations_Filtrer.
    ''' </summary>
    Sub Redimonsionner_Grid_Pour_Tableau_Titres_Annulations(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 5
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(0, 1) = "ID_TitrePerceptionEmis:"
        MicrosoftFlexGrid.TextMatrix(0, 2) = "Numero:"
        MicrosoftFlexGrid.TextMatrix(0, 3) = "Date:"
        MicrosoftFlexGrid.TextMatrix(0, 4) = "Montant:"

        ' Each of the five columns gets the same width, 20 percent of the grid Width times 14.3: a
        ' Width of 500 gives 100 × 14.3 = 1430.
        MicrosoftFlexGrid.ColWidth(0) = (MicrosoftFlexGrid.Width * 20 / 100) * 14.3
        MicrosoftFlexGrid.ColWidth(1) = (MicrosoftFlexGrid.Width * 20 / 100) * 14.3
        MicrosoftFlexGrid.ColWidth(2) = (MicrosoftFlexGrid.Width * 20 / 100) * 14.3
        MicrosoftFlexGrid.ColWidth(3) = (MicrosoftFlexGrid.Width * 20 / 100) * 14.3
        MicrosoftFlexGrid.ColWidth(4) = (MicrosoftFlexGrid.Width * 20 / 100) * 14.3
    End Sub
    ''' <summary>
    ''' Walks the data rows and, in the given column, replaces each cell that holds a known
    ''' Identification with that title's ID_TitrePerceptionEmis; cells that match nothing keep their
    ''' text.
    ''' </summary>
    Sub Replace_Identificateur_Titre_Annulation_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, ByVal IndexColone As Integer)
        Dim Ligne As Integer
        Dim ArretImediat As Boolean
        ' Row 1 is read before the bound check, so the grid needs at least one data row below the
        ' header.
        While Not ArretImediat
            Ligne = Ligne + 1
            ' Each successful lookup overwrites the shared TitreAnnulationCharger as a side
            ' effect.
            Select Case Charger_Un_Titre_Annulation(MicrosoftFlexGrid.TextMatrix(Ligne, IndexColone))
                Case True
                    MicrosoftFlexGrid.TextMatrix(Ligne, IndexColone) = TitreAnnulationCharger.ID_TitrePerceptionEmis
                Case False
                    ArretImediat = False
            End Select
            ' The loop stops once the last row, Rows - 1, has been handled: with Rows = 4, rows 1,
            ' 2 and 3 are processed.
            Select Case Ligne
                Case Is >= MicrosoftFlexGrid.Rows - 1
                    ArretImediat = True
                Case Else
                    ArretImediat = False
            End Select
        End While
    End Sub
    ''' <summary>
    ''' Builds a two-column property sheet with one label per row in column 0 and the values in
    ''' column 1, as filled by Afficher_Detail_Titre_Annulation_Sur_Grid.
    ''' </summary>
    Sub Redimonsionner_Grid_Proprieter_Tableau_Titres_Annulations(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 5
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(1, 0) = "ID_TitrePerceptionEmis:"
        MicrosoftFlexGrid.TextMatrix(2, 0) = "Numero:"
        MicrosoftFlexGrid.TextMatrix(3, 0) = "Date:"
        MicrosoftFlexGrid.TextMatrix(4, 0) = "Montant:"
        ' Label column gets 20 percent and value column 80 percent of Width, each times 14.6: a
        ' Width of 500 gives 1460 and 5840.
        MicrosoftFlexGrid.ColWidth(0) = (MicrosoftFlexGrid.Width * 0.2) * 14.6
        MicrosoftFlexGrid.ColWidth(1) = (MicrosoftFlexGrid.Width * 0.8) * 14.6
    End Sub
    ''' <summary>
    ''' Fills two combo boxes in parallel, identifiers in one and ID_TitrePerceptionEmis in the
    ''' other, so that the same index in both refers to the same record.
    ''' </summary>
    Sub Filtere_TABLEAU_Titres_Annulations_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As ComboBox, ByVal ListeZoneTexteChamps As ComboBox, ByVal RequetteFilter As String)
        Dim IndexRemove As Integer
        Dim IndexAdd As Integer
        'Supresion total de la liste.
        If ListeZoneTexteID_Champs.Items.Count = 0 Then
        Else
            Dim ArretImediat As Boolean
            IndexRemove = 0
            ' Removal runs from the last index down to 0, so removing an item never shifts the
            ' index still to be removed; the count of the identifier list is used for both lists,
            ' which only works while both hold the same number of items.
            IndexRemove = ListeZoneTexteID_Champs.Items.Count - 1
            While Not ArretImediat
                ListeZoneTexteID_Champs.Items.RemoveAt(IndexRemove)
                ListeZoneTexteChamps.Items.RemoveAt(IndexRemove)
                IndexRemove = IndexRemove - 1
                Select Case IndexRemove
                    Case Is < 0
                        ArretImediat = True
                    Case Else
                        ArretImediat = False
                End Select
            End While
        End If
        ' The query must return Identification and ID_TitrePerceptionEmis columns, since both are
        ' read by name below.
        Call Ouvrir_Tableau_Titres_Annulations_Filtrer(RequetteFilter)
        If RecordsetTitresAnnulationsFiltrer.EOF Then
        Else
            While Not RecordsetTitresAnnulationsFiltrer.EOF
                IndexAdd = IndexAdd + 1
                ' Items are added in pairs, which keeps the index pairing that
                ' Synchroniser_Listes_Zone_de_Texte_Titres_Annulations relies on.
                ListeZoneTexteID_Champs.Items.Add(RecordsetTitresAnnulationsFiltrer.Fields("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetTitresAnnulationsFiltrer.Fields("ID_TitrePerceptionEmis").Value)
                RecordsetTitresAnnulationsFiltrer.MoveNext()
            End While
        End If
        RecordsetTitresAnnulationsFiltrer.Close()
    End Sub
    ''' <summary>
    ''' The window is late-bound, so it must expose labels with exactly these names or the call
    ''' fails at run time.
    ''' </summary>
    Sub Initialisation_Un_Titre_Annulation_Selectionner(ByVal FenetreSelectionner As Object)
        FenetreSelectionner.EtiquetteID_.Text = ""
        FenetreSelectionner.EtiquetteID_TitrePerceptionEmis.Text = ""
        FenetreSelectionner.EtiquetteNumero.Text = ""
        FenetreSelectionner.EtiquetteDateTitre.Text = ""
        FenetreSelectionner.EtiquetteMontant.Text = ""
    End Sub
    ''' <summary>
    ''' Completes the text being typed: it looks for the shortest ID_TitrePerceptionEmis that starts
    ''' with Texte and shows that record's fields on the window.
    ''' </summary>
    Sub Proposer_Un_Titre_Annulation_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)
        If Rechercher_Le_Titre_Annulation_Court(Texte) = False Then
            ' On no match only the identifier label is set to "00000"; the other labels keep what
            ' they showed.
            Fenetre.EtiquetteID_.Text = "00000"
        Else
            Call Charger_Un_Titre_Annulation(TitreAnnulationCourt)
            Fenetre.EtiquetteID_.Text = TitreAnnulationCharger.Identification
            Fenetre.EtiquetteID_TitrePerceptionEmis.Text = TitreAnnulationCharger.ID_TitrePerceptionEmis
            Fenetre.EtiquetteNumero.Text = TitreAnnulationCharger.Numero
            Fenetre.EtiquetteDateTitre.Text = TitreAnnulationCharger.DateTitre
            Fenetre.EtiquetteMontant.Text = TitreAnnulationCharger.Montant

            ' Selects the part of the text box beyond the typed prefix: with "AB" typed and "ABC"
            ' in the box, SelectionStart is 2 and SelectionLength 1, so "C" is highlighted.
            Fenetre.ZoneTexte.SelectionStart = Len(Texte)
            Fenetre.ZoneTexte.SelectionLength = Len(Fenetre.ZoneTexte.Text) - Len(Texte)
        End If
    End Sub
    ''' <summary>
    ''' Uses the shared index of the paired lists: the identifier list is moved to the index chosen
    ''' in the field list, and each label shows its list's selected item.
    ''' </summary>
    Sub Synchroniser_Listes_Zone_de_Texte_Titres_Annulations(ByVal ListeZoneTexteIDentificateur As ComboBox, ByVal ListeZoneTexteChamp As ComboBox, ByVal EtiquetteIdentification As Label, ByVal EtiquetteChamp As Label)
        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem
    End Sub
#End Region
#Region ""
    ''' <summary>
    ''' Inserts a new row whose Identification is the current row count plus one, padded to five
    ''' digits; the structure is passed ByVal, so the caller's copy does not receive the new
    ''' Identification.
    ''' </summary>
    Function Ajouter_Un_Titre_Annulation(ByVal Le_TitreAnnulation As TitreAnnulation) As Boolean
        Dim Index As Long
        Call Ouvrir_Tableau_Titres_Annulations()
        With RecordsetTitresAnnulations
            ' An empty table gives Index 1, that is "00001".
            If .EOF Then
                Index = 1
            Else
                ' MoveLast before reading RecordCount, which the client-side cursor makes
                ' available: 41 rows give Index 42 and Identification "00042".
                .MoveLast()
                Index = .RecordCount + 1
            End If
        End With
        Le_TitreAnnulation.Identification = Format(Index, "00000")
        With RecordsetTitresAnnulations
            .AddNew()
            .Fields("Identification").Value = Le_TitreAnnulation.Identification
            .Fields("ID_TitrePerceptionEmis").Value = Le_TitreAnnulation.ID_TitrePerceptionEmis
            .Fields("Numero").Value = Le_TitreAnnulation.Numero
            .Fields("DateTitre").Value = Le_TitreAnnulation.DateTitre
            .Fields("Montant").Value = Le_TitreAnnulation.Montant
            .Update()
            .Close()
        End With
        ' Returns True on every path that reaches here; a failing Update raises an error instead
        ' of returning False.
        Ajouter_Un_Titre_Annulation = True
    End Function
    ''' <summary>
    ''' Finds the row by Identification and rewrites every column from the structure; returns False
    ''' and changes nothing when no row matches.
    ''' </summary>
    Function Modifier_Un_Titre_Annulation(ByVal Le_TitreAnnulation As TitreAnnulation) As Boolean
        Call Ouvrir_Titre_Annulation(Le_TitreAnnulation.Identification)
        With RecordsetUnTitreAnnulation
            If .EOF Then
                Modifier_Un_Titre_Annulation = False
            Else
                ' The key is written back with the same value it was looked up by.
                .Fields("Identification").Value = Le_TitreAnnulation.Identification
                .Fields("ID_TitrePerceptionEmis").Value = Le_TitreAnnulation.ID_TitrePerceptionEmis
                .Fields("Numero").Value = Le_TitreAnnulation.Numero
                .Fields("DateTitre").Value = Le_TitreAnnulation.DateTitre
                .Fields("Montant").Value = Le_TitreAnnulation.Montant
                .Update()
                Modifier_Un_Titre_Annulation = True
            End If
            ' Closed on both paths, so the shared recordset is never left open after a call.
            .Close()
        End With
    End Function
#End Region
#Region ""
    ''' <summary>
    ''' Returns True and fills TitreAnnulationCharger when the Identification exists; callers should
    ''' read TitreAnnulationCharger only after a True result.
    ''' </summary>
    Function Charger_Un_Titre_Annulation(ByVal Identification As String) As Boolean
        Call Ouvrir_Titre_Annulation(Identification)
        With RecordsetUnTitreAnnulation
            If .EOF Then
                Charger_Un_Titre_Annulation = False
            Else
                TitreAnnulationCharger.Identification = .Fields("Identification").Value
                TitreAnnulationCharger.ID_TitrePerceptionEmis = .Fields("ID_TitrePerceptionEmis").Value
                TitreAnnulationCharger.Numero = .Fields("Numero").Value
                TitreAnnulationCharger.DateTitre = .Fields("DateTitre").Value
                TitreAnnulationCharger.Montant = .Fields("Montant").Value
                Charger_Un_Titre_Annulation = True
            End If
            .Close()
        End With
    End Function
    ''' <summary>
    ''' Fills an add/modify window from one record; on a miss it shows "00000" as the identifier
    ''' with empty fields, which is the window's state for a new entry.
    ''' </summary>
    Function Charger_Un_Titre_Annulation_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        Call Ouvrir_Titre_Annulation(Identification)
        With RecordsetUnTitreAnnulation
            If .EOF Then
                FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
                FenetreAjouterModifier.EtiquetteID_TitrePerceptionEmis.Text = ""
                FenetreAjouterModifier.ZoneTexteNumero.Text = ""
                FenetreAjouterModifier.ZoneTexteDateTitre.Text = ""
                FenetreAjouterModifier.ZoneTexteMontant.Text = ""
                RecordsetUnTitreAnnulation.Close()
                Charger_Un_Titre_Annulation_A_Modifier = False
            Else
                FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUnTitreAnnulation.Fields("Identification").Value
                FenetreAjouterModifier.EtiquetteID_TitrePerceptionEmis.Text = RecordsetUnTitreAnnulation.Fields("ID_TitrePerceptionEmis").Value
                FenetreAjouterModifier.ZoneTexteNumero.Text = RecordsetUnTitreAnnulation.Fields("Numero").Value
                FenetreAjouterModifier.ZoneTexteDateTitre.Text = RecordsetUnTitreAnnulation.Fields("DateTitre").Value
                FenetreAjouterModifier.ZoneTexteMontant.Text = RecordsetUnTitreAnnulation.Fields("Montant").Value
                RecordsetUnTitreAnnulation.Close()
                Charger_Un_Titre_Annulation_A_Modifier = True
            End If
        End With
    End Function
    ''' <summary>
    ''' Same as Charger_Un_Titre_Annulation_A_Modifier except that the identifier goes to a label
    ''' named EtiquetteID_ instead of EtiquetteIdentification.
    ''' </summary>
    Function Charger_Un_Titre_Annulation_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        Call Ouvrir_Titre_Annulation(Identification)
        With RecordsetUnTitreAnnulation
            If .EOF Then
                FenetreAjouterModifier.EtiquetteID_.Text = "00000"
                FenetreAjouterModifier.EtiquetteID_TitrePerceptionEmis.Text = ""
                FenetreAjouterModifier.ZoneTexteNumero.Text = ""
                FenetreAjouterModifier.ZoneTexteDateTitre.Text = ""
                FenetreAjouterModifier.ZoneTexteMontant.Text = ""
                .Close()
                Charger_Un_Titre_Annulation_A_Modifier_Mixte = False
            Else
                FenetreAjouterModifier.EtiquetteID_.Text = .Fields("Identification").Value
                FenetreAjouterModifier.EtiquetteID_TitrePerceptionEmis.Text = .Fields("ID_TitrePerceptionEmis").Value
                FenetreAjouterModifier.ZoneTexteNumero.Text = .Fields("Numero").Value
                FenetreAjouterModifier.ZoneTexteDateTitre.Text = .Fields("DateTitre").Value
                FenetreAjouterModifier.ZoneTexteMontant.Text = .Fields("Montant").Value
                .Close()
                Charger_Un_Titre_Annulation_A_Modifier_Mixte = True
            End If
        End With
    End Function
#End Region
#Region ""
    ''' <summary>
    ''' Shows one record on a selection window and returns whether it was found; a miss puts "." in
    ''' each label.
    ''' </summary>
    Function Selection_Un_Titre_Annulation(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Call Ouvrir_Titre_Annulation(Identification)
        With RecordsetUnTitreAnnulation
            If .EOF Then
                FenetreSelectionner.EtiquetteID_.Text = "."
                FenetreSelectionner.EtiquetteID_TitrePerceptionEmis.Text = "."
                FenetreSelectionner.EtiquetteNumero.Text = "."
                FenetreSelectionner.EtiquetteDateTitre.Text = "."
                FenetreSelectionner.EtiquetteMontant.Text = "."
                Selection_Un_Titre_Annulation = False
            Else
                ' A found record writes its identifier to EtiquetteIdentification, while the miss
                ' path above writes EtiquetteID_, so the window must expose both names.
                FenetreSelectionner.EtiquetteIdentification.Text = RecordsetUnTitreAnnulation.Fields("Identification").Value
                FenetreSelectionner.EtiquetteID_TitrePerceptionEmis.Text = RecordsetUnTitreAnnulation.Fields("ID_TitrePerceptionEmis").Value
                FenetreSelectionner.EtiquetteNumero.Text = RecordsetUnTitreAnnulation.Fields("Numero").Value
                FenetreSelectionner.EtiquetteDateTitre.Text = RecordsetUnTitreAnnulation.Fields("DateTitre").Value
                FenetreSelectionner.EtiquetteMontant.Text = RecordsetUnTitreAnnulation.Fields("Montant").Value
                Selection_Un_Titre_Annulation = True
            End If
            .Close()
        End With
    End Function
    ''' <summary>
    ''' Same display as Selection_Un_Titre_Annulation, but the identifier always goes to
    ''' EtiquetteID_ on both paths.
    ''' </summary>
    Function Selection_Un_Titre_Annulation_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Call Ouvrir_Titre_Annulation(Identification)
        With RecordsetUnTitreAnnulation
            If .EOF Then
                FenetreSelectionner.EtiquetteID_.Text = "."
                FenetreSelectionner.EtiquetteID_TitrePerceptionEmis.Text = "."
                FenetreSelectionner.EtiquetteNumero.Text = "."
                FenetreSelectionner.EtiquetteDateTitre.Text = "."
                FenetreSelectionner.EtiquetteMontant.Text = "."
                Selection_Un_Titre_Annulation_Mixte = False
            Else
                FenetreSelectionner.EtiquetteID_.Text = .Fields("Identification").Value
                FenetreSelectionner.EtiquetteID_TitrePerceptionEmis.Text = .Fields("ID_TitrePerceptionEmis").Value
                FenetreSelectionner.EtiquetteNumero.Text = .Fields("Numero").Value
                FenetreSelectionner.EtiquetteDateTitre.Text = .Fields("DateTitre").Value
                FenetreSelectionner.EtiquetteMontant.Text = .Fields("Montant").Value
                Selection_Un_Titre_Annulation_Mixte = True
            End If
            .Close()
        End With
    End Function
#End Region
#Region ""
    ''' <summary>
    ''' Finds, among rows whose ID_TitrePerceptionEmis starts with the given text, the one whose
    ''' ID_TitrePerceptionEmis is shortest, and stores its Identification in TitreAnnulationCourt;
    ''' returns False when no row starts with the text.
    ''' </summary>
    Function Rechercher_Le_Titre_Annulation_Court(ByVal TexteaChercher As String) As Boolean
        Dim Requette As String
        Dim TexteCourt As String
        Dim LengeTexteCourt As Integer
        Dim LengeElementaire As Integer

        ' The trailing % turns the escaped text into a prefix match.
        Requette = "Select * From Titres_Annulations Where ID_TitrePerceptionEmis Like '" & Replace(TexteaChercher, "'", "''") & "%'"
        Call Ouvrir_Tableau_Titres_Annulations_Filtrer(Requette)
        If RecordsetTitresAnnulationsFiltrer.EOF Then
            Rechercher_Le_Titre_Annulation_Court = False
        Else
            TexteCourt = ""
            While Not RecordsetTitresAnnulationsFiltrer.EOF
                LengeElementaire = Len(RecordsetTitresAnnulationsFiltrer.Fields("ID_TitrePerceptionEmis").Value)
                ' The first row sets the baseline; a row whose value has length 0 leaves the
                ' baseline at 0, so the next row sets it again.
                Select Case LengeTexteCourt
                    Case Is <= 0
                        LengeTexteCourt = LengeElementaire
                        TexteCourt = RecordsetTitresAnnulationsFiltrer.Fields("Identification").Value
                    Case Is > 0
                End Select
                ' Only a strictly shorter value replaces the pick, so ties keep the earlier row:
                ' for "AB" with "ABCD" (00003), "ABC" (00007), "ABX" (00009), the pick is 00007.
                Select Case LengeElementaire
                    Case LengeTexteCourt
                    Case Is < LengeTexteCourt
                        TexteCourt = RecordsetTitresAnnulationsFiltrer.Fields("Identification").Value
                        LengeTexteCourt = Len(RecordsetTitresAnnulationsFiltrer.Fields("ID_TitrePerceptionEmis").Value)
                    Case Is > LengeTexteCourt
                End Select
                RecordsetTitresAnnulationsFiltrer.MoveNext()
            End While
            TitreAnnulationCourt = TexteCourt
            Rechercher_Le_Titre_Annulation_Court = True
        End If
        RecordsetTitresAnnulationsFiltrer.Close()
    End Function
#End Region
#Region ""
    ''' <summary>
    ''' Returns the total Montant of all cancellation titles for one issued title.
    ''' </summary>
    Function Reduction_Titre_Perception_Emis(ByVal ID_TitrePerceptionEmis As String) As Double
        Dim Requette As String
        Requette = "Select Sum(Montant) as TotalReduction From Titres_Annulations Where ID_TitrePerceptionEmis Like '" & Replace(ID_TitrePerceptionEmis, "'", "''") & "'"
        Call Ouvrir_Tableau_Titres_Annulations_Filtrer(Requette)
        ' SUM over no matching rows yields one row holding NULL rather than no row, so NULL is
        ' read as a total of 0 and no EOF check is needed.
        If IsDBNull(RecordsetTitresAnnulationsFiltrer.Fields("TotalReduction").Value) Then
            Reduction_Titre_Perception_Emis = 0
        Else
            Reduction_Titre_Perception_Emis = RecordsetTitresAnnulationsFiltrer.Fields("TotalReduction").Value
        End If
        RecordsetTitresAnnulationsFiltrer.Close()
    End Function
#End Region
End Module
