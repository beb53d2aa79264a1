''' <summary>
''' Reads and writes the Comptes_a_credites table through ADODB, and copies its rows into flex
''' grids, combo boxes and late-bound forms. Each of the three Ouvrir routines opens a fresh
''' client-side recordset into one of the shared module fields. Every caller reads that field and
''' closes it before returning. Lookups by Identification feed the detail, edit, select and load
''' routines. The filtered recordset feeds the list grid, the combo pairs and the
''' shortest-codification search. Proposer_Un_Compte_a_credite_Plus_Court chains that search into
''' Charger_Un_Compte_a_credite through CodificationCompteacrediteCourt and CompteacrediteCharger,
''' so those two calls must run in that order.
''' </summary>
Module Operations_Sur_Tableau_Comptes_a_credites
    ''' <summary>
    ''' Holds one record of the table, with a string member for each of the four columns the module
    ''' reads and writes.
    ''' </summary>
    Structure Compteacredite
        Dim Identification As String
        Dim Codification As String
        Dim Compte As String
        Dim Type As String
    End Structure
    ''' <summary>
    ''' Only Charger_Un_Compte_a_credite fills this, on a successful lookup. It keeps the last
    ''' record found, so a failed lookup leaves the previous values in place.
    ''' </summary>
    Public CompteacrediteCharger As Compteacredite
    ''' <summary>
    ''' Despite its name, holds the Identification (not the Codification) of the shortest match
    ''' chosen by Rechercher_Le_Compte_a_credite_Court, for Proposer_Un_Compte_a_credite_Plus_Court
    ''' to load next.
    ''' </summary>
    Public CodificationCompteacrediteCourt As String
    ''' <summary>
    ''' Whole-table recordset, opened by Ouvrir_Tableau_Comptes_a_credites and used only by
    ''' Ajouter_Un_Compte_a_credite to append a row.
    ''' </summary>
    Public RecordsetComptesacredites As ADODB.Recordset
    ''' <summary>
    ''' Every filtered read shares this field, and each open replaces the previous object, so two
    ''' filtered reads must not be interleaved.
    ''' </summary>
    Public RecordsetComptesacreditesFiltrer As ADODB.Recordset
    ''' <summary>
    ''' Single-record recordset reused by every lookup by Identification; routines that loop over
    ''' grid rows reopen it once per row.
    ''' </summary>
    Public RecordsetUnCompteacredite As ADODB.Recordset

    ''' <summary>
    ''' Opens every row of the table with an updatable client-side cursor; the caller must close
    ''' RecordsetComptesacredites.
    ''' </summary>
    Public Sub Ouvrir_Tableau_Comptes_a_credites()
        Dim Requette As String
        Requette = "Select * From Comptes_a_credites"
        RecordsetComptesacredites = New ADODB.Recordset
        With RecordsetComptesacredites
            ' Assigning a connection string makes the recordset open its own connection from
            ' ChaineDeConnexion rather than share an existing one.
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            ' A client cursor fetches the rows locally, which lets Ajouter_Un_Compte_a_credite
            ' read RecordCount after MoveLast.
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(Requette)
        End With
    End Sub
    ''' <summary>
    ''' Runs whatever SQL text the caller passes, so callers build the full statement, including the
    ''' WHERE clause and any quote doubling.
    ''' </summary>
    Public Sub Ouvrir_Tableau_Comptes_a_credites_Filtrer(ByVal RequetteFilter As String)
        RecordsetComptesacreditesFiltrer = New ADODB.Recordset
        With RecordsetComptesacreditesFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(RequetteFilter)
        End With
    End Sub
    ''' <summary>
    ''' Opens the rows whose Identification matches the given value; the caller must close
    ''' RecordsetUnCompteacredite.
    ''' </summary>
    Public Sub Ouvrir_Compte_a_credite(ByVal Identification As String)
        Dim Requette As String
        ' Single quotes are doubled so a value containing an apostrophe stays inside the literal.
        ' Like with no % or _ in the value behaves as an exact match, but those characters in an
        ' Identification would act as wildcards.
        Requette = "Select * From Comptes_a_credites" & " WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"
        RecordsetUnCompteacredite = New ADODB.Recordset
        With RecordsetUnCompteacredite
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(Requette)
        End With
    End Sub

    ''' <summary>
    ''' Fills a list grid with one row per record of the filtered query, keeping row 0 for the
    ''' headers written by Redimonsionner_Grid_Pour_Tableau_Comptes_a_credites.
    ''' </summary>
    Public Sub Afficher_Tableau_Comptes_a_credites_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        Dim Rangee As Integer

        Call Ouvrir_Tableau_Comptes_a_credites_Filtrer(RequetteFilter)

        ' With no match, the grid shrinks to its header row, dropping any rows left from an
        ' earlier fill.
        If RecordsetComptesacreditesFiltrer.EOF = True Then
            MicrosoftFlexGrid.Rows = 1
        Else
            Do While RecordsetComptesacreditesFiltrer.EOF <> True
                Rangee = Rangee + 1
                ' Rows is set to the running count plus one on every record. With 3 records it
                ' ends at 4, so surplus rows from a previous, longer fill are removed.
                MicrosoftFlexGrid.Rows = Rangee + 1
                MicrosoftFlexGrid.TextMatrix(Rangee, 0) = RecordsetComptesacreditesFiltrer.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(Rangee, 1) = RecordsetComptesacreditesFiltrer.Fields("Codification").Value
                MicrosoftFlexGrid.TextMatrix(Rangee, 2) = RecordsetComptesacreditesFiltrer.Fields("Compte").Value
                MicrosoftFlexGrid.TextMatrix(Rangee, 3) = RecordsetComptesacreditesFiltrer.Fields("Type").Value
                RecordsetComptesacreditesFiltrer.MoveNext()
            Loop
        End If
        RecordsetComptesacreditesFiltrer.Close()

    End Sub
    ''' <summary>
    ''' Shows one record vertically: the four values go in column 1 of rows 0 to 3, beside the
    ''' labels set by Redimonsionner_Grid_Proprieter_Tableau_Comptes_a_credites.
    ''' </summary>
    Public Sub Afficher_Detail_Compte_a_credite_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim Rangee As Integer
        Call Ouvrir_Compte_a_credite(Identification)
        ' When the record is not found, the value column is cleared but the labels in column 0
        ' stay.
        If RecordsetUnCompteacredite.EOF = True Then
            MicrosoftFlexGrid.TextMatrix(0, 1) = ""
            MicrosoftFlexGrid.TextMatrix(1, 1) = ""
            MicrosoftFlexGrid.TextMatrix(2, 1) = ""
            MicrosoftFlexGrid.TextMatrix(3, 1) = ""
        Else
            Do While RecordsetUnCompteacredite.EOF <> True
                Rangee = Rangee + 1
                ' The grid is fixed at four rows. If several rows matched, each pass overwrites
                ' the same cells, and the last record read is what remains.
                MicrosoftFlexGrid.Rows = 4
                MicrosoftFlexGrid.TextMatrix(0, 1) = RecordsetUnCompteacredite.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(1, 1) = RecordsetUnCompteacredite.Fields("Codification").Value
                MicrosoftFlexGrid.TextMatrix(2, 1) = RecordsetUnCompteacredite.Fields("Compte").Value
                MicrosoftFlexGrid.TextMatrix(3, 1) = RecordsetUnCompteacredite.Fields("Type").Value
                RecordsetUnCompteacredite.MoveNext()
            Loop
        End If
        RecordsetUnCompteacredite.Close()
    End Sub
    ''' <summary>
    ''' Sets up the four-column list grid with a header row and equal column widths.
    ''' </summary>
    Public Sub Redimonsionner_Grid_Pour_Tableau_Comptes_a_credites(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 4
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(0, 1) = "Codification:"
        MicrosoftFlexGrid.TextMatrix(0, 2) = "Compte:"
        MicrosoftFlexGrid.TextMatrix(0, 3) = "Type:"
        ' Each column gets a quarter of the control width multiplied by 14.3; for a width of 800
        ' that is 800 * 25 / 100 * 14.3 = 2860.
        MicrosoftFlexGrid.ColWidth(0) = MicrosoftFlexGrid.Width * 25 / 100 * 14.3
        MicrosoftFlexGrid.ColWidth(1) = MicrosoftFlexGrid.Width * 25 / 100 * 14.3
        MicrosoftFlexGrid.ColWidth(2) = MicrosoftFlexGrid.Width * 25 / 100 * 14.3
        MicrosoftFlexGrid.ColWidth(3) = MicrosoftFlexGrid.Width * 25 / 100 * 14.3
    End Sub
    ''' <summary>
    ''' Walks data rows 1 to Rows - 1 and, in the given column, replaces each Identification that is
    ''' found with the matching Compte. Cells with no match stay unchanged.
    ''' </summary>
    Public Sub Replace_Identificateur_Compte_a_credite_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, ByVal IndexColone As Integer)
        Dim Rangee As Integer
        Dim Trouver As Boolean
        Dim S As Boolean = True
        Dim AvancerRangee As Integer
        ' With only the header row there is nothing to replace, and entering the loop would read a
        ' row 1 that does not exist.
        If MicrosoftFlexGrid.Rows > 1 Then
            Do While Trouver <> True
                Rangee = Rangee + 1
                ' Each call reopens RecordsetUnCompteacredite and, on success, overwrites
                ' CompteacrediteCharger, so the cell is written from the record just loaded.
                Select Case Charger_Un_Compte_a_credite(MicrosoftFlexGrid.TextMatrix(Rangee, IndexColone))
                    Case False
                        Trouver = False
                    ' S is True, so this branch takes every successful lookup.
                    Case S
                        MicrosoftFlexGrid.TextMatrix(Rangee, IndexColone) = CompteacrediteCharger.Compte
                End Select
                ' The loop stops once the next row would equal Rows; with Rows = 3 it handles rows
                ' 1 and 2 and ends.
                AvancerRangee = Rangee + 1
                If AvancerRangee = MicrosoftFlexGrid.Rows Then
                    Trouver = True
                Else
                    Trouver = False
                End If
            Loop
        End If
    End Sub
    ''' <summary>
    ''' Sets up the two-column, four-row detail grid, with labels in column 0 and values in column
    ''' 1.
    ''' </summary>
    Public Sub Redimonsionner_Grid_Proprieter_Tableau_Comptes_a_credites(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 4
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(1, 0) = "Codification:"
        MicrosoftFlexGrid.TextMatrix(2, 0) = "Compte:"
        MicrosoftFlexGrid.TextMatrix(3, 0) = "Type:"
        ' Column 0 takes 20% and column 1 takes 80% of the control width, each multiplied by 14.6;
        ' a width of 500 gives 1460 and 5840.
        MicrosoftFlexGrid.ColWidth(0) = MicrosoftFlexGrid.Width * 0.2 * 14.6
        MicrosoftFlexGrid.ColWidth(1) = MicrosoftFlexGrid.Width * 0.8 * 14.6
    End Sub
    ''' <summary>
    ''' Refills a pair of combo boxes from a filtered query. The item at index i in the first holds
    ''' the Identification, and the same index in the second holds its Codification.
    ''' </summary>
    Public Sub Filtere_TABLEAU_Comptes_a_credites_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As ComboBox, ByVal ListeZoneTexteChamps As ComboBox, ByVal RequetteFilter As String)
        Dim Annuler As Boolean
        Dim Compteur As Integer
        Dim Rangee As Integer
        ' Both lists are emptied from the last index down. This assumes they hold the same count,
        ' since RemoveAt on the second list throws if it is shorter.
        If ListeZoneTexteID_Champs.Items.Count = 0 Then
        Else
            Rangee = 0
            Rangee = ListeZoneTexteID_Champs.Items.Count - 1
            Do While Annuler <> True
                ListeZoneTexteID_Champs.Items.RemoveAt(Rangee)
                ListeZoneTexteChamps.Items.RemoveAt(Rangee)
                Rangee = Rangee - 1
                Select Case Rangee
                    Case Is < 0
                        Annuler = True
                    Case Else
                        Annuler = False
                End Select
            Loop
        End If
        ' Rows are added to both lists in the same order, keeping the index pairing that
        ' Synchroniser_Listes_Zone_de_Texte_Comptes_a_credites relies on.
        Call Ouvrir_Tableau_Comptes_a_credites_Filtrer(RequetteFilter)
        If RecordsetComptesacreditesFiltrer.EOF = True Then
        Else
            Do While RecordsetComptesacreditesFiltrer.EOF <> True
                Compteur = Compteur + 1
                ListeZoneTexteID_Champs.Items.Add(RecordsetComptesacreditesFiltrer.Fields("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetComptesacreditesFiltrer.Fields("Codification").Value)
                RecordsetComptesacreditesFiltrer.MoveNext()
            Loop
        End If
        RecordsetComptesacreditesFiltrer.Close()
    End Sub
    ''' <summary>
    ''' Blanks the four labels of a late-bound selection form, which must expose the controls named
    ''' here.
    ''' </summary>
    Public Sub Initialisation_Un_Compte_a_credite_Selectionner(ByVal FenetreSelectionner)
        FenetreSelectionner.EtiquetteID_Codification.Text = ""
        FenetreSelectionner.EtiquetteCodification.Text = ""
        FenetreSelectionner.EtiquetteCompte.Text = ""
        FenetreSelectionner.EtiquetteType.Text = ""
    End Sub
    ''' <summary>
    ''' Autocompletes a codification being typed: the shortest codification starting with Texte is
    ''' loaded into the form, and its untyped tail is selected.
    ''' </summary>
    Public Sub Proposer_Un_Compte_a_credite_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)
        Dim Existe As Boolean
        Existe = Rechercher_Le_Compte_a_credite_Court(Texte)
        If Existe = False Then
            ' With no prefix match, only the identification label is reset; the other fields keep
            ' their current values.
            Fenetre.EtiquetteID_Codification.Text = "00000"
        Else
            ' CodificationCompteacrediteCourt holds the Identification chosen by the search just
            ' run, so this call must follow it.
            Call Charger_Un_Compte_a_credite(CodificationCompteacrediteCourt)
            Fenetre.EtiquetteID_Codification.Text = CompteacrediteCharger.Identification
            Fenetre.ZoneTexteCodification.Text = CompteacrediteCharger.Codification
            Fenetre.EtiquetteCompte.Text = CompteacrediteCharger.Compte
            Fenetre.EtiquetteType.Text = CompteacrediteCharger.Type
            ' Selecting from the end of the typed text to the end of the codification lets further
            ' typing replace the suggestion. For example, typed "AB" and codification "ABCD" give
            ' start 2, length 2.
            Fenetre.ZoneTexteCodification.SelectionStart = Len(Texte)
            Fenetre.ZoneTexteCodification.SelectionLength = Len(Fenetre.ZoneTexteCodification.Text) - Len(Texte)
        End If
    End Sub
    ''' <summary>
    ''' Keeps a pair filled by Filtere_TABLEAU_Comptes_a_credites_Sur_Liste_Zone_Texte in step: the
    ''' identification list takes the index chosen in the codification list, and both labels show
    ''' the selected items.
    ''' </summary>
    Public Sub Synchroniser_Listes_Zone_de_Texte_Comptes_a_credites(ByVal ListeZoneTexteIDentificateur As ComboBox, ByVal ListeZoneTexteChamp As ComboBox, ByVal EtiquetteIdentification As Label, ByVal EtiquetteChamp As Label)
        ' Depends on both lists having the same order and count; a mismatch selects the wrong
        ' identification.
        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem
    End Sub
    ''' <summary>
    ''' Appends a record with a generated Identification and always returns True; errors from the
    ''' database surface as exceptions.
    ''' </summary>
    Public Function Ajouter_Un_Compte_a_credite(ByVal Le_Compteacredite As Compteacredite) As Boolean
        Dim Autoincrement As Long
        Dim VRAI As Boolean = True
        Dim Fini As Boolean
        Call Ouvrir_Tableau_Comptes_a_credites()
        Fini = RecordsetComptesacredites.EOF
        Select Case Fini
            Case False
                ' MoveLast makes the client cursor fetch every row, so RecordCount is the full
                ' count.
                RecordsetComptesacredites.MoveLast()
                ' The new number is the count plus one: with 12 rows it becomes 13, formatted
                ' below as "00013".
                Autoincrement = RecordsetComptesacredites.RecordCount + 1
            Case Is = VRAI
                Autoincrement = 1
        End Select
        ' Format pads to five digits, so 7 becomes "00007". Any Identification passed in is
        ' overwritten, but only on the local copy, since the structure is passed ByVal.
        Le_Compteacredite.Identification = Format(Autoincrement, "00000")
        With RecordsetComptesacredites
            .AddNew()
            .Fields("Identification").Value = Le_Compteacredite.Identification
            .Fields("Codification").Value = Le_Compteacredite.Codification
            .Fields("Compte").Value = Le_Compteacredite.Compte
            .Fields("Type").Value = Le_Compteacredite.Type
            .Update()
        End With
        RecordsetComptesacredites.Close()
        Return True
    End Function
    ''' <summary>
    ''' Rewrites the four columns of the record whose Identification matches. Returns False and
    ''' changes nothing when none is found.
    ''' </summary>
    Public Function Modifier_Un_Compte_a_credite(ByVal Le_Compteacredite As Compteacredite) As Boolean
        Dim Fini As Boolean
        Call Ouvrir_Compte_a_credite(Le_Compteacredite.Identification)
        Fini = RecordsetUnCompteacredite.EOF
        Select Case Fini
            Case True
                Modifier_Un_Compte_a_credite = False
            Case Else
                ' Only the current row is updated; if the Like match returned several rows, only
                ' the first changes.
                RecordsetUnCompteacredite.Fields("Identification").Value = Le_Compteacredite.Identification
                RecordsetUnCompteacredite.Fields("Codification").Value = Le_Compteacredite.Codification
                RecordsetUnCompteacredite.Fields("Compte").Value = Le_Compteacredite.Compte
                RecordsetUnCompteacredite.Fields("Type").Value = Le_Compteacredite.Type
                RecordsetUnCompteacredite.Update()
                Modifier_Un_Compte_a_credite = True
        End Select
        RecordsetUnCompteacredite.Close()
    End Function
    ''' <summary>
    ''' Loads one record into CompteacrediteCharger and returns True, or returns False and leaves
    ''' CompteacrediteCharger untouched.
    ''' </summary>
    Public Function Charger_Un_Compte_a_credite(ByVal Identification As String) As Boolean
        Dim Fini As Boolean
        Call Ouvrir_Compte_a_credite(Identification)
        Fini = RecordsetUnCompteacredite.EOF
        Select Case Fini
            Case True
                Charger_Un_Compte_a_credite = False
            Case Else
                ' Assigning Value to a String member throws if the column holds DBNull, so these
                ' four columns are expected to be filled.
                CompteacrediteCharger.Identification = RecordsetUnCompteacredite.Fields("Identification").Value
                CompteacrediteCharger.Codification = RecordsetUnCompteacredite.Fields("Codification").Value
                CompteacrediteCharger.Compte = RecordsetUnCompteacredite.Fields("Compte").Value
                CompteacrediteCharger.Type = RecordsetUnCompteacredite.Fields("Type").Value
                Charger_Un_Compte_a_credite = True
        End Select
        RecordsetUnCompteacredite.Close()
    End Function
    ''' <summary>
    ''' Fills a late-bound add/edit form for editing. When the record is not found, it resets the
    ''' form to "00000" and blank fields, the same placeholder
    ''' Proposer_Un_Compte_a_credite_Plus_Court uses.
    ''' </summary>
    Public Function Charger_Un_Compte_a_credite_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        Dim Fini As Boolean
        Call Ouvrir_Compte_a_credite(Identification)
        Fini = RecordsetUnCompteacredite.EOF
        Select Case Fini
            Case True
                FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
                FenetreAjouterModifier.ZoneTexteCodification.Text = ""
                FenetreAjouterModifier.ZoneTexteCompte.Text = ""
                FenetreAjouterModifier.ListeZoneTexteType.Text = ""
                ' Each branch closes the recordset itself because it returns before reaching the
                ' end of the function.
                RecordsetUnCompteacredite.Close()
                Return False
            Case Else
                FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUnCompteacredite.Fields("Identification").Value
                FenetreAjouterModifier.ZoneTexteCodification.Text = RecordsetUnCompteacredite.Fields("Codification").Value
                FenetreAjouterModifier.ZoneTexteCompte.Text = RecordsetUnCompteacredite.Fields("Compte").Value
                FenetreAjouterModifier.ListeZoneTexteType.Text = RecordsetUnCompteacredite.Fields("Type").Value
                RecordsetUnCompteacredite.Close()
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Same as Charger_Un_Compte_a_credite_A_Modifier, but for forms whose identification label is
    ''' named EtiquetteID_Codification.
    ''' </summary>
    Public Function Charger_Un_Compte_a_credite_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        Dim Fini As Boolean
        Call Ouvrir_Compte_a_credite(Identification)
        Fini = RecordsetUnCompteacredite.EOF
        Select Case Fini
            Case True
                FenetreAjouterModifier.EtiquetteID_Codification.Text = "00000"
                FenetreAjouterModifier.ZoneTexteCodification.Text = ""
                FenetreAjouterModifier.ZoneTexteCompte.Text = ""
                FenetreAjouterModifier.ListeZoneTexteType.Text = ""
                RecordsetUnCompteacredite.Close()
                Return False
            Case Else
                FenetreAjouterModifier.EtiquetteID_Codification.Text = RecordsetUnCompteacredite.Fields("Identification").Value
                FenetreAjouterModifier.ZoneTexteCodification.Text = RecordsetUnCompteacredite.Fields("Codification").Value
                FenetreAjouterModifier.ZoneTexteCompte.Text = RecordsetUnCompteacredite.Fields("Compte").Value
                FenetreAjouterModifier.ListeZoneTexteType.Text = RecordsetUnCompteacredite.Fields("Type").Value
                RecordsetUnCompteacredite.Close()
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Shows a record in a late-bound selection form and returns whether it was found; a miss puts
    ''' "." in all four labels.
    ''' </summary>
    Public Function Selection_Un_Compte_a_credite(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Dim Fini As Boolean
        Call Ouvrir_Compte_a_credite(Identification)
        Fini = RecordsetUnCompteacredite.EOF
        Select Case Fini
            Case True
                FenetreSelectionner.EtiquetteIdentification.Text = "."
                FenetreSelectionner.EtiquetteCodification.Text = "."
                FenetreSelectionner.EtiquetteCompte.Text = "."
                FenetreSelectionner.EtiquetteType.Text = "."
                Selection_Un_Compte_a_credite = False
            Case Else
                FenetreSelectionner.EtiquetteIdentification.Text = RecordsetUnCompteacredite.Fields("Identification").Value
                FenetreSelectionner.EtiquetteCodification.Text = RecordsetUnCompteacredite.Fields("Codification").Value
                FenetreSelectionner.EtiquetteCompte.Text = RecordsetUnCompteacredite.Fields("Compte").Value
                FenetreSelectionner.EtiquetteType.Text = RecordsetUnCompteacredite.Fields("Type").Value
                Selection_Un_Compte_a_credite = True
        End Select
        RecordsetUnCompteacredite.Close()
    End Function

    ''' <summary>
    ''' Same as Selection_Un_Compte_a_credite, but for forms whose identification label is named
    ''' EtiquetteID_Codification.
    ''' </summary>
    Public Function Selection_Un_Compte_a_credite_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Dim Fini As Boolean
        Call Ouvrir_Compte_a_credite(Identification)
        Fini = RecordsetUnCompteacredite.EOF
        Select Case Fini
            Case True
                FenetreSelectionner.EtiquetteID_Codification.Text = "."
                FenetreSelectionner.EtiquetteCodification.Text = "."
                FenetreSelectionner.EtiquetteCompte.Text = "."
                FenetreSelectionner.EtiquetteType.Text = "."
                Selection_Un_Compte_a_credite_Mixte = False
            Case Else
                FenetreSelectionner.EtiquetteID_Codification.Text = RecordsetUnCompteacredite.Fields("Identification").Value
                FenetreSelectionner.EtiquetteCodification.Text = RecordsetUnCompteacredite.Fields("Codification").Value
                FenetreSelectionner.EtiquetteCompte.Text = RecordsetUnCompteacredite.Fields("Compte").Value
                FenetreSelectionner.EtiquetteType.Text = RecordsetUnCompteacredite.Fields("Type").Value
                Selection_Un_Compte_a_credite_Mixte = True
        End Select
        RecordsetUnCompteacredite.Close()
    End Function

    ''' <summary>
    ''' Among codifications that start with the given text, finds the one with the fewest characters
    ''' and stores its Identification in CodificationCompteacrediteCourt.
    ''' </summary>
    Public Function Rechercher_Le_Compte_a_credite_Court(ByVal TexteaChercher As String) As Boolean
        Dim TailleChamp As Integer
        Dim LongueurCodification As Integer
        Dim Identificateurcourt As String

        ' The trailing % makes this a prefix match, and apostrophes in the typed text are doubled.
        Dim Requette = "Select * From Comptes_a_credites" & " Where Codification Like '" & Replace(TexteaChercher, "'", "''") & "%'"
        Call Ouvrir_Tableau_Comptes_a_credites_Filtrer(Requette)
        If RecordsetComptesacreditesFiltrer.EOF = True Then
            Rechercher_Le_Compte_a_credite_Court = False
        Else
            Identificateurcourt = ""
            Do While RecordsetComptesacreditesFiltrer.EOF <> True
                LongueurCodification = Len(RecordsetComptesacreditesFiltrer.Fields("Codification").Value)
                ' TailleChamp starts at 0, so the first row seeds both the best length and its
                ' Identification.
                Select Case TailleChamp
                    Case Is <= 0
                        TailleChamp = LongueurCodification
                        Identificateurcourt = RecordsetComptesacreditesFiltrer.Fields("Identification").Value
                End Select
                ' Only a strictly shorter codification replaces the current choice, so ties keep
                ' the earliest row. For "AB", rows "ABCD", "ABC" and "ABX" give lengths 4, 3 and
                ' 3, and the result is the Identification of "ABC".
                Select Case LongueurCodification
                    Case Is = TailleChamp

                    Case Is < TailleChamp
                        Identificateurcourt = RecordsetComptesacreditesFiltrer.Fields("Identification").Value
                        TailleChamp = Len(RecordsetComptesacreditesFiltrer.Fields("Codification").Value)
                    Case Is > TailleChamp
                End Select
                RecordsetComptesacreditesFiltrer.MoveNext()
            Loop
            ' This is written only when at least one row matched; on no match the previous value
            ' stays.
            CodificationCompteacrediteCourt = Identificateurcourt
            Rechercher_Le_Compte_a_credite_Court = True
        End If
        RecordsetComptesacreditesFiltrer.Close()
    End Function
End Module
