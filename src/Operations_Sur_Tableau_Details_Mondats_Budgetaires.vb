Module Operations_Sur_Tableau_Details_Mondats_Budgetaires
    ''' <summary>
    ''' One detail line of a mandate. The fields mirror the columns of Details_Mondats_Budgetaires.
    ''' AnneGestion is kept as text here but passed as Integer to the totals.
    ''' </summary>
    Public Structure DetailMondatBudgetaire
        Dim Identification As String
        Dim ID_Article As String
        Dim ID_Mondat As String
        Dim Montant As Double
        Dim ID_Etablissement As String
        Dim AnneGestion As String
    End Structure
    ''' <summary>
    ''' Filled by Charger_Un_Detail_Mondat_Budgetaire. When no row matches, it keeps the values of
    ''' the last row loaded, so callers must check the Boolean result before reading it.
    ''' </summary>
    Public DetailMondatBudgetaireCharger As DetailMondatBudgetaire

    Public ID_ArticleDetailMondatBudgetaireCourt As String
    ''' <summary>
    ''' These three recordsets are shared by the whole module. Each Ouvrir routine replaces the one
    ''' it assigns, so a routine must be done with its recordset before calling another routine that
    ''' reopens the same variable.
    ''' </summary>
    Public RecordsetDetailsMondatsBudgetaires As ADODB.Recordset
    Public RecordsetDetailsMondatsBudgetairesFiltrer As ADODB.Recordset
    Public RecordsetUnDetailMondatBudgetaire As ADODB.Recordset
    Public Sub Ouvrir_Tableau_Details_Mondats_Budgetaires()
        Dim RequetteFilter As String
        'Ouvrire le recordset:
        RequetteFilter = "Select * From Details_Mondats_Budgetaires"
        RecordsetDetailsMondatsBudgetaires = New ADODB.Recordset
        With RecordsetDetailsMondatsBudgetaires
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(RequetteFilter)
        End With
    End Sub
    ''' <summary>
    ''' The query is run as given. Any value built into it must already have its quotes doubled by
    ''' the caller.
    ''' </summary>
    Public Sub Ouvrir_Tableau_Details_Mondats_Budgetaires_Filtrer(ByVal RequetteFilter As String)
        RecordsetDetailsMondatsBudgetairesFiltrer = New ADODB.Recordset
        With RecordsetDetailsMondatsBudgetairesFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(RequetteFilter)
        End With
    End Sub
    Public Sub Ouvrir_Detail_Mondat_Budgetaire(ByVal Identification As String)
        Dim RequetteFilter As String
        'Ouvrire le recordset:
        RequetteFilter = "Select * From Details_Mondats_Budgetaires WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"
        RecordsetUnDetailMondatBudgetaire = New ADODB.Recordset
        With RecordsetUnDetailMondatBudgetaire
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(RequetteFilter)
        End With
    End Sub
    Public Sub Afficher_Tableau_Details_Mondats_Budgetaires_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim index As Integer
        'Ouvrir le recordset
        Ouvrir_Tableau_Details_Mondats_Budgetaires_Filtrer(RequetteFilter)

        ' With no rows the grid keeps only its header row.
        If RecordsetDetailsMondatsBudgetairesFiltrer.EOF = True Then
            MicrosoftFlexGrid.Rows = 1
        Else
            ' mets les données dans la table (Gride )
            MicrosoftFlexGrid.Col = 3 'va à la premiére collone
            ' index starts at 0 for the header, so the first record goes to row 1. The grid needs
            ' the six columns set by Redimonsionner_Grid_Pour_Tableau_Details_Mondats_Budgetaires.
            While Not RecordsetDetailsMondatsBudgetairesFiltrer.EOF
                index = index + 1
                MicrosoftFlexGrid.Rows = index + 1 'créer une nouvelle ligne dans la table (Grid)
                MicrosoftFlexGrid.set_TextMatrix(index, 0, RecordsetDetailsMondatsBudgetairesFiltrer.Fields("Identification").Value)
                MicrosoftFlexGrid.set_TextMatrix(index, 1, RecordsetDetailsMondatsBudgetairesFiltrer.Fields("ID_Article").Value)
                MicrosoftFlexGrid.set_TextMatrix(index, 2, RecordsetDetailsMondatsBudgetairesFiltrer.Fields("ID_Mondat").Value)
                MicrosoftFlexGrid.set_TextMatrix(index, 3, Chaine_Montant(RecordsetDetailsMondatsBudgetairesFiltrer.Fields("Montant").Value))
                MicrosoftFlexGrid.set_TextMatrix(index, 4, RecordsetDetailsMondatsBudgetairesFiltrer.Fields("ID_Etablissement").Value)
                MicrosoftFlexGrid.set_TextMatrix(index, 5, RecordsetDetailsMondatsBudgetairesFiltrer.Fields("AnneGestion").Value)
                'Pour chaque enregistrement dans la table , créer une ligne , ensuite tous les données de cette enregistrement sont écrites dans la ligne qui la suit.
                RecordsetDetailsMondatsBudgetairesFiltrer.MoveNext()
                MicrosoftFlexGrid.Row = index
                MicrosoftFlexGrid.CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter ' alignement au centre
            End While
        End If
        'Fermer le recordset
        RecordsetDetailsMondatsBudgetairesFiltrer.Close()
    End Sub
    Public Sub Afficher_Detail_Detail_Mondat_Budgetaire_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim index As Integer
        'Ouvrir le recordset
        Ouvrir_Detail_Mondat_Budgetaire(Identification)

        ' With no record, column 1 is blanked so no values from an earlier record remain. The grid
        ' needs the six rows set by
        ' Redimonsionner_Grid_Proprieter_Tableau_Details_Mondats_Budgetaires.
        If RecordsetUnDetailMondatBudgetaire.EOF = True Then
            MicrosoftFlexGrid.set_TextMatrix(0, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(1, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(2, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(3, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(4, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(5, 1, "")
        Else
            ' mets les données dans la table (Gride )
            MicrosoftFlexGrid.Col = 1 'va à la premiére collone
            While Not RecordsetUnDetailMondatBudgetaire.EOF
                index = index + 1
                If MicrosoftFlexGrid.Rows < index + 1 Then MicrosoftFlexGrid.Rows = index + 1 'créer une nouvelle ligne dans la table (Grid)
                MicrosoftFlexGrid.set_TextMatrix(0, 1, RecordsetUnDetailMondatBudgetaire.Fields("Identification").Value)
                MicrosoftFlexGrid.set_TextMatrix(1, 1, RecordsetUnDetailMondatBudgetaire.Fields("ID_Article").Value)
                MicrosoftFlexGrid.set_TextMatrix(2, 1, RecordsetUnDetailMondatBudgetaire.Fields("ID_Mondat").Value)
                MicrosoftFlexGrid.set_TextMatrix(3, 1, RecordsetUnDetailMondatBudgetaire.Fields("Montant").Value)
                MicrosoftFlexGrid.set_TextMatrix(4, 1, RecordsetUnDetailMondatBudgetaire.Fields("ID_Etablissement").Value)
                MicrosoftFlexGrid.set_TextMatrix(5, 1, RecordsetUnDetailMondatBudgetaire.Fields("AnneGestion").Value)
                'Pour chaque enregistrement dans la table , créer une ligne , ensuite tous les données de cette enregistrement sont écrites dans la ligne qui la suit.
                RecordsetUnDetailMondatBudgetaire.MoveNext()
                MicrosoftFlexGrid.Row = index
                MicrosoftFlexGrid.CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter ' alignement au centre
            End While
        End If
        'Fermer le recordset
        RecordsetUnDetailMondatBudgetaire.Close()
    End Sub
    Public Sub Redimonsionner_Grid_Pour_Tableau_Details_Mondats_Budgetaires(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 6
        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(0, 1, "Article")
        MicrosoftFlexGrid.set_TextMatrix(0, 2, "Mondat")
        MicrosoftFlexGrid.set_TextMatrix(0, 3, "Montant:")
        MicrosoftFlexGrid.set_TextMatrix(0, 4, "ID_Etablissement:")
        MicrosoftFlexGrid.set_TextMatrix(0, 5, "Gestion:")

        ' Columns 0, 4 and 5 get zero width. They stay in the grid and can be read through
        ' TextMatrix, but they are not shown. Example: with Width 500, column 1 gets 500 * 40 /
        ' 100 * 14.6 = 2920.
        MicrosoftFlexGrid.set_ColWidth(0, MicrosoftFlexGrid.Width * 0 / 100 * 14.6)
        MicrosoftFlexGrid.set_ColWidth(1, MicrosoftFlexGrid.Width * 40 / 100 * 14.6)
        MicrosoftFlexGrid.set_ColWidth(2, MicrosoftFlexGrid.Width * 30 / 100 * 14.6)
        MicrosoftFlexGrid.set_ColWidth(3, MicrosoftFlexGrid.Width * 30 / 100 * 14.6)
        MicrosoftFlexGrid.set_ColWidth(4, MicrosoftFlexGrid.Width * 0 / 100 * 14.6)
        MicrosoftFlexGrid.set_ColWidth(5, MicrosoftFlexGrid.Width * 0 / 100 * 14.6)

    End Sub
    Public Sub Replace_Identificateur_Detail_Mondat_Budgetaire_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, ByVal IndexColone As Integer)
        Dim index As Integer
        Dim Stop_Traitement As Boolean
        Stop_Traitement = False
        Do Until Stop_Traitement = True
            ' Row 0 is the header, so the walk starts at row 1. Each row runs one query.
            index = index + 1
            Select Case Charger_Un_Detail_Mondat_Budgetaire(MicrosoftFlexGrid.get_TextMatrix(index, IndexColone)) ' On charge sur la structer 
                ' A cell value that matches no record is left as it is.
                Case False

                    Stop_Traitement = False
                Case True

                    ' The identification in the cell is replaced by the article of that record.
                    MicrosoftFlexGrid.set_TextMatrix(index, IndexColone, DetailMondatBudgetaireCharger.ID_Article)
                Case Else

            End Select
            Select Case index
                Case Is >= MicrosoftFlexGrid.Rows - 1
                    Stop_Traitement = True
                Case Else
                    Stop_Traitement = False
            End Select
        Loop

    End Sub
    ''' <summary>
    ''' Layout for one record: labels in column 0 take 20 percent of the width, values in column 1
    ''' take 80 percent.
    ''' </summary>
    Public Sub Redimonsionner_Grid_Proprieter_Tableau_Details_Mondats_Budgetaires(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 6
        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
        MicrosoftFlexGrid.set_TextMatrix(1, 0, "ID_Article:")
        MicrosoftFlexGrid.set_TextMatrix(2, 0, "ID_Mondat:")
        MicrosoftFlexGrid.set_TextMatrix(3, 0, "Montant:")
        MicrosoftFlexGrid.set_TextMatrix(4, 0, "ID_Etablissement:")
        MicrosoftFlexGrid.set_TextMatrix(5, 0, "Gestion:")

        MicrosoftFlexGrid.set_ColWidth(0, MicrosoftFlexGrid.Width * 0.2 * 14.6)
        MicrosoftFlexGrid.set_ColWidth(1, MicrosoftFlexGrid.Width * 0.8 * 14.6)

    End Sub
    Public Sub Filtere_TABLEAU_Details_Mondats_Budgetaires_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As System.Windows.Forms.ComboBox, ByVal ListeZoneTexteChamps As System.Windows.Forms.ComboBox, ByVal RequetteFilter As String)
        Dim Stop_Traitement As Boolean
        Dim index As Integer
        Dim index_tem As Integer
        If ListeZoneTexteID_Champs.Items.Count = 0 Then
            ' Pas de traitement
        Else
            index = 0
            ' Vider d'abord toutes les listes pour prendre les nouvelles informations aprés:
            index = ListeZoneTexteID_Champs.Items.Count - 1
            Do Until Stop_Traitement = True
                ListeZoneTexteID_Champs.Items.RemoveAt(index)
                ListeZoneTexteChamps.Items.RemoveAt(index)
                index = index - 1
                Select Case index
                    Case Is < 0
                        Stop_Traitement = True
                    Case Else
                        Stop_Traitement = False
                End Select
            Loop
        End If
        ' on commence par Ouvrir le recordset :
        Ouvrir_Tableau_Details_Mondats_Budgetaires_Filtrer(RequetteFilter)
        If RecordsetDetailsMondatsBudgetairesFiltrer.EOF = True Then
            'Il y'a aucune donnée dans le recordset RecordsetDetailsMondatsBudgetaires
        Else
            While Not RecordsetDetailsMondatsBudgetairesFiltrer.EOF = True 'Tant que le compteur d'enregistrement du Recordset n'a pas atteint la fin de fichier alors
                index_tem = index_tem + 1
                ' Items are added in pairs, so an index in one list points at the same record in
                ' the other. Synchroniser_Listes_Zone_de_Texte_Details_Mondats_Budgetaires relies
                ' on this.
                ListeZoneTexteID_Champs.Items.Add(RecordsetDetailsMondatsBudgetairesFiltrer.Fields("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetDetailsMondatsBudgetairesFiltrer.Fields("ID_Article").Value)
                RecordsetDetailsMondatsBudgetairesFiltrer.MoveNext ' passer au prochain enregistrement dans le recordset
            End While
        End If
        'Fermetur du Recordset:( tres important)
        RecordsetDetailsMondatsBudgetairesFiltrer.Close()
    End Sub
    ''' <summary>
    ''' FenetreSelectionner is late-bound. The form passed must have every label named here, or the
    ''' call fails at run time.
    ''' </summary>
    Public Sub Initialisation_Un_Detail_Mondat_Budgetaire_Selectionner(ByVal FenetreSelectionner As Object)
        FenetreSelectionner.EtiquetteID_ID_Article.Text = ""
        FenetreSelectionner.EtiquetteID_Article.Text = ""
        FenetreSelectionner.EtiquetteID_Mondat.Text = ""
        FenetreSelectionner.EtiquetteMontant.Text = ""
        FenetreSelectionner.EtiquetteID_Etablissement.Text = ""
        FenetreSelectionner.EtiquetteAnneGestion.Text = ""
    End Sub
    Public Sub Proposer_Un_Detail_Mondat_Budgetaire_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)
        If Rechercher_Le_Detail_Mondat_Budgetaire_Court(Texte) = False Then
            'Pas de deatil mondat budgetaire dont l'article commence par le Texte inseré par l'utilisateur , en affectant la valeure ID = 0
            Fenetre.EtiquetteID_ID_Article.Text = "00000"
        Else
            'Un ou des details sont trouvés dont l'article commence par le Texte , on affecte la premiére valeur à la zone Texte ID_Article:
            Charger_Un_Detail_Mondat_Budgetaire(ID_ArticleDetailMondatBudgetaireCourt)
            Fenetre.EtiquetteID_ID_Article.Text = DetailMondatBudgetaireCharger.Identification
            Fenetre.ZoneTexteID_Article.Text = DetailMondatBudgetaireCharger.ID_Article
            Fenetre.EtiquetteID_Mondat.Text = DetailMondatBudgetaireCharger.ID_Mondat
            Fenetre.EtiquetteMontant.Text = DetailMondatBudgetaireCharger.Montant
            Fenetre.EtiquetteID_Etablissement.Text = DetailMondatBudgetaireCharger.ID_Etablissement
            Fenetre.EtiquetteAnneGestion.Text = DetailMondatBudgetaireCharger.AnneGestion

            ' Mettre automatiquement le curseur sur la fin du texte ajouté par l'utilisateur:
            Fenetre.ZoneTexteID_Article.SelectionStart = Len(Texte)
            'sélectionné automatiquement ce qui manque à compléter l'article proposé:
            Fenetre.ZoneTexteID_Article.SelectionLength = Len(Fenetre.ZoneTexteID_Article.Text) - Len(Texte)
        End If
    End Sub

    Public Sub Synchroniser_Listes_Zone_de_Texte_Details_Mondats_Budgetaires(ByVal ListeZoneTexteIDentificateur As System.Windows.Forms.ComboBox, ByVal ListeZoneTexteChamp As System.Windows.Forms.ComboBox,
                                                                             ByVal EtiquetteIdentification As System.Windows.Forms.Label, ByVal EtiquetteChamp As System.Windows.Forms.Label)
        ' The index of the selected article selects the matching identification, so both lists
        ' must come from the same fill.
        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem
    End Sub
    ''' <summary>
    ''' Returns True once the row is saved. Database errors are raised to the caller rather than
    ''' turned into False.
    ''' </summary>
    Public Function Ajouter_Un_Detail_Mondat_Budgetaire(ByVal Le_DetailMondatBudgetaire As DetailMondatBudgetaire) As Boolean

        Dim NumclientTem As Long
        ' Ouvrir tableur :
        Ouvrir_Tableau_Details_Mondats_Budgetaires()

        ' The recordset covers the whole table, marked rows included, so RecordCount is the count
        ' the new number is built on. On an empty table numbering starts at 1.
        If RecordsetDetailsMondatsBudgetaires.EOF = False Then
            RecordsetDetailsMondatsBudgetaires.MoveLast()
            NumclientTem = RecordsetDetailsMondatsBudgetaires.RecordCount + 1
        ElseIf RecordsetDetailsMondatsBudgetaires.EOF = True Then
            'Il y'a aucune donnée dans le recordset RecordsetDetailsMondatsBudgetaires
            NumclientTem = 1
        End If
        ' The new Identification is the row count plus one, padded to five digits. With 42 rows
        ' already stored it becomes "00043". Rows marked by Supprimer_Details_Mondat_Budgetaire
        ' stay in the table, so they still count. Past 99999 the format gives six digits.
        Le_DetailMondatBudgetaire.Identification = Format(NumclientTem, "00000")
        ' Dommer le nouveau enregistrement:
        RecordsetDetailsMondatsBudgetaires.AddNew()
        RecordsetDetailsMondatsBudgetaires.Fields("Identification").Value = Le_DetailMondatBudgetaire.Identification
        RecordsetDetailsMondatsBudgetaires.Fields("ID_Article").Value = Le_DetailMondatBudgetaire.ID_Article
        RecordsetDetailsMondatsBudgetaires.Fields("ID_Mondat").Value = Le_DetailMondatBudgetaire.ID_Mondat
        RecordsetDetailsMondatsBudgetaires.Fields("Montant").Value = Le_DetailMondatBudgetaire.Montant
        RecordsetDetailsMondatsBudgetaires.Fields("ID_Etablissement").Value = Le_DetailMondatBudgetaire.ID_Etablissement
        RecordsetDetailsMondatsBudgetaires.Fields("AnneGestion").Value = Le_DetailMondatBudgetaire.AnneGestion


        ' Mettre a jours le changement dans la base de donnée:
        RecordsetDetailsMondatsBudgetaires.Update()
        ' Fermer le Recordset:
        RecordsetDetailsMondatsBudgetaires.Close()
        Ajouter_Un_Detail_Mondat_Budgetaire = True
    End Function
    ''' <summary>
    ''' Returns False when no row has this Identification, and nothing is written then.
    ''' </summary>
    Public Function Modifier_Un_Detail_Mondat_Budgetaire(ByVal Le_DetailMondatBudgetaire As DetailMondatBudgetaire) As Boolean
        ' On commence par Ouvrir le RecordSet sur le detail qui doit etre modifé:
        Ouvrir_Detail_Mondat_Budgetaire(Le_DetailMondatBudgetaire.Identification)
        If RecordsetUnDetailMondatBudgetaire.EOF = True Then
            Modifier_Un_Detail_Mondat_Budgetaire = False
        Else
            ' Identification is written back with the value it was found by, so the row keeps its
            ' key.
            RecordsetUnDetailMondatBudgetaire.Fields("Identification").Value = Le_DetailMondatBudgetaire.Identification
            RecordsetUnDetailMondatBudgetaire.Fields("ID_Article").Value = Le_DetailMondatBudgetaire.ID_Article
            RecordsetUnDetailMondatBudgetaire.Fields("ID_Mondat").Value = Le_DetailMondatBudgetaire.ID_Mondat
            RecordsetUnDetailMondatBudgetaire.Fields("Montant").Value = Le_DetailMondatBudgetaire.Montant
            RecordsetUnDetailMondatBudgetaire.Fields("ID_Etablissement").Value = Le_DetailMondatBudgetaire.ID_Etablissement
            RecordsetUnDetailMondatBudgetaire.Fields("AnneGestion").Value = Le_DetailMondatBudgetaire.AnneGestion

            ' Mettre à jour la modification dans la base de donnée :
            RecordsetUnDetailMondatBudgetaire.Update()
            Modifier_Un_Detail_Mondat_Budgetaire = True
        End If
        'Fermer le recordeset
        RecordsetUnDetailMondatBudgetaire.Close()
    End Function
    ''' <summary>
    ''' Loads one row by Identification into DetailMondatBudgetaireCharger and returns whether it
    ''' was found.
    ''' </summary>
    Public Function Charger_Un_Detail_Mondat_Budgetaire(ByVal Identification As String) As Boolean
        ' On commence par Ouvrir le RecordSet sur l'enregistrement identifié par la variable: Identification:
        Ouvrir_Detail_Mondat_Budgetaire(Identification)
        ' In both cases the recordset is closed after this If.
        If RecordsetUnDetailMondatBudgetaire.EOF = True Then
            ' Il y'a pas un enregistrement avec l'identification fourni, ça veut dire qu'il a était supprimé ou bien c'est manipulation hasardeux de la part de l'utilisateur :
            Charger_Un_Detail_Mondat_Budgetaire = False
        Else
            DetailMondatBudgetaireCharger.Identification = RecordsetUnDetailMondatBudgetaire.Fields("Identification").Value
            DetailMondatBudgetaireCharger.ID_Article = RecordsetUnDetailMondatBudgetaire.Fields("ID_Article").Value
            DetailMondatBudgetaireCharger.ID_Mondat = RecordsetUnDetailMondatBudgetaire.Fields("ID_Mondat").Value
            DetailMondatBudgetaireCharger.Montant = RecordsetUnDetailMondatBudgetaire.Fields("Montant").Value
            DetailMondatBudgetaireCharger.ID_Etablissement = RecordsetUnDetailMondatBudgetaire.Fields("ID_Etablissement").Value
            DetailMondatBudgetaireCharger.AnneGestion = RecordsetUnDetailMondatBudgetaire.Fields("AnneGestion").Value

            Charger_Un_Detail_Mondat_Budgetaire = True

        End If
        'Fermer le recordeset
        RecordsetUnDetailMondatBudgetaire.Close()
    End Function
    Public Function Charger_Un_Detail_Mondat_Budgetaire_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        ' On commence par Ouvrir le RecordSet sur l'enregistrement identifié par la variable: Identification:
        Ouvrir_Detail_Mondat_Budgetaire(Identification)
        If RecordsetUnDetailMondatBudgetaire.EOF = True Then
            ' Il y'a pas un enregistrement avec l'identification fourni, ça veut dire qu'il a était supprimé ou bien c'est manipulation hasardeux de la part de l'utilisateur :
            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Article.Text = ""
            FenetreAjouterModifier.EtiquetteID_Mondat.Text = ""
            FenetreAjouterModifier.ZoneTexteMontant.Text = ""
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""
            FenetreAjouterModifier.EtiquetteAnneGestion.Text = ""
            ' Return leaves before the end of the function, so each branch closes the recordset
            ' itself.
            RecordsetUnDetailMondatBudgetaire.Close()
            Return False
        Else
            FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUnDetailMondatBudgetaire.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Article.Text = RecordsetUnDetailMondatBudgetaire.Fields("ID_Article").Value
            FenetreAjouterModifier.EtiquetteID_Mondat.Text = RecordsetUnDetailMondatBudgetaire.Fields("ID_Mondat").Value
            FenetreAjouterModifier.ZoneTexteMontant.Text = RecordsetUnDetailMondatBudgetaire.Fields("Montant").Value
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUnDetailMondatBudgetaire.Fields("ID_Etablissement").Value
            FenetreAjouterModifier.EtiquetteAnneGestion.Text = RecordsetUnDetailMondatBudgetaire.Fields("AnneGestion").Value
            'Fermer le recordeset
            RecordsetUnDetailMondatBudgetaire.Close()
            Return True
        End If
    End Function
    Public Function Charger_Un_Detail_Mondat_Budgetaire_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        ' On commence par Ouvrir le RecordSet sur l'enregistrement identifié par la variable: Identification:
        Ouvrir_Detail_Mondat_Budgetaire(Identification)
        If RecordsetUnDetailMondatBudgetaire.EOF = True Then
            ' Il y'a pas un enregistrement avec l'identification fourni, ça veut dire qu'il a était supprimé ou bien c'est manipulation hasardeux de la part de l'utilisateur :
            FenetreAjouterModifier.EtiquetteID_ID_Article.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Article.Text = ""
            FenetreAjouterModifier.EtiquetteID_Mondat.Text = ""
            FenetreAjouterModifier.ZoneTexteMontant.Text = ""
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""
            FenetreAjouterModifier.EtiquetteAnneGestion.Text = ""
            RecordsetUnDetailMondatBudgetaire.Close()
            Return False
        Else
            FenetreAjouterModifier.EtiquetteID_ID_Article.Text = RecordsetUnDetailMondatBudgetaire.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Article.Text = RecordsetUnDetailMondatBudgetaire.Fields("ID_Article").Value
            FenetreAjouterModifier.EtiquetteID_Mondat.Text = RecordsetUnDetailMondatBudgetaire.Fields("ID_Mondat").Value
            FenetreAjouterModifier.ZoneTexteMontant.Text = RecordsetUnDetailMondatBudgetaire.Fields("Montant").Value
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUnDetailMondatBudgetaire.Fields("ID_Etablissement").Value
            FenetreAjouterModifier.EtiquetteAnneGestion.Text = RecordsetUnDetailMondatBudgetaire.Fields("AnneGestion").Value
            'Fermer le recordeset
            RecordsetUnDetailMondatBudgetaire.Close()
            Return True
        End If
    End Function
    Public Function Selection_Un_Detail_Mondat_Budgetaire(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        ' On commence par Ouvrir le RecordSet sur l'enregistrement identifié par la variable: Identification:
        Ouvrir_Detail_Mondat_Budgetaire(Identification)
        ' The not-found branch writes EtiquetteID_ID_Article while the found branch writes
        ' EtiquetteIdentification. Members are looked up at run time, so a form passed here needs
        ' both labels.
        If RecordsetUnDetailMondatBudgetaire.EOF = True Then
            ' Il y'a pas un enregistrement avec l'identification fourni, ça veut dire qu'il a était supprimé ou bien c'est manipulation hasardeux de la part de l'utilisateur :
            FenetreSelectionner.EtiquetteID_ID_Article.Text = "."
            FenetreSelectionner.EtiquetteID_Article.Text = "."
            FenetreSelectionner.EtiquetteID_Mondat.Text = "."
            FenetreSelectionner.EtiquetteMontant.Text = "."
            FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
            FenetreSelectionner.EtiquetteAnneGestion.Text = "."
            Selection_Un_Detail_Mondat_Budgetaire = False
        Else
            FenetreSelectionner.EtiquetteIdentification.Text = RecordsetUnDetailMondatBudgetaire.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Article.Text = RecordsetUnDetailMondatBudgetaire.Fields("ID_Article").Value
            FenetreSelectionner.EtiquetteID_Mondat.Text = RecordsetUnDetailMondatBudgetaire.Fields("ID_Mondat").Value
            FenetreSelectionner.EtiquetteMontant.Text = RecordsetUnDetailMondatBudgetaire.Fields("Montant").Value
            FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUnDetailMondatBudgetaire.Fields("ID_Etablissement").Value
            FenetreSelectionner.EtiquetteAnneGestion.Text = RecordsetUnDetailMondatBudgetaire.Fields("AnneGestion").Value
            Selection_Un_Detail_Mondat_Budgetaire = True
        End If
        'Fermer le recordeset
        RecordsetUnDetailMondatBudgetaire.Close()
    End Function
    Public Function Selection_Un_Detail_Mondat_Budgetaire_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        ' On commence par Ouvrir le RecordSet sur l'enregistrement identifié par la variable: Identification:
        Ouvrir_Detail_Mondat_Budgetaire(Identification)
        If RecordsetUnDetailMondatBudgetaire.EOF = True Then
            ' Il y'a pas un enregistrement avec l'identification fourni, ça veut dire qu'il a était supprimé ou bien c'est manipulation hasardeux de la part de l'utilisateur :
            FenetreSelectionner.EtiquetteID_ID_Article.Text = "."
            FenetreSelectionner.EtiquetteID_Article.Text = "."
            FenetreSelectionner.EtiquetteID_Mondat.Text = "."
            FenetreSelectionner.EtiquetteMontant.Text = "."
            FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
            FenetreSelectionner.EtiquetteAnneGestion.Text = "."
            Selection_Un_Detail_Mondat_Budgetaire_Mixte = False
        Else
            FenetreSelectionner.EtiquetteID_ID_Article.Text = RecordsetUnDetailMondatBudgetaire.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Article.Text = RecordsetUnDetailMondatBudgetaire.Fields("ID_Article").Value
            FenetreSelectionner.EtiquetteID_Mondat.Text = RecordsetUnDetailMondatBudgetaire.Fields("ID_Mondat").Value
            FenetreSelectionner.EtiquetteMontant.Text = RecordsetUnDetailMondatBudgetaire.Fields("Montant").Value
            FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUnDetailMondatBudgetaire.Fields("ID_Etablissement").Value
            FenetreSelectionner.EtiquetteAnneGestion.Text = RecordsetUnDetailMondatBudgetaire.Fields("AnneGestion").Value
            Selection_Un_Detail_Mondat_Budgetaire_Mixte = True
        End If
        'Fermer le recordeset
        RecordsetUnDetailMondatBudgetaire.Close()
    End Function
    ''' <summary>
    ''' Rows are marked, not deleted, so they stay in the table.
    ''' </summary>
    Public Sub Supprimer_Details_Mondat_Budgetaire(ByVal ID_Mondat As String)
        Dim RequetteFilter As String
        'Marquer les enregistrements a supprimer en ajoutant A avant l'ID_Etablissement
        RequetteFilter = "Select * From Details_Mondats_Budgetaires Where ID_Mondat Like '" & Replace(ID_Mondat, "'", "''") & "'"
        Ouvrir_Tableau_Details_Mondats_Budgetaires_Filtrer(RequetteFilter)
        If RecordsetDetailsMondatsBudgetairesFiltrer.EOF = True Then
            'Il y'a aucune donnée dans le recordset RecordsetDetailsMondatsBudgetairesFiltrer
        Else
            While Not RecordsetDetailsMondatsBudgetairesFiltrer.EOF
                ' Marking prefixes "A" to ID_Etablissement, so "E01" becomes "AE01". The totals
                ' below filter on the whole ID_Etablissement, so marked rows no longer count in
                ' them. Calling this again on the same mandate adds another "A".
                RecordsetDetailsMondatsBudgetairesFiltrer.Fields("ID_Etablissement").Value = "A" & RecordsetDetailsMondatsBudgetairesFiltrer.Fields("ID_Etablissement").Value
                ' Each row is saved before moving to the next one.
                RecordsetDetailsMondatsBudgetairesFiltrer.Update()
                RecordsetDetailsMondatsBudgetairesFiltrer.MoveNext()
            End While
        End If
        'Fermer le recordset
        RecordsetDetailsMondatsBudgetairesFiltrer.Close()
    End Sub
    ''' <summary>
    ''' Returns True when at least one article starts with the text, and then sets
    ''' ID_ArticleDetailMondatBudgetaireCourt.
    ''' </summary>
    Public Function Rechercher_Le_Detail_Mondat_Budgetaire_Court(ByVal TexteaChercher As String) As Boolean
        Dim Longeur_Leplus_Petit As Integer
        Dim Longeur_Courant As Integer
        Dim Tablignes As String
        Dim RequetteFilter As String
        ' The trailing % makes the typed text a prefix of ID_Article. Quotes are doubled so the
        ' text stays inside the SQL literal.
        RequetteFilter = "Select * From Details_Mondats_Budgetaires Where ID_Article Like '" & Replace(TexteaChercher, "'", "''") & "%'"
        'On commence par Ouvrir le recordset pour afficher les enregistrements qui commencent par le Texte "TexteaChercher":
        Ouvrir_Tableau_Details_Mondats_Budgetaires_Filtrer(RequetteFilter)
        If RecordsetDetailsMondatsBudgetairesFiltrer.EOF = True Then
            'Il y'a aucune donnée dans le recordset RecordsetDetailsMondatsBudgetaires
            Rechercher_Le_Detail_Mondat_Budgetaire_Court = False
        Else
            'il y'a un ou plusieurs enregistrements
            Tablignes = ""
            While Not RecordsetDetailsMondatsBudgetairesFiltrer.EOF
                Longeur_Courant = Len(RecordsetDetailsMondatsBudgetairesFiltrer.Fields("ID_Article").Value)
                ' Longeur_Leplus_Petit starts at 0, so the first row read sets the reference
                ' length and its Identification.
                Select Case Longeur_Leplus_Petit
                    Case Is <= 0
                        Longeur_Leplus_Petit = Longeur_Courant
                        Tablignes = RecordsetDetailsMondatsBudgetairesFiltrer.Fields("Identification").Value
                    Case Else
                End Select
                ' Keeps the row with the shortest ID_Article. On equal length the row read first
                ' stays. Example: for "60", with articles "6012" then "601", the row of "601" is
                ' kept.
                Select Case Longeur_Courant
                    Case Longeur_Leplus_Petit
                        'On garde l'identification du premier enregistrement trouvé
                    Case Is < Longeur_Leplus_Petit
                        Tablignes = RecordsetDetailsMondatsBudgetairesFiltrer.Fields("Identification").Value
                        Longeur_Leplus_Petit = Len(RecordsetDetailsMondatsBudgetairesFiltrer.Fields("ID_Article").Value)
                    Case Is > Longeur_Leplus_Petit

                End Select
                ' passer au prochain enregistrement dans le recordset
                RecordsetDetailsMondatsBudgetairesFiltrer.MoveNext()
            End While
            ' What is stored is the Identification of the chosen row, not the article text.
            ' Proposer_Un_Detail_Mondat_Budgetaire_Plus_Court passes it to
            ' Charger_Un_Detail_Mondat_Budgetaire as the key.
            ID_ArticleDetailMondatBudgetaireCourt = Tablignes
            Rechercher_Le_Detail_Mondat_Budgetaire_Court = True
        End If
        'Fermer le recordset:
        RecordsetDetailsMondatsBudgetairesFiltrer.Close()
    End Function
    ''' <summary>
    ''' Total of Montant for one mandate, one establishment and one year.
    ''' </summary>
    Public Function Montant_Sizer_Mondat(ByVal IdnetificateurMondat As String, ByVal AnneGestion As Integer, ByVal ID_Etablissement As String) As Double
        ' Cette fonction permet de resortir la somme de tous les decompte pour un mondat données :
        Dim RequetteFilter As String
        Dim Montant_SizerTem As Double = 0.0
        ' AnneGestion is written unquoted as a number, so the column must be numeric. The other
        ' two values use Like with no wildcard added, so they match the whole stored value when
        ' they hold no wildcard characters.
        RequetteFilter = "Select SUM(Montant) as MontantSizer From Details_Mondats_Budgetaires Where ID_Mondat Like '" & Replace(IdnetificateurMondat, "'", "''") & "' And ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' And AnneGestion =" & AnneGestion & ""
        'On commence par Ouvrir le recordset pour calculer la somme des montants du mondat:
        Ouvrir_Tableau_Details_Mondats_Budgetaires_Filtrer(RequetteFilter)
        ' SUM over no matching rows returns NULL rather than 0, so a mandate with no lines for
        ' this establishment and year yields 0.0.
        If IsDBNull(RecordsetDetailsMondatsBudgetairesFiltrer.Fields("MontantSizer").Value) Then
            Montant_SizerTem = 0.0
        Else
            Montant_SizerTem = RecordsetDetailsMondatsBudgetairesFiltrer.Fields("MontantSizer").Value
        End If
        'Fermer le recordset:
        RecordsetDetailsMondatsBudgetairesFiltrer.Close()
        Return Montant_SizerTem
    End Function
    ''' <summary>
    ''' Total of Montant for one article, one establishment and one year.
    ''' </summary>
    Public Function Montant_Depenses_Article(ByVal IdnetificateurArticle As String, ByVal AnneGestion As Integer, ByVal ID_Etablissement As String) As Double
        ' Cette fonction permet de resortir la somme de tous les decompte pour un article donné :
        Dim RequetteFilter As String
        Dim Montant_SizerTem As Double = 0.0
        ' Same filter as the mandate total, with ID_Article in place of ID_Mondat.
        RequetteFilter = "Select SUM(Montant) as MontantSizer From Details_Mondats_Budgetaires Where ID_Article Like '" & Replace(IdnetificateurArticle, "'", "''") & "' And ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' And AnneGestion =" & AnneGestion & ""
        'On commence par Ouvrir le recordset pour calculer la somme des montants de l'article:
        Ouvrir_Tableau_Details_Mondats_Budgetaires_Filtrer(RequetteFilter)
        ' As in Montant_Sizer_Mondat, no matching rows gives NULL and the total becomes 0.0.
        If IsDBNull(RecordsetDetailsMondatsBudgetairesFiltrer.Fields("MontantSizer").Value) Then
            Montant_SizerTem = 0.0
        Else
            Montant_SizerTem = RecordsetDetailsMondatsBudgetairesFiltrer.Fields("MontantSizer").Value
        End If
        'Fermer le recordset:
        RecordsetDetailsMondatsBudgetairesFiltrer.Close()
        Return Montant_SizerTem
    End Function
End Module
