' Reads and writes budget mandate rows in the Mondats_Budgetaires table through ADODB recordsets,
' and shows them on flex grids, combo boxes and the labels of late-bound windows. Every query
' passes through one of three openers, each storing a new recordset in a module-level field.
' Callers read that field and close it. Routines that open the same field must not be nested,
' because each open replaces the recordset the outer routine is still reading. Two module-level
' fields hold results for callers: the last loaded mandate and the three per-establishment totals.
Imports ADODB
Imports AxMSFlexGridLib

Module Operations_Sur_Tableau_Mondats_Budgetaires
#Region "Variables public Du toutes les operation sur le tableau mondat"
    ''' <summary>
    ''' In-memory copy of one row. The field names match the table's column names, and every add,
    ''' edit and load copies the five values one for one.
    ''' </summary>
    Public Structure MondatBudgetaire

        Dim Identification As String
        Dim ID_Etablissement As String
        Dim Numero As Integer
        Dim DateMondat As Date
        Dim MontantBrut As Double

    End Structure
    ''' <summary>
    ''' Filled only by Charger_Un_Mondat_Budgetaire on a hit. On a miss it keeps the previous
    ''' mandate's values, so callers must check that function's Boolean before reading it.
    ''' </summary>
    Public MondatBudgetaireCharger As MondatBudgetaire
    ''' <summary>
    ''' Set by Rechercher_Le_Mondat_Budgetaire_Court from a five-digit Identification string, which
    ''' VB converts to Integer (e.g. "00042" becomes 42). Proposer_Un_Mondat_Budgetaire_Plus_Court
    ''' formats it back with "00000" to load the row.
    ''' </summary>
    Public NumeroMondatBudgetaireCourt As Integer
    ''' <summary>
    ''' Full-table recordset, used by Ajouter_Un_Mondat_Budgetaire.
    ''' </summary>
    Public RecordsetMondatsBudgetaires As Recordset
    Public RecordsetMondatsBudgetairesFiltrer As Recordset
    ''' <summary>
    ''' Single-mandate recordset, replaced on every Ouvrir_Mondat_Budgetaire call.
    ''' </summary>
    Public RecordsetUnMondatBudgetaire As Recordset
#End Region
#Region "Variables public Mondat gestion instance Reliquat"
    ''' <summary>
    ''' Three sums of MontantBrut for one establishment, split by year relative to a management
    ''' date; Mondats_Gestion_Etablissement fills them.
    ''' </summary>
    Public Structure MontantsGestion
        Dim Reliquat As Double
        Dim Instanse As Double
        Dim Gestion As Double
    End Structure
    Public MondatGestion As MontantsGestion
#End Region
#Region "Fonctions public Sur Le Tableau Mondats"
    ''' <summary>
    ''' Opens the whole table with a client-side cursor and optimistic locking, using the shared
    ''' connection string ChaineDeConnexion. The client cursor gives an accurate RecordCount, and
    ''' the lock type allows AddNew and Update.
    ''' </summary>
    Public Sub Ouvrir_Tableau_Mondats_Budgetaires()

        Dim RequetteMondatsBudgetaires As String = "Select * From Mondats_Budgetaires"
        RecordsetMondatsBudgetaires = New Recordset
        With RecordsetMondatsBudgetaires
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(RequetteMondatsBudgetaires)
        End With
    End Sub
    ''' <summary>
    ''' Same cursor settings as the full-table opener, but runs any SQL text the caller builds,
    ''' including the aggregate SUM queries below. The caller must close
    ''' RecordsetMondatsBudgetairesFiltrer.
    ''' </summary>
    Public Sub Ouvrir_Tableau_Mondats_Budgetaires_Filtrer(ByVal RequetteFilter As String)

        RecordsetMondatsBudgetairesFiltrer = New Recordset
        With RecordsetMondatsBudgetairesFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(RequetteFilter)
        End With

    End Sub
    ''' <summary>
    ''' Opens the rows whose Identification matches the argument. The recordset stays editable, so
    ''' Modifier and Supprimer can update the row in place.
    ''' </summary>
    Public Sub Ouvrir_Mondat_Budgetaire(ByVal Identification As String)

        ' Single quotes are doubled so the value stays inside the quoted literal. With no % in the
        ' pattern, Like matches only the exact text, apart from any wildcard characters the value
        ' itself contains.
        Dim Requette_Mondat_Budgetaire As String = "Select * From Mondats_Budgetaires WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"
        RecordsetUnMondatBudgetaire = New Recordset
        With RecordsetUnMondatBudgetaire
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(Requette_Mondat_Budgetaire)
        End With
    End Sub
    ''' <summary>
    ''' Fills data rows 1 to n of a grid already laid out by
    ''' Redimonsionner_Grid_Pour_Tableau_Mondats_Budgetaires. Row 0 keeps its headers, and columns 0
    ''' to 4 follow the field order of the structure.
    ''' </summary>
    Public Sub Afficher_Tableau_Mondats_Budgetaires_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGrid)

        Dim I As Integer

        Ouvrir_Tableau_Mondats_Budgetaires_Filtrer(RequetteFilter)
        If RecordsetMondatsBudgetairesFiltrer.EOF Then
            ' No match leaves only the header row, which drops rows left from an earlier fill.
            MicrosoftFlexGrid.Rows = 1
        Else
            Do While Not RecordsetMondatsBudgetairesFiltrer.EOF
                I = I + 1
                ' Growing Rows one record at a time keeps it equal to count + 1. For example,
                ' three records end with Rows = 4.
                MicrosoftFlexGrid.Rows = I + 1
                MicrosoftFlexGrid.set_TextMatrix(I, 0, RecordsetMondatsBudgetairesFiltrer.Fields("Identification").Value)
                MicrosoftFlexGrid.set_TextMatrix(I, 1, RecordsetMondatsBudgetairesFiltrer.Fields("ID_Etablissement").Value)
                MicrosoftFlexGrid.set_TextMatrix(I, 2, RecordsetMondatsBudgetairesFiltrer.Fields("Numero").Value)
                MicrosoftFlexGrid.set_TextMatrix(I, 3, RecordsetMondatsBudgetairesFiltrer.Fields("DateMondat").Value)
                MicrosoftFlexGrid.set_TextMatrix(I, 4, RecordsetMondatsBudgetairesFiltrer.Fields("MontantBrut").Value)

                RecordsetMondatsBudgetairesFiltrer.MoveNext()
            Loop
        End If
        RecordsetMondatsBudgetairesFiltrer.Close()
    End Sub
    ''' <summary>
    ''' Writes one mandate into column 1 of the five-row property layout set by
    ''' Redimonsionner_Grid_Proprieter_Tableau_Mondats_Budgetaires. If several rows match, each
    ''' overwrites the same cells and the last one stays.
    ''' </summary>
    Public Sub Afficher_Detail_Mondat_Budgetaire_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGrid)
        Dim I As Integer


        Ouvrir_Mondat_Budgetaire(Identification)
        ' On a miss the value column is blanked, so values from the previously shown mandate are
        ' not left on screen.
        If RecordsetUnMondatBudgetaire.EOF Then
            MicrosoftFlexGrid.set_TextMatrix(0, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(1, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(2, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(3, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(4, 1, "")
        Else
            Do While Not RecordsetUnMondatBudgetaire.EOF

                I = I + 1
                ' Makes sure rows 0 to 4 exist before writing to them, without shrinking a grid
                ' that already has more rows.
                MicrosoftFlexGrid.Rows = Math.Max(MicrosoftFlexGrid.Rows, 5)
                MicrosoftFlexGrid.set_TextMatrix(0, 1, RecordsetUnMondatBudgetaire.Fields("Identification").Value)
                MicrosoftFlexGrid.set_TextMatrix(1, 1, RecordsetUnMondatBudgetaire.Fields("ID_Etablissement").Value)
                MicrosoftFlexGrid.set_TextMatrix(2, 1, RecordsetUnMondatBudgetaire.Fields("Numero").Value)
                MicrosoftFlexGrid.set_TextMatrix(3, 1, RecordsetUnMondatBudgetaire.Fields("DateMondat").Value)
                MicrosoftFlexGrid.set_TextMatrix(4, 1, RecordsetUnMondatBudgetaire.Fields("MontantBrut").Value)
                RecordsetUnMondatBudgetaire.MoveNext()
            Loop
        End If

        RecordsetUnMondatBudgetaire.Close()

    End Sub
    ''' <summary>
    ''' Sets the list layout: headers in row 0, and columns 0 and 1 get width 0. They are hidden but
    ''' still hold their values for get_TextMatrix, e.g. the Identification that
    ''' Replace_Identificateur_Mondat_Budgetaire_Sur_Grid reads back.
    ''' </summary>
    Public Sub Redimonsionner_Grid_Pour_Tableau_Mondats_Budgetaires(ByVal MicrosoftFlexGrid As AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 5
        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(0, 1, "ID_Etablissement:")
        MicrosoftFlexGrid.set_TextMatrix(0, 2, "Numero:")
        MicrosoftFlexGrid.set_TextMatrix(0, 3, "Date mondat:")
        MicrosoftFlexGrid.set_TextMatrix(0, 4, "Montant brut:")
        MicrosoftFlexGrid.set_ColWidth(0, MicrosoftFlexGrid.Width * 0 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(1, MicrosoftFlexGrid.Width * 0 / 100 * 14.3)
        ' The visible columns share the width in the ratio 20:40:40, all with the same 14.6
        ' factor.
        MicrosoftFlexGrid.set_ColWidth(2, MicrosoftFlexGrid.Width * 20 / 100 * 14.6)
        MicrosoftFlexGrid.set_ColWidth(3, MicrosoftFlexGrid.Width * 40 / 100 * 14.6)
        MicrosoftFlexGrid.set_ColWidth(4, MicrosoftFlexGrid.Width * 40 / 100 * 14.6)

    End Sub


    ''' <summary>
    ''' Replaces each Identification in the chosen column of rows 1 to Rows-1 with
    ''' "Numero_DateMondat" of the matching mandate. Cells with no match keep their text. Each
    ''' lookup reopens RecordsetUnMondatBudgetaire through Charger_Un_Mondat_Budgetaire.
    ''' </summary>
    Public Sub Replace_Identificateur_Mondat_Budgetaire_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGrid, ByVal IndexColone As Integer)
        Dim I As Integer
        Dim Verifier As Boolean
        Dim Trouver As Boolean = True

        If MicrosoftFlexGrid.Rows > 1 Then

            Do Until Verifier = True

                I = I + 1
                Select Case Charger_Un_Mondat_Budgetaire(MicrosoftFlexGrid.get_TextMatrix(I, IndexColone))
                    Case False
                        Verifier = False
                    ' The expression Trouver = True evaluates to True, so this branch runs exactly
                    ' when the load succeeded and MondatBudgetaireCharger holds the found row.
                    Case Trouver = True

                        MicrosoftFlexGrid.set_TextMatrix(I, IndexColone, MondatBudgetaireCharger.Numero & "_" & MondatBudgetaireCharger.DateMondat)

                End Select
                If I + 1 = MicrosoftFlexGrid.Rows Then
                    Verifier = True
                Else
                    Verifier = False
                End If
            Loop
        End If

    End Sub
    ''' <summary>
    ''' Property layout: five rows of labels in column 0 and values in column 1, which is the shape
    ''' Afficher_Detail_Mondat_Budgetaire_Sur_Grid writes into.
    ''' </summary>
    Public Sub Redimonsionner_Grid_Proprieter_Tableau_Mondats_Budgetaires(ByVal MicrosoftFlexGrid As AxMSFlexGrid)

        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 5
        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(1, 0, "ID_Etablissement:")
        MicrosoftFlexGrid.set_TextMatrix(2, 0, "Numero:")
        MicrosoftFlexGrid.set_TextMatrix(3, 0, "Date mondat:")
        MicrosoftFlexGrid.set_TextMatrix(4, 0, "Montant brut:")

        ' Widths in the ratio 20:80 of the grid width.
        MicrosoftFlexGrid.set_ColWidth(0, MicrosoftFlexGrid.Width * 0.2 * 14.6)
        MicrosoftFlexGrid.set_ColWidth(1, MicrosoftFlexGrid.Width * 0.8 * 14.6)

    End Sub

    ''' <summary>
    ''' Refills two parallel combo boxes from a query: Identifications in the first, Numeros in the
    ''' second, index for index. Synchroniser_Listes_Zone_de_Texte_Mondats_Budgetaires relies on
    ''' this to match the two selections.
    ''' </summary>
    Public Sub Filtere_TABLEAU_Mondats_Budgetaires_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As ComboBox, ByVal ListeZoneTexteChamps As ComboBox, ByVal RequetteFilter As String)

        Dim I As Integer
        Dim A As Integer

        Dim AbandonnerEPP As Boolean

        If ListeZoneTexteID_Champs.Items.Count = 0 Then
        Else
            I = Nothing
            ' Removes items from the last index down to 0 in both lists. The loop uses the first
            ' list's count, so both lists must hold the same number of items when this runs.
            I = ListeZoneTexteID_Champs.Items.Count - 1
            Do Until AbandonnerEPP = True
                ListeZoneTexteID_Champs.Items.RemoveAt(I)
                ListeZoneTexteChamps.Items.RemoveAt(I)
                I = I - 1
                If I < 0 Then
                    AbandonnerEPP = True
                Else
                    AbandonnerEPP = False
                End If
            Loop

        End If
        Ouvrir_Tableau_Mondats_Budgetaires_Filtrer(RequetteFilter)
        If RecordsetMondatsBudgetairesFiltrer.EOF Then
        Else
            Do While Not RecordsetMondatsBudgetairesFiltrer.EOF
                ' Each record adds one item to each list, which keeps index i in both boxes on the
                ' same row.
                A = A + 1
                ' Ajouter l'identification et le numero correspondant à la liste zone de texte.
                ListeZoneTexteID_Champs.Items.Add(RecordsetMondatsBudgetairesFiltrer.Fields("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetMondatsBudgetairesFiltrer.Fields("Numero").Value)
                RecordsetMondatsBudgetairesFiltrer.MoveNext()
            Loop
        End If
        RecordsetMondatsBudgetairesFiltrer.Close()

    End Sub
    ''' <summary>
    ''' Late-bound: the window's label controls are resolved by name at run time, so any window
    ''' passed in must have all five of them.
    ''' </summary>
    Public Sub Initialisation_Un_Mondat_Budgetaire_Selectionner(ByVal FenetreSelectionner As Object)
        FenetreSelectionner.EtiquetteID_Numero.Text = ""
        FenetreSelectionner.EtiquetteID_Etablissement.Text = ""
        FenetreSelectionner.EtiquetteNumero.Text = ""
        FenetreSelectionner.EtiquetteDateMondat.Text = ""
        FenetreSelectionner.EtiquetteMontantBrut.Text = ""
    End Sub
    ''' <summary>
    ''' Autocompletes the number being typed. It finds the shortest Numero that starts with Texte,
    ''' shows that mandate, then selects the completed tail so the next keystroke replaces it.
    ''' </summary>
    Public Sub Proposer_Un_Mondat_Budgetaire_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)

        Dim TrouverNumero As Boolean
        TrouverNumero = Rechercher_Le_Mondat_Budgetaire_Court(Texte)

        If TrouverNumero = False Then

            ' No number starts with the text: only the identification label is reset, and the
            ' other fields keep what they showed.
            Fenetre.EtiquetteID_Numero.Text = "00000"
        Else

            ' Turns the Integer found by the search back into the five-digit Identification, e.g.
            ' 42 becomes "00042", and loads that row into MondatBudgetaireCharger.
            Charger_Un_Mondat_Budgetaire(Format(NumeroMondatBudgetaireCourt, "00000"))

            Fenetre.EtiquetteID_Numero.Text = MondatBudgetaireCharger.Identification
            Fenetre.EtiquetteID_Etablissement.Text = MondatBudgetaireCharger.ID_Etablissement
            Fenetre.ZoneTexteNumero.Text = MondatBudgetaireCharger.Numero
            Fenetre.EtiquetteDateMondat.Text = MondatBudgetaireCharger.DateMondat
            Fenetre.EtiquetteMontantBrut.Text = MondatBudgetaireCharger.MontantBrut


            ' For example, Texte "12" completed to "1203" sets SelectionStart 2 and
            ' SelectionLength 2, which highlights "03".
            Fenetre.ZoneTexteNumero.SelectionStart = Len(Texte)
            Fenetre.ZoneTexteNumero.SelectionLength = Len(Fenetre.ZoneTexteNumero.Text) - Len(Texte)
        End If
    End Sub
    ''' <summary>
    ''' Copies the selected index from the value list to the identifier list, then shows both
    ''' selected items in the labels. It depends on the parallel order built by
    ''' Filtere_TABLEAU_Mondats_Budgetaires_Sur_Liste_Zone_Texte.
    ''' </summary>
    Public Sub Synchroniser_Listes_Zone_de_Texte_Mondats_Budgetaires(ByVal ListeZoneTexteIDentificateur As ComboBox, ByVal ListeZoneTexteChamp As ComboBox, ByVal EtiquetteIdentification As Label, ByVal EtiquetteChamp As Label)

        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem

    End Sub

    ''' <summary>
    ''' Inserts a mandate under a new Identification and always returns True. The passed structure
    ''' is a ByVal copy, so the caller does not see the number assigned here.
    ''' </summary>
    Public Function Ajouter_Un_Mondat_Budgetaire(ByVal Le_MondatBudgetaire As MondatBudgetaire) As Boolean

        Dim NumeroCompteur As Long

        Ouvrir_Tableau_Mondats_Budgetaires()
        If RecordsetMondatsBudgetaires.EOF Then
            NumeroCompteur = 1
        Else

            ' Moving to the last record before reading RecordCount makes the count complete.
            RecordsetMondatsBudgetaires.MoveLast()
            NumeroCompteur = RecordsetMondatsBudgetaires.RecordCount + 1
        End If
        ' New identification = row count + 1, zero-padded. For example, 41 rows give "00042" and
        ' an empty table gives "00001". Supprimer_Mondat_Budgetaire keeps rows in the table, so it
        ' does not lower this count.
        Le_MondatBudgetaire.Identification = Format(NumeroCompteur, "00000")
        With RecordsetMondatsBudgetaires
            .AddNew()

            .Fields("Identification").Value = Le_MondatBudgetaire.Identification
            .Fields("ID_Etablissement").Value = Le_MondatBudgetaire.ID_Etablissement
            .Fields("Numero").Value = Le_MondatBudgetaire.Numero
            .Fields("DateMondat").Value = Le_MondatBudgetaire.DateMondat
            .Fields("MontantBrut").Value = Le_MondatBudgetaire.MontantBrut

            .Update()
        End With
        RecordsetMondatsBudgetaires.Close()
        Return True

    End Function
    ''' <summary>
    ''' Overwrites all five columns of the row found by Identification; the Identification is
    ''' written back unchanged. Returns False and writes nothing when no row matches. The recordset
    ''' is closed on both paths.
    ''' </summary>
    Public Function Modifier_Un_Mondat_Budgetaire(ByVal Le_MondatBudgetaire As MondatBudgetaire) As Boolean

        Ouvrir_Mondat_Budgetaire(Le_MondatBudgetaire.Identification)
        If RecordsetUnMondatBudgetaire.EOF Then
            Modifier_Un_Mondat_Budgetaire = False
        Else
            With RecordsetUnMondatBudgetaire
                .Fields("Identification").Value = Le_MondatBudgetaire.Identification
                .Fields("ID_Etablissement").Value = Le_MondatBudgetaire.ID_Etablissement
                .Fields("Numero").Value = Le_MondatBudgetaire.Numero
                .Fields("DateMondat").Value = Le_MondatBudgetaire.DateMondat
                .Fields("MontantBrut").Value = Le_MondatBudgetaire.MontantBrut
                .Update()
            End With
            Modifier_Un_Mondat_Budgetaire = True
        End If

        RecordsetUnMondatBudgetaire.Close()

    End Function
    ''' <summary>
    ''' Loads the row into MondatBudgetaireCharger and returns whether it existed, closing the
    ''' recordset either way.
    ''' </summary>
    Public Function Charger_Un_Mondat_Budgetaire(ByVal Identification As String) As Boolean

        Ouvrir_Mondat_Budgetaire(Identification)
        If RecordsetUnMondatBudgetaire.EOF Then
            Charger_Un_Mondat_Budgetaire = False
        Else

            MondatBudgetaireCharger.Identification = RecordsetUnMondatBudgetaire.Fields("Identification").Value
            MondatBudgetaireCharger.ID_Etablissement = RecordsetUnMondatBudgetaire.Fields("ID_Etablissement").Value
            MondatBudgetaireCharger.Numero = RecordsetUnMondatBudgetaire.Fields("Numero").Value
            MondatBudgetaireCharger.DateMondat = RecordsetUnMondatBudgetaire.Fields("DateMondat").Value
            MondatBudgetaireCharger.MontantBrut = RecordsetUnMondatBudgetaire.Fields("MontantBrut").Value

            Charger_Un_Mondat_Budgetaire = True
        End If

        RecordsetUnMondatBudgetaire.Close()

    End Function
    ''' <summary>
    ''' Fills an add/edit window from the row. On a miss it shows "00000" and "." placeholders with
    ''' empty boxes, which readies the window for a new entry. Returns whether the row existed.
    ''' </summary>
    Public Function Charger_Un_Mondat_Budgetaire_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean

        Ouvrir_Mondat_Budgetaire(Identification)
        If RecordsetUnMondatBudgetaire.EOF Then
            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = "."
            FenetreAjouterModifier.ZoneTexteNumero.Text = ""
            FenetreAjouterModifier.ZoneTexteDateMondat.Text = ""
            FenetreAjouterModifier.ZoneTexteMontantBrut.Text = ""
            RecordsetUnMondatBudgetaire.Close()
            Return False
        Else
            FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUnMondatBudgetaire.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUnMondatBudgetaire.Fields("ID_Etablissement").Value
            FenetreAjouterModifier.ZoneTexteNumero.Text = RecordsetUnMondatBudgetaire.Fields("Numero").Value
            FenetreAjouterModifier.ZoneTexteDateMondat.Text = RecordsetUnMondatBudgetaire.Fields("DateMondat").Value
            FenetreAjouterModifier.ZoneTexteMontantBrut.Text = RecordsetUnMondatBudgetaire.Fields("MontantBrut").Value
            RecordsetUnMondatBudgetaire.Close()
            Return True

        End If

    End Function
    ''' <summary>
    ''' Same as Charger_Un_Mondat_Budgetaire_A_Modifier, for windows whose identification label is
    ''' named EtiquetteID_Numero, and with an empty establishment placeholder instead of ".".
    ''' </summary>
    Public Function Charger_Un_Mondat_Budgetaire_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean

        Ouvrir_Mondat_Budgetaire(Identification)
        If RecordsetUnMondatBudgetaire.EOF Then
            FenetreAjouterModifier.EtiquetteID_Numero.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""
            FenetreAjouterModifier.ZoneTexteNumero.Text = ""
            FenetreAjouterModifier.ZoneTexteDateMondat.Text = ""
            FenetreAjouterModifier.ZoneTexteMontantBrut.Text = ""
            RecordsetUnMondatBudgetaire.Close()
            Return False
        Else
            FenetreAjouterModifier.EtiquetteID_Numero.Text = RecordsetUnMondatBudgetaire.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUnMondatBudgetaire.Fields("ID_Etablissement").Value
            FenetreAjouterModifier.ZoneTexteNumero.Text = RecordsetUnMondatBudgetaire.Fields("Numero").Value
            FenetreAjouterModifier.ZoneTexteDateMondat.Text = RecordsetUnMondatBudgetaire.Fields("DateMondat").Value
            FenetreAjouterModifier.ZoneTexteMontantBrut.Text = RecordsetUnMondatBudgetaire.Fields("MontantBrut").Value
            RecordsetUnMondatBudgetaire.Close()
            Return True

        End If

    End Function
    ''' <summary>
    ''' Read-only display of one mandate in a selection window; "." in every label marks a miss.
    ''' </summary>
    Public Function Selection_Un_Mondat_Budgetaire(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean

        Ouvrir_Mondat_Budgetaire(Identification)
        If RecordsetUnMondatBudgetaire.EOF Then

            FenetreSelectionner.EtiquetteID_Numero.Text = "."
            FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
            FenetreSelectionner.EtiquetteNumero.Text = "."
            FenetreSelectionner.EtiquetteDateMondat.Text = "."
            FenetreSelectionner.EtiquetteMontantBrut.Text = "."

            RecordsetUnMondatBudgetaire.Close()
            Return False
        Else
            FenetreSelectionner.EtiquetteID_Numero.Text = RecordsetUnMondatBudgetaire.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUnMondatBudgetaire.Fields("ID_Etablissement").Value
            FenetreSelectionner.EtiquetteNumero.Text = RecordsetUnMondatBudgetaire.Fields("Numero").Value
            FenetreSelectionner.EtiquetteDateMondat.Text = RecordsetUnMondatBudgetaire.Fields("DateMondat").Value
            FenetreSelectionner.EtiquetteMontantBrut.Text = RecordsetUnMondatBudgetaire.Fields("MontantBrut").Value
            RecordsetUnMondatBudgetaire.Close()
            Return True

        End If
    End Function
    ''' <summary>
    ''' Variant for windows that use EtiquetteID_Mondat, and that show the amount after passing it
    ''' through Chaine_Montant.
    ''' </summary>
    Public Function Selection_Un_Mondat_Budgetaire_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean

        Ouvrir_Mondat_Budgetaire(Identification)
        If RecordsetUnMondatBudgetaire.EOF Then

            FenetreSelectionner.EtiquetteID_Mondat.Text = "."
            FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
            FenetreSelectionner.EtiquetteNumero.Text = "."
            ' On a miss the date label shows today's date instead of the "." used for the other
            ' labels.
            FenetreSelectionner.EtiquetteDateMondat.Text = Date.Today
            FenetreSelectionner.EtiquetteMontantBrut.Text = "."

            RecordsetUnMondatBudgetaire.Close()
            Return False
        Else
            FenetreSelectionner.EtiquetteID_Mondat.Text = RecordsetUnMondatBudgetaire.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUnMondatBudgetaire.Fields("ID_Etablissement").Value
            FenetreSelectionner.EtiquetteNumero.Text = RecordsetUnMondatBudgetaire.Fields("Numero").Value
            FenetreSelectionner.EtiquetteDateMondat.Text = RecordsetUnMondatBudgetaire.Fields("DateMondat").Value
            FenetreSelectionner.EtiquetteMontantBrut.Text = Chaine_Montant(RecordsetUnMondatBudgetaire.Fields("MontantBrut").Value)
            RecordsetUnMondatBudgetaire.Close()
            Return True

        End If
    End Function
    ''' <summary>
    ''' Among mandates whose Numero starts with the text, keeps the Identification of the one with
    ''' the shortest Numero by Len. On a tie the first record read wins, because only a strictly
    ''' shorter length replaces it. Returns False when nothing starts with the text.
    ''' </summary>
    Public Function Rechercher_Le_Mondat_Budgetaire_Court(ByVal TexteaChercher As String) As Boolean


        Dim Requette As String

        ' The trailing % turns the typed text into a prefix match.
        Requette = "Select * From Mondats_Budgetaires Where Numero Like '" & Replace(TexteaChercher, "'", "''") & "%'"
        Ouvrir_Tableau_Mondats_Budgetaires_Filtrer(Requette)
        If RecordsetMondatsBudgetairesFiltrer.EOF Then
            Rechercher_Le_Mondat_Budgetaire_Court = False
        Else

            Dim En_Cour_Numero_Court As String
            Dim I As Integer

            Dim Numero_Caractere As Integer

            En_Cour_Numero_Court = ""

            Do Until RecordsetMondatsBudgetairesFiltrer.EOF
                Numero_Caractere = Len(RecordsetMondatsBudgetairesFiltrer.Fields("Numero").Value)
                Select Case I
                    Case Is <= 0
                        I = Numero_Caractere
                        En_Cour_Numero_Court = RecordsetMondatsBudgetairesFiltrer.Fields("Identification").Value

                End Select
                ' Equal or longer lengths leave the candidate unchanged; only a shorter one
                ' replaces it. For example, lengths 4, 3, 3 keep the second record.
                Select Case Numero_Caractere
                    Case I
                    Case Is < I
                        En_Cour_Numero_Court = RecordsetMondatsBudgetairesFiltrer.Fields("Identification").Value
                        I = Len(RecordsetMondatsBudgetairesFiltrer.Fields("Numero").Value)
                    Case Is > I
                End Select

                RecordsetMondatsBudgetairesFiltrer.MoveNext()
            Loop
            ' The Identification string is converted to the Integer field here, so any leading
            ' zeros are dropped.
            NumeroMondatBudgetaireCourt = En_Cour_Numero_Court
            Rechercher_Le_Mondat_Budgetaire_Court = True
        End If
        RecordsetMondatsBudgetairesFiltrer.Close()
    End Function
    ''' <summary>
    ''' Total gross amount of one establishment's mandates dated in the given year.
    ''' </summary>
    Public Function Mondats_Etablissement(ByVal ID_Etablissement As String, ByVal AnneExercice As Integer) As Double

        Dim MondantsEtablissement As Double = 0

        Dim Requette As String
        ' SUM returns one row even when nothing matches, so EOF is never tested; the empty case
        ' shows up as a Null total instead.
        Requette = "Select SUM(MontantBrut) as TotalMondats From Mondats_Budgetaires Where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' and Year(DateMondat) = '" & AnneExercice & "'"
        Ouvrir_Tableau_Mondats_Budgetaires_Filtrer(Requette)
        ' A Null total means no mandate matched, and it is reported as 0.
        If IsDBNull(RecordsetMondatsBudgetairesFiltrer.Fields("TotalMondats").Value) Then
            MondantsEtablissement = 0
        Else
            MondantsEtablissement = RecordsetMondatsBudgetairesFiltrer.Fields("TotalMondats").Value
        End If
        RecordsetMondatsBudgetairesFiltrer.Close()

        Return MondantsEtablissement
    End Function
    ''' <summary>
    ''' Same total, but over all years strictly before the given year.
    ''' </summary>
    Public Function Ancien_Mondats_Etablissement(ByVal ID_Etablissement As String, ByVal AnneExercice As Integer) As Double


        Dim MondantsAncienEtablissement As Double = 0
        Dim Requette As String

        Requette = "Select SUM(MontantBrut) as TotalMondats From Mondats_Budgetaires Where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' and Year(DateMondat) < '" & AnneExercice & "'"
        Ouvrir_Tableau_Mondats_Budgetaires_Filtrer(Requette)
        If IsDBNull(RecordsetMondatsBudgetairesFiltrer.Fields("TotalMondats").Value) Then
            MondantsAncienEtablissement = 0
        Else
            MondantsAncienEtablissement = RecordsetMondatsBudgetairesFiltrer.Fields("TotalMondats").Value
        End If
        RecordsetMondatsBudgetairesFiltrer.Close()
        Return MondantsAncienEtablissement


    End Function
    ''' <summary>
    ''' Marks a mandate as removed by prefixing "A" to its ID_Etablissement instead of deleting the
    ''' row. Establishment queries that match the exact ID then skip it. Each further call adds
    ''' another "A". Returns False when no row matches.
    ''' </summary>
    Public Function Supprimer_Mondat_Budgetaire(ByVal Id_Mondat As String) As Boolean
        Ouvrir_Mondat_Budgetaire(Id_Mondat)
        If RecordsetUnMondatBudgetaire.EOF Then
            Supprimer_Mondat_Budgetaire = False
        Else
            RecordsetUnMondatBudgetaire.Fields("ID_Etablissement").Value = "A" & RecordsetUnMondatBudgetaire.Fields("ID_Etablissement").Value
            RecordsetUnMondatBudgetaire.Update()

            Supprimer_Mondat_Budgetaire = True
        End If
        RecordsetUnMondatBudgetaire.Close()
    End Function

    ''' <summary>
    ''' Fills MondatGestion with three totals for the establishment. Gestion covers the year of
    ''' DateGestion up to that day, Reliquat covers earlier years, and Instanse covers later years.
    ''' Mandates dated after DateGestion in the same year fall in none of the three.
    ''' </summary>
    Public Sub Mondats_Gestion_Etablissement(ByVal ID_Etablissement As String, ByVal DateGestion As Date)

        Dim Requette As String
        ' Builds #yyyy/MM/dd# date literals for Access-style SQL. Between includes both ends, so
        ' the period runs from January 1 up to and including DateGestion.
        Requette = "Select SUM(MontantBrut) as TotalMondats From Mondats_Budgetaires Where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' and DateMondat Between#" & Year(DateGestion) & "/01/01 #and#" & Format(DateGestion, "yyyy\/MM\/dd") & "#"

        Ouvrir_Tableau_Mondats_Budgetaires_Filtrer(Requette)
        MondatGestion.Gestion = 0

        If IsDBNull(RecordsetMondatsBudgetairesFiltrer.Fields("TotalMondats").Value) Then
            MondatGestion.Gestion = 0
        Else
            MondatGestion.Gestion = RecordsetMondatsBudgetairesFiltrer.Fields("TotalMondats").Value
        End If
        RecordsetMondatsBudgetairesFiltrer.Close()

        ' Years strictly before the management year.
        Requette = "Select SUM(MontantBrut) as TotalMondats From Mondats_Budgetaires Where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' and Year(DateMondat) < '" & Year(DateGestion) & "'"

        Ouvrir_Tableau_Mondats_Budgetaires_Filtrer(Requette)
        MondatGestion.Reliquat = 0

        If IsDBNull(RecordsetMondatsBudgetairesFiltrer.Fields("TotalMondats").Value) Then
            MondatGestion.Reliquat = 0
        Else
            MondatGestion.Reliquat = RecordsetMondatsBudgetairesFiltrer.Fields("TotalMondats").Value
        End If
        RecordsetMondatsBudgetairesFiltrer.Close()

        ' Years strictly after the management year.
        Requette = "Select SUM(MontantBrut) as TotalMondats From Mondats_Budgetaires Where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' and Year(DateMondat) > '" & Year(DateGestion) & "'"

        Ouvrir_Tableau_Mondats_Budgetaires_Filtrer(Requette)
        MondatGestion.Instanse = 0

        If IsDBNull(RecordsetMondatsBudgetairesFiltrer.Fields("TotalMondats").Value) Then
            MondatGestion.Instanse = 0
        Else
            MondatGestion.Instanse = RecordsetMondatsBudgetairesFiltrer.Fields("TotalMondats").Value
        End If
        RecordsetMondatsBudgetairesFiltrer.Close()

    End Sub


#End Region

End Module
