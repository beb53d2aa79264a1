' Reads and writes rows of the Etablissements table through ADO recordsets and copies them into
' MSFlexGrid grids, combo boxes and late-bound form controls. Each of the three Ouvrir routines
' opens a fresh recordset into a shared module field. Every other routine calls one of them, reads
' or walks the result, then closes it, so calls must run one after another and must never nest on
' the same field. A record loaded by identification is copied into the shared
' EtablissementCharger, and the shortest-name search leaves its result in
' EtablissementEtablissementCourt for the caller to read right after. The grid-layout routines
' must run before the fill routines, which write into fixed rows and columns.
Imports ADODB
Module Operations_Sur_Tableau_Etablissements

    ''' <summary>
    ''' In-memory copy of one Etablissements row. Each member mirrors the table column of the same
    ''' name, and all are held as strings; Identification is the five-digit key built by
    ''' Ajouter_Un_Etablissement.
    ''' </summary>
    Structure Etablissement
        Dim Identification As String
        Dim Id_Minister As String
        Dim Codification As String
        Dim Etablissement As String
        Dim Adresse As String
        Dim CompteGeneral As String
    End Structure
    ''' <summary>
    ''' RecordsetEtablissements is used only for inserts. The filtered recordset is shared by the
    ''' grid fill, the combo fill and the shortest-name search. RecordsetUnEtablissement is shared
    ''' by every single-record lookup. Each open replaces whatever object the field held before.
    ''' </summary>
    Public RecordsetEtablissements, RecordsetEtablissementsFiltrer, RecordsetUnEtablissement As Recordset
    ''' <summary>
    ''' Overwritten only when Charger_Un_Etablissement finds a row; a miss leaves the previous
    ''' record in place.
    ''' </summary>
    Public EtablissementCharger As Etablissement
    ''' <summary>
    ''' Holds the Identification, not the name, of the shortest matching establishment found by
    ''' Rechercher_L_Etablissement_Court.
    ''' </summary>
    Public EtablissementEtablissementCourt As String

    ''' <summary>
    ''' Opens the whole table for Ajouter_Un_Etablissement, which needs the full row count to build
    ''' the next key.
    ''' </summary>
    Sub Ouvrir_Tableau_Etablissements()
        Dim RequetteSelectionnerEtablissements As String
        RequetteSelectionnerEtablissements = "Select * From Etablissements"
        RecordsetEtablissements = New Recordset
        With RecordsetEtablissements
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            ' With a client-side cursor ADO fetches the rows locally, so RecordCount is known and
            ' AddNew/Update work through optimistic locking; ADO serves client cursors as static
            ' even though a dynamic type is requested.
            .CursorLocation = CursorLocationEnum.adUseClient
            .Open(RequetteSelectionnerEtablissements)
        End With
    End Sub

    ''' <summary>
    ''' Runs the caller's SQL text as given, without changing it, and leaves the result in
    ''' RecordsetEtablissementsFiltrer for the caller to walk and close.
    ''' </summary>
    Sub Ouvrir_Tableau_Etablissements_Filtrer(ByVal RequetteFilter As String)
        RecordsetEtablissementsFiltrer = New Recordset
        With RecordsetEtablissementsFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            .CursorLocation = CursorLocationEnum.adUseClient
            .Open(RequetteFilter)
        End With
    End Sub

    Sub Ouvrir_Etablissement(ByVal Identification As String)
        Dim RequetteSelectionnerUnEtablissement As String
        ' Doubling each single quote keeps the value inside the quoted SQL literal, so an
        ' identification such as A'B is sent as 'A''B'. No wildcard is appended, so Like matches
        ' only the exact value unless the value itself holds pattern characters.
        RequetteSelectionnerUnEtablissement = "Select * From Etablissements WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"
        RecordsetUnEtablissement = New Recordset
        With RecordsetUnEtablissement
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            .CursorLocation = CursorLocationEnum.adUseClient
            .Open(RequetteSelectionnerUnEtablissement)
        End With
    End Sub

    ''' <summary>
    ''' Fills a six-column grid, laid out by Redimonsionner_Grid_Pour_Tableau_Etablissements, with
    ''' the rows returned by the caller's query. Row 0 keeps the headers.
    ''' </summary>
    Sub Afficher_Tableau_Etablissements_Filtrer(ByVal RequetteFilter As String,
        ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim IndexRangee As Integer
        Ouvrir_Tableau_Etablissements_Filtrer(RequetteFilter)
        If RecordsetEtablissementsFiltrer.EOF Then
            ' le Recordset est vide
            ' aucun etablissement correspondant au critere affiche
            MicrosoftFlexGrid.Rows = 1
        Else
            ' Le Recordset contient au moins un msuplets
            Do While Not RecordsetEtablissementsFiltrer.EOF
                ' The index is raised before writing, so the first record lands in row 1. Rows
                ' grows by one for each record: three records end with Rows = 4.
                IndexRangee = IndexRangee + 1
                MicrosoftFlexGrid.Rows = IndexRangee + 1
                MicrosoftFlexGrid.TextMatrix(IndexRangee, 0) = RecordsetEtablissementsFiltrer.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(IndexRangee, 1) = RecordsetEtablissementsFiltrer.Fields("Id_Minister").Value
                MicrosoftFlexGrid.TextMatrix(IndexRangee, 2) = RecordsetEtablissementsFiltrer.Fields("Codification").Value
                MicrosoftFlexGrid.TextMatrix(IndexRangee, 3) = RecordsetEtablissementsFiltrer.Fields("Etablissement").Value
                MicrosoftFlexGrid.TextMatrix(IndexRangee, 4) = RecordsetEtablissementsFiltrer.Fields("Adresse").Value
                MicrosoftFlexGrid.TextMatrix(IndexRangee, 5) = RecordsetEtablissementsFiltrer.Fields("CompteGeneral").Value
                RecordsetEtablissementsFiltrer.MoveNext()
            Loop
        End If
        ' fermer le Recordset
        RecordsetEtablissementsFiltrer.Close()
    End Sub

    ''' <summary>
    ''' Shows one record vertically in column 1 of the two-column grid set up by
    ''' Redimonsionner_Grid_Proprieter_Tableau_Etablissements. Rows 0 to 5 follow the same field
    ''' order as that grid's labels.
    ''' </summary>
    Sub Afficher_Detail_Etablissement_Sur_Grid(ByVal Identification As String,
        ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        Ouvrir_Etablissement(Identification)
        If RecordsetUnEtablissement.EOF Then
            ' le Recordset est vide
            MicrosoftFlexGrid.TextMatrix(0, 1) = ""
            ' A miss blanks all six value cells, so nothing from the previously shown record stays
            ' on screen.
            MicrosoftFlexGrid.TextMatrix(1, 1) = ""
            MicrosoftFlexGrid.TextMatrix(2, 1) = ""
            MicrosoftFlexGrid.TextMatrix(3, 1) = ""
            MicrosoftFlexGrid.TextMatrix(4, 1) = ""
            MicrosoftFlexGrid.TextMatrix(5, 1) = ""
        Else
            ' Affichage du detail

            MicrosoftFlexGrid.TextMatrix(0, 1) = RecordsetUnEtablissement.Fields("Identification").Value
            MicrosoftFlexGrid.TextMatrix(1, 1) = RecordsetUnEtablissement.Fields("Id_Minister").Value
            MicrosoftFlexGrid.TextMatrix(2, 1) = RecordsetUnEtablissement.Fields("Codification").Value
            MicrosoftFlexGrid.TextMatrix(3, 1) = RecordsetUnEtablissement.Fields("Etablissement").Value
            MicrosoftFlexGrid.TextMatrix(4, 1) = RecordsetUnEtablissement.Fields("Adresse").Value
            MicrosoftFlexGrid.TextMatrix(5, 1) = RecordsetUnEtablissement.Fields("CompteGeneral").Value
            RecordsetUnEtablissement.MoveNext()
        End If
        RecordsetUnEtablissement.Close()
    End Sub

    ''' <summary>
    ''' Sets six header labels in row 0, in the same column order that
    ''' Afficher_Tableau_Etablissements_Filtrer fills.
    ''' </summary>
    Sub Redimonsionner_Grid_Pour_Tableau_Etablissements(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        With MicrosoftFlexGrid
            .Cols = 6
            .TextMatrix(0, 0) = "Id_Etablissement:"
            .TextMatrix(0, 1) = "Id_Minister:"
            .TextMatrix(0, 2) = "Code:"
            .TextMatrix(0, 3) = "Etablissement:"
            .TextMatrix(0, 4) = "Adresse:"
            .TextMatrix(0, 5) = "Compte general:"
            ' Every column gets the same width, 16% of the control's Width times 14.3. A Width of
            ' 500 gives 500 * 16 / 100 * 14.3 = 1144 per column, and the six columns together take
            ' 96% of Width times that factor.
            .ColWidth(0) = (MicrosoftFlexGrid.Width * 16 / 100 * 14.3)
            .ColWidth(1) = (MicrosoftFlexGrid.Width * 16 / 100 * 14.3)
            .ColWidth(2) = (MicrosoftFlexGrid.Width * 16 / 100 * 14.3)
            .ColWidth(3) = (MicrosoftFlexGrid.Width * 16 / 100 * 14.3)
            .ColWidth(4) = (MicrosoftFlexGrid.Width * 16 / 100 * 14.3)
            .ColWidth(5) = (MicrosoftFlexGrid.Width * 16 / 100 * 14.3)
        End With

    End Sub

    ''' <summary>
    ''' Walks the given column from row 1 down and swaps each cell holding a known Identification
    ''' for that record's Id_Minister. Cells whose value matches no record are left as they are.
    ''' </summary>
    Sub Replace_Identificateur_Etablissement_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid,
        ByVal IndexColone As Integer)

        Dim IndexRangee As Integer
        Dim ReponseLesIdentificationEtsblissements As Boolean
        Do Until ReponseLesIdentificationEtsblissements = True

            IndexRangee = IndexRangee + 1
            ' Each successful lookup also overwrites the shared EtablissementCharger, so after the
            ' loop it holds the last record that was found.
            Select Case Charger_Un_Etablissement(MicrosoftFlexGrid.TextMatrix(IndexRangee, IndexColone))
                Case False
                    ReponseLesIdentificationEtsblissements = False
                Case True
                    MicrosoftFlexGrid.TextMatrix(IndexRangee, IndexColone) = EtablissementCharger.Id_Minister
            End Select

            Select Case IndexRangee
                ' The loop stops after the last grid row. With Rows = 4, rows 1, 2 and 3 are
                ' processed, and the check 3 >= 3 ends the loop.
                Case Is >= MicrosoftFlexGrid.Rows - 1
                    ReponseLesIdentificationEtsblissements = True
                Case Else
                    ReponseLesIdentificationEtsblissements = False
            End Select
        Loop

    End Sub

    ''' <summary>
    ''' Builds a label/value grid of six rows. Labels go in column 0 in the row order that
    ''' Afficher_Detail_Etablissement_Sur_Grid writes into column 1.
    ''' </summary>
    Sub Redimonsionner_Grid_Proprieter_Tableau_Etablissements(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        With MicrosoftFlexGrid
            .Cols = 2
            .Rows = 6
            .TextMatrix(0, 0) = "Id_Etablissement:"
            .TextMatrix(1, 0) = "Id_Minister:"
            .TextMatrix(2, 0) = "Code:"
            .TextMatrix(3, 0) = "Etablissement:"
            .TextMatrix(4, 0) = "Adresse:"
            .TextMatrix(5, 0) = "Compte general:"
            ' Splits the width 20/80 between labels and values, both scaled by 14.6. A Width of
            ' 1000 gives 2920 and 11680.
            .ColWidth(0) = (MicrosoftFlexGrid.Width * 0.2 * 14.6)
            .ColWidth(1) = (MicrosoftFlexGrid.Width * 0.8 * 14.6)
        End With

    End Sub

    ''' <summary>
    ''' Refills two parallel combo boxes from the caller's query: identifications in the first,
    ''' names in the second. Index i in both lists refers to the same record, which
    ''' Synchroniser_Listes_Zone_de_Texte_Etablissements relies on.
    ''' </summary>
    Sub Filtere_TABLEAU_Etablissements_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As ComboBox, ByVal ListeZoneTexteChamps As ComboBox, ByVal RequetteFilter As String)
        Dim IndexZoneTexte, NombredeMenuDerouelant As Integer
        Dim Arreter As Boolean
        ' verifier que la zone de selection contienne quelque chose
        If ListeZoneTexteID_Champs.Items.Count = 0 Then
            ' rien a effacer
        Else
            IndexZoneTexte = 0 ' On commence par l indentification
            ' vider les autres zones de texte
            IndexZoneTexte = ListeZoneTexteID_Champs.Items.Count - 1
            Do Until Arreter = True
                ListeZoneTexteID_Champs.Items.RemoveAt(IndexZoneTexte)
                ListeZoneTexteChamps.Items.RemoveAt(IndexZoneTexte)
                IndexZoneTexte = IndexZoneTexte - 1
                Select Case IndexZoneTexte
                    Case Is < 0
                        Arreter = True
                    Case Else
                        Arreter = False
                End Select
            Loop
        End If

        Ouvrir_Tableau_Etablissements_Filtrer(RequetteFilter)
        If RecordsetEtablissementsFiltrer.EOF Then
            ' le Recordset est vide
        Else
            ' Remplire les autres lignes du tavbleau
            Do While Not RecordsetEtablissementsFiltrer.EOF
                NombredeMenuDerouelant = NombredeMenuDerouelant + 1
                ' Both Add calls sit in the same iteration, which keeps the two lists the same
                ' length and in the same record order.
                ListeZoneTexteID_Champs.Items.Add(RecordsetEtablissementsFiltrer.Fields("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetEtablissementsFiltrer.Fields("Etablissement").Value)
                RecordsetEtablissementsFiltrer.MoveNext()
            Loop
        End If
        RecordsetEtablissementsFiltrer.Close()
    End Sub

    ''' <summary>
    ''' FenetreSelectionner is late bound: the six label names are resolved at run time, so the form
    ''' passed in must expose exactly these members.
    ''' </summary>
    Sub Initialisation_Un_Etablissement_Selectionner(ByVal FenetreSelectionner As Object)

        FenetreSelectionner.EtiquetteID_Etablissement.Text = ""
        FenetreSelectionner.EtiquetteId_Minister.Text = ""
        FenetreSelectionner.EtiquetteCodification.Text = ""
        FenetreSelectionner.EtiquetteEtablissement.Text = ""
        FenetreSelectionner.EtiquetteAdresse.Text = ""
        FenetreSelectionner.EtiquetteCompteGeneral.Text = ""

    End Sub

    ''' <summary>
    ''' Autocompletes the name box from the typed prefix. It finds the shortest matching name, loads
    ''' that record into the form, and selects the part the user has not yet typed.
    ''' </summary>
    Sub Proposer_Un_Etablissement_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)

        If Rechercher_L_Etablissement_Court(Texte) = False Then
            ' "00000" is the same placeholder that Charger_Un_Etablissement_A_Modifier writes when
            ' no record is found.
            Fenetre.EtiquetteID_Etablissement.Text = "00000"
        Else
            ' This call depends on Rechercher_L_Etablissement_Court having just set
            ' EtablissementEtablissementCourt. Its Boolean result is not checked; the fields below
            ' are read from EtablissementCharger.
            Charger_Un_Etablissement(EtablissementEtablissementCourt)
            Fenetre.EtiquetteID_Etablissement.Text = EtablissementCharger.Identification
            Fenetre.EtiquetteId_Minister.Text = EtablissementCharger.Id_Minister
            Fenetre.EtiquetteCodification.Text = EtablissementCharger.Codification
            Fenetre.ZoneTexteEtablissement.Text = EtablissementCharger.Etablissement
            Fenetre.EtiquetteAdresse.Text = EtablissementCharger.Adresse
            Fenetre.EtiquetteCompteGeneral.Text = EtablissementCharger.CompteGeneral
            ' Typing "Lyc" with a match of "Lycee" gives SelectionStart 3 and SelectionLength 5 -
            ' 3 = 2. This highlights "ee", so the next keystroke replaces the suggested tail.
            Fenetre.ZoneTexteEtablissement.SelectionStart = Len(Texte)
            Fenetre.ZoneTexteEtablissement.SelectionLength = Len(Fenetre.ZoneTexteEtablissement.Text) - Len(Texte)
        End If

    End Sub

    ''' <summary>
    ''' Moves the identification list to the index chosen in the name list, which only works because
    ''' both lists were filled in parallel. It then copies both selected items into the labels.
    ''' </summary>
    Sub Synchroniser_Listes_Zone_de_Texte_Etablissements(ByVal ListeZoneTexteIDentificateur As ComboBox, ByVal ListeZoneTexteChamp As ComboBox,
        ByVal EtiquetteIdentification As Label, ByVal EtiquetteChamp As Label)

        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem
    End Sub

    ''' <summary>
    ''' Appends a record whose key is the current row count plus one, formatted to five digits. The
    ''' structure is passed ByVal, so the key written into L_Etablissement is not seen by the
    ''' caller. The function returns True on every path that completes.
    ''' </summary>
    Function Ajouter_Un_Etablissement(ByVal L_Etablissement As Etablissement) As Boolean
        Dim IndexL_Etablissement As Long
        Ouvrir_Tableau_Etablissements()
        With RecordsetEtablissements
            If .EOF Then
                IndexL_Etablissement = 1
            Else
                ' Moving to the last row makes the whole result fetched, so RecordCount reflects
                ' every row.
                .MoveLast()
                IndexL_Etablissement = .RecordCount + 1
            End If
            ' Format pads to five digits: an empty table gives "00001", and twelve rows give
            ' "00013".
            L_Etablissement.Identification = Format(IndexL_Etablissement, "00000")
            .AddNew()
            .Fields("Identification").Value = L_Etablissement.Identification
            .Fields("Id_Minister").Value = L_Etablissement.Id_Minister
            .Fields("Codification").Value = L_Etablissement.Codification
            .Fields("Etablissement").Value = L_Etablissement.Etablissement
            .Fields("Adresse").Value = L_Etablissement.Adresse
            .Fields("CompteGeneral").Value = L_Etablissement.CompteGeneral
            .Update()
            .Close()
        End With
        Return True
    End Function

    ''' <summary>
    ''' Rewrites all six columns of the row whose Identification matches, including the key itself,
    ''' which gets the same value back. It returns False without writing when no row matches.
    ''' </summary>
    Function Modifier_Un_Etablissement(ByVal L_Etablissement As Etablissement) As Boolean

        Ouvrir_Etablissement(L_Etablissement.Identification)
        With RecordsetUnEtablissement
            If .EOF Then
                .Close()
                Return False
            Else

                .Fields("Identification").Value = L_Etablissement.Identification
                .Fields("Id_Minister").Value = L_Etablissement.Id_Minister
                .Fields("Codification").Value = L_Etablissement.Codification
                .Fields("Etablissement").Value = L_Etablissement.Etablissement
                .Fields("Adresse").Value = L_Etablissement.Adresse
                .Fields("CompteGeneral").Value = L_Etablissement.CompteGeneral
                .Update()
                .Close()
                Return True
            End If
        End With
    End Function

    ''' <summary>
    ''' Copies the matching row into the shared EtablissementCharger and returns True. On a miss it
    ''' returns False and leaves EtablissementCharger unchanged, so callers must check the result
    ''' before trusting that field.
    ''' </summary>
    Function Charger_Un_Etablissement(ByVal Identification As String) As Boolean

        Ouvrir_Etablissement(Identification)
        With RecordsetUnEtablissement
            If .EOF Then
                .Close()
                Return False
            Else
                EtablissementCharger.Identification = .Fields("Identification").Value
                EtablissementCharger.Id_Minister = .Fields("Id_Minister").Value
                EtablissementCharger.Codification = .Fields("Codification").Value
                EtablissementCharger.Etablissement = .Fields("Etablissement").Value
                EtablissementCharger.Adresse = .Fields("Adresse").Value
                EtablissementCharger.CompteGeneral = .Fields("CompteGeneral").Value
                .Close()
                Return True
            End If
        End With
    End Function

    ' Utiliser par la fenetre AjouterModifier
    Function Charger_Un_Etablissement_A_Modifier(ByVal Identification As String,
        ByVal FenetreAjouterModifier As Object) As Boolean

        Ouvrir_Etablissement(Identification)
        With RecordsetUnEtablissement
            If .EOF Then
                FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
                FenetreAjouterModifier.EtiquetteId_Minister.Text = ""
                FenetreAjouterModifier.ZoneTexteCodification.Text = ""
                FenetreAjouterModifier.ZoneTexteEtablissement.Text = ""
                FenetreAjouterModifier.ZoneTexteAdresse.Text = ""
                FenetreAjouterModifier.ZoneTexteCompteGeneral.Text = ""
                .Close()
                Return False
            Else
                FenetreAjouterModifier.EtiquetteIdentification.Text = .Fields("Identification").Value
                FenetreAjouterModifier.EtiquetteId_Minister.Text = .Fields("Id_Minister").Value
                FenetreAjouterModifier.ZoneTexteCodification.Text = .Fields("Codification").Value
                FenetreAjouterModifier.ZoneTexteEtablissement.Text = .Fields("Etablissement").Value
                FenetreAjouterModifier.ZoneTexteAdresse.Text = .Fields("Adresse").Value
                FenetreAjouterModifier.ZoneTexteCompteGeneral.Text = .Fields("CompteGeneral").Value
                .Close()
                Return True
            End If
        End With
    End Function

    ''' <summary>
    ''' Same as Charger_Un_Etablissement_A_Modifier, except that the identification goes to a label
    ''' named EtiquetteID_Etablissement, for forms that use that member name.
    ''' </summary>
    Function Charger_Un_Etablissement_A_Modifier_Mixte(ByVal Identification As String,
        ByVal FenetreAjouterModifier As Object) As Boolean

        Ouvrir_Etablissement(Identification)
        With RecordsetUnEtablissement
            If .EOF Then
                FenetreAjouterModifier.EtiquetteID_Etablissement.Text = "00000"
                FenetreAjouterModifier.EtiquetteId_Minister.Text = ""
                FenetreAjouterModifier.ZoneTexteCodification.Text = ""
                FenetreAjouterModifier.ZoneTexteEtablissement.Text = ""
                FenetreAjouterModifier.ZoneTexteAdresse.Text = ""
                FenetreAjouterModifier.ZoneTexteCompteGeneral.Text = ""
                .Close()
                Return False
            Else
                FenetreAjouterModifier.EtiquetteID_Etablissement.Text = .Fields("Identification").Value
                FenetreAjouterModifier.EtiquetteId_Minister.Text = .Fields("Id_Minister").Value
                FenetreAjouterModifier.ZoneTexteCodification.Text = .Fields("Codification").Value
                FenetreAjouterModifier.ZoneTexteEtablissement.Text = .Fields("Etablissement").Value
                FenetreAjouterModifier.ZoneTexteAdresse.Text = .Fields("Adresse").Value
                FenetreAjouterModifier.ZoneTexteCompteGeneral.Text = .Fields("CompteGeneral").Value
                .Close()
                Return True
            End If
        End With
    End Function

    ''' <summary>
    ''' Shows a record in a selection form. On a miss every label shows "." rather than staying
    ''' blank, so an unsuccessful lookup remains visible.
    ''' </summary>
    Function Selection_Un_Etablissement(ByVal Identification As String,
        ByVal FenetreSelectionner As Object) As Boolean

        Ouvrir_Etablissement(Identification)
        With RecordsetUnEtablissement
            If .EOF Then  ' aucun ne
                FenetreSelectionner.EtiquetteIdentification.Text = "."
                FenetreSelectionner.EtiquetteId_Minister.Text = "."
                FenetreSelectionner.EtiquetteCodification.Text = "."
                FenetreSelectionner.EtiquetteEtablissement.Text = "."
                FenetreSelectionner.EtiquetteAdresse.Text = "."
                FenetreSelectionner.EtiquetteCompteGeneral.Text = "."
                .Close()
                Return False
            Else  ' Un ou plusieur
                FenetreSelectionner.EtiquetteIdentification.Text = .Fields("Identification").Value
                FenetreSelectionner.EtiquetteId_Minister.Text = .Fields("Id_Minister").Value
                FenetreSelectionner.EtiquetteCodification.Text = .Fields("Codification").Value
                FenetreSelectionner.EtiquetteEtablissement.Text = .Fields("Etablissement").Value
                FenetreSelectionner.EtiquetteAdresse.Text = .Fields("Adresse").Value
                FenetreSelectionner.EtiquetteCompteGeneral.Text = .Fields("CompteGeneral").Value
                .Close()
                Return True
            End If
        End With
    End Function

    ''' <summary>
    ''' Variant for forms whose labels are named EtiquetteID_Etablissement and
    ''' EtiquetteCodificationEtablissement. On a miss only the identification shows "."; the other
    ''' labels are blanked.
    ''' </summary>
    Function Selection_Un_Etablissement_Mixte(ByVal Identification As String,
        ByVal FenetreSelectionner As Object) As Boolean

        Ouvrir_Etablissement(Identification)
        With RecordsetUnEtablissement
            If .EOF Then  ' aucun ne
                FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
                FenetreSelectionner.EtiquetteId_Minister.Text = ""
                FenetreSelectionner.EtiquetteCodificationEtablissement.Text = ""
                FenetreSelectionner.EtiquetteEtablissement.Text = ""
                FenetreSelectionner.EtiquetteAdresse.Text = ""
                FenetreSelectionner.EtiquetteCompteGeneral.Text = ""
                .Close()
                Return False
            Else  ' Un ou plusieur
                FenetreSelectionner.EtiquetteID_Etablissement.Text = .Fields("Identification").Value
                FenetreSelectionner.EtiquetteId_Minister.Text = .Fields("Id_Minister").Value
                FenetreSelectionner.EtiquetteCodificationEtablissement.Text = .Fields("Codification").Value
                FenetreSelectionner.EtiquetteEtablissement.Text = .Fields("Etablissement").Value
                FenetreSelectionner.EtiquetteAdresse.Text = .Fields("Adresse").Value
                FenetreSelectionner.EtiquetteCompteGeneral.Text = .Fields("CompteGeneral").Value
                .Close()
                Return True
            End If
        End With
    End Function

    ''' <summary>
    ''' Finds the establishment with the shortest name starting with the given text. It stores that
    ''' record's Identification in EtablissementEtablissementCourt and returns True, or returns
    ''' False when nothing matches.
    ''' </summary>
    Function Rechercher_L_Etablissement_Court(ByVal TexteaChercher As String) As Boolean
        Dim RequetteFilter, EtablissementLeplusCourt As String
        Dim LongerChaine, IndexChaine As Integer
        ' The trailing % makes this a prefix match, and the doubled quotes keep the text inside
        ' the SQL literal. An empty search text matches every row.
        RequetteFilter = "Select * From Etablissements Where Etablissement Like '" & Replace(TexteaChercher, "'", "''") & "%'"
        Ouvrir_Tableau_Etablissements_Filtrer(RequetteFilter)
        If RecordsetEtablissementsFiltrer.EOF Then
            ' le Recordset est vide
            ' aucun client trouver la chaine entrer par l'utilisateur
            ' retourne une chaine vide
            RecordsetEtablissementsFiltrer.Close()
            Return False
        Else

            ' Le Recordset contient au moins un clients dont le nom debute avec la chaine entree par l'utilisateur
            EtablissementLeplusCourt = ""
            Do While Not RecordsetEtablissementsFiltrer.EOF
                LongerChaine = Len(RecordsetEtablissementsFiltrer.Fields("Etablissement").Value)
                ' IndexChaine starts at 0, so the first record becomes the current shortest. If
                ' that name has length 0, IndexChaine stays 0 and the next record takes its place.
                Select Case IndexChaine
                    Case Is <= 0
                        ' aucune chaine accumulee : prendre la chaine actuelle
                        IndexChaine = LongerChaine
                        EtablissementLeplusCourt = RecordsetEtablissementsFiltrer.Fields("Identification").Value
                End Select

                ' With names "Lycee A" (7), "Lyc" (3) and "Lycee" (5) in that order, the first
                ' sets 7, "Lyc" replaces it because 3 < 7, and "Lycee" is skipped because 5 > 3.
                ' Equal lengths keep the earlier record, so ties go to recordset order.
                Select Case LongerChaine
                    Case IndexChaine
                        'la longueur de la chaine actuelle est egale a celle de l'accumulateur On ne la prend pas en compte
                    Case Is < IndexChaine
                        ' la chaine actuelle est plus petite
                        ' prendre cette chaine comme la plus courte
                        EtablissementLeplusCourt = RecordsetEtablissementsFiltrer.Fields("Identification").Value
                        IndexChaine = Len(RecordsetEtablissementsFiltrer.Fields("Etablissement").Value)
                    Case Is > IndexChaine
                        ' On n'accumule que les chaines inferieures a la chaine actuelle
                        ' Cette chine actuelle est plus grande. ON L'ACCUMULE PAS .
                End Select

                RecordsetEtablissementsFiltrer.MoveNext()
            Loop
            ' The result is published only on success. On a miss the previous value of
            ' EtablissementEtablissementCourt stays in place.
            EtablissementEtablissementCourt = EtablissementLeplusCourt
            ' fermer le Recordset
            RecordsetEtablissementsFiltrer.Close()
            Return True
        End If
    End Function

End Module
