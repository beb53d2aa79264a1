''' <summary>
''' Reads and writes the Recouvrements table through ADO, and shows its rows on MSFlexGrid controls,
''' combo boxes and late-bound forms. Every query follows the same path: an Ouvrir_ routine builds a
''' fresh client-side recordset in one of three module-level variables, the caller walks it with
''' EOF/MoveNext, then closes it before returning. Those recordsets and RecouvrementCharger are
''' shared module state, so a caller must finish with one recordset before another routine reopens
''' the same variable. The Redimonsionner_ routines set headers and widths that the matching
''' Afficher_ routines then fill. The aggregate functions sum Montant for a title, an establishment
''' or a year range.
''' </summary>
Module Operations_Sur_Tableau_Recouvrements

    'Cette Déclaration Concerne le Tableau "Recouvrements"
    Public Structure Recouvrement
        ''' <summary>
        ''' Five-digit zero-padded key such as "00042", produced by Ajouter_Un_Recouvrement from the
        ''' row count; every lookup matches on it with Like.
        ''' </summary>
        Dim Identification As String
        Dim ID_Etablissement As String
        ''' <summary>
        ''' Key of the title this collection is paid against; the sums, the per-title grids and the
        ''' prefix search all filter on this column.
        ''' </summary>
        Dim ID_TitrePerceptionEmis As String
        Dim DateRecouvrement As Date
        ''' <summary>
        ''' Amount summed by the aggregate functions below and compared against a title's amount in
        ''' Etat_Titre_Perception_Emis.
        ''' </summary>
        Dim Montant As Double
    End Structure

    ''' <summary>
    ''' Filled only by Charger_Un_Recouvrement; when a lookup finds nothing it keeps the previous
    ''' record's values, so callers must check that function's result before reading it.
    ''' </summary>
    Public RecouvrementCharger As Recouvrement

    ''' <summary>
    ''' Set by Rechercher_Le_Recouvrement_Court to the Identification of the matched record, not to
    ''' its title key, and then passed by Proposer_Un_Recouvrement_Plus_Court to
    ''' Charger_Un_Recouvrement.
    ''' </summary>
    Public TitrePerceptionEmisRecouvrementCourt As String

    ''' <summary>
    ''' Whole-table recordset opened by Ouvrir_Tableau_Recouvrements; Ajouter_Un_Recouvrement uses
    ''' it to count rows and to insert.
    ''' </summary>
    Public RecordsetRecouvrements As ADODB.Recordset
    ''' <summary>
    ''' Holds the result of arbitrary caller-supplied SELECT text; every display, list and SUM
    ''' routine reuses it and closes it before returning.
    ''' </summary>
    Public RecordsetRecouvrementsFiltrer As ADODB.Recordset
    ''' <summary>
    ''' Holds a single Identification lookup opened by Ouvrir_Recouvrement; each caller closes it on
    ''' both its found and not-found paths.
    ''' </summary>
    Public RecordsetUnRecouvrement As ADODB.Recordset

    '
    'Cette Déclaration Concerne l'etat "Bilan Gestion Reliquat Instanse"
    '
    Public RecouvrementGestion As MontantsGestion

    ''' <summary>
    ''' Opens the full table with an optimistic-lock client cursor, so that AddNew/Update can be
    ''' issued and RecordCount is available after MoveLast.
    ''' </summary>
    Public Sub Ouvrir_Tableau_Recouvrements()
        Dim Requete As String


        Requete = "Select * From Recouvrements"


        RecordsetRecouvrements = New ADODB.Recordset
        With RecordsetRecouvrements
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' Passing the Unspecified cursor and lock types keeps the values assigned just above;
            ' with adUseClient, ADO supplies a static cursor whatever CursorType requests.
            .Open(Requete, , ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
        End With
    End Sub


    ''' <summary>
    ''' The caller supplies the complete SQL statement, including any SUM or WHERE clause; the
    ''' object previously held in this variable is replaced, so whoever used it must already have
    ''' closed it.
    ''' </summary>
    Public Sub Ouvrir_Tableau_Recouvrements_Filtrer(ByVal RequetteFilter As String)

        RecordsetRecouvrementsFiltrer = New ADODB.Recordset
        With RecordsetRecouvrementsFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(RequetteFilter, , ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
        End With
    End Sub


    Public Sub Ouvrir_Recouvrement(ByVal Identification As String)

        Dim Requete As String

        ' Only single quotes are doubled, which keeps the literal well formed; % or _ inside
        ' Identification still act as Like wildcards, and without them the Like behaves as an
        ' equality test.
        Requete = "Select * From Recouvrements WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"

        RecordsetUnRecouvrement = New ADODB.Recordset
        With RecordsetUnRecouvrement
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(Requete, , ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
        End With

    End Sub

    ''' <summary>
    ''' Fills a five-column grid, laid out by Redimonsionner_Grid_Pour_Tableau_Recouvrements, with
    ''' one row per record of the caller's query, starting at row 1 below the header.
    ''' </summary>
    Public Sub Afficher_Tableau_Recouvrements_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        ' Right-aligns the whole amount column, which requires the grid to have at least five
        ' columns already.
        MicrosoftFlexGrid.set_ColAlignment(4, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)

        ' Ouvrir le Tableau "Recouvrements"
        Ouvrir_Tableau_Recouvrements_Filtrer(RequetteFilter)
        ' With no records the grid shrinks to its header row, and the recordset is closed before
        ' leaving because the loop below would never run.
        If RecordsetRecouvrementsFiltrer.EOF Then
            MicrosoftFlexGrid.Rows = 1
            RecordsetRecouvrementsFiltrer.Close()
            Exit Sub
        End If

        Dim i As Integer
        While RecordsetRecouvrementsFiltrer.EOF = False
            i = i + 1
            ' Grows the grid one row at a time, so after N records Rows is N + 1; for example 3
            ' records give data rows 1 to 3 plus the header.
            MicrosoftFlexGrid.Rows = i + 1

            MicrosoftFlexGrid.set_TextMatrix(i, 0, RecordsetRecouvrementsFiltrer.Fields("Identification").Value) ' Identification
            MicrosoftFlexGrid.set_TextMatrix(i, 1, RecordsetRecouvrementsFiltrer.Fields("ID_Etablissement").Value) ' ID_Etablissement
            MicrosoftFlexGrid.set_TextMatrix(i, 2, RecordsetRecouvrementsFiltrer.Fields("ID_TitrePerceptionEmis").Value) ' ID_TitrePerceptionEmis
            MicrosoftFlexGrid.set_TextMatrix(i, 3, RecordsetRecouvrementsFiltrer.Fields("DateRecouvrement").Value) ' DateRecouvrement
            MicrosoftFlexGrid.set_TextMatrix(i, 4, Chaine_Montant(RecordsetRecouvrementsFiltrer.Fields("Montant").Value)) ' Montant

            RecordsetRecouvrementsFiltrer.MoveNext()
            MicrosoftFlexGrid.Row = i
            ' The same alignment as the one given to the amount
            ' column above; it applies to the current cell of row i.
            MicrosoftFlexGrid.CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
        End While

        'Fermer le Tableau "Recouvrements"
        RecordsetRecouvrementsFiltrer.Close()

    End Sub

    ''' <summary>
    ''' Six-column layout for the per-title history grid filled by
    ''' Afficher_Tableau_Recouvrements_Titre_Perception_Emis; the two key columns get zero width, so
    ''' they stay in the grid but are not shown.
    ''' </summary>
    Public Sub Redimonsionner_Grid_Pour_Tableau_Recouvrements_Titre_Perception_Emis(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        MicrosoftFlexGrid.Cols = 6

        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(0, 1, "ID_Titre:")
        MicrosoftFlexGrid.set_TextMatrix(0, 2, "Type")
        MicrosoftFlexGrid.set_TextMatrix(0, 3, "Numero")
        MicrosoftFlexGrid.set_TextMatrix(0, 4, "Date")
        MicrosoftFlexGrid.set_TextMatrix(0, 5, "Montant")

        ' Redimonsionner la largeur du Micosoft Flex Grid
        MicrosoftFlexGrid.set_ColWidth(0, ((MicrosoftFlexGrid.Width * 0 / 100) * 14.3))
        MicrosoftFlexGrid.set_ColWidth(1, ((MicrosoftFlexGrid.Width * 0 / 100) * 14.3))
        ' The visible columns share the width as 35 + 15 + 20 + 30 = 100 percent, each scaled by
        ' 14.7; a control 400 units wide gives column 2 a width of 400 × 0.35 × 14.7 = 2058.
        MicrosoftFlexGrid.set_ColWidth(2, ((MicrosoftFlexGrid.Width * 35 / 100) * 14.7))
        MicrosoftFlexGrid.set_ColWidth(3, ((MicrosoftFlexGrid.Width * 15 / 100) * 14.7))
        MicrosoftFlexGrid.set_ColWidth(4, ((MicrosoftFlexGrid.Width * 20 / 100) * 14.7))
        MicrosoftFlexGrid.set_ColWidth(5, ((MicrosoftFlexGrid.Width * 30 / 100) * 14.7))
    End Sub

    ''' <summary>
    ''' Lists every collection of one title, numbered 1, 2, 3 in the order the recordset returns
    ''' them, and tags each with the constant type "RECOUVREMENT".
    ''' </summary>
    Public Sub Afficher_Tableau_Recouvrements_Titre_Perception_Emis(ByVal ID_TitrePerceptionEmis As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        Dim Requette As String = ""

        ' With no wildcards the Like is an exact match on the title key; quotes in the key are
        ' doubled.
        Requette = "Select * From Recouvrements Where ID_TitrePerceptionEmis Like '" & Replace(ID_TitrePerceptionEmis, "'", "''") & "'"

        ' In this six-column layout the formatted amount sits in column 5, not in column 4 as in
        ' the five-column layout.
        MicrosoftFlexGrid.set_ColAlignment(5, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)

        ' Ouvrir le Tableau "Recouvrements"
        Ouvrir_Tableau_Recouvrements_Filtrer(Requette)
        If RecordsetRecouvrementsFiltrer.EOF Then
            MicrosoftFlexGrid.Rows = 1
            RecordsetRecouvrementsFiltrer.Close()
            Exit Sub
        End If

        Dim i As Integer
        While RecordsetRecouvrementsFiltrer.EOF = False
            i = i + 1
            MicrosoftFlexGrid.Rows = i + 1

            MicrosoftFlexGrid.set_TextMatrix(i, 0, RecordsetRecouvrementsFiltrer.Fields("Identification").Value) ' Identification
            MicrosoftFlexGrid.set_TextMatrix(i, 1, RecordsetRecouvrementsFiltrer.Fields("ID_TitrePerceptionEmis").Value) ' ID_TitrePerceptionEmis
            MicrosoftFlexGrid.set_TextMatrix(i, 2, "RECOUVREMENT") ' Type
            ' Numero is the running grid row index, not a stored value, so the numbers change
            ' whenever the query result changes.
            MicrosoftFlexGrid.set_TextMatrix(i, 3, i) ' Numero
            MicrosoftFlexGrid.set_TextMatrix(i, 4, RecordsetRecouvrementsFiltrer.Fields("DateRecouvrement").Value) ' DateRecouvrement
            MicrosoftFlexGrid.set_TextMatrix(i, 5, Chaine_Montant(RecordsetRecouvrementsFiltrer.Fields("Montant").Value)) ' Montant

            RecordsetRecouvrementsFiltrer.MoveNext()
            MicrosoftFlexGrid.Row = i
            MicrosoftFlexGrid.CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
        End While

        'Fermer le Tableau "Recouvrements"
        RecordsetRecouvrementsFiltrer.Close()

    End Sub

    ''' <summary>
    ''' Groups consecutive records with the same title into one grid row and sums their amounts
    ''' there; only adjacent records are merged, so the caller's query must order by
    ''' ID_TitrePerceptionEmis to get one row per title.
    ''' </summary>
    Public Sub Afficher_Tableau_Recouvrements_Filtrer_Par_Titre(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        Dim i As Integer

        ' Ouvrir le Tableau "Recouvrements" par Titre

        Ouvrir_Tableau_Recouvrements_Filtrer(RequetteFilter)
        If RecordsetRecouvrementsFiltrer.EOF Then
            MicrosoftFlexGrid.Rows = 1
            RecordsetRecouvrementsFiltrer.Close()
            Exit Sub
        End If

        ' Holds the title of the last row written; it starts empty, so the first record opens row
        ' 1 as long as its title is not empty.
        Dim IDTitre_Memoire = ""
        Dim IDTitre As String

        While RecordsetRecouvrementsFiltrer.EOF = False
            IDTitre = IDTitre_Memoire
            Select Case IDTitre
                ' Same title as the previous record: row i is rewritten in place, so the key,
                ' establishment and date shown are those of the group's last record.
                Case RecordsetRecouvrementsFiltrer.Fields("ID_TitrePerceptionEmis").Value
                    MicrosoftFlexGrid.set_TextMatrix(i, 0, RecordsetRecouvrementsFiltrer.Fields("Identification").Value) ' Identification
                    MicrosoftFlexGrid.set_TextMatrix(i, 1, RecordsetRecouvrementsFiltrer.Fields("ID_Etablissement").Value) ' ID_Etablissement
                    MicrosoftFlexGrid.set_TextMatrix(i, 2, RecordsetRecouvrementsFiltrer.Fields("ID_TitrePerceptionEmis").Value) ' ID_TitrePerceptionEmis
                    MicrosoftFlexGrid.set_TextMatrix(i, 3, RecordsetRecouvrementsFiltrer.Fields("DateRecouvrement").Value) ' DateRecouvrement
                    ' With one String operand, VB's + converts the text to a number and adds, so
                    ' "100" + 50 gives 150; the amount here is raw and is not passed through
                    ' Chaine_Montant.
                    MicrosoftFlexGrid.set_TextMatrix(i, 4, MicrosoftFlexGrid.get_TextMatrix(i, 4) + RecordsetRecouvrementsFiltrer.Fields("Montant").Value) ' Montant
                ' New title: opens row i + 1 and remembers the title, so the following records
                ' with the same title fall into the first Case.
                Case Else
                    i = i + 1
                    MicrosoftFlexGrid.Rows = i + 1

                    MicrosoftFlexGrid.set_TextMatrix(i, 0, RecordsetRecouvrementsFiltrer.Fields("Identification").Value) ' Identification
                    MicrosoftFlexGrid.set_TextMatrix(i, 1, RecordsetRecouvrementsFiltrer.Fields("ID_Etablissement").Value) ' ID_Etablissement
                    MicrosoftFlexGrid.set_TextMatrix(i, 2, RecordsetRecouvrementsFiltrer.Fields("ID_TitrePerceptionEmis").Value) ' ID_TitrePerceptionEmis
                    MicrosoftFlexGrid.set_TextMatrix(i, 3, RecordsetRecouvrementsFiltrer.Fields("DateRecouvrement").Value) ' DateRecouvrement
                    MicrosoftFlexGrid.set_TextMatrix(i, 4, RecordsetRecouvrementsFiltrer.Fields("Montant").Value) ' Montant

                    IDTitre_Memoire = RecordsetRecouvrementsFiltrer.Fields("ID_TitrePerceptionEmis").Value
            End Select

            RecordsetRecouvrementsFiltrer.MoveNext()
        End While

        'Fermer le Tableau "Recouvrements"
        RecordsetRecouvrementsFiltrer.Close()
    End Sub

    ''' <summary>
    ''' Shows one record in the two-column label/value grid prepared by
    ''' Redimonsionner_Grid_Proprieter_Tableau_Recouvrements, with values going into column 1 of
    ''' rows 0 to 4.
    ''' </summary>
    Public Sub Afficher_Detail_Recouvrement_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        ' Ouvrir le Tableau "Recouvrements" sur Membre
        Ouvrir_Recouvrement(Identification)

        ' No match clears the five value cells instead of leaving the previous record on screen.
        If RecordsetUnRecouvrement.EOF Then
            MicrosoftFlexGrid.set_TextMatrix(0, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(1, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(2, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(3, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(4, 1, "")
            RecordsetUnRecouvrement.Close()
            Exit Sub
        End If

        Dim i As Integer
        ' If the Like pattern matches several records, each pass overwrites the same cells, so the
        ' last record returned is the one displayed.
        While RecordsetUnRecouvrement.EOF = False
            i = i + 1
            ' Makes sure rows 0 to 4 exist even when the grid was not laid out first.
            If MicrosoftFlexGrid.Rows < 5 Then MicrosoftFlexGrid.Rows = 5

            MicrosoftFlexGrid.set_TextMatrix(0, 1, RecordsetUnRecouvrement.Fields("Identification").Value)
            MicrosoftFlexGrid.set_TextMatrix(1, 1, RecordsetUnRecouvrement.Fields("ID_Etablissement").Value)
            MicrosoftFlexGrid.set_TextMatrix(2, 1, RecordsetUnRecouvrement.Fields("ID_TitrePerceptionEmis").Value)
            MicrosoftFlexGrid.set_TextMatrix(3, 1, RecordsetUnRecouvrement.Fields("DateRecouvrement").Value)
            MicrosoftFlexGrid.set_TextMatrix(4, 1, RecordsetUnRecouvrement.Fields("Montant").Value)

            RecordsetUnRecouvrement.MoveNext()
        End While

        'Fermer le Tableau "Recouvrements"
        RecordsetUnRecouvrement.Close()

    End Sub

    ''' <summary>
    ''' Five-column layout used by Afficher_Tableau_Recouvrements_Filtrer: the key and establishment
    ''' columns are hidden with zero width, and the rest split 50/25/25 percent.
    ''' </summary>
    Public Sub Redimonsionner_Grid_Pour_Tableau_Recouvrements(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        MicrosoftFlexGrid.Cols = 5

        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(0, 1, "ID_Etablissement:")
        MicrosoftFlexGrid.set_TextMatrix(0, 2, "Titre:")
        MicrosoftFlexGrid.set_TextMatrix(0, 3, "Date:")
        MicrosoftFlexGrid.set_TextMatrix(0, 4, "Montant:")

        ' Redimonsionner la largeur du Micosoft Flex Grid
        MicrosoftFlexGrid.set_ColWidth(0, ((MicrosoftFlexGrid.Width * 0 / 100) * 14.3))
        MicrosoftFlexGrid.set_ColWidth(1, ((MicrosoftFlexGrid.Width * 0 / 100) * 14.3))
        MicrosoftFlexGrid.set_ColWidth(2, ((MicrosoftFlexGrid.Width * 50 / 100) * 14.3))
        ' The last two columns use a factor of 14.6 instead of 14.3; a control 400 units wide
        ' gives 400 × 0.25 × 14.6 = 1460 here, against 400 × 0.5 × 14.3 = 2860 for column 2.
        MicrosoftFlexGrid.set_ColWidth(3, ((MicrosoftFlexGrid.Width * 25 / 100) * 14.6))
        MicrosoftFlexGrid.set_ColWidth(4, ((MicrosoftFlexGrid.Width * 25 / 100) * 14.6))

    End Sub

    ''' <summary>
    ''' In one column of every data row, replaces a collection Identification by its establishment
    ''' key, looking each cell up with Charger_Un_Recouvrement; cells with no match are left
    ''' unchanged.
    ''' </summary>
    Public Sub Replace_Identificateur_Recouvrement_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, ByVal IndexColone As Integer)
        Dim i As Integer
        Replace_Identificateur_Recouvrement_Sur_Grid_Encore:
        ' Counting starts at row 1, so the header in row 0 is never looked up.
        i = i + 1
        ' This test is what ends the loop: once i reaches Rows, every data row has been processed.
        If i >= MicrosoftFlexGrid.Rows Then Exit Sub
        ' Each row runs its own single-record query, so a grid with N data rows costs N round
        ' trips.
        Select Case Charger_Un_Recouvrement(MicrosoftFlexGrid.get_TextMatrix(i, IndexColone))
            Case True
                MicrosoftFlexGrid.set_TextMatrix(i, IndexColone, RecouvrementCharger.ID_Etablissement)
            Case False

        End Select
        Select Case i
            Case MicrosoftFlexGrid.Rows
                Exit Sub
            Case Else
                GoTo Replace_Identificateur_Recouvrement_Sur_Grid_Encore
        End Select
    End Sub

    ''' <summary>
    ''' Turns the grid into a five-row label/value sheet, with labels in column 0 and values in
    ''' column 1, which Afficher_Detail_Recouvrement_Sur_Grid fills.
    ''' </summary>
    Public Sub Redimonsionner_Grid_Proprieter_Tableau_Recouvrements(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 5

        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(1, 0, "ID_Etablissement:")
        MicrosoftFlexGrid.set_TextMatrix(2, 0, "ID_TitrePerceptionEmis:")
        MicrosoftFlexGrid.set_TextMatrix(3, 0, "DateRecouvrement:")
        MicrosoftFlexGrid.set_TextMatrix(4, 0, "Montant:")

        ' Splits the width 20/80 between labels and values; a control 400 units wide gives 400 ×
        ' 0.2 × 14.6 = 1168 and 400 × 0.8 × 14.6 = 4672.
        MicrosoftFlexGrid.set_ColWidth(0, ((MicrosoftFlexGrid.Width * 0.2) * 14.6))
        MicrosoftFlexGrid.set_ColWidth(1, ((MicrosoftFlexGrid.Width * 0.8) * 14.6))
    End Sub

    ''' <summary>
    ''' Refills two combo boxes in parallel from the caller's query: index k of the first holds a
    ''' record's Identification, and index k of the second holds the same record's title, the
    ''' pairing Synchroniser_Listes_Zone_de_Texte_Recouvrements relies on.
    ''' </summary>
    Public Sub Filtere_TABLEAU_Recouvrements_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As ComboBox, ByVal ListeZoneTexteChamps As ComboBox, ByVal RequetteFilter As String)

        ' Cette condition : Connaitre Si la Liste en Parametre est Vide
        Dim i As Integer
        If ListeZoneTexteID_Champs.Items.Count <> 0 Then ' La Liste en Parametre n'est pas Vide
            Dim Initialise_index = 0
            ' Removal runs from the last index down, so each RemoveAt targets an index that still
            ' exists; both lists are trimmed with the same index, so they must hold the same
            ' number of items.
            Initialise_index = ListeZoneTexteID_Champs.Items.Count - 1

            ' Ends once the identifier list is empty; for example 3 items are removed at indexes
            ' 2, 1 and 0.
            While ListeZoneTexteID_Champs.Items.Count - 1 >= 0
                ListeZoneTexteID_Champs.Items.RemoveAt(Initialise_index)
                ListeZoneTexteChamps.Items.RemoveAt(Initialise_index)
                Initialise_index = Initialise_index - 1
            End While
        End If

        ' Ouvrir le Tableau "Recouvrements"
        Ouvrir_Tableau_Recouvrements_Filtrer(RequetteFilter)

        While RecordsetRecouvrementsFiltrer.EOF = False
            ' Incrementer l'index
            i = i + 1

            ' Mettre le Champs du Recouvrement Dans la ZoneListe
            ListeZoneTexteID_Champs.Items.Add(RecordsetRecouvrementsFiltrer.Fields("Identification").Value)
            ' Added right after its Identification, so the two lists stay aligned item for item.
            ListeZoneTexteChamps.Items.Add(RecordsetRecouvrementsFiltrer.Fields("ID_TitrePerceptionEmis").Value)

            RecordsetRecouvrementsFiltrer.MoveNext()
        End While

        'Fermer le Tableau "Recouvrements"
        RecordsetRecouvrementsFiltrer.Close()

    End Sub

    ''' <summary>
    ''' Blanks the detail labels of a form passed as Object; the members are resolved late, at run
    ''' time, so the form must expose these names or the call fails when it runs.
    ''' </summary>
    Public Sub Initialisation_Un_Recouvrement_Selectionner(ByVal FenetreSelectionner As Object)
        FenetreSelectionner.EtiquetteID_TitrePerceptionEmis.Text = ""
        FenetreSelectionner.EtiquetteID_Etablissement.Text = ""
        FenetreSelectionner.EtiquetteID_TitrePerceptionEmis.Text = ""
        FenetreSelectionner.EtiquetteDateRecouvrement.Text = ""
        FenetreSelectionner.EtiquetteMontant.Text = ""
    End Sub

    ''' <summary>
    ''' Autocompletes a title as the user types: it finds the record with the shortest title
    ''' starting with Texte, shows its fields, and selects the part of the text box after the typed
    ''' characters.
    ''' </summary>
    Public Sub Proposer_Un_Recouvrement_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)

        ' No title starts with Texte: the placeholder "00000" is shown and the other labels keep
        ' their previous text.
        If Rechercher_Le_Recouvrement_Court(Texte) = False Then
            Fenetre.EtiquetteID_TitrePerceptionEmis.Text = "00000"
            Exit Sub
        End If

        ' Ouvrir le Tableau "Recouvrements"
        Charger_Un_Recouvrement(TitrePerceptionEmisRecouvrementCourt)

        ' Reads the shared RecouvrementCharger filled by the lookup just above.
        Fenetre.EtiquetteID_TitrePerceptionEmis.Text = RecouvrementCharger.Identification
        Fenetre.EtiquetteID_Etablissement.Text = RecouvrementCharger.ID_Etablissement
        Fenetre.EtiquetteID_TitrePerceptionEmis.Text = RecouvrementCharger.ID_TitrePerceptionEmis
        Fenetre.EtiquetteDateRecouvrement.Text = RecouvrementCharger.DateRecouvrement
        Fenetre.EtiquetteMontant.Text = RecouvrementCharger.Montant

        ' The selection starts right after what was typed and covers the rest; with Texte "TP1"
        ' and box text "TP123", SelectionStart is 3 and SelectionLength is 5 − 3 = 2, which
        ' selects "23".
        Fenetre.ZoneTexteTitrePerceptionEmis.SelectionStart = Len(Texte)
        Fenetre.ZoneTexteTitrePerceptionEmis.SelectionLength = Len(Fenetre.ZoneTexteTitrePerceptionEmis.Text) - Len(Texte)

    End Sub

    ''' <summary>
    ''' Copies the selected index from the title list to the identifier list and shows both selected
    ''' items; this pairing holds only because the two lists were filled in parallel.
    ''' </summary>
    Public Sub Synchroniser_Listes_Zone_de_Texte_Recouvrements(ByVal ListeZoneTexteIDentificateur As ComboBox, ByVal ListeZoneTexteChamp As ComboBox, ByVal EtiquetteIdentification As Label, ByVal EtiquetteChamp As Label)

        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem
    End Sub

    ''' <summary>
    ''' Inserts a new record whose Identification comes from the current row count; any
    ''' Identification in the argument is overwritten, and because the structure is passed ByVal the
    ''' generated key does not reach the caller.
    ''' </summary>
    Public Function Ajouter_Un_Recouvrement(ByVal Le_Recouvrement As Recouvrement) As Boolean
        Dim Index As Long
        ' Ouvrir le Tableau "Recouvrements"
        Ouvrir_Tableau_Recouvrements()

        'Calcul de l'index de l'Enregistrement
        If RecordsetRecouvrements.EOF = False Then
            RecordsetRecouvrements.MoveLast()
            ' With a client cursor RecordCount is the full row count, so 41 existing rows give
            ' Index 42 and the key "00042".
            Index = RecordsetRecouvrements.RecordCount + 1
        Else
            If RecordsetRecouvrements.EOF = True Then
                ' Empty table: the first key is "00001".
                Index = 1
            End If
        End If
        ' The key comes from the row count, not from the highest existing key; 5 rows give
        ' "00006", and counts above 99999 produce keys longer than five digits.
        Le_Recouvrement.Identification = Format(Index, "00000")

        ' Créer Un Nouveau Enregistrement dans Le Tableau "Recouvrements"
        RecordsetRecouvrements.AddNew()

        ' Remplir les champs
        RecordsetRecouvrements.Fields("Identification").Value = Le_Recouvrement.Identification
        RecordsetRecouvrements.Fields("ID_Etablissement").Value = Le_Recouvrement.ID_Etablissement
        RecordsetRecouvrements.Fields("ID_TitrePerceptionEmis").Value = Le_Recouvrement.ID_TitrePerceptionEmis
        RecordsetRecouvrements.Fields("DateRecouvrement").Value = Le_Recouvrement.DateRecouvrement
        RecordsetRecouvrements.Fields("Montant").Value = Le_Recouvrement.Montant

        ' Mise à jour des champs
        RecordsetRecouvrements.Update()

        'Fermer le Tableau "Recouvrements"
        RecordsetRecouvrements.Close()

        ' Returned on every path that reaches this line; a database error surfaces as an
        ' exception, not as False.
        Return True
    End Function

    ''' <summary>
    ''' Rewrites the record matched by Identification with every field of the argument, and returns
    ''' False when no record matches.
    ''' </summary>
    Public Function Modifier_Un_Recouvrement(ByVal Le_Recouvrement As Recouvrement) As Boolean

        ' Ouvrir le Tableau "Recouvrements" sur Identification Recouvrement
        Ouvrir_Recouvrement(Le_Recouvrement.Identification)

        'Vérifier si l'enregistrement existe ou non
        If RecordsetUnRecouvrement.EOF Then
            'Fermer le Tableau "Recouvrements"
            RecordsetUnRecouvrement.Close()
            Return False
        Else
            ' Remplir les champs
            RecordsetUnRecouvrement.Fields("Identification").Value = Le_Recouvrement.Identification
            RecordsetUnRecouvrement.Fields("ID_Etablissement").Value = Le_Recouvrement.ID_Etablissement
            RecordsetUnRecouvrement.Fields("ID_TitrePerceptionEmis").Value = Le_Recouvrement.ID_TitrePerceptionEmis
            RecordsetUnRecouvrement.Fields("DateRecouvrement").Value = Le_Recouvrement.DateRecouvrement
            RecordsetUnRecouvrement.Fields("Montant").Value = Le_Recouvrement.Montant

            ' Mise à jour des champs
            RecordsetUnRecouvrement.Update()
        End If

        'Fermer le Tableau "Recouvrements"
        RecordsetUnRecouvrement.Close()

        ' Reached only after a successful update.
        Return True
    End Function

    ''' <summary>
    ''' Copies one record into the shared RecouvrementCharger, converting the date with CDate and
    ''' the amount with CDbl; when no record matches it returns False and leaves RecouvrementCharger
    ''' untouched.
    ''' </summary>
    Public Function Charger_Un_Recouvrement(ByVal Identification As String) As Boolean

        ' Ouvrir le Tableau "Recouvrements" sur Identification Recouvrement
        Ouvrir_Recouvrement(Identification)

        'Vérifier si l'enregistrement existe ou non
        If RecordsetUnRecouvrement.EOF Then
            'Fermer le Tableau "Recouvrements"
            RecordsetUnRecouvrement.Close()
            Return False
        Else
            ' Remplir les champs
            RecouvrementCharger.Identification = RecordsetUnRecouvrement.Fields("Identification").Value
            RecouvrementCharger.ID_Etablissement = RecordsetUnRecouvrement.Fields("ID_Etablissement").Value
            RecouvrementCharger.ID_TitrePerceptionEmis = RecordsetUnRecouvrement.Fields("ID_TitrePerceptionEmis").Value
            ' CDate and CDbl raise an error on a DBNull value, so the date and amount columns must
            ' be filled for the load to succeed.
            RecouvrementCharger.DateRecouvrement = CDate(RecordsetUnRecouvrement.Fields("DateRecouvrement").Value)
            RecouvrementCharger.Montant = CDbl(RecordsetUnRecouvrement.Fields("Montant").Value)

        End If

        'Fermer le Tableau "Recouvrements"
        RecordsetUnRecouvrement.Close()

        Return True
    End Function

    ''' <summary>
    ''' Copies one record into an edit form's labels and text boxes; with no match it shows "00000"
    ''' as the key and blanks the rest.
    ''' </summary>
    Public Function Charger_Un_Recouvrement_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean

        ' Ouvrir le Tableau "Recouvrements" sur Identification Recouvrement
        Ouvrir_Recouvrement(Identification)

        'Vérifier si l'enregistrement existe ou non
        If RecordsetUnRecouvrement.EOF Then
            ' The placeholder key is the same one Proposer_Un_Recouvrement_Plus_Court shows when
            ' nothing is found.
            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""
            FenetreAjouterModifier.EtiquetteID_TitrePerceptionEmis.Text = ""
            FenetreAjouterModifier.ZoneTexteDateRecouvrement.Text = ""
            FenetreAjouterModifier.ZoneTexteMontant.Text = ""

            'Fermer le Tableau "Recouvrements"
            RecordsetUnRecouvrement.Close()
            Return False
        Else
            ' Remplir les champs
            FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUnRecouvrement.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUnRecouvrement.Fields("ID_Etablissement").Value
            FenetreAjouterModifier.EtiquetteID_TitrePerceptionEmis.Text = RecordsetUnRecouvrement.Fields("ID_TitrePerceptionEmis").Value
            FenetreAjouterModifier.ZoneTexteDateRecouvrement.Text = RecordsetUnRecouvrement.Fields("DateRecouvrement").Value
            FenetreAjouterModifier.ZoneTexteMontant.Text = RecordsetUnRecouvrement.Fields("Montant").Value

            'Fermer le Tableau "Recouvrements"
            RecordsetUnRecouvrement.Close()
            Return True
        End If

    End Function

    ''' <summary>
    ''' Variant of Charger_Un_Recouvrement_A_Modifier that never touches EtiquetteIdentification, so
    ''' it suits a form without that label; apart from that it writes the same members on both
    ''' branches.
    ''' </summary>
    Public Function Charger_Un_Recouvrement_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean

        ' Ouvrir le Tableau "Recouvrements" sur Identification Recouvrement
        Ouvrir_Recouvrement(Identification)

        'Vérifier si l'enregistrement existe ou non
        If RecordsetUnRecouvrement.EOF Then
            FenetreAjouterModifier.EtiquetteID_TitrePerceptionEmis.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""
            FenetreAjouterModifier.EtiquetteID_TitrePerceptionEmis.Text = ""
            FenetreAjouterModifier.ZoneTexteDateRecouvrement.Text = ""
            FenetreAjouterModifier.ZoneTexteMontant.Text = ""

            'Fermer le Tableau "Recouvrements"
            RecordsetUnRecouvrement.Close()
            Return False
        Else
            ' Remplir les champs
            FenetreAjouterModifier.EtiquetteID_TitrePerceptionEmis.Text = RecordsetUnRecouvrement.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUnRecouvrement.Fields("ID_Etablissement").Value
            FenetreAjouterModifier.EtiquetteID_TitrePerceptionEmis.Text = RecordsetUnRecouvrement.Fields("ID_TitrePerceptionEmis").Value
            FenetreAjouterModifier.ZoneTexteDateRecouvrement.Text = RecordsetUnRecouvrement.Fields("DateRecouvrement").Value
            FenetreAjouterModifier.ZoneTexteMontant.Text = RecordsetUnRecouvrement.Fields("Montant").Value

            'Fermer le Tableau "Recouvrements"
            RecordsetUnRecouvrement.Close()
            Return True
        End If

    End Function

    ''' <summary>
    ''' Shows one record read-only on a selection form; a lone "." in every field marks an unknown
    ''' key, unlike the blanks left by Initialisation_Un_Recouvrement_Selectionner.
    ''' </summary>
    Public Function Selection_Un_Recouvrement(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean

        ' Ouvrir le Tableau "Recouvrements" sur Identification Recouvrement
        Ouvrir_Recouvrement(Identification)

        'Vérifier si l'enregistrement existe ou non
        If RecordsetUnRecouvrement.EOF Then
            FenetreSelectionner.EtiquetteIdentification.Text = "."
            FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
            FenetreSelectionner.EtiquetteID_TitrePerceptionEmis.Text = "."
            FenetreSelectionner.EtiquetteDateRecouvrement.Text = "."
            FenetreSelectionner.EtiquetteMontant.Text = "."

            'Fermer le Tableau "Recouvrements"
            RecordsetUnRecouvrement.Close()
            Return False
        Else
            ' Remplir les champs
            FenetreSelectionner.EtiquetteIdentification.Text = RecordsetUnRecouvrement.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUnRecouvrement.Fields("ID_Etablissement").Value
            FenetreSelectionner.EtiquetteID_TitrePerceptionEmis.Text = RecordsetUnRecouvrement.Fields("ID_TitrePerceptionEmis").Value
            FenetreSelectionner.EtiquetteDateRecouvrement.Text = RecordsetUnRecouvrement.Fields("DateRecouvrement").Value
            FenetreSelectionner.EtiquetteMontant.Text = RecordsetUnRecouvrement.Fields("Montant").Value

            'Fermer le Tableau "Recouvrements"
            RecordsetUnRecouvrement.Close()
            Return True
        End If

    End Function

    ''' <summary>
    ''' Selection counterpart of the Mixte loader: it uses the same "." placeholders but never
    ''' touches EtiquetteIdentification.
    ''' </summary>
    Public Function Selection_Un_Recouvrement_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean

        ' Ouvrir le Tableau "Recouvrements" sur Identification Recouvrement
        Ouvrir_Recouvrement(Identification)

        'Vérifier si l'enregistrement existe ou non
        If RecordsetUnRecouvrement.EOF Then
            FenetreSelectionner.EtiquetteID_TitrePerceptionEmis.Text = "."
            FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
            FenetreSelectionner.EtiquetteID_TitrePerceptionEmis.Text = "."
            FenetreSelectionner.EtiquetteDateRecouvrement.Text = "."
            FenetreSelectionner.EtiquetteMontant.Text = "."

            'Fermer le Tableau "Recouvrements"
            RecordsetUnRecouvrement.Close()
            Return False
        Else
            ' Remplir les champs
            FenetreSelectionner.EtiquetteID_TitrePerceptionEmis.Text = RecordsetUnRecouvrement.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUnRecouvrement.Fields("ID_Etablissement").Value
            FenetreSelectionner.EtiquetteID_TitrePerceptionEmis.Text = RecordsetUnRecouvrement.Fields("ID_TitrePerceptionEmis").Value
            FenetreSelectionner.EtiquetteDateRecouvrement.Text = RecordsetUnRecouvrement.Fields("DateRecouvrement").Value
            FenetreSelectionner.EtiquetteMontant.Text = RecordsetUnRecouvrement.Fields("Montant").Value

            'Fermer le Tableau "Recouvrements"
            RecordsetUnRecouvrement.Close()
            Return True
        End If

    End Function

    ''' <summary>
    ''' Among the records whose title starts with the given text, finds the one with the shortest
    ''' title and stores its Identification in TitrePerceptionEmisRecouvrementCourt; when nothing
    ''' starts with the text it returns False and leaves that variable unchanged.
    ''' </summary>
    Public Function Rechercher_Le_Recouvrement_Court(ByVal TexteaChercher As String) As Boolean

        ' The trailing % turns the Like into a prefix match, so "TP1" matches "TP1", "TP12" and
        ' "TP123".
        Dim Requete As String = "Select * From Recouvrements Where ID_TitrePerceptionEmis Like '" & Replace(TexteaChercher, "'", "''") & "%'"

        ' Ouvrir le Tableau "Recouvrements"
        Ouvrir_Tableau_Recouvrements_Filtrer(Requete)
        If RecordsetRecouvrementsFiltrer.EOF Then
            'Fermer le Tableau "Recouvrements"
            RecordsetRecouvrementsFiltrer.Close()
            Return False ' Retour : Vide
        End If

        ' Rechercher la Plus Petit Chaine de Caractere
        Dim Plus_Petite_Longeur As Integer
        Dim Plus_Petite_Longeur_ChaineCaractere As String = ""
        Dim Nombre_caractere As Integer

        While RecordsetRecouvrementsFiltrer.EOF = False
            Nombre_caractere = Len(RecordsetRecouvrementsFiltrer.Fields("ID_TitrePerceptionEmis").Value)

            ' Plus_Petite_Longeur starts at 0, so the first record seeds both the length and the
            ' Identification.
            Select Case Plus_Petite_Longeur
                Case Is <= 0
                    Plus_Petite_Longeur = Nombre_caractere
                    Plus_Petite_Longeur_ChaineCaractere = RecordsetRecouvrementsFiltrer.Fields("Identification").Value
            End Select

            Select Case Nombre_caractere
                Case Is = Plus_Petite_Longeur

                ' Only a strictly shorter title replaces the candidate, so among titles of equal
                ' length the first one returned wins; lengths 5, 3, 3 keep the second record.
                Case Is < Plus_Petite_Longeur
                    Plus_Petite_Longeur_ChaineCaractere = RecordsetRecouvrementsFiltrer.Fields("Identification").Value
                    Plus_Petite_Longeur = Len(RecordsetRecouvrementsFiltrer.Fields("ID_TitrePerceptionEmis").Value)

                Case Is > Plus_Petite_Longeur

            End Select

            RecordsetRecouvrementsFiltrer.MoveNext()
        End While

        'Fermer le Tableau "Recouvrements"
        RecordsetRecouvrementsFiltrer.Close()

        ' Written only after the whole result has been scanned and the recordset closed.
        TitrePerceptionEmisRecouvrementCourt = Plus_Petite_Longeur_ChaineCaractere
        Return True
    End Function

    ''' <summary>
    ''' Total collected on one title; SUM yields Null when the title has no collections, and that
    ''' case is returned as 0.
    ''' </summary>
    Public Function Recouvrement_Un_Titre_de_Perception_Emis(ByVal ID_TitrePerceptionEmis As String) As Double

        Dim Requete As String = "Select SUM(Montant) as TotalRecouvrement From Recouvrements Where ID_TitrePerceptionEmis Like '" & Replace(ID_TitrePerceptionEmis, "'", "''") & "'"

        ' Ouvrir le Tableau "Recouvrements"
        Ouvrir_Tableau_Recouvrements_Filtrer(Requete)

        ' An aggregate query always returns one row, so no EOF check is needed before reading the
        ' field.
        If IsDBNull(RecordsetRecouvrementsFiltrer.Fields("TotalRecouvrement").Value) Then
            Recouvrement_Un_Titre_de_Perception_Emis = 0
        Else
            Recouvrement_Un_Titre_de_Perception_Emis = RecordsetRecouvrementsFiltrer.Fields("TotalRecouvrement").Value
        End If

        'Fermer le Tableau "Recouvrements"
        RecordsetRecouvrementsFiltrer.Close()
    End Function

    ''' <summary>
    ''' Returns True when collections plus reductions on a title cover Montant; Montant 1000 with
    ''' 600 collected and 400 reduced gives 1000 ≥ 1000, so True, while 300 reduced gives a total of
    ''' 900 and False.
    ''' </summary>
    Public Function Etat_Titre_Perception_Emis(ByVal ID_TitrePerceptionEmis As String, ByVal Montant As Double) As Boolean

        Dim Resultat As Boolean = False

        Dim Total As Double

        ' The two totals come from separate queries; the value from
        ' Reduction_Titre_Perception_Emis is added as returned.
        Total = Recouvrement_Un_Titre_de_Perception_Emis(ID_TitrePerceptionEmis) + Reduction_Titre_Perception_Emis(ID_TitrePerceptionEmis)

        If Total >= Montant Then
            Resultat = True
        Else
            Resultat = False
        End If

        Return Resultat
    End Function

    ''' <summary>
    ''' Sum of an establishment's collections dated in the given year, or 0 when there are none.
    ''' </summary>
    Public Function Recouvrement_Etablissement(ByVal ID_Etablissement As String, ByVal AnneExercice As Integer) As Double

        ' Filters on the year alone, so every date from 1 January to 31 December of AnneExercice
        ' counts.
        Dim Requete As String = "Select SUM(Montant) as TotalRecouvrement From Recouvrements Where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' and Year(DateRecouvrement) = '" & AnneExercice & "'"

        ' Ouvrir le Tableau "Recouvrements"
        Ouvrir_Tableau_Recouvrements_Filtrer(Requete)

        If IsDBNull(RecordsetRecouvrementsFiltrer.Fields("TotalRecouvrement").Value) Then
            Recouvrement_Etablissement = 0
        Else
            Recouvrement_Etablissement = RecordsetRecouvrementsFiltrer.Fields("TotalRecouvrement").Value
        End If

        'Fermer le Tableau "Recouvrements"
        RecordsetRecouvrementsFiltrer.Close()

    End Function

    ''' <summary>
    ''' Same sum restricted to years before AnneExercice, that is, everything collected in earlier
    ''' exercises.
    ''' </summary>
    Public Function Ancien_Recouvrement_Etablissement(ByVal ID_Etablissement As String, ByVal AnneExercice As Integer) As Double

        ' The comparison is strict, so the AnneExercice year itself is excluded, and this sum and
        ' Recouvrement_Etablissement never count the same record.
        Dim Requete As String = "Select SUM(Montant) as TotalRecouvrement From Recouvrements Where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' and Year(DateRecouvrement) < '" & AnneExercice & "'"

        ' Ouvrir le Tableau "Recouvrements"
        Ouvrir_Tableau_Recouvrements_Filtrer(Requete)

        If IsDBNull(RecordsetRecouvrementsFiltrer.Fields("TotalRecouvrement").Value) Then
            Ancien_Recouvrement_Etablissement = 0
        Else
            Ancien_Recouvrement_Etablissement = RecordsetRecouvrementsFiltrer.Fields("TotalRecouvrement").Value
        End If

        'Fermer le Tableau "Recouvrements"
        RecordsetRecouvrementsFiltrer.Close()

    End Function

    ''' <summary>
    ''' Splits an establishment's collections into three totals stored in the shared
    ''' RecouvrementGestion: Gestion for the current year up to DateGestion, Reliquat for earlier
    ''' years, and Instanse for later years.
    ''' </summary>
    Public Sub Recouvrements_Gestion_Etablissement(ByVal ID_Etablissement As String, ByVal DateGestion As Date)

        Dim Requete As String

        ' Between includes both ends, and the # delimiters form date literals; the escaped slashes
        ' in "yyyy\/MM\/dd" keep a literal / whatever the local date separator is, so 15 March of
        ' year N gives #N/01/01 # to #N/03/15#.
        Requete = "Select SUM(Montant) as TotalRecouvrement From Recouvrements Where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' and DateRecouvrement Between #" & Year(DateGestion) & "/01/01 # and #" & Format(DateGestion, "yyyy\/MM\/dd") & "#"

        ' Ouvrir le Tableau "Recouvrements"
        Ouvrir_Tableau_Recouvrements_Filtrer(Requete)

        ' A Null SUM means no matching collections and is stored as 0, so the report never
        ' receives Null.
        If IsDBNull(RecordsetRecouvrementsFiltrer.Fields("TotalRecouvrement").Value) Then
            RecouvrementGestion.Gestion = 0
        Else
            RecouvrementGestion.Gestion = RecordsetRecouvrementsFiltrer.Fields("TotalRecouvrement").Value
        End If
        'Fermer le Tableau "Recouvrements"
        RecordsetRecouvrementsFiltrer.Close()

        ' Earlier years only; records dated after DateGestion within its own year fall into none
        ' of the three totals.
        Requete = "Select SUM(Montant) as TotalRecouvrement From Recouvrements Where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' and Year(DateRecouvrement) < '" & Year(DateGestion) & "'"

        ' Ouvrir le Tableau "Recouvrements"
        Ouvrir_Tableau_Recouvrements_Filtrer(Requete)

        If IsDBNull(RecordsetRecouvrementsFiltrer.Fields("TotalRecouvrement").Value) Then
            RecouvrementGestion.Reliquat = 0
        Else
            RecouvrementGestion.Reliquat = RecordsetRecouvrementsFiltrer.Fields("TotalRecouvrement").Value
        End If
        'Fermer le Tableau "Recouvrements"
        RecordsetRecouvrementsFiltrer.Close()

        ' Later years, the counterpart of the previous query, with the same Null-to-zero handling.
        Requete = "Select SUM(Montant) as TotalRecouvrement From Recouvrements Where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' and Year(DateRecouvrement) > '" & Year(DateGestion) & "'"

        ' Ouvrir le Tableau "Recouvrements"
        Ouvrir_Tableau_Recouvrements_Filtrer(Requete)

        If IsDBNull(RecordsetRecouvrementsFiltrer.Fields("TotalRecouvrement").Value) Then
            RecouvrementGestion.Instanse = 0
        Else
            RecouvrementGestion.Instanse = RecordsetRecouvrementsFiltrer.Fields("TotalRecouvrement").Value
        End If
        'Fermer le Tableau "Recouvrements"
        RecordsetRecouvrementsFiltrer.Close()

    End Sub

End Module
