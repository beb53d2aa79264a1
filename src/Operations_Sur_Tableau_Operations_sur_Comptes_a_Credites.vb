' Reads and writes the Operations_sur_Comptes_a_Credites table through ADO recordsets, and shows
' its rows in MSFlexGrid controls, combo boxes and form labels. Three module-level recordsets are
' shared. Each Ouvrir routine replaces one of them with a freshly opened recordset, and the
' display, load, add and edit routines call the matching Ouvrir, read or update rows, then close
' it. A grid is expected to be shaped by one of the Redimonsionner routines before the list or
' detail routines fill it. Charger_Une_Operation_sur_Compte_a_Credite leaves its result in the
' shared OperationsurCompteaCrediteCharger structure, which Replace_Identificateur reads back, and
' forms are passed as Object so their control names are resolved at run time.
Imports ADODB
Imports AxMSFlexGridLib

Module Operations_Sur_Tableau_Operations_sur_Comptes_a_Credites
    ''' <summary>
    ''' Holds one row of the table in memory, one member per column; Ajouter and Modifier copy these
    ''' members into the record, and Charger fills them from it.
    ''' </summary>
    Structure OperationsurCompteaCredite
        Dim Identification As String
        Dim ID_Etablissement As String
        Dim ID_Mondat As String
        Dim ID_CompteaCredite As String
        Dim Montant As Double

    End Structure
    ''' <summary>
    ''' Filled by Charger_Une_Operation_sur_Compte_a_Credite when a lookup finds a record; after a
    ''' miss it still holds whatever the previous lookup left.
    ''' </summary>
    Public OperationsurCompteaCrediteCharger As OperationsurCompteaCredite
    Public OperationsurCompteaCrediteCourt As String

    ''' <summary>
    ''' Each recordset below is replaced, not reused, by its Ouvrir routine, so a second open on the
    ''' same variable drops the earlier one; the routines that open them also close them when done.
    ''' </summary>
    Public RecordsetOperationssurComptesaCredites As Recordset
    Public RecordsetOperationssurComptesaCreditesFiltrer As Recordset
    Public RecordsetUneOperationsurCompteaCredite As Recordset

    ''' <summary>
    ''' Opens every row with an optimistic lock on a client-side cursor so that callers can AddNew
    ''' and Update; Ajouter relies on this.
    ''' </summary>
    Sub Ouvrir_Tableau_Operations_sur_Comptes_a_Credites()
        Dim requette As String = "Select * From Operations_sur_Comptes_a_Credites"
        RecordsetOperationssurComptesaCredites = New Recordset ' Instanciation d'objet.
        With RecordsetOperationssurComptesaCredites
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(requette)
        End With
    End Sub

    ''' <summary>
    ''' Runs RequetteFilter exactly as given, so any value built into it must already have its
    ''' quotes doubled by the caller, as Supprimer and Montant_Mondat_Credite do.
    ''' </summary>
    Sub Ouvrir_Tableau_Operations_sur_Comptes_a_Credites_Filtrer(ByVal RequetteFilter As String)
        RecordsetOperationssurComptesaCreditesFiltrer = New Recordset
        With RecordsetOperationssurComptesaCreditesFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(RequetteFilter)
        End With
    End Sub
    Sub Ouvrir_Operation_sur_Compte_a_Credite(ByVal Identification As String)
        ' Quotes are doubled so that the value stays inside the SQL literal, e.g. l'an becomes
        ' 'l''an'; with no wildcard in the value, Like compares against the whole identifier.
        Dim requette As String = "Select * From Operations_sur_Comptes_a_Credites WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"
        RecordsetUneOperationsurCompteaCredite = New Recordset ' Instanciation d'objet.
        With RecordsetUneOperationsurCompteaCredite
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(requette)
        End With
    End Sub

    ''' <summary>
    ''' Fills a grid that already has five columns, writing one record per row, starting under the
    ''' header at row 1.
    ''' </summary>
    Sub Afficher_Tableau_Operations_sur_Comptes_a_Credites_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGrid)
        Dim i As Integer
        Ouvrir_Tableau_Operations_sur_Comptes_a_Credites_Filtrer(RequetteFilter)
        ' With no match the grid is cut back to its header row, which also clears the rows from
        ' any previous fill.
        If RecordsetOperationssurComptesaCreditesFiltrer.EOF = True Then
            MicrosoftFlexGrid.Rows = 1
        Else
            ' Col stays at 4 while Row moves, so the alignment is applied only to the Montant
            ' cell of each new row, which it right-aligns and centres vertically.
            MicrosoftFlexGrid.Col = 4
            'Remplissage du Grid à partir des enregistrements de 'RecordsetOperationssurComptesaCreditesFiltrer'.
            Do While RecordsetOperationssurComptesaCreditesFiltrer.EOF = False
                i = i + 1 ' Incrémentation du compteur de ligne.
                MicrosoftFlexGrid.Rows = (i + 1) ' Agrandissement du Grid.

                ' Fields go through CStr, so a DBNull value in any of them raises an exception
                ' instead of giving an empty cell.
                MicrosoftFlexGrid.TextMatrix(i, 0) = CStr(RecordsetOperationssurComptesaCreditesFiltrer.Fields("Identification").Value)
                MicrosoftFlexGrid.TextMatrix(i, 1) = CStr(RecordsetOperationssurComptesaCreditesFiltrer.Fields("ID_Etablissement").Value)
                MicrosoftFlexGrid.TextMatrix(i, 2) = CStr(RecordsetOperationssurComptesaCreditesFiltrer.Fields("ID_Mondat").Value)
                MicrosoftFlexGrid.TextMatrix(i, 3) = CStr(RecordsetOperationssurComptesaCreditesFiltrer.Fields("ID_CompteaCredite").Value)
                MicrosoftFlexGrid.TextMatrix(i, 4) = Chaine_Montant(CStr(RecordsetOperationssurComptesaCreditesFiltrer.Fields("Montant").Value))
                RecordsetOperationssurComptesaCreditesFiltrer.MoveNext()
                ' Row is set after MoveNext, but i still indexes the row just filled, so the
                ' alignment lands on that row.
                MicrosoftFlexGrid.Row = i
                MicrosoftFlexGrid.CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
           Loop
        End If
        ' Closed on both branches, so every call reopens the recordset with the new filter.
        RecordsetOperationssurComptesaCreditesFiltrer.Close()
    End Sub

    ''' <summary>
    ''' Writes one record's values down column 1 of a two-column property grid, one field per row,
    ''' matching the labels set by Redimonsionner_Grid_Proprieter.
    ''' </summary>
    Sub Afficher_Detail_Operation_sur_Compte_a_Credite_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGrid)
        Dim i As Integer
        Ouvrir_Operation_sur_Compte_a_Credite(Identification)
        If RecordsetUneOperationsurCompteaCredite.EOF = True Then
            ' On a miss the five value cells are blanked so that no earlier record stays on
            ' screen.
            MicrosoftFlexGrid.TextMatrix(0, 1) = ""
            MicrosoftFlexGrid.TextMatrix(1, 1) = ""
            MicrosoftFlexGrid.TextMatrix(2, 1) = ""
            MicrosoftFlexGrid.TextMatrix(3, 1) = ""
            MicrosoftFlexGrid.TextMatrix(4, 1) = ""
        Else
            ' If several rows match, each one overwrites the same five cells, so the last record
            ' read is the one left shown.
            Do While RecordsetUneOperationsurCompteaCredite.EOF = False
                i = i + 1 ' Incrémentation du compteur de ligne.
                ' Rows only grows, never shrinks: with the five rows set up for this grid, it
                ' grows only when a fifth matching record is read, and then to six rows.
                If MicrosoftFlexGrid.Rows < (i + 1) Then MicrosoftFlexGrid.Rows = (i + 1) ' Agrandissement du Grid.

                MicrosoftFlexGrid.TextMatrix(0, 1) = CStr(RecordsetUneOperationsurCompteaCredite.Fields("Identification").Value)
                MicrosoftFlexGrid.TextMatrix(1, 1) = CStr(RecordsetUneOperationsurCompteaCredite.Fields("ID_Etablissement").Value)
                MicrosoftFlexGrid.TextMatrix(2, 1) = CStr(RecordsetUneOperationsurCompteaCredite.Fields("ID_Mondat").Value)
                MicrosoftFlexGrid.TextMatrix(3, 1) = CStr(RecordsetUneOperationsurCompteaCredite.Fields("ID_CompteaCredite").Value)
                MicrosoftFlexGrid.TextMatrix(4, 1) = Chaine_Montant(CStr(RecordsetUneOperationsurCompteaCredite.Fields("Montant").Value))
                RecordsetUneOperationsurCompteaCredite.MoveNext()
            Loop
        End If
        RecordsetUneOperationsurCompteaCredite.Close()
    End Sub

    ''' <summary>
    ''' Sets the header captions for the list grid and sizes its columns from the grid width.
    ''' </summary>
    Sub Redimonsionner_Grid_Pour_Tableau_Operations_sur_Comptes_a_Credites(ByVal MicrosoftFlexGrid As AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 5
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(0, 1) = "ID_Etablissement:"
        MicrosoftFlexGrid.TextMatrix(0, 2) = "ID_Mondat:"
        MicrosoftFlexGrid.TextMatrix(0, 3) = "Compte"
        MicrosoftFlexGrid.TextMatrix(0, 4) = "Montant"

        ' Columns 0 to 2 get a width of Width*0*14.3 = 0, so they are hidden while their data is
        ' still stored; columns 3 and 4 each get half, e.g. a Width of 400 gives
        ' CInt(400*0.5*14.3) = 2860 for each.
        MicrosoftFlexGrid.ColWidth(0) = CInt((MicrosoftFlexGrid.Width * (0 / 100)) * 14.3)
        MicrosoftFlexGrid.ColWidth(1) = CInt((MicrosoftFlexGrid.Width * (0 / 100)) * 14.3)
        MicrosoftFlexGrid.ColWidth(2) = CInt((MicrosoftFlexGrid.Width * (0 / 100)) * 14.3)
        MicrosoftFlexGrid.ColWidth(3) = CInt((MicrosoftFlexGrid.Width * (50 / 100)) * 14.3)
        MicrosoftFlexGrid.ColWidth(4) = CInt((MicrosoftFlexGrid.Width * (50 / 100)) * 14.3)

    End Sub

    ''' <summary>
    ''' Swaps the operation identifier in column IndexColone of every data row for that operation's
    ''' ID_Etablissement, calling Charger_Une_Operation_sur_Compte_a_Credite once per row.
    ''' </summary>
    Sub Replace_Identificateur_Operation_sur_Compte_a_Credite_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGrid, ByVal IndexColone As Integer)
        Dim Compteur As Integer
        ' A grid holding only its header row skips the loop entirely.
        Dim BooleanFinGrid As Boolean = (MicrosoftFlexGrid.Rows <= 1)
        Do Until BooleanFinGrid = True
            Compteur = Compteur + 1 ' Incrémentation du compteur de ligne.
            ' When no operation matches the cell text, the cell is left as it is.
            Select Case Charger_Une_Operation_sur_Compte_a_Credite(MicrosoftFlexGrid.TextMatrix(Compteur, IndexColone))
                Case False
                    BooleanFinGrid = False
                Case True
                    MicrosoftFlexGrid.TextMatrix(Compteur, IndexColone) = OperationsurCompteaCrediteCharger.ID_Etablissement
            End Select
            ' The loop ends after the last row, Rows - 1; e.g. with Rows = 4 it visits rows 1, 2
            ' and 3.
            Select Case Compteur
                Case MicrosoftFlexGrid.Rows - 1
                    BooleanFinGrid = True
                Case Else
                    BooleanFinGrid = False
            End Select

        Loop
    End Sub

    ''' <summary>
    ''' Shapes a grid as five label/value rows for one record, the layout that Afficher_Detail
    ''' fills.
    ''' </summary>
    Sub Redimonsionner_Grid_Proprieter_Tableau_Operations_sur_Comptes_a_Credites(ByVal MicrosoftFlexGrid As AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 5
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(1, 0) = "ID_Etablissement:"
        MicrosoftFlexGrid.TextMatrix(2, 0) = "ID_Mondat:"
        MicrosoftFlexGrid.TextMatrix(3, 0) = "ID_CompteaCredite:"
        MicrosoftFlexGrid.TextMatrix(4, 0) = "Montant:"
        ' Widths are 20% and 80% of Width scaled by 14.6, e.g. a Width of 500 gives 1460 and 5840.
        MicrosoftFlexGrid.ColWidth(0) = CInt((MicrosoftFlexGrid.Width * (0.2)) * 14.6)
        MicrosoftFlexGrid.ColWidth(1) = CInt((MicrosoftFlexGrid.Width * (0.8)) * 14.6)
    End Sub

    ''' <summary>
    ''' Refills two parallel combo boxes from RequetteFilter, with identifiers in the first and
    ''' ID_Mondat values in the second at the same index; Synchroniser depends on that pairing.
    ''' </summary>
    Sub Filtere_TABLEAU_Operations_sur_Comptes_a_Credites_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As System.Windows.Forms.ComboBox, ByVal ListeZoneTexteChamps As System.Windows.Forms.ComboBox, ByVal RequetteFilter As String)
        If ListeZoneTexteID_Champs.Items.Count = 0 Then
            'Si la 'ComboBox' et défà vide ...
        Else
            'Si la 'ComboBox' contient au moins 1 élément, il faut la vider ...
            Dim BooleanFinListe As Boolean
            Dim i As Integer = 0 'Variable Compteur.
            ' Items are removed from the last index down to 0 in both boxes together, so the
            ' second box must hold at least as many items as the first.
            i = (ListeZoneTexteID_Champs.Items.Count - 1) 'Information du dernier élément.
            Do Until BooleanFinListe = True
                ListeZoneTexteID_Champs.Items.RemoveAt(i)
                ListeZoneTexteChamps.Items.RemoveAt(i)
                i = i - 1
                Select Case i
                    Case Is < 0
                        BooleanFinListe = True
                    Case Else
                        BooleanFinListe = False
                End Select
            Loop
        End If
        'Ensuite, il faut remplir la 'ComboBox' via le recordset filtrer ...
        Dim ii As Integer
        ' The query must return Identification and ID_Mondat columns, since both are read for each
        ' row.
        Ouvrir_Tableau_Operations_sur_Comptes_a_Credites_Filtrer(RequetteFilter)
        If RecordsetOperationssurComptesaCreditesFiltrer.EOF = True Then
        Else
            Do While RecordsetOperationssurComptesaCreditesFiltrer.EOF = False
                'mise à jour de l'incrémentation du compteur de lignes.
                ii = ii + 1
                ListeZoneTexteID_Champs.Items.Add(RecordsetOperationssurComptesaCreditesFiltrer.Fields("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetOperationssurComptesaCreditesFiltrer.Fields("ID_Mondat").Value)
                RecordsetOperationssurComptesaCreditesFiltrer.MoveNext()
            Loop
        End If
        RecordsetOperationssurComptesaCreditesFiltrer.Close()
    End Sub

    ''' <summary>
    ''' Clears the five value labels of a selection window; the window is late-bound, so it must
    ''' expose controls with exactly these names.
    ''' </summary>
    Sub Initialisation_Une_Operation_sur_Compte_a_Credite_Selectionner(ByVal FenetreSelectionner As Object)
        FenetreSelectionner.EtiquetteID_.Text = ""
        FenetreSelectionner.EtiquetteID_Etablissement.Text = ""
        FenetreSelectionner.EtiquetteID_Mondat.Text = ""
        FenetreSelectionner.EtiquetteID_CompteaCredite.Text = ""
        FenetreSelectionner.EtiquetteMontant.Text = ""
    End Sub

    Sub Proposer_Une_Operation_sur_Compte_a_Credite_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)
    End Sub

    ''' <summary>
    ''' Moves the identifier box to the index picked in the field box and copies both selections to
    ''' the labels; this works only while both boxes were filled in the same order, as Filtere does.
    ''' </summary>
    Sub Synchroniser_Listes_Zone_de_Texte_Operations_sur_Comptes_a_Credites(ByVal ListeZoneTexteIDentificateur As ComboBox, ByVal ListeZoneTexteChamp As ComboBox, ByVal EtiquetteIdentification As Label, ByVal EtiquetteChamp As Label)
        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = CStr(ListeZoneTexteIDentificateur.SelectedItem)
        EtiquetteChamp.Text = CStr(ListeZoneTexteChamp.SelectedItem)
    End Sub

    ''' <summary>
    ''' Always returns True; an ADO failure raises an exception instead of producing False.
    ''' </summary>
    Function Ajouter_Une_Operation_sur_Compte_a_Credite(ByVal L__OperationsurCompteaCredite As OperationsurCompteaCredite) As Boolean
        Ouvrir_Tableau_Operations_sur_Comptes_a_Credites()
        Dim Identificateur_COunter As Long
        Select Case RecordsetOperationssurComptesaCredites.EOF
            Case False
                RecordsetOperationssurComptesaCredites.MoveLast()
                ' The new identifier is the row count plus one, padded to five digits: with 41
                ' rows it becomes 00042, and with an empty table it becomes 00001.
                Identificateur_COunter = RecordsetOperationssurComptesaCredites.RecordCount + 1
            Case True
                Identificateur_COunter = 1
        End Select
        ' The caller's structure is passed ByVal, so the generated identifier is written to the
        ' table but is not returned to the caller.
        L__OperationsurCompteaCredite.Identification = Format(Identificateur_COunter, "00000")
        RecordsetOperationssurComptesaCredites.AddNew()
        RecordsetOperationssurComptesaCredites.Fields("Identification").Value = L__OperationsurCompteaCredite.Identification
        RecordsetOperationssurComptesaCredites.Fields("ID_Etablissement").Value = L__OperationsurCompteaCredite.ID_Etablissement
        RecordsetOperationssurComptesaCredites.Fields("ID_Mondat").Value = L__OperationsurCompteaCredite.ID_Mondat
        RecordsetOperationssurComptesaCredites.Fields("ID_CompteaCredite").Value = L__OperationsurCompteaCredite.ID_CompteaCredite
        RecordsetOperationssurComptesaCredites.Fields("Montant").Value = L__OperationsurCompteaCredite.Montant
        RecordsetOperationssurComptesaCredites.Update()
        RecordsetOperationssurComptesaCredites.Close()
        Return True 'Nonchalent|Réssit.
    End Function
    ''' <summary>
    ''' Rewrites all five columns of the record whose Identification matches, and returns False
    ''' without writing anything if none does.
    ''' </summary>
    Function Modifier_Une_Operation_sur_Compte_a_Credite(ByVal L__OperationsurCompteaCredite As OperationsurCompteaCredite) As Boolean
        Ouvrir_Operation_sur_Compte_a_Credite(L__OperationsurCompteaCredite.Identification)
        If RecordsetUneOperationsurCompteaCredite.EOF = True Then
            Modifier_Une_Operation_sur_Compte_a_Credite = False
        Else
            RecordsetUneOperationsurCompteaCredite.Fields("Identification").Value = L__OperationsurCompteaCredite.Identification
            RecordsetUneOperationsurCompteaCredite.Fields("ID_Etablissement").Value = L__OperationsurCompteaCredite.ID_Etablissement
            RecordsetUneOperationsurCompteaCredite.Fields("ID_Mondat").Value = L__OperationsurCompteaCredite.ID_Mondat
            RecordsetUneOperationsurCompteaCredite.Fields("ID_CompteaCredite").Value = L__OperationsurCompteaCredite.ID_CompteaCredite
            RecordsetUneOperationsurCompteaCredite.Fields("Montant").Value = L__OperationsurCompteaCredite.Montant
            RecordsetUneOperationsurCompteaCredite.Update()
            Modifier_Une_Operation_sur_Compte_a_Credite = True
        End If
        RecordsetUneOperationsurCompteaCredite.Close()
    End Function

    ''' <summary>
    ''' Returns True and fills OperationsurCompteaCrediteCharger when a record matches; Montant goes
    ''' through CDbl to fit the Double member.
    ''' </summary>
    Function Charger_Une_Operation_sur_Compte_a_Credite(ByVal Identification As String) As Boolean
        Ouvrir_Operation_sur_Compte_a_Credite(Identification)
        If RecordsetUneOperationsurCompteaCredite.EOF = True Then
            Charger_Une_Operation_sur_Compte_a_Credite = False
        Else
            OperationsurCompteaCrediteCharger.Identification = CStr(RecordsetUneOperationsurCompteaCredite.Fields("Identification").Value)
            OperationsurCompteaCrediteCharger.ID_Etablissement = CStr(RecordsetUneOperationsurCompteaCredite.Fields("ID_Etablissement").Value)
            OperationsurCompteaCrediteCharger.ID_Mondat = CStr(RecordsetUneOperationsurCompteaCredite.Fields("ID_Mondat").Value)
            OperationsurCompteaCrediteCharger.ID_CompteaCredite = CStr(RecordsetUneOperationsurCompteaCredite.Fields("ID_CompteaCredite").Value)
            OperationsurCompteaCrediteCharger.Montant = CDbl(RecordsetUneOperationsurCompteaCredite.Fields("Montant").Value)
            Charger_Une_Operation_sur_Compte_a_Credite = True
        End If
        RecordsetUneOperationsurCompteaCredite.Close()
    End Function
    ''' <summary>
    ''' Loads a record into an add/edit window, or resets the window to 00000 and blanks when none
    ''' matches; the recordset is closed inside each branch rather than after them.
    ''' </summary>
    Function Charger_Une_Operation_sur_Compte_a_Credite_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        Ouvrir_Operation_sur_Compte_a_Credite(Identification)
        If RecordsetUneOperationsurCompteaCredite.EOF = True Then
            'Il faut 'Réinialiser'.
            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""
            FenetreAjouterModifier.EtiquetteID_Mondat.Text = ""
            FenetreAjouterModifier.EtiquetteID_CompteaCredite.Text = ""
            FenetreAjouterModifier.ZoneTexteMontant.Text = ""
            RecordsetUneOperationsurCompteaCredite.Close()
            Charger_Une_Operation_sur_Compte_a_Credite_A_Modifier = False
        Else
            ' Values are assigned to Text through late binding, so the conversion to string
            ' happens at run time.
            FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUneOperationsurCompteaCredite.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUneOperationsurCompteaCredite.Fields("ID_Etablissement").Value
            FenetreAjouterModifier.EtiquetteID_Mondat.Text = RecordsetUneOperationsurCompteaCredite.Fields("ID_Mondat").Value
            FenetreAjouterModifier.EtiquetteID_CompteaCredite.Text = RecordsetUneOperationsurCompteaCredite.Fields("ID_CompteaCredite").Value
            FenetreAjouterModifier.ZoneTexteMontant.Text = RecordsetUneOperationsurCompteaCredite.Fields("Montant").Value
            RecordsetUneOperationsurCompteaCredite.Close()
            Charger_Une_Operation_sur_Compte_a_Credite_A_Modifier = True
        End If
    End Function

    ''' <summary>
    ''' Works like Charger_Une_Operation_sur_Compte_a_Credite_A_Modifier, but the identifier goes to
    ''' a label named EtiquetteID_ instead of EtiquetteIdentification.
    ''' </summary>
    Function Charger_Une_Operation_sur_Compte_a_Credite_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        Ouvrir_Operation_sur_Compte_a_Credite(Identification)
        If RecordsetUneOperationsurCompteaCredite.EOF = True Then
            'Il faut 'Réinialiser'.
            FenetreAjouterModifier.EtiquetteID_.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""
            FenetreAjouterModifier.EtiquetteID_Mondat.Text = ""
            FenetreAjouterModifier.EtiquetteID_CompteaCredite.Text = ""
            FenetreAjouterModifier.ZoneTexteMontant.Text = ""
            RecordsetUneOperationsurCompteaCredite.Close()
            Charger_Une_Operation_sur_Compte_a_Credite_A_Modifier_Mixte = False
        Else
            FenetreAjouterModifier.EtiquetteID_.Text = RecordsetUneOperationsurCompteaCredite.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUneOperationsurCompteaCredite.Fields("ID_Etablissement").Value
            FenetreAjouterModifier.EtiquetteID_Mondat.Text = RecordsetUneOperationsurCompteaCredite.Fields("ID_Mondat").Value
            FenetreAjouterModifier.EtiquetteID_CompteaCredite.Text = RecordsetUneOperationsurCompteaCredite.Fields("ID_CompteaCredite").Value
            FenetreAjouterModifier.ZoneTexteMontant.Text = RecordsetUneOperationsurCompteaCredite.Fields("Montant").Value
            RecordsetUneOperationsurCompteaCredite.Close()
            Charger_Une_Operation_sur_Compte_a_Credite_A_Modifier_Mixte = True
        End If
    End Function

    ''' <summary>
    ''' Shows a record on a selection window and returns True, or puts a dot in every label and
    ''' returns False when none matches.
    ''' </summary>
    Function Selection_Une_Operation_sur_Compte_a_Credite(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Ouvrir_Operation_sur_Compte_a_Credite(Identification)
        If RecordsetUneOperationsurCompteaCredite.EOF = True Then
            'Il faut 'Réinialiser'.
            FenetreSelectionner.EtiquetteID_.Text = "."
            FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
            FenetreSelectionner.EtiquetteID_Mondat.Text = "."
            FenetreSelectionner.EtiquetteID_CompteaCredite.Text = "."
            FenetreSelectionner.EtiquetteMontant.Text = "."
            Selection_Une_Operation_sur_Compte_a_Credite = False
        Else
            FenetreSelectionner.EtiquetteIdentification.Text = RecordsetUneOperationsurCompteaCredite.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUneOperationsurCompteaCredite.Fields("ID_Etablissement").Value
            FenetreSelectionner.EtiquetteID_Mondat.Text = RecordsetUneOperationsurCompteaCredite.Fields("ID_Mondat").Value
            FenetreSelectionner.EtiquetteID_CompteaCredite.Text = RecordsetUneOperationsurCompteaCredite.Fields("ID_CompteaCredite").Value
            FenetreSelectionner.EtiquetteMontant.Text = RecordsetUneOperationsurCompteaCredite.Fields("Montant").Value
            Selection_Une_Operation_sur_Compte_a_Credite = True
        End If
        RecordsetUneOperationsurCompteaCredite.Close()
    End Function

    ''' <summary>
    ''' Differs from Selection_Une_Operation_sur_Compte_a_Credite only in writing the found
    ''' identifier to EtiquetteID_, the same label the miss branch uses.
    ''' </summary>
    Function Selection_Une_Operation_sur_Compte_a_Credite_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Ouvrir_Operation_sur_Compte_a_Credite(Identification)
        If RecordsetUneOperationsurCompteaCredite.EOF = True Then
            'Il faut 'Réinialiser'.
            FenetreSelectionner.EtiquetteID_.Text = "."
            FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
            FenetreSelectionner.EtiquetteID_Mondat.Text = "."
            FenetreSelectionner.EtiquetteID_CompteaCredite.Text = "."
            FenetreSelectionner.EtiquetteMontant.Text = "."
            Selection_Une_Operation_sur_Compte_a_Credite_Mixte = False
        Else
            FenetreSelectionner.EtiquetteID_.Text = RecordsetUneOperationsurCompteaCredite.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUneOperationsurCompteaCredite.Fields("ID_Etablissement").Value
            FenetreSelectionner.EtiquetteID_Mondat.Text = RecordsetUneOperationsurCompteaCredite.Fields("ID_Mondat").Value
            FenetreSelectionner.EtiquetteID_CompteaCredite.Text = RecordsetUneOperationsurCompteaCredite.Fields("ID_CompteaCredite").Value
            FenetreSelectionner.EtiquetteMontant.Text = RecordsetUneOperationsurCompteaCredite.Fields("Montant").Value
            Selection_Une_Operation_sur_Compte_a_Credite_Mixte = True
        End If
        RecordsetUneOperationsurCompteaCredite.Close()
    End Function

    ''' <summary>
    ''' Puts an A in front of ID_Etablissement in every row with the given ID_Mondat and saves each
    ''' row; the rows stay in the table, and a value E01 becomes AE01, then AAE01 on a second call.
    ''' </summary>
    Sub Supprimer_Operatrions_sur_Comptes_a_Credites_Mondat(ByVal ID_Mondat As String)
        Dim requette As String = "Select * From Operations_sur_Comptes_a_Credites WHERE ID_Mondat Like '" & Replace(ID_Mondat, "'", "''") & "'"
        Ouvrir_Tableau_Operations_sur_Comptes_a_Credites_Filtrer(requette)
        If RecordsetOperationssurComptesaCreditesFiltrer.EOF = True Then
        Else
            Do While RecordsetOperationssurComptesaCreditesFiltrer.EOF = False
                RecordsetOperationssurComptesaCreditesFiltrer.Fields("ID_Etablissement").Value = "A" & RecordsetOperationssurComptesaCreditesFiltrer.Fields("ID_Etablissement").Value
                RecordsetOperationssurComptesaCreditesFiltrer.Update()
                RecordsetOperationssurComptesaCreditesFiltrer.MoveNext()
            Loop
        End If
        RecordsetOperationssurComptesaCreditesFiltrer.Close()
    End Sub

    ''' <summary>
    ''' Returns the total of Montant over the rows of one ID_Mondat.
    ''' </summary>
    Function Montant_Mondat_Credite(ByVal ID_Mondat As String) As Double
        Montant_Mondat_Credite = 0
        Dim requette As String = "Select SUM(Montant) as MontantMondatCredite From Operations_sur_Comptes_a_Credites WHERE ID_Mondat Like '" & Replace(ID_Mondat, "'", "''") & "'"
        Ouvrir_Tableau_Operations_sur_Comptes_a_Credites_Filtrer(requette)
        ' SUM over no matching rows still yields one row, holding NULL, which is turned into 0
        ' here.
        If IsDBNull(RecordsetOperationssurComptesaCreditesFiltrer.Fields("MontantMondatCredite").Value) Then
            Montant_Mondat_Credite = 0
        Else
            Montant_Mondat_Credite = CDbl(RecordsetOperationssurComptesaCreditesFiltrer.Fields("MontantMondatCredite").Value)
        End If

        RecordsetOperationssurComptesaCreditesFiltrer.Close()
    End Function

End Module
