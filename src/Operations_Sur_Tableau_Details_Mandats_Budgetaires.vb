' Reads and writes rows of the Details_Mandats_Budgetaires table through ADODB recordsets, and
' shows them in flex grids, combo boxes and form controls. Three module-level recordsets are
' shared: the whole table (used for inserts), a filtered one opened from any SQL text, and a
' single row looked up by Identification. Each Ouvrir_ helper opens one of them, and the display,
' load, save, search and sum routines close the recordset they opened before returning. Loading
' routines copy one row either into the shared DetailMandatBudgetaireCharger structure or straight
' onto a form passed late-bound as Object. The prefix search stores the Identification it picks in
' ID_ArticleDetailMandatBudgetaireCourt, and Proposer_Un_Detail_Mandat_Budgetaire_Plus_Court then
' loads that row.
Imports ADODB

Module Operations_Sur_Tableau_Details_Mandats_Budgetaires
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Nom de module : 
    '           - Operations_Sur_Tableau_Details_Mandats_Budgetaires
    'Nom de projet :
    '           - Gestion_Budget_Etablissement_Public
    'Accés concrentes :
    '           - Gestion_Bases_de_Donnees_Module_V1_0.Tableau_Details_Mandats_Budgetaires
    'Modules associés :
    '           - Gestion_Bases_de_Donnees_Module_V1_0
    '           - Modules_Substanse_Commune
    'Module contenant les fonctions et procédures pour la gestion des données
    'relative aux détails des mandats budgétaires.
    'Date de création : Samedi 07 Juin 2008
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''


    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '               >_+          Input  Les declarations publiques             +_<
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Structures

    Structure DetailMandatBudgetaire
        ''' <summary>
        ''' Key of the row, written by Ajouter_Un_Detail_Mandat_Budgetaire as a five-digit
        ''' zero-padded string, e.g. "00042"; every lookup by Identification matches on this text.
        ''' </summary>
        Public Identification As String
        Public ID_Article As String
        Public ID_Mandat As String
        ''' <summary>
        ''' Amount summed by Montant_Sizer_Mandat and Montant_Depenses_Article.
        ''' </summary>
        Public Montant As Double
        Public ID_Etablissement As String
        ''' <summary>
        ''' Held as text here, while the two sum functions take the year as an Integer and insert it
        ''' into their SQL.
        ''' </summary>
        Public AnneGestion As String
    End Structure

    'Variable de structures
    '   Evènement ---------------------> Ajouter_Un_Detail_Mandat_Budgetaire
    '                                   Modifier_Un_Detail_Mandat_Budgetaire
    '                                   Charger_Un_Detail_Mandat_Budgetaire
    '                                   Charger_Un_Detail_Mandat_Budgetaire_A_Modifier
    '                                   Charger_Un_Detail_Mandat_Budgetaire_A_Modifier_Mixte
    '                                   Selection_Un_Detail_Mandat_Budgetaire
    '                                   Selection_Un_Detail_Mandat_Budgetaire_Mixte
    Public DetailMandatBudgetaireCharger As DetailMandatBudgetaire
    'Autre variables =---------------> Rechercher_Le_Detail_Mandat_Budgetaire_Court
    Public ID_ArticleDetailMandatBudgetaireCourt As String
    
    'Variables objets
    Public RecordsetDetailsMandatsBudgetaires As ADODB.Recordset
    ''' <summary>
    ''' Reassigned by every call to Ouvrir_Tableau_Details_Mandats_Budgetaires_Filtrer, so one
    ''' routine using it must close it before another routine opens it again.
    ''' </summary>
    Public RecordsetDetailsMandatsBudgetairesFiltrer As ADODB.Recordset
    ''' <summary>
    ''' Holds the rows matching one Identification; reopened and closed by each single-row routine
    ''' below.
    ''' </summary>
    Public RecordsetUnDetailMandatBudgetaire As ADODB.Recordset
    '   >_+               Fin Input  Les declarations publiques              +_<
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Public Sub Ouvrir_Tableau_Details_Mandats_Budgetaires()
        ' Opens the whole table; Ajouter_Un_Detail_Mandat_Budgetaire relies on it to count rows
        ' and append a new one.
        Dim RequetteSQL As String
        RequetteSQL = "Select * From Details_Mandats_Budgetaires"
        RecordsetDetailsMandatsBudgetaires = New ADODB.Recordset
        With RecordsetDetailsMandatsBudgetaires
            .ActiveConnection = ChaineDeConnexion
            ' A client-side keyset cursor with optimistic locking lets RecordCount be read and
            ' rows be edited or added, then written back with Update.
            .CursorType = CursorTypeEnum.adOpenKeyset
            .LockType = LockTypeEnum.adLockOptimistic
            .CursorLocation = CursorLocationEnum.adUseClient
            .Open(RequetteSQL)
        End With
    End Sub

    ''' <summary>
    ''' Runs the SQL text exactly as given, so callers must double any quotes in the values they
    ''' place in it, as the search and sum routines below do.
    ''' </summary>
    Public Sub Ouvrir_Tableau_Details_Mandats_Budgetaires_Filtrer(ByVal RequetteFilter As String)
        RecordsetDetailsMandatsBudgetairesFiltrer = New ADODB.Recordset
        With RecordsetDetailsMandatsBudgetairesFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenKeyset
            .LockType = LockTypeEnum.adLockOptimistic
            .CursorLocation = CursorLocationEnum.adUseClient
            .Open(RequetteFilter)
        End With
    End Sub

    Public Sub Ouvrir_Detail_Mandat_Budgetaire(ByVal Identification As String)
        Dim RequetteSQL As String
        ' Quotes are doubled so an apostrophe in the key cannot end the literal; Like with no
        ' wildcard in the pattern works as an equality test here.
        RequetteSQL = "Select * From Details_Mandats_Budgetaires WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"
        RecordsetUnDetailMandatBudgetaire = New ADODB.Recordset
        With RecordsetUnDetailMandatBudgetaire
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenKeyset
            .LockType = LockTypeEnum.adLockOptimistic
            .CursorLocation = CursorLocationEnum.adUseClient
            .Open(RequetteSQL)
        End With
    End Sub
    ''' <summary>
    ''' Fills the six-column grid laid out by
    ''' Redimonsionner_Grid_Pour_Tableau_Details_Mandats_Budgetaires, keeping row 0 for headers and
    ''' putting record n on row n.
    ''' </summary>
    Public Sub Afficher_Tableau_Details_Mandats_Budgetaires_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim I As Integer
        Ouvrir_Tableau_Details_Mandats_Budgetaires_Filtrer(RequetteFilter)
        If RecordsetDetailsMandatsBudgetairesFiltrer.EOF Then
            ' Keeping only the header row clears the results of any earlier filter when nothing
            ' matches.
            MicrosoftFlexGrid.Rows = 1
            RecordsetDetailsMandatsBudgetairesFiltrer.Close()
            Exit Sub
        End If
        ' Column 3 stays current, so each CellAlignment below right-aligns the amount cell of the
        ' row just filled.
        MicrosoftFlexGrid.Col = 3
        Do While RecordsetDetailsMandatsBudgetairesFiltrer.EOF = False
            I = I + 1
            ' The grid grows by one row per record; three records give Rows = 4 (header plus rows
            ' 1 to 3).
            MicrosoftFlexGrid.Rows = I + 1
            MicrosoftFlexGrid.TextMatrix(I, 0) = RecordsetDetailsMandatsBudgetairesFiltrer.Fields("Identification").Value
            MicrosoftFlexGrid.TextMatrix(I, 1) = RecordsetDetailsMandatsBudgetairesFiltrer.Fields("ID_Article").Value
            MicrosoftFlexGrid.TextMatrix(I, 2) = RecordsetDetailsMandatsBudgetairesFiltrer.Fields("ID_Mandat").Value
            ' The amount is passed through Chaine_Montant before display, unlike the other
            ' columns, which are copied as they are.
            MicrosoftFlexGrid.TextMatrix(I, 3) = Chaine_Montant(RecordsetDetailsMandatsBudgetairesFiltrer.Fields("Montant").Value)
            MicrosoftFlexGrid.TextMatrix(I, 4) = RecordsetDetailsMandatsBudgetairesFiltrer.Fields("ID_Etablissement").Value
            MicrosoftFlexGrid.TextMatrix(I, 5) = RecordsetDetailsMandatsBudgetairesFiltrer.Fields("AnneGestion").Value
            RecordsetDetailsMandatsBudgetairesFiltrer.MoveNext()
            MicrosoftFlexGrid.Row = I
            MicrosoftFlexGrid.CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
        Loop
        RecordsetDetailsMandatsBudgetairesFiltrer.Close()
    End Sub

    ''' <summary>
    ''' Writes one record vertically into column 1 of the two-column property grid, in the row order
    ''' labelled by Redimonsionner_Grid_Proprieter_Tableau_Details_Mandats_Budgetaires; if several
    ''' rows match, each pass overwrites the same cells and the last one stays.
    ''' </summary>
    Public Sub Afficher_Detail_Detail_Mandat_Budgetaire_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim I As Integer
        Ouvrir_Detail_Mandat_Budgetaire(Identification)
        If RecordsetUnDetailMandatBudgetaire.EOF Then
            ' With no match, all six value cells are blanked so nothing from an earlier selection
            ' remains visible.
            MicrosoftFlexGrid.TextMatrix(0, 1) = ""
            MicrosoftFlexGrid.TextMatrix(1, 1) = ""
            MicrosoftFlexGrid.TextMatrix(2, 1) = ""
            MicrosoftFlexGrid.TextMatrix(3, 1) = ""
            MicrosoftFlexGrid.TextMatrix(4, 1) = ""
            MicrosoftFlexGrid.TextMatrix(5, 1) = ""
            RecordsetUnDetailMandatBudgetaire.Close()
            Exit Sub
        End If
        MicrosoftFlexGrid.Col = 1
        Do While RecordsetUnDetailMandatBudgetaire.EOF = False
            I = I + 1
            ' Math.Max keeps at least the six label rows, so the grid never shrinks below its
            ' layout.
            MicrosoftFlexGrid.Rows = Math.Max(MicrosoftFlexGrid.Rows, I + 1)
            MicrosoftFlexGrid.TextMatrix(0, 1) = RecordsetUnDetailMandatBudgetaire.Fields("Identification").Value
            MicrosoftFlexGrid.TextMatrix(1, 1) = RecordsetUnDetailMandatBudgetaire.Fields("ID_Article").Value
            MicrosoftFlexGrid.TextMatrix(2, 1) = RecordsetUnDetailMandatBudgetaire.Fields("ID_Mandat").Value
            MicrosoftFlexGrid.TextMatrix(3, 1) = RecordsetUnDetailMandatBudgetaire.Fields("Montant").Value
            MicrosoftFlexGrid.TextMatrix(4, 1) = RecordsetUnDetailMandatBudgetaire.Fields("ID_Etablissement").Value
            MicrosoftFlexGrid.TextMatrix(5, 1) = RecordsetUnDetailMandatBudgetaire.Fields("AnneGestion").Value
            RecordsetUnDetailMandatBudgetaire.MoveNext()
            MicrosoftFlexGrid.Row = I
            MicrosoftFlexGrid.CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
        Loop
        RecordsetUnDetailMandatBudgetaire.Close()
    End Sub

    ''' <summary>
    ''' Column widths are the grid width times a share times 14.6; columns 0, 4 and 5 get a zero
    ''' share and are hidden. For Width 500, column 1 is 500 * 0.4 * 14.6 = 2920.
    ''' </summary>
    Public Sub Redimonsionner_Grid_Pour_Tableau_Details_Mandats_Budgetaires(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 6
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(0, 1) = "Article"
        MicrosoftFlexGrid.TextMatrix(0, 2) = "Mandat"
        MicrosoftFlexGrid.TextMatrix(0, 3) = "Montant:"
        MicrosoftFlexGrid.TextMatrix(0, 4) = "ID_Etablissement:"
        MicrosoftFlexGrid.TextMatrix(0, 5) = "Gestion:"
        MicrosoftFlexGrid.ColWidth(0) = (MicrosoftFlexGrid.Width * (0 / 100)) * 14.6
        MicrosoftFlexGrid.ColWidth(1) = (MicrosoftFlexGrid.Width * (40 / 100)) * 14.6
        MicrosoftFlexGrid.ColWidth(2) = (MicrosoftFlexGrid.Width * (30 / 100)) * 14.6
        MicrosoftFlexGrid.ColWidth(3) = (MicrosoftFlexGrid.Width * (30 / 100)) * 14.6
        MicrosoftFlexGrid.ColWidth(4) = (MicrosoftFlexGrid.Width * (0 / 100)) * 14.6
        MicrosoftFlexGrid.ColWidth(5) = (MicrosoftFlexGrid.Width * (0 / 100)) * 14.6
    End Sub

    ''' <summary>
    ''' Walks data rows 1 to Rows - 1 and replaces each Identification found in column IndexColone
    ''' with that record's ID_Article. Cells with no matching row keep their text, and each lookup
    ''' overwrites DetailMandatBudgetaireCharger.
    ''' </summary>
    Public Sub Replace_Identificateur_Detail_Mandat_Budgetaire_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, ByVal IndexColone As Integer)
        'Désigner les constatnte
        Const ConstanteValeurTrue As Boolean = True
        'Désigner les variables
        Dim CompteurLigne As Integer
        ' The While condition ends the walk after row Rows - 1; for Rows = 4, rows 1, 2 and 3 are
        ' processed.
        Dim FinDeRechercherValeurDansTable As Boolean
        'Exécution de la générérer de la procédure
        Do While FinDeRechercherValeurDansTable = False AndAlso CompteurLigne + 1 < MicrosoftFlexGrid.Rows
            CompteurLigne = CompteurLigne + 1
            ' Each call opens and closes the single-row recordset, so the grid costs one query per
            ' row.
            Select Case Charger_Un_Detail_Mandat_Budgetaire(MicrosoftFlexGrid.TextMatrix(CompteurLigne, IndexColone))
                Case False
                    FinDeRechercherValeurDansTable = False
                Case ConstanteValeurTrue
                    MicrosoftFlexGrid.TextMatrix(CompteurLigne, IndexColone) = DetailMandatBudgetaireCharger.ID_Article
            End Select
            Select Case CompteurLigne
                Case MicrosoftFlexGrid.Rows
                    FinDeRechercherValeurDansTable = True
                Case Else
                    FinDeRechercherValeurDansTable = False
            End Select
        Loop
    End Sub


    ''' <summary>
    ''' Lays out the two-column, six-row property grid that
    ''' Afficher_Detail_Detail_Mandat_Budgetaire_Sur_Grid fills: labels take 20% of the width and
    ''' values take 80%, with the same 14.6 factor as above.
    ''' </summary>
    Public Sub Redimonsionner_Grid_Proprieter_Tableau_Details_Mandats_Budgetaires(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 6
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(1, 0) = "ID_Article:"
        MicrosoftFlexGrid.TextMatrix(2, 0) = "ID_Mandat:"
        MicrosoftFlexGrid.TextMatrix(3, 0) = "Montant:"
        MicrosoftFlexGrid.TextMatrix(4, 0) = "ID_Etablissement:"
        MicrosoftFlexGrid.TextMatrix(5, 0) = "Gestion:"
        MicrosoftFlexGrid.ColWidth(0) = (MicrosoftFlexGrid.Width * (0.2)) * 14.6
        MicrosoftFlexGrid.ColWidth(1) = (MicrosoftFlexGrid.Width * (0.8)) * 14.6
    End Sub


    ''' <summary>
    ''' Rebuilds two combo boxes as parallel lists, Identification in the first and ID_Article in
    ''' the second, so index i names the same row in both;
    ''' Synchroniser_Listes_Zone_de_Texte_Details_Mandats_Budgetaires depends on that alignment.
    ''' </summary>
    Public Sub Filtere_TABLEAU_Details_Mandats_Budgetaires_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As ComboBox, ByVal ListeZoneTexteChamps As ComboBox, ByVal RequetteFilter As String)
        Dim I As Integer
        If ListeZoneTexteID_Champs.Items.Count <> 0 Then
            ' Items are removed from the end so the remaining indexes stay valid; the second box
            ' is cleared at the same indexes, so it must hold at least as many items as the first.
            For I = ListeZoneTexteID_Champs.Items.Count - 1 To 0 Step -1
                ListeZoneTexteID_Champs.Items.RemoveAt(I)
                ListeZoneTexteChamps.Items.RemoveAt(I)
            Next
        End If
        Ouvrir_Tableau_Details_Mandats_Budgetaires_Filtrer(RequetteFilter)
        ' On an empty result both boxes stay empty, and the recordset is still closed below.
        If RecordsetDetailsMandatsBudgetairesFiltrer.EOF <> True Then
            Do While RecordsetDetailsMandatsBudgetairesFiltrer.EOF <> True
                I = I + 1
                ListeZoneTexteID_Champs.Items.Add(RecordsetDetailsMandatsBudgetairesFiltrer.Fields("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetDetailsMandatsBudgetairesFiltrer.Fields("ID_Article").Value)
                RecordsetDetailsMandatsBudgetairesFiltrer.MoveNext()
            Loop
        End If
        RecordsetDetailsMandatsBudgetairesFiltrer.Close()
    End Sub


    ''' <summary>
    ''' Blanks the six display controls of a selection form; members are resolved at run time, so
    ''' the form must expose controls with exactly these names.
    ''' </summary>
    Public Sub Initialisation_Un_Detail_Mandat_Budgetaire_Selectionner(ByVal FenetreSelectionner As Object)
        FenetreSelectionner.EtiquetteID_ID_Article.Text = ""
        FenetreSelectionner.EtiquetteID_Article.Text = ""
        FenetreSelectionner.EtiquetteID_Mandat.Text = ""
        FenetreSelectionner.EtiquetteMontant.Text = ""
        FenetreSelectionner.EtiquetteID_Etablissement.Text = ""
        FenetreSelectionner.EtiquetteAnneGestion.Text = ""
    End Sub

    ''' <summary>
    ''' Autocompletes an article field. It finds the row whose ID_Article is the shortest one
    ''' starting with Texte, fills the form from it, then selects the completed tail. If nothing
    ''' matches, only the identification label changes, to "00000".
    ''' </summary>
    Public Sub Proposer_Un_Detail_Mandat_Budgetaire_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)
        ' On success the search has stored the chosen Identification in
        ' ID_ArticleDetailMandatBudgetaireCourt, which is then loaded into
        ' DetailMandatBudgetaireCharger.
        If Rechercher_Le_Detail_Mandat_Budgetaire_Court(Texte) = False Then
            Fenetre.EtiquetteID_ID_Article.Text = "00000"
            Exit Sub
        Else : Charger_Un_Detail_Mandat_Budgetaire(ID_ArticleDetailMandatBudgetaireCourt)
        End If
        Fenetre.EtiquetteID_ID_Article.Text = DetailMandatBudgetaireCharger.Identification
        Fenetre.ZoneTexteID_Article.Text = DetailMandatBudgetaireCharger.ID_Article
        Fenetre.EtiquetteID_Mandat.Text = DetailMandatBudgetaireCharger.ID_Mandat
        Fenetre.EtiquetteMontant.Text = DetailMandatBudgetaireCharger.Montant
        Fenetre.EtiquetteID_Etablissement.Text = DetailMandatBudgetaireCharger.ID_Etablissement
        Fenetre.EtiquetteAnneGestion.Text = DetailMandatBudgetaireCharger.AnneGestion
        ' The typed prefix stays unselected and the added characters are selected, so further
        ' typing replaces them. For Texte "60" completed to "6011", SelectionStart is 2 and
        ' SelectionLength is 2.
        Fenetre.ZoneTexteID_Article.SelectionStart = Len(Texte)
        Fenetre.ZoneTexteID_Article.SelectionLength = Len(Fenetre.ZoneTexteID_Article.Text) - Len(Texte)
    End Sub

    ''' <summary>
    ''' Relies on the parallel lists built by
    ''' Filtere_TABLEAU_Details_Mandats_Budgetaires_Sur_Liste_Zone_Texte: the index chosen in the
    ''' field list selects the matching identifier, and both chosen items are copied into the
    ''' labels.
    ''' </summary>
    Public Sub Synchroniser_Listes_Zone_de_Texte_Details_Mandats_Budgetaires(ByVal ListeZoneTexteIDentificateur As ComboBox, ByVal ListeZoneTexteChamp As ComboBox, ByVal EtiquetteIdentification As Label, ByVal EtiquetteChamp As Label)
        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem
    End Sub

    ''' <summary>
    ''' Appends one row with the next sequential key and returns True once the row is written;
    ''' database errors are not caught and pass to the caller.
    ''' </summary>
    Public Function Ajouter_Un_Detail_Mandat_Budgetaire(ByVal Le_DetailMandatBudgetaire As DetailMandatBudgetaire) As Boolean
        'Désigner les constatnte
        Const ConstanteValeurTrue As Boolean = True
        'Désigner les variables
        Dim DernierNumeroDeChamp As Long
        ' The whole table is opened only to count its rows and to host AddNew.
        Ouvrir_Tableau_Details_Mandats_Budgetaires()
        Select Case RecordsetDetailsMandatsBudgetaires.EOF
            Case False
                ' MoveLast is done before reading RecordCount so the count covers every row in the
                ' table.
                RecordsetDetailsMandatsBudgetaires.MoveLast()
                ' The new key is the row count plus one: 41 existing rows give 42. An empty table
                ' gives 1, set below.
                DernierNumeroDeChamp = RecordsetDetailsMandatsBudgetaires.RecordCount + 1
            Case ConstanteValeurTrue
                DernierNumeroDeChamp = 1
        End Select
        ' Pads to five digits, e.g. 42 becomes "00042". The structure is passed ByVal, so the
        ' caller's copy does not receive this key.
        Le_DetailMandatBudgetaire.Identification = Format(DernierNumeroDeChamp, "00000")
        RecordsetDetailsMandatsBudgetaires.AddNew()
        RecordsetDetailsMandatsBudgetaires.Fields("Identification").Value = Le_DetailMandatBudgetaire.Identification
        RecordsetDetailsMandatsBudgetaires.Fields("ID_Article").Value = Le_DetailMandatBudgetaire.ID_Article
        RecordsetDetailsMandatsBudgetaires.Fields("ID_Mandat").Value = Le_DetailMandatBudgetaire.ID_Mandat
        RecordsetDetailsMandatsBudgetaires.Fields("Montant").Value = Le_DetailMandatBudgetaire.Montant
        RecordsetDetailsMandatsBudgetaires.Fields("ID_Etablissement").Value = Le_DetailMandatBudgetaire.ID_Etablissement
        RecordsetDetailsMandatsBudgetaires.Fields("AnneGestion").Value = Le_DetailMandatBudgetaire.AnneGestion
        RecordsetDetailsMandatsBudgetaires.Update()
        RecordsetDetailsMandatsBudgetaires.Close()
        Ajouter_Un_Detail_Mandat_Budgetaire = True
    End Function


    ''' <summary>
    ''' Overwrites every field of the row with the given Identification, including the key itself
    ''' with the same value. Returns False, changing nothing, when no row matches.
    ''' </summary>
    Public Function Modifier_Un_Detail_Mandat_Budgetaire(ByVal Le_DetailMandatBudgetaire As DetailMandatBudgetaire) As Boolean
        'Désigner les constatnte
        Const ConstanteValeurOK As Boolean = False

        'Exécution de la générérer de la procédure
        Ouvrir_Detail_Mandat_Budgetaire(Le_DetailMandatBudgetaire.Identification)
        ' ConstanteValeurOK is False, so this branch runs when EOF is False, meaning a row was
        ' found; only the first matching row is edited.
        Select Case RecordsetUnDetailMandatBudgetaire.EOF
            Case ConstanteValeurOK
                RecordsetUnDetailMandatBudgetaire.Fields("Identification").Value = Le_DetailMandatBudgetaire.Identification
                RecordsetUnDetailMandatBudgetaire.Fields("ID_Article").Value = Le_DetailMandatBudgetaire.ID_Article
                RecordsetUnDetailMandatBudgetaire.Fields("ID_Mandat").Value = Le_DetailMandatBudgetaire.ID_Mandat
                RecordsetUnDetailMandatBudgetaire.Fields("Montant").Value = Le_DetailMandatBudgetaire.Montant
                RecordsetUnDetailMandatBudgetaire.Fields("ID_Etablissement").Value = Le_DetailMandatBudgetaire.ID_Etablissement
                RecordsetUnDetailMandatBudgetaire.Fields("AnneGestion").Value = Le_DetailMandatBudgetaire.AnneGestion
                RecordsetUnDetailMandatBudgetaire.Update()
                Modifier_Un_Detail_Mandat_Budgetaire = True
            Case Else
                Modifier_Un_Detail_Mandat_Budgetaire = False
        End Select
        RecordsetUnDetailMandatBudgetaire.Close()
    End Function


    ''' <summary>
    ''' Copies the first row with this Identification into the shared DetailMandatBudgetaireCharger
    ''' and returns True. On a miss it returns False and leaves the structure holding whatever was
    ''' loaded before, so callers must test the result.
    ''' </summary>
    Public Function Charger_Un_Detail_Mandat_Budgetaire(ByVal Identification As String) As Boolean
        'Désigner les constatnte
        Const ConstanteValeurOK As Boolean = False

        'Exécution de la générérer de la procédure
        Ouvrir_Detail_Mandat_Budgetaire(Identification)
        Select Case RecordsetUnDetailMandatBudgetaire.EOF
            Case ConstanteValeurOK
                DetailMandatBudgetaireCharger.Identification = RecordsetUnDetailMandatBudgetaire.Fields("Identification").Value
                DetailMandatBudgetaireCharger.ID_Article = RecordsetUnDetailMandatBudgetaire.Fields("ID_Article").Value
                DetailMandatBudgetaireCharger.ID_Mandat = RecordsetUnDetailMandatBudgetaire.Fields("ID_Mandat").Value
                DetailMandatBudgetaireCharger.Montant = RecordsetUnDetailMandatBudgetaire.Fields("Montant").Value
                DetailMandatBudgetaireCharger.ID_Etablissement = RecordsetUnDetailMandatBudgetaire.Fields("ID_Etablissement").Value
                DetailMandatBudgetaireCharger.AnneGestion = RecordsetUnDetailMandatBudgetaire.Fields("AnneGestion").Value
                Charger_Un_Detail_Mandat_Budgetaire = True
            Case Else
                Charger_Un_Detail_Mandat_Budgetaire = False
        End Select
        RecordsetUnDetailMandatBudgetaire.Close()
    End Function

    ''' <summary>
    ''' Fills an add/edit form: the amount goes into an editable text box and the other fields into
    ''' labels. A miss shows "00000" as the key and blanks the rest, so the form is ready for a new
    ''' entry.
    ''' </summary>
    Public Function Charger_Un_Detail_Mandat_Budgetaire_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        'Désigner les constatnte
        Const ConstanteValeurOK As Boolean = False
        'Exécution de la générérer de la procédure
        Ouvrir_Detail_Mandat_Budgetaire(Identification)
        Select Case RecordsetUnDetailMandatBudgetaire.EOF
            Case ConstanteValeurOK
                FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUnDetailMandatBudgetaire.Fields("Identification").Value
                FenetreAjouterModifier.EtiquetteID_Article.Text = RecordsetUnDetailMandatBudgetaire.Fields("ID_Article").Value
                FenetreAjouterModifier.EtiquetteID_Mandat.Text = RecordsetUnDetailMandatBudgetaire.Fields("ID_Mandat").Value
                FenetreAjouterModifier.ZoneTexteMontant.Text = RecordsetUnDetailMandatBudgetaire.Fields("Montant").Value
                FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUnDetailMandatBudgetaire.Fields("ID_Etablissement").Value
                FenetreAjouterModifier.EtiquetteAnneGestion.Text = RecordsetUnDetailMandatBudgetaire.Fields("AnneGestion").Value
                ' The recordset is closed inside each branch here rather than after the Select.
                RecordsetUnDetailMandatBudgetaire.Close()
                Charger_Un_Detail_Mandat_Budgetaire_A_Modifier = True
            Case Else
                FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
                FenetreAjouterModifier.EtiquetteID_Article.Text = ""
                FenetreAjouterModifier.EtiquetteID_Mandat.Text = ""
                FenetreAjouterModifier.ZoneTexteMontant.Text = ""
                FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""
                FenetreAjouterModifier.EtiquetteAnneGestion.Text = ""
                RecordsetUnDetailMandatBudgetaire.Close()
                Charger_Un_Detail_Mandat_Budgetaire_A_Modifier = False
        End Select
    End Function

    ''' <summary>
    ''' Same as Charger_Un_Detail_Mandat_Budgetaire_A_Modifier, but the key goes into
    ''' EtiquetteID_ID_Article, the control name also used by
    ''' Proposer_Un_Detail_Mandat_Budgetaire_Plus_Court and
    ''' Initialisation_Un_Detail_Mandat_Budgetaire_Selectionner.
    ''' </summary>
    Public Function Charger_Un_Detail_Mandat_Budgetaire_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        'Désigner les constatnte
        Const ConstanteValeurOK As Boolean = False
        'Exécution de la générérer de la procédure
        Ouvrir_Detail_Mandat_Budgetaire(Identification)
        Select Case RecordsetUnDetailMandatBudgetaire.EOF
            Case ConstanteValeurOK
                FenetreAjouterModifier.EtiquetteID_ID_Article.Text = RecordsetUnDetailMandatBudgetaire.Fields("Identification").Value
                FenetreAjouterModifier.EtiquetteID_Article.Text = RecordsetUnDetailMandatBudgetaire.Fields("ID_Article").Value
                FenetreAjouterModifier.EtiquetteID_Mandat.Text = RecordsetUnDetailMandatBudgetaire.Fields("ID_Mandat").Value
                FenetreAjouterModifier.ZoneTexteMontant.Text = RecordsetUnDetailMandatBudgetaire.Fields("Montant").Value
                FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUnDetailMandatBudgetaire.Fields("ID_Etablissement").Value
                FenetreAjouterModifier.EtiquetteAnneGestion.Text = RecordsetUnDetailMandatBudgetaire.Fields("AnneGestion").Value
                RecordsetUnDetailMandatBudgetaire.Close()
                Charger_Un_Detail_Mandat_Budgetaire_A_Modifier_Mixte = True
            Case Else
                FenetreAjouterModifier.EtiquetteID_ID_Article.Text = "00000"
                FenetreAjouterModifier.EtiquetteID_Article.Text = ""
                FenetreAjouterModifier.EtiquetteID_Mandat.Text = ""
                FenetreAjouterModifier.ZoneTexteMontant.Text = ""
                FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""
                FenetreAjouterModifier.EtiquetteAnneGestion.Text = ""
                RecordsetUnDetailMandatBudgetaire.Close()
                Charger_Un_Detail_Mandat_Budgetaire_A_Modifier_Mixte = False
        End Select
    End Function


    ''' <summary>
    ''' Shows one row read-only on a selection form; on a miss every label shows "." so that the
    ''' form is visibly empty without blank labels.
    ''' </summary>
    Public Function Selection_Un_Detail_Mandat_Budgetaire(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        'Désigner les constatnte
        Const ConstanteValeurOK As Boolean = False
        ' Placeholder text written into every label when no row matches.
        Const PointAffichable As String = "."
        'Exécution de la générérer de la procédure
        Ouvrir_Detail_Mandat_Budgetaire(Identification)
        Select Case RecordsetUnDetailMandatBudgetaire.EOF
            Case ConstanteValeurOK
                FenetreSelectionner.EtiquetteIdentification.Text = RecordsetUnDetailMandatBudgetaire.Fields("Identification").Value
                FenetreSelectionner.EtiquetteID_Article.Text = RecordsetUnDetailMandatBudgetaire.Fields("ID_Article").Value
                FenetreSelectionner.EtiquetteID_Mandat.Text = RecordsetUnDetailMandatBudgetaire.Fields("ID_Mandat").Value
                FenetreSelectionner.EtiquetteMontant.Text = RecordsetUnDetailMandatBudgetaire.Fields("Montant").Value
                FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUnDetailMandatBudgetaire.Fields("ID_Etablissement").Value
                FenetreSelectionner.EtiquetteAnneGestion.Text = RecordsetUnDetailMandatBudgetaire.Fields("AnneGestion").Value
                Selection_Un_Detail_Mandat_Budgetaire = True
            Case Else
                FenetreSelectionner.EtiquetteIdentification.Text = PointAffichable
                FenetreSelectionner.EtiquetteID_Article.Text = PointAffichable
                FenetreSelectionner.EtiquetteID_Mandat.Text = PointAffichable
                FenetreSelectionner.EtiquetteMontant.Text = PointAffichable
                FenetreSelectionner.EtiquetteID_Etablissement.Text = PointAffichable
                FenetreSelectionner.EtiquetteAnneGestion.Text = PointAffichable
                Selection_Un_Detail_Mandat_Budgetaire = False
        End Select
        RecordsetUnDetailMandatBudgetaire.Close()
    End Function

    ''' <summary>
    ''' Variant of Selection_Un_Detail_Mandat_Budgetaire for forms whose key label is
    ''' EtiquetteID_ID_Article.
    ''' </summary>
    Public Function Selection_Un_Detail_Mandat_Budgetaire_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        'Désigner les constatnte
        Const ConstanteValeurOK As Boolean = False
        Const PointAffichable As String = "."
        'Exécution de la générérer de la procédure
        Ouvrir_Detail_Mandat_Budgetaire(Identification)
        Select Case RecordsetUnDetailMandatBudgetaire.EOF
            Case ConstanteValeurOK
                FenetreSelectionner.EtiquetteID_ID_Article.Text = RecordsetUnDetailMandatBudgetaire.Fields("Identification").Value
                FenetreSelectionner.EtiquetteID_Article.Text = RecordsetUnDetailMandatBudgetaire.Fields("ID_Article").Value
                FenetreSelectionner.EtiquetteID_Mandat.Text = RecordsetUnDetailMandatBudgetaire.Fields("ID_Mandat").Value
                FenetreSelectionner.EtiquetteMontant.Text = RecordsetUnDetailMandatBudgetaire.Fields("Montant").Value
                FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUnDetailMandatBudgetaire.Fields("ID_Etablissement").Value
                FenetreSelectionner.EtiquetteAnneGestion.Text = RecordsetUnDetailMandatBudgetaire.Fields("AnneGestion").Value
                Selection_Un_Detail_Mandat_Budgetaire_Mixte = True
            Case Else
                FenetreSelectionner.EtiquetteID_ID_Article.Text = PointAffichable
                FenetreSelectionner.EtiquetteID_Article.Text = PointAffichable
                FenetreSelectionner.EtiquetteID_Mandat.Text = PointAffichable
                FenetreSelectionner.EtiquetteMontant.Text = PointAffichable
                FenetreSelectionner.EtiquetteID_Etablissement.Text = PointAffichable
                FenetreSelectionner.EtiquetteAnneGestion.Text = PointAffichable
                Selection_Un_Detail_Mandat_Budgetaire_Mixte = False
        End Select
        RecordsetUnDetailMandatBudgetaire.Close()
    End Function


    ''' <summary>
    ''' Rows of the mandate are not removed: each gets "A" put in front of its ID_Etablissement.
    ''' Queries by the original establishment id, such as the two sums below, then no longer see
    ''' them. "E01" becomes "AE01", and a second call would give "AAE01".
    ''' </summary>
    Public Sub Supprimer_Details_Mandat_Budgetaire(ByVal ID_Mandat As String)
        Dim RequetteSQL As String
        RequetteSQL = "Select * From Details_Mandats_Budgetaires Where ID_Mandat Like '" & Replace(ID_Mandat, "'", "''") & "'"
        Ouvrir_Tableau_Details_Mandats_Budgetaires_Filtrer(RequetteSQL)
        Do While RecordsetDetailsMandatsBudgetairesFiltrer.EOF = False
            RecordsetDetailsMandatsBudgetairesFiltrer.Fields("ID_Etablissement").Value = "A" & RecordsetDetailsMandatsBudgetairesFiltrer.Fields("ID_Etablissement").Value
            ' Each changed row is written back before moving on, through the editable keyset
            ' cursor opened by the filter helper.
            RecordsetDetailsMandatsBudgetairesFiltrer.Update()
            RecordsetDetailsMandatsBudgetairesFiltrer.MoveNext()
        Loop
        RecordsetDetailsMandatsBudgetairesFiltrer.Close()
    End Sub

    ''' <summary>
    ''' Prefix search on ID_Article (the "%" is appended after escaping). Among the matches it keeps
    ''' the Identification of the shortest article, and the first one met wins a tie. Returns False
    ''' with no match, leaving ID_ArticleDetailMandatBudgetaireCourt unchanged.
    ''' </summary>
    Public Function Rechercher_Le_Detail_Mandat_Budgetaire_Court(ByVal TexteaChercher As String) As Boolean
        Dim RequetteSQL As String
        RequetteSQL = "Select * From Details_Mandats_Budgetaires Where ID_Article Like '" & Replace(TexteaChercher, "'", "''") & "%'"
        Ouvrir_Tableau_Details_Mandats_Budgetaires_Filtrer(RequetteSQL)
        Select Case RecordsetDetailsMandatsBudgetairesFiltrer.EOF
            Case True
                Rechercher_Le_Detail_Mandat_Budgetaire_Court = False
            Case Else
                Dim IdentificationDetailMandatBudgetaire As String
                IdentificationDetailMandatBudgetaire = ""
                Dim ValeurEnCours As Integer
                Dim ValeurPlusFaibl As Integer
                Do While RecordsetDetailsMandatsBudgetairesFiltrer.EOF = False
                    ValeurEnCours = Len(RecordsetDetailsMandatsBudgetairesFiltrer.Fields("ID_Article").Value)
                    ' ValeurPlusFaibl starts at 0, so the first record sets the minimum. A
                    ' zero-length ID_Article leaves it at 0, and the next record then takes over.
                    Select Case ValeurPlusFaibl
                        Case Is <= 0
                            ValeurPlusFaibl = ValeurEnCours
                            IdentificationDetailMandatBudgetaire = RecordsetDetailsMandatsBudgetairesFiltrer.Fields("Identification").Value
                    End Select
                    ' Trace for matches "6011", "601", "60111": "6011" sets the minimum to 4;
                    ' "601" (3) is shorter and replaces it; "60111" (5) is ignored; the result is
                    ' the row of "601".
                    Select Case ValeurEnCours
                        Case ValeurPlusFaibl
                            '==='' POUR TEST CAS IDENTIQUE

                        Case Is < ValeurPlusFaibl
                            IdentificationDetailMandatBudgetaire = RecordsetDetailsMandatsBudgetairesFiltrer.Fields("Identification").Value
                            ValeurPlusFaibl = Len(RecordsetDetailsMandatsBudgetairesFiltrer.Fields("ID_Article").Value)

                        Case Is > ValeurPlusFaibl
                    End Select
                    RecordsetDetailsMandatsBudgetairesFiltrer.MoveNext()
                Loop
                ' Stores the row's Identification, not its article, because
                ' Proposer_Un_Detail_Mandat_Budgetaire_Plus_Court passes this value to
                ' Charger_Un_Detail_Mandat_Budgetaire.
                ID_ArticleDetailMandatBudgetaireCourt = IdentificationDetailMandatBudgetaire
                Rechercher_Le_Detail_Mandat_Budgetaire_Court = True
        End Select
        RecordsetDetailsMandatsBudgetairesFiltrer.Close()
    End Function

    ''' <summary>
    ''' Sums Montant over the rows of one mandate, establishment and year. SUM over no rows gives
    ''' Null, which is turned into 0; rows of 100.5 and 200 give 300.5.
    ''' </summary>
    Public Function Montant_Sizer_Mandat(ByVal IdnetificateurMandat As String, ByVal AnneGestion As Integer, ByVal ID_Etablissement As String) As Double
        'Déclaration de variable constatnte
        Const MontanParDefaut As Double = 0
        'variables fonctionnement
        Dim RequetteSQL As String

        ' The year is inserted unquoted and compared with "=", while the two text ids are escaped
        ' and matched with Like.
        RequetteSQL = "Select SUM(Montant) as MontantSizer From Details_Mandats_Budgetaires Where ID_Mandat Like '" & Replace(IdnetificateurMandat, "'", "''") & "' And ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' And AnneGestion =" & AnneGestion & ""
        Ouvrir_Tableau_Details_Mandats_Budgetaires_Filtrer(RequetteSQL)
        ' An aggregate query always returns one row, so the field can be read without an EOF test.
        If IsDBNull(RecordsetDetailsMandatsBudgetairesFiltrer.Fields("MontantSizer").Value) Then
            Montant_Sizer_Mandat = MontanParDefaut
        Else
            Montant_Sizer_Mandat = RecordsetDetailsMandatsBudgetairesFiltrer.Fields("MontantSizer").Value
        End If
        RecordsetDetailsMandatsBudgetairesFiltrer.Close()
    End Function


    ''' <summary>
    ''' Same sum as Montant_Sizer_Mandat but grouped by article, with the year inserted as a quoted
    ''' literal and compared with Like instead of "=".
    ''' </summary>
    Public Function Montant_Depenses_Article(ByVal IdnetificateurArticle As String, ByVal AnneGestion As Integer, ByVal ID_Etablissement As String) As Double
        'Déclaration de variable constatnte
        Const MontanParDefaut As Double = 0
        'variables fonctionnement
        Dim RequetteSQL As String

        RequetteSQL = "Select SUM(Montant) as MontantSizer From Details_Mandats_Budgetaires Where ID_Article Like '" & Replace(IdnetificateurArticle, "'", "''") & "' And ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' And AnneGestion Like '" & AnneGestion & "'"
        Ouvrir_Tableau_Details_Mandats_Budgetaires_Filtrer(RequetteSQL)
        ' No matching rows gives a Null sum, which is reported as 0 spending.
        If IsDBNull(RecordsetDetailsMandatsBudgetairesFiltrer.Fields("MontantSizer").Value) Then
            Montant_Depenses_Article = MontanParDefaut
        Else
            Montant_Depenses_Article = RecordsetDetailsMandatsBudgetairesFiltrer.Fields("MontantSizer").Value
        End If
        RecordsetDetailsMandatsBudgetairesFiltrer.Close()
    End Function

End Module
