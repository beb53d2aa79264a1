''' <summary>
''' Reads and writes rows of the Chapitres table through ADO recordsets and copies them into flex
''' grids, combo boxes and the labels and text boxes of forms passed in as late-bound objects. Three
''' shared recordsets do the work: one for the whole table, one for any query a caller supplies and
''' one for a lookup by Identification. The routines that use them open their recordset afresh
''' through an Ouvrir_ routine and close it before returning normally. Lookups that load a record
''' into memory leave it in the shared ChapitreCharger, and the shortest-prefix search leaves its
''' result in ChapitreChapitreCourt, so callers read those fields right after the call that fills
''' them. A grid must first be shaped by one of the two sizing routines before a display routine
''' fills it: either as a table with one row per chapter or as a two-column property sheet.
''' </summary>
Module Operations_Sur_Tableau_Chapitres

    ''' <summary>
    ''' Holds one Chapitres row in memory, with all five columns as strings; Ajouter_Un_Chapitre and
    ''' Modifier_Un_Chapitre write its fields to the table in this order, and Charger_Un_Chapitre
    ''' fills it back.
    ''' </summary>
    Structure Chapitre
        Dim Identification, ID_Section, ID_Minister, Codification, Chapitre As String
    End Structure

    ''' <summary>
    ''' Recordsets shared by the whole module: RecordsetChapitres spans the table for inserts,
    ''' RecordsetChapitresFiltrer holds the result of whatever query a caller supplies, and
    ''' RecordsetUnChapitre holds the rows matching one Identification. Each is replaced by a new
    ''' object on every open, so a routine that opened one of them loses it if a nested call opens
    ''' the same one again.
    ''' </summary>
    Public RecordsetChapitres, RecordsetChapitresFiltrer, RecordsetUnChapitre As ADODB.Recordset
    ''' <summary>
    ''' Filled only by Charger_Un_Chapitre on a successful lookup; a failed lookup leaves the
    ''' previous chapter's values in place.
    ''' </summary>
    Public ChapitreCharger As Chapitre
    ''' <summary>
    ''' Identification of the shortest chapter found by the last successful
    ''' Rechercher_Le_Chapitre_Court; Proposer_Un_Chapitre_Plus_Court reads it right after that
    ''' call.
    ''' </summary>
    Public ChapitreChapitreCourt As String

    ''' <summary>
    ''' Opens every row of Chapitres with a client-side, updatable cursor; Ajouter_Un_Chapitre uses
    ''' it both to count the rows and to append a new one, and closes it afterwards.
    ''' </summary>
    Sub Ouvrir_Tableau_Chapitres()
        Dim SqlChapitres As String

        SqlChapitres = "Select * From Chapitres"
        RecordsetChapitres = New ADODB.Recordset
        With RecordsetChapitres
            .ActiveConnection = ChaineDeConnexion 'Connexion avec la base des données.        
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic 'ouvrir les enregistrements.     
            .LockType = ADODB.LockTypeEnum.adLockOptimistic 'Verouiller les entégistrement pendant la modification.      
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient 'Definir l'emplacement du curseur.
            .Open(SqlChapitres) 'Commande SQL à exécuter "Requette"      
        End With
    End Sub

    ''' <summary>
    ''' Runs a complete SQL statement supplied by the caller, not just a WHERE clause, with the same
    ''' cursor settings; the text is passed as is, so quoting any values inside it is left to the
    ''' caller, as Rechercher_Le_Chapitre_Court does.
    ''' </summary>
    Sub Ouvrir_Tableau_Chapitres_Filtrer(ByVal RequetteFilter As String)
        RecordsetChapitresFiltrer = New ADODB.Recordset
        With RecordsetChapitresFiltrer
            .ActiveConnection = ChaineDeConnexion 'Connexion avec la base des données.        
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic 'ouvrir les enregistrements.     
            .LockType = ADODB.LockTypeEnum.adLockOptimistic 'Verouiller les entégistrement pendant la modification.      
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient 'Definir l'emplacement du curseur.
            .Open(RequetteFilter) 'Commande SQL à exécuter "Requette"      
        End With
    End Sub

    ''' <summary>
    ''' Opens the rows whose Identification matches the given text into RecordsetUnChapitre; every
    ''' lookup, detail display and update in the module goes through it and reads only the current
    ''' row, so with several matches the first is used, except in Afficher_Detail_Chapitre_Sur_Grid,
    ''' which ends on the last.
    ''' </summary>
    Sub Ouvrir_Chapitre(ByVal Identification As String)
        Dim SqlChapitres As String

        ' Like with no added wildcard matches the Identification literally unless the value itself
        ' holds wildcard characters. Doubling each single quote keeps a quote inside the value
        ' from ending the SQL literal, e.g. O'B becomes 'O''B'.
        SqlChapitres = "Select * From Chapitres " &
                        "WHERE Identification Like '" &
                        Replace(Identification, "'", "''") &
                        "'"
        RecordsetUnChapitre = New ADODB.Recordset
        With RecordsetUnChapitre
            .ActiveConnection = ChaineDeConnexion 'Connexion avec la base des données.
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic 'ouvrir les enregistrements.
            .LockType = ADODB.LockTypeEnum.adLockOptimistic 'Verouiller les entégistrement pendant la modification.
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient 'Definir l'emplacement du curseur.
            .Open(SqlChapitres) 'Commande SQL à exécuter "Requette" 
        End With
    End Sub

    ''' <summary>
    ''' Lists the rows of a caller-supplied query in a grid laid out by
    ''' Redimonsionner_Grid_Pour_Tableau_Chapitres: row 0 stays as the header and each record goes
    ''' to the next row, with columns 0 to 4 in table order.
    ''' </summary>
    Sub Afficher_Tableau_Chapitres_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim IndexLigneTableau As Integer

        Ouvrir_Tableau_Chapitres_Filtrer(RequetteFilter)

        ' With no result only the header row is kept, which also drops the rows left from a
        ' previous listing.
        If RecordsetChapitresFiltrer.EOF Then
            MicrosoftFlexGrid.Rows = 1
        Else
            Do While Not RecordsetChapitresFiltrer.EOF
                IndexLigneTableau = IndexLigneTableau + 1
                ' Rows grows by one per record, so three records end with Rows = 4 (header plus
                ' rows 1 to 3); a longer previous listing is cut down to that count by the same
                ' assignments.
                MicrosoftFlexGrid.Rows = IndexLigneTableau + 1
                MicrosoftFlexGrid.TextMatrix(IndexLigneTableau, 0) = RecordsetChapitresFiltrer.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(IndexLigneTableau, 1) = RecordsetChapitresFiltrer.Fields("ID_Section").Value
                MicrosoftFlexGrid.TextMatrix(IndexLigneTableau, 2) = RecordsetChapitresFiltrer.Fields("ID_Minister").Value
                MicrosoftFlexGrid.TextMatrix(IndexLigneTableau, 3) = RecordsetChapitresFiltrer.Fields("Codification").Value
                MicrosoftFlexGrid.TextMatrix(IndexLigneTableau, 4) = RecordsetChapitresFiltrer.Fields("Chapitre").Value
                RecordsetChapitresFiltrer.MoveNext()
            Loop
        End If

        RecordsetChapitresFiltrer.Close()
    End Sub

    ''' <summary>
    ''' Fills the value column of the property-sheet grid set up by
    ''' Redimonsionner_Grid_Proprieter_Tableau_Chapitres, one field per row from 0 to 4.
    ''' </summary>
    Sub Afficher_Detail_Chapitre_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim IndexLigneTableau As Integer

        Ouvrir_Chapitre(Identification)

        ' On no match the five value cells are blanked without touching Rows, so the grid must
        ' already have at least five rows.
        If RecordsetUnChapitre.EOF Then
            MicrosoftFlexGrid.TextMatrix(0, 1) = ""
            MicrosoftFlexGrid.TextMatrix(1, 1) = ""
            MicrosoftFlexGrid.TextMatrix(2, 1) = ""
            MicrosoftFlexGrid.TextMatrix(3, 1) = ""
            MicrosoftFlexGrid.TextMatrix(4, 1) = ""
        Else
            ' Each matching record overwrites the same five cells, so with several matches the
            ' last one stays shown.
            Do While Not RecordsetUnChapitre.EOF
                IndexLigneTableau = IndexLigneTableau + 1
                ' Keeps at least five rows for the five fields without shrinking a larger grid.
                MicrosoftFlexGrid.Rows = Math.Max(MicrosoftFlexGrid.Rows, 5)
                MicrosoftFlexGrid.TextMatrix(0, 1) = RecordsetUnChapitre.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(1, 1) = RecordsetUnChapitre.Fields("ID_Section").Value
                MicrosoftFlexGrid.TextMatrix(2, 1) = RecordsetUnChapitre.Fields("ID_Minister").Value
                MicrosoftFlexGrid.TextMatrix(3, 1) = RecordsetUnChapitre.Fields("Codification").Value
                MicrosoftFlexGrid.TextMatrix(4, 1) = RecordsetUnChapitre.Fields("Chapitre").Value
                RecordsetUnChapitre.MoveNext()
            Loop
        End If

        RecordsetUnChapitre.Close()
    End Sub

    ''' <summary>
    ''' Shapes a grid for Afficher_Tableau_Chapitres_Filtrer: five columns with their titles in the
    ''' header row, in the same order the listing fills them.
    ''' </summary>
    Sub Redimonsionner_Grid_Pour_Tableau_Chapitres(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 5 'Dimonsioner les colonnes.
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:" 'Zone qui va contenir une valeur.
        MicrosoftFlexGrid.TextMatrix(0, 1) = "ID_Section:"
        MicrosoftFlexGrid.TextMatrix(0, 2) = "ID_Minister:"
        MicrosoftFlexGrid.TextMatrix(0, 3) = "Codification:"
        MicrosoftFlexGrid.TextMatrix(0, 4) = "Chapitre:"
        ' Each column is set to Width * 20 / 100 * 14.3, that is 2.86 times the grid's Width; for
        ' a Width of 1000 every column gets 2860.
        MicrosoftFlexGrid.ColWidth(0) = MicrosoftFlexGrid.Width * 20 / 100 * 14.3 'Dimonsioner la somme taille des colonnes.
        MicrosoftFlexGrid.ColWidth(1) = MicrosoftFlexGrid.Width * 20 / 100 * 14.3
        MicrosoftFlexGrid.ColWidth(2) = MicrosoftFlexGrid.Width * 20 / 100 * 14.3
        MicrosoftFlexGrid.ColWidth(3) = MicrosoftFlexGrid.Width * 20 / 100 * 14.3
        MicrosoftFlexGrid.ColWidth(4) = MicrosoftFlexGrid.Width * 20 / 100 * 14.3
    End Sub

    ''' <summary>
    ''' Walks the data rows of a grid and, in the given column, replaces each cell that holds a
    ''' chapter Identification with that chapter's ID_Section; cells with no matching chapter are
    ''' left as they are.
    ''' </summary>
    Sub Replace_Identificateur_Chapitre_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, ByVal IndexColone As Integer)
        Dim IndexLigneTableau As Integer
        Dim Bloqeur As Boolean
        ' A grid with only its header row (Rows <= 1) skips the loop entirely.
        Bloqeur = (MicrosoftFlexGrid.Rows <= 1)

Loop_Tant_Que:  While Not (Bloqeur)
            IndexLigneTableau = IndexLigneTableau + 1
            ' Charger_Un_Chapitre loads the match into ChapitreCharger, which is read at once on
            ' the next line; each found lookup overwrites it.
            Select Case Charger_Un_Chapitre(MicrosoftFlexGrid.TextMatrix(IndexLigneTableau, IndexColone))
                Case (False)
                    Bloqeur = False
                Case (True)
                    MicrosoftFlexGrid.TextMatrix(IndexLigneTableau, IndexColone) = ChapitreCharger.ID_Section
            End Select
            ' The loop ends after the row at index Rows - 1, so with Rows = 4 it handles rows 1, 2
            ' and 3 and never reads the header row 0.
            Select Case IndexLigneTableau
                Case (MicrosoftFlexGrid.Rows - 1)
                    Bloqeur = True
                Case Else
                    Bloqeur = False
            End Select
        End While
    End Sub

    ''' <summary>
    ''' Shapes a grid as a five-row, two-column property sheet, with field names down column 0 and
    ''' values in column 1 for Afficher_Detail_Chapitre_Sur_Grid.
    ''' </summary>
    Sub Redimonsionner_Grid_Proprieter_Tableau_Chapitres(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 5
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(1, 0) = "ID_Section:"
        MicrosoftFlexGrid.TextMatrix(2, 0) = "ID_Minister:"
        MicrosoftFlexGrid.TextMatrix(3, 0) = "Codification:"
        MicrosoftFlexGrid.TextMatrix(4, 0) = "Chapitre:"
        ' Column 0 gets 0.2 * 14.6 of Width and column 1 gets 0.8 * 14.6, a ratio of 1 to 4; for a
        ' Width of 1000 that is 2920 and 11680.
        MicrosoftFlexGrid.ColWidth(0) = MicrosoftFlexGrid.Width * 0.2 * 14.6
        MicrosoftFlexGrid.ColWidth(1) = MicrosoftFlexGrid.Width * 0.8 * 14.6
    End Sub

    ''' <summary>
    ''' Refills two combo boxes as parallel lists from a caller-supplied query, with Identification
    ''' in the first and Chapitre in the second, so index i in one names the same chapter as index i
    ''' in the other. Both lists are emptied first, then filled record by record.
    ''' </summary>
    Sub Filtere_TABLEAU_Chapitres_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As ComboBox,
                                                       ByVal ListeZoneTexteChamps As ComboBox,
                                                       ByVal RequetteFilter As String)

        Dim IndexListeZone As Integer
        Dim Bloqeur As Boolean

        If ListeZoneTexteID_Champs.Items.Count = 0 Then
            'Liste vide.
        Else
            IndexListeZone = 0

            With ListeZoneTexteID_Champs
                ' Removal starts from the last index and moves down, so each RemoveAt leaves the
                ' positions still to remove unchanged; with 3 items it removes at 2, 1, then 0.
                IndexListeZone = ListeZoneTexteID_Champs.Items.Count - 1 'Dimonsioner les lignes.
            End With

Loop_Tant_Que:  While Not (Bloqeur)
                ListeZoneTexteID_Champs.Items.RemoveAt(IndexListeZone)
                ' The same index is removed from the second list, which relies on it having at
                ' least as many items as the first, as it does when both were filled here.
                ListeZoneTexteChamps.Items.RemoveAt(IndexListeZone)
                IndexListeZone = IndexListeZone - 1
                Select Case IndexListeZone
                    Case Is < 0
                        Bloqeur = True
                    Case Else
                        Bloqeur = False
                End Select
            End While
        End If

        Dim IndexLigneTableau As Integer

        Ouvrir_Tableau_Chapitres_Filtrer(RequetteFilter)

        ' An empty result leaves both lists empty.
        If RecordsetChapitresFiltrer.EOF Then
            'Table vide.
        Else
            Do While Not RecordsetChapitresFiltrer.EOF
                'Itemes de l'Identificateur.
                IndexLigneTableau = IndexLigneTableau + 1
                ' Adding to both lists in the same step keeps them aligned, which
                ' Synchroniser_Listes_Zone_de_Texte_Chapitres depends on.
                ListeZoneTexteID_Champs.Items.Add(RecordsetChapitresFiltrer.Fields("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetChapitresFiltrer.Fields("Chapitre").Value)
                RecordsetChapitresFiltrer.MoveNext()
            Loop
        End If

        RecordsetChapitresFiltrer.Close() 'Fermer l'enregistrement ouvert.
    End Sub

    ''' <summary>
    ''' Blanks four labels of a selection form passed as Object; the members are looked up by name
    ''' at run time, so the form must have controls with exactly these names.
    ''' </summary>
    Sub Initialisation_Un_Chapitre_Selectionner(ByVal FenetreSelectionner As Object)
        FenetreSelectionner.EtiquetteID_Chapitre.Text = ""
        FenetreSelectionner.EtiquetteID_Section.Text = ""
        FenetreSelectionner.EtiquetteCodificationChapitre.Text = ""
        FenetreSelectionner.EtiquetteChapitre.Text = ""
    End Sub

    ''' <summary>
    ''' Autocompletes the chapter text typed so far: it finds the shortest chapter starting with
    ''' Texte, shows its fields, writes its full text into the text box and selects the characters
    ''' beyond what was typed.
    ''' </summary>
    Sub Proposer_Un_Chapitre_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)
        ' When no chapter starts with the text, only the identification label changes, to "00000";
        ' the other fields keep what they showed.
        If Rechercher_Le_Chapitre_Court(Texte) = False Then
            Fenetre.EtiquetteID_Chapitre.Text = "00000"
        Else
            ' The Identification comes from a row just read by Rechercher_Le_Chapitre_Court, so
            ' this lookup is expected to find it and fill ChapitreCharger.
            Charger_Un_Chapitre(ChapitreChapitreCourt) 'Identificateur le plus court.
            Fenetre.EtiquetteID_Chapitre.Text = ChapitreCharger.Identification
            Fenetre.EtiquetteID_Section.Text = ChapitreCharger.ID_Section
            Fenetre.EtiquetteID_Minister.Text = ChapitreCharger.ID_Minister
            Fenetre.EtiquetteCodification.Text = ChapitreCharger.Codification
            Fenetre.ZoneTexteChapitre.Text = ChapitreCharger.Chapitre 'Chapitre trouver.

            ' For a typed "Bud" and a found "Budget", SelectionStart is 3 and SelectionLength is 6
            ' - 3 = 3, so "get" is selected and the next keystroke replaces the suggested part.
            Fenetre.ZoneTexteChapitre.SelectionStart = Len(Texte) 'Sélectionner les caractéres supplémentaires.
            Fenetre.ZoneTexteChapitre.SelectionLength = Len(Fenetre.ZoneTexteChapitre.Text) - Len(Texte)
        End If
    End Sub

    ''' <summary>
    ''' Moves the identification combo box to the item chosen in the chapter combo box and copies
    ''' both selected items into the labels; this pairs the right values only because
    ''' Filtere_TABLEAU_Chapitres_Sur_Liste_Zone_Texte filled the two lists in parallel.
    ''' </summary>
    Sub Synchroniser_Listes_Zone_de_Texte_Chapitres(ByVal ListeZoneTexteIDentificateur As ComboBox,
                                                    ByVal ListeZoneTexteChamp As ComboBox,
                                                    ByVal EtiquetteIdentification As Label,
                                                    ByVal EtiquetteChamp As Label)
        'Synchroniseration sur toutes les listes déroulantes.
        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem
    End Sub

    ''' <summary>
    ''' Appends a chapter with a new five-digit Identification derived from the row count and
    ''' returns True whenever it completes; a failure in ADO surfaces as an exception rather than as
    ''' False.
    ''' </summary>
    Function Ajouter_Un_Chapitre(ByVal Le_Chapitre As Chapitre) As Boolean
        Dim Identificateur As Long 'Augmenter l'identificateur par 1.

        Ouvrir_Tableau_Chapitres()

        If RecordsetChapitres.EOF Then
            Identificateur = 1 'Initialisation de l'identificateur.
        Else
            RecordsetChapitres.MoveLast()
            ' The new number is the row count plus one, so a table of 41 rows gives 42.
            Identificateur = RecordsetChapitres.RecordCount + 1 'Dernier identificateur +1.
        End If

        ' Format pads to five digits: 42 becomes "00042" and an empty table gives "00001", while
        ' from 100000 on the text just gets longer. Le_Chapitre is a structure passed ByVal, so
        ' this changes only the local copy and the caller never sees the new Identification.
        Le_Chapitre.Identification = Format(Identificateur, "00000")

        'Ajouter un nouveau record.
        With RecordsetChapitres
            ' Fields set after AddNew belong to the new row until Update writes it to the table.
            .AddNew()
        End With

        RecordsetChapitres.Fields("Identification").Value = Le_Chapitre.Identification
        RecordsetChapitres.Fields("ID_Section").Value = Le_Chapitre.ID_Section
        RecordsetChapitres.Fields("ID_Minister").Value = Le_Chapitre.ID_Minister
        RecordsetChapitres.Fields("Codification").Value = Le_Chapitre.Codification
        RecordsetChapitres.Fields("Chapitre").Value = Le_Chapitre.Chapitre

        With RecordsetChapitres
            .Update()
        End With

        RecordsetChapitres.Close() 'Fermer l'enregistrement ouvert.

        Return True
    End Function

    ''' <summary>
    ''' Overwrites all five columns of the first row whose Identification matches and returns True,
    ''' or returns False without writing anything when none matches.
    ''' </summary>
    Function Modifier_Un_Chapitre(ByVal Le_Chapitre As Chapitre) As Boolean
        Ouvrir_Chapitre(Le_Chapitre.Identification)

        If RecordsetUnChapitre.EOF Then
            Modifier_Un_Chapitre = False
        Else
            ' Identification is written back with the value it was looked up by, so with an exact
            ' match it stays unchanged.
            RecordsetUnChapitre.Fields("Identification").Value = Le_Chapitre.Identification
            RecordsetUnChapitre.Fields("ID_Section").Value = Le_Chapitre.ID_Section
            RecordsetUnChapitre.Fields("ID_Minister").Value = Le_Chapitre.ID_Minister
            RecordsetUnChapitre.Fields("Codification").Value = Le_Chapitre.Codification
            RecordsetUnChapitre.Fields("Chapitre").Value = Le_Chapitre.Chapitre

            With RecordsetUnChapitre
                .Update() 'Mettre a jour l'enregistrement.
            End With

            Modifier_Un_Chapitre = True
        End If

        RecordsetUnChapitre.Close() 'Fermer l'enregistrement ouvert.
    End Function

    ''' <summary>
    ''' Loads the first row matching the Identification into the shared ChapitreCharger and returns
    ''' True; on no match it returns False and leaves ChapitreCharger as it was, so callers should
    ''' read it only after a True result.
    ''' </summary>
    Function Charger_Un_Chapitre(ByVal Identification As String) As Boolean
        Ouvrir_Chapitre(Identification)

        If RecordsetUnChapitre.EOF Then
            Charger_Un_Chapitre = False
        Else
            'Récupération des données à partir des modéles de TROUVER.
            ChapitreCharger.Identification = RecordsetUnChapitre.Fields("Identification").Value
            ChapitreCharger.ID_Section = RecordsetUnChapitre.Fields("ID_Section").Value
            ChapitreCharger.ID_Minister = RecordsetUnChapitre.Fields("ID_Minister").Value
            ChapitreCharger.Codification = RecordsetUnChapitre.Fields("Codification").Value
            ChapitreCharger.Chapitre = RecordsetUnChapitre.Fields("Chapitre").Value

            Charger_Un_Chapitre = True
        End If

        RecordsetUnChapitre.Close() 'Fermer l'enregistrement ouvert.
    End Function

    ''' <summary>
    ''' Fills an add/edit form, passed as Object and bound by name at run time, with the chapter's
    ''' values, or shows "00000" and empty fields when the Identification is not found; the
    ''' recordset is closed before either Return.
    ''' </summary>
    Function Charger_Un_Chapitre_A_Modifier(ByVal Identification As String,
                                            ByVal FenetreAjouterModifier As Object) As Boolean
        Ouvrir_Chapitre(Identification)

        If RecordsetUnChapitre.EOF Then
            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Section.Text = ""
            FenetreAjouterModifier.EtiquetteID_Minister.Text = ""
            FenetreAjouterModifier.ZoneTexteCodification.Text = ""
            FenetreAjouterModifier.ZoneTexteChapitre.Text = ""
            RecordsetUnChapitre.Close() 'Fermer l'enregistrement ouvert.
            Return False
        Else
            'Récupération des données à partir des modéles de TROUVER.
            FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUnChapitre.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Section.Text = RecordsetUnChapitre.Fields("ID_Section").Value
            FenetreAjouterModifier.EtiquetteID_Minister.Text = RecordsetUnChapitre.Fields("ID_Minister").Value
            FenetreAjouterModifier.ZoneTexteCodification.Text = RecordsetUnChapitre.Fields("Codification").Value
            FenetreAjouterModifier.ZoneTexteChapitre.Text = RecordsetUnChapitre.Fields("Chapitre").Value
            RecordsetUnChapitre.Close() 'Fermer l'enregistrement ouvert.
            Return True
        End If
    End Function

    ''' <summary>
    ''' Works like Charger_Un_Chapitre_A_Modifier except that the identification goes to a control
    ''' named EtiquetteID_Chapitre, for forms that use that name instead of EtiquetteIdentification.
    ''' </summary>
    Function Charger_Un_Chapitre_A_Modifier_Mixte(ByVal Identification As String,
                                            ByVal FenetreAjouterModifier As Object) As Boolean
        Ouvrir_Chapitre(Identification)

        If RecordsetUnChapitre.EOF Then
            FenetreAjouterModifier.EtiquetteID_Chapitre.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Section.Text = ""
            FenetreAjouterModifier.EtiquetteID_Minister.Text = ""
            FenetreAjouterModifier.ZoneTexteCodification.Text = ""
            FenetreAjouterModifier.ZoneTexteChapitre.Text = ""
            RecordsetUnChapitre.Close() 'Fermer l'enregistrement ouvert.
            Return False
        Else
            'Récupération des données à partir des modéles de TROUVER.
            FenetreAjouterModifier.EtiquetteID_Chapitre.Text = RecordsetUnChapitre.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Section.Text = RecordsetUnChapitre.Fields("ID_Section").Value
            FenetreAjouterModifier.EtiquetteID_Minister.Text = RecordsetUnChapitre.Fields("ID_Minister").Value
            FenetreAjouterModifier.ZoneTexteCodification.Text = RecordsetUnChapitre.Fields("Codification").Value
            FenetreAjouterModifier.ZoneTexteChapitre.Text = RecordsetUnChapitre.Fields("Chapitre").Value
            RecordsetUnChapitre.Close() 'Fermer l'enregistrement ouvert.
            Return True
        End If
    End Function

    ''' <summary>
    ''' Shows a chapter on the labels of a selection form and returns whether it was found; on no
    ''' match every label shows ".".
    ''' </summary>
    Function Selection_Un_Chapitre(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Ouvrir_Chapitre(Identification)

        If RecordsetUnChapitre.EOF Then
            FenetreSelectionner.EtiquetteID_Chapitre.Text = "."
            FenetreSelectionner.EtiquetteID_Section.Text = "."
            FenetreSelectionner.EtiquetteID_Minister.Text = "."
            FenetreSelectionner.EtiquetteCodification.Text = "."
            FenetreSelectionner.EtiquetteChapitre.Text = "."
            RecordsetUnChapitre.Close() 'Fermer l'enregistrement ouvert.
            Return False
        Else
            'Récupération des données à partir des modéles de TROUVER.
            FenetreSelectionner.EtiquetteID_Chapitre.Text = RecordsetUnChapitre.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Section.Text = RecordsetUnChapitre.Fields("ID_Section").Value
            FenetreSelectionner.EtiquetteID_Minister.Text = RecordsetUnChapitre.Fields("ID_Minister").Value
            FenetreSelectionner.EtiquetteCodification.Text = RecordsetUnChapitre.Fields("Codification").Value
            FenetreSelectionner.EtiquetteChapitre.Text = RecordsetUnChapitre.Fields("Chapitre").Value
            RecordsetUnChapitre.Close() 'Fermer l'enregistrement ouvert.
            Return True
        End If
    End Function

    ''' <summary>
    ''' Works like Selection_Un_Chapitre except that the codification goes to
    ''' EtiquetteCodificationChapitre instead of EtiquetteCodification.
    ''' </summary>
    Function Selection_Un_Chapitre_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Ouvrir_Chapitre(Identification)

        If RecordsetUnChapitre.EOF Then
            FenetreSelectionner.EtiquetteID_Chapitre.Text = "."
            FenetreSelectionner.EtiquetteID_Section.Text = "."
            FenetreSelectionner.EtiquetteID_Minister.Text = "."
            FenetreSelectionner.EtiquetteCodificationChapitre.Text = "."
            FenetreSelectionner.EtiquetteChapitre.Text = "."
            RecordsetUnChapitre.Close() 'Fermer l'enregistrement ouvert.
            Return False
        Else
            'Récupération des données à partir des modéles de TROUVER.
            FenetreSelectionner.EtiquetteID_Chapitre.Text = RecordsetUnChapitre.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Section.Text = RecordsetUnChapitre.Fields("ID_Section").Value
            FenetreSelectionner.EtiquetteID_Minister.Text = RecordsetUnChapitre.Fields("ID_Minister").Value
            FenetreSelectionner.EtiquetteCodificationChapitre.Text = RecordsetUnChapitre.Fields("Codification").Value
            FenetreSelectionner.EtiquetteChapitre.Text = RecordsetUnChapitre.Fields("Chapitre").Value
            RecordsetUnChapitre.Close() 'Fermer l'enregistrement ouvert.
            Return True
        End If
    End Function

    ''' <summary>
    ''' Finds, among the chapters whose text starts with TexteaChercher, the one with the shortest
    ''' text and stores its Identification in ChapitreChapitreCourt; when nothing matches it returns
    ''' False and leaves that field unchanged.
    ''' </summary>
    Function Rechercher_Le_Chapitre_Court(ByVal TexteaChercher As String) As Boolean
        Dim RequetteSql As String
        Dim TAILLE_CHAINE_TEXTE As Integer
        Dim TAILLE_CHAINE As Integer
        Dim LE_CHAPITRE_COURT As String

        ' The trailing % turns Like into a prefix match, and doubling single quotes keeps a typed
        ' quote inside the literal.
        RequetteSql = "Select * From Chapitres " &
                       "Where Chapitre Like '" &
                       Replace(TexteaChercher, "'", "''") &
                       "%'"

        Ouvrir_Tableau_Chapitres_Filtrer(RequetteSql)
        If RecordsetChapitresFiltrer.EOF Then
            Rechercher_Le_Chapitre_Court = False 'Table vide.
        Else
            LE_CHAPITRE_COURT = ""
            Do While Not RecordsetChapitresFiltrer.EOF
                TAILLE_CHAINE = Len(RecordsetChapitresFiltrer.Fields("Chapitre").Value)
                ' The shortest length seen starts at 0, so the first record seeds both the length
                ' and the Identification.
                Select Case TAILLE_CHAINE_TEXTE
                    Case Is <= 0
                        TAILLE_CHAINE_TEXTE = TAILLE_CHAINE
                        LE_CHAPITRE_COURT = RecordsetChapitresFiltrer.Fields("Identification").Value
                End Select
                ' Only a strictly shorter text replaces the choice, so among equal lengths the
                ' first record met wins; for lengths 7, 5, 5, 9 the second record is kept, with
                ' length 5.
                Select Case TAILLE_CHAINE
                    Case (TAILLE_CHAINE_TEXTE)
                    Case Is < TAILLE_CHAINE_TEXTE
                        LE_CHAPITRE_COURT = RecordsetChapitresFiltrer.Fields("Identification").Value 'Si texte est plus court que le texte déja enregistré.
                        TAILLE_CHAINE_TEXTE = Len(RecordsetChapitresFiltrer.Fields("Chapitre").Value)
                    Case Is > (TAILLE_CHAINE_TEXTE) 'Si le texte est plus long que le texte déja enregistré.
                End Select
                RecordsetChapitresFiltrer.MoveNext()
            Loop

            ChapitreChapitreCourt = LE_CHAPITRE_COURT
            Rechercher_Le_Chapitre_Court = True
        End If

        RecordsetChapitresFiltrer.Close() 'Fermer l'enregistrement ouvert.
    End Function

End Module
