''' <summary>
''' Manages the Articles_Budgetaires table through ADO recordsets and shows its rows in FlexGrid
''' controls, combo boxes and form controls. The Ouvrir routines open one of three module-level
''' recordsets on a query. Every other routine that uses one reads or writes its rows and then
''' closes it before returning. Single-record lookups share RecordsetUnArticleBudgetaire, and
''' Charger_Un_Article_Budgetaire copies a found row into the shared ArticleBudgetaireCharger
''' structure, which the short-article proposal and the grid replacement routine then read. The grid
''' routines expect the grid to be laid out first by the matching Redimonsionner routine, and the
''' two combo boxes are filled in step so one holds identifiers and the other the matching article
''' texts.
''' </summary>
Module Operations_Sur_Tableau_Articles_Budgetaires

    'declaration Global 
    Public Structure ArticleBudgetaire
        ''' <summary>
        ''' One field per column of Articles_Budgetaires, with the same names; Identification is the
        ''' value every lookup here searches by, stored as the five-digit zero-padded text that
        ''' Ajouter_Un_Article_Budgetaire builds, such as "00042".
        ''' </summary>
        Dim Identification As String
        Dim ID_Chapitre As String
        Dim ID_Minister As String
        Dim ID_Section As String
        Dim Type As String
        Dim Codification As String
        Dim Article As String
    End Structure
    ''' <summary>
    ''' Filled only by Charger_Un_Article_Budgetaire; a lookup that finds nothing leaves the
    ''' previous values in place, so readers must check that function's result before trusting these
    ''' fields.
    ''' </summary>
    Public ArticleBudgetaireCharger As ArticleBudgetaire
    'pour chercher L article budgetaire a Identifiant long 
    Public ArticleArticleBudgetaireCourt As String
    'declaration fin Global
    Public RecordsetArticlesBudgetaires As ADODB.Recordset
    ''' <summary>
    ''' Shared by the listing, combo-filling and short-article search routines; each call to
    ''' Ouvrir_Tableau_Articles_Budgetaires_Filtrer replaces it with a new recordset.
    ''' </summary>
    Public RecordsetArticlesBudgetairesFiltrer As ADODB.Recordset
    ''' <summary>
    ''' Shared by every single-record routine; Ouvrir_Article_Budgetaire opens it and the calling
    ''' routine closes it once the row has been read or updated.
    ''' </summary>
    Public RecordsetUnArticleBudgetaire As ADODB.Recordset

    '****************************************************************************************** 
    '*************************** Operations recordset def et Ouvrir ***************************
    '****************************************************************************************** 
    Sub Ouvrir_Tableau_Articles_Budgetaires()
        Dim Requette1 As String

        ' Opens every row of the table; within this module only Ajouter_Un_Article_Budgetaire uses
        ' it, to count the rows and append a new one.
        Requette1 = "Select * From Articles_Budgetaires"
        RecordsetArticlesBudgetaires = New ADODB.Recordset
        With RecordsetArticlesBudgetaires
            .ActiveConnection = ChaineDeConnexion
            ' CursorType 2 and LockType 3 are the ADO dynamic cursor and optimistic lock values,
            ' and CursorLocation 3 asks for a client-side cursor, under which ADO fetches the rows
            ' locally and reports a usable RecordCount; the optimistic lock lets AddNew and field
            ' edits be written back by Update.
            .CursorType = 2
            .LockType = 3
            .CursorLocation = 3
            .Open(Requette1)
        End With
    End Sub

    ''' <summary>
    ''' Runs the caller-built SQL statement as given, so any quotes in values must already be
    ''' escaped by the caller; the cursor settings match the full-table open so the rows can be
    ''' browsed the same way.
    ''' </summary>
    Sub Ouvrir_Tableau_Articles_Budgetaires_Filtrer(ByVal RequetteFilter As String)
        RecordsetArticlesBudgetairesFiltrer = New ADODB.Recordset
        With RecordsetArticlesBudgetairesFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = 2
            .LockType = 3
            .CursorLocation = 3
            .Open(RequetteFilter)
        End With
    End Sub

    ''' <summary>
    ''' Opens the single-record recordset on rows matching the identifier; callers detect a miss by
    ''' testing EOF and must close the recordset themselves.
    ''' </summary>
    Sub Ouvrir_Article_Budgetaire(ByVal Identification As String)
        Dim RequetteUnArticleBudgetaire As String

        ' Single quotes are doubled so the identifier stays inside the SQL string literal; no
        ' wildcard is added, so a plain identifier such as "00042" matches only that value.
        RequetteUnArticleBudgetaire = "Select * From Articles_Budgetaires WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"
        RecordsetUnArticleBudgetaire = New ADODB.Recordset
        With RecordsetUnArticleBudgetaire
            .ActiveConnection = ChaineDeConnexion
            .CursorType = 2
            .LockType = 3
            .CursorLocation = 3
            .Open(RequetteUnArticleBudgetaire)
        End With

    End Sub

    '****************************************************************************************** 
    '***************************** Operations Affichage sur Grid: *****************************
    '****************************************************************************************** 
    '****sur grid********************************************
    Sub Afficher_Tableau_Articles_Budgetaires_Filtrer(ByVal RequetteFilter As String, _
                                    MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        ' Fills the grid from row 1 down, one row per record, leaving row 0 for the headers
        ' written by Redimonsionner_Grid_Pour_Tableau_Articles_Budgetaires, whose seven columns
        ' follow the same field order used here.
        Dim Ligne As Integer

        Call Ouvrir_Tableau_Articles_Budgetaires_Filtrer(RequetteFilter)

        If RecordsetArticlesBudgetairesFiltrer.EOF Then
            ' No match shrinks the grid to its header row, so rows from a previous listing
            ' disappear.
            MicrosoftFlexGrid.Rows = 1
        Else
            Do Until RecordsetArticlesBudgetairesFiltrer.EOF
                Ligne = Ligne + 1
                ' Rows grows one at a time just before each row is written, so after N records the
                ' grid has exactly N + 1 rows; three records fill rows 1 to 3 and leave Rows = 4,
                ' which also drops rows left from a longer earlier listing.
                MicrosoftFlexGrid.Rows = Ligne + 1
                MicrosoftFlexGrid.set_TextMatrix(Ligne, 0, RecordsetArticlesBudgetairesFiltrer.Fields("Identification").Value)
                MicrosoftFlexGrid.set_TextMatrix(Ligne, 1, RecordsetArticlesBudgetairesFiltrer.Fields("ID_Chapitre").Value)
                MicrosoftFlexGrid.set_TextMatrix(Ligne, 2, RecordsetArticlesBudgetairesFiltrer.Fields("ID_Minister").Value)
                MicrosoftFlexGrid.set_TextMatrix(Ligne, 3, RecordsetArticlesBudgetairesFiltrer.Fields("ID_Section").Value)
                MicrosoftFlexGrid.set_TextMatrix(Ligne, 4, RecordsetArticlesBudgetairesFiltrer.Fields("Type").Value)
                MicrosoftFlexGrid.set_TextMatrix(Ligne, 5, RecordsetArticlesBudgetairesFiltrer.Fields("Codification").Value)
                MicrosoftFlexGrid.set_TextMatrix(Ligne, 6, RecordsetArticlesBudgetairesFiltrer.Fields("Article").Value)

                RecordsetArticlesBudgetairesFiltrer.MoveNext()
            Loop

        End If
        RecordsetArticlesBudgetairesFiltrer.Close()

    End Sub

    Sub Afficher_Detail_Article_Budgetaire_Sur_Grid(ByVal Identification As String, _
                                     ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim Ligne As Integer

        ' Writes into column 1 of the two-column, seven-row grid laid out by
        ' Redimonsionner_Grid_Proprieter_Tableau_Articles_Budgetaires, one field per row in the
        ' same order as its labels in column 0.
        Call Ouvrir_Article_Budgetaire(Identification)

        If RecordsetUnArticleBudgetaire.EOF Then
            ' No match blanks the value column so the grid does not keep showing the previously
            ' displayed article.
            MicrosoftFlexGrid.set_TextMatrix(0, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(1, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(2, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(3, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(4, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(5, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(6, 1, "")
        Else
            ' Every matching record writes to the same seven cells, so when several rows match,
            ' the last one read is what remains shown.
            Do Until RecordsetUnArticleBudgetaire.EOF
                Ligne = Ligne + 1
                MicrosoftFlexGrid.set_TextMatrix(0, 1, RecordsetUnArticleBudgetaire.Fields("Identification").Value)
                MicrosoftFlexGrid.set_TextMatrix(1, 1, RecordsetUnArticleBudgetaire.Fields("ID_Chapitre").Value)
                MicrosoftFlexGrid.set_TextMatrix(2, 1, RecordsetUnArticleBudgetaire.Fields("ID_Minister").Value)
                MicrosoftFlexGrid.set_TextMatrix(3, 1, RecordsetUnArticleBudgetaire.Fields("ID_Section").Value)
                MicrosoftFlexGrid.set_TextMatrix(4, 1, RecordsetUnArticleBudgetaire.Fields("Type").Value)
                MicrosoftFlexGrid.set_TextMatrix(5, 1, RecordsetUnArticleBudgetaire.Fields("Codification").Value)
                MicrosoftFlexGrid.set_TextMatrix(6, 1, RecordsetUnArticleBudgetaire.Fields("Article").Value)
                RecordsetUnArticleBudgetaire.MoveNext()
            Loop

        End If
        RecordsetUnArticleBudgetaire.Close()

    End Sub

    Sub Redimonsionner_Grid_Pour_Tableau_Articles_Budgetaires(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        ' Header row for the listing grid; the column order here is the order in which
        ' Afficher_Tableau_Articles_Budgetaires_Filtrer writes its fields.
        MicrosoftFlexGrid.Cols = 7

        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(0, 1, "ID_Chapitre:")
        MicrosoftFlexGrid.set_TextMatrix(0, 2, "ID_Minister:")
        MicrosoftFlexGrid.set_TextMatrix(0, 3, "ID_Section:")
        MicrosoftFlexGrid.set_TextMatrix(0, 4, "Type:")
        MicrosoftFlexGrid.set_TextMatrix(0, 5, "Codification:")
        MicrosoftFlexGrid.set_TextMatrix(0, 6, "Article:")

        ' All seven columns get the same width, 14 percent of the control width scaled by 14.3; a
        ' Width of 500 gives 500 * 14 / 100 * 14.3 = 1001 for each column.
        MicrosoftFlexGrid.set_ColWidth(0, MicrosoftFlexGrid.Width * 14 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(1, MicrosoftFlexGrid.Width * 14 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(2, MicrosoftFlexGrid.Width * 14 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(3, MicrosoftFlexGrid.Width * 14 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(4, MicrosoftFlexGrid.Width * 14 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(5, MicrosoftFlexGrid.Width * 14 / 100 * 14.3)
        MicrosoftFlexGrid.set_ColWidth(6, MicrosoftFlexGrid.Width * 14 / 100 * 14.3)

    End Sub
    'Replace l identifiantArticle Budgetaire par leurs articles sur le tableau articles budgetaires
    Sub Replace_Identificateur_Article_Budgetaire_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, _
                                                             ByVal IndexColone As Integer)
        Dim IndexLigneActual As Integer
        Dim ArticleBudgetaireTrouver As Boolean
        Dim FinDuTableau As Boolean

        ' Row 0 is the header, so a grid with one row or fewer has nothing to replace.
        If MicrosoftFlexGrid.Rows <= 1 Then
            Exit Sub
        Else
            ' Walks rows 1 to Rows - 1 of the given column, treating each cell as an identifier;
            ' each lookup reopens and closes RecordsetUnArticleBudgetaire through
            ' Charger_Un_Article_Budgetaire, and a cell whose lookup fails keeps its text.
            Do Until FinDuTableau = True
                IndexLigneActual = IndexLigneActual + 1
                ArticleBudgetaireTrouver = Charger_Un_Article_Budgetaire(MicrosoftFlexGrid.get_TextMatrix(IndexLigneActual, IndexColone))
                If ArticleBudgetaireTrouver = False Then
                    FinDuTableau = False
                Else
                    If ArticleBudgetaireTrouver = True Then
                        ' ArticleBudgetaireCharger is read only after a True lookup, because a
                        ' failed lookup leaves the previous row's values in it.
                        MicrosoftFlexGrid.set_TextMatrix(IndexLigneActual, IndexColone, ArticleBudgetaireCharger.Article)
                    End If
                End If
                ' The loop stops once the row just handled is the last one; with Rows = 4, rows 1,
                ' 2 and 3 are processed and 3 + 1 = 4 ends it.
                If IndexLigneActual + 1 = MicrosoftFlexGrid.Rows Then
                    FinDuTableau = True
                Else
                    FinDuTableau = False
                End If
            Loop
        End If

    End Sub

    Sub Redimonsionner_Grid_Proprieter_Tableau_Articles_Budgetaires(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        ' Lays out a vertical property sheet with labels in column 0, one per row, in the order
        ' Afficher_Detail_Article_Budgetaire_Sur_Grid fills column 1.
        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 7

        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(1, 0, "ID_Chapitre:")
        MicrosoftFlexGrid.set_TextMatrix(2, 0, "ID_Minister:")
        MicrosoftFlexGrid.set_TextMatrix(3, 0, "ID_Section:")
        MicrosoftFlexGrid.set_TextMatrix(4, 0, "Type:")
        MicrosoftFlexGrid.set_TextMatrix(5, 0, "Codification:")
        MicrosoftFlexGrid.set_TextMatrix(6, 0, "Article:")

        ' Splits the width 20/80 between the label and value columns, each scaled by 14.6; a Width
        ' of 500 gives 500 * 0.2 * 14.6 = 1460 and 500 * 0.8 * 14.6 = 5840.
        MicrosoftFlexGrid.set_ColWidth(0, MicrosoftFlexGrid.Width * 0.2 * 14.6)
        MicrosoftFlexGrid.set_ColWidth(1, MicrosoftFlexGrid.Width * 0.8 * 14.6)
    End Sub

    '****************************************************************************************** 
    '***************************Operations complex (Filtrer) ***************************
    '****************************************************************************************** 
    'filtrer articles budgetaires sur la liste de zone texte: 
    Sub Filtere_TABLEAU_Articles_Budgetaires_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As System.Windows.Forms.ComboBox, _
                                                             ByVal ListeZoneTexteChamps As System.Windows.Forms.ComboBox, _
                                                             ByVal RequetteFilter As String)

        Dim Ligne As Integer
        Dim ITEMS As Integer
        Dim Index As Integer

        If ListeZoneTexteID_Champs.Items.Count = 0 Then

        Else
            Index = 0
            ' Items are removed from the last index down, taking the same index from both lists at
            ' once, so the text list must hold at least as many items as the identifier list.
            For Index = ListeZoneTexteID_Champs.Items.Count - 1 To 0 Step -1
                ListeZoneTexteID_Champs.Items.RemoveAt(Index)
                ListeZoneTexteChamps.Items.RemoveAt(Index)

            Next Index
        End If

        ' The two lists are then refilled in step, record by record, so item i of the identifier
        ' list and item i of the text list come from the same row;
        ' Synchroniser_Listes_Zone_de_Texte_Articles_Budgetaires relies on this alignment.
        Call Ouvrir_Tableau_Articles_Budgetaires_Filtrer(RequetteFilter)

        If RecordsetArticlesBudgetairesFiltrer.EOF Then
        Else
            Do Until RecordsetArticlesBudgetairesFiltrer.EOF
                ITEMS = ITEMS + 1
                ListeZoneTexteID_Champs.Items.Add((RecordsetArticlesBudgetairesFiltrer.Fields("Identification").Value))
                ListeZoneTexteChamps.Items.Add((RecordsetArticlesBudgetairesFiltrer.Fields("Article").Value))
                RecordsetArticlesBudgetairesFiltrer.MoveNext()
            Loop

        End If
        RecordsetArticlesBudgetairesFiltrer.Close()

    End Sub
    'initialisation l article minister pour le selectionner
    Sub Initialisation_Un_Article_Budgetaire_Selectionner(ByVal FenetreSelectionner)

        ' The parameter has no declared type, so these members are resolved by late binding at run
        ' time, and the window must expose controls with exactly these names.
        FenetreSelectionner.EtiquetteID_Article.Text = ""
        FenetreSelectionner.EtiquetteID_Chapitre.Text = ""
        FenetreSelectionner.EtiquetteID_Minister.Text = ""
        FenetreSelectionner.EtiquetteID_Section.Text = ""
        FenetreSelectionner.EtiquetteType.Text = ""
        FenetreSelectionner.EtiquetteCodification.Text = ""
        FenetreSelectionner.EtiquetteArticle.Text = ""

    End Sub
    'proposer un article minister plus court 
    Sub Proposer_Un_Article_Budgetaire_Plus_Court(ByVal Fenetre As Object, _
                                                   ByVal Texte As String)
        Dim Article As Boolean
        ' Finds the shortest article text starting with Texte; on success its identifier is left
        ' in ArticleArticleBudgetaireCourt and then loaded into ArticleBudgetaireCharger.
        Article = Rechercher_L_Article_Budgetaire_Court(Texte)
        If Article = False Then
            ' No match sets only the identifier label to "00000"; the other controls keep whatever
            ' they showed before.
            Fenetre.EtiquetteID_Article.Text = "00000"
        Else
            ' Uses the identifier the search just read from a matching row; the lookup's result is
            ' not checked.
            Call Charger_Un_Article_Budgetaire(ArticleArticleBudgetaireCourt)
            Fenetre.EtiquetteID_Article.Text = ArticleBudgetaireCharger.Identification
            Fenetre.EtiquetteID_Chapitre.Text = ArticleBudgetaireCharger.ID_Chapitre
            Fenetre.EtiquetteID_Minister.Text = ArticleBudgetaireCharger.ID_Minister
            Fenetre.EtiquetteID_Section.Text = ArticleBudgetaireCharger.ID_Section
            Fenetre.EtiquetteType.Text = ArticleBudgetaireCharger.Type
            Fenetre.EtiquetteCodification.Text = ArticleBudgetaireCharger.Codification
            Fenetre.ZoneTexteArticle.Text = ArticleBudgetaireCharger.Article
            ' Selects the part of the suggested article beyond what the user typed, so further
            ' typing replaces the suggestion; with Texte "Frais" (5 characters) and article "Frais
            ' divers" (12), the selection starts at 5 and is 12 - 5 = 7 characters long.
            Fenetre.ZoneTexteArticle.SelectionStart = Len(Texte)
            Fenetre.ZoneTexteArticle.SelectionLength = Len(Fenetre.ZoneTexteArticle.Text) - Len(Texte)
        End If
    End Sub

    'synchriser les index entre les deux liste de zones de textes: identifiant et champs
    Sub Synchroniser_Listes_Zone_de_Texte_Articles_Budgetaires(ByVal ListeZoneTexteIDentificateur As System.Windows.Forms.ComboBox, _
                                                                  ByVal ListeZoneTexteChamp As System.Windows.Forms.ComboBox, _
                                                                  ByVal EtiquetteIdentification As System.Windows.Forms.Label, _
                                                                  ByVal EtiquetteChamp As System.Windows.Forms.Label)

        ' Copies the selection from the text list to the identifier list, relying on both having
        ' been filled in the same order; an index of -1 clears the identifier selection as well,
        ' and both labels are emptied.
        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem
    End Sub


    '****************************************************************************************** 
    '********************************* Operations Ajouter *************************************
    '****************************************************************************************** 
    Function Ajouter_Un_Article_Budgetaire(ByVal L_ArticleBudgetaire As ArticleBudgetaire) As Boolean
        Dim LastBinding As Long

        Ajouter_Un_Article_Budgetaire = True
        ' The new identifier is the row count plus one, padded to five digits: an empty table
        ' gives "00001", and with 41 rows RecordCount is 41, so Format(42, "00000") gives "00042".
        Call Ouvrir_Tableau_Articles_Budgetaires()
        If RecordsetArticlesBudgetaires.EOF Then
            LastBinding = 1
        Else
            Call RecordsetArticlesBudgetaires.MoveLast()
            LastBinding = RecordsetArticlesBudgetaires.RecordCount + 1 'the added record +1
        End If
        ' L_ArticleBudgetaire is a structure passed ByVal, so the identifier set here goes into
        ' the new row but does not reach the caller's copy.
        L_ArticleBudgetaire.Identification = Format(LastBinding, "00000")
        RecordsetArticlesBudgetaires.AddNew()
        RecordsetArticlesBudgetaires.Fields("Identification").Value = L_ArticleBudgetaire.Identification
        RecordsetArticlesBudgetaires.Fields("ID_Chapitre").Value = L_ArticleBudgetaire.ID_Chapitre
        RecordsetArticlesBudgetaires.Fields("ID_Minister").Value = L_ArticleBudgetaire.ID_Minister
        RecordsetArticlesBudgetaires.Fields("ID_Section").Value = L_ArticleBudgetaire.ID_Section
        RecordsetArticlesBudgetaires.Fields("Type").Value = L_ArticleBudgetaire.Type
        RecordsetArticlesBudgetaires.Fields("Codification").Value = L_ArticleBudgetaire.Codification
        RecordsetArticlesBudgetaires.Fields("Article").Value = L_ArticleBudgetaire.Article


        ' Update writes the new row; the function returns True whenever it gets past this point,
        ' since there is no error handling and ADO errors are raised to the caller instead of
        ' becoming False.
        RecordsetArticlesBudgetaires.Update()
        RecordsetArticlesBudgetaires.Close()
        Ajouter_Un_Article_Budgetaire = True

    End Function

    '****************************************************************************************** 
    '********************************* Operations Modifier **********************************
    '****************************************************************************************** 
    Function Modifier_Un_Article_Budgetaire(ByVal L_ArticleBudgetaire As ArticleBudgetaire) As Boolean

        ' Finds the row by the given identifier and overwrites all seven columns in place,
        ' Identification included with the same value; the result is False when no row matches and
        ' True after Update.
        Call Ouvrir_Article_Budgetaire(L_ArticleBudgetaire.Identification)
        If RecordsetUnArticleBudgetaire.EOF Then
            Modifier_Un_Article_Budgetaire = False
        Else
            RecordsetUnArticleBudgetaire.Fields("Identification").Value = L_ArticleBudgetaire.Identification
            RecordsetUnArticleBudgetaire.Fields("ID_Chapitre").Value = L_ArticleBudgetaire.ID_Chapitre
            RecordsetUnArticleBudgetaire.Fields("ID_Minister").Value = L_ArticleBudgetaire.ID_Minister
            RecordsetUnArticleBudgetaire.Fields("ID_Section").Value = L_ArticleBudgetaire.ID_Section
            RecordsetUnArticleBudgetaire.Fields("Type").Value = L_ArticleBudgetaire.Type
            RecordsetUnArticleBudgetaire.Fields("Codification").Value = L_ArticleBudgetaire.Codification
            RecordsetUnArticleBudgetaire.Fields("Article").Value = L_ArticleBudgetaire.Article

            RecordsetUnArticleBudgetaire.Update()
            Modifier_Un_Article_Budgetaire = True

        End If
        ' Closed on both paths so the shared single-record recordset is free for the next lookup.
        RecordsetUnArticleBudgetaire.Close()
    End Function


    '****************************************************************************************** 
    '********************************* Operations Selectionner par un click dans grid 
    '****************************************************************************************** 
    Function Charger_Un_Article_Budgetaire(ByVal Identification As String) As Boolean
        ' Copies the first matching row into ArticleBudgetaireCharger and returns True; on no
        ' match it returns False and leaves that structure as it was.
        Call Ouvrir_Article_Budgetaire(Identification)
        If RecordsetUnArticleBudgetaire.EOF Then
            Charger_Un_Article_Budgetaire = False
        Else
            ArticleBudgetaireCharger.Identification = RecordsetUnArticleBudgetaire.Fields("Identification").Value
            ArticleBudgetaireCharger.ID_Chapitre = RecordsetUnArticleBudgetaire.Fields("ID_Chapitre").Value
            ArticleBudgetaireCharger.ID_Minister = RecordsetUnArticleBudgetaire.Fields("ID_Minister").Value
            ArticleBudgetaireCharger.ID_Section = RecordsetUnArticleBudgetaire.Fields("ID_Section").Value
            ArticleBudgetaireCharger.Type = RecordsetUnArticleBudgetaire.Fields("Type").Value
            ArticleBudgetaireCharger.Codification = RecordsetUnArticleBudgetaire.Fields("Codification").Value
            ArticleBudgetaireCharger.Article = RecordsetUnArticleBudgetaire.Fields("Article").Value
            Charger_Un_Article_Budgetaire = True
        End If
        RecordsetUnArticleBudgetaire.Close()
    End Function

    ''Versions avec paramatre Fenetre ajouter modifier 
    ''date modif=25 Avril 2015
    Function Charger_Un_Article_Budgetaire_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        ' Fills an add/modify window directly from the row; Return 0 and Return 1 convert to False
        ' and True for the Boolean result, and on no match the identifier label shows "00000"
        ' while the other controls are emptied.
        Call Ouvrir_Article_Budgetaire(Identification)
        If RecordsetUnArticleBudgetaire.EOF Then
            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Chapitre.Text = ""
            FenetreAjouterModifier.EtiquetteID_Minister.Text = ""
            FenetreAjouterModifier.EtiquetteID_Section.Text = ""
            FenetreAjouterModifier.ListeZoneTexteType.Text = ""
            FenetreAjouterModifier.ZoneTexteCodification.Text = ""
            FenetreAjouterModifier.ZoneTexteArticle.Text = ""
            Call RecordsetUnArticleBudgetaire.Close()
            Return 0
        Else
            FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUnArticleBudgetaire.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Chapitre.Text = RecordsetUnArticleBudgetaire.Fields("ID_Chapitre").Value
            FenetreAjouterModifier.EtiquetteID_Minister.Text = RecordsetUnArticleBudgetaire.Fields("ID_Minister").Value
            FenetreAjouterModifier.EtiquetteID_Section.Text = RecordsetUnArticleBudgetaire.Fields("ID_Section").Value
            FenetreAjouterModifier.ListeZoneTexteType.Text = RecordsetUnArticleBudgetaire.Fields("Type").Value
            FenetreAjouterModifier.ZoneTexteCodification.Text = RecordsetUnArticleBudgetaire.Fields("Codification").Value
            FenetreAjouterModifier.ZoneTexteArticle.Text = RecordsetUnArticleBudgetaire.Fields("Article").Value
            Call RecordsetUnArticleBudgetaire.Close()
            Return 1
        End If
    End Function
    'cette fonction pour un article Budgetaire a deux fenetres ajouter modifier sans caching 
    'etiquette identification
    Function Charger_Un_Article_Budgetaire_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        ' Behaves like Charger_Un_Article_Budgetaire_A_Modifier, except that the identifier goes
        ' to a control named EtiquetteID_Article instead of EtiquetteIdentification.
        Call Ouvrir_Article_Budgetaire(Identification)
        If RecordsetUnArticleBudgetaire.EOF Then
            FenetreAjouterModifier.EtiquetteID_Article.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Chapitre.Text = ""
            FenetreAjouterModifier.EtiquetteID_Minister.Text = ""
            FenetreAjouterModifier.EtiquetteID_Section.Text = ""
            FenetreAjouterModifier.ListeZoneTexteType.Text = ""
            FenetreAjouterModifier.ZoneTexteCodification.Text = ""
            FenetreAjouterModifier.ZoneTexteArticle.Text = ""
            Call RecordsetUnArticleBudgetaire.Close()
            Return 0
        Else
            FenetreAjouterModifier.EtiquetteID_Article.Text = RecordsetUnArticleBudgetaire.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Chapitre.Text = RecordsetUnArticleBudgetaire.Fields("ID_Chapitre").Value
            FenetreAjouterModifier.EtiquetteID_Minister.Text = RecordsetUnArticleBudgetaire.Fields("ID_Minister").Value
            FenetreAjouterModifier.EtiquetteID_Section.Text = RecordsetUnArticleBudgetaire.Fields("ID_Section").Value
            FenetreAjouterModifier.ListeZoneTexteType.Text = RecordsetUnArticleBudgetaire.Fields("Type").Value
            FenetreAjouterModifier.ZoneTexteCodification.Text = RecordsetUnArticleBudgetaire.Fields("Codification").Value
            FenetreAjouterModifier.ZoneTexteArticle.Text = RecordsetUnArticleBudgetaire.Fields("Article").Value
            Call RecordsetUnArticleBudgetaire.Close()
            Return 1
        End If
    End Function

    Function Selection_Un_Article_Budgetaire(ByVal Identification As String, ByVal FenetreSelectionner As Object) _
                                               As Boolean
        ' Fills a selection window's seven labels from the row; on no match every label shows "."
        ' and the result is False.
        Call Ouvrir_Article_Budgetaire(Identification)
        If RecordsetUnArticleBudgetaire.EOF Then
            FenetreSelectionner.EtiquetteID_Article.Text = "."
            FenetreSelectionner.EtiquetteID_Chapitre.Text = "."
            FenetreSelectionner.EtiquetteID_Minister.Text = "."
            FenetreSelectionner.EtiquetteID_Section.Text = "."
            FenetreSelectionner.EtiquetteType.Text = "."
            FenetreSelectionner.EtiquetteCodification.Text = "."
            FenetreSelectionner.EtiquetteArticle.Text = "."
            Selection_Un_Article_Budgetaire = False
        Else
            FenetreSelectionner.EtiquetteID_Article.Text = RecordsetUnArticleBudgetaire.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Chapitre.Text = RecordsetUnArticleBudgetaire.Fields("ID_Chapitre").Value
            FenetreSelectionner.EtiquetteID_Minister.Text = RecordsetUnArticleBudgetaire.Fields("ID_Minister").Value
            FenetreSelectionner.EtiquetteID_Section.Text = RecordsetUnArticleBudgetaire.Fields("ID_Section").Value
            FenetreSelectionner.EtiquetteType.Text = RecordsetUnArticleBudgetaire.Fields("Type").Value
            FenetreSelectionner.EtiquetteCodification.Text = RecordsetUnArticleBudgetaire.Fields("Codification").Value
            FenetreSelectionner.EtiquetteArticle.Text = RecordsetUnArticleBudgetaire.Fields("Article").Value
            Selection_Un_Article_Budgetaire = True
        End If
        RecordsetUnArticleBudgetaire.Close()
    End Function

    'cette fonmcvtion pour les fenetres selectionner mixtes puisque  lrecordset =identifiant 
    'l'idnetifiant est un zone texte dans la fenetre sectionner 
    Function Selection_Un_Article_Budgetaire_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) _
                                               As Boolean
        ' Same steps and control names as Selection_Un_Article_Budgetaire.
        Call Ouvrir_Article_Budgetaire(Identification)
        If RecordsetUnArticleBudgetaire.EOF Then
            FenetreSelectionner.EtiquetteID_Article.Text = "."
            FenetreSelectionner.EtiquetteID_Chapitre.Text = "."
            FenetreSelectionner.EtiquetteID_Minister.Text = "."
            FenetreSelectionner.EtiquetteID_Section.Text = "."
            FenetreSelectionner.EtiquetteType.Text = "."
            FenetreSelectionner.EtiquetteCodification.Text = "."
            FenetreSelectionner.EtiquetteArticle.Text = "."
            Selection_Un_Article_Budgetaire_Mixte = False
        Else
            FenetreSelectionner.EtiquetteID_Article.Text = RecordsetUnArticleBudgetaire.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Chapitre.Text = RecordsetUnArticleBudgetaire.Fields("ID_Chapitre").Value
            FenetreSelectionner.EtiquetteID_Minister.Text = RecordsetUnArticleBudgetaire.Fields("ID_Minister").Value
            FenetreSelectionner.EtiquetteID_Section.Text = RecordsetUnArticleBudgetaire.Fields("ID_Section").Value
            FenetreSelectionner.EtiquetteType.Text = RecordsetUnArticleBudgetaire.Fields("Type").Value
            FenetreSelectionner.EtiquetteCodification.Text = RecordsetUnArticleBudgetaire.Fields("Codification").Value
            FenetreSelectionner.EtiquetteArticle.Text = RecordsetUnArticleBudgetaire.Fields("Article").Value
            Selection_Un_Article_Budgetaire_Mixte = True
        End If
        RecordsetUnArticleBudgetaire.Close()
    End Function
    '***************************************************************************************************
    '************** recherche articles Budgetaire court par comptage  (lentment)************
    'on demande a l'utilisateur de donner cinq premier mot de l'article Budgetaire dans la
    'barre de recherche puis lorsqu il ecris le 3 ieme mot ca serait plus accurant de 
    '***************************************************************************************************
    Function Rechercher_L_Article_Budgetaire_Court(ByVal TexteaChercher As String) As Boolean
        Dim RequetteFilter As String
        Dim LongeureActulle As Integer
        Dim LongueureMin As Integer
        Dim ArticleCourt As String
        'chercher les articles      
        'Cette methode serait Plus difficille , mais son avantage c est le nombre de recherche
        'qui est tres minime 
        'au lieu de cela je preffer mettre les identificateur en forme 00000 et remplire les vides par zeros 
        '00010 puis chercher Ex LIKE 012% qui va nous donner rapidement la reponse 
        RequetteFilter = "Select * From Articles_Budgetaires Where Article Like '" _
                         & Replace(TexteaChercher, "'", "''") & "%'"

        ' Quotes in the search text are doubled and % is appended, so Like matches the text as a
        ' prefix of Article; the result is False when no article starts with it.
        Call Ouvrir_Tableau_Articles_Budgetaires_Filtrer(RequetteFilter)
        If (RecordsetArticlesBudgetairesFiltrer.EOF) Then
            Rechercher_L_Article_Budgetaire_Court = False
        Else
            ArticleCourt = ""
            Do Until RecordsetArticlesBudgetairesFiltrer.EOF
                LongeureActulle = Len(RecordsetArticlesBudgetairesFiltrer.Fields("Article").Value)
                ' The first record seeds the minimum, and later records replace it only when
                ' strictly shorter, so among equal lengths the earliest record read wins; for
                ' "Frais" with "Frais divers" (12), "Frais" (5) and "Frais de port" (13), the
                ' minimum goes from 12 to 5, the third is ignored, and the identifier of "Frais"
                ' is kept.
                If LongueureMin <= 0 Then
                    LongueureMin = LongeureActulle
                    ArticleCourt = RecordsetArticlesBudgetairesFiltrer.Fields("Identification").Value
                End If
                Select Case LongeureActulle
                    Case LongueureMin
                    Case Is < LongueureMin
                        ArticleCourt = RecordsetArticlesBudgetairesFiltrer.Fields("Identification").Value
                        LongueureMin = Len(RecordsetArticlesBudgetairesFiltrer.Fields("Article").Value)
                    Case Is > LongueureMin
                End Select
                RecordsetArticlesBudgetairesFiltrer.MoveNext()
            Loop
            ' Written only on success; on False the shared variable keeps its earlier value.
            ArticleArticleBudgetaireCourt = ArticleCourt
            Rechercher_L_Article_Budgetaire_Court = True
        End If

        RecordsetArticlesBudgetairesFiltrer.Close()

    End Function


End Module
