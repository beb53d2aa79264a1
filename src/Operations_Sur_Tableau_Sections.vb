''' <summary>
''' Reads and writes rows of the Sections table through ADODB and shows them in flex grids, combo
''' boxes and form controls. Three module-level recordsets are shared: each opener replaces one with
''' a fresh client-side, optimistic-lock recordset, and the caller reads it and then closes it.
''' Lookups by identifier go through Ouvrir_Section, and Charger_Une_Section copies the found row
''' into SectionCharger for other routines to read. Autocomplete runs in a fixed order:
''' Rechercher_La_Section_Court stores an identifier in SectionSectionCourt, then
''' Proposer_Une_Section_Plus_Court loads that row and fills the form.
''' </summary>
Module Operations_Sur_Tableau_Sections

    ''' <summary>
    ''' Holds one row in memory; Libelle maps to the table's "Section" column, while the other
    ''' members match columns of the same name.
    ''' </summary>
    Structure Section
        Dim Identification As String
        Dim Codification As String
        Dim Libelle As String
        Dim ID_Minister As String
    End Structure

    ''' <summary>
    ''' Last row loaded by Charger_Une_Section; it keeps its old values when a lookup finds nothing.
    ''' </summary>
    Public SectionCharger As Section
    ''' <summary>
    ''' Identifier chosen by Rechercher_La_Section_Court and read next by
    ''' Proposer_Une_Section_Plus_Court.
    ''' </summary>
    Public SectionSectionCourt As String

    Public RecordsetSections As ADODB.Recordset
    Public RecordsetSectionsFiltrer As ADODB.Recordset
    Public RecordsetUneSection As ADODB.Recordset

    ''' <summary>
    ''' Opens the whole table; Ajouter_Une_Section counts its rows and appends to it.
    ''' </summary>
    Sub Ouvrir_Tableau_Sections()
        Dim Requette As String = "Select * From Sections"
        'Ouvrire le tableaux
        RecordsetSections = New ADODB.Recordset
        With RecordsetSections
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(Requette)
        End With
    End Sub

    ''' <summary>
    ''' The caller supplies the full SQL text, which runs as given; every reader of this recordset
    ''' closes it when done.
    ''' </summary>
    Sub Ouvrir_Tableau_Sections_Filtrer(ByVal RequetteFilter As String)

        RecordsetSectionsFiltrer = New ADODB.Recordset
        With RecordsetSectionsFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(RequetteFilter)
        End With
    End Sub

    ''' <summary>
    ''' Single quotes are doubled so the value stays inside the SQL literal; if the value has no
    ''' wildcard characters, Like behaves as an equality test.
    ''' </summary>
    Sub Ouvrir_Section(ByVal Identification As String)
        Dim Requette As String = "Select * From Sections WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"
        'Ouvrire le tableaux
        RecordsetUneSection = New ADODB.Recordset
        With RecordsetUneSection
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(Requette)
        End With
    End Sub

    ''' <summary>
    ''' Row 0 is kept for headers, so record n goes to row n; for example, three records leave Rows
    ''' = 4. An empty result sets Rows = 1, which leaves only the header row.
    ''' </summary>
    Sub Afficher_Tableau_Sections_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        Dim Compteur As Integer

        Ouvrir_Tableau_Sections_Filtrer(RequetteFilter)

        If RecordsetSectionsFiltrer.EOF Then
            ' Shrinking to one row drops any rows left from an earlier fill.
            MicrosoftFlexGrid.Rows = 1
        Else
            While Not RecordsetSectionsFiltrer.EOF
                Compteur = Compteur + 1
                MicrosoftFlexGrid.Rows = Compteur + 1
                MicrosoftFlexGrid.TextMatrix(Compteur, 0) = RecordsetSectionsFiltrer.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(Compteur, 1) = RecordsetSectionsFiltrer.Fields("Codification").Value
                MicrosoftFlexGrid.TextMatrix(Compteur, 2) = RecordsetSectionsFiltrer.Fields("Section").Value
                MicrosoftFlexGrid.TextMatrix(Compteur, 3) = RecordsetSectionsFiltrer.Fields("ID_Minister").Value
                RecordsetSectionsFiltrer.MoveNext()
            End While
        End If
        RecordsetSectionsFiltrer.Close()

    End Sub

    ''' <summary>
    ''' Fills column 1 of the four-row property grid, one row per field; if several rows match, the
    ''' last one read stays on screen.
    ''' </summary>
    Sub Afficher_Detail_Section_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        Dim Compteur As Integer

        Ouvrir_Section(Identification)

        ' When nothing matches, the values are blanked but the labels in column 0 remain.
        If RecordsetUneSection.EOF Then
            MicrosoftFlexGrid.TextMatrix(0, 1) = ""
            MicrosoftFlexGrid.TextMatrix(1, 1) = ""
            MicrosoftFlexGrid.TextMatrix(2, 1) = ""
            MicrosoftFlexGrid.TextMatrix(3, 1) = ""
        Else
            While Not RecordsetUneSection.EOF
                Compteur = Compteur + 1
                MicrosoftFlexGrid.Rows = 4
                MicrosoftFlexGrid.TextMatrix(0, 1) = RecordsetUneSection.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(1, 1) = RecordsetUneSection.Fields("Codification").Value
                MicrosoftFlexGrid.TextMatrix(2, 1) = RecordsetUneSection.Fields("Section").Value
                MicrosoftFlexGrid.TextMatrix(3, 1) = RecordsetUneSection.Fields("ID_Minister").Value
                RecordsetUneSection.MoveNext()
            End While
        End If
        RecordsetUneSection.Close()

    End Sub

    ''' <summary>
    ''' Sets up the list grid used by Afficher_Tableau_Sections_Filtrer: four columns whose headers
    ''' in row 0 follow the field order used there.
    ''' </summary>
    Sub Redimonsionner_Grid_Pour_Tableau_Sections(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        'Afficher les colonnes
        MicrosoftFlexGrid.Cols = 4

        'Nommer les colonnes
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(0, 1) = "Codification:"
        MicrosoftFlexGrid.TextMatrix(0, 2) = "Section:"
        MicrosoftFlexGrid.TextMatrix(0, 3) = "ID_Minister:"

        'Ajuster l'axe des X
        MicrosoftFlexGrid.ColWidth(0) = (MicrosoftFlexGrid.Width * 25 / 100) * 14.3
        MicrosoftFlexGrid.ColWidth(1) = (MicrosoftFlexGrid.Width * 25 / 100) * 14.3
        MicrosoftFlexGrid.ColWidth(2) = (MicrosoftFlexGrid.Width * 25 / 100) * 14.3
        MicrosoftFlexGrid.ColWidth(3) = (MicrosoftFlexGrid.Width * 25 / 100) * 14.3

    End Sub
    ''' <summary>
    ''' Replaces each identifier in the given column with its codification, starting at row 1 so the
    ''' header is skipped and stopping after row Rows - 1.
    ''' </summary>
    Sub Replace_Identificateur_Section_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, ByVal IndexColone As Integer)

        Dim Compteur As Integer
        Dim Teste As Boolean

        ' With only a header row, or no rows at all, the loop body never runs.
        Teste = (MicrosoftFlexGrid.Rows <= 1)
        While Teste = False

            Compteur = Compteur + 1

            ' The Boolean result is compared with 0 (False) and True; a cell whose identifier is
            ' not found is left unchanged.
            Select Case Charger_Une_Section(MicrosoftFlexGrid.TextMatrix(Compteur, IndexColone))

                Case 0
                    Teste = False

                Case True
                    MicrosoftFlexGrid.TextMatrix(Compteur, IndexColone) = SectionCharger.Codification

            End Select

            ' Stops once the row just handled is the last one; for example, Rows = 4 processes
            ' rows 1, 2 and 3.
            Select Case Compteur
                Case Is >= MicrosoftFlexGrid.Rows - 1
                    Teste = True
                Case Else
                    Teste = False
            End Select

        End While

    End Sub

    ''' <summary>
    ''' Sets up a two-column property grid: field labels in column 0 and values in column 1, in the
    ''' row order that Afficher_Detail_Section_Sur_Grid writes.
    ''' </summary>
    Sub Redimonsionner_Grid_Proprieter_Tableau_Sections(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        'Afficher les colonnes
        MicrosoftFlexGrid.Cols = 2

        'Afficher les lignes
        MicrosoftFlexGrid.Rows = 4

        'Nommer les colonnes
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(1, 0) = "Codification:"
        MicrosoftFlexGrid.TextMatrix(2, 0) = "Section:"
        MicrosoftFlexGrid.TextMatrix(3, 0) = "ID_Minister:"

        'Ajuster l'axe des X
        MicrosoftFlexGrid.ColWidth(0) = MicrosoftFlexGrid.Width * (20 / 100) * 14.6
        MicrosoftFlexGrid.ColWidth(1) = MicrosoftFlexGrid.Width * (80 / 100) * 14.6

    End Sub

    ''' <summary>
    ''' Keeps two combo boxes in step: identifiers in one and labels in the other, so a given index
    ''' refers to the same row in both.
    ''' </summary>
    Sub Filtere_TABLEAU_Sections_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As ComboBox, ByVal ListeZoneTexteChamps As ComboBox, ByVal RequetteFilter As String)
        Dim Teste As Boolean
        Dim Compteur As Integer

        If ListeZoneTexteID_Champs.Items.Count = 0 Then
        Else
            Compteur = 0
            ' Removes items from the last index down to 0, taking the same index from both lists;
            ' this assumes both lists hold the same number of items.
            Compteur = ListeZoneTexteID_Champs.Items.Count - 1
            While Teste = False
                ListeZoneTexteID_Champs.Items.RemoveAt(Compteur)
                ListeZoneTexteChamps.Items.RemoveAt(Compteur)
                Compteur = Compteur - 1
                Select Case Compteur
                    Case Is < 0
                        Teste = True
                    Case Else
                        Teste = False
                End Select
            End While
        End If

        ' Refills both lists in the order of the query, one item in each list per record, which
        ' keeps the indexes paired.
        Ouvrir_Tableau_Sections_Filtrer(RequetteFilter)

        If RecordsetSectionsFiltrer.EOF Then
        Else
            Dim NumLigne As Integer
            While Not RecordsetSectionsFiltrer.EOF
                NumLigne = NumLigne + 1
                ListeZoneTexteID_Champs.Items.Add(RecordsetSectionsFiltrer.Fields("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetSectionsFiltrer.Fields("Section").Value)
                RecordsetSectionsFiltrer.MoveNext()
            End While
        End If

        RecordsetSectionsFiltrer.Close()
    End Sub

    ''' <summary>
    ''' Clears the four labels of a selection form that is late-bound through Object, so the named
    ''' controls must exist at run time.
    ''' </summary>
    Sub Initialisation_Une_Section_Selectionner(ByVal FenetreSelectionner As Object)

        FenetreSelectionner.EtiquetteID_Section.Text = ""
        FenetreSelectionner.EtiquetteCodification.Text = ""
        FenetreSelectionner.EtiquetteSection.Text = ""
        FenetreSelectionner.EtiquetteID_Minister.Text = ""

    End Sub

    ''' <summary>
    ''' Autocompletes a label as the user types. When nothing starts with Texte, only the identifier
    ''' label is set to "00000" and the other controls keep their contents.
    ''' </summary>
    Sub Proposer_Une_Section_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)

        If Rechercher_La_Section_Court(Texte) = False Then
            Fenetre.EtiquetteID_Section.Text = "00000"
        Else
            ' Loads the row chosen by the search into SectionCharger; the fields below read from
            ' it.
            Charger_Une_Section(SectionSectionCourt)
            Fenetre.EtiquetteID_Section.Text = SectionCharger.Identification
            Fenetre.EtiquetteCodification.Text = SectionCharger.Codification
            Fenetre.ZoneTexteSection.Text = SectionCharger.Libelle
            Fenetre.EtiquetteID_Minister.Text = SectionCharger.ID_Minister
            ' Selects the completed part after the typed prefix so further typing replaces it; for
            ' example, Texte "Adm" and label "Administration" give start 3 and length 11.
            Fenetre.ZoneTexteSection.SelectionStart = Len(Texte)
            Fenetre.ZoneTexteSection.SelectionLength = Len(Fenetre.ZoneTexteSection.Text) - Len(Texte)
        End If

    End Sub
    ''' <summary>
    ''' Depends on the two lists being filled in parallel, as
    ''' Filtere_TABLEAU_Sections_Sur_Liste_Zone_Texte does, so the same index points to the same
    ''' row.
    ''' </summary>
    Sub Synchroniser_Listes_Zone_de_Texte_Sections(ByVal ListeZoneTexteIDentificateur As ComboBox, ByVal ListeZoneTexteChamp As ComboBox, ByVal EtiquetteIdentification As Label, ByVal EtiquetteChamp As Label)
        'Synchro les deux listes Identificateur/Section
        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        'Afficher l'indentificateur et la section dans les étiquette définie
        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem
    End Sub
    ''' <summary>
    ''' Returns True in every case that completes; the new identifier is set only on this ByVal
    ''' copy, so the caller's structure does not receive it.
    ''' </summary>
    Function Ajouter_Une_Section(ByVal La_Section As Section) As Boolean
        Ajouter_Une_Section = True

        Ouvrir_Tableau_Sections()

        Dim NumeroIdentification As Long
        If RecordsetSections.EOF Then
            NumeroIdentification = 1
        Else
            ' The new number is the row count plus one; for example, 12 existing rows give 13,
            ' which is formatted as "00013". An empty table starts at 1.
            RecordsetSections.MoveLast()
            NumeroIdentification = RecordsetSections.RecordCount + 1
        End If

        ' The "00000" pattern pads to five digits, the same width as the "00000" placeholder shown
        ' when no row is found.
        La_Section.Identification = Format(NumeroIdentification, "00000")

        With RecordsetSections
            .AddNew()
            .Fields("Identification").Value = La_Section.Identification
            .Fields("Codification").Value = La_Section.Codification
            .Fields("Section").Value = La_Section.Libelle
            .Fields("ID_Minister").Value = La_Section.ID_Minister
            .Update()
        End With

        RecordsetSections.Close()

    End Function
    ''' <summary>
    ''' Overwrites the first row whose identifier matches; it returns False and writes nothing when
    ''' no row matches.
    ''' </summary>
    Function Modifier_Une_Section(ByVal La_Section As Section) As Boolean

        Ouvrir_Section(La_Section.Identification)

        If RecordsetUneSection.EOF Then
            Modifier_Une_Section = False
        Else
            With RecordsetUneSection
                .Fields("Identification").Value = La_Section.Identification
                .Fields("Codification").Value = La_Section.Codification
                .Fields("Section").Value = La_Section.Libelle
                .Fields("ID_Minister").Value = La_Section.ID_Minister
                .Update()
            End With
            Modifier_Une_Section = True
        End If

        RecordsetUneSection.Close()

    End Function
    ''' <summary>
    ''' Returns True and fills SectionCharger when a row matches; if several match, only the first
    ''' is copied.
    ''' </summary>
    Function Charger_Une_Section(ByVal Identification As String) As Boolean

        Ouvrir_Section(Identification)

        If RecordsetUneSection.EOF Then
            Charger_Une_Section = False
        Else
            With RecordsetUneSection
                SectionCharger.Identification = .Fields("Identification").Value
                SectionCharger.Codification = .Fields("Codification").Value
                SectionCharger.Libelle = .Fields("Section").Value
                SectionCharger.ID_Minister = .Fields("ID_Minister").Value
            End With
            Charger_Une_Section = True
        End If

        RecordsetUneSection.Close()


    End Function
    ''' <summary>
    ''' Fills an add/edit form late-bound through Object; on a miss it shows "00000" and blank
    ''' fields. Every path closes the recordset before returning.
    ''' </summary>
    Function Charger_Une_Section_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean

        Ouvrir_Section(Identification)

        If RecordsetUneSection.EOF Then

            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
            FenetreAjouterModifier.ZoneTexteCodification.Text = ""
            FenetreAjouterModifier.ZoneTexteSection.Text = ""
            FenetreAjouterModifier.EtiquetteID_Minister.Text = ""

            RecordsetUneSection.Close()
            Charger_Une_Section_A_Modifier = False
        Else
            With RecordsetUneSection
                FenetreAjouterModifier.EtiquetteIdentification.Text = .Fields("Identification").Value
                FenetreAjouterModifier.ZoneTexteCodification.Text = .Fields("Codification").Value
                FenetreAjouterModifier.ZoneTexteSection.Text = .Fields("Section").Value
                FenetreAjouterModifier.EtiquetteID_Minister.Text = .Fields("ID_Minister").Value
            End With

            RecordsetUneSection.Close()
            Charger_Une_Section_A_Modifier = True

        End If

    End Function
    ''' <summary>
    ''' Same as Charger_Une_Section_A_Modifier, except the identifier goes to a control named
    ''' EtiquetteID_Section, for forms that use that name.
    ''' </summary>
    Function Charger_Une_Section_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean

        Ouvrir_Section(Identification)

        If RecordsetUneSection.EOF Then

            FenetreAjouterModifier.EtiquetteID_Section.Text = "00000"
            FenetreAjouterModifier.ZoneTexteCodification.Text = ""
            FenetreAjouterModifier.ZoneTexteSection.Text = ""
            FenetreAjouterModifier.EtiquetteID_Minister.Text = ""

            RecordsetUneSection.Close()
            Charger_Une_Section_A_Modifier_Mixte = False
        Else
            With RecordsetUneSection
                FenetreAjouterModifier.EtiquetteID_Section.Text = .Fields("Identification").Value
                FenetreAjouterModifier.ZoneTexteCodification.Text = .Fields("Codification").Value
                FenetreAjouterModifier.ZoneTexteSection.Text = .Fields("Section").Value
                FenetreAjouterModifier.EtiquetteID_Minister.Text = .Fields("ID_Minister").Value
            End With

            RecordsetUneSection.Close()
            Charger_Une_Section_A_Modifier_Mixte = True

        End If

    End Function
    ''' <summary>
    ''' On a miss every label shows "." instead of the blanks written by
    ''' Initialisation_Une_Section_Selectionner, so a failed lookup can be told apart from a cleared
    ''' form.
    ''' </summary>
    Function Selection_Une_Section(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean

        '0 Resultat Vide Aucun Cas verifier en terme d'unicite d un element appartenant a une table (Cle primaire N'est pas unique)
        '1 Resultat Different Cas normal ou cas double selection dans une table (La cle primaire est unique) 
        Ouvrir_Section(Identification)

        If RecordsetUneSection.EOF Then
            FenetreSelectionner.EtiquetteID_Section.Text = "."
            FenetreSelectionner.EtiquetteCodification.Text = "."
            FenetreSelectionner.EtiquetteSection.Text = "."
            FenetreSelectionner.EtiquetteID_Minister.Text = "."
            Selection_Une_Section = False
        Else
            FenetreSelectionner.EtiquetteID_Section.Text = RecordsetUneSection.Fields("Identification").Value
            FenetreSelectionner.EtiquetteCodification.Text = RecordsetUneSection.Fields("Codification").Value
            FenetreSelectionner.EtiquetteSection.Text = RecordsetUneSection.Fields("Section").Value
            FenetreSelectionner.EtiquetteID_Minister.Text = RecordsetUneSection.Fields("ID_Minister").Value
            Selection_Une_Section = True
        End If

        RecordsetUneSection.Close()

    End Function
    ''' <summary>
    ''' Same as Selection_Une_Section, but the codification goes to EtiquetteCodificationSection.
    ''' </summary>
    Function Selection_Une_Section_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean

        '0 Resultat Vide Aucun Cas verifier en terme d'unicite d un element appartenant a une table (Cle primaire N'est pas unique)
        '1 Resultat Different Cas normal ou cas double selection dans une table (La cle primaire est unique) 
        Ouvrir_Section(Identification)

        If RecordsetUneSection.EOF Then
            FenetreSelectionner.EtiquetteID_Section.Text = "."
            FenetreSelectionner.EtiquetteCodificationSection.Text = "."
            FenetreSelectionner.EtiquetteSection.Text = "."
            FenetreSelectionner.EtiquetteID_Minister.Text = "."
            Selection_Une_Section_Mixte = False
        Else
            FenetreSelectionner.EtiquetteID_Section.Text = RecordsetUneSection.Fields("Identification").Value
            FenetreSelectionner.EtiquetteCodificationSection.Text = RecordsetUneSection.Fields("Codification").Value
            FenetreSelectionner.EtiquetteSection.Text = RecordsetUneSection.Fields("Section").Value
            FenetreSelectionner.EtiquetteID_Minister.Text = RecordsetUneSection.Fields("ID_Minister").Value
            Selection_Une_Section_Mixte = True
        End If

        RecordsetUneSection.Close()

    End Function
    ''' <summary>
    ''' Finds the row whose label starts with the text and is the shortest. On success it stores
    ''' that row's identifier in SectionSectionCourt and returns True.
    ''' </summary>
    Function Rechercher_La_Section_Court(ByVal TexteaChercher As String) As Boolean

        Dim LongueurPluscourt As Integer
        Dim LongeurActuel As Integer
        Dim SectionPluscourt As String

        ' The trailing % makes this a prefix match; quotes in the text are doubled.
        Dim Requette As String = "Select * From Sections Where Section Like '" & Replace(TexteaChercher, "'", "''") & "%'"

        Ouvrir_Tableau_Sections_Filtrer(Requette)

        If RecordsetSectionsFiltrer.EOF Then
            Rechercher_La_Section_Court = False
        Else
            SectionPluscourt = ""
            While Not RecordsetSectionsFiltrer.EOF
                LongeurActuel = Len(RecordsetSectionsFiltrer.Fields("Section").Value)
                ' While no length has been recorded yet (still 0), the current record becomes the
                ' candidate.
                Select Case LongueurPluscourt
                    Case Is <= 0
                        LongueurPluscourt = LongeurActuel
                        SectionPluscourt = RecordsetSectionsFiltrer.Fields("Identification").Value

                    Case Else

                End Select

                ' Only a strictly shorter label replaces the candidate, so on a tie the first
                ' record read wins; for example, lengths 5, 3, 3 keep the second record.
                Select Case LongeurActuel
                    Case LongueurPluscourt

                    Case Is < LongueurPluscourt
                        SectionPluscourt = RecordsetSectionsFiltrer.Fields("Identification").Value
                        LongueurPluscourt = Len(RecordsetSectionsFiltrer.Fields("Section").Value)

                    Case Is > LongueurPluscourt

                End Select

                RecordsetSectionsFiltrer.MoveNext()
            End While

            SectionSectionCourt = SectionPluscourt
            Rechercher_La_Section_Court = True

        End If

        RecordsetSectionsFiltrer.Close()

    End Function
End Module
