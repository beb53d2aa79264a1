' Reads, adds, updates and displays rows of the Precomptes_Mondats table through ADO recordsets,
' and fills flex grids, combo boxes and form controls from them. Three module-level recordsets are
' each rebuilt by their own opening routine; the routine that opened one reads it and then closes
' it. Charger_Un_Precompte_Mondat copies one row into the shared PrecompteMondatCharger, which
' Proposer_Un_Precompte_Mondat_Plus_Court and Replace_Identificateur_Precompte_Mondat_Sur_Grid
' then read. Rechercher_Le_Precompte_Mondat_Court must run before the proposal routine loads the
' row it picked, because it passes the pick through ID_MondatPrecompteMondatCourt. Form controls
' are reached late-bound through Object parameters, so each form must expose controls with exactly
' the names used here.
Imports ADODB
Module Operations_Sur_Tableau_Precomptes_Mondats
    ''' <summary>
    ''' Holds the last row found by Charger_Un_Precompte_Mondat; a failed lookup leaves the previous
    ''' contents in place, so readers must check that function's result first.
    ''' </summary>
    Public PrecompteMondatCharger As PrecompteMondat
    ''' <summary>
    ''' Rechercher_Le_Precompte_Mondat_Court stores an Identification value here, not an ID_Mondat
    ''' value, so it can be passed straight to Charger_Un_Precompte_Mondat.
    ''' </summary>
    Public ID_MondatPrecompteMondatCourt As String '' Identification precompte mondat le plus court pour les proposition dans combo box
    ''' <summary>
    ''' Each of the three recordsets is replaced by a new object whenever its opening routine runs,
    ''' so two callers cannot hold the same one open at once.
    ''' </summary>
    Public RecordsetPrecomptesMondats As ADODB.Recordset
    Public RecordsetPrecomptesMondatsFiltrer As ADODB.Recordset
    Public RecordsetUnPrecompteMondat As ADODB.Recordset

    'ouvre le tableau contenant les précomptes mondat
    Public Sub Ouvrir_Tableau_Precomptes_Mondats()
        ' Loads the whole table; only Ajouter_Un_Precompte_Mondat uses this recordset, and it
        ' closes it when done.
        Dim Requette As String
        Requette = "Select * From Precomptes_Mondats"


        RecordsetPrecomptesMondats = New Recordset
        With RecordsetPrecomptesMondats
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            ' A client-side cursor gives a known RecordCount once the cursor reaches the last row,
            ' and the row-numbering in Ajouter_Un_Precompte_Mondat relies on that.
            .CursorLocation = CursorLocationEnum.adUseClient
            .Open(Requette)
        End With

    End Sub
    'ouvre le tableau et pour la recherche filter(recordset pour precompte mondat le plus court)
    Public Sub Ouvrir_Tableau_Precomptes_Mondats_Filtrer(ByVal RequetteFilter As String)
        ' Runs the caller's query text unchanged, so the caller is responsible for doubling quotes
        ' in any values placed inside it.
        RecordsetPrecomptesMondatsFiltrer = New Recordset
        With RecordsetPrecomptesMondatsFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            .CursorLocation = CursorLocationEnum.adUseClient
            .Open(RequetteFilter)
        End With
    End Sub
    'ouvre le tableau pour un precompte mondat
    Public Sub Ouvrir_Precompte_Mondat(ByVal Identification As String)
        ' Doubling single quotes keeps an identifier containing an apostrophe inside the SQL
        ' literal; Like with no wildcard added matches the exact value unless the identifier
        ' itself contains wildcard characters.
        Dim Requette As String
        Requette = "Select * From Precomptes_Mondats WHERE Identification Like '" _
        & Replace(Identification, "'", "''") & "'"

        RecordsetUnPrecompteMondat = New Recordset
        With RecordsetUnPrecompteMondat
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            .CursorLocation = CursorLocationEnum.adUseClient
            .Open(Requette)
        End With
    End Sub
    'affiche un tableau de precompte mondat sur un grid
    Public Sub Afficher_Tableau_Precomptes_Mondats_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        ' Row 0 holds the headers written by Redimonsionner_Grid_Pour_Tableau_Precomptes_Mondats,
        ' so data starts at row 1 and the grid needs at least seven columns.
        Dim NumRowGrid As Integer

        Call Ouvrir_Tableau_Precomptes_Mondats_Filtrer(RequetteFilter)
        '' garnir les identificateurs
        If RecordsetPrecomptesMondatsFiltrer.EOF Then
            ' With no matching rows, the grid shrinks to the header row alone and any earlier
            ' results are removed.
            MicrosoftFlexGrid.Rows = 1
        Else
            While Not RecordsetPrecomptesMondatsFiltrer.EOF
                NumRowGrid = NumRowGrid + 1
                ' Rows grows one record at a time, so after three records the grid has rows 0
                ' through 3, which is 4 rows in total.
                MicrosoftFlexGrid.Rows = NumRowGrid + 1
                MicrosoftFlexGrid.TextMatrix(NumRowGrid, 0) = RecordsetPrecomptesMondatsFiltrer.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(NumRowGrid, 1) = RecordsetPrecomptesMondatsFiltrer.Fields("ID_Etablissement").Value
                MicrosoftFlexGrid.TextMatrix(NumRowGrid, 2) = RecordsetPrecomptesMondatsFiltrer.Fields("ID_Mondat").Value
                MicrosoftFlexGrid.TextMatrix(NumRowGrid, 3) = RecordsetPrecomptesMondatsFiltrer.Fields("ID_Section").Value
                MicrosoftFlexGrid.TextMatrix(NumRowGrid, 4) = RecordsetPrecomptesMondatsFiltrer.Fields("ID_Chapitre").Value
                MicrosoftFlexGrid.TextMatrix(NumRowGrid, 5) = RecordsetPrecomptesMondatsFiltrer.Fields("ID_Article").Value
                MicrosoftFlexGrid.TextMatrix(NumRowGrid, 6) = RecordsetPrecomptesMondatsFiltrer.Fields("Montant").Value
                RecordsetPrecomptesMondatsFiltrer.MoveNext()
            End While
        End If
        RecordsetPrecomptesMondatsFiltrer.Close()
    End Sub

    'supprimer un precompte mondat
    Public Sub Supprimer_Precomptes_Mondat(ByVal ID_Mondat As String)
        ' Rows are not deleted: each row carrying this ID_Mondat gets the letter A put in front of
        ' its ID_Etablissement and is written back.
        Dim RequetteFilter As String
        RequetteFilter = ""
        RequetteFilter = "Select * From Precomptes_Mondats WHERE Id_Mondat Like '" _
        & Replace(ID_Mondat, "'", "''") & "'"
        Call Ouvrir_Tableau_Precomptes_Mondats_Filtrer(RequetteFilter)
        If Not RecordsetPrecomptesMondatsFiltrer.EOF Then
            While Not RecordsetPrecomptesMondatsFiltrer.EOF
                ' Running this twice on the same ID_Mondat adds a second A, so an establishment 12
                ' becomes A12 and then AA12.
                RecordsetPrecomptesMondatsFiltrer.Fields("ID_Etablissement").Value = "A" & RecordsetPrecomptesMondatsFiltrer.Fields("ID_Etablissement").Value
                RecordsetPrecomptesMondatsFiltrer.Update()
                RecordsetPrecomptesMondatsFiltrer.MoveNext()
            End While
        End If
        RecordsetPrecomptesMondatsFiltrer.Close()
    End Sub
    'affiche un precompte mondat dans un tableau a une colonne
    Public Sub Afficher_Detail_Precompte_Mondat_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        ' Fills column 1 of the two-column property grid, which
        ' Redimonsionner_Grid_Proprieter_Tableau_Precomptes_Mondats must have set up with at least
        ' seven rows before the empty-result branch writes rows 0 to 6.
        Dim NumRowGrid As Integer
        Call Ouvrir_Precompte_Mondat(Identification)

        If RecordsetUnPrecompteMondat.EOF Then
            MicrosoftFlexGrid.TextMatrix(0, 1) = ""
            MicrosoftFlexGrid.TextMatrix(1, 1) = ""
            MicrosoftFlexGrid.TextMatrix(2, 1) = ""
            MicrosoftFlexGrid.TextMatrix(3, 1) = ""
            MicrosoftFlexGrid.TextMatrix(4, 1) = ""
            MicrosoftFlexGrid.TextMatrix(5, 1) = ""
            MicrosoftFlexGrid.TextMatrix(6, 1) = ""

        Else
            While Not RecordsetUnPrecompteMondat.EOF
                NumRowGrid = NumRowGrid + 1
                ' If several rows share the identifier, each pass overwrites the same seven cells,
                ' so the last row read is the one shown.
                MicrosoftFlexGrid.Rows = 7
                MicrosoftFlexGrid.TextMatrix(0, 1) = RecordsetUnPrecompteMondat.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(1, 1) = RecordsetUnPrecompteMondat.Fields("ID_Etablissement").Value
                MicrosoftFlexGrid.TextMatrix(2, 1) = RecordsetUnPrecompteMondat.Fields("ID_Mondat").Value
                MicrosoftFlexGrid.TextMatrix(3, 1) = RecordsetUnPrecompteMondat.Fields("ID_Section").Value
                MicrosoftFlexGrid.TextMatrix(4, 1) = RecordsetUnPrecompteMondat.Fields("ID_Chapitre").Value
                MicrosoftFlexGrid.TextMatrix(5, 1) = RecordsetUnPrecompteMondat.Fields("ID_Article").Value
                MicrosoftFlexGrid.TextMatrix(6, 1) = RecordsetUnPrecompteMondat.Fields("Montant").Value
                RecordsetUnPrecompteMondat.MoveNext()
            End While
        End If
        RecordsetUnPrecompteMondat.Close()

    End Sub
    'Redimentions Grid Tableau Precompte Mondat
    Public Sub Redimonsionner_Grid_Pour_Tableau_Precomptes_Mondats(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        ' All seven columns get the same width derived from the grid width: for a Width of 1000,
        ' each ColWidth is 1000 × 14 / 100 × 14.3 = 2002.
        MicrosoftFlexGrid.Cols = 7
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(0, 1) = "ID_Etablissement:"
        MicrosoftFlexGrid.TextMatrix(0, 2) = "ID_Mondat:"
        MicrosoftFlexGrid.TextMatrix(0, 3) = "ID_Section:"
        MicrosoftFlexGrid.TextMatrix(0, 4) = "ID_Chapitre:"
        MicrosoftFlexGrid.TextMatrix(0, 5) = "ID_Article:"
        MicrosoftFlexGrid.TextMatrix(0, 6) = "Montant:"
        MicrosoftFlexGrid.ColWidth(0) = (MicrosoftFlexGrid.Width * 14 / 100) * 14.3
        MicrosoftFlexGrid.ColWidth(1) = (MicrosoftFlexGrid.Width * 14 / 100) * 14.3
        MicrosoftFlexGrid.ColWidth(2) = (MicrosoftFlexGrid.Width * 14 / 100) * 14.3
        MicrosoftFlexGrid.ColWidth(3) = (MicrosoftFlexGrid.Width * 14 / 100) * 14.3
        MicrosoftFlexGrid.ColWidth(4) = (MicrosoftFlexGrid.Width * 14 / 100) * 14.3
        MicrosoftFlexGrid.ColWidth(5) = (MicrosoftFlexGrid.Width * 14 / 100) * 14.3
        MicrosoftFlexGrid.ColWidth(6) = (MicrosoftFlexGrid.Width * 14 / 100) * 14.3

    End Sub
    'Replace les identifiant par l'information recherche tableau du grid
    Public Sub Replace_Identificateur_Precompte_Mondat_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, ByVal IndexColone As Integer)
        ' Walks data rows 1 to Rows − 1, treats the text in column IndexColone as an
        ' Identification, and replaces it with that row's ID_Etablissement; cells with no match
        ' keep their text.
        Dim NumRowGrid As Integer
        Dim Complete As Boolean

        ' When the grid has only the header row, Rows − 1 is 0 and the loop does not run.
        While Complete <> True And NumRowGrid < MicrosoftFlexGrid.Rows - 1
            NumRowGrid = NumRowGrid + 1
            Select Case Charger_Un_Precompte_Mondat(MicrosoftFlexGrid.TextMatrix(NumRowGrid, IndexColone))
                Case False
                    Complete = False
                Case True
                    MicrosoftFlexGrid.TextMatrix(NumRowGrid, IndexColone) = PrecompteMondatCharger.ID_Etablissement
            End Select
            ' Complete becomes True once the last data row is handled; for a grid of 4 rows that
            ' is after row 3.
            Select Case NumRowGrid
                Case Is >= MicrosoftFlexGrid.Rows - 1
                    Complete = True
                Case Else
                    Complete = False
            End Select
        End While
    End Sub
    'redimentionnement Micro soft Flex Grid Propriéter
    Public Sub Redimonsionner_Grid_Proprieter_Tableau_Precomptes_Mondats(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        ' Builds the two-column layout used by Afficher_Detail_Precompte_Mondat_Sur_Grid: labels
        ' in column 0 and values in column 1, with widths in a 20 to 80 ratio of the grid width.
        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 7
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(1, 0) = "ID_Etablissement:"
        MicrosoftFlexGrid.TextMatrix(2, 0) = "ID_Mondat:"
        MicrosoftFlexGrid.TextMatrix(3, 0) = "ID_Section:"
        MicrosoftFlexGrid.TextMatrix(4, 0) = "ID_Chapitre:"
        MicrosoftFlexGrid.TextMatrix(5, 0) = "ID_Article:"
        MicrosoftFlexGrid.TextMatrix(6, 0) = "Montant:"
        MicrosoftFlexGrid.ColWidth(0) = (MicrosoftFlexGrid.Width * 20 / 100) * 14.6
        MicrosoftFlexGrid.ColWidth(1) = (MicrosoftFlexGrid.Width * 80 / 100) * 14.6
    End Sub

    'filtre tableau precompte mondat sur liste zone de texte
    Public Sub Filtere_TABLEAU_Precomptes_Mondats_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As ComboBox, ByVal ListeZoneTexteChamps As ComboBox, ByVal RequetteFilter As String)

        ' Fills two combo boxes side by side, with identifiers in the first and ID_Mondat values
        ' in the second, so that one index refers to the same row in both lists.
        Dim NumMonZoneTexte As Integer
        Dim Complete As Boolean
        Dim NumRowTableau As Integer


        If ListeZoneTexteID_Champs.Items.Count <> 0 Then
            NumMonZoneTexte = 0
            NumMonZoneTexte = ListeZoneTexteID_Champs.Items.Count - 1
            While Complete <> True
                ' Items are removed from the end down to index 0 in both lists together, so the
                ' second list must hold at least as many items as the first or RemoveAt raises an
                ' error.
                ListeZoneTexteID_Champs.Items.RemoveAt(NumMonZoneTexte)
                ListeZoneTexteChamps.Items.RemoveAt(NumMonZoneTexte)
                NumMonZoneTexte = NumMonZoneTexte - 1
                Select Case NumMonZoneTexte
                    Case Is < 0
                        Complete = True
                    Case Else
                        Complete = False
                End Select
            End While
        End If
        Call Ouvrir_Tableau_Precomptes_Mondats_Filtrer(RequetteFilter)
        If Not RecordsetPrecomptesMondatsFiltrer.EOF Then
            While Not RecordsetPrecomptesMondatsFiltrer.EOF
                NumRowTableau = NumRowTableau + 1
                ListeZoneTexteID_Champs.Items.Add(RecordsetPrecomptesMondatsFiltrer.Fields("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetPrecomptesMondatsFiltrer.Fields("ID_Mondat").Value)
                RecordsetPrecomptesMondatsFiltrer.MoveNext()
            End While
        End If
        RecordsetPrecomptesMondatsFiltrer.Close()

    End Sub
    'on pointe vers les identificateur 
    Public Sub Initialisation_Un_Precompte_Mondat_Selectionner(ByVal FenetreSelectionner As Object)

        ' Clears the seven display controls of the given form before a new selection is shown.
        FenetreSelectionner.EtiquetteID_ID_Mondat.Text = ""
        FenetreSelectionner.EtiquetteID_Etablissement.Text = ""
        FenetreSelectionner.EtiquetteID_Mondat.Text = ""
        FenetreSelectionner.EtiquetteID_Section.Text = ""
        FenetreSelectionner.EtiquetteID_Chapitre.Text = ""
        FenetreSelectionner.EtiquetteID_Article.Text = ""
        FenetreSelectionner.EtiquetteMontant.Text = ""

    End Sub
    'Proposition d'un precompte mondat plus court.
    Public Sub Proposer_Un_Precompte_Mondat_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)

        ' When no ID_Mondat starts with the typed text, only the identifier label is changed, to
        ' 00000, and the other controls keep their previous values.
        If Rechercher_Le_Precompte_Mondat_Court(Texte) = False Then
            Fenetre.EtiquetteID_ID_Mondat.Text = "00000"
        Else
            ' ID_MondatPrecompteMondatCourt holds an Identification, and this lookup reads the
            ' table by Identification, so it fetches the very row that the search picked.
            Charger_Un_Precompte_Mondat(ID_MondatPrecompteMondatCourt)
            Fenetre.EtiquetteID_ID_Mondat.Text = PrecompteMondatCharger.Identification
            Fenetre.EtiquetteID_Etablissement.Text = PrecompteMondatCharger.ID_Etablissement
            Fenetre.ZoneTexteID_Mondat.Text = PrecompteMondatCharger.ID_Mondat
            Fenetre.EtiquetteID_Section.Text = PrecompteMondatCharger.ID_Section
            Fenetre.EtiquetteID_Chapitre.Text = PrecompteMondatCharger.ID_Chapitre
            Fenetre.EtiquetteID_Article.Text = PrecompteMondatCharger.ID_Article
            Fenetre.EtiquetteMontant.Text = PrecompteMondatCharger.Montant

            ' Selects the part the user did not type so that further typing replaces it: with
            ' Texte 12 and the proposal 1234, the selection starts at 2 and is 2 characters long.
            Fenetre.ZoneTexteID_Mondat.SelectionStart = Len(Texte)
            Fenetre.ZoneTexteID_Mondat.SelectionLength = Len(Fenetre.ZoneTexteID_Mondat.Text) - Len(Texte)
        End If

    End Sub
    Public Sub Synchroniser_Listes_Zone_de_Texte_Precomptes_Mondats(ByVal ListeZoneTexteIDentificateur As ComboBox, ByVal ListeZoneTexteChamp As ComboBox, ByVal EtiquetteIdentification As Label, ByVal EtiquetteChamp As Label)

        ' Gives the identifier list the same index as the field list, which works only when both
        ' lists were filled in the same order, as
        ' Filtere_TABLEAU_Precomptes_Mondats_Sur_Liste_Zone_Texte does.
        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem

    End Sub

    'ajouter un precompte mondat 
    Public Function Ajouter_Un_Precompte_Mondat(ByVal Le_PrecompteMondat As PrecompteMondat) As Boolean


        ' Opens the full table; this recordset stays open until the new row has been saved.
        Call Ouvrir_Tableau_Precomptes_Mondats()
        Dim Identification As Long

        ' The new Identification is the row count plus one: with 12 existing rows it becomes
        ' 00013, and with an empty table it becomes 00001.
        If RecordsetPrecomptesMondats.EOF = False Then
            ' MoveLast runs before RecordCount is read so that every row has been fetched before
            ' counting.
            RecordsetPrecomptesMondats.MoveLast()
            Identification = RecordsetPrecomptesMondats.RecordCount + 1
        ElseIf RecordsetPrecomptesMondats.EOF = True Then
            Identification = 1
        End If

        ' Format pads the number to five digits; the value is also written back into the caller's
        ' copy of the structure, which is passed ByVal.
        Le_PrecompteMondat.Identification = Format(Identification, "00000")

        RecordsetPrecomptesMondats.AddNew()
        RecordsetPrecomptesMondats.Fields("Identification").Value = Le_PrecompteMondat.Identification
        RecordsetPrecomptesMondats.Fields("ID_Etablissement").Value = Le_PrecompteMondat.ID_Etablissement
        RecordsetPrecomptesMondats.Fields("ID_Mondat").Value = Le_PrecompteMondat.ID_Mondat
        RecordsetPrecomptesMondats.Fields("ID_Section").Value = Le_PrecompteMondat.ID_Section
        RecordsetPrecomptesMondats.Fields("ID_Chapitre").Value = Le_PrecompteMondat.ID_Chapitre
        RecordsetPrecomptesMondats.Fields("ID_Article").Value = Le_PrecompteMondat.ID_Article
        RecordsetPrecomptesMondats.Fields("Montant").Value = Le_PrecompteMondat.Montant


        RecordsetPrecomptesMondats.Update()
        RecordsetPrecomptesMondats.Close()
        ' True is returned whenever Update succeeds; any failure surfaces as an ADO exception
        ' rather than as False.
        Ajouter_Un_Precompte_Mondat = True
    End Function

    'Modifier un precompte mondat
    Public Function Modifier_Un_Precompte_Mondat(ByVal Le_PrecompteMondat As PrecompteMondat) As Boolean
        ' Finds the row by the Identification carried in the structure and overwrites every
        ' column, Identification included, with the structure's values.
        Call Ouvrir_Precompte_Mondat(Le_PrecompteMondat.Identification)
        If RecordsetUnPrecompteMondat.EOF Then
            ' Returns False without writing anything when no row has that Identification.
            Modifier_Un_Precompte_Mondat = False
        Else
            RecordsetUnPrecompteMondat.Fields("Identification").Value = Le_PrecompteMondat.Identification
            RecordsetUnPrecompteMondat.Fields("ID_Etablissement").Value = Le_PrecompteMondat.ID_Etablissement
            RecordsetUnPrecompteMondat.Fields("ID_Mondat").Value = Le_PrecompteMondat.ID_Mondat
            RecordsetUnPrecompteMondat.Fields("ID_Section").Value = Le_PrecompteMondat.ID_Section
            RecordsetUnPrecompteMondat.Fields("ID_Chapitre").Value = Le_PrecompteMondat.ID_Chapitre
            RecordsetUnPrecompteMondat.Fields("ID_Article").Value = Le_PrecompteMondat.ID_Article
            RecordsetUnPrecompteMondat.Fields("Montant").Value = Le_PrecompteMondat.Montant

            RecordsetUnPrecompteMondat.Update()
            Modifier_Un_Precompte_Mondat = True
        End If
        RecordsetUnPrecompteMondat.Close()

    End Function
    'charge un precompte mondat
    Public Function Charger_Un_Precompte_Mondat(ByVal Identification As String) As Boolean
        ' Fills PrecompteMondatCharger from the matching row and returns True, or returns False
        ' and leaves the shared structure unchanged.
        Call Ouvrir_Precompte_Mondat(Identification)
        If RecordsetUnPrecompteMondat.EOF Then
            Charger_Un_Precompte_Mondat = False
        Else
            PrecompteMondatCharger.Identification = RecordsetUnPrecompteMondat.Fields("Identification").Value
            PrecompteMondatCharger.ID_Etablissement = RecordsetUnPrecompteMondat.Fields("ID_Etablissement").Value
            PrecompteMondatCharger.ID_Mondat = RecordsetUnPrecompteMondat.Fields("ID_Mondat").Value

            PrecompteMondatCharger.ID_Section = RecordsetUnPrecompteMondat.Fields("ID_Section").Value
            PrecompteMondatCharger.ID_Chapitre = RecordsetUnPrecompteMondat.Fields("ID_Chapitre").Value
            PrecompteMondatCharger.ID_Article = RecordsetUnPrecompteMondat.Fields("ID_Article").Value
            ' Montant is stored in a Double, so the column value must convert to a number or this
            ' assignment raises an error.
            PrecompteMondatCharger.Montant = RecordsetUnPrecompteMondat.Fields("Montant").Value
            Charger_Un_Precompte_Mondat = True
        End If
        RecordsetUnPrecompteMondat.Close()
    End Function
    ' charger un precompte mondat pour modification 
    Public Function Charger_Un_Precompte_Mondat_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        ' On a miss the form shows 00000 and empty fields and the function returns False; on a hit
        ' the form shows the row, with the amount placed in an editable text box.
        Call Ouvrir_Precompte_Mondat(Identification)
        If RecordsetUnPrecompteMondat.EOF Then
            With FenetreAjouterModifier
                .EtiquetteIdentification.Text = "00000"
                .EtiquetteID_Etablissement.Text = ""
                .EtiquetteID_Mondat.Text = ""
                .EtiquetteID_Section.Text = ""
                .EtiquetteID_Chapitre.Text = ""
                .EtiquetteID_Article.Text = ""
                .ZoneTexteMontant.Text = ""
            End With

            ' The recordset is closed before the early exit because the shared recordset would
            ' otherwise stay open until the next lookup replaces it.
            RecordsetUnPrecompteMondat.Close()
            Charger_Un_Precompte_Mondat_A_Modifier = False
            Exit Function
        End If
        With FenetreAjouterModifier
            .EtiquetteIdentification.Text = RecordsetUnPrecompteMondat.Fields("Identification").Value
            .EtiquetteID_Etablissement.Text = RecordsetUnPrecompteMondat.Fields("ID_Etablissement").Value
            .EtiquetteID_Mondat.Text = RecordsetUnPrecompteMondat.Fields("ID_Mondat").Value
            .EtiquetteID_Section.Text = RecordsetUnPrecompteMondat.Fields("ID_Section").Value
            .EtiquetteID_Chapitre.Text = RecordsetUnPrecompteMondat.Fields("ID_Chapitre").Value
            .EtiquetteID_Article.Text = RecordsetUnPrecompteMondat.Fields("ID_Article").Value
            .ZoneTexteMontant.Text = RecordsetUnPrecompteMondat.Fields("Montant").Value
        End With
        RecordsetUnPrecompteMondat.Close()
        Charger_Un_Precompte_Mondat_A_Modifier = True
    End Function

    ' charger un precompte mondat pour modification 
    Public Function Charger_Un_Precompte_Mondat_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        ' Same as Charger_Un_Precompte_Mondat_A_Modifier except that the identifier goes into a
        ' control named EtiquetteID_ID_Mondat, for forms that use that name.
        Call Ouvrir_Precompte_Mondat(Identification)
        If RecordsetUnPrecompteMondat.EOF Then
            With FenetreAjouterModifier
                .EtiquetteID_ID_Mondat.Text = "00000"
                .EtiquetteID_Etablissement.Text = ""
                .EtiquetteID_Mondat.Text = ""
                .EtiquetteID_Section.Text = ""
                .EtiquetteID_Chapitre.Text = ""
                .EtiquetteID_Article.Text = ""
                .ZoneTexteMontant.Text = ""
            End With

            RecordsetUnPrecompteMondat.Close()
            Charger_Un_Precompte_Mondat_A_Modifier_Mixte = False
            Exit Function
        End If
        With FenetreAjouterModifier
            .EtiquetteID_ID_Mondat.Text = RecordsetUnPrecompteMondat.Fields("Identification").Value
            .EtiquetteID_Etablissement.Text = RecordsetUnPrecompteMondat.Fields("ID_Etablissement").Value
            .EtiquetteID_Mondat.Text = RecordsetUnPrecompteMondat.Fields("ID_Mondat").Value
            .EtiquetteID_Section.Text = RecordsetUnPrecompteMondat.Fields("ID_Section").Value
            .EtiquetteID_Chapitre.Text = RecordsetUnPrecompteMondat.Fields("ID_Chapitre").Value
            .EtiquetteID_Article.Text = RecordsetUnPrecompteMondat.Fields("ID_Article").Value
            .ZoneTexteMontant.Text = RecordsetUnPrecompteMondat.Fields("Montant").Value
        End With
        RecordsetUnPrecompteMondat.Close()
        Charger_Un_Precompte_Mondat_A_Modifier_Mixte = True
    End Function
    'selectionner un precompte mondat
    Public Function Selection_Un_Precompte_Mondat(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        ' Shows one row in read-only labels; on a miss every label shows a single dot and the
        ' function returns False.
        Call Ouvrir_Precompte_Mondat(Identification)



        If RecordsetUnPrecompteMondat.EOF Then
            With FenetreSelectionner
                .EtiquetteIdentification.Text = "."
                .EtiquetteID_Etablissement.Text = "."
                .EtiquetteID_Mondat.Text = "."
                .EtiquetteID_Section.Text = "."
                .EtiquetteID_Chapitre.Text = "."
                .EtiquetteID_Article.Text = "."
                .EtiquetteMontant.Text = "."

            End With
            RecordsetUnPrecompteMondat.Close()
            Selection_Un_Precompte_Mondat = False
            Exit Function
        End If


        With FenetreSelectionner
            .EtiquetteIdentification.Text = RecordsetUnPrecompteMondat.Fields("Identification").Value
            .EtiquetteID_Etablissement.Text = RecordsetUnPrecompteMondat.Fields("ID_Etablissement").Value
            .EtiquetteID_Mondat.Text = RecordsetUnPrecompteMondat.Fields("ID_Mondat").Value
            .EtiquetteID_Section.Text = RecordsetUnPrecompteMondat.Fields("ID_Section").Value
            .EtiquetteID_Chapitre.Text = RecordsetUnPrecompteMondat.Fields("ID_Chapitre").Value
            .EtiquetteID_Article.Text = RecordsetUnPrecompteMondat.Fields("ID_Article").Value
            .EtiquetteMontant.Text = RecordsetUnPrecompteMondat.Fields("Montant").Value
        End With
        RecordsetUnPrecompteMondat.Close()
        Selection_Un_Precompte_Mondat = True
    End Function
    'selectionner un precompte mondat mixte
    Public Function Selection_Un_Precompte_Mondat_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        ' Same as Selection_Un_Precompte_Mondat except that the identifier goes into
        ' EtiquetteID_ID_Mondat.
        Call Ouvrir_Precompte_Mondat(Identification)



        If RecordsetUnPrecompteMondat.EOF Then
            With FenetreSelectionner
                .EtiquetteID_ID_Mondat.Text = "."
                .EtiquetteID_Etablissement.Text = "."
                .EtiquetteID_Mondat.Text = "."
                .EtiquetteID_Section.Text = "."
                .EtiquetteID_Chapitre.Text = "."
                .EtiquetteID_Article.Text = "."
                .EtiquetteMontant.Text = "."

            End With
            RecordsetUnPrecompteMondat.Close()
            Selection_Un_Precompte_Mondat_Mixte = False
            Exit Function
        End If


        With FenetreSelectionner
            .EtiquetteID_ID_Mondat.Text = RecordsetUnPrecompteMondat.Fields("Identification").Value
            .EtiquetteID_Etablissement.Text = RecordsetUnPrecompteMondat.Fields("ID_Etablissement").Value
            .EtiquetteID_Mondat.Text = RecordsetUnPrecompteMondat.Fields("ID_Mondat").Value
            .EtiquetteID_Section.Text = RecordsetUnPrecompteMondat.Fields("ID_Section").Value
            .EtiquetteID_Chapitre.Text = RecordsetUnPrecompteMondat.Fields("ID_Chapitre").Value
            .EtiquetteID_Article.Text = RecordsetUnPrecompteMondat.Fields("ID_Article").Value
            .EtiquetteMontant.Text = RecordsetUnPrecompteMondat.Fields("Montant").Value
        End With
        RecordsetUnPrecompteMondat.Close()
        Selection_Un_Precompte_Mondat_Mixte = True
    End Function
    'rechercher le precompte mondat court
    Public Function Rechercher_Le_Precompte_Mondat_Court(ByVal TexteaChercher As String) As Boolean
        Dim RequetteFilter As String
        Dim Plusplus As String
        Dim Plus As Integer
        Dim Resultat As Integer
        Dim NumCar As Integer

        ' The trailing % makes this a prefix search: typing 12 matches ID_Mondat values such as
        ' 12, 123 or 1299.
        RequetteFilter = "Select * From Precomptes_Mondats Where ID_Mondat Like '" & Replace(TexteaChercher, "'", "''") & "%'"
        Call Ouvrir_Tableau_Precomptes_Mondats_Filtrer(RequetteFilter)

        If RecordsetPrecomptesMondatsFiltrer.EOF Then
            Rechercher_Le_Precompte_Mondat_Court = False
        Else
            Plusplus = ""

            ' Keeps the Identification of the row with the shortest ID_Mondat. NumCar starts at 0,
            ' so the first row sets the starting length, and a later row replaces it only when its
            ' length is strictly smaller, which means ties keep the earliest row.
            While Not RecordsetPrecomptesMondatsFiltrer.EOF
                Plus = Len(RecordsetPrecomptesMondatsFiltrer.Fields("ID_Mondat").Value)
                Resultat = NumCar
                Select Case Resultat
                    Case Is <= 0
                        NumCar = Plus
                        Plusplus = RecordsetPrecomptesMondatsFiltrer.Fields("Identification").Value
                    Case Else
                End Select
                ' Example: for rows 1234 (00001), 123 (00002) and 12345 (00003), NumCar goes 4,
                ' then 3, then stays at 3, so Plusplus ends as 00002.
                Select Case Plus
                    Case NumCar
                    Case Is < NumCar
                        Plusplus = RecordsetPrecomptesMondatsFiltrer.Fields("Identification").Value
                        NumCar = Len(RecordsetPrecomptesMondatsFiltrer.Fields("ID_Mondat").Value)
                    Case Is > NumCar

                End Select
                RecordsetPrecomptesMondatsFiltrer.MoveNext()
            End While
            ID_MondatPrecompteMondatCourt = Plusplus
            Rechercher_Le_Precompte_Mondat_Court = True
        End If
        RecordsetPrecomptesMondatsFiltrer.Close()
    End Function
    'la structure des précomptes mondat
    Public Structure PrecompteMondat
        ''' <summary>
        ''' Mirrors one table row; every field is text except Montant, which is numeric and is
        ''' converted to text when shown in form controls.
        ''' </summary>
        Public Identification As String
        Public ID_Etablissement As String
        Public ID_Mondat As String
        Public ID_Section As String
        Public ID_Chapitre As String
        Public ID_Article As String
        Public Montant As Double
    End Structure

End Module
