' Reads and writes the Chapitres_Recettes table through ADODB recordsets and shows its rows in
' flex grids, combo boxes and late-bound form objects. Each open routine builds a new client-side
' recordset on ChaineDeConnexion and stores it in a module-level field. The calling routine reads
' that field and then closes it. Single-record loads copy the columns into the shared
' ChapitreRecetteCharger structure, which callers read after a True result. The prefix search
' passes its chosen Identification to the autocomplete routine through
' ChapitreRecetteChapitreRecetteCourt. A grid must be laid out by one of the Redimonsionner
' routines before the matching display routine writes into its cells.
Imports AxMSFlexGridLib
Imports ADODB
Module Operations_Sur_Tableau_Chapitres_Recettes
    ''' <summary>
    ''' The five members match the five columns of Chapitres_Recettes one to one, and all are held
    ''' as strings.
    ''' </summary>
    Structure ChapitreRecette
        Dim Identification As String
        Dim ID_Minister As String
        Dim Codification As String
        Dim ChapitreRecette As String
        Dim ID_ArticleBudgetaire As String
    End Structure

    ''' <summary>
    ''' Each recordset field is replaced by its open routine on every call, so a caller must finish
    ''' reading one before anything reopens the same field.
    ''' </summary>
    Public RecordsetChapitresRecettes As Recordset
    Public RecordsetChapitresRecettesFiltrer As Recordset
    Public RecordsetUnChapitreRecette As Recordset

    ''' <summary>
    ''' Filled only by Charger_Un_Chapitre_Recette; after a False result it still holds the last
    ''' record that loaded.
    ''' </summary>
    Public ChapitreRecetteCharger As ChapitreRecette
    ''' <summary>
    ''' Holds an Identification, not chapter text; Rechercher_Le_Chapitre_Recette_Court sets it and
    ''' Proposer_Un_Chapitre_Recette_Plus_Court reads it.
    ''' </summary>
    Public ChapitreRecetteChapitreRecetteCourt As String
    '-->Ouvrir tableau RecordsetChapitresRecettes
    Public Sub Ouvrir_Tableau_Chapitres_Recettes()
        ' Opens the whole table with optimistic locking so Ajouter_Un_Chapitre_Recette can call
        ' AddNew and Update on it.
        Dim RequeteSQL As String
        RequeteSQL = "Select * From Chapitres_Recettes"
        RecordsetChapitresRecettes = New Recordset
        With RecordsetChapitresRecettes
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            ' A client-side cursor gives the RecordCount that Ajouter_Un_Chapitre_Recette uses to
            ' number new rows.
            .CursorLocation = CursorLocationEnum.adUseClient
            .Open(RequeteSQL)
        End With

    End Sub
    ''' <summary>
    ''' Runs the caller's SQL text unchanged, so the caller must escape any literal it builds. Each
    ''' caller closes the result itself.
    ''' </summary>
    Public Sub Ouvrir_Tableau_Chapitres_Recettes_Filtrer(ByVal RequetteFilter As String)


        RecordsetChapitresRecettesFiltrer = New Recordset
        With RecordsetChapitresRecettesFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            .CursorLocation = CursorLocationEnum.adUseClient
            .Open(RequetteFilter)
        End With

    End Sub
    ''' <summary>
    ''' Doubling single quotes keeps an apostrophe inside the SQL literal. With no wildcard, Like
    ''' acts as an equality test unless the value itself contains % or _.
    ''' </summary>
    Public Sub Ouvrir_Chapitre_Recette(ByVal Identification As String)
        Dim RequeteSQL As String
        RequeteSQL = "Select * From Chapitres_Recettes WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"
        RecordsetUnChapitreRecette = New Recordset
        With RecordsetUnChapitreRecette
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            .CursorLocation = CursorLocationEnum.adUseClient
            .Open(RequeteSQL)
        End With
    End Sub
    ''' <summary>
    ''' Writes records into rows 1 to n of columns 0 to 4 and leaves row 0 for the headers set by
    ''' Redimonsionner_Grid_Pour_Tableau_Chapitres_Recettes. Rows grows by one per record, so three
    ''' records end with Rows = 4.
    ''' </summary>
    Public Sub Afficher_Tableau_Chapitres_Recettes_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGrid)


        Dim i As Integer

        '---->Créer ou ouvrir la table
        Ouvrir_Tableau_Chapitres_Recettes_Filtrer(RequetteFilter)

        If RecordsetChapitresRecettesFiltrer.EOF = True Then
            ' An empty result cuts the grid back to the header row and discards rows from an
            ' earlier fill.
            MicrosoftFlexGrid.Rows = 1
        Else
            Do While RecordsetChapitresRecettesFiltrer.EOF = False
                i = i + 1

                MicrosoftFlexGrid.Rows = i + 1
                ' Each column must hold a non-Null value, because CStr of a database Null raises
                ' an error.
                MicrosoftFlexGrid.set_TextMatrix(i, 0, CStr(RecordsetChapitresRecettesFiltrer.Fields("Identification").Value))
                MicrosoftFlexGrid.set_TextMatrix(i, 1, CStr(RecordsetChapitresRecettesFiltrer.Fields("ID_Minister").Value))
                MicrosoftFlexGrid.set_TextMatrix(i, 2, CStr(RecordsetChapitresRecettesFiltrer.Fields("Codification").Value))
                MicrosoftFlexGrid.set_TextMatrix(i, 3, CStr(RecordsetChapitresRecettesFiltrer.Fields("ChapitreRecette").Value))
                MicrosoftFlexGrid.set_TextMatrix(i, 4, CStr(RecordsetChapitresRecettesFiltrer.Fields("ID_ArticleBudgetaire").Value))
                RecordsetChapitresRecettesFiltrer.MoveNext()
            Loop

        End If
        RecordsetChapitresRecettesFiltrer.Close()

    End Sub
    ''' <summary>
    ''' Writes one record down column 1 of the five-row layout from
    ''' Redimonsionner_Grid_Proprieter_Tableau_Chapitres_Recettes. If several rows match, the last
    ''' one read wins. If none match, the value cells are blanked and the labels are kept.
    ''' </summary>
    Public Sub Afficher_Detail_Chapitre_Recette_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGrid)
        Dim i As Integer
        '---->Créer ou ouvrir la table
        Ouvrir_Chapitre_Recette(Identification)
        If RecordsetUnChapitreRecette.EOF = True Then
            MicrosoftFlexGrid.set_TextMatrix(0, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(1, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(2, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(3, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(4, 1, "")
        Else
            Do While RecordsetUnChapitreRecette.EOF = False
                i = i + 1
                MicrosoftFlexGrid.set_TextMatrix(0, 1, CStr(RecordsetUnChapitreRecette.Fields("Identification").Value))
                MicrosoftFlexGrid.set_TextMatrix(1, 1, CStr(RecordsetUnChapitreRecette.Fields("ID_Minister").Value))
                MicrosoftFlexGrid.set_TextMatrix(2, 1, CStr(RecordsetUnChapitreRecette.Fields("Codification").Value))
                MicrosoftFlexGrid.set_TextMatrix(3, 1, CStr(RecordsetUnChapitreRecette.Fields("ChapitreRecette").Value))
                MicrosoftFlexGrid.set_TextMatrix(4, 1, CStr(RecordsetUnChapitreRecette.Fields("ID_ArticleBudgetaire").Value))
                RecordsetUnChapitreRecette.MoveNext()
            Loop
        End If
        RecordsetUnChapitreRecette.Close()
    End Sub
    ''' <summary>
    ''' Lays out five columns with a header row. Each column width is 20 percent of the control
    ''' Width times 14.3, so a Width of 500 gives 500 * 0.2 * 14.3 = 1430 per column.
    ''' </summary>
    Public Sub Redimonsionner_Grid_Pour_Tableau_Chapitres_Recettes(ByVal MicrosoftFlexGrid As AxMSFlexGrid)
        'Redimensionner le Grid avec le nombre de colonnes
        MicrosoftFlexGrid.Cols = 5
        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(0, 1, "ID_Minister:")
        MicrosoftFlexGrid.set_TextMatrix(0, 2, "Codification:")
        MicrosoftFlexGrid.set_TextMatrix(0, 3, "ChapitreRecette:")
        MicrosoftFlexGrid.set_TextMatrix(0, 4, "ID_ArticleBudgetaire:")

        MicrosoftFlexGrid.set_ColWidth(0, CInt(((MicrosoftFlexGrid.Width * 20 / 100) * 14.3)))

        MicrosoftFlexGrid.set_ColWidth(1, CInt(((MicrosoftFlexGrid.Width * 20 / 100) * 14.3)))

        MicrosoftFlexGrid.set_ColWidth(2, CInt(((MicrosoftFlexGrid.Width * 20 / 100) * 14.3)))

        MicrosoftFlexGrid.set_ColWidth(3, CInt(((MicrosoftFlexGrid.Width * 20 / 100) * 14.3)))

        MicrosoftFlexGrid.set_ColWidth(4, CInt(((MicrosoftFlexGrid.Width * 20 / 100) * 14.3)))
    End Sub
    '-->A partir d'un grid (pas completement monté) l'enregistrement sur le fichier chapitre recette est modifie en remplacas
    ' l'identification par codification chapitre recette
    Public Sub Replace_Identificateur_Chapitre_Recette_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGrid, ByVal IndexColone As Integer)
        ' Visits rows 1 to Rows - 1 and replaces an identification in column IndexColone with
        ' "Codification.ChapitreRecette" of the loaded record. A cell that matches no record is
        ' left as it is.
        Dim i As Integer
        Dim Arret As Boolean
        ' Rows = 1 means only the header row exists, so there is nothing to replace.
        If MicrosoftFlexGrid.Rows > 1 Then
            MicrosoftFlexGrid.Row = 0
            Do While Not Arret
                i = i + 1


                ' Each row costs one database query, and each query overwrites
                ' ChapitreRecetteCharger.
                Select Case Charger_Un_Chapitre_Recette(MicrosoftFlexGrid.get_TextMatrix(i, IndexColone))
                    Case False
                        Arret = False
                    Case True
                        MicrosoftFlexGrid.set_TextMatrix(i, IndexColone, ChapitreRecetteCharger.Codification & "." & ChapitreRecetteCharger.ChapitreRecette)
                End Select

                ' The loop stops after processing the last row. With Rows = 4, i takes the values
                ' 1, 2 and 3, and the loop stops when i + 1 equals 4.
                Select Case i + 1
                    Case MicrosoftFlexGrid.Rows
                        Arret = True
                    Case Else
                        Arret = False
                End Select
            Loop
        Else

        End If


    End Sub




    ''' <summary>
    ''' Builds a two-column property sheet: labels in column 0 and values in column 1, over exactly
    ''' the rows 0 to 4 that Afficher_Detail_Chapitre_Recette_Sur_Grid writes. Widths split 20/80
    ''' and are scaled by 14.6, so a Width of 500 gives 1460 and 5840.
    ''' </summary>
    Public Sub Redimonsionner_Grid_Proprieter_Tableau_Chapitres_Recettes(ByVal MicrosoftFlexGrid As AxMSFlexGrid)
        'Redimensionner le Grid avec le nombre de colonnes
        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 5
        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(1, 0, "ID_Minister:")
        MicrosoftFlexGrid.set_TextMatrix(2, 0, "Codification:")
        MicrosoftFlexGrid.set_TextMatrix(3, 0, "ChapitreRecette:")
        MicrosoftFlexGrid.set_TextMatrix(4, 0, "ID_ArticleBudgetaire:")

        MicrosoftFlexGrid.set_ColWidth(0, CInt(((MicrosoftFlexGrid.Width * 0.2) * 14.6)))


        MicrosoftFlexGrid.set_ColWidth(1, CInt(((MicrosoftFlexGrid.Width * 0.8) * 14.6)))


    End Sub
    ''' <summary>
    ''' Empties both combo boxes, then refills them from the filter query. Identification goes into
    ''' the first box and ChapitreRecette into the second at the same index, which is the pairing
    ''' Synchroniser_Listes_Zone_de_Texte_Chapitres_Recettes depends on.
    ''' </summary>
    Public Sub Filtere_TABLEAU_Chapitres_Recettes_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As ComboBox, ByVal ListeZoneTexteChamps As ComboBox, ByVal RequetteFilter As String)
        Dim i As Integer
        Dim Arret As Boolean

        If ListeZoneTexteID_Champs.Items.Count = 0 Then
            '--> Rien  à Faire
        Else
            '---> Vider ListeZoneTexteID et ListeZoneTexteChamps
            i = 0
            ' Removes items from the last index down to 0 in both lists together. The second list
            ' must hold at least as many items as the first, or RemoveAt fails.
            i = ListeZoneTexteID_Champs.Items.Count - 1

            Do While Not Arret
                ListeZoneTexteID_Champs.Items.RemoveAt(i)
                ListeZoneTexteChamps.Items.RemoveAt(i)
                i = i - 1
                Select Case i
                    Case Is < 0
                        Arret = True
                    Case Else
                        Arret = False
                End Select
            Loop
        End If
        '---->Créer ou ouvrir la table

        Ouvrir_Tableau_Chapitres_Recettes_Filtrer(RequetteFilter)
        '---> Remplir ListeZoneTexteID et ListeZoneTexteChamps

        If RecordsetChapitresRecettesFiltrer.EOF = True Then

        Else
            Dim j As Integer
            Do While RecordsetChapitresRecettesFiltrer.EOF = False
                j = j + 1
                ' Items are added as raw field values without conversion to string.
                ListeZoneTexteID_Champs.Items.Add(RecordsetChapitresRecettesFiltrer.Fields("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetChapitresRecettesFiltrer.Fields("ChapitreRecette").Value)

                RecordsetChapitresRecettesFiltrer.MoveNext()
            Loop
        End If
        RecordsetChapitresRecettesFiltrer.Close()
    End Sub

    ''' <summary>
    ''' Blanks five labels on a late-bound form. Member names are resolved at run time, so a form
    ''' without one of them fails only when this runs.
    ''' </summary>
    Public Sub Initialisation_Un_Chapitre_Recette_Selectionner(ByVal FenetreSelectionner As Object)


        FenetreSelectionner.EtiquetteID_ChapitreRecette.Text = ""
        FenetreSelectionner.EtiquetteID_Minister.Text = ""

        FenetreSelectionner.EtiquetteCodification.Text = ""
        FenetreSelectionner.EtiquetteChapitreRecette.Text = ""
        FenetreSelectionner.EtiquetteID_ArticleBudgetaire.Text = ""
    End Sub
    ''' <summary>
    ''' Autocompletes typed text. It finds the shortest ChapitreRecette that starts with Texte,
    ''' loads that record into the form, and selects the part not yet typed so the next keystroke
    ''' replaces it.
    ''' </summary>
    Public Sub Proposer_Un_Chapitre_Recette_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)

        ' With no match, only the identification label changes, to "00000"; the other fields keep
        ' their previous values.
        If Rechercher_Le_Chapitre_Recette_Court(Texte) = False Then
            '--> On ne trouve pas un ChapitreRecette a proposer donc
            '--> On Rafrechisse juste les champs ID_ChapitreRecette et sa valeur
            Fenetre.EtiquetteID_ChapitreRecette.Text = "00000"
        Else
            '--> On a trouvé un ChapitreRecette a proposer donc
            'on Rafrechisse tous les champs ID_ChapitreRecette et sa valeur
            Charger_Un_Chapitre_Recette(ChapitreRecetteChapitreRecetteCourt)
            ' These values come from ChapitreRecetteCharger, which the Charger call above has just
            ' refreshed.
            Fenetre.EtiquetteID_ChapitreRecette.Text = ChapitreRecetteCharger.Identification
            Fenetre.EtiquetteID_Minister.Text = ChapitreRecetteCharger.ID_Minister
            Fenetre.EtiquetteCodification.Text = ChapitreRecetteCharger.Codification
            Fenetre.ZoneTexteChapitreRecette.Text = ChapitreRecetteCharger.ChapitreRecette
            Fenetre.EtiquetteID_ArticleBudgetaire.Text = ChapitreRecetteCharger.ID_ArticleBudgetaire

            ' The selection covers the untyped tail. With Texte "abc" and a loaded text of nine
            ' characters, the selection starts at 3 with a length of 6.
            Fenetre.ZoneTexteChapitreRecette.SelectionStart = Len(Texte)
            Fenetre.ZoneTexteChapitreRecette.SelectionLength = Len(Fenetre.ZoneTexteChapitreRecette.Text) - Len(Texte)
        End If
    End Sub
    ''' <summary>
    ''' Copies the selected index from the text list to the identifier list. This depends on the
    ''' parallel order built by Filtere_TABLEAU_Chapitres_Recettes_Sur_Liste_Zone_Texte.
    ''' </summary>
    Public Sub Synchroniser_Listes_Zone_de_Texte_Chapitres_Recettes(ByVal ListeZoneTexteIDentificateur As ComboBox, ByVal ListeZoneTexteChamp As ComboBox, ByVal EtiquetteIdentification As Label, ByVal EtiquetteChamp As Label)
        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = CStr(ListeZoneTexteIDentificateur.SelectedItem)
        EtiquetteChamp.Text = CStr(ListeZoneTexteChamp.SelectedItem)

    End Sub
    ''' <summary>
    ''' Numbers the new row as RecordCount + 1 in five digits, so 12 existing rows give "00013" and
    ''' an empty table gives "00001". The structure is passed ByVal, so the caller never sees the
    ''' generated Identification. The function returns True whenever no error is raised.
    ''' </summary>
    Public Function Ajouter_Un_Chapitre_Recette(ByVal Le_ChapitreRecette As ChapitreRecette) As Boolean

        Dim ID_Automatique As Long
        Dim Arret As Boolean = True
        Ouvrir_Tableau_Chapitres_Recettes()
        If RecordsetChapitresRecettes.EOF = False Then
            ' MoveLast runs before RecordCount is read so that the count covers every row.
            RecordsetChapitresRecettes.MoveLast()
            ID_Automatique = RecordsetChapitresRecettes.RecordCount + 1
        Else
            ' This test is always true inside this branch, so an empty table always starts
            ' numbering at 1.
            If RecordsetChapitresRecettes.EOF = True Then
                ID_Automatique = 1
            End If
        End If

        '--> Générer l'ID automatique et formater suivant 00000

        Le_ChapitreRecette.Identification = Format(ID_Automatique, "00000")

        ' AddNew, then the field assignments, then Update commit the row under the optimistic lock
        ' set when the table was opened.
        RecordsetChapitresRecettes.AddNew()
        RecordsetChapitresRecettes.Fields("Identification").Value = Le_ChapitreRecette.Identification
        RecordsetChapitresRecettes.Fields("ID_Minister").Value = Le_ChapitreRecette.ID_Minister
        RecordsetChapitresRecettes.Fields("Codification").Value = Le_ChapitreRecette.Codification
        RecordsetChapitresRecettes.Fields("ChapitreRecette").Value = Le_ChapitreRecette.ChapitreRecette
        RecordsetChapitresRecettes.Fields("ID_ArticleBudgetaire").Value = Le_ChapitreRecette.ID_ArticleBudgetaire
        RecordsetChapitresRecettes.Update()
        '---->Fermer le tableau
        RecordsetChapitresRecettes.Close()
        Ajouter_Un_Chapitre_Recette = True
    End Function
    ''' <summary>
    ''' Finds the row by Identification and rewrites all five columns, writing Identification back
    ''' with the same value. Returns False and writes nothing when no row matches.
    ''' </summary>
    Public Function Modifier_Un_Chapitre_Recette(ByVal Le_ChapitreRecette As ChapitreRecette) As Boolean
        Ouvrir_Chapitre_Recette(Le_ChapitreRecette.Identification)
        If RecordsetUnChapitreRecette.EOF = True Then
            Modifier_Un_Chapitre_Recette = False

        Else
            RecordsetUnChapitreRecette.Fields("Identification").Value = Le_ChapitreRecette.Identification
            RecordsetUnChapitreRecette.Fields("ID_Minister").Value = Le_ChapitreRecette.ID_Minister
            RecordsetUnChapitreRecette.Fields("Codification").Value = Le_ChapitreRecette.Codification
            RecordsetUnChapitreRecette.Fields("ChapitreRecette").Value = Le_ChapitreRecette.ChapitreRecette
            RecordsetUnChapitreRecette.Fields("ID_ArticleBudgetaire").Value = Le_ChapitreRecette.ID_ArticleBudgetaire
            RecordsetUnChapitreRecette.Update()
            Modifier_Un_Chapitre_Recette = True
        End If

        RecordsetUnChapitreRecette.Close()


    End Function

    ''' <summary>
    ''' Copies the matching row into ChapitreRecetteCharger and returns True. On False the structure
    ''' is left untouched, so callers must check the result before reading it.
    ''' </summary>
    Public Function Charger_Un_Chapitre_Recette(ByVal Identification As String) As Boolean
        Ouvrir_Chapitre_Recette(Identification)
        If RecordsetUnChapitreRecette.EOF = True Then
            Charger_Un_Chapitre_Recette = False

        Else
            ChapitreRecetteCharger.Identification = CStr(RecordsetUnChapitreRecette.Fields("Identification").Value)
            ChapitreRecetteCharger.ID_Minister = CStr(RecordsetUnChapitreRecette.Fields("ID_Minister").Value)
            ChapitreRecetteCharger.Codification = CStr(RecordsetUnChapitreRecette.Fields("Codification").Value)
            ChapitreRecetteCharger.ChapitreRecette = CStr(RecordsetUnChapitreRecette.Fields("ChapitreRecette").Value)
            ChapitreRecetteCharger.ID_ArticleBudgetaire = CStr(RecordsetUnChapitreRecette.Fields("ID_ArticleBudgetaire").Value)
            Charger_Un_Chapitre_Recette = True
        End If
        RecordsetUnChapitreRecette.Close()

    End Function
    ''' <summary>
    ''' Fills an add/modify form. When there is no match it shows "00000" as the identification and
    ''' blanks the other fields. The recordset is closed on both paths before returning.
    ''' </summary>
    Public Function Charger_Un_Chapitre_Recette_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        Ouvrir_Chapitre_Recette(Identification)
        If RecordsetUnChapitreRecette.EOF = True Then
            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Minister.Text = ""
            FenetreAjouterModifier.ZoneTexteCodification.Text = ""
            FenetreAjouterModifier.ZoneTexteChapitreRecette.Text = ""
            FenetreAjouterModifier.ListeZoneTexteID_ArticlesBudgetaires.Text = ""


            RecordsetUnChapitreRecette.Close()
            Return False
        Else

            FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUnChapitreRecette.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Minister.Text = RecordsetUnChapitreRecette.Fields("ID_Minister").Value
            FenetreAjouterModifier.ZoneTexteCodification.Text = RecordsetUnChapitreRecette.Fields("Codification").Value
            FenetreAjouterModifier.ZoneTexteChapitreRecette.Text = RecordsetUnChapitreRecette.Fields("ChapitreRecette").Value
            FenetreAjouterModifier.ListeZoneTexteID_ArticlesBudgetaires.Text = RecordsetUnChapitreRecette.Fields("ID_ArticleBudgetaire").Value
            RecordsetUnChapitreRecette.Close()
            Return True
        End If
    End Function
    ''' <summary>
    ''' Same as Charger_Un_Chapitre_Recette_A_Modifier, but for a form whose members are
    ''' EtiquetteID_ChapitreRecette and ListeZoneTexteID_ArticleBudgetaire.
    ''' </summary>
    Public Function Charger_Un_Chapitre_Recette_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        Ouvrir_Chapitre_Recette(Identification)
        If RecordsetUnChapitreRecette.EOF = True Then
            FenetreAjouterModifier.EtiquetteID_ChapitreRecette.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Minister.Text = ""
            FenetreAjouterModifier.ZoneTexteCodification.Text = ""
            FenetreAjouterModifier.ZoneTexteChapitreRecette.Text = ""
            FenetreAjouterModifier.ListeZoneTexteID_ArticleBudgetaire.Text = ""


            RecordsetUnChapitreRecette.Close()
            Return False
        Else

            FenetreAjouterModifier.EtiquetteID_ChapitreRecette.Text = RecordsetUnChapitreRecette.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Minister.Text = RecordsetUnChapitreRecette.Fields("ID_Minister").Value
            FenetreAjouterModifier.ZoneTexteCodification.Text = RecordsetUnChapitreRecette.Fields("Codification").Value
            FenetreAjouterModifier.ZoneTexteChapitreRecette.Text = RecordsetUnChapitreRecette.Fields("ChapitreRecette").Value
            FenetreAjouterModifier.ListeZoneTexteID_ArticleBudgetaire.Text = RecordsetUnChapitreRecette.Fields("ID_ArticleBudgetaire").Value
            RecordsetUnChapitreRecette.Close()
            Return True
        End If
    End Function
    ''' <summary>
    ''' Shows a record on a selection form, writing Identification into two labels. When there is no
    ''' match, every label shows "." instead of being left blank.
    ''' </summary>
    Public Function Selection_Un_Chapitre_Recette(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Ouvrir_Chapitre_Recette(Identification)
        If RecordsetUnChapitreRecette.EOF = True Then

            FenetreSelectionner.EtiquetteID_ChapitreRecette.Text = "."
            FenetreSelectionner.EtiquetteIdentification.Text = "."
            FenetreSelectionner.EtiquetteID_Minister.Text = "."

            FenetreSelectionner.EtiquetteCodification.Text = "."
            FenetreSelectionner.EtiquetteChapitreRecette.Text = "."
            FenetreSelectionner.EtiquetteID_ArticleBudgetaire.Text = "."


            RecordsetUnChapitreRecette.Close()
            Return False
        Else

            FenetreSelectionner.EtiquetteIdentification.Text = RecordsetUnChapitreRecette.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_ChapitreRecette.Text = RecordsetUnChapitreRecette.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Minister.Text = RecordsetUnChapitreRecette.Fields("ID_Minister").Value
            FenetreSelectionner.EtiquetteCodification.Text = RecordsetUnChapitreRecette.Fields("Codification").Value
            FenetreSelectionner.EtiquetteChapitreRecette.Text = RecordsetUnChapitreRecette.Fields("ChapitreRecette").Value
            FenetreSelectionner.EtiquetteID_ArticleBudgetaire.Text = RecordsetUnChapitreRecette.Fields("ID_ArticleBudgetaire").Value

            RecordsetUnChapitreRecette.Close()
            Return True
        End If

    End Function
    ''' <summary>
    ''' Same as Selection_Un_Chapitre_Recette for a form that has no EtiquetteIdentification label.
    ''' </summary>
    Public Function Selection_Un_Chapitre_Recette_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Ouvrir_Chapitre_Recette(Identification)
        If RecordsetUnChapitreRecette.EOF = True Then

            FenetreSelectionner.EtiquetteID_ChapitreRecette.Text = "."
            FenetreSelectionner.EtiquetteID_Minister.Text = "."

            FenetreSelectionner.EtiquetteCodification.Text = "."
            FenetreSelectionner.EtiquetteChapitreRecette.Text = "."
            FenetreSelectionner.EtiquetteID_ArticleBudgetaire.Text = "."


            RecordsetUnChapitreRecette.Close()
            Return False
        Else

            FenetreSelectionner.EtiquetteID_ChapitreRecette.Text = RecordsetUnChapitreRecette.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Minister.Text = RecordsetUnChapitreRecette.Fields("ID_Minister").Value
            FenetreSelectionner.EtiquetteCodification.Text = RecordsetUnChapitreRecette.Fields("Codification").Value
            FenetreSelectionner.EtiquetteChapitreRecette.Text = RecordsetUnChapitreRecette.Fields("ChapitreRecette").Value
            FenetreSelectionner.EtiquetteID_ArticleBudgetaire.Text = RecordsetUnChapitreRecette.Fields("ID_ArticleBudgetaire").Value

            RecordsetUnChapitreRecette.Close()
            Return True
        End If

    End Function

    ''' <summary>
    ''' Finds the shortest ChapitreRecette beginning with the given text and stores its
    ''' Identification in ChapitreRecetteChapitreRecetteCourt. Ties keep the earlier row. With
    ''' matches of length 8, 5, 5 and 9, the first length-5 row is chosen.
    ''' </summary>
    Public Function Rechercher_Le_Chapitre_Recette_Court(ByVal TexteaChercher As String) As Boolean
        Dim ChapitreRecetteCourt As String
        Dim RequeteSQL As String
        ' The appended % makes this a prefix match. A % or _ typed by the user also acts as a
        ' wildcard.
        RequeteSQL = "Select * From Chapitres_Recettes Where ChapitreRecette Like '" + Replace(TexteaChercher, "'", "''") + "%'"
        Ouvrir_Tableau_Chapitres_Recettes_Filtrer(RequeteSQL)
        Dim Longueur_New_ChapitreRecette As Integer
        Dim Longueur_MemoChapitreRecette As Integer

        Dim Longueur_ChapitreRecetteCourt As Integer
        If RecordsetChapitresRecettesFiltrer.EOF = True Then
            Rechercher_Le_Chapitre_Recette_Court = False
        Else

            ChapitreRecetteCourt = ""
            Do While RecordsetChapitresRecettesFiltrer.EOF = False

                Longueur_New_ChapitreRecette = Len(RecordsetChapitresRecettesFiltrer.Fields("ChapitreRecette").Value)

                ' The first row seeds the choice because the length starts at 0. If a seed has an
                ' empty ChapitreRecette, its length stays 0 and the next row seeds again.
                Select Case Longueur_ChapitreRecetteCourt
                    Case Is <= 0
                        Longueur_ChapitreRecetteCourt = Longueur_New_ChapitreRecette
                        ChapitreRecetteCourt = RecordsetChapitresRecettesFiltrer.Fields("Identification").Value

                End Select

                '--> Si les deux chaines ont la même longueur
                Select Case Longueur_New_ChapitreRecette
                    ' An equal length leaves the current choice in place, which is why ties favour
                    ' the earlier row.
                    Case Longueur_ChapitreRecetteCourt
                        '--->Répéter la recherche tant que ChapitreRecette à la même longueur

                        '--> Si la chaine precedente est plus grande de la suivante
                    Case Is < Longueur_ChapitreRecetteCourt
                        ChapitreRecetteCourt = RecordsetChapitresRecettesFiltrer.Fields("Identification").Value
                        Longueur_ChapitreRecetteCourt = Len(RecordsetChapitresRecettesFiltrer.Fields("ChapitreRecette").Value)
                        '--> Si la chaine precedente est plus petite de la suivante
                    Case Is > Longueur_ChapitreRecetteCourt
                        '---Ne Pas faire de maj de ChapitreRecetteCourt
                End Select

                RecordsetChapitresRecettesFiltrer.MoveNext()
            Loop
            ' Written only when at least one row matched; on False the previous value remains.
            ChapitreRecetteChapitreRecetteCourt = ChapitreRecetteCourt

            Rechercher_Le_Chapitre_Recette_Court = True
        End If

        RecordsetChapitresRecettesFiltrer.Close()


    End Function
End Module
