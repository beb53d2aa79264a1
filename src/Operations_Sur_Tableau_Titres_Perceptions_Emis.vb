' Reads and writes rows of the Titres_Perceptions_Emis table through ADO recordsets and shows them
' in MSFlexGrid grids, combo boxes and late-bound windows. Three openers each put a new recordset
' into a module variable: the whole table, a query supplied by the caller, or one title by
' identification. Each routine that touches the table goes through one of them, reads or writes,
' then closes that same variable. Loaded values pass between routines through module fields:
' Charger_Un_Titre_Perception_Emis fills TitrePerceptionEmisCharger, and
' Rechercher_Le_Titre_Perception_Emis_Court leaves an identification for
' Proposer_Un_Titre_Perception_Emis_Plus_Court to load. The grid fillers expect the matching
' Redimonsionner routine to have laid out the columns and header labels first.
Imports ADODB
Module Operations_Sur_Tableau_Titres_Perceptions_Emis
    ''' <summary>
    ''' One title as held in memory. Its members carry the names of the table's columns and are
    ''' copied to and from them one by one in Ajouter, Modifier and Charger.
    ''' </summary>
    Public Structure TitrePerceptionEmis
        ''' <summary>
        ''' When Ajouter_Un_Titre_Perception_Emis creates a row, this is a number padded to five
        ''' digits, such as 00042.
        ''' </summary>
        Dim Identification As String
        Dim ID_Etablissement As String
        Dim ID_ChapitreRecette As String
        Dim Numero As Integer
        Dim dateTitre As Date
        ''' <summary>
        ''' The title text shown to users, which
        ''' Replace_Identificateur_Titre_Perception_Emis_Sur_Grid puts in place of an
        ''' identification.
        ''' </summary>
        Dim TitrePerceptionEmis As String
        Dim Montant As Double
    End Structure
    ''' <summary>
    ''' Read right after a True return from Charger_Un_Titre_Perception_Emis by
    ''' Replace_Identificateur_Titre_Perception_Emis_Sur_Grid and
    ''' Proposer_Un_Titre_Perception_Emis_Plus_Court. Its contents belong to the last successful
    ''' lookup.
    ''' </summary>
    Public TitrePerceptionEmisCharger As TitrePerceptionEmis
    ''' <summary>
    ''' Holds the identification of the shortest matching title found by
    ''' Rechercher_Le_Titre_Perception_Emis_Court, and keeps its last value when no title matches.
    ''' </summary>
    Public TitrePerceptionEmisTitrePerceptionEmisCourt As String
    Public Structure TitresPerceptionsEmisEtablissement
        ''' <summary>
        ''' Instanses receives the number of rows shown by
        ''' Afficher_Tableau_Titres_Perceptions_Emis_Filtrer.
        ''' </summary>
        Dim Instanses As Integer
        Dim Montant As Double
    End Structure
    ''' <summary>
    ''' The three recordsets are shared module state. Each opener replaces its variable with a new
    ''' Recordset, so a routine must finish with one before anything reopens it, and the routine
    ''' that opened it is the one that closes it.
    ''' </summary>
    Public RecordsetTitresPerceptionsEmis As ADODB.Recordset
    Public RecordsetTitresPerceptionsEmisFiltrer As ADODB.Recordset
    Public RecordsetUnTitrePerceptionEmis As ADODB.Recordset
    Public TitresPerceptionsEmisEtablissementChargre As TitresPerceptionsEmisEtablissement
    ' ------------------------------------------------------------------------------------------------------------------
    ' --------------------------------------- Pour Ouvrir Le Teableau Des PerceptionEmis -------------------------------
    ' ------------------------------------------------------------------------------------------------------------------
    Public Sub Ouvrir_Tableau_Titres_Perceptions_Emis()
        ' Reads every row with no filter. Ajouter_Un_Titre_Perception_Emis uses it to count rows
        ' and append one.
        Dim Requette As String = "Select * From Titres_Perceptions_Emis"
        RecordsetTitresPerceptionsEmis = New ADODB.Recordset
        With RecordsetTitresPerceptionsEmis
            ' Assigning the connection string makes ADO open a connection for this recordset. The
            ' client cursor with optimistic locking lets callers move through, count and edit
            ' rows, and Update writes the edited row back.
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            .CursorLocation = CursorLocationEnum.adUseClient
#Disable Warning BC42016 ' Conversion implicite de 'String' en 'Object'.
            .Open(Requette)
#Enable Warning BC42016 ' Conversion implicite de 'String' en 'Object'.
        End With
    End Sub
    ' --------------------------------------------------------------------------------------------------------------
    Public Sub Ouvrir_Tableau_Titres_Perceptions_Emis_Filtrer(RequetteFilter As String)
        ' Runs the SQL text exactly as the caller passes it, so any quoting is up to the caller.
        ' Rechercher_Le_Titre_Perception_Emis_Court doubles quotes before building its query.
        RecordsetTitresPerceptionsEmisFiltrer = New ADODB.Recordset
        With RecordsetTitresPerceptionsEmisFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            .CursorLocation = CursorLocationEnum.adUseClient
#Disable Warning BC42016 ' Conversion implicite de 'String' en 'Object'.
            .Open(RequetteFilter)
#Enable Warning BC42016 ' Conversion implicite de 'String' en 'Object'.
        End With
    End Sub
    ' --------------------------------------------------------------------------------------------------------------
    ' --------------------------------------- Pour Ouvrir un Recordset Titre De Recette --------------------------
    ' ------------------------------------------------------------------------------------------------------------------
    Public Sub Ouvrir_Titre_Perception_Emis(Identification As String)
        ' Doubling each single quote keeps a quote in the identification inside the SQL string
        ' literal, so O'B becomes 'O''B'. No wildcard is appended, so LIKE compares against the
        ' whole identification.
        Dim Requette As String = "Select * From Titres_Perceptions_Emis WHERE Identification Like " & "'" & Replace(Identification, "'", "''") & "'"
        RecordsetUnTitrePerceptionEmis = New ADODB.Recordset
        With RecordsetUnTitrePerceptionEmis
            .ActiveConnection = ChaineDeConnexion
            .CursorType = CursorTypeEnum.adOpenDynamic
            .LockType = LockTypeEnum.adLockOptimistic
            .CursorLocation = CursorLocationEnum.adUseClient
#Disable Warning BC42016 ' Conversion implicite de 'String' en 'Object'.
            .Open(Requette)
#Enable Warning BC42016 ' Conversion implicite de 'String' en 'Object'.
        End With
    End Sub
    ' ------------------------------------------------------------------------------------------------------------------
    ' --------------------------------------- Pour Affiche Le Tableau Des Titres-Perception Sur MicrosoftFlexGrig --------------
    ' ------------------------------------------------------------------------------------------------------------------
    Public Sub Afficher_Tableau_Titres_Perceptions_Emis_Filtrer(RequetteFilter As String, MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, AfficherTous As Boolean)
        ' Each kept record becomes one grid row, starting at row 1 below the headers written by
        ' Redimonsionner_Grid_Pour_Tableau_Titres_Perceptions_Emis. Its values go into columns 0
        ' to 8 in that order.
        Call Ouvrir_Tableau_Titres_Perceptions_Emis_Filtrer(RequetteFilter)
        If RecordsetTitresPerceptionsEmisFiltrer.EOF Then
            ' With no matching record, only the header row remains.
            MicrosoftFlexGrid.Rows = 1
        Else
            Const TousAfficher As Boolean = True
            Const PasTous As Boolean = False
            Dim PasAfficher As Boolean = False
            Dim i As Integer
            While Not (RecordsetTitresPerceptionsEmisFiltrer.EOF)
                ' When not every title is to be shown, Etat_Titre_Perception_Emis decides from the
                ' identification and the amount, and a True result hides the row.
                If Not (AfficherTous) Then
                    PasAfficher = Operations_Sur_Tableau_Recouvrements.Etat_Titre_Perception_Emis(RecordsetTitresPerceptionsEmisFiltrer.Fields("Identification").Value, RecordsetTitresPerceptionsEmisFiltrer.Fields("Montant").Value)
                Else
                    ' AfficherTous is True in this branch, so this always resets PasAfficher to
                    ' False and the row is shown.
                    If AfficherTous = TousAfficher Then PasAfficher = PasTous
                End If
                If Not (PasAfficher) Then
                    i = i + 1
                    ' Rows grows by one per shown record, so hidden records leave no gaps, and i
                    ' ends as the count of rows shown.
                    MicrosoftFlexGrid.Rows = i + 1
                    MicrosoftFlexGrid.TextMatrix(i, 0) = RecordsetTitresPerceptionsEmisFiltrer.Fields("Identification").Value
                    MicrosoftFlexGrid.TextMatrix(i, 1) = RecordsetTitresPerceptionsEmisFiltrer.Fields("ID_Etablissement").Value
                    MicrosoftFlexGrid.TextMatrix(i, 2) = RecordsetTitresPerceptionsEmisFiltrer.Fields("ID_ChapitreRecette").Value
                    MicrosoftFlexGrid.TextMatrix(i, 3) = RecordsetTitresPerceptionsEmisFiltrer.Fields("Numero").Value
                    MicrosoftFlexGrid.TextMatrix(i, 4) = RecordsetTitresPerceptionsEmisFiltrer.Fields("dateTitre").Value
                    MicrosoftFlexGrid.TextMatrix(i, 5) = RecordsetTitresPerceptionsEmisFiltrer.Fields("TitrePerceptionEmis").Value
                    MicrosoftFlexGrid.TextMatrix(i, 6) = Chaine_Montant(RecordsetTitresPerceptionsEmisFiltrer.Fields("Montant").Value)
                    ' Adds the recovered amount to the reduced amount for the same identification.
                    ' With Montant 1000, 600 recovered and 100 reduced, column 7 shows 700 and
                    ' column 8 shows 300.
                    MicrosoftFlexGrid.TextMatrix(i, 7) = Chaine_Montant(Recouvrement_Un_Titre_de_Perception_Emis(RecordsetTitresPerceptionsEmisFiltrer.Fields("Identification").Value) + Reduction_Titre_Perception_Emis(RecordsetTitresPerceptionsEmisFiltrer.Fields("Identification").Value))
                    ' Recouvrement_Un_Titre_de_Perception_Emis and Reduction_Titre_Perception_Emis
                    ' are called again here with the same identification instead of reusing column
                    ' 7's sum. Columns 7 and 8 agree only if both return the same values on each
                    ' call.
                    MicrosoftFlexGrid.TextMatrix(i, 8) = Chaine_Montant(RecordsetTitresPerceptionsEmisFiltrer.Fields("Montant").Value - Recouvrement_Un_Titre_de_Perception_Emis(RecordsetTitresPerceptionsEmisFiltrer.Fields("Identification").Value) - Reduction_Titre_Perception_Emis(RecordsetTitresPerceptionsEmisFiltrer.Fields("Identification").Value))
                    ' CellAlignment acts on the current Row and Col, so both must be set before
                    ' each assignment.
                    MicrosoftFlexGrid.Row = i
                    MicrosoftFlexGrid.Col = 6
                    MicrosoftFlexGrid.CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
                    MicrosoftFlexGrid.Col = 7
                    MicrosoftFlexGrid.CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
                    MicrosoftFlexGrid.Col = 8
                    MicrosoftFlexGrid.CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
                End If
                RecordsetTitresPerceptionsEmisFiltrer.MoveNext()
            End While
            ' Drops the rows of an earlier listing also when every title here is settled.
            MicrosoftFlexGrid.Rows = i + 1
        End If
        ' The number of titles shown, for the tab caption.
        TitresPerceptionsEmisEtablissementChargre.Instanses = MicrosoftFlexGrid.Rows - 1
        ' Closing here frees RecordsetTitresPerceptionsEmisFiltrer for the next opener. Both
        ' branches reach this line.
        RecordsetTitresPerceptionsEmisFiltrer.Close()
    End Sub
    ' ------------------------------------------------------------------------------------------------------------------
    ' --------------------------------------- Pour Affiche Un Detail Titres Perception Sur MicrosoftGrid ----------
    ' ------------------------------------------------------------------------------------------------------------------
    Public Sub Afficher_Detail_Titre_Perception_Emis_Sur_Grid(Identification As String, MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        ' Fills column 1 of the seven-row property grid laid out by
        ' Redimonsionner_Grid_Proprieter_Tableau_Titres_Perceptions_Emis, one row per field in the
        ' structure's order.
        Call Ouvrir_Titre_Perception_Emis(Identification)
        ' With no match, the values are blanked rather than the rows removed. This writes rows 0
        ' to 6, so the grid must already have seven rows.
        If RecordsetUnTitrePerceptionEmis.EOF Then
            MicrosoftFlexGrid.TextMatrix(0, 1) = ""
            MicrosoftFlexGrid.TextMatrix(1, 1) = ""
            MicrosoftFlexGrid.TextMatrix(2, 1) = ""
            MicrosoftFlexGrid.TextMatrix(3, 1) = ""
            MicrosoftFlexGrid.TextMatrix(4, 1) = ""
            MicrosoftFlexGrid.TextMatrix(5, 1) = ""
            MicrosoftFlexGrid.TextMatrix(6, 1) = ""
        Else
            Dim i As Integer ' Pour Déterminer le nombre de Détail.
            While Not (RecordsetUnTitrePerceptionEmis.EOF)
                i = i + 1
                ' Each matching record overwrites the same seven cells, so when several rows share
                ' the identification, the last one read stays on screen.
                MicrosoftFlexGrid.Rows = 7 ' Les sept lignes du détail
                MicrosoftFlexGrid.TextMatrix(0, 1) = RecordsetUnTitrePerceptionEmis.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(1, 1) = RecordsetUnTitrePerceptionEmis.Fields("ID_Etablissement").Value
                MicrosoftFlexGrid.TextMatrix(2, 1) = RecordsetUnTitrePerceptionEmis.Fields("ID_ChapitreRecette").Value
                MicrosoftFlexGrid.TextMatrix(3, 1) = RecordsetUnTitrePerceptionEmis.Fields("Numero").Value
                MicrosoftFlexGrid.TextMatrix(4, 1) = RecordsetUnTitrePerceptionEmis.Fields("dateTitre").Value
                MicrosoftFlexGrid.TextMatrix(5, 1) = RecordsetUnTitrePerceptionEmis.Fields("TitrePerceptionEmis").Value
                ' The amount is written as read, without the Chaine_Montant formatting used in the
                ' list grid.
                MicrosoftFlexGrid.TextMatrix(6, 1) = RecordsetUnTitrePerceptionEmis.Fields("Montant").Value
                RecordsetUnTitrePerceptionEmis.MoveNext()
            End While
        End If
        RecordsetUnTitrePerceptionEmis.Close()
    End Sub
    ' ------------------------------------------------------------------------------------------------------------------
    ' --------------------------------------- Pour Dimensionner Grid Pour Affichage Liste Titres Perceptions ----------
    ' ------------------------------------------------------------------------------------------------------------------
    Public Sub Redimonsionner_Grid_Pour_Tableau_Titres_Perceptions_Emis(MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        ' Nine columns match the nine values written per row by
        ' Afficher_Tableau_Titres_Perceptions_Emis_Filtrer.
        MicrosoftFlexGrid.Cols = 9
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(0, 1) = "ID_Etablissement:"
        MicrosoftFlexGrid.TextMatrix(0, 2) = "Chapitre"
        MicrosoftFlexGrid.TextMatrix(0, 3) = "Numero"
        MicrosoftFlexGrid.TextMatrix(0, 4) = "date"
        MicrosoftFlexGrid.TextMatrix(0, 5) = "Titre"
        MicrosoftFlexGrid.TextMatrix(0, 6) = "Montant"
        MicrosoftFlexGrid.TextMatrix(0, 7) = "Recouvrer/Reduit"
        MicrosoftFlexGrid.TextMatrix(0, 8) = "Reste"
        ' A factor of 0 gives the identification and establishment columns no width. Their text
        ' stays in TextMatrix for code that reads the grid.
        MicrosoftFlexGrid.ColWidth(0) = MicrosoftFlexGrid.Width * 0 / 100 * 14.3
        MicrosoftFlexGrid.ColWidth(1) = MicrosoftFlexGrid.Width * 0 / 100 * 14.3
        ' Each visible width is Width times its percent times 14.6. With a Width of 800, column 2
        ' gets 800 * 22 / 100 * 14.6 = 2569.6. The visible percents add up to 98.
        MicrosoftFlexGrid.ColWidth(2) = MicrosoftFlexGrid.Width * 22 / 100 * 14.6
        MicrosoftFlexGrid.ColWidth(3) = MicrosoftFlexGrid.Width * 6 / 100 * 14.6
        MicrosoftFlexGrid.ColWidth(4) = MicrosoftFlexGrid.Width * 10 / 100 * 14.6
        MicrosoftFlexGrid.ColWidth(5) = MicrosoftFlexGrid.Width * 15 / 100 * 14.6
        MicrosoftFlexGrid.ColWidth(6) = MicrosoftFlexGrid.Width * 15 / 100 * 14.6
        MicrosoftFlexGrid.ColWidth(7) = MicrosoftFlexGrid.Width * 15 / 100 * 14.6
        MicrosoftFlexGrid.ColWidth(8) = MicrosoftFlexGrid.Width * 15 / 100 * 14.6
    End Sub
    ' ------------------------------------------------------------------------------------------------------------------
    ' --------------------------------------- Pour Replacer Identification Par Champs Dans Grid -----------------------
    ' ------------------------------------------------------------------------------------------------------------------
    Public Sub Replace_Identificateur_Titre_Perception_Emis_Sur_Grid(MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, IndexColone As Integer)
        Dim i As Integer
        ' Walks data rows 1 to Rows - 1 of column IndexColone and treats each cell as a title
        ' identification. A found identification is replaced by its title text, and a cell that is
        ' not found keeps its text. With Rows = 4, rows 1, 2 and 3 are visited. A grid holding
        ' only the header row is left alone.
        If MicrosoftFlexGrid.Rows > 1 Then
            Dim FinColone As Boolean
            Const OK As Boolean = True
            Const PasOK As Boolean = False
            Do
                i = i + 1
                ' Charger_Un_Titre_Perception_Emis overwrites TitrePerceptionEmisCharger, which
                ' the OK branch reads at once.
                Select Case Charger_Un_Titre_Perception_Emis(MicrosoftFlexGrid.TextMatrix(i, IndexColone))
                    Case PasOK
                        FinColone = PasOK
                    Case OK
                        MicrosoftFlexGrid.TextMatrix(i, IndexColone) = TitrePerceptionEmisCharger.TitrePerceptionEmis
                End Select
                ' The end of the loop depends only on the row count, because this line replaces
                ' whatever the PasOK branch set.
                If (i + 1 = MicrosoftFlexGrid.Rows) Then FinColone = True Else FinColone = False
            Loop Until (FinColone)
        End If
    End Sub
    ' ------------------------------------------------------------------------------------------------------------------
    ' --------------------------------------- Pour Dimensionner Grid Pour Affichage De Proprieter TitresPerceptions --
    ' ------------------------------------------------------------------------------------------------------------------
    Public Sub Redimonsionner_Grid_Proprieter_Tableau_Titres_Perceptions_Emis(MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        ' Seven rows, one label per member of TitrePerceptionEmis in declaration order, match the
        ' cells that Afficher_Detail_Titre_Perception_Emis_Sur_Grid fills in column 1.
        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 7
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(1, 0) = "ID_Etablissement:"
        MicrosoftFlexGrid.TextMatrix(2, 0) = "ID_ChapitreRecette:"
        MicrosoftFlexGrid.TextMatrix(3, 0) = "Numero:"
        MicrosoftFlexGrid.TextMatrix(4, 0) = "date:"
        MicrosoftFlexGrid.TextMatrix(5, 0) = "Titre:"
        MicrosoftFlexGrid.TextMatrix(6, 0) = "Montant:"
        ' Column 0 takes a fifth of Width and column 1 four fifths, each scaled by the same 14.6
        ' factor as the list grid.
        MicrosoftFlexGrid.ColWidth(0) = MicrosoftFlexGrid.Width * 0.2 * 14.6
        MicrosoftFlexGrid.ColWidth(1) = MicrosoftFlexGrid.Width * 0.8 * 14.6
    End Sub
    ' ------------------------------------------------------------------------------------------------------------------
    ' --------------------------------------- Pour Filtere le Tableau Des Titres Perceptions Sur Liste/ZoneTexte
    ' ------------------------------------------------------------------------------------------------------------------
    Public Sub Filtere_TABLEAU_Titres_Perceptions_Emis_Sur_Liste_Zone_Texte(ListeZoneTexteID_Champs As System.Windows.Forms.ComboBox, ListeZoneTexteChamps As System.Windows.Forms.ComboBox, RequetteFilter As String)
        Dim i, j As Integer
        Dim FinBoucle As Boolean
        Const OK As Boolean = True
        ' Both combo boxes are emptied from the last index down. ListeZoneTexteChamps is emptied
        ' at the same indexes, so it must hold at least as many items as ListeZoneTexteID_Champs.
        If ListeZoneTexteID_Champs.Items.Count = 0 Then
        Else
            i = 0
            i = ListeZoneTexteID_Champs.Items.Count - 1
            Do
                ListeZoneTexteID_Champs.Items.RemoveAt(i)
                ListeZoneTexteChamps.Items.RemoveAt(i)
                i = i - 1
                If (i < 0) Then FinBoucle = OK Else FinBoucle = False
            Loop Until (FinBoucle)
        End If
        ' Refills both lists in step, so the item at any index in ListeZoneTexteID_Champs is the
        ' identification of the title at that index in ListeZoneTexteChamps.
        ' Synchroniser_Listes_Zone_de_Texte_Titres_Perceptions_Emis depends on that pairing.
        Call Ouvrir_Tableau_Titres_Perceptions_Emis_Filtrer(RequetteFilter)
        If RecordsetTitresPerceptionsEmisFiltrer.EOF Then
        Else
            While Not (RecordsetTitresPerceptionsEmisFiltrer.EOF)
                j = j + 1
                ListeZoneTexteID_Champs.Items.Add(RecordsetTitresPerceptionsEmisFiltrer.Fields("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetTitresPerceptionsEmisFiltrer.Fields("TitrePerceptionEmis").Value)
                RecordsetTitresPerceptionsEmisFiltrer.MoveNext()
            End While
        End If
        RecordsetTitresPerceptionsEmisFiltrer.Close()

    End Sub
    ' -------------------------------------------------------------------------------------------------------------
    ' --------------------------------------- Pour Initialisation Fenetre Selectionner Un Titres Perceptions -----
    ' -------------------------------------------------------------------------------------------------------------
    Public Sub Initialisation_Un_Titre_Perception_Emis_Selectionner(FenetreSelectionner As Object)
        ' FenetreSelectionner is late-bound, so each label is looked up by name at run time. A
        ' window lacking one raises an error when this runs.
        FenetreSelectionner.EtiquetteID_TitrePerceptionEmis.Text = ""
        FenetreSelectionner.EtiquetteID_Etablissement.Text = ""
        FenetreSelectionner.EtiquetteID_ChapitreRecette.Text = ""
        FenetreSelectionner.EtiquetteNumero.Text = ""
        FenetreSelectionner.EtiquettedateTitre.Text = ""
        FenetreSelectionner.EtiquetteTitrePerceptionEmis.Text = ""
        FenetreSelectionner.EtiquetteMontant.Text = ""
    End Sub
    ' -------------------------------------------------------------------------------------------------------------
    ' --------------------------------------- Pour proposer une Titres Perceptions Plus Court --------------------
    ' -------------------------------------------------------------------------------------------------------------
    Public Sub Proposer_Un_Titre_Perception_Emis_Plus_Court(Fenetre As Object, Texte As String)
        ' Autocompletes a typed title. Rechercher_Le_Titre_Perception_Emis_Court finds the
        ' shortest stored title that begins with Texte.
        If Not (Rechercher_Le_Titre_Perception_Emis_Court(Texte)) Then
            ' With no match, only the identification label changes, to 00000, and the other labels
            ' keep what they held.
            Fenetre.EtiquetteID_TitrePerceptionEmis.Text = "00000"
        Else
            ' Loads by the identification that Rechercher left in
            ' TitrePerceptionEmisTitrePerceptionEmisCourt. The labels then show
            ' TitrePerceptionEmisCharger as it stands after this call.
            Call Charger_Un_Titre_Perception_Emis(TitrePerceptionEmisTitrePerceptionEmisCourt)
            Fenetre.EtiquetteID_TitrePerceptionEmis.Text = TitrePerceptionEmisCharger.Identification
            Fenetre.EtiquetteID_Etablissement.Text = TitrePerceptionEmisCharger.ID_Etablissement
            Fenetre.EtiquetteID_ChapitreRecette.Text = TitrePerceptionEmisCharger.ID_ChapitreRecette
            Fenetre.EtiquetteNumero.Text = TitrePerceptionEmisCharger.Numero
            Fenetre.EtiquettedateTitre.Text = TitrePerceptionEmisCharger.dateTitre
            Fenetre.ZoneTexteTitrePerceptionEmis.Text = TitrePerceptionEmisCharger.TitrePerceptionEmis
            Fenetre.EtiquetteMontant.Text = TitrePerceptionEmisCharger.Montant
            ' The text box gets the full title, and the part after what was typed is selected, so
            ' the next key replaces the suggestion. Typing Loy with Loyer as the best match gives
            ' SelectionStart 3 and SelectionLength 2, which selects er.
            Fenetre.ZoneTexteTitrePerceptionEmis.SelectionStart = Len(Texte)
            Fenetre.ZoneTexteTitrePerceptionEmis.SelectionLength = Len(Fenetre.ZoneTexteTitrePerceptionEmis.Text) - Len(Texte)
        End If
    End Sub
    ' --------------------------------------------------------------------------------------------------------------------
    ' --------------------------------- Pour Synchroniser deux ListesZoneTextes --------------------------------------------
    ' --------------------------------------------------------------------------------------------------------------------
    Public Sub Synchroniser_Listes_Zone_de_Texte_Titres_Perceptions_Emis(ListeZoneTexteIDentificateur As System.Windows.Forms.ComboBox, ListeZoneTexteChamp As System.Windows.Forms.ComboBox, EtiquetteIdentification As System.Windows.Forms.Label, EtiquetteChamp As System.Windows.Forms.Label)
        ' Moves the identification list to the index selected in the title list, which works
        ' because Filtere_TABLEAU_Titres_Perceptions_Emis_Sur_Liste_Zone_Texte fills both at the
        ' same indexes. With nothing selected, index -1 is copied and both labels get the empty
        ' selection.
        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem
    End Sub
    ' ----------------------------------------------------------------------------------------------------------------------
    ' --------------------------------- Pour Ajouter Un Titre Perception ---------------------------------------------
    ' ----------------------------------------------------------------------------------------------------------------------
    Public Function Ajouter_Un_Titre_Perception_Emis(Le_TitrePerceptionEmis As TitrePerceptionEmis) As Boolean
        Const OK As Boolean = True
        ' The new identification is one past the current row count, padded to five digits. With 41
        ' rows it is 00042, with an empty table 00001, and from 100000 on it takes six digits. It
        ' matches the next free number only while the existing rows are numbered 1 to the count
        ' without gaps.
        Call Ouvrir_Tableau_Titres_Perceptions_Emis()
        Dim Identification As Long
        If Not (RecordsetTitresPerceptionsEmis.EOF) Then
            ' MoveLast reaches the end of the recordset before RecordCount is read.
            RecordsetTitresPerceptionsEmis.MoveLast()
            Identification = RecordsetTitresPerceptionsEmis.RecordCount + 1
        Else
            Identification = 1
        End If
        ' The structure is passed ByVal, so this identification goes into the new row while the
        ' caller's copy keeps its own value.
        Le_TitrePerceptionEmis.Identification = Format(Identification, "00000")
        RecordsetTitresPerceptionsEmis.AddNew()
        RecordsetTitresPerceptionsEmis.Fields("Identification").Value = Le_TitrePerceptionEmis.Identification
        RecordsetTitresPerceptionsEmis.Fields("ID_Etablissement").Value = Le_TitrePerceptionEmis.ID_Etablissement
        RecordsetTitresPerceptionsEmis.Fields("ID_ChapitreRecette").Value = Le_TitrePerceptionEmis.ID_ChapitreRecette
        RecordsetTitresPerceptionsEmis.Fields("Numero").Value = Le_TitrePerceptionEmis.Numero
        RecordsetTitresPerceptionsEmis.Fields("dateTitre").Value = Le_TitrePerceptionEmis.dateTitre
        RecordsetTitresPerceptionsEmis.Fields("TitrePerceptionEmis").Value = Le_TitrePerceptionEmis.TitrePerceptionEmis
        RecordsetTitresPerceptionsEmis.Fields("Montant").Value = Le_TitrePerceptionEmis.Montant
        ' Update writes the added row. The function has no return path other than True, so a
        ' provider error surfaces only as an exception.
        RecordsetTitresPerceptionsEmis.Update()
        RecordsetTitresPerceptionsEmis.Close()
        Return OK
    End Function
    ' ----------------------------------------------------------------------------------------------------------------------
    ' --------------------------------- Pour Modifier Un Titre Perception ---------------------------------------------
    ' ----------------------------------------------------------------------------------------------------------------------
    Public Function Modifier_Un_Titre_Perception_Emis(Le_TitrePerceptionEmis As TitrePerceptionEmis) As Boolean
        ' Finds the row by the identification inside the structure and overwrites every other
        ' field of it with the structure's values. Only the first matching row is updated.
        Call Ouvrir_Titre_Perception_Emis(Le_TitrePerceptionEmis.Identification)
        ' With no match, the recordset is closed and False returned before anything is written.
        If RecordsetUnTitrePerceptionEmis.EOF Then RecordsetUnTitrePerceptionEmis.Close() : Return False
        RecordsetUnTitrePerceptionEmis.Fields("Identification").Value = Le_TitrePerceptionEmis.Identification
        RecordsetUnTitrePerceptionEmis.Fields("ID_Etablissement").Value = Le_TitrePerceptionEmis.ID_Etablissement
        RecordsetUnTitrePerceptionEmis.Fields("ID_ChapitreRecette").Value = Le_TitrePerceptionEmis.ID_ChapitreRecette
        RecordsetUnTitrePerceptionEmis.Fields("Numero").Value = Le_TitrePerceptionEmis.Numero
        RecordsetUnTitrePerceptionEmis.Fields("dateTitre").Value = Le_TitrePerceptionEmis.dateTitre
        RecordsetUnTitrePerceptionEmis.Fields("TitrePerceptionEmis").Value = Le_TitrePerceptionEmis.TitrePerceptionEmis
        RecordsetUnTitrePerceptionEmis.Fields("Montant").Value = Le_TitrePerceptionEmis.Montant
        RecordsetUnTitrePerceptionEmis.Update()
        RecordsetUnTitrePerceptionEmis.Close()
        Return True
    End Function
    ' -------------------------------------------------------------------------------------------------------------
    ' --------------------------------- Pour Charger Un Titre Perception Par Variable : TitrePerceptionEmiss ---------
    Public Function Charger_Un_Titre_Perception_Emis(Identification As String) As Boolean
        ' On a match, copies the first matching row into TitrePerceptionEmisCharger and returns
        ' True. With no match, it returns False and leaves TitrePerceptionEmisCharger unchanged.
        Call Ouvrir_Titre_Perception_Emis(Identification)
        If RecordsetUnTitrePerceptionEmis.EOF Then RecordsetUnTitrePerceptionEmis.Close() : Return False
        TitrePerceptionEmisCharger.Identification = RecordsetUnTitrePerceptionEmis.Fields("Identification").Value
        TitrePerceptionEmisCharger.ID_Etablissement = RecordsetUnTitrePerceptionEmis.Fields("ID_Etablissement").Value
        TitrePerceptionEmisCharger.ID_ChapitreRecette = RecordsetUnTitrePerceptionEmis.Fields("ID_ChapitreRecette").Value
        ' Field values are converted implicitly to the member types: Integer for Numero, Date for
        ' dateTitre and Double for Montant.
        TitrePerceptionEmisCharger.Numero = RecordsetUnTitrePerceptionEmis.Fields("Numero").Value
        TitrePerceptionEmisCharger.dateTitre = RecordsetUnTitrePerceptionEmis.Fields("dateTitre").Value
        TitrePerceptionEmisCharger.TitrePerceptionEmis = RecordsetUnTitrePerceptionEmis.Fields("TitrePerceptionEmis").Value
        TitrePerceptionEmisCharger.Montant = RecordsetUnTitrePerceptionEmis.Fields("Montant").Value
        Call RecordsetUnTitrePerceptionEmis.Close()
        Return True
    End Function
    ' -------------------------------------------------------------------------------------------------------------
    ' --------------------------------- Pour Charger Un Titre Perception Par Variable globale ------------------
    ' -------------------------------------------------------------------------------------------------------------
    Public Function Charger_Un_Titre_Perception_Emis_A_Modifier(Identification As String, FenetreAjouterModifier As Object) As Boolean
        ' Fills the add/modify window from the stored row, with the identifiers in labels and the
        ' other four fields in editable text boxes. With no match, it shows 00000 with empty
        ' fields and returns False.
        Call Ouvrir_Titre_Perception_Emis(Identification)
        If RecordsetUnTitrePerceptionEmis.EOF Then
            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""
            FenetreAjouterModifier.EtiquetteID_ChapitreRecette.Text = ""
            FenetreAjouterModifier.ZoneTexteNumero.Text = ""
            FenetreAjouterModifier.ZoneTextedateTitre.Text = ""
            FenetreAjouterModifier.ZoneTexteTitrePerceptionEmis.Text = ""
            FenetreAjouterModifier.ZoneTexteMontant.Text = ""
            Call RecordsetUnTitrePerceptionEmis.Close()
            Return False
        Else
            FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUnTitrePerceptionEmis.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUnTitrePerceptionEmis.Fields("ID_Etablissement").Value
            FenetreAjouterModifier.EtiquetteID_ChapitreRecette.Text = RecordsetUnTitrePerceptionEmis.Fields("ID_ChapitreRecette").Value
            FenetreAjouterModifier.ZoneTexteNumero.Text = RecordsetUnTitrePerceptionEmis.Fields("Numero").Value
            FenetreAjouterModifier.ZoneTextedateTitre.Text = RecordsetUnTitrePerceptionEmis.Fields("dateTitre").Value
            FenetreAjouterModifier.ZoneTexteTitrePerceptionEmis.Text = RecordsetUnTitrePerceptionEmis.Fields("TitrePerceptionEmis").Value
            FenetreAjouterModifier.ZoneTexteMontant.Text = RecordsetUnTitrePerceptionEmis.Fields("Montant").Value
            Call RecordsetUnTitrePerceptionEmis.Close()
            Return True
        End If
    End Function
    ' -------------------------------------------------------------------------------------------------------------
    ' --------------------------------- Pour Charger Un Titre Perception Par Variable globale ------------------
    ' -------------------------------------------------------------------------------------------------------------
    Public Function Charger_Un_Titre_Perception_Emis_A_Modifier_Mixte(Identification As String, FenetreAjouterModifier As Object) As Boolean
        ' Works like Charger_Un_Titre_Perception_Emis_A_Modifier, except that the identification
        ' goes to a label named EtiquetteID_TitrePerceptionEmis, for windows that use that name.
        Call Ouvrir_Titre_Perception_Emis(Identification)
        If RecordsetUnTitrePerceptionEmis.EOF Then
            FenetreAjouterModifier.EtiquetteID_TitrePerceptionEmis.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""
            FenetreAjouterModifier.EtiquetteID_ChapitreRecette.Text = ""
            FenetreAjouterModifier.ZoneTexteNumero.Text = ""
            FenetreAjouterModifier.ZoneTextedateTitre.Text = ""
            FenetreAjouterModifier.ZoneTexteTitrePerceptionEmis.Text = ""
            FenetreAjouterModifier.ZoneTexteMontant.Text = ""
            Call RecordsetUnTitrePerceptionEmis.Close()
            Return False
        Else
            FenetreAjouterModifier.EtiquetteID_TitrePerceptionEmis.Text = RecordsetUnTitrePerceptionEmis.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUnTitrePerceptionEmis.Fields("ID_Etablissement").Value
            FenetreAjouterModifier.EtiquetteID_ChapitreRecette.Text = RecordsetUnTitrePerceptionEmis.Fields("ID_ChapitreRecette").Value
            FenetreAjouterModifier.ZoneTexteNumero.Text = RecordsetUnTitrePerceptionEmis.Fields("Numero").Value
            FenetreAjouterModifier.ZoneTextedateTitre.Text = RecordsetUnTitrePerceptionEmis.Fields("dateTitre").Value
            FenetreAjouterModifier.ZoneTexteTitrePerceptionEmis.Text = RecordsetUnTitrePerceptionEmis.Fields("TitrePerceptionEmis").Value
            FenetreAjouterModifier.ZoneTexteMontant.Text = RecordsetUnTitrePerceptionEmis.Fields("Montant").Value
            Call RecordsetUnTitrePerceptionEmis.Close()
            Return True
        End If
    End Function
    ' ------------------------------------------------------------------------------------------------------------------
    ' --------------------------------- Pour Selectionner Un Titre Perception -----------------------------------------
    ' ------------------------------------------------------------------------------------------------------------------
    Public Function Selection_Un_Titre_Perception_Emis(Identification As String, FenetreSelectionner As Object) As Boolean
        ' Shows one title in a selection window's labels. With no match, it puts a dot in every
        ' label and returns False.
        Call Ouvrir_Titre_Perception_Emis(Identification)
        If RecordsetUnTitrePerceptionEmis.EOF Then
            FenetreSelectionner.EtiquetteIdentification.Text = "."
            FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
            FenetreSelectionner.EtiquetteID_ChapitreRecette.Text = "."
            FenetreSelectionner.EtiquetteNumero.Text = "."
            FenetreSelectionner.EtiquettedateTitre.Text = "."
            FenetreSelectionner.EtiquetteTitrePerceptionEmis.Text = "."
            FenetreSelectionner.EtiquetteMontant.Text = "."
            Call RecordsetUnTitrePerceptionEmis.Close()
            Return False
        Else
            FenetreSelectionner.EtiquetteIdentification.Text = RecordsetUnTitrePerceptionEmis.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUnTitrePerceptionEmis.Fields("ID_Etablissement").Value
            FenetreSelectionner.EtiquetteID_ChapitreRecette.Text = RecordsetUnTitrePerceptionEmis.Fields("ID_ChapitreRecette").Value
            FenetreSelectionner.EtiquetteNumero.Text = RecordsetUnTitrePerceptionEmis.Fields("Numero").Value
            FenetreSelectionner.EtiquettedateTitre.Text = RecordsetUnTitrePerceptionEmis.Fields("dateTitre").Value
            FenetreSelectionner.EtiquetteTitrePerceptionEmis.Text = RecordsetUnTitrePerceptionEmis.Fields("TitrePerceptionEmis").Value
            FenetreSelectionner.EtiquetteMontant.Text = RecordsetUnTitrePerceptionEmis.Fields("Montant").Value
            Call RecordsetUnTitrePerceptionEmis.Close()
            Return True
        End If
    End Function
    ' ------------------------------------------------------------------------------------------------------------------
    ' --------------------------------- Pour Selectionner Un Titre Perception -----------------------------------------
    ' ------------------------------------------------------------------------------------------------------------------
    Public Function Selection_Un_Titre_Perception_Emis_Mixte(Identification As String, FenetreSelectionner As Object) As Boolean
        ' Works like Selection_Un_Titre_Perception_Emis, but writes the identification to
        ' EtiquetteID_TitrePerceptionEmis.
        Call Ouvrir_Titre_Perception_Emis(Identification)
        If RecordsetUnTitrePerceptionEmis.EOF Then
            FenetreSelectionner.EtiquetteID_TitrePerceptionEmis.Text = "."
            FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
            FenetreSelectionner.EtiquetteID_ChapitreRecette.Text = "."
            FenetreSelectionner.EtiquetteNumero.Text = "."
            FenetreSelectionner.EtiquettedateTitre.Text = "."
            FenetreSelectionner.EtiquetteTitrePerceptionEmis.Text = "."
            FenetreSelectionner.EtiquetteMontant.Text = "."
            Call RecordsetUnTitrePerceptionEmis.Close()
            Return False
        Else
            FenetreSelectionner.EtiquetteID_TitrePerceptionEmis.Text = RecordsetUnTitrePerceptionEmis.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUnTitrePerceptionEmis.Fields("ID_Etablissement").Value
            FenetreSelectionner.EtiquetteID_ChapitreRecette.Text = RecordsetUnTitrePerceptionEmis.Fields("ID_ChapitreRecette").Value
            FenetreSelectionner.EtiquetteNumero.Text = RecordsetUnTitrePerceptionEmis.Fields("Numero").Value
            FenetreSelectionner.EtiquettedateTitre.Text = RecordsetUnTitrePerceptionEmis.Fields("dateTitre").Value
            FenetreSelectionner.EtiquetteTitrePerceptionEmis.Text = RecordsetUnTitrePerceptionEmis.Fields("TitrePerceptionEmis").Value
            FenetreSelectionner.EtiquetteMontant.Text = RecordsetUnTitrePerceptionEmis.Fields("Montant").Value
            Call RecordsetUnTitrePerceptionEmis.Close()
            Return True
        End If
    End Function
    ' ------------------------------------------------------------------------------------------------------------------
    ' --------------------------------- Pour Rechercher Un Titre Perception Proposer -----------------------------------------
    ' ------------------------------------------------------------------------------------------------------------------
    Public Function Rechercher_Le_Titre_Perception_Emis_Court(TexteaChercher As String) As Boolean
        ' The % after the text makes this a prefix search on the title, so Loy matches Loy, Loyer
        ' and Loyers. Quotes are doubled as in Ouvrir_Titre_Perception_Emis.
        Dim TexteARechercherModifier As String = "Select * From Titres_Perceptions_Emis Where TitrePerceptionEmis Like" & " '" & Replace(TexteaChercher, "'", "''") & "%'"
        Call Ouvrir_Tableau_Titres_Perceptions_Emis_Filtrer(TexteARechercherModifier)
        ' With no match, it returns False and leaves TitrePerceptionEmisTitrePerceptionEmisCourt
        ' as it was.
        If RecordsetTitresPerceptionsEmisFiltrer.EOF Then
            Call RecordsetTitresPerceptionsEmisFiltrer.Close()
            Return False
        Else
            Dim TexteProposer As String = ""
            Dim Longeur As Integer
            Dim LongeurCourante As Integer
            While Not (RecordsetTitresPerceptionsEmisFiltrer.EOF)
                LongeurCourante = Len(RecordsetTitresPerceptionsEmisFiltrer.Fields("TitrePerceptionEmis").Value)
                ' Longeur starts at 0, so the first row sets the shortest length and its
                ' identification.
                Select Case Longeur
                    Case Is <= 0
                        Longeur = LongeurCourante
                        TexteProposer = RecordsetTitresPerceptionsEmisFiltrer.Fields("Identification").Value
                End Select
                ' Only a strictly shorter title replaces the candidate; equal or longer ones are
                ' skipped. Among titles of the same shortest length, the first one the recordset
                ' returns wins, and the query sets no order. With rows Loyer, Loyers and Loy in
                ' that order, 5 is taken, 6 skipped, then 3 replaces it, keeping Loy's
                ' identification.
                Select Case LongeurCourante
                    Case Longeur
                    Case Is < Longeur
                        TexteProposer = RecordsetTitresPerceptionsEmisFiltrer.Fields("Identification").Value
                        Longeur = Len(RecordsetTitresPerceptionsEmisFiltrer.Fields("TitrePerceptionEmis").Value)
                    Case Is > Longeur
                End Select
                RecordsetTitresPerceptionsEmisFiltrer.MoveNext()
            End While
            ' The identification is stored, not the text.
            ' Proposer_Un_Titre_Perception_Emis_Plus_Court loads the full title from it.
            TitrePerceptionEmisTitrePerceptionEmisCourt = TexteProposer
            Call RecordsetTitresPerceptionsEmisFiltrer.Close()
            Return True
        End If
    End Function

End Module
