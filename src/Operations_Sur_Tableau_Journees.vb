' Reads and writes rows of the Journees table through ADODB and shows them in MSFlexGrid grids,
' combo boxes and form controls. Each Ouvrir_ method puts a new recordset into one of three shared
' module fields, and the method that called it reads that recordset and then closes it, so two
' routines that use the same field must not run interleaved. Charger_Une_Journee copies one row
' into the shared JourneeCharger, which Replace_Identificateur_Journee_Sur_Grid and
' Proposer_Une_Journee_Plus_Court read right after the call. Rechercher_La_Journee_Court leaves
' its result in IdentificationJourneeCourt. Form parameters are late-bound, so their control names
' are resolved only at run time.
Imports ADODB
Imports System.Windows.Forms


''FICHIER NORMALISE''
Module Operations_Sur_Tableau_Journees


    ''' <summary>
    ''' Holds one row of Journees, one member per column. It is a value type, so a Journee passed
    ''' ByVal is a copy, and changes the callee makes to that copy never reach the caller.
    ''' </summary>
    Public Structure Journee

        Public Identification As String


        Public DateJournee As Date
        Public Montant As Double
        Public MontantCCP As Double
        Public MontantBncaire As Double
        Public MontantEtablissement As Double

        Public ChequeCCP As Double
        Public ChequeBancaire As Double


    End Structure
    ''' <summary>
    ''' Set only by Charger_Une_Journee. When a load finds no row, this keeps the values of the last
    ''' row that did load, because nothing clears it.
    ''' </summary>
    Public JourneeCharger As Journee
    ''' <summary>
    ''' Holds the identifier found by Rechercher_La_Journee_Court.
    ''' </summary>
    Public IdentificationJourneeCourt As String


    ''' <summary>
    ''' Opened by Ouvrir_Tableau_Journees over the whole table; Ajouter_Une_Journee uses it to count
    ''' rows and insert.
    ''' </summary>
    Public RecordsetJournees As Recordset
    ''' <summary>
    ''' Opened by Ouvrir_Tableau_Journees_Filtrer with the caller's query; the grid, combo box and
    ''' search routines each read it and close it.
    ''' </summary>
    Public RecordsetJourneesFiltrer As Recordset
    ''' <summary>
    ''' Opened by Ouvrir_Journee for one Identification; the load, modify and selection routines
    ''' read it and close it.
    ''' </summary>
    Public RecordsetUneJournee As Recordset

    ''' <summary>
    ''' Leaves RecordsetJournees open on every row of Journees; the caller must close it, as
    ''' Ajouter_Une_Journee does after its insert.
    ''' </summary>
    Public Sub Ouvrir_Tableau_Journees()

        Dim Req As String = "Select * From Journees"
        RecordsetJournees = New Recordset

        With RecordsetJournees
            ' Whatever ChaineDeConnexion holds is given to ADO as the connection for this
            ' recordset.
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            ' A client-side cursor fetches the rows locally, so ADO gives a static cursor whatever
            ' CursorType asks for, and RecordCount is known at once.
            .CursorLocation = CursorLocationEnum.adUseClientBatch
            .Open(Req)
        End With

    End Sub
    ''' <summary>
    ''' Runs RequetteFilter exactly as given. The caller must supply a full SELECT on Journees with
    ''' its quotes already escaped, because the readers of this recordset ask for Journees column
    ''' names.
    ''' </summary>
    Public Sub Ouvrir_Tableau_Journees_Filtrer(ByVal RequetteFilter As String)


        RecordsetJourneesFiltrer = New Recordset

        With RecordsetJourneesFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            .CursorLocation = CursorLocationEnum.adUseClientBatch
            .Open(RequetteFilter)
        End With

    End Sub
    Public Sub Ouvrir_Journee(ByVal Identification As String)


        ' Single quotes in the id are doubled so the value stays one SQL string literal. With no
        ' wildcard added, Like matches only rows whose Identification equals the pattern, for
        ' example '00012' finds only row 00012.
        Dim Req As String = "Select * From Journees WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"
        RecordsetUneJournee = New Recordset

        With RecordsetUneJournee
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            .CursorLocation = CursorLocationEnum.adUseClientBatch
            .Open(Req)
        End With

    End Sub
    ''' <summary>
    ''' Fills a list grid with one record per row, starting at row 1 so the header row written by
    ''' Redimonsionner_Grid_Pour_Tableau_Journees stays in place.
    ''' </summary>
    Public Sub Afficher_Tableau_Journees_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        Dim i As Integer
        Ouvrir_Tableau_Journees_Filtrer(RequetteFilter)

        If RecordsetJourneesFiltrer.EOF = True Then
            ' An empty result cuts the grid down to the header row alone, which also removes rows
            ' left from an earlier filter.
            MicrosoftFlexGrid.Rows = 1
        Else

            While RecordsetJourneesFiltrer.EOF = False
                i = (i + 1)
                ' Rows grows by one for each record, so N records end with Rows = N + 1; with 3
                ' records, data fills rows 1 to 3 and Rows is 4.
                MicrosoftFlexGrid.Rows = i + 1
                ' Columns 0 to 7 follow the same order as the header labels.
                MicrosoftFlexGrid.TextMatrix(i, 0) = RecordsetJourneesFiltrer.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(i, 1) = RecordsetJourneesFiltrer.Fields("DateJournee").Value
                MicrosoftFlexGrid.TextMatrix(i, 2) = RecordsetJourneesFiltrer.Fields("Montant").Value
                MicrosoftFlexGrid.TextMatrix(i, 3) = RecordsetJourneesFiltrer.Fields("MontantCCP").Value
                MicrosoftFlexGrid.TextMatrix(i, 4) = RecordsetJourneesFiltrer.Fields("MontantBncaire").Value
                MicrosoftFlexGrid.TextMatrix(i, 5) = RecordsetJourneesFiltrer.Fields("MontantEtablissement").Value
                MicrosoftFlexGrid.TextMatrix(i, 6) = RecordsetJourneesFiltrer.Fields("ChequeCCP").Value
                MicrosoftFlexGrid.TextMatrix(i, 7) = RecordsetJourneesFiltrer.Fields("ChequeBancaire").Value
                RecordsetJourneesFiltrer.MoveNext()
            End While
        End If
        ' The field still points at the closed recordset, so a later read must first reopen it
        ' through Ouvrir_Tableau_Journees_Filtrer.
        RecordsetJourneesFiltrer.Close()

    End Sub
    ''' <summary>
    ''' Shows one Journee as a two-column property sheet. The values go into column 1, next to the
    ''' labels that Redimonsionner_Grid_Proprieter_Tableau_Journees puts in column 0.
    ''' </summary>
    Public Sub Afficher_Detail_Journee_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        Dim i As Integer
        Ouvrir_Journee(Identification)

        If RecordsetUneJournee.EOF = True Then

            ' With no match, column 1 of all eight rows is blanked, but Rows is left as it is, so
            ' the grid must already have eight rows.
            MicrosoftFlexGrid.TextMatrix(0, 1) = ""
            MicrosoftFlexGrid.TextMatrix(1, 1) = ""
            MicrosoftFlexGrid.TextMatrix(2, 1) = ""
            MicrosoftFlexGrid.TextMatrix(3, 1) = ""
            MicrosoftFlexGrid.TextMatrix(4, 1) = ""
            MicrosoftFlexGrid.TextMatrix(5, 1) = ""
            MicrosoftFlexGrid.TextMatrix(6, 1) = ""
            MicrosoftFlexGrid.TextMatrix(7, 1) = ""

        Else

            While RecordsetUneJournee.EOF = False
                i = (i + 1)
                ' Forces eight rows, one for each field, before writing. If more than one row
                ' matches, each pass overwrites the last, so the last match is what shows.
                MicrosoftFlexGrid.Rows = 8
                MicrosoftFlexGrid.TextMatrix(0, 1) = RecordsetUneJournee.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(1, 1) = RecordsetUneJournee.Fields("DateJournee").Value
                MicrosoftFlexGrid.TextMatrix(2, 1) = RecordsetUneJournee.Fields("Montant").Value
                MicrosoftFlexGrid.TextMatrix(3, 1) = RecordsetUneJournee.Fields("MontantCCP").Value
                MicrosoftFlexGrid.TextMatrix(4, 1) = RecordsetUneJournee.Fields("MontantBncaire").Value
                MicrosoftFlexGrid.TextMatrix(5, 1) = RecordsetUneJournee.Fields("MontantEtablissement").Value
                MicrosoftFlexGrid.TextMatrix(6, 1) = RecordsetUneJournee.Fields("ChequeCCP").Value
                MicrosoftFlexGrid.TextMatrix(7, 1) = RecordsetUneJournee.Fields("ChequeBancaire").Value

                RecordsetUneJournee.MoveNext()
            End While
        End If
        RecordsetUneJournee.Close()

    End Sub
    ''' <summary>
    ''' Lays out the header row of the list grid used by Afficher_Tableau_Journees_Filtrer. Call it
    ''' before filling, because the fill writes from row 1 and never writes row 0.
    ''' </summary>
    Public Sub Redimonsionner_Grid_Pour_Tableau_Journees(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 8
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(0, 1) = "Date:"
        MicrosoftFlexGrid.TextMatrix(0, 2) = "Montant:"
        MicrosoftFlexGrid.TextMatrix(0, 3) = "Montant CCP:"
        MicrosoftFlexGrid.TextMatrix(0, 4) = "Montant Bncaire:"
        MicrosoftFlexGrid.TextMatrix(0, 5) = "Montant Etablissement:"
        MicrosoftFlexGrid.TextMatrix(0, 6) = "Cheque CCP:"
        MicrosoftFlexGrid.TextMatrix(0, 7) = "Cheque bancaire:"

        ' Each of the eight columns is Width * 12 / 100 * 14.3 wide. For a Width of 500, that is
        ' 60 * 14.3 = 858.
        MicrosoftFlexGrid.ColWidth(0) = (MicrosoftFlexGrid.Width * 12 / 100) * 14.3
        MicrosoftFlexGrid.ColWidth(1) = (MicrosoftFlexGrid.Width * 12 / 100) * 14.3
        MicrosoftFlexGrid.ColWidth(2) = (MicrosoftFlexGrid.Width * 12 / 100) * 14.3
        MicrosoftFlexGrid.ColWidth(3) = (MicrosoftFlexGrid.Width * 12 / 100) * 14.3
        MicrosoftFlexGrid.ColWidth(4) = (MicrosoftFlexGrid.Width * 12 / 100) * 14.3
        MicrosoftFlexGrid.ColWidth(5) = (MicrosoftFlexGrid.Width * 12 / 100) * 14.3

        MicrosoftFlexGrid.ColWidth(6) = (MicrosoftFlexGrid.Width * 12 / 100) * 14.3
        MicrosoftFlexGrid.ColWidth(7) = (MicrosoftFlexGrid.Width * 12 / 100) * 14.3
    End Sub

    ''' <summary>
    ''' Replaces the Identification text in column IndexColone of each data row with that row's
    ''' DateJournee. Rows whose id finds no record keep their text. Each row costs one query through
    ''' Charger_Une_Journee.
    ''' </summary>
    Public Sub Replace_Identificateur_Journee_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, ByVal IndexColone As Integer)

        Dim ErreurDeLid As Boolean = True
        Dim Index As Integer
        ' A grid with only its header row, or none, skips the loop, so row 1 is never read on a
        ' grid that lacks it.
        Dim Sortir As Boolean = (MicrosoftFlexGrid.Rows <= 1)

        Do Until Sortir = True


            ' The index is incremented before use, so the first row looked at is 1 and the header
            ' in row 0 is never looked up.
            Index = (Index + 1)

            ' The return value picks the branch. Case ErreurDeLid matches True because that
            ' variable is True, and then JourneeCharger holds the row just loaded. On False, the
            ' cell is left as it is.
            Select Case Charger_Une_Journee(MicrosoftFlexGrid.TextMatrix(Index, IndexColone))
                Case False
                    Sortir = False
                Case ErreurDeLid
                    MicrosoftFlexGrid.TextMatrix(Index, IndexColone) = JourneeCharger.DateJournee
            End Select

            ' Stops once the last row, Rows - 1, has been handled. With Rows = 4, rows 1, 2 and 3
            ' are processed and the loop ends after row 3.
            Select Case Index
                Case Is >= MicrosoftFlexGrid.Rows - 1
                    Sortir = True
                Case Else
                    Sortir = False
            End Select

        Loop

    End Sub


    ''' <summary>
    ''' Sets up the eight-row, two-column property grid that Afficher_Detail_Journee_Sur_Grid fills,
    ''' with field labels down column 0.
    ''' </summary>
    Public Sub Redimonsionner_Grid_Proprieter_Tableau_Journees(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 8
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(1, 0) = "Date:"
        MicrosoftFlexGrid.TextMatrix(2, 0) = "Montant:"
        MicrosoftFlexGrid.TextMatrix(3, 0) = "Montant CCP:"
        MicrosoftFlexGrid.TextMatrix(4, 0) = "Montant Bncaire:"
        MicrosoftFlexGrid.TextMatrix(5, 0) = "Montant Etablissement:"
        MicrosoftFlexGrid.TextMatrix(6, 0) = "Cheque CCP:"
        MicrosoftFlexGrid.TextMatrix(7, 0) = "Cheque bancaire:"




        ' Column 0 gets 20% of Width and column 1 gets 80%, each scaled by 14.6. For a Width of
        ' 400, that is 80 * 14.6 = 1168 and 320 * 14.6 = 4672.
        MicrosoftFlexGrid.ColWidth(0) = (MicrosoftFlexGrid.Width * 0.2) * 14.6
        MicrosoftFlexGrid.ColWidth(1) = (MicrosoftFlexGrid.Width * 0.8) * 14.6
    End Sub
    ''' <summary>
    ''' Rebuilds two parallel combo boxes from the filter query: ids in the first, DateJournee in
    ''' the second, added in the same order. Item i of one therefore belongs to item i of the other,
    ''' which Synchroniser_Listes_Zone_de_Texte_Journees relies on.
    ''' </summary>
    Public Sub Filtere_TABLEAU_Journees_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As ComboBox, ByVal ListeZoneTexteChamps As ComboBox, ByVal RequetteFilter As String)

        Dim indice3 As Boolean
        Dim numindex As Integer

        ' Both lists are emptied at the same index. ListeZoneTexteChamps must have at least as
        ' many items as ListeZoneTexteID_Champs, or RemoveAt throws ArgumentOutOfRangeException.
        If ListeZoneTexteID_Champs.Items.Count <> 0 Then
            Dim nElement As Integer
            nElement = 0

            ' Removes items from the last index down. With 3 items, it removes indexes 2, 1 and 0,
            ' then nElement reaches -1 and the loop ends.
            nElement = ListeZoneTexteID_Champs.Items.Count - 1
            Do Until indice3 = True

                ListeZoneTexteID_Champs.Items.RemoveAt(nElement)
                ListeZoneTexteChamps.Items.RemoveAt(nElement)
                nElement -= 1
                Select Case nElement
                    Case Is < 0
                        indice3 = True
                    Case Else
                        indice3 = False
                End Select

            Loop

        End If



        Ouvrir_Tableau_Journees_Filtrer(RequetteFilter)

        If RecordsetJourneesFiltrer.EOF = False Then

            While RecordsetJourneesFiltrer.EOF = False
                numindex = numindex + 1

                ' Both Add calls happen for each record, so the two lists always grow together and
                ' stay aligned.
                ListeZoneTexteID_Champs.Items.Add(RecordsetJourneesFiltrer.Fields("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetJourneesFiltrer.Fields("DateJournee").Value)

                RecordsetJourneesFiltrer.MoveNext()
            End While
        End If

        RecordsetJourneesFiltrer.Close()

    End Sub
    ''' <summary>
    ''' Blanks the eight display labels on a selection form. The form must have controls with
    ''' exactly these names, because the parameter is untyped and each member is looked up at run
    ''' time.
    ''' </summary>
    Public Sub Initialisation_Une_Journee_Selectionner(ByVal FenetreSelectionner)

        FenetreSelectionner.EtiquetteID_DateJournee.Text = ""
        FenetreSelectionner.EtiquetteDateJournee.Text = ""
        FenetreSelectionner.EtiquetteMontant.Text = ""
        FenetreSelectionner.EtiquetteMontantCCP.Text = ""
        FenetreSelectionner.EtiquetteMontantBncaire.Text = ""
        FenetreSelectionner.EtiquetteMontantEtablissement.Text = ""
        FenetreSelectionner.EtiquetteChequeCCP.Text = ""
        FenetreSelectionner.EtiquetteChequeBancaire.Text = ""

    End Sub
    ''' <summary>
    ''' Proposes a completion while typing. It finds the Journee with the shortest DateJournee that
    ''' starts with Texte, shows it, and selects the part the user has not typed yet. On no match,
    ''' only the id label changes, to "00000", and the other controls keep their old values.
    ''' </summary>
    Public Sub Proposer_Une_Journee_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)
        If Rechercher_La_Journee_Court(Texte) = False Then


            Fenetre.EtiquetteID_DateJournee.Text = "00000"

        Else

            ' This must follow Rechercher_La_Journee_Court, which set IdentificationJourneeCourt;
            ' JourneeCharger then holds the record shown below.
            Charger_Une_Journee(IdentificationJourneeCourt)

            Fenetre.EtiquetteID_DateJournee.Text = JourneeCharger.Identification
            ' DateJournee is a Date, so VB turns it into text here using the current culture's
            ' date format.
            Fenetre.ZoneTexteDateJournee.Text = JourneeCharger.DateJournee
            Fenetre.EtiquetteMontant.Text = JourneeCharger.Montant
            Fenetre.EtiquetteMontantCCP.Text = JourneeCharger.MontantCCP
            Fenetre.EtiquetteMontantBncaire.Text = JourneeCharger.MontantBncaire
            Fenetre.EtiquetteMontantEtablissement.Text = JourneeCharger.MontantEtablissement
            Fenetre.EtiquetteChequeCCP.Text = JourneeCharger.ChequeCCP
            Fenetre.EtiquetteChequeBancaire.Text = JourneeCharger.ChequeBancaire

            ' The caret is placed after the typed characters and the rest is selected, so the next
            ' key press replaces the proposal. For example, typing 4 characters when the full text
            ' has 10 gives SelectionStart 4 and SelectionLength 6.
            Fenetre.ZoneTexteDateJournee.SelectionStart = Len(Texte)
            Fenetre.ZoneTexteDateJournee.SelectionLength = Len(Fenetre.ZoneTexteDateJournee.Text) - Len(Texte)



        End If

    End Sub
    ''' <summary>
    ''' Makes the id list follow the index chosen in the date list, then copies both selected items
    ''' into the labels. It depends on the two lists having been filled in step by
    ''' Filtere_TABLEAU_Journees_Sur_Liste_Zone_Texte.
    ''' </summary>
    Public Sub Synchroniser_Listes_Zone_de_Texte_Journees(ByVal ListeZoneTexteIDentificateur As ComboBox, ByVal ListeZoneTexteChamp As ComboBox, ByVal EtiquetteIdentification As Label, ByVal EtiquetteChamp As Label)
        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem
    End Sub
    ''' <summary>
    ''' Inserts a Journee under a new five-digit id built from the current row count. The only
    ''' Return gives True, and errors from ADO come out as exceptions.
    ''' </summary>
    Public Function Ajouter_Une_Journee(ByVal La_Journee As Journee) As Boolean


        Dim PremiereConnexion As Boolean = True

        Dim ParcoursRecordset As Boolean
        Dim PositionIdentificateurEntier As Long
        Dim PositionIdentificateur As String

        Ouvrir_Tableau_Journees()

        ' EOF right after opening means the table has no rows, so the first id is 1.
        ParcoursRecordset = RecordsetJournees.EOF
        Select Case ParcoursRecordset
            Case False
                RecordsetJournees.MoveLast()
                ' The new number is the row count plus one. With 41 rows,
                ' PositionIdentificateurEntier is 42. The second Case compares with
                ' PremiereConnexion, which is True, so it covers the empty table.
                PositionIdentificateurEntier = (RecordsetJournees.RecordCount) + 1
            Case PremiereConnexion
                PositionIdentificateurEntier = 1
        End Select

        ' Zero-pads to at least five digits: 42 becomes "00042". Numbers above 99999 simply have
        ' more digits.
        PositionIdentificateur = Format(PositionIdentificateurEntier, "00000")
        ' This sets the id on the local copy only, because the structure was passed ByVal.
        La_Journee.Identification = PositionIdentificateur

        With RecordsetJournees
            .AddNew()
            .Fields("Identification").Value = La_Journee.Identification
            .Fields("DateJournee").Value = La_Journee.DateJournee
            .Fields("Montant").Value = La_Journee.Montant
            .Fields("MontantCCP").Value = La_Journee.MontantCCP
            .Fields("MontantBncaire").Value = La_Journee.MontantBncaire
            .Fields("MontantEtablissement").Value = La_Journee.MontantEtablissement
            .Fields("ChequeCCP").Value = La_Journee.ChequeCCP
            .Fields("ChequeBancaire").Value = La_Journee.ChequeBancaire

            ' Update writes the new row to the database; Close then releases RecordsetJournees.
            .Update()
            .Close()
        End With
        Return True
    End Function
    ''' <summary>
    ''' Overwrites every column of the row whose Identification matches, and returns False when none
    ''' does. Only the first matching row is changed, because the recordset is never moved.
    ''' </summary>
    Public Function Modifier_Une_Journee(ByVal La_Journee As Journee) As Boolean

        Ouvrir_Journee(La_Journee.Identification)

        If RecordsetUneJournee.EOF = True Then
            Modifier_Une_Journee = False

        Else

            With RecordsetUneJournee

                ' This writes back the same Identification that located the row, so the row's key
                ' is unchanged.
                .Fields("Identification").Value = La_Journee.Identification
                .Fields("DateJournee").Value = La_Journee.DateJournee
                .Fields("Montant").Value = La_Journee.Montant
                .Fields("MontantCCP").Value = La_Journee.MontantCCP
                .Fields("MontantBncaire").Value = La_Journee.MontantBncaire
                .Fields("MontantEtablissement").Value = La_Journee.MontantEtablissement
                .Fields("ChequeCCP").Value = La_Journee.ChequeCCP
                .Fields("ChequeBancaire").Value = La_Journee.ChequeBancaire

                .Update()
            End With
            Modifier_Une_Journee = True
        End If
        RecordsetUneJournee.Close()

    End Function
    ''' <summary>
    ''' Loads one row into JourneeCharger and returns True, or returns False and leaves
    ''' JourneeCharger as it was. Callers must test the result before reading JourneeCharger.
    ''' </summary>
    Public Function Charger_Une_Journee(ByVal Identification As String) As Boolean
        Ouvrir_Journee(Identification)

        If RecordsetUneJournee.EOF = True Then

            Charger_Une_Journee = False
        Else

            ' Each field goes into a typed member, so a column value that cannot convert to
            ' String, Date or Double raises an exception here.
            JourneeCharger.Identification = RecordsetUneJournee.Fields("Identification").Value
            JourneeCharger.DateJournee = RecordsetUneJournee.Fields("DateJournee").Value
            JourneeCharger.Montant = RecordsetUneJournee.Fields("Montant").Value
            JourneeCharger.MontantCCP = RecordsetUneJournee.Fields("MontantCCP").Value
            JourneeCharger.MontantBncaire = RecordsetUneJournee.Fields("MontantBncaire").Value
            JourneeCharger.MontantEtablissement = RecordsetUneJournee.Fields("MontantEtablissement").Value
            JourneeCharger.ChequeCCP = RecordsetUneJournee.Fields("ChequeCCP").Value
            JourneeCharger.ChequeBancaire = RecordsetUneJournee.Fields("ChequeBancaire").Value
            Charger_Une_Journee = True
        End If
        ' Closed on both paths, so callers can call this again at once, as
        ' Replace_Identificateur_Journee_Sur_Grid does for each row.
        RecordsetUneJournee.Close()
    End Function

    ''' <summary>
    ''' Fills an add/modify form from one row and returns whether it was found. When it is missing,
    ''' the form is reset to the "00000" placeholder id and empty fields, the same placeholder
    ''' Proposer_Une_Journee_Plus_Court shows.
    ''' </summary>
    Public Function Charger_Une_Journee_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean


        Ouvrir_Journee(Identification)

        ''===================================================================''
        ''                   Journee non existante
        ''===================================================================''

        If RecordsetUneJournee.EOF = True Then

            ' The recordset is closed before the early Return so nothing is left open on the
            ' not-found path.
            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
            FenetreAjouterModifier.ZoneTexteDateJournee.Text = ""
            FenetreAjouterModifier.EtiquetteMontant.Text = ""
            FenetreAjouterModifier.EtiquetteMontantCCP.Text = ""
            FenetreAjouterModifier.EtiquetteMontantBncaire.Text = ""
            FenetreAjouterModifier.EtiquetteMontantEtablissement.Text = ""
            FenetreAjouterModifier.ZoneTexteChequeCCP.Text = ""
            FenetreAjouterModifier.ZoneTexteChequeBancaire.Text = ""

            RecordsetUneJournee.Close()
            Return False
        End If

        ''===================================================================''
        ''                   Journee  existante
        ''===================================================================''

        FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUneJournee.Fields("Identification").Value
        FenetreAjouterModifier.ZoneTexteDateJournee.Text = RecordsetUneJournee.Fields("DateJournee").Value
        FenetreAjouterModifier.EtiquetteMontant.Text = RecordsetUneJournee.Fields("Montant").Value
        FenetreAjouterModifier.EtiquetteMontantCCP.Text = RecordsetUneJournee.Fields("MontantCCP").Value
        FenetreAjouterModifier.EtiquetteMontantBncaire.Text = RecordsetUneJournee.Fields("MontantBncaire").Value
        FenetreAjouterModifier.EtiquetteMontantEtablissement.Text = RecordsetUneJournee.Fields("MontantEtablissement").Value
        FenetreAjouterModifier.ZoneTexteChequeCCP.Text = RecordsetUneJournee.Fields("ChequeCCP").Value
        FenetreAjouterModifier.ZoneTexteChequeBancaire.Text = RecordsetUneJournee.Fields("ChequeBancaire").Value
        RecordsetUneJournee.Close()
        Return True

    End Function
    ''' <summary>
    ''' Same as Charger_Une_Journee_A_Modifier, except the id goes into EtiquetteID_DateJournee, the
    ''' control name that Proposer_Une_Journee_Plus_Court also uses.
    ''' </summary>
    Public Function Charger_Une_Journee_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean

        Ouvrir_Journee(Identification)


        If RecordsetUneJournee.EOF = True Then

            FenetreAjouterModifier.EtiquetteID_DateJournee.Text = "00000"
            FenetreAjouterModifier.ZoneTexteDateJournee.Text = ""
            FenetreAjouterModifier.EtiquetteMontant.Text = ""
            FenetreAjouterModifier.EtiquetteMontantCCP.Text = ""
            FenetreAjouterModifier.EtiquetteMontantBncaire.Text = ""
            FenetreAjouterModifier.EtiquetteMontantEtablissement.Text = ""
            FenetreAjouterModifier.ZoneTexteChequeCCP.Text = ""
            FenetreAjouterModifier.ZoneTexteChequeBancaire.Text = ""

            RecordsetUneJournee.Close()
            Return False
        End If

        FenetreAjouterModifier.EtiquetteID_DateJournee.Text = RecordsetUneJournee.Fields("Identification").Value
        FenetreAjouterModifier.ZoneTexteDateJournee.Text = RecordsetUneJournee.Fields("DateJournee").Value
        FenetreAjouterModifier.EtiquetteMontant.Text = RecordsetUneJournee.Fields("Montant").Value
        FenetreAjouterModifier.EtiquetteMontantCCP.Text = RecordsetUneJournee.Fields("MontantCCP").Value
        FenetreAjouterModifier.EtiquetteMontantBncaire.Text = RecordsetUneJournee.Fields("MontantBncaire").Value
        FenetreAjouterModifier.EtiquetteMontantEtablissement.Text = RecordsetUneJournee.Fields("MontantEtablissement").Value
        FenetreAjouterModifier.ZoneTexteChequeCCP.Text = RecordsetUneJournee.Fields("ChequeCCP").Value
        FenetreAjouterModifier.ZoneTexteChequeBancaire.Text = RecordsetUneJournee.Fields("ChequeBancaire").Value
        RecordsetUneJournee.Close()
        Return True


    End Function
    ''' <summary>
    ''' Shows one row on a selection form and returns whether it was found. On a miss, every label
    ''' shows "." instead of being blanked. The miss path writes EtiquetteID_DateJournee but the
    ''' found path writes EtiquetteIdentification, so the form needs both controls.
    ''' </summary>
    Public Function Selection_Une_Journee(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Ouvrir_Journee(Identification)

        If RecordsetUneJournee.EOF = True Then

            FenetreSelectionner.EtiquetteID_DateJournee.Text = "."
            FenetreSelectionner.EtiquetteDateJournee.Text = "."
            FenetreSelectionner.EtiquetteMontant.Text = "."
            FenetreSelectionner.EtiquetteMontantCCP.Text = "."
            FenetreSelectionner.EtiquetteMontantBncaire.Text = "."
            FenetreSelectionner.EtiquetteMontantEtablissement.Text = "."
            FenetreSelectionner.EtiquetteChequeCCP.Text = "."
            FenetreSelectionner.EtiquetteChequeBancaire.Text = "."
            RecordsetUneJournee.Close()
            Return False
        End If

        FenetreSelectionner.EtiquetteIdentification.Text = RecordsetUneJournee.Fields("Identification").Value
        FenetreSelectionner.EtiquetteDateJournee.Text = RecordsetUneJournee.Fields("DateJournee").Value
        FenetreSelectionner.EtiquetteMontant.Text = RecordsetUneJournee.Fields("Montant").Value
        FenetreSelectionner.EtiquetteMontantCCP.Text = RecordsetUneJournee.Fields("MontantCCP").Value
        FenetreSelectionner.EtiquetteMontantBncaire.Text = RecordsetUneJournee.Fields("MontantBncaire").Value
        FenetreSelectionner.EtiquetteMontantEtablissement.Text = RecordsetUneJournee.Fields("MontantEtablissement").Value
        FenetreSelectionner.EtiquetteChequeCCP.Text = RecordsetUneJournee.Fields("ChequeCCP").Value
        FenetreSelectionner.EtiquetteChequeBancaire.Text = RecordsetUneJournee.Fields("ChequeBancaire").Value
        RecordsetUneJournee.Close()
        Return True
    End Function
    ''' <summary>
    ''' Same as Selection_Une_Journee, but both paths write the id to EtiquetteID_DateJournee, so
    ''' only that id control is needed.
    ''' </summary>
    Public Function Selection_Une_Journee_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Ouvrir_Journee(Identification)


        If RecordsetUneJournee.EOF = True Then

            FenetreSelectionner.EtiquetteID_DateJournee.Text = "."
            FenetreSelectionner.EtiquetteDateJournee.Text = "."
            FenetreSelectionner.EtiquetteMontant.Text = "."
            FenetreSelectionner.EtiquetteMontantCCP.Text = "."
            FenetreSelectionner.EtiquetteMontantBncaire.Text = "."
            FenetreSelectionner.EtiquetteMontantEtablissement.Text = "."
            FenetreSelectionner.EtiquetteChequeCCP.Text = "."
            FenetreSelectionner.EtiquetteChequeBancaire.Text = "."
            RecordsetUneJournee.Close()
            Return False
        End If

        FenetreSelectionner.EtiquetteID_DateJournee.Text = RecordsetUneJournee.Fields("Identification").Value
        FenetreSelectionner.EtiquetteDateJournee.Text = RecordsetUneJournee.Fields("DateJournee").Value
        FenetreSelectionner.EtiquetteMontant.Text = RecordsetUneJournee.Fields("Montant").Value
        FenetreSelectionner.EtiquetteMontantCCP.Text = RecordsetUneJournee.Fields("MontantCCP").Value
        FenetreSelectionner.EtiquetteMontantBncaire.Text = RecordsetUneJournee.Fields("MontantBncaire").Value
        FenetreSelectionner.EtiquetteMontantEtablissement.Text = RecordsetUneJournee.Fields("MontantEtablissement").Value
        FenetreSelectionner.EtiquetteChequeCCP.Text = RecordsetUneJournee.Fields("ChequeCCP").Value
        FenetreSelectionner.EtiquetteChequeBancaire.Text = RecordsetUneJournee.Fields("ChequeBancaire").Value
        RecordsetUneJournee.Close()
        Return True
    End Function


    ''' <summary>
    ''' Finds, among rows whose DateJournee starts with TexteaChercher, the one with the shortest
    ''' value, and puts its id in IdentificationJourneeCourt. Returns False with that field
    ''' unchanged when no row matches.
    ''' </summary>
    Public Function Rechercher_La_Journee_Court(ByVal TexteaChercher As String) As Boolean


        ' Quotes are doubled, then % is added, so the text is matched as a prefix. Any % or _ the
        ' user types also acts as a wildcard.
        Dim RequeteCourt As String = "Select * From Journees Where DateJournee Like '" & Replace(TexteaChercher, "'", "''") & "%'"
        Dim LongueurDuCourtCours As Integer
        Dim LongueurDuCourtMax As Integer

        Ouvrir_Tableau_Journees_Filtrer(RequeteCourt)

        If RecordsetJourneesFiltrer.EOF = True Then


            Rechercher_La_Journee_Court = False
        Else

            Dim IdCourt As String = ""

            While RecordsetJourneesFiltrer.EOF = False

                ' Len measures the field value of the current row and is compared with the
                ' shortest length found so far.
                LongueurDuCourtCours = Len(RecordsetJourneesFiltrer.Fields("DateJournee").Value)
                ' LongueurDuCourtMax starts at 0, so the first row always sets the starting
                ' shortest length and id.
                Select Case LongueurDuCourtMax
                    Case Is <= 0
                        LongueurDuCourtMax = LongueurDuCourtCours
                        IdCourt = RecordsetJourneesFiltrer.Fields("Identification").Value

                End Select

                ' Only a strictly shorter value replaces the choice, so ties keep the earlier row.
                ' For lengths 10, 8, 8, the second row wins.
                Select Case LongueurDuCourtCours
                    Case Is = LongueurDuCourtMax
                    Case Is < LongueurDuCourtMax
                        IdCourt = RecordsetJourneesFiltrer.Fields("Identification").Value
                        LongueurDuCourtMax = Len(RecordsetJourneesFiltrer.Fields("DateJournee").Value)
                    Case Is > LongueurDuCourtMax
                End Select

                RecordsetJourneesFiltrer.MoveNext()
            End While
            ' Written only on this path, so a failed search keeps the previous id, and callers
            ' must check the return value first.
            IdentificationJourneeCourt = IdCourt
            Rechercher_La_Journee_Court = True
        End If
        RecordsetJourneesFiltrer.Close()
    End Function


End Module
