''' <summary>
''' Reads, adds, updates and displays rows of the Precomptes_Mandats table through ADO recordsets,
''' feeding MSFlexGrid controls, combo boxes and late-bound form controls. Every routine that
''' touches data first calls one of the three Ouvrir routines, which build a new recordset in a
''' shared module field, then walks that recordset and closes it before returning. Single rows are
''' located by their Identification text, and prefix searches match on ID_Mandat.
''' Charger_Un_Precompte_Mandat copies a row into PrecompteMandatCharger, and
''' Rechercher_Le_Precompte_Mandat_Court leaves an Identification in ID_MandatPrecompteMandatCourt.
''' Proposer_Un_Precompte_Mandat_Plus_Court calls the search first and the load second, then reads
''' both fields.
''' </summary>
Module Operations_Sur_Tableau_Precomptes_Mandats
    ''' <summary>
    ''' In-memory copy of one Precomptes_Mandats row, with one member per column that the routines
    ''' below read or write; Montant is the only numeric column.
    ''' </summary>
    Structure PrecompteMandat
        Dim Identification As String
        Dim ID_Etablissement As String
        Dim ID_Mandat As String
        Dim ID_Section As String
        Dim ID_Chapitre As String
        Dim ID_Article As String
        Dim Montant As Double
    End Structure

    ''' <summary>
    ''' Last row loaded by Charger_Un_Precompte_Mandat; it keeps the previous values when a lookup
    ''' fails, so check that function's return value before reading this.
    ''' </summary>
    Public PrecompteMandatCharger As PrecompteMandat
    ''' <summary>
    ''' Holds the Identification, not the ID_Mandat, of the row picked by
    ''' Rechercher_Le_Precompte_Mandat_Court; Proposer_Un_Precompte_Mandat_Plus_Court passes it to
    ''' Charger_Un_Precompte_Mandat.
    ''' </summary>
    Public ID_MandatPrecompteMandatCourt As String

    ''' <summary>
    ''' Three shared recordsets, one for the whole table, one for arbitrary filter queries and one
    ''' for single-row lookups; each Ouvrir call replaces the reference, so a routine must finish
    ''' with one before another routine reopens it.
    ''' </summary>
    Public RecordsetPrecomptesMandats As ADODB.Recordset
    Public RecordsetPrecomptesMandatsFiltrer As ADODB.Recordset
    Public RecordsetUnPrecompteMandat As ADODB.Recordset

    ''' <summary>
    ''' Opens the whole table for Ajouter_Un_Precompte_Mandat, which counts its rows and appends to
    ''' it.
    ''' </summary>
    Sub Ouvrir_Tableau_Precomptes_Mandats()
        Dim RequetteExecutionPrecomptesMandats As String

        RequetteExecutionPrecomptesMandats = "Select * From Precomptes_Mandats"

        RecordsetPrecomptesMandats = New ADODB.Recordset
        With RecordsetPrecomptesMandats
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            ' A client-side cursor fetches the rows locally, which lets RecordCount report the
            ' real row count once MoveLast has run in Ajouter_Un_Precompte_Mandat.
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(RequetteExecutionPrecomptesMandats)
        End With

    End Sub
    ''' <summary>
    ''' Runs the caller's complete SQL text unchanged, so the caller must escape any quotes itself,
    ''' as Supprimer_Precomptes_Mandat and Rechercher_Le_Precompte_Mandat_Court do.
    ''' </summary>
    Sub Ouvrir_Tableau_Precomptes_Mandats_Filtrer(ByVal RequetteFilter As String)

        RecordsetPrecomptesMandatsFiltrer = New ADODB.Recordset
        With RecordsetPrecomptesMandatsFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(RequetteFilter)
        End With
    End Sub
    ''' <summary>
    ''' Opens the rows whose Identification matches the argument; the callers read or update only
    ''' the current row, apart from Afficher_Detail_Precompte_Mandat_Sur_Grid, which walks them all.
    ''' </summary>
    Sub Ouvrir_Precompte_Mandat(ByVal Identification As String)

        Dim RequetteExecutionPrecompteMandat As String

        ' Doubling each single quote keeps the value inside the SQL literal, so O'Brien becomes
        ' 'O''Brien'; with no % or _ in the value, Like matches the exact text.
        RequetteExecutionPrecompteMandat = "Select * From Precomptes_Mandats WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"

        RecordsetUnPrecompteMandat = New ADODB.Recordset
        With RecordsetUnPrecompteMandat
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(RequetteExecutionPrecompteMandat)
        End With

    End Sub
    ''' <summary>
    ''' Fills the grid from row 1 downward with one filtered row per grid row, using the column
    ''' order of the headers set by Redimonsionner_Grid_Pour_Tableau_Precomptes_Mandats.
    ''' </summary>
    Sub Afficher_Tableau_Precomptes_Mandats_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim NbreLigne As Integer

        Ouvrir_Tableau_Precomptes_Mandats_Filtrer(RequetteFilter)

        ' An empty result shrinks the grid to its header row, so rows left by an earlier query
        ' disappear.
        If RecordsetPrecomptesMandatsFiltrer.EOF Then
            MicrosoftFlexGrid.Rows = 1
        Else
            Do While RecordsetPrecomptesMandatsFiltrer.EOF = False
                NbreLigne = NbreLigne + 1
                ' The grid grows one row per record, so three records give Rows = 4, counting the
                ' header.
                MicrosoftFlexGrid.Rows = NbreLigne + 1

                MicrosoftFlexGrid.set_TextMatrix(NbreLigne, 0, RecordsetPrecomptesMandatsFiltrer.Fields("Identification").Value)
                MicrosoftFlexGrid.set_TextMatrix(NbreLigne, 1, RecordsetPrecomptesMandatsFiltrer.Fields("ID_Etablissement").Value)
                MicrosoftFlexGrid.set_TextMatrix(NbreLigne, 2, RecordsetPrecomptesMandatsFiltrer.Fields("ID_Mandat").Value)
                MicrosoftFlexGrid.set_TextMatrix(NbreLigne, 3, RecordsetPrecomptesMandatsFiltrer.Fields("ID_Section").Value)
                MicrosoftFlexGrid.set_TextMatrix(NbreLigne, 4, RecordsetPrecomptesMandatsFiltrer.Fields("ID_Chapitre").Value)
                MicrosoftFlexGrid.set_TextMatrix(NbreLigne, 5, RecordsetPrecomptesMandatsFiltrer.Fields("ID_Article").Value)
                MicrosoftFlexGrid.set_TextMatrix(NbreLigne, 6, RecordsetPrecomptesMandatsFiltrer.Fields("Montant").Value)

                RecordsetPrecomptesMandatsFiltrer.MoveNext()
            Loop
        End If
        ' The recordset is closed in both branches, so the next Ouvrir call starts from a fresh
        ' object.
        RecordsetPrecomptesMandatsFiltrer.Close()
    End Sub
    ''' <summary>
    ''' Does not remove any rows: it prefixes "A" to ID_Etablissement on every row whose ID_Mandat
    ''' matches, and writes each change back through the optimistic recordset.
    ''' </summary>
    Sub Supprimer_Precomptes_Mandat(ByVal ID_Mandat As String)
        Dim Req As String = ""

        ' With no wildcard in ID_Mandat this selects exact matches; quotes are doubled the same
        ' way as in Ouvrir_Precompte_Mandat.
        Req = "Select * From Precomptes_Mandats WHERE Id_Mandat Like '" & Replace(ID_Mandat, "'", "''") & "'"
        Ouvrir_Tableau_Precomptes_Mandats_Filtrer(Req)

        Do While RecordsetPrecomptesMandatsFiltrer.EOF = False
            ' Each call adds another letter, so calling it twice on a row turns E12 into AAE12.
            RecordsetPrecomptesMandatsFiltrer.Fields("ID_Etablissement").Value = "A" & RecordsetPrecomptesMandatsFiltrer.Fields("ID_Etablissement").Value
            RecordsetPrecomptesMandatsFiltrer.Update()
            RecordsetPrecomptesMandatsFiltrer.MoveNext()
        Loop

        RecordsetPrecomptesMandatsFiltrer.Close()

    End Sub
    ''' <summary>
    ''' Shows one row vertically in column 1 of a grid laid out by
    ''' Redimonsionner_Grid_Proprieter_Tableau_Precomptes_Mandats, with one field per row from 0 to
    ''' 6.
    ''' </summary>
    Sub Afficher_Detail_Precompte_Mandat_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        Dim NbreLigne As Integer

        Ouvrir_Precompte_Mandat(Identification)

        ' When nothing matches, the seven value cells are blanked so that no earlier row stays on
        ' screen.
        If RecordsetUnPrecompteMandat.EOF Then
            MicrosoftFlexGrid.set_TextMatrix(0, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(1, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(2, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(3, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(4, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(5, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(6, 1, "")
            RecordsetUnPrecompteMandat.Close()
            Exit Sub
        End If

        ' Every matching row overwrites the same seven cells, so when several rows share an
        ' Identification the last one read is the one displayed.
        Do While RecordsetUnPrecompteMandat.EOF = False
            NbreLigne = NbreLigne + 1
            MicrosoftFlexGrid.Rows = 7

            MicrosoftFlexGrid.set_TextMatrix(0, 1, RecordsetUnPrecompteMandat.Fields("Identification").Value)
            MicrosoftFlexGrid.set_TextMatrix(1, 1, RecordsetUnPrecompteMandat.Fields("ID_Etablissement").Value)
            MicrosoftFlexGrid.set_TextMatrix(2, 1, RecordsetUnPrecompteMandat.Fields("ID_Mandat").Value)
            MicrosoftFlexGrid.set_TextMatrix(3, 1, RecordsetUnPrecompteMandat.Fields("ID_Section").Value)
            MicrosoftFlexGrid.set_TextMatrix(4, 1, RecordsetUnPrecompteMandat.Fields("ID_Chapitre").Value)
            MicrosoftFlexGrid.set_TextMatrix(5, 1, RecordsetUnPrecompteMandat.Fields("ID_Article").Value)
            MicrosoftFlexGrid.set_TextMatrix(6, 1, RecordsetUnPrecompteMandat.Fields("Montant").Value)

            RecordsetUnPrecompteMandat.MoveNext()
        Loop

        RecordsetUnPrecompteMandat.Close()

    End Sub
    ''' <summary>
    ''' Sets up a seven-column table with the labels in header row 0, matching the column indexes
    ''' written by Afficher_Tableau_Precomptes_Mandats_Filtrer.
    ''' </summary>
    Sub Redimonsionner_Grid_Pour_Tableau_Precomptes_Mandats(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 7

        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(0, 1, "ID_Etablissement:")
        MicrosoftFlexGrid.set_TextMatrix(0, 2, "ID_Mandat:")
        MicrosoftFlexGrid.set_TextMatrix(0, 3, "ID_Section:")
        MicrosoftFlexGrid.set_TextMatrix(0, 4, "ID_Chapitre:")
        MicrosoftFlexGrid.set_TextMatrix(0, 5, "ID_Article:")
        MicrosoftFlexGrid.set_TextMatrix(0, 6, "Montant:")

        ' Every column gets the same width, derived from the control's Width; for a Width of 1000
        ' this gives 1000 * 14 / 100 * 14.3 = 2002.
        MicrosoftFlexGrid.set_ColWidth(0, MicrosoftFlexGrid.Width * 14 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(1, MicrosoftFlexGrid.Width * 14 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(2, MicrosoftFlexGrid.Width * 14 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(3, MicrosoftFlexGrid.Width * 14 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(4, MicrosoftFlexGrid.Width * 14 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(5, MicrosoftFlexGrid.Width * 14 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(6, MicrosoftFlexGrid.Width * 14 / 100 * 14.3)
    End Sub
    ''' <summary>
    ''' Walks the data rows 1 to Rows - 1, swapping each cell of the given column from an
    ''' Identification to that row's ID_Etablissement, and stops at the first value that fails to
    ''' load.
    ''' </summary>
    Sub Replace_Identificateur_Precompte_Mandat_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, ByVal IndexColone As Integer)

        Dim i As Integer
        Dim Chargement_Sastifaisant As Boolean = True
        Dim fin As Boolean

        ' Incrementing before use skips header row 0, and a grid with only its header (Rows = 1)
        ' never enters the loop.
        Do While fin = False And i < MicrosoftFlexGrid.Rows - 1
            i = i + 1
            ' Case Chargement_Sastifaisant is Case True; a failed lookup stops the walk and leaves
            ' that cell and all later cells unchanged.
            Select Case Charger_Un_Precompte_Mandat(MicrosoftFlexGrid.get_TextMatrix(i, IndexColone))
                Case False
                    fin = True
                Case Chargement_Sastifaisant
                    MicrosoftFlexGrid.set_TextMatrix(i, IndexColone, PrecompteMandatCharger.ID_Etablissement)
            End Select

            ' Ends the loop after the last row; for Rows = 4 the rows handled are 1, 2 and 3.
            Select Case i
                Case Is >= MicrosoftFlexGrid.Rows - 1
                    fin = True
            End Select
        Loop

    End Sub
    ''' <summary>
    ''' Lays out a two-column, seven-row property sheet, with labels in column 0 and values in
    ''' column 1, for Afficher_Detail_Precompte_Mandat_Sur_Grid.
    ''' </summary>
    Sub Redimonsionner_Grid_Proprieter_Tableau_Precomptes_Mandats(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 7

        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(1, 0, "ID_Etablissement:")
        MicrosoftFlexGrid.set_TextMatrix(2, 0, "ID_Mandat:")
        MicrosoftFlexGrid.set_TextMatrix(3, 0, "ID_Section:")
        MicrosoftFlexGrid.set_TextMatrix(4, 0, "ID_Chapitre:")
        MicrosoftFlexGrid.set_TextMatrix(5, 0, "ID_Article:")
        MicrosoftFlexGrid.set_TextMatrix(6, 0, "Montant:")


        ' The label column and the value column split the width 20 to 80; for a Width of 1000 they
        ' get 2920 and 11680.
        MicrosoftFlexGrid.set_ColWidth(0, MicrosoftFlexGrid.Width * 20 / 100 * 14.6)
        MicrosoftFlexGrid.set_ColWidth(1, MicrosoftFlexGrid.Width * 80 / 100 * 14.6)
    End Sub
    ''' <summary>
    ''' Refills two parallel combo boxes from a filter query, with Identification in the first and
    ''' ID_Mandat in the second, so the same index in both lists refers to the same row.
    ''' </summary>
    Sub Filtere_TABLEAU_Precomptes_Mandats_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As ComboBox, ByVal ListeZoneTexteChamps As ComboBox, ByVal RequetteFilter As String)
        Dim i As Integer
        Dim fin As Boolean
        Dim NumeroLigne As Integer

        ' Clears both lists from the last index downward, so the two boxes are expected to hold
        ' the same number of items.
        If ListeZoneTexteID_Champs.Items.Count <> 0 Then
            i = 0
            i = ListeZoneTexteID_Champs.Items.Count - 1

            Do While fin = False
                ListeZoneTexteID_Champs.Items.RemoveAt(i)
                ListeZoneTexteChamps.Items.RemoveAt(i)
                i = i - 1
                Select Case i
                    Case Is < 0
                        fin = True
                    Case Else
                        fin = False
                End Select
            Loop
        End If

        ' The query must return Identification and ID_Mandat columns, since both are read from
        ' each row.
        Ouvrir_Tableau_Precomptes_Mandats_Filtrer(RequetteFilter)

        Do While RecordsetPrecomptesMandatsFiltrer.EOF = False
            NumeroLigne = NumeroLigne + 1
            ListeZoneTexteID_Champs.Items.Add(RecordsetPrecomptesMandatsFiltrer.Fields("Identification").Value)
            ListeZoneTexteChamps.Items.Add(RecordsetPrecomptesMandatsFiltrer.Fields("ID_Mandat").Value)
            RecordsetPrecomptesMandatsFiltrer.MoveNext()
        Loop

        RecordsetPrecomptesMandatsFiltrer.Close()

    End Sub
    ''' <summary>
    ''' The window is late-bound, so it must expose the seven named controls; they are blanked
    ''' before a new selection is shown.
    ''' </summary>
    Sub Initialisation_Un_Precompte_Mandat_Selectionner(ByVal FenetreSelectionner As Object)

        FenetreSelectionner.EtiquetteID_ID_Mandat.Text = ""
        FenetreSelectionner.EtiquetteID_Etablissement.Text = ""
        FenetreSelectionner.EtiquetteID_Mandat.Text = ""
        FenetreSelectionner.EtiquetteID_Section.Text = ""
        FenetreSelectionner.EtiquetteID_Chapitre.Text = ""
        FenetreSelectionner.EtiquetteID_Article.Text = ""
        FenetreSelectionner.EtiquetteMontant.Text = ""
    End Sub
    ''' <summary>
    ''' Completes what the user has typed in ZoneTexteID_Mandat with the matching row that has the
    ''' shortest ID_Mandat, and fills the other controls from that row.
    ''' </summary>
    Sub Proposer_Un_Precompte_Mandat_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)

        ' With no match, only the identification label is reset to "00000" and the other controls
        ' keep their contents.
        If Rechercher_Le_Precompte_Mandat_Court(Texte) = False Then
            Fenetre.EtiquetteID_ID_Mandat.Text = "00000"
            Exit Sub
        End If

        Charger_Un_Precompte_Mandat(ID_MandatPrecompteMandatCourt)
        Fenetre.EtiquetteID_ID_Mandat.Text = PrecompteMandatCharger.Identification
        Fenetre.EtiquetteID_Etablissement.Text = PrecompteMandatCharger.ID_Etablissement
        Fenetre.ZoneTexteID_Mandat.Text = PrecompteMandatCharger.ID_Mandat
        Fenetre.EtiquetteID_Section.Text = PrecompteMandatCharger.ID_Section
        Fenetre.EtiquetteID_Chapitre.Text = PrecompteMandatCharger.ID_Chapitre
        Fenetre.EtiquetteID_Article.Text = PrecompteMandatCharger.ID_Article
        Fenetre.EtiquetteMontant.Text = PrecompteMandatCharger.Montant
        ' Selects the part that was added automatically: with Texte "12" and a loaded ID_Mandat
        ' "12345", the selection starts at 2 and covers 3 characters, so the next keystroke
        ' replaces "345".
        Fenetre.ZoneTexteID_Mandat.SelectionStart = Len(Texte)
        Fenetre.ZoneTexteID_Mandat.SelectionLength = Len(Fenetre.ZoneTexteID_Mandat.Text) - Len(Texte)

    End Sub
    ''' <summary>
    ''' Relies on the parallel lists built by
    ''' Filtere_TABLEAU_Precomptes_Mandats_Sur_Liste_Zone_Texte: the item chosen in the ID_Mandat
    ''' list selects the same index in the Identification list, and both labels show the selected
    ''' items.
    ''' </summary>
    Sub Synchroniser_Listes_Zone_de_Texte_Precomptes_Mandats(ByVal ListeZoneTexteIDentificateur As ComboBox, ByVal ListeZoneTexteChamp As ComboBox, ByVal EtiquetteIdentification As Label, ByVal EtiquetteChamp As Label)
        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem
    End Sub
    ''' <summary>
    ''' Appends a row whose Identification is the current row count plus one, formatted to five
    ''' digits; the argument is a structure passed ByVal, so the caller's copy keeps its own
    ''' Identification.
    ''' </summary>
    Function Ajouter_Un_Precompte_Mandat(ByVal Le_PrecompteMandat As PrecompteMandat) As Boolean
        Dim Vide As Boolean = True
        Dim Numero As Long

        Ouvrir_Tableau_Precomptes_Mandats()
        ' Case Vide is Case True, so an empty table starts the numbering at 1.
        Select Case RecordsetPrecomptesMandats.EOF
            Case False
                RecordsetPrecomptesMandats.MoveLast()
                ' With four existing rows, Numero is 5 and the new Identification is "00005".
                Numero = (RecordsetPrecomptesMandats.RecordCount) + 1
            Case Vide
                Numero = 1
        End Select

        ' The "00000" format pads with leading zeros, so 7 becomes "00007" and 123456 stays
        ' "123456".
        Le_PrecompteMandat.Identification = Format(Numero, "00000")

        ' AddNew starts a pending row; the field values only reach the database when Update is
        ' called below.
        RecordsetPrecomptesMandats.AddNew()

        RecordsetPrecomptesMandats.Fields("Identification").Value = Le_PrecompteMandat.Identification
        RecordsetPrecomptesMandats.Fields("ID_Etablissement").Value = Le_PrecompteMandat.ID_Etablissement
        RecordsetPrecomptesMandats.Fields("ID_Mandat").Value = Le_PrecompteMandat.ID_Mandat
        RecordsetPrecomptesMandats.Fields("ID_Section").Value = Le_PrecompteMandat.ID_Section
        RecordsetPrecomptesMandats.Fields("ID_Chapitre").Value = Le_PrecompteMandat.ID_Chapitre
        RecordsetPrecomptesMandats.Fields("ID_Article").Value = Le_PrecompteMandat.ID_Article
        RecordsetPrecomptesMandats.Fields("Montant").Value = Le_PrecompteMandat.Montant

        RecordsetPrecomptesMandats.Update()
        RecordsetPrecomptesMandats.Close()

        Return True

    End Function
    ''' <summary>
    ''' Writes every field of the structure into the first row whose Identification matches it, and
    ''' returns False with no change when no row matches.
    ''' </summary>
    Function Modifier_Un_Precompte_Mandat(ByVal Le_PrecompteMandat As PrecompteMandat) As Boolean

        Ouvrir_Precompte_Mandat(Le_PrecompteMandat.Identification)

        ' The recordset is closed before returning False, so a failed lookup leaves no open
        ' cursor.
        If RecordsetUnPrecompteMandat.EOF Then
            RecordsetUnPrecompteMandat.Close()
            Return False
        End If

        ' Identification is written back with the same value that was used to find the row, so the
        ' key itself does not change here.
        RecordsetUnPrecompteMandat.Fields("Identification").Value = Le_PrecompteMandat.Identification
        RecordsetUnPrecompteMandat.Fields("ID_Etablissement").Value = Le_PrecompteMandat.ID_Etablissement
        RecordsetUnPrecompteMandat.Fields("ID_Mandat").Value = Le_PrecompteMandat.ID_Mandat
        RecordsetUnPrecompteMandat.Fields("ID_Section").Value = Le_PrecompteMandat.ID_Section
        RecordsetUnPrecompteMandat.Fields("ID_Chapitre").Value = Le_PrecompteMandat.ID_Chapitre
        RecordsetUnPrecompteMandat.Fields("ID_Article").Value = Le_PrecompteMandat.ID_Article
        RecordsetUnPrecompteMandat.Fields("Montant").Value = Le_PrecompteMandat.Montant

        RecordsetUnPrecompteMandat.Update()
        RecordsetUnPrecompteMandat.Close()

        Return True

    End Function
    ''' <summary>
    ''' Fills PrecompteMandatCharger from the first matching row and returns True, or returns False
    ''' and leaves that field untouched when nothing matches.
    ''' </summary>
    Function Charger_Un_Precompte_Mandat(ByVal Identification As String) As Boolean

        Ouvrir_Precompte_Mandat(Identification)

        If RecordsetUnPrecompteMandat.EOF Then
            RecordsetUnPrecompteMandat.Close()
            Return False
        End If

        ' These assignments convert the field values to the structure's types, so a row with a
        ' null column would fail here.
        PrecompteMandatCharger.Identification = RecordsetUnPrecompteMandat.Fields("Identification").Value
        PrecompteMandatCharger.ID_Etablissement = RecordsetUnPrecompteMandat.Fields("ID_Etablissement").Value
        PrecompteMandatCharger.ID_Mandat = RecordsetUnPrecompteMandat.Fields("ID_Mandat").Value
        PrecompteMandatCharger.ID_Section = RecordsetUnPrecompteMandat.Fields("ID_Section").Value
        PrecompteMandatCharger.ID_Chapitre = RecordsetUnPrecompteMandat.Fields("ID_Chapitre").Value
        PrecompteMandatCharger.ID_Article = RecordsetUnPrecompteMandat.Fields("ID_Article").Value
        PrecompteMandatCharger.Montant = RecordsetUnPrecompteMandat.Fields("Montant").Value

        RecordsetUnPrecompteMandat.Close()

        Return True

    End Function
    ''' <summary>
    ''' Loads one row into an add-or-edit window, with Montant placed in an editable text box; when
    ''' no row matches, the identification shows "00000" and the other controls are blanked.
    ''' </summary>
    Function Charger_Un_Precompte_Mandat_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean

        Ouvrir_Precompte_Mandat(Identification)

        ' The routine returns False only in this branch, so the caller can tell a blank form from
        ' a loaded row.
        If RecordsetUnPrecompteMandat.EOF Then
            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""
            FenetreAjouterModifier.EtiquetteID_Mandat.Text = ""
            FenetreAjouterModifier.EtiquetteID_Section.Text = ""
            FenetreAjouterModifier.EtiquetteID_Chapitre.Text = ""
            FenetreAjouterModifier.EtiquetteID_Article.Text = ""
            FenetreAjouterModifier.ZoneTexteMontant.Text = ""
            RecordsetUnPrecompteMandat.Close()
            Return False
        End If

        FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUnPrecompteMandat.Fields("Identification").Value
        FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUnPrecompteMandat.Fields("ID_Etablissement").Value
        FenetreAjouterModifier.EtiquetteID_Mandat.Text = RecordsetUnPrecompteMandat.Fields("ID_Mandat").Value
        FenetreAjouterModifier.EtiquetteID_Section.Text = RecordsetUnPrecompteMandat.Fields("ID_Section").Value
        FenetreAjouterModifier.EtiquetteID_Chapitre.Text = RecordsetUnPrecompteMandat.Fields("ID_Chapitre").Value
        FenetreAjouterModifier.EtiquetteID_Article.Text = RecordsetUnPrecompteMandat.Fields("ID_Article").Value
        FenetreAjouterModifier.ZoneTexteMontant.Text = RecordsetUnPrecompteMandat.Fields("Montant").Value

        RecordsetUnPrecompteMandat.Close()

        Return True

    End Function
    ''' <summary>
    ''' Same as Charger_Un_Precompte_Mandat_A_Modifier, except that the identification goes into a
    ''' control named EtiquetteID_ID_Mandat, for windows laid out that way.
    ''' </summary>
    Function Charger_Un_Precompte_Mandat_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean

        Ouvrir_Precompte_Mandat(Identification)

        If RecordsetUnPrecompteMandat.EOF Then
            FenetreAjouterModifier.EtiquetteID_ID_Mandat.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""
            FenetreAjouterModifier.EtiquetteID_Mandat.Text = ""
            FenetreAjouterModifier.EtiquetteID_Section.Text = ""
            FenetreAjouterModifier.EtiquetteID_Chapitre.Text = ""
            FenetreAjouterModifier.EtiquetteID_Article.Text = ""
            FenetreAjouterModifier.ZoneTexteMontant.Text = ""
            RecordsetUnPrecompteMandat.Close()
            Return False
        End If

        FenetreAjouterModifier.EtiquetteID_ID_Mandat.Text = RecordsetUnPrecompteMandat.Fields("Identification").Value
        FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUnPrecompteMandat.Fields("ID_Etablissement").Value
        FenetreAjouterModifier.EtiquetteID_Mandat.Text = RecordsetUnPrecompteMandat.Fields("ID_Mandat").Value
        FenetreAjouterModifier.EtiquetteID_Section.Text = RecordsetUnPrecompteMandat.Fields("ID_Section").Value
        FenetreAjouterModifier.EtiquetteID_Chapitre.Text = RecordsetUnPrecompteMandat.Fields("ID_Chapitre").Value
        FenetreAjouterModifier.EtiquetteID_Article.Text = RecordsetUnPrecompteMandat.Fields("ID_Article").Value
        FenetreAjouterModifier.ZoneTexteMontant.Text = RecordsetUnPrecompteMandat.Fields("Montant").Value

        RecordsetUnPrecompteMandat.Close()

        Return True

    End Function
    ''' <summary>
    ''' Shows one row in a selection window; when no row matches, each of the seven labels shows "."
    ''' and the function returns False.
    ''' </summary>
    Function Selection_Un_Precompte_Mandat(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean

        Ouvrir_Precompte_Mandat(Identification)

        ' The "." placeholders differ from the blanks set by
        ' Initialisation_Un_Precompte_Mandat_Selectionner, so an unmatched lookup looks different
        ' on screen from a window that has only been cleared.
        If RecordsetUnPrecompteMandat.EOF Then
            FenetreSelectionner.EtiquetteID_ID_Mandat.Text = "."
            FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
            FenetreSelectionner.EtiquetteID_Mandat.Text = "."
            FenetreSelectionner.EtiquetteID_Section.Text = "."
            FenetreSelectionner.EtiquetteID_Chapitre.Text = "."
            FenetreSelectionner.EtiquetteID_Article.Text = "."
            FenetreSelectionner.EtiquetteMontant.Text = "."

            RecordsetUnPrecompteMandat.Close()
            Return False

        Else

            FenetreSelectionner.EtiquetteID_ID_Mandat.Text = RecordsetUnPrecompteMandat.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUnPrecompteMandat.Fields("ID_Etablissement").Value
            FenetreSelectionner.EtiquetteID_Mandat.Text = RecordsetUnPrecompteMandat.Fields("ID_Mandat").Value
            FenetreSelectionner.EtiquetteID_Section.Text = RecordsetUnPrecompteMandat.Fields("ID_Section").Value
            FenetreSelectionner.EtiquetteID_Chapitre.Text = RecordsetUnPrecompteMandat.Fields("ID_Chapitre").Value
            FenetreSelectionner.EtiquetteID_Article.Text = RecordsetUnPrecompteMandat.Fields("ID_Article").Value
            FenetreSelectionner.EtiquetteMontant.Text = RecordsetUnPrecompteMandat.Fields("Montant").Value
        End If

        RecordsetUnPrecompteMandat.Close()

        Return True

    End Function
    ''' <summary>
    ''' Has the same body as Selection_Un_Precompte_Mandat, for windows that use the same control
    ''' names.
    ''' </summary>
    Function Selection_Un_Precompte_Mandat_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean

        Ouvrir_Precompte_Mandat(Identification)

        If RecordsetUnPrecompteMandat.EOF Then
            FenetreSelectionner.EtiquetteID_ID_Mandat.Text = "."
            FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
            FenetreSelectionner.EtiquetteID_Mandat.Text = "."
            FenetreSelectionner.EtiquetteID_Section.Text = "."
            FenetreSelectionner.EtiquetteID_Chapitre.Text = "."
            FenetreSelectionner.EtiquetteID_Article.Text = "."
            FenetreSelectionner.EtiquetteMontant.Text = "."

            RecordsetUnPrecompteMandat.Close()
            Return False

        Else

            FenetreSelectionner.EtiquetteID_ID_Mandat.Text = RecordsetUnPrecompteMandat.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUnPrecompteMandat.Fields("ID_Etablissement").Value
            FenetreSelectionner.EtiquetteID_Mandat.Text = RecordsetUnPrecompteMandat.Fields("ID_Mandat").Value
            FenetreSelectionner.EtiquetteID_Section.Text = RecordsetUnPrecompteMandat.Fields("ID_Section").Value
            FenetreSelectionner.EtiquetteID_Chapitre.Text = RecordsetUnPrecompteMandat.Fields("ID_Chapitre").Value
            FenetreSelectionner.EtiquetteID_Article.Text = RecordsetUnPrecompteMandat.Fields("ID_Article").Value
            FenetreSelectionner.EtiquetteMontant.Text = RecordsetUnPrecompteMandat.Fields("Montant").Value
        End If

        RecordsetUnPrecompteMandat.Close()

        Return True

    End Function
    ''' <summary>
    ''' Finds the rows whose ID_Mandat starts with the given text, stores the Identification of the
    ''' one with the shortest ID_Mandat in ID_MandatPrecompteMandatCourt, and returns False without
    ''' touching that field when nothing matches.
    ''' </summary>
    Function Rechercher_Le_Precompte_Mandat_Court(ByVal TexteaChercher As String) As Boolean
        Dim Req As String
        Dim Longeur, LongeurMini As Integer
        Dim IDentificationPrecompteMandat As String

        ' The trailing % turns the typed text into a prefix search: "12" matches "12", "120" and
        ' "12A".
        Req = "Select * From Precomptes_Mandats Where ID_Mandat Like '" & Replace(TexteaChercher, "'", "''") & "%'"

        Ouvrir_Tableau_Precomptes_Mandats_Filtrer(Req)

        If RecordsetPrecomptesMandatsFiltrer.EOF Then
            RecordsetPrecomptesMandatsFiltrer.Close()
            Return False
        End If

        IDentificationPrecompteMandat = ""
        Do While RecordsetPrecomptesMandatsFiltrer.EOF = False
            Longeur = Len(RecordsetPrecomptesMandatsFiltrer.Fields("ID_Mandat").Value)
            ' LongeurMini starts at 0, so the first row always becomes the current best; an empty
            ' ID_Mandat leaves the minimum at 0, so the next row takes over.
            Select Case LongeurMini
                Case Is <= 0
                    LongeurMini = Longeur
                    IDentificationPrecompteMandat = RecordsetPrecomptesMandatsFiltrer.Fields("Identification").Value
            End Select

            ' Only a strictly shorter ID_Mandat replaces the best, so ties keep the earlier row:
            ' for "12A", "12" and "13" read in that order, the row holding "12" wins.
            Select Case Longeur
                Case LongeurMini
                Case Is < LongeurMini
                    IDentificationPrecompteMandat = RecordsetPrecomptesMandatsFiltrer.Fields("Identification").Value
                    LongeurMini = Len(RecordsetPrecomptesMandatsFiltrer.Fields("ID_Mandat").Value)
                Case Is > LongeurMini
            End Select

            RecordsetPrecomptesMandatsFiltrer.MoveNext()

        Loop

        ' When rows exist, the first row read always sets IDentificationPrecompteMandat, so the
        ' value stored here comes from a matching row.
        ID_MandatPrecompteMandatCourt = IDentificationPrecompteMandat

        RecordsetPrecomptesMandatsFiltrer.Close()

        Return True
    End Function
End Module
