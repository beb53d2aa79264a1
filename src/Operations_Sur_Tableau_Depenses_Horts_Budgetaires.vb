' Keeps the "Depenses_Horts_Budgetaires" table in step with the forms: it opens ADODB recordsets
' on it, copies rows into flex grids, combo boxes and form labels, inserts and updates rows, and
' sums MontantDepense by year or by ID_Recette. Three module-level recordsets are shared: each
' Ouvrir_ routine replaces one, and the caller that opened it reads it and then closes it. Loaded
' records pass through the shared DepenseHortBudgetaireCharger, and the shortest prefix match
' passes through DepenseHortBudgetaireCourt. A grid must be laid out by a Redimonsionner_ routine
' before the matching Afficher_ routine fills it, because the fill writes data from row 1 and
' column 1 and leaves the headers in place.
Option Explicit On
Imports ADODB

Module Operations_Sur_Tableau_Depenses_Horts_Budgetaires
    ' ****************************************************************
    ' Propriétés Tableau Dépense Hors Budgétaire
    Public RecordsetDepensesHortsBudgetaires As Recordset
    ''' <summary>
    ''' Holds the result of whatever query was last passed to
    ''' Ouvrir_Tableau_Depenses_Horts_Budgetaires_Filtrer; several routines here reuse it, so one
    ''' must close it before another reopens it.
    ''' </summary>
    Public RecordsetDepensesHortsBudgetairesFiltrer As Recordset
    ''' <summary>
    ''' Holds the rows matched by the last Ouvrir_Depense_Hort_Budgetaire call; every loader,
    ''' selector and Modifier routine reopens it on entry and closes it before returning.
    ''' </summary>
    Public RecordsetUneDepenseHortBudgetaire As Recordset
    '
    Public GestionDepensesHortsBudgets As Operations_Sur_Tableau_Mondats_Budgetaires.MontantsGestion

    ''' <summary>
    ''' In-memory copy of one table row; the field names match the column names used in every
    ''' Fields("...") lookup in this module.
    ''' </summary>
    Public Structure DepenseHortBudgetaire          ' Content propriétés
        Dim Identification, ID_Etablissement, Gestion, DateSizer As String
        Dim MontantDepense As Double
        Dim ID_Rubrique, ID_Recette As String
    End Structure
    ''' <summary>
    ''' Filled by Charger_Une_Depense_Hort_Budgetaire; when no row matches, the values from the
    ''' previous successful load remain.
    ''' </summary>
    Public DepenseHortBudgetaireCharger As DepenseHortBudgetaire
    '
    Public DepenseHortBudgetaireCourt As String

    ' Ouvertures:
    Sub Ouvrir_Tableau_Depenses_Horts_Budgetaires()
        ' Reads the whole table; Ajouter_Une_Depense_Hort_Budgetaire relies on this to count every
        ' row.
        Dim Requette As String = "Select * From Depenses_Horts_Budgetaires"
        RecordsetDepensesHortsBudgetaires = New Recordset
        With RecordsetDepensesHortsBudgetaires
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            ' The client-side cursor loads the rows locally, so RecordCount and MoveLast work on
            ' the fetched set.
            .CursorLocation = CursorLocationEnum.adUseClient
            .Open(Requette)
        End With
    End Sub
    ''' <summary>
    ''' The query text is run exactly as given, so the caller must double any quotes in values it
    ''' builds into it, as the search and sum routines here do.
    ''' </summary>
    Sub Ouvrir_Tableau_Depenses_Horts_Budgetaires_Filtrer(RequetteFilter As String)
        RecordsetDepensesHortsBudgetairesFiltrer = New Recordset
        With RecordsetDepensesHortsBudgetairesFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            .CursorLocation = CursorLocationEnum.adUseClient
            .Open(RequetteFilter)
        End With
    End Sub
    Sub Ouvrir_Depense_Hort_Budgetaire(Identification As String)
        ' Quotes are doubled so a value such as O'B becomes O''B inside the SQL literal; Like
        ' without wildcards matches the whole value, unless the value itself holds % or _.
        Dim Requette As String = "Select * From Depenses_Horts_Budgetaires " & _
            "WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"
        RecordsetUneDepenseHortBudgetaire = New Recordset
        With RecordsetUneDepenseHortBudgetaire
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            .CursorLocation = CursorLocationEnum.adUseClient
            .Open(Requette)
        End With
    End Sub

    ' Affichers Tableau => GRID:
    Sub Afficher_Tableau_Depenses_Horts_Budgetaires_Filtrer(RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim W As Integer
        ' Column order below must match the headers written by
        ' Redimonsionner_Grid_Pour_Tableau_Depenses_Horts_Budgetaires.
        Ouvrir_Tableau_Depenses_Horts_Budgetaires_Filtrer(RequetteFilter)
        If RecordsetDepensesHortsBudgetairesFiltrer.EOF = True Then
            ' No match leaves only the header row visible.
            MicrosoftFlexGrid.Rows = 1
        Else
            While RecordsetDepensesHortsBudgetairesFiltrer.EOF = False
                W += 1
                ' The grid grows one row per record, so three records end with Rows = 4: the
                ' header plus rows 1 to 3.
                MicrosoftFlexGrid.Rows = W + 1
                MicrosoftFlexGrid.set_TextMatrix(W, 0, CStr(RecordsetDepensesHortsBudgetairesFiltrer.Fields("Identification").Value))
                MicrosoftFlexGrid.set_TextMatrix(W, 1, CStr(RecordsetDepensesHortsBudgetairesFiltrer.Fields("ID_Etablissement").Value))
                MicrosoftFlexGrid.set_TextMatrix(W, 2, CStr(RecordsetDepensesHortsBudgetairesFiltrer.Fields("Gestion").Value))
                MicrosoftFlexGrid.set_TextMatrix(W, 3, CStr(RecordsetDepensesHortsBudgetairesFiltrer.Fields("DateSizer").Value))
                MicrosoftFlexGrid.set_TextMatrix(W, 4, CStr(RecordsetDepensesHortsBudgetairesFiltrer.Fields("MontantDepense").Value))
                MicrosoftFlexGrid.set_TextMatrix(W, 5, CStr(RecordsetDepensesHortsBudgetairesFiltrer.Fields("ID_Rubrique").Value))
                MicrosoftFlexGrid.set_TextMatrix(W, 6, CStr(RecordsetDepensesHortsBudgetairesFiltrer.Fields("ID_Recette").Value))
                RecordsetDepensesHortsBudgetairesFiltrer.MoveNext()
            End While
        End If
        RecordsetDepensesHortsBudgetairesFiltrer.Close()
    End Sub
    ''' <summary>
    ''' Fills the two-column property layout made by
    ''' Redimonsionner_Grid_Proprieter_Tableau_Depenses_Horts_Budgetaires, one field per row with
    ''' the value in column 1.
    ''' </summary>
    Sub Afficher_Detail_Depense_Hort_Budgetaire_Sur_Grid(Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim W As Integer
        Ouvrir_Depense_Hort_Budgetaire(Identification)
        If RecordsetUneDepenseHortBudgetaire.EOF = True Then
            ' When nothing matches, the value column is blanked so no earlier record's values stay
            ' on screen.
            MicrosoftFlexGrid.set_TextMatrix(0, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(1, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(2, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(3, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(4, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(5, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(6, 1, "")
        Else
            While RecordsetUneDepenseHortBudgetaire.EOF = False
                W += 1
                ' If several rows match, each pass overwrites the same seven cells, so the last
                ' row read is the one shown.
                MicrosoftFlexGrid.Rows = 7
                MicrosoftFlexGrid.set_TextMatrix(0, 1, CStr(RecordsetUneDepenseHortBudgetaire.Fields("Identification").Value))
                MicrosoftFlexGrid.set_TextMatrix(1, 1, CStr(RecordsetUneDepenseHortBudgetaire.Fields("ID_Etablissement").Value))
                MicrosoftFlexGrid.set_TextMatrix(2, 1, CStr(RecordsetUneDepenseHortBudgetaire.Fields("Gestion").Value))
                MicrosoftFlexGrid.set_TextMatrix(3, 1, CStr(RecordsetUneDepenseHortBudgetaire.Fields("DateSizer").Value))
                MicrosoftFlexGrid.set_TextMatrix(4, 1, CStr(RecordsetUneDepenseHortBudgetaire.Fields("MontantDepense").Value))
                MicrosoftFlexGrid.set_TextMatrix(5, 1, CStr(RecordsetUneDepenseHortBudgetaire.Fields("ID_Rubrique").Value))
                MicrosoftFlexGrid.set_TextMatrix(6, 1, CStr(RecordsetUneDepenseHortBudgetaire.Fields("ID_Recette").Value))
                RecordsetUneDepenseHortBudgetaire.MoveNext()
            End While
        End If
        RecordsetUneDepenseHortBudgetaire.Close()
    End Sub
    ''' <summary>
    ''' Header row and column widths for the list grid; the Afficher_ routine then adds data rows
    ''' under row 0.
    ''' </summary>
    Sub Redimonsionner_Grid_Pour_Tableau_Depenses_Horts_Budgetaires(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 7
        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(0, 1, "ID_Etablissement:")
        MicrosoftFlexGrid.set_TextMatrix(0, 2, "Gestion:")
        MicrosoftFlexGrid.set_TextMatrix(0, 3, "Date:")
        MicrosoftFlexGrid.set_TextMatrix(0, 4, "MontantDepense:")
        MicrosoftFlexGrid.set_TextMatrix(0, 5, "ID_Rubrique:")
        MicrosoftFlexGrid.set_TextMatrix(0, 6, "ID_Recette:")
        ' Each width is Width * 14 / 100 * 14.3; for a Width of 1000 that is 140 * 14.3 = 2002,
        ' and CInt rounds to a whole number.
        MicrosoftFlexGrid.set_ColWidth(0, CInt(MicrosoftFlexGrid.Width * 14 / 100 * 14.3))
        MicrosoftFlexGrid.set_ColWidth(1, CInt(MicrosoftFlexGrid.Width * 14 / 100 * 14.3))
        MicrosoftFlexGrid.set_ColWidth(2, CInt(MicrosoftFlexGrid.Width * 14 / 100 * 14.3))
        MicrosoftFlexGrid.set_ColWidth(3, CInt(MicrosoftFlexGrid.Width * 14 / 100 * 14.3))
        MicrosoftFlexGrid.set_ColWidth(4, CInt(MicrosoftFlexGrid.Width * 14 / 100 * 14.3))
        MicrosoftFlexGrid.set_ColWidth(5, CInt(MicrosoftFlexGrid.Width * 14 / 100 * 14.3))
        MicrosoftFlexGrid.set_ColWidth(6, CInt(MicrosoftFlexGrid.Width * 14 / 100 * 14.3))
    End Sub

    ' Replace_Identificateur_Depense_Hort_Budgetaire_Sur_Grid
    Sub Replace_Identificateur_Depense_Hort_Budgetaire_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, IndexColone As Integer)
        ' Walks the data rows, treating each cell of column IndexColone as an Identification and
        ' replacing it with that record's ID_Etablissement.
        Dim W As Integer
        Dim FinDeBoucle As Boolean
        ' A grid with only its header row has no data cells, so the walk starts at row 1 only when
        ' one exists.
        If MicrosoftFlexGrid.Rows <= 1 Then Exit Sub
        While FinDeBoucle = False
            W += 1
            ' A cell that matches no record is left unchanged; a match fills
            ' DepenseHortBudgetaireCharger, which the next line reads.
            Select Case Charger_Une_Depense_Hort_Budgetaire(MicrosoftFlexGrid.get_TextMatrix(W, IndexColone))
                Case False
                    FinDeBoucle = False
                Case True
                    MicrosoftFlexGrid.set_TextMatrix(W, IndexColone, DepenseHortBudgetaireCharger.ID_Etablissement)
            End Select
            Select Case W
                ' The loop stops once the last row has been handled; with Rows = 4 it visits rows
                ' 1, 2 and 3.
                Case Is >= MicrosoftFlexGrid.Rows - 1
                    FinDeBoucle = True
                Case Else
                    FinDeBoucle = False
            End Select
        End While
    End Sub

    ''' <summary>
    ''' Seven rows by two columns: labels go in column 0, and
    ''' Afficher_Detail_Depense_Hort_Budgetaire_Sur_Grid writes values in column 1.
    ''' </summary>
    Sub Redimonsionner_Grid_Proprieter_Tableau_Depenses_Horts_Budgetaires(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 7
        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(1, 0, "ID_Etablissement:")
        MicrosoftFlexGrid.set_TextMatrix(2, 0, "Gestion:")
        MicrosoftFlexGrid.set_TextMatrix(3, 0, "Date:")
        MicrosoftFlexGrid.set_TextMatrix(4, 0, "MontantDepense:")
        MicrosoftFlexGrid.set_TextMatrix(5, 0, "ID_Rubrique:")
        MicrosoftFlexGrid.set_TextMatrix(6, 0, "ID_Recette:")
        ' Column 0 takes 0.2 and column 1 takes 0.8 of Width before the same 14.6 factor; for a
        ' Width of 1000 that gives 2920 and 11680.
        MicrosoftFlexGrid.set_ColWidth(0, CInt(MicrosoftFlexGrid.Width * 0.2 * 14.6))
        MicrosoftFlexGrid.set_ColWidth(1, CInt(MicrosoftFlexGrid.Width * 0.8 * 14.6))
    End Sub

    ' Filtrer Listes de zones de texte :
    Sub Filtere_TABLEAU_Depenses_Horts_Budgetaires_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As ComboBox, ByVal ListeZoneTexteChamps As ComboBox, RequetteFilter As String)
        ' Both combo boxes are cleared at the same index from the end, so they must hold the same
        ' number of items on entry.
        If ListeZoneTexteID_Champs.Items.Count = 0 Then
        Else
            Dim X As Integer = 0
            ' Removing from the last index down keeps each remaining index valid while items are
            ' deleted.
            For X = ListeZoneTexteID_Champs.Items.Count - 1 To 0 Step -1
                ListeZoneTexteID_Champs.Items.RemoveAt(X)
                ListeZoneTexteChamps.Items.RemoveAt(X)
            Next
        End If
        Dim J As Integer = 0
        ' Refills the pair in parallel: item i of the first box is the Identification of the row
        ' whose ID_Recette is item i of the second box.
        Ouvrir_Tableau_Depenses_Horts_Budgetaires_Filtrer(RequetteFilter)
        If RecordsetDepensesHortsBudgetairesFiltrer.EOF = True Then
        Else
            Do While RecordsetDepensesHortsBudgetairesFiltrer.EOF = False
                J += 1
                ListeZoneTexteID_Champs.Items.Add(RecordsetDepensesHortsBudgetairesFiltrer.Fields("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetDepensesHortsBudgetairesFiltrer.Fields("ID_Recette").Value)
                RecordsetDepensesHortsBudgetairesFiltrer.MoveNext()
            Loop
        End If
        RecordsetDepensesHortsBudgetairesFiltrer.Close()
    End Sub

    ' Initialiser Une Depense Hort Budgetaire Selectionner 
    Sub Initialisation_Une_Depense_Hort_Budgetaire_Selectionner(ByVal FenetreSelectionner As Object)
        ' The window is passed as Object, so each member is found by name at run time; a window
        ' without one of these labels fails only when that line runs.
        FenetreSelectionner.EtiquetteID_.Text = ""
        FenetreSelectionner.EtiquetteID_Etablissement.Text = ""
        FenetreSelectionner.EtiquetteGestion.Text = ""
        FenetreSelectionner.EtiquetteDateSizer.Text = ""
        FenetreSelectionner.EtiquetteMontantDepense.Text = ""
        FenetreSelectionner.EtiquetteID_Rubrique.Text = ""
        FenetreSelectionner.EtiquetteID_Recette.Text = ""
    End Sub

    ' Proposer_Une_Depense_Hort_Budgetaire_Plus_Court
    Sub Proposer_Une_Depense_Hort_Budgetaire_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)
        ' Looks for rows whose ID_Recette begins with the typed text; with none, the ID label
        ' shows "00000" and the other labels keep their values.
        If Rechercher_La_Depense_Hort_Budgetaire_Court(Texte) = False Then
            Fenetre.EtiquetteID_.Text = "00000"
            Exit Sub
        Else
            ' Rechercher_La_Depense_Hort_Budgetaire_Court has just stored the chosen
            ' Identification in DepenseHortBudgetaireCourt, so this load reads that row into
            ' DepenseHortBudgetaireCharger.
            Charger_Une_Depense_Hort_Budgetaire(DepenseHortBudgetaireCourt)
            Fenetre.EtiquetteID_.Text = DepenseHortBudgetaireCharger.Identification
            Fenetre.EtiquetteID_Etablissement.Text = DepenseHortBudgetaireCharger.ID_Etablissement
            Fenetre.EtiquetteGestion.Text = DepenseHortBudgetaireCharger.Gestion
            Fenetre.EtiquetteDateSizer.Text = DepenseHortBudgetaireCharger.DateSizer
            Fenetre.EtiquetteMontantDepense.Text = CStr(DepenseHortBudgetaireCharger.MontantDepense)
            Fenetre.EtiquetteID_Rubrique.Text = DepenseHortBudgetaireCharger.ID_Rubrique
            Fenetre.EtiquetteID_Recette.Text = DepenseHortBudgetaireCharger.ID_Recette
            ' Selects the part of the text box beyond what was typed: with Texte "AB" and box text
            ' "ABC", the selection starts at 2 and covers 1 character.
            Fenetre.ZoneTexte.SelectionStart = Len(Texte)
            Fenetre.ZoneTexte.SelectionLength = Len(Fenetre.ZoneTexte.Text) - Len(Texte)
        End If
    End Sub

    ' Synchroniser
    Sub Synchroniser_Listes_Zone_de_Texte_Depenses_Horts_Budgetaires(ByVal ListeZoneTexteIDentificateur As ComboBox, ByVal ListeZoneTexteChamp As ComboBox, _
    ByVal EtiquetteIdentification As Label, ByVal EtiquetteChamp As Label)
        ' Depends on the parallel order built by
        ' Filtere_TABLEAU_Depenses_Horts_Budgetaires_Sur_Liste_Zone_Texte, so the same index in
        ' both boxes refers to the same row.
        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = CStr(ListeZoneTexteIDentificateur.SelectedItem)
        EtiquetteChamp.Text = CStr(ListeZoneTexteChamp.SelectedItem)
    End Sub

    ' Données:
    Function Ajouter_Une_Depense_Hort_Budgetaire(ByVal La_DepenseHortBudgetaire As DepenseHortBudgetaire) As Boolean
        ' Row number for the new record, formatted below as its five-digit Identification.
        Dim Identifcation As Long
        ' Opens the full table so that RecordCount covers every existing row.
        Ouvrir_Tableau_Depenses_Horts_Budgetaires()
        Select Case RecordsetDepensesHortsBudgetaires.EOF
            Case False
                ' Moves to the last row before RecordCount is read, so the count covers the whole
                ' recordset.
                RecordsetDepensesHortsBudgetaires.MoveLast()
                ' The new number is the row count plus one: 41 existing rows give 42, formatted as
                ' "00042".
                Identifcation = RecordsetDepensesHortsBudgetaires.RecordCount + 1
            Case True
                Identifcation = 1
        End Select
        ' Format pads to five digits, so 1 becomes "00001"; a value of 100000 or more keeps all
        ' its digits. The parameter is a structure passed ByVal, so the caller's copy does not
        ' receive this Identification.
        La_DepenseHortBudgetaire.Identification = Format(Identifcation, "00000")
        RecordsetDepensesHortsBudgetaires.AddNew()
        RecordsetDepensesHortsBudgetaires.Fields("Identification").Value = La_DepenseHortBudgetaire.Identification
        RecordsetDepensesHortsBudgetaires.Fields("ID_Etablissement").Value = La_DepenseHortBudgetaire.ID_Etablissement
        RecordsetDepensesHortsBudgetaires.Fields("Gestion").Value = La_DepenseHortBudgetaire.Gestion
        RecordsetDepensesHortsBudgetaires.Fields("DateSizer").Value = La_DepenseHortBudgetaire.DateSizer
        RecordsetDepensesHortsBudgetaires.Fields("MontantDepense").Value = La_DepenseHortBudgetaire.MontantDepense
        RecordsetDepensesHortsBudgetaires.Fields("ID_Rubrique").Value = La_DepenseHortBudgetaire.ID_Rubrique
        RecordsetDepensesHortsBudgetaires.Fields("ID_Recette").Value = La_DepenseHortBudgetaire.ID_Recette
        ' Update writes the new row to the table; the function returns True on every path that
        ' reaches its end.
        RecordsetDepensesHortsBudgetaires.Update()
        RecordsetDepensesHortsBudgetaires.Close()
        Return True
    End Function
    ''' <summary>
    ''' Rewrites every column of the row found by Identification; the result is False when no row
    ''' matches and True after Update.
    ''' </summary>
    Function Modifier_Une_Depense_Hort_Budgetaire(ByVal La_DepenseHortBudgetaire As DepenseHortBudgetaire) As Boolean
        Ouvrir_Depense_Hort_Budgetaire(La_DepenseHortBudgetaire.Identification)
        If RecordsetUneDepenseHortBudgetaire.EOF = True Then
            Modifier_Une_Depense_Hort_Budgetaire = False
        Else
            ' The key is written back with the same value it was looked up by.
            RecordsetUneDepenseHortBudgetaire.Fields("Identification").Value = La_DepenseHortBudgetaire.Identification
            RecordsetUneDepenseHortBudgetaire.Fields("ID_Etablissement").Value = La_DepenseHortBudgetaire.ID_Etablissement
            RecordsetUneDepenseHortBudgetaire.Fields("Gestion").Value = La_DepenseHortBudgetaire.Gestion
            RecordsetUneDepenseHortBudgetaire.Fields("DateSizer").Value = La_DepenseHortBudgetaire.DateSizer
            RecordsetUneDepenseHortBudgetaire.Fields("MontantDepense").Value = La_DepenseHortBudgetaire.MontantDepense
            RecordsetUneDepenseHortBudgetaire.Fields("ID_Rubrique").Value = La_DepenseHortBudgetaire.ID_Rubrique
            RecordsetUneDepenseHortBudgetaire.Fields("ID_Recette").Value = La_DepenseHortBudgetaire.ID_Recette
            RecordsetUneDepenseHortBudgetaire.Update()
            Modifier_Une_Depense_Hort_Budgetaire = True
        End If
        RecordsetUneDepenseHortBudgetaire.Close()
    End Function
    ''' <summary>
    ''' Copies the matched row into DepenseHortBudgetaireCharger and returns True; returns False and
    ''' leaves that structure unchanged when nothing matches.
    ''' </summary>
    Function Charger_Une_Depense_Hort_Budgetaire(Identification As String) As Boolean
        Ouvrir_Depense_Hort_Budgetaire(Identification)
        If RecordsetUneDepenseHortBudgetaire.EOF = True Then
            Charger_Une_Depense_Hort_Budgetaire = False
        Else
            DepenseHortBudgetaireCharger.Identification = CStr(RecordsetUneDepenseHortBudgetaire.Fields("Identification").Value)
            DepenseHortBudgetaireCharger.ID_Etablissement = CStr(RecordsetUneDepenseHortBudgetaire.Fields("ID_Etablissement").Value)
            DepenseHortBudgetaireCharger.Gestion = CStr(RecordsetUneDepenseHortBudgetaire.Fields("Gestion").Value)
            DepenseHortBudgetaireCharger.DateSizer = CStr(RecordsetUneDepenseHortBudgetaire.Fields("DateSizer").Value)
            ' MontantDepense is kept as Double here, while the other fields are kept as text.
            DepenseHortBudgetaireCharger.MontantDepense = CDbl(RecordsetUneDepenseHortBudgetaire.Fields("MontantDepense").Value)
            DepenseHortBudgetaireCharger.ID_Rubrique = CStr(RecordsetUneDepenseHortBudgetaire.Fields("ID_Rubrique").Value)
            DepenseHortBudgetaireCharger.ID_Recette = CStr(RecordsetUneDepenseHortBudgetaire.Fields("ID_Recette").Value)
            Charger_Une_Depense_Hort_Budgetaire = True
        End If
        RecordsetUneDepenseHortBudgetaire.Close()
    End Function
    ''' <summary>
    ''' Fills an edit window with the matched row, using the EtiquetteIdentification label for the
    ''' key.
    ''' </summary>
    Function Charger_Une_Depense_Hort_Budgetaire_A_Modifier(Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        Ouvrir_Depense_Hort_Budgetaire(Identification)
        If RecordsetUneDepenseHortBudgetaire.EOF = True Then
            ' With no match, the key shows "00000" and the editable fields are blanked; the
            ' establishment and Gestion labels keep their values.
            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
            FenetreAjouterModifier.ZoneTexteDateSizer.Text = ""
            FenetreAjouterModifier.ZoneTexteMontantDepense.Text = ""
            FenetreAjouterModifier.EtiquetteID_Rubrique.Text = ""
            FenetreAjouterModifier.EtiquetteID_Recette.Text = ""
            ' The recordset is closed on this path too, because Return leaves before the Else
            ' branch.
            RecordsetUneDepenseHortBudgetaire.Close()
            Return False
        Else
            FenetreAjouterModifier.EtiquetteIdentification.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("Identification").Value)
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("ID_Etablissement").Value)
            FenetreAjouterModifier.EtiquetteGestion.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("Gestion").Value)
            FenetreAjouterModifier.ZoneTexteDateSizer.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("DateSizer").Value)
            FenetreAjouterModifier.ZoneTexteMontantDepense.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("MontantDepense").Value)
            FenetreAjouterModifier.EtiquetteID_Rubrique.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("ID_Rubrique").Value)
            FenetreAjouterModifier.EtiquetteID_Recette.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("ID_Recette").Value)
            RecordsetUneDepenseHortBudgetaire.Close()
            Return True
        End If
    End Function
    ''' <summary>
    ''' Same as Charger_Une_Depense_Hort_Budgetaire_A_Modifier, but it writes the key to
    ''' EtiquetteID_ and blanks every field when nothing matches.
    ''' </summary>
    Function Charger_Une_Depense_Hort_Budgetaire_A_Modifier_Mixte(Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        Ouvrir_Depense_Hort_Budgetaire(Identification)
        If RecordsetUneDepenseHortBudgetaire.EOF = True Then
            FenetreAjouterModifier.EtiquetteID_.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""
            FenetreAjouterModifier.EtiquetteGestion.Text = ""
            FenetreAjouterModifier.ZoneTexteDateSizer.Text = ""
            FenetreAjouterModifier.ZoneTexteMontantDepense.Text = ""
            FenetreAjouterModifier.EtiquetteID_Rubrique.Text = ""
            FenetreAjouterModifier.EtiquetteID_Recette.Text = ""
            RecordsetUneDepenseHortBudgetaire.Close()
            Return False
        Else
            FenetreAjouterModifier.EtiquetteID_.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("Identification").Value)
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("ID_Etablissement").Value)
            FenetreAjouterModifier.EtiquetteGestion.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("Gestion").Value)
            FenetreAjouterModifier.ZoneTexteDateSizer.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("DateSizer").Value)
            FenetreAjouterModifier.ZoneTexteMontantDepense.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("MontantDepense").Value)
            FenetreAjouterModifier.EtiquetteID_Rubrique.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("ID_Rubrique").Value)
            FenetreAjouterModifier.EtiquetteID_Recette.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("ID_Recette").Value)
            RecordsetUneDepenseHortBudgetaire.Close()
            Return True
        End If
    End Function
    ''' <summary>
    ''' Shows the matched row in a selection window and returns whether a row was found.
    ''' </summary>
    Function Selection_Une_Depense_Hort_Budgetaire(Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Ouvrir_Depense_Hort_Budgetaire(Identification)
        If RecordsetUneDepenseHortBudgetaire.EOF = True Then
            ' A "." in every label marks that the requested Identification was not found.
            FenetreSelectionner.EtiquetteID_.Text = "."
            FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
            FenetreSelectionner.EtiquetteGestion.Text = "."
            FenetreSelectionner.EtiquetteDateSizer.Text = "."
            FenetreSelectionner.EtiquetteMontantDepense.Text = "."
            FenetreSelectionner.EtiquetteID_Rubrique.Text = "."
            FenetreSelectionner.EtiquetteID_Recette.Text = "."
            Selection_Une_Depense_Hort_Budgetaire = False
        Else
            ' The found key goes to EtiquetteIdentification, while the not-found path above writes
            ' to EtiquetteID_.
            FenetreSelectionner.EtiquetteIdentification.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("Identification").Value)
            FenetreSelectionner.EtiquetteID_Etablissement.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("ID_Etablissement").Value)
            FenetreSelectionner.EtiquetteGestion.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("Gestion").Value)
            FenetreSelectionner.EtiquetteDateSizer.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("DateSizer").Value)
            FenetreSelectionner.EtiquetteMontantDepense.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("MontantDepense").Value)
            FenetreSelectionner.EtiquetteID_Rubrique.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("ID_Rubrique").Value)
            FenetreSelectionner.EtiquetteID_Recette.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("ID_Recette").Value)
            Selection_Une_Depense_Hort_Budgetaire = True
        End If
        RecordsetUneDepenseHortBudgetaire.Close()
    End Function
    ''' <summary>
    ''' Same as Selection_Une_Depense_Hort_Budgetaire, except the found key is written to
    ''' EtiquetteID_, the same label the not-found path uses.
    ''' </summary>
    Function Selection_Une_Depense_Hort_Budgetaire_Mixte(Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Ouvrir_Depense_Hort_Budgetaire(Identification)
        If RecordsetUneDepenseHortBudgetaire.EOF = True Then
            FenetreSelectionner.EtiquetteID_.Text = "."
            FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
            FenetreSelectionner.EtiquetteGestion.Text = "."
            FenetreSelectionner.EtiquetteDateSizer.Text = "."
            FenetreSelectionner.EtiquetteMontantDepense.Text = "."
            FenetreSelectionner.EtiquetteID_Rubrique.Text = "."
            FenetreSelectionner.EtiquetteID_Recette.Text = "."
            Selection_Une_Depense_Hort_Budgetaire_Mixte = False
        Else
            FenetreSelectionner.EtiquetteID_.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("Identification").Value)
            FenetreSelectionner.EtiquetteID_Etablissement.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("ID_Etablissement").Value)
            FenetreSelectionner.EtiquetteGestion.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("Gestion").Value)
            FenetreSelectionner.EtiquetteDateSizer.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("DateSizer").Value)
            FenetreSelectionner.EtiquetteMontantDepense.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("MontantDepense").Value)
            FenetreSelectionner.EtiquetteID_Rubrique.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("ID_Rubrique").Value)
            FenetreSelectionner.EtiquetteID_Recette.Text = CStr(RecordsetUneDepenseHortBudgetaire.Fields("ID_Recette").Value)
            Selection_Une_Depense_Hort_Budgetaire_Mixte = True
        End If
        RecordsetUneDepenseHortBudgetaire.Close()
    End Function

    ' Rechercher_La_Depense_Hort_Budgetaire_Court
    Function Rechercher_La_Depense_Hort_Budgetaire_Court(ByVal TexteaChercher As String) As Boolean
        ' The trailing % makes this a prefix search on ID_Recette, and quotes in the typed text
        ' are doubled.
        Dim RequetteFilter As String = "Select * " & _
                                                                  "From Depenses_Horts_Budgetaires " & _
                                                                  "Where ID_Recette Like '" & Replace(TexteaChercher, "'", "''") & "%'"
        Ouvrir_Tableau_Depenses_Horts_Budgetaires_Filtrer(RequetteFilter)
        If RecordsetDepensesHortsBudgetairesFiltrer.EOF = True Then
            Rechercher_La_Depense_Hort_Budgetaire_Court = False
        Else
            Dim DernierID As String = ""
            Dim LongueurTexte As Integer
            Dim Longueur As Integer
            ' Keeps the Identification of the matching row with the shortest ID_Recette; on a tie
            ' in length, the earlier row wins.
            While RecordsetDepensesHortsBudgetairesFiltrer.EOF = False
                LongueurTexte = Len(RecordsetDepensesHortsBudgetairesFiltrer.Fields("ID_Recette").Value)
                ' While Longueur is still 0, the current row becomes the first candidate.
                Select Case Longueur
                    Case Is <= 0
                        Longueur = LongueurTexte
                        DernierID = CStr(RecordsetDepensesHortsBudgetairesFiltrer.Fields("Identification").Value)
                End Select
                ' Example with typed text "AB": rows "ABCD" (00003), "ABC" (00007) and "ABX"
                ' (00009) give 00003 first, then 00007 because 3 < 4; "ABX" is also 3 long, so
                ' 00007 is kept.
                Select Case LongueurTexte
                    Case Longueur
                    Case Is < Longueur
                        DernierID = CStr(RecordsetDepensesHortsBudgetairesFiltrer.Fields("Identification").Value)
                        Longueur = Len(RecordsetDepensesHortsBudgetairesFiltrer.Fields("ID_Recette").Value)
                    Case Is > Longueur
                End Select
                RecordsetDepensesHortsBudgetairesFiltrer.MoveNext()
            End While
            ' Shared result that Proposer_Une_Depense_Hort_Budgetaire_Plus_Court passes to
            ' Charger_Une_Depense_Hort_Budgetaire.
            DepenseHortBudgetaireCourt = DernierID
            Rechercher_La_Depense_Hort_Budgetaire_Court = True
        End If
        RecordsetDepensesHortsBudgetairesFiltrer.Close()
    End Function

    ' Gestion_Depenses_Horts_Budgets
    Public Sub Gestion_Depenses_Horts_Budgets(ByVal ID_Etablissement As String, ByVal DateGestion As Date)
        Dim RequetteFilter As String = ""
        ' Runs three sums for one establishment, splitting rows into the year of DateGestion,
        ' earlier years and later years; the comparisons are on text, which orders four-digit year
        ' strings the same way as numbers.
        RequetteFilter = "Select Sum(MontantDepense) as TotalDepense " & _
            "From Depenses_Horts_Budgetaires Where Gestion ='" & CStr(Year(DateGestion)) & "' And ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "'"
        Ouvrir_Tableau_Depenses_Horts_Budgetaires_Filtrer(RequetteFilter)
        ' SUM over no rows gives NULL, which is stored as 0.
        If IsDBNull(RecordsetDepensesHortsBudgetairesFiltrer.Fields("TotalDepense").Value) = True Then
            GestionDepensesHortsBudgets.Gestion = 0
        Else
            GestionDepensesHortsBudgets.Gestion = CDbl(RecordsetDepensesHortsBudgetairesFiltrer.Fields("TotalDepense").Value)
        End If
        RecordsetDepensesHortsBudgetairesFiltrer.Close()
        '
        RequetteFilter = "Select Sum(MontantDepense) as TotalDepense " & _
            "From Depenses_Horts_Budgetaires Where Gestion <'" & CStr(Year(DateGestion)) & "' And ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "'"
        ' Rows whose Gestion sorts before the year of DateGestion go into Reliquat.
        Ouvrir_Tableau_Depenses_Horts_Budgetaires_Filtrer(RequetteFilter)
        If IsDBNull(RecordsetDepensesHortsBudgetairesFiltrer.Fields("TotalDepense").Value) = True Then
            GestionDepensesHortsBudgets.Reliquat = 0
        Else
            GestionDepensesHortsBudgets.Reliquat = CDbl(RecordsetDepensesHortsBudgetairesFiltrer.Fields("TotalDepense").Value)
        End If
        RecordsetDepensesHortsBudgetairesFiltrer.Close()
        '
        RequetteFilter = "Select Sum(MontantDepense) as TotalDepense " & _
            "From Depenses_Horts_Budgetaires Where Gestion >'" & CStr(Year(DateGestion)) & "' And ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "'"
        ' Rows whose Gestion sorts after the year of DateGestion go into Instanse.
        Ouvrir_Tableau_Depenses_Horts_Budgetaires_Filtrer(RequetteFilter)
        If IsDBNull(RecordsetDepensesHortsBudgetairesFiltrer.Fields("TotalDepense").Value) = True Then
            GestionDepensesHortsBudgets.Instanse = 0
        Else
            GestionDepensesHortsBudgets.Instanse = CDbl(RecordsetDepensesHortsBudgetairesFiltrer.Fields("TotalDepense").Value)
        End If
        RecordsetDepensesHortsBudgetairesFiltrer.Close()
    End Sub

    ' Recette_Hort_Budget_Depense
    Function Recette_Hort_Budget_Depense(ByVal ID_RecetteHortBudget As String) As Double
        ' Total spending charged to one ID_Recette; the equality test needs an exact match, with
        ' no wildcard.
        Dim RequetteFilter As String = ""
        RequetteFilter = "Select Sum(MontantDepense) as TotalDepense " & _
            "From Depenses_Horts_Budgetaires Where ID_Recette ='" & Replace(ID_RecetteHortBudget, "'", "''") & "'"
        Ouvrir_Tableau_Depenses_Horts_Budgetaires_Filtrer(RequetteFilter)
        ' With no matching rows the SUM is NULL, so the function returns 0.
        If IsDBNull(RecordsetDepensesHortsBudgetairesFiltrer.Fields("TotalDepense").Value) = True Then
            Recette_Hort_Budget_Depense = 0
        Else
            Recette_Hort_Budget_Depense = CDbl(RecordsetDepensesHortsBudgetairesFiltrer.Fields("TotalDepense").Value)
        End If
        RecordsetDepensesHortsBudgetairesFiltrer.Close()
    End Function

End Module
