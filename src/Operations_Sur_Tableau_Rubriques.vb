''' <summary>
''' Reads and writes rows of a Rubriques table (Identification, Codification, Rubrique) through ADO
''' recordsets, and shows them in MSFlexGrid grids, combo boxes and the controls of late-bound
''' windows. Each of the three Ouvrir_ routines opens a fresh recordset into a module-level
''' variable. The routines that display or edit data call one of them, read or write the rows, then
''' close that recordset, so two routines must not interleave on the same recordset.
''' Charger_Une_Rubrique and Rechercher_La_Rubrique_Court leave their results in the shared
''' RubriqueCharger and RubriqueRubriqueCourt, and Proposer_Une_Rubrique_Plus_Court chains the two
''' to complete a typed prefix. The grid routines expect the layout set up earlier by the matching
''' Redimonsionner_ routine.
''' </summary>
Module Operations_Sur_Tableau_Rubriques
    ''' <summary>
    ''' In-memory copy of one table row. Its members are declared with Dim inside a Structure, which
    ''' makes them Public, so other modules can read and set them. Being a value type, it is copied
    ''' when passed ByVal.
    ''' </summary>
    Public Structure Rubrique

        Dim Identification As String
        Dim Codification As String
        Dim Rubrique As String


    End Structure

    ''' <summary>
    ''' Filled by Charger_Une_Rubrique on a successful lookup and read afterwards by
    ''' Proposer_Une_Rubrique_Plus_Court and Replace_Identificateur_Rubrique_Sur_Grid. It keeps the
    ''' previous row when a lookup fails.
    ''' </summary>
    Public RubriqueCharger As Rubrique
    ''' <summary>
    ''' Identification of the shortest matching Rubrique, written by Rechercher_La_Rubrique_Court
    ''' only when it returns True.
    ''' </summary>
    Public RubriqueRubriqueCourt As String
    ''' <summary>
    ''' Whole-table recordset used only by Ajouter_Une_Rubrique to count rows and append one.
    ''' </summary>
    Public RecordsetRubriques As ADODB.Recordset

    ''' <summary>
    ''' Recordset for caller-supplied SQL. The grid filler, the combo filler and the shortest-match
    ''' search all reuse it and close it when done.
    ''' </summary>
    Public RecordsetRubriquesFiltrer As ADODB.Recordset


    ''' <summary>
    ''' Single-row recordset reopened by every lookup by Identification. Each user closes it before
    ''' returning.
    ''' </summary>
    Public RecordsetUneRubrique As ADODB.Recordset

    ''' <summary>
    ''' Opens the entire table with a client-side cursor and optimistic locking, so AddNew and
    ''' Update work and RecordCount is available after MoveLast.
    ''' </summary>
    Sub Ouvrir_Tableau_Rubriques()

        Dim sSql As String
        sSql = "Select * From Rubriques"

        RecordsetRubriques = New ADODB.Recordset
        With RecordsetRubriques
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(sSql)
        End With

    End Sub
    ''' <summary>
    ''' Runs RequetteFilter exactly as given, so the caller builds the full SELECT. The readers
    ''' below expect the columns Identification, Codification and Rubrique.
    ''' </summary>
    Sub Ouvrir_Tableau_Rubriques_Filtrer(ByVal RequetteFilter As String)


        RecordsetRubriquesFiltrer = New ADODB.Recordset
        With RecordsetRubriquesFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(RequetteFilter)
        End With

    End Sub
    Sub Ouvrir_Rubrique(ByVal Identification As String)

        Dim sSql As String
        ' Doubling every apostrophe keeps a quote inside the value within the SQL literal. For
        ' example, l'eau becomes 'l''eau'.
        sSql = "Select * From Rubriques WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"

        RecordsetUneRubrique = New ADODB.Recordset
        With RecordsetUneRubrique
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(sSql)
        End With

    End Sub
    ''' <summary>
    ''' Fills rows 1 onward of a three-column grid whose header row was prepared by
    ''' Redimonsionner_Grid_Pour_Tableau_Rubriques.
    ''' </summary>
    Sub Afficher_Tableau_Rubriques_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim n As Integer
        Call Ouvrir_Tableau_Rubriques_Filtrer(RequetteFilter)

        If RecordsetRubriquesFiltrer.EOF Then

            ' With no match, only the header row remains, and rows left over from an earlier fill
            ' are dropped.
            MicrosoftFlexGrid.Rows = 1
        Else
            While Not RecordsetRubriquesFiltrer.EOF
                n = n + 1
                ' The grid grows by one row per record. After 3 records, n is 3 and Rows is 4: the
                ' header plus rows 1 to 3. Rows left from a larger earlier fill are cut off as
                ' well.
                MicrosoftFlexGrid.Rows = n + 1
                MicrosoftFlexGrid.set_TextMatrix(n, 0, RecordsetRubriquesFiltrer.Fields.Item("Identification").Value)
                MicrosoftFlexGrid.set_TextMatrix(n, 1, RecordsetRubriquesFiltrer.Fields.Item("Codification").Value)
                MicrosoftFlexGrid.set_TextMatrix(n, 2, RecordsetRubriquesFiltrer.Fields.Item("Rubrique").Value)
                RecordsetRubriquesFiltrer.MoveNext()
            End While

        End If
        RecordsetRubriquesFiltrer.Close()

    End Sub
    ''' <summary>
    ''' Writes into column 1 of the three-row, two-column grid laid out by
    ''' Redimonsionner_Grid_Proprieter_Tableau_Rubriques.
    ''' </summary>
    Sub Afficher_Detail_Rubrique_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim n As Integer
        Call Ouvrir_Rubrique(Identification)

        If RecordsetUneRubrique.EOF Then
            MicrosoftFlexGrid.set_TextMatrix(0, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(1, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(2, 1, "")
        Else
            ' Every matching record overwrites the same three cells, so if several rows match, the
            ' last one read is what stays displayed.
            While Not RecordsetUneRubrique.EOF
                n = n + 1
                MicrosoftFlexGrid.Rows = 3
                MicrosoftFlexGrid.set_TextMatrix(0, 1, RecordsetUneRubrique.Fields.Item("Identification").Value)
                MicrosoftFlexGrid.set_TextMatrix(1, 1, RecordsetUneRubrique.Fields.Item("Codification").Value)
                MicrosoftFlexGrid.set_TextMatrix(2, 1, RecordsetUneRubrique.Fields.Item("Rubrique").Value)
                RecordsetUneRubrique.MoveNext()
            End While

        End If
        RecordsetUneRubrique.Close()
    End Sub
    ''' <summary>
    ''' Column 0 is set to three columns with the header captions in row 0, matching the columns
    ''' Afficher_Tableau_Rubriques_Filtrer writes.
    ''' </summary>
    Sub Redimonsionner_Grid_Pour_Tableau_Rubriques(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 3
        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(0, 1, "Codification:")
        MicrosoftFlexGrid.set_TextMatrix(0, 2, "Rubrique:")

        ' Each column gets the same width. For a control Width of 1000 this gives 1000 * 33 / 100
        ' * 14.3 = 4719.
        MicrosoftFlexGrid.set_ColWidth(0, MicrosoftFlexGrid.Width * 33 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(1, MicrosoftFlexGrid.Width * 33 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(2, MicrosoftFlexGrid.Width * 33 / 100 * 14.3)
    End Sub
    ''' <summary>
    ''' Walks grid rows 1 to Rows - 1 and replaces each cell in column IndexColone that holds a
    ''' known Identification with that row's Codification. Cells with no match are left as they are.
    ''' </summary>
    Sub Replace_Identificateur_Rubrique_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, ByVal IndexColone As Integer)
        Dim n As Integer
        Dim SortieDeLaBoucle As Boolean
        ' A grid with only a header row, or none, is not scanned at all.
        SortieDeLaBoucle = MicrosoftFlexGrid.Rows <= 1

        While SortieDeLaBoucle = False

            n = n + 1

            ' Charger_Une_Rubrique refills the shared RubriqueCharger, so its Codification belongs
            ' to the row just looked up.
            Select Case Charger_Une_Rubrique(MicrosoftFlexGrid.get_TextMatrix(n, IndexColone))
                Case False
                    SortieDeLaBoucle = False
                Case True
                    MicrosoftFlexGrid.set_TextMatrix(n, IndexColone, RubriqueCharger.Codification)
            End Select
            ' The loop ends once the last row, Rows - 1, has been handled. For a grid of 4 rows,
            ' rows 1, 2 and 3 are processed.
            Select Case n
                Case MicrosoftFlexGrid.Rows - 1
                    SortieDeLaBoucle = True
                Case Else
                    SortieDeLaBoucle = False
            End Select
        End While

    End Sub
    ''' <summary>
    ''' Vertical property layout: captions in column 0 and values in column 1. Column 1 gets four
    ''' times the width of column 0. For a Width of 1000, the widths are 2920 and 11680.
    ''' </summary>
    Sub Redimonsionner_Grid_Proprieter_Tableau_Rubriques(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 3
        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(1, 0, "Codification:")
        MicrosoftFlexGrid.set_TextMatrix(2, 0, "Rubrique:")

        MicrosoftFlexGrid.set_ColWidth(0, MicrosoftFlexGrid.Width * 0.2 * 14.6)
        MicrosoftFlexGrid.set_ColWidth(1, MicrosoftFlexGrid.Width * 0.8 * 14.6)
    End Sub
    ''' <summary>
    ''' Rebuilds two parallel combo boxes so that item i of the Identification list and item i of
    ''' the Rubrique list come from the same record. Synchroniser_Listes_Zone_de_Texte_Rubriques
    ''' depends on this pairing.
    ''' </summary>
    Sub Filtere_TABLEAU_Rubriques_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As System.Windows.Forms.ComboBox, ByVal ListeZoneTexteChamps As System.Windows.Forms.ComboBox, ByVal RequetteFilter As String)
        Dim n, m As Integer
        Dim SortieDeLaBoucle As Boolean

        If ListeZoneTexteID_Champs.Items.Count = 0 Then


        Else
            n = 0
            ' Removes items from the last index down to 0 in both lists at once. This assumes the
            ' two lists always hold the same number of items.
            n = ListeZoneTexteID_Champs.Items.Count - 1
            While SortieDeLaBoucle = False
                ListeZoneTexteID_Champs.Items.RemoveAt(n)
                ListeZoneTexteChamps.Items.RemoveAt(n)
                n = n - 1
                Select Case n
                    Case < 0
                        SortieDeLaBoucle = True
                    Case Else
                        SortieDeLaBoucle = False

                End Select
            End While
        End If
        Call Ouvrir_Tableau_Rubriques_Filtrer(RequetteFilter)

        If RecordsetRubriquesFiltrer.EOF Then

        Else
            While Not RecordsetRubriquesFiltrer.EOF
                m = m + 1

                ' Both lists are appended in the same step, which keeps their indexes aligned.
                ListeZoneTexteID_Champs.Items.Add(RecordsetRubriquesFiltrer.Fields.Item("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetRubriquesFiltrer.Fields.Item("Rubrique").Value)
                RecordsetRubriquesFiltrer.MoveNext()
            End While

        End If
        RecordsetRubriquesFiltrer.Close()

    End Sub
    ''' <summary>
    ''' Blanks the three selection labels. The window is late-bound, so it must expose controls with
    ''' these exact names, and a missing one fails at run time.
    ''' </summary>
    Sub Initialisation_Une_Rubrique_Selectionner(ByVal FenetreSelectionner As Object)
        FenetreSelectionner.EtiquetteID_Rubrique.Text = ""
        FenetreSelectionner.EtiquetteCodification.Text = ""
        FenetreSelectionner.EtiquetteRubrique.Text = ""
    End Sub
    ''' <summary>
    ''' Autocompletes a typed prefix. It finds the shortest Rubrique that starts with Texte, puts
    ''' the full text in the box and selects the added tail, so further typing replaces it.
    ''' </summary>
    Sub Proposer_Une_Rubrique_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)
        If Rechercher_La_Rubrique_Court(Texte) Then
            Charger_Une_Rubrique(RubriqueRubriqueCourt)
            Fenetre.EtiquetteID_Rubrique.Text = RubriqueCharger.Identification
            Fenetre.EtiquetteCodification.Text = RubriqueCharger.Codification
            Fenetre.ZoneTexteRubrique.Text = RubriqueCharger.Rubrique
            ' The caret goes after the typed prefix and the completion is selected. With Texte
            ' "Ca" and Rubrique "Car", SelectionStart is 2 and SelectionLength is 3 - 2 = 1, which
            ' selects "r".
            Fenetre.ZoneTexteRubrique.SelectionStart = Len(Texte)
            Fenetre.ZoneTexteRubrique.SelectionLength = Len(Fenetre.ZoneTexteRubrique.Text) - Len(Texte)

        Else
            ' No Rubrique begins with the typed text. The fields are left unchanged and only the
            ' identifier label shows "00000".
            Fenetre.EtiquetteID_Rubrique.Text = "00000"
        End If

    End Sub
    ''' <summary>
    ''' Sets the Identification list to the same index as the Rubrique list, then copies both
    ''' selected items into the labels. This relies on the parallel filling done by
    ''' Filtere_TABLEAU_Rubriques_Sur_Liste_Zone_Texte.
    ''' </summary>
    Sub Synchroniser_Listes_Zone_de_Texte_Rubriques(ByVal ListeZoneTexteIDentificateur As System.Windows.Forms.ComboBox, ByVal ListeZoneTexteChamp As System.Windows.Forms.ComboBox, ByVal EtiquetteIdentification As System.Windows.Forms.Label, ByVal EtiquetteChamp As System.Windows.Forms.Label)

        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex

        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem

    End Sub
    ''' <summary>
    ''' Always returns True. The generated Identification is written to the database, but because
    ''' La_Rubrique is a ByVal structure, the caller's copy keeps its old value.
    ''' </summary>
    Function Ajouter_Une_Rubrique(ByVal La_Rubrique As Rubrique) As Boolean
        Call Ouvrir_Tableau_Rubriques()
        Dim n As Long
        Select Case RecordsetRubriques.EOF
            Case False
                RecordsetRubriques.MoveLast()
                ' The next identifier is the row count plus one. For example, with 41 rows n is
                ' 42, which Format pads to "00042". An empty table starts at "00001".
                n = RecordsetRubriques.RecordCount + 1
            Case True
                n = 1
        End Select
        La_Rubrique.Identification = Format(n, "00000")

        With RecordsetRubriques
            .AddNew
            .Fields.Item("Identification").Value = La_Rubrique.Identification
            .Fields.Item("Codification").Value = La_Rubrique.Codification
            .Fields.Item("Rubrique").Value = La_Rubrique.Rubrique
            .Update()
        End With
        RecordsetRubriques.Close()
        Return True

    End Function
    ''' <summary>
    ''' Finds the row by La_Rubrique.Identification and rewrites all three columns. It returns
    ''' False, without writing anything, when no row matches.
    ''' </summary>
    Function Modifier_Une_Rubrique(ByVal La_Rubrique As Rubrique) As Boolean
        Call Ouvrir_Rubrique(La_Rubrique.Identification)

        If RecordsetUneRubrique.EOF Then
            Modifier_Une_Rubrique = False
        Else

            With RecordsetUneRubrique
                .Fields.Item("Identification").Value = La_Rubrique.Identification
                .Fields.Item("Codification").Value = La_Rubrique.Codification
                .Fields.Item("Rubrique").Value = La_Rubrique.Rubrique
                .Update()

            End With
            Modifier_Une_Rubrique = True
        End If
        RecordsetUneRubrique.Close()


    End Function
    ''' <summary>
    ''' On success, copies the row into the shared RubriqueCharger and returns True. On failure, it
    ''' returns False and leaves RubriqueCharger as it was.
    ''' </summary>
    Function Charger_Une_Rubrique(ByVal Identification As String) As Boolean

        Call Ouvrir_Rubrique(Identification)

        If RecordsetUneRubrique.EOF Then
            Charger_Une_Rubrique = False
        Else
            With RubriqueCharger


                .Identification = RecordsetUneRubrique.Fields.Item("Identification").Value
                .Codification = RecordsetUneRubrique.Fields.Item("Codification").Value
                .Rubrique = RecordsetUneRubrique.Fields.Item("Rubrique").Value
            End With

            Charger_Une_Rubrique = True
        End If
        RecordsetUneRubrique.Close()

    End Function
    ''' <summary>
    ''' Loads a row into an add/edit window. When none is found, it shows "00000" with empty text
    ''' boxes and returns False.
    ''' </summary>
    Function Charger_Une_Rubrique_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean

        Call Ouvrir_Rubrique(Identification)

        If RecordsetUneRubrique.EOF Then
            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
            FenetreAjouterModifier.ZoneTexteCodification.Text = ""
            FenetreAjouterModifier.ZoneTexteRubrique.Text = ""

            RecordsetUneRubrique.Close()
            Return False
        Else
            FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUneRubrique.Fields.Item("Identification").Value
            FenetreAjouterModifier.ZoneTexteCodification.Text = RecordsetUneRubrique.Fields.Item("Codification").Value
            FenetreAjouterModifier.ZoneTexteRubrique.Text = RecordsetUneRubrique.Fields.Item("Rubrique").Value

            RecordsetUneRubrique.Close()
            Return True
        End If


    End Function
    ''' <summary>
    ''' Behaves the same as Charger_Une_Rubrique_A_Modifier, but writes the identifier to a label
    ''' named EtiquetteID_Rubrique instead of EtiquetteIdentification.
    ''' </summary>
    Function Charger_Une_Rubrique_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean

        Call Ouvrir_Rubrique(Identification)

        If RecordsetUneRubrique.EOF Then
            FenetreAjouterModifier.EtiquetteID_Rubrique.Text = "00000"
            FenetreAjouterModifier.ZoneTexteCodification.Text = ""
            FenetreAjouterModifier.ZoneTexteRubrique.Text = ""

            RecordsetUneRubrique.Close()
            Return False
        Else
            FenetreAjouterModifier.EtiquetteID_Rubrique.Text = RecordsetUneRubrique.Fields.Item("Identification").Value
            FenetreAjouterModifier.ZoneTexteCodification.Text = RecordsetUneRubrique.Fields.Item("Codification").Value
            FenetreAjouterModifier.ZoneTexteRubrique.Text = RecordsetUneRubrique.Fields.Item("Rubrique").Value

            RecordsetUneRubrique.Close()
            Return True
        End If


    End Function
    ''' <summary>
    ''' Shows the row in three selection labels. When no row is found, each label shows "." and the
    ''' function returns False.
    ''' </summary>
    Function Selection_Une_Rubrique(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean

        Call Ouvrir_Rubrique(Identification)

        If RecordsetUneRubrique.EOF Then
            FenetreSelectionner.EtiquetteID_Rubrique.Text = "."
            FenetreSelectionner.EtiquetteCodification.Text = "."
            FenetreSelectionner.EtiquetteRubrique.Text = "."


            Selection_Une_Rubrique = False
        Else

            FenetreSelectionner.EtiquetteID_Rubrique.Text = RecordsetUneRubrique.Fields.Item("Identification").Value
            FenetreSelectionner.EtiquetteCodification.Text = RecordsetUneRubrique.Fields.Item("Codification").Value
            FenetreSelectionner.EtiquetteRubrique.Text = RecordsetUneRubrique.Fields.Item("Rubrique").Value

            Selection_Une_Rubrique = True
        End If
        RecordsetUneRubrique.Close()
    End Function
    ''' <summary>
    ''' Performs the same steps and uses the same control names as Selection_Une_Rubrique.
    ''' </summary>
    Function Selection_Une_Rubrique_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean

        Call Ouvrir_Rubrique(Identification)

        If RecordsetUneRubrique.EOF Then
            FenetreSelectionner.EtiquetteID_Rubrique.Text = "."
            FenetreSelectionner.EtiquetteCodification.Text = "."
            FenetreSelectionner.EtiquetteRubrique.Text = "."


            Selection_Une_Rubrique_Mixte = False
        Else

            FenetreSelectionner.EtiquetteID_Rubrique.Text = RecordsetUneRubrique.Fields.Item("Identification").Value
            FenetreSelectionner.EtiquetteCodification.Text = RecordsetUneRubrique.Fields.Item("Codification").Value
            FenetreSelectionner.EtiquetteRubrique.Text = RecordsetUneRubrique.Fields.Item("Rubrique").Value

            Selection_Une_Rubrique_Mixte = True
        End If
        RecordsetUneRubrique.Close()
    End Function
    ''' <summary>
    ''' Searches for rows whose Rubrique starts with the given text and keeps the Identification of
    ''' the shortest one. If several share that length, the first one read wins.
    ''' </summary>
    Function Rechercher_La_Rubrique_Court(ByVal TexteaChercher As String) As Boolean
        Dim sSql As String
        Dim TailleractuelleDeLaPlusCourteRubrique As Integer
        Dim TailleRubriqueTest As Integer
        Dim IdentificationRubriqueCourt As String
        ' The trailing % makes this a prefix match. The text's apostrophes are doubled in the same
        ' way as in Ouvrir_Rubrique.
        sSql = "Select * From Rubriques Where Rubrique Like '" & Replace(TexteaChercher, "'", "''") & "%'"
        Call Ouvrir_Tableau_Rubriques_Filtrer(sSql)

        If RecordsetRubriquesFiltrer.EOF Then
            Rechercher_La_Rubrique_Court = False
        Else

            IdentificationRubriqueCourt = ""
            While Not RecordsetRubriquesFiltrer.EOF
                TailleRubriqueTest = Len(RecordsetRubriquesFiltrer.Fields.Item("Rubrique").Value)
                ' The length starts at 0, so the first record read sets the initial shortest
                ' length and its Identification.
                Select Case TailleractuelleDeLaPlusCourteRubrique
                    Case Is <= 0
                        TailleractuelleDeLaPlusCourteRubrique = TailleRubriqueTest
                        IdentificationRubriqueCourt = RecordsetRubriquesFiltrer.Fields.Item("Identification").Value
                End Select
                Select Case TailleRubriqueTest
                    Case TailleractuelleDeLaPlusCourteRubrique

                    ' Only a strictly shorter Rubrique replaces the current choice. For prefix
                    ' "Ca" with "Caisse" (6) read before "Car" (3), the result is Car's
                    ' Identification.
                    Case Is < TailleractuelleDeLaPlusCourteRubrique
                        IdentificationRubriqueCourt = RecordsetRubriquesFiltrer.Fields.Item("Identification").Value
                        TailleractuelleDeLaPlusCourteRubrique = Len(RecordsetRubriquesFiltrer.Fields.Item("Rubrique").Value)
                    Case Is > TailleractuelleDeLaPlusCourteRubrique


                End Select
                RecordsetRubriquesFiltrer.MoveNext()
            End While
            RubriqueRubriqueCourt = IdentificationRubriqueCourt
            Rechercher_La_Rubrique_Court = True
        End If
        RecordsetRubriquesFiltrer.Close()

    End Function

End Module
