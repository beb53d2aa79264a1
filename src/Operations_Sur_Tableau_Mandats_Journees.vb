''' <summary>
''' Reads and writes rows of the Mandats_Journees table (columns Identification, ID_Mandat,
''' ID_Journee) through ADO recordsets, and shows them in flex grids, combo boxes and late-bound
''' form labels. Three module-level recordsets are reopened by the Ouvrir_* routines, and each
''' routine that reads one closes it afterwards. Single-record lookups all go through
''' Ouvrir_Mandat_Journee, keyed on Identification. List and grid fills go through the filtered
''' recordset, using an SQL statement supplied by the caller. Charger_Un_Mandat_Journee and
''' Rechercher_Le_Mandat_Journee_Court leave their results in public module variables, which
''' Proposer_Un_Mandat_Journee_Plus_Court and Replace_Identificateur_Mandat_Journee_Sur_Grid read
''' right after calling them.
''' </summary>
Module Operations_Sur_Tableau_Mandats_Journees
    '
    '************************************************************************************
    '                           OPERATIONS STRUCTURE
    '************************************************************************************
    '
    '===========================Structure Mandat Journee==================================
    Structure MandatJournee
        ''' <summary>
        ''' Each field mirrors a column of the same name in Mandats_Journees. Identification is the
        ''' five-digit, zero-padded key that Ajouter_Un_Mandat_Journee generates, for example
        ''' "00007".
        ''' </summary>
        Dim Identification As String
        Dim ID_Mandat As String
        Dim ID_Journee As String
    End Structure
    '
    '===========================Variable Mandat Journee==========================================
    Public MandatJourneeCharger As MandatJournee
    ''' <summary>
    ''' Set only by Rechercher_Le_Mandat_Journee_Court to the Identification of the best prefix
    ''' match. Proposer_Un_Mandat_Journee_Plus_Court then passes it to Charger_Un_Mandat_Journee,
    ''' which fills MandatJourneeCharger. Both values persist between calls, so they hold whatever
    ''' the last successful call left.
    ''' </summary>
    Public ID_MandatMandatJourneeCourt As String
    '
    '************************************************************************************
    '                           OPERATIONS RECORDSET
    '************************************************************************************
    '
    '====================================Variables Recordset===============================
    Public RecordsetMandatsJournees As ADODB.Recordset
    ''' <summary>
    ''' Recreated by every call to Ouvrir_Tableau_Mandats_Journees_Filtrer. The grid fill, combo
    ''' fill and prefix search each read it to the end and then close it.
    ''' </summary>
    Public RecordsetMandatsJourneesFiltrer As ADODB.Recordset
    ''' <summary>
    ''' Holds the rows matching one Identification. It is recreated by Ouvrir_Mandat_Journee and
    ''' closed by every routine that calls it, once the fields have been copied out.
    ''' </summary>
    Public RecordsetUnMandatJournee As ADODB.Recordset
    '
    '===========================Ouvrir Tableau Mandats_Journees==================================
    Public Sub Ouvrir_Tableau_Mandats_Journees()
        Dim Requette As String
        Requette = "Select * From Mandats_Journees"
        ' The recordset is left open on the whole table, with an updatable server-side cursor, so
        ' that Ajouter_Un_Mandat_Journee can count rows and call AddNew and Update on it before
        ' closing it.
        RecordsetMandatsJournees = New ADODB.Recordset
        With RecordsetMandatsJournees
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseServer
            .Open(Requette)
        End With
    End Sub
    '
    '************************************************************************************
    '                           OPERATION TABLEAU
    '************************************************************************************
    '
    '=========================Ouvrir Tableau Filtrer Mandats_Journees================================
    Public Sub Ouvrir_Tableau_Mandats_Journees_Filtrer(ByVal RequetteFilter As String)
        ' RequetteFilter is executed verbatim as a complete SQL statement. Callers must build it
        ' themselves and make it return at least the columns the reader uses: Identification and
        ' ID_Mandat, plus ID_Journee for the grid.
        RecordsetMandatsJourneesFiltrer = New ADODB.Recordset
        With RecordsetMandatsJourneesFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseServer
            .Open(RequetteFilter)
        End With
    End Sub
    '
    '==============Afficher Tableau Filtrer Mandats_Journees Sur MicrosoftFlexGrid================
    Public Sub Afficher_Tableau_Mandats_Journees_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim NumeroDeLigne As Integer
        Ouvrir_Tableau_Mandats_Journees_Filtrer(RequetteFilter)
        ' Row 0 is treated as the header set by Redimonsionner_Grid_Pour_Tableau_Mandats_Journees,
        ' so an empty result shrinks the grid to that header alone.
        If RecordsetMandatsJourneesFiltrer.EOF = True Then
            MicrosoftFlexGrid.Rows = 1
        Else
            Do While RecordsetMandatsJourneesFiltrer.EOF = 0
                NumeroDeLigne += 1
                ' The grid grows by one row per record before the cells are written. Three records
                ' therefore end with Rows = 4, with data in rows 1 to 3.
                MicrosoftFlexGrid.Rows = NumeroDeLigne + 1
                MicrosoftFlexGrid.set_TextMatrix(NumeroDeLigne, 0, RecordsetMandatsJourneesFiltrer.Fields("Identification").Value)
                MicrosoftFlexGrid.set_TextMatrix(NumeroDeLigne, 1, RecordsetMandatsJourneesFiltrer.Fields("ID_Mandat").Value)
                MicrosoftFlexGrid.set_TextMatrix(NumeroDeLigne, 2, RecordsetMandatsJourneesFiltrer.Fields("ID_Journee").Value)
                RecordsetMandatsJourneesFiltrer.MoveNext()
            Loop
        End If
        RecordsetMandatsJourneesFiltrer.Close()
    End Sub
    '
    '==============================Ouvrir Mandats_Journees===================================
    Public Sub Ouvrir_Mandat_Journee(ByVal Identification As String)
        Dim Requette As String
        ' Single quotes are doubled so the value stays inside the SQL literal, turning O'Neil into
        ' O''Neil. No wildcard is appended, so Like behaves as an equality test unless the value
        ' itself contains wildcard characters.
        Requette = "Select * From " & "Mandats_Journees WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"
        RecordsetUnMandatJournee = New ADODB.Recordset
        With RecordsetUnMandatJournee
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseServer
            .Open(Requette)
        End With
    End Sub

    '
    '==============================Afficher Detail TableauMandats_Journees Sur MicrosoftFlexGrid===================================
    Public Sub Afficher_Detail_Mandat_Journee_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim NumeroDeLigne As Integer
        Call Ouvrir_Mandat_Journee(Identification)
        ' With no match, the value column of the three-row layout from
        ' Redimonsionner_Grid_Proprieter_Tableau_Mandats_Journees is blanked rather than left
        ' showing a previous record.
        If RecordsetUnMandatJournee.EOF = True Then
            MicrosoftFlexGrid.set_TextMatrix(0, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(1, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(2, 1, "")
        Else
            Do While RecordsetUnMandatJournee.EOF = 0
                NumeroDeLigne += 1
                ' Values go into column 1 of rows 0 to 2, beside the labels in column 0. If
                ' several rows matched, each pass overwrites the same cells and the last record
                ' read is what stays shown.
                MicrosoftFlexGrid.Rows = 3
                MicrosoftFlexGrid.set_TextMatrix(0, 1, RecordsetUnMandatJournee.Fields("Identification").Value)
                MicrosoftFlexGrid.set_TextMatrix(1, 1, RecordsetUnMandatJournee.Fields("ID_Mandat").Value)
                MicrosoftFlexGrid.set_TextMatrix(2, 1, RecordsetUnMandatJournee.Fields("ID_Journee").Value)
                RecordsetUnMandatJournee.MoveNext()
            Loop
        End If
        RecordsetUnMandatJournee.Close()
    End Sub
    '
    '************************************************************************************
    '                          OPERATION DU TABLEAU MandatJournee
    '************************************************************************************
    '
    '===================Redimmensionner Grid Pour MicrosoftFlexGrid================
    Public Sub Redimonsionner_Grid_Pour_Tableau_Mandats_Journees(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        ' Builds a horizontal layout: one header row and one column per field. The filtered-grid
        ' routine then appends one row per record.
        MicrosoftFlexGrid.Cols() = 3
        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(0, 1, "ID_Mandat:")
        MicrosoftFlexGrid.set_TextMatrix(0, 2, "ID_Journee:")
        ' All three columns get the same width: 33 percent of the control Width, multiplied by the
        ' factor 14.3.
        MicrosoftFlexGrid.set_ColWidth(0, MicrosoftFlexGrid.Width * 33 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(1, MicrosoftFlexGrid.Width * 33 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(2, MicrosoftFlexGrid.Width * 33 / 100 * 14.3)
    End Sub
    '
    '************************************************************************************
    '                         OPERATIONS SUR MANDAT_JOURNEE + GRID
    '************************************************************************************
    '
    '=================================RemplacerMandat_Journee Par ID_MandatD sur GRID===============
    Public Sub Replace_Identificateur_Mandat_Journee_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, ByVal IndexColone As Integer)
        Dim NombreDeLigne As Integer
        Dim FinRechercher As Boolean
        Dim LeVariantEstChargerCorrectement As Boolean = True
        Dim La As Boolean
        ' Walks the data rows from 1 to Rows - 1, skipping header row 0. Each cell in column
        ' IndexColone is treated as an Identification and looked up through
        ' Charger_Un_Mandat_Journee.
        Do While FinRechercher = False And NombreDeLigne < MicrosoftFlexGrid.Rows - 1
            NombreDeLigne = NombreDeLigne + 1
            La = Charger_Un_Mandat_Journee(MicrosoftFlexGrid.get_TextMatrix(NombreDeLigne, IndexColone))
            Select Case La
                Case True
                    Select Case LeVariantEstChargerCorrectement
                        Case True
                            ' On a match the cell is rewritten with the ID_Mandat held in
                            ' MandatJourneeCharger. A cell whose text matches no Identification
                            ' keeps its text, because nothing is written when La is False.
                            MicrosoftFlexGrid.set_TextMatrix(NombreDeLigne, IndexColone, MandatJourneeCharger.ID_Mandat)
                    End Select
                Case Else
                    FinRechercher = False
            End Select
            Select Case NombreDeLigne
                Case MicrosoftFlexGrid.Rows
                    FinRechercher = True
                Case Else
                    FinRechercher = False
            End Select
        Loop
    End Sub
    '
    '***************************************************************************************
    '                           GESTION DU GRID
    '***************************************************************************************
    '
    '===================Redimmensionner Grid Pour GridMandat_Journee================
    Public Sub Redimonsionner_Grid_Proprieter_Tableau_Mandats_Journees(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        With MicrosoftFlexGrid
            ' Builds a vertical record view: the field labels sit in column 0 of rows 0 to 2, and
            ' Afficher_Detail_Mandat_Journee_Sur_Grid fills column 1.
            .Cols() = 2
            .Rows() = 3
            .set_TextMatrix(0, 0, "Identification:")
            .set_TextMatrix(1, 0, "ID_Mandat:")
            .set_TextMatrix(2, 0, "ID_Journee:")
            ' Splits the width 20/80 between the label column and the value column, each
            ' multiplied by the factor 14.6.
            .set_ColWidth(0, .Width * 0.2 * 14.6)
            .set_ColWidth(1, .Width * 0.8 * 14.6)
        End With
    End Sub
    '
    '************************************************************************************
    '                          OPERATIONS SUR TABLEAU ET LISTEZONETEXTE
    '************************************************************************************
    '
    '========================Filtrer Tableau Mandats_Journees Sur ListeZoneTexte======================
    Public Sub Filtere_TABLEAU_Mandats_Journees_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As System.Windows.Forms.ComboBox, ByVal ListeZoneTexteChamps As System.Windows.Forms.ComboBox, ByVal RequetteFilter As String)
        Dim LeIndex As Integer
        ' Both lists are emptied from the last index down to 0, so the remaining indexes stay
        ' valid after each removal. Items are removed from the second list at the same index, so
        ' it must hold at least as many items as the first list.
        If ListeZoneTexteID_Champs.Items.Count <> 0 Then
            LeIndex = ListeZoneTexteID_Champs.Items.Count - 1
            Do
                ListeZoneTexteID_Champs.Items.RemoveAt(LeIndex)
                ListeZoneTexteChamps.Items.RemoveAt(LeIndex)
                LeIndex = LeIndex - 1
            Loop Until LeIndex < 0
        End If
        Call Ouvrir_Tableau_Mandats_Journees_Filtrer(RequetteFilter)
        ' An empty result leaves both lists empty.
        If RecordsetMandatsJourneesFiltrer.EOF = True Then
        Else
            Do While RecordsetMandatsJourneesFiltrer.EOF = 0
                LeIndex = LeIndex + 1
                ' The two lists are filled in step, so index n in each holds the Identification
                ' and the ID_Mandat of the same record.
                ' Synchroniser_Listes_Zone_de_Texte_Mandats_Journees depends on this alignment.
                ListeZoneTexteID_Champs.Items.Add(RecordsetMandatsJourneesFiltrer.Fields("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetMandatsJourneesFiltrer.Fields("ID_Mandat").Value)
                RecordsetMandatsJourneesFiltrer.MoveNext()
            Loop
        End If
        RecordsetMandatsJourneesFiltrer.Close()
    End Sub
    '
    '==========================Initialisation pour un Mandat_Journee Selectionner
    Public Sub Initialisation_Un_Mandat_Journee_Selectionner(ByVal FenetreSelectionner As Object)
        ' The parameter is typed Object, so these members are resolved by late binding at run
        ' time. A form lacking any of these labels raises an error only when the call runs.
        FenetreSelectionner.EtiquetteID_ID_Mandat.Text = ""
        FenetreSelectionner.EtiquetteID_Mandat.Text = ""
        FenetreSelectionner.EtiquetteID_Journee.Text = ""
    End Sub
    '
    '==========================ProposerMandat_Journee Plus Court Selectionner
    Public Sub Proposer_Un_Mandat_Journee_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)
        ' No ID_Mandat starts with the typed text, so the form shows the placeholder key "00000"
        ' and the other fields are left as they were.
        If Rechercher_Le_Mandat_Journee_Court(Texte) = False Then
            Fenetre.EtiquetteID_ID_Mandat.Text = "00000"
        Else
            ' Loads the record with the shortest ID_Mandat that begins with Texte and copies its
            ' three values onto the form.
            Call Charger_Un_Mandat_Journee(ID_MandatMandatJourneeCourt)
            Fenetre.EtiquetteID_ID_Mandat.Text = MandatJourneeCharger.Identification
            Fenetre.ZoneTexteID_Mandat.Text = MandatJourneeCharger.ID_Mandat
            Fenetre.EtiquetteID_Journee.Text = MandatJourneeCharger.ID_Journee
            ' Selects the completed suffix so that further typing replaces it. For Texte "AB" and
            ' ID_Mandat "ABCD", the selection starts at 2 with length 2, highlighting "CD".
            Fenetre.ZoneTexteID_Mandat.SelectionStart = Len(Texte)
            Fenetre.ZoneTexteID_Mandat.SelectionLength = Len(Fenetre.ZoneTexteID_Mandat.Text) - Len(Texte)
        End If
    End Sub
    '
    '==========================Synchroniser ListeZoneTexte_Mandat_Journee 
    Public Sub Synchroniser_Listes_Zone_de_Texte_Mandats_Journees(ByVal ListeZoneTexteIDentificateur As System.Windows.Forms.ComboBox, ByVal ListeZoneTexteChamp As System.Windows.Forms.ComboBox, ByVal EtiquetteIdentification As System.Windows.Forms.Label, ByVal EtiquetteChamp As System.Windows.Forms.Label)
        ' Copies the selected index from the ID_Mandat list to the Identification list, which is
        ' valid only because the two lists were filled in parallel.
        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem
    End Sub
    '
    '************************************************************************************
    '                          GESTION DU MANDAT_JOURNEE
    '************************************************************************************
    '
    '============================Ajouter MANDAT_JOURNEE=================================
    Public Function Ajouter_Un_Mandat_Journee(ByVal Le_MandatJournee As MandatJournee) As Boolean
        Dim LeVariantEstAjouterCorrectement As Boolean = True
        Dim ID_MandatDeMandatJournee As Long
        Call Ouvrir_Tableau_Mandats_Journees()
        ' EOF is a Boolean, so Case 0 matches False (the table has rows), and the second case,
        ' whose variable is always True, matches an empty table.
        Select Case RecordsetMandatsJournees.EOF
            Case 0
                RecordsetMandatsJournees.MoveLast()
                ' The new key is the row count plus one, read after moving to the last record.
                ID_MandatDeMandatJournee = RecordsetMandatsJournees.RecordCount + 1
            Case LeVariantEstAjouterCorrectement
                ID_MandatDeMandatJournee = 1
        End Select
        ' Twelve existing rows give "00013", and an empty table gives "00001". Because the
        ' structure is passed ByVal, the generated Identification is stored only in this local
        ' copy, and the caller's structure does not receive it.
        Le_MandatJournee.Identification = Format(ID_MandatDeMandatJournee, "00000")
        RecordsetMandatsJournees.AddNew()
        RecordsetMandatsJournees.Fields("Identification").Value = Le_MandatJournee.Identification
        RecordsetMandatsJournees.Fields("ID_Mandat").Value = Le_MandatJournee.ID_Mandat
        RecordsetMandatsJournees.Fields("ID_Journee").Value = Le_MandatJournee.ID_Journee
        RecordsetMandatsJournees.Update()
        RecordsetMandatsJournees.Close()
        Ajouter_Un_Mandat_Journee = True
    End Function
    '
    '============================Modifier MANDAT_JOURNEE=================================
    Public Function Modifier_Un_Mandat_Journee(ByVal Le_MandatJournee As MandatJournee) As Boolean
        ' The record is found by Identification. Identification is then written back with the same
        ' value, and the other two fields are overwritten. Returns False, changing nothing, when
        ' no row has that key.
        Call Ouvrir_Mandat_Journee(Le_MandatJournee.Identification)
        If RecordsetUnMandatJournee.EOF = True Then
            Modifier_Un_Mandat_Journee = False
        Else
            RecordsetUnMandatJournee.Fields("Identification").Value = Le_MandatJournee.Identification
            RecordsetUnMandatJournee.Fields("ID_Mandat").Value = Le_MandatJournee.ID_Mandat
            RecordsetUnMandatJournee.Fields("ID_Journee").Value = Le_MandatJournee.ID_Journee
            RecordsetUnMandatJournee.Update()
            Modifier_Un_Mandat_Journee = True
        End If
        RecordsetUnMandatJournee.Close()
    End Function
    '
    '============================Charger MANDAT_JOURNEE==============================
    Public Function Charger_Un_Mandat_Journee(ByVal Identification As String) As Boolean
        Call Ouvrir_Mandat_Journee(Identification)
        ' On a miss, MandatJourneeCharger keeps its previous contents, so callers must check the
        ' return value before reading it.
        If RecordsetUnMandatJournee.EOF = True Then
            Charger_Un_Mandat_Journee = False
        Else
            MandatJourneeCharger.Identification = RecordsetUnMandatJournee.Fields("Identification").Value
            MandatJourneeCharger.ID_Mandat = RecordsetUnMandatJournee.Fields("ID_Mandat").Value
            MandatJourneeCharger.ID_Journee = RecordsetUnMandatJournee.Fields("ID_Journee").Value
            Charger_Un_Mandat_Journee = True
        End If
        RecordsetUnMandatJournee.Close()
    End Function
    '
    '============================Charger MANDAT_JOURNEE A Modifier===============================
    Public Function Charger_Un_Mandat_Journee_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        Call Ouvrir_Mandat_Journee(Identification)
        ' A miss shows "00000" as the key and blanks the other two labels, so the form never keeps
        ' values from an earlier record.
        If RecordsetUnMandatJournee.EOF = True Then
            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Mandat.Text = ""
            FenetreAjouterModifier.EtiquetteID_Journee.Text = ""
            RecordsetUnMandatJournee.Close()
            Charger_Un_Mandat_Journee_A_Modifier = False
        Else
            FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUnMandatJournee.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Mandat.Text = RecordsetUnMandatJournee.Fields("ID_Mandat").Value
            FenetreAjouterModifier.EtiquetteID_Journee.Text = RecordsetUnMandatJournee.Fields("ID_Journee").Value
            RecordsetUnMandatJournee.Close()
            Charger_Un_Mandat_Journee_A_Modifier = True
        End If
    End Function
    '
    '============================Charger MANDAT_JOURNEE A Modifier Mixte===============================
    Public Function Charger_Un_Mandat_Journee_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        ' Same as Charger_Un_Mandat_Journee_A_Modifier, except that the key goes into
        ' EtiquetteID_ID_Mandat rather than EtiquetteIdentification, for forms that use that label
        ' name.
        Call Ouvrir_Mandat_Journee(Identification)
        If RecordsetUnMandatJournee.EOF = True Then
            FenetreAjouterModifier.EtiquetteID_ID_Mandat.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Mandat.Text = ""
            FenetreAjouterModifier.EtiquetteID_Journee.Text = ""
            RecordsetUnMandatJournee.Close()
            Charger_Un_Mandat_Journee_A_Modifier_Mixte = False
        Else
            FenetreAjouterModifier.EtiquetteID_ID_Mandat.Text = RecordsetUnMandatJournee.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Mandat.Text = RecordsetUnMandatJournee.Fields("ID_Mandat").Value
            FenetreAjouterModifier.EtiquetteID_Journee.Text = RecordsetUnMandatJournee.Fields("ID_Journee").Value
            RecordsetUnMandatJournee.Close()
            Charger_Un_Mandat_Journee_A_Modifier_Mixte = True
        End If
    End Function
    '
    '============================Selectionner MANDAT_JOURNEE==============================
    Public Function Selection_Un_Mandat_Journee(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Call Ouvrir_Mandat_Journee(Identification)
        ' A miss fills the three labels with "." instead of blanks.
        If RecordsetUnMandatJournee.EOF = True Then
            FenetreSelectionner.EtiquetteID_ID_Mandat.Text = "."
            FenetreSelectionner.EtiquetteID_Mandat.Text = "."
            FenetreSelectionner.EtiquetteID_Journee.Text = "."
            Selection_Un_Mandat_Journee = False
        Else
            ' On a hit, the key is written to EtiquetteIdentification, while the miss branch
            ' writes to EtiquetteID_ID_Mandat. The form therefore needs both labels.
            FenetreSelectionner.EtiquetteIdentification.Text = RecordsetUnMandatJournee.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Mandat.Text = RecordsetUnMandatJournee.Fields("ID_Mandat").Value
            FenetreSelectionner.EtiquetteID_Journee.Text = RecordsetUnMandatJournee.Fields("ID_Journee").Value
            Selection_Un_Mandat_Journee = True
        End If
        RecordsetUnMandatJournee.Close()
    End Function
    '
    '============================Selectionner MANDAT_JOURNEE Mixte==============================
    Public Function Selection_Un_Mandat_Journee_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Call Ouvrir_Mandat_Journee(Identification)
        ' The same lookup as Selection_Un_Mandat_Journee, except that EtiquetteID_ID_Mandat
        ' receives the key in both branches.
        If RecordsetUnMandatJournee.EOF = True Then
            FenetreSelectionner.EtiquetteID_ID_Mandat.Text = "."
            FenetreSelectionner.EtiquetteID_Mandat.Text = "."
            FenetreSelectionner.EtiquetteID_Journee.Text = "."
            Selection_Un_Mandat_Journee_Mixte = False
        Else
            FenetreSelectionner.EtiquetteID_ID_Mandat.Text = RecordsetUnMandatJournee.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Mandat.Text = RecordsetUnMandatJournee.Fields("ID_Mandat").Value
            FenetreSelectionner.EtiquetteID_Journee.Text = RecordsetUnMandatJournee.Fields("ID_Journee").Value
            Selection_Un_Mandat_Journee_Mixte = True
        End If
        RecordsetUnMandatJournee.Close()
    End Function
    '
    '=============================Charger MANDAT_JOURNEE Plus Court================================
    Public Function Rechercher_Le_Mandat_Journee_Court(ByVal TexteaChercher As String) As Boolean
        Dim CeFiltre As String
        Dim ID_MandatPlusCourt As String
        Dim LeID_MandatCourt As Integer
        Dim CeID_Mandat As Integer
        ' Matches every row whose ID_Mandat begins with the text, because % is appended after the
        ' quotes are doubled. An empty text therefore matches all rows.
        CeFiltre = "Select * From Mandats_Journees Where ID_Mandat Like '" & Replace(TexteaChercher, "'", "''") & "%'"
        Call Ouvrir_Tableau_Mandats_Journees_Filtrer(CeFiltre)
        If RecordsetMandatsJourneesFiltrer.EOF = True Then
            Rechercher_Le_Mandat_Journee_Court = False
        Else
            ID_MandatPlusCourt = ""
            Do While RecordsetMandatsJourneesFiltrer.EOF = 0
                CeID_Mandat = Len(RecordsetMandatsJourneesFiltrer.Fields("ID_Mandat").Value)
                ' LeID_MandatCourt starts at 0, so the first record read seeds both the shortest
                ' length and its Identification.
                Select Case LeID_MandatCourt
                    Case Is <= 0
                        LeID_MandatCourt = CeID_Mandat
                        ID_MandatPlusCourt = RecordsetMandatsJourneesFiltrer.Fields("Identification").Value
                End Select
                ' Only a strictly shorter ID_Mandat replaces the current pick, so among equal
                ' lengths the first record read wins. For example, lengths 4, 3 and 3 read in that
                ' order select the second record.
                Select Case CeID_Mandat
                    Case Is = LeID_MandatCourt
                    Case Is < LeID_MandatCourt
                        ID_MandatPlusCourt = RecordsetMandatsJourneesFiltrer.Fields("Identification").Value
                        LeID_MandatCourt = Len(RecordsetMandatsJourneesFiltrer.Fields("ID_Mandat").Value)
                    Case Is > LeID_MandatCourt
                End Select
                RecordsetMandatsJourneesFiltrer.MoveNext()
            Loop
            ' The chosen Identification is published through the module variable, not the return
            ' value. The Boolean return only says whether any prefix match existed.
            ID_MandatMandatJourneeCourt = ID_MandatPlusCourt
            Rechercher_Le_Mandat_Journee_Court = True
        End If
        RecordsetMandatsJourneesFiltrer.Close()
    End Function
End Module
