' Reads and writes rows of the Mandats_Budgetaires table through ADODB and copies them into flex
' grids, combo boxes and the labels and text boxes of windows passed as Object. Three opener
' routines each build a new client-side recordset with optimistic locking and store it in one of
' three module-level variables. Callers read or update through that variable and then close it.
' Single-record routines find a row by its five-digit Identification, while list and total
' routines hand their own SQL to the filtered opener. Charger_Un_Mandat_Budgetaire returns its row
' through the shared MandatBudgetaireCharger, which later callers read.
Imports ADODB
Imports VB = Microsoft.VisualBasic


Module Operations_Sur_Tableau_Mandats_Budgetaires
  ''' <summary>
  ''' One mandate row held in memory, with the same five columns that the routines below read and
  ''' write.
  ''' </summary>
  Structure MandatBudgetaire
    Dim Identification As String
    Dim ID_Etablissement As String
    Dim Numero As Integer
    Dim DateMandat As Date
    Dim MontantBrut As Double
  End Structure


  ''' <summary>
  ''' Output slot for Charger_Un_Mandat_Budgetaire, which is filled only when the lookup succeeds.
  ''' If a lookup fails, the slot keeps whatever an earlier successful call left in it, so callers
  ''' must check the Boolean result first.
  ''' </summary>
  Public MandatBudgetaireCharger As MandatBudgetaire
  ''' <summary>
  ''' Set by Rechercher_Le_Mandat_Budgetaire_Court from the matched row's Identification string. The
  ''' conversion to Integer drops any leading zeros, so Proposer_Un_Mandat_Budgetaire_Plus_Court
  ''' pads the number back to five digits.
  ''' </summary>
  Public NumeroMandatBudgetaireCourt As Integer
  ''' <summary>
  ''' Full-table recordset, used by Ajouter_Un_Mandat_Budgetaire to count rows and append a new one.
  ''' </summary>
  Public RecordsetMandatsBudgetaires As Recordset
  ''' <summary>
  ''' Filtered recordset shared by the list, combo and total routines. Each new open replaces
  ''' whatever this variable held before.
  ''' </summary>
  Public RecordsetMandatsBudgetairesFiltrer As Recordset
  ''' <summary>
  ''' Single-row recordset found by Identification, shared by the load, select, modify and mark
  ''' routines.
  ''' </summary>
  Public RecordsetUnMandatBudgetaire As Recordset
  ''' <summary>
  ''' Opens every mandate row in an updatable form so that AddNew and Update can be used on it.
  ''' </summary>
  Public Sub Ouvrir_Tableau_Mandats_Budgetaires()
    Dim Requette As String
    Requette = "Select * From Mandats_Budgetaires"
    RecordsetMandatsBudgetaires = New Recordset
    With RecordsetMandatsBudgetaires
      .ActiveConnection = Gestion_Bases_de_Donnees.ChaineDeConnexion
      .CursorType = CursorTypeEnum.adOpenDynamic
      .LockType = LockTypeEnum.adLockOptimistic
      .CursorLocation = CursorLocationEnum.adUseClient
      .Open(Requette)
    End With
  End Sub
  ''' <summary>
  ''' Runs the caller's complete SQL text unchanged, so the query can be a row selection or an
  ''' aggregate such as SUM.
  ''' </summary>
  Public Sub Ouvrir_Tableau_Mandats_Budgetaires_Filtrer(ByVal RequetteFilter As String)
    RecordsetMandatsBudgetairesFiltrer = New Recordset
    With RecordsetMandatsBudgetairesFiltrer
      .ActiveConnection = Gestion_Bases_de_Donnees.ChaineDeConnexion
      .CursorType = CursorTypeEnum.adOpenDynamic
      .LockType = LockTypeEnum.adLockOptimistic
      .CursorLocation = CursorLocationEnum.adUseClient
      .Open(RequetteFilter)
    End With
  End Sub
  Public Sub Ouvrir_Mandat_Budgetaire(ByVal Identification As String)
    Dim Requette As String
    ' Single quotes in the value are doubled so that it stays inside the SQL string literal. Like
    ' with no wildcard character compares the value to the whole Identification.
    Requette = "Select * From Mandats_Budgetaires WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"
    RecordsetUnMandatBudgetaire = New Recordset
    With RecordsetUnMandatBudgetaire
      .ActiveConnection = Gestion_Bases_de_Donnees.ChaineDeConnexion
      .CursorType = CursorTypeEnum.adOpenDynamic
      .LockType = LockTypeEnum.adLockOptimistic
      .CursorLocation = CursorLocationEnum.adUseClient
      .Open(Requette)
    End With

  End Sub

  ''' <summary>
  ''' Row 0 keeps the headers written by Redimonsionner_Grid_Pour_Tableau_Mandats_Budgetaires, and
  ''' each record takes the next row down. With no matching rows the grid shrinks to that header row
  ''' alone.
  ''' </summary>
  Public Sub Afficher_Tableau_Mandats_Budgetaires_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
    Dim l As Integer
    Ouvrir_Tableau_Mandats_Budgetaires_Filtrer(RequetteFilter)
    If RecordsetMandatsBudgetairesFiltrer.EOF = True Then
      MicrosoftFlexGrid.Rows = 1
    Else
      While RecordsetMandatsBudgetairesFiltrer.EOF = False
        l = l + 1
        ' The grid grows by one row per record, so after three records it has Rows = 4: the header
        ' plus rows 1 to 3.
        MicrosoftFlexGrid.Rows = l + 1
        MicrosoftFlexGrid.set_TextMatrix(l, 0, RecordsetMandatsBudgetairesFiltrer.Fields("Identification").Value)
        MicrosoftFlexGrid.set_TextMatrix(l, 1, RecordsetMandatsBudgetairesFiltrer.Fields("ID_Etablissement").Value)
        MicrosoftFlexGrid.set_TextMatrix(l, 2, RecordsetMandatsBudgetairesFiltrer.Fields("Numero").Value)
        MicrosoftFlexGrid.set_TextMatrix(l, 3, RecordsetMandatsBudgetairesFiltrer.Fields("DateMandat").Value)
        MicrosoftFlexGrid.set_TextMatrix(l, 4, RecordsetMandatsBudgetairesFiltrer.Fields("MontantBrut").Value)
        RecordsetMandatsBudgetairesFiltrer.MoveNext()
      End While
    End If
    RecordsetMandatsBudgetairesFiltrer.Close()

  End Sub
  ''' <summary>
  ''' Fills column 1 of the five-row, two-column property layout built by
  ''' Redimonsionner_Grid_Proprieter_Tableau_Mandats_Budgetaires. When no row matches, the value
  ''' cells are blanked and the labels in column 0 are kept.
  ''' </summary>
  Public Sub Afficher_Detail_Mandat_Budgetaire_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
    Dim l As Integer
    Ouvrir_Mandat_Budgetaire(Identification)
    If RecordsetUnMandatBudgetaire.EOF = True Then
      MicrosoftFlexGrid.set_TextMatrix(0, 1, "")
      MicrosoftFlexGrid.set_TextMatrix(1, 1, "")
      MicrosoftFlexGrid.set_TextMatrix(2, 1, "")
      MicrosoftFlexGrid.set_TextMatrix(3, 1, "")
      MicrosoftFlexGrid.set_TextMatrix(4, 1, "")
    Else
      While RecordsetUnMandatBudgetaire.EOF = False
        l = l + 1
        ' Ensures rows 0 to 4 exist before writing. If several rows matched, each one overwrites
        ' the last, so the final record read is the one shown.
        If MicrosoftFlexGrid.Rows < 5 Then MicrosoftFlexGrid.Rows = 5
        MicrosoftFlexGrid.set_TextMatrix(0, 1, RecordsetUnMandatBudgetaire.Fields("Identification").Value)
        MicrosoftFlexGrid.set_TextMatrix(1, 1, RecordsetUnMandatBudgetaire.Fields("ID_Etablissement").Value)
        MicrosoftFlexGrid.set_TextMatrix(2, 1, RecordsetUnMandatBudgetaire.Fields("Numero").Value)
        MicrosoftFlexGrid.set_TextMatrix(3, 1, RecordsetUnMandatBudgetaire.Fields("DateMandat").Value)
        MicrosoftFlexGrid.set_TextMatrix(4, 1, RecordsetUnMandatBudgetaire.Fields("MontantBrut").Value)
        RecordsetUnMandatBudgetaire.MoveNext()
      End While
    End If

    RecordsetUnMandatBudgetaire.Close()
  End Sub

  ''' <summary>
  ''' Columns 0 and 1 get a width of zero, so Identification and ID_Etablissement stay in the grid
  ''' for lookups but are not visible. The other three columns share the width 20/40/40 with the
  ''' same multiplier: for Width 1000 they come out at 2920, 5840 and 5840.
  ''' </summary>
  Public Sub Redimonsionner_Grid_Pour_Tableau_Mandats_Budgetaires(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
    MicrosoftFlexGrid.Cols = 5
    MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
    MicrosoftFlexGrid.set_TextMatrix(0, 1, "ID_Etablissement:")
    MicrosoftFlexGrid.set_TextMatrix(0, 2, "Numero:")
    MicrosoftFlexGrid.set_TextMatrix(0, 3, "Date Mandat:")
    MicrosoftFlexGrid.set_TextMatrix(0, 4, "Montant brut:")
    MicrosoftFlexGrid.set_ColWidth(0, ((MicrosoftFlexGrid.Width * (0 / 100)) * 14.3))
    MicrosoftFlexGrid.set_ColWidth(1, ((MicrosoftFlexGrid.Width * (0 / 100)) * 14.3))
    MicrosoftFlexGrid.set_ColWidth(2, ((MicrosoftFlexGrid.Width * (20 / 100)) * 14.6))
    MicrosoftFlexGrid.set_ColWidth(3, ((MicrosoftFlexGrid.Width * (40 / 100)) * 14.6))
    MicrosoftFlexGrid.set_ColWidth(4, ((MicrosoftFlexGrid.Width * (40 / 100)) * 14.6))
  End Sub

  ''' <summary>
  ''' Walks data rows from 1 to Rows - 1 and replaces each Identification in column IndexColone with
  ''' Numero_DateMandat, using Charger_Un_Mandat_Budgetaire for the lookup. Cells whose lookup fails
  ''' are left as they are.
  ''' </summary>
  Public Sub Replace_Identificateur_Mandat_Budgetaire_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, ByVal IndexColone As Integer)
    Dim ligne As Integer
    Dim MondatSupprimer As Boolean
    Dim test As Boolean = True
    If MicrosoftFlexGrid.Rows > 1 Then
      While MondatSupprimer = False
        ligne = ligne + 1
        Select Case Charger_Un_Mandat_Budgetaire(MicrosoftFlexGrid.get_TextMatrix(ligne, IndexColone))
          Case True
            MicrosoftFlexGrid.set_TextMatrix(ligne, IndexColone, MandatBudgetaireCharger.Numero & "_" & MandatBudgetaireCharger.DateMandat)

          Case False
            MondatSupprimer = False

        End Select
        ' Stops once the row just handled is the last one. With Rows = 4, rows 1, 2 and 3 are
        ' handled, and at ligne = 3 the value ligne + 1 equals Rows, which ends the loop.
        Select Case ligne + 1
          Case MicrosoftFlexGrid.Rows
            MondatSupprimer = True
          Case Else
            MondatSupprimer = False
        End Select
      End While
    End If

  End Sub
  ''' <summary>
  ''' Builds a vertical property sheet with one field per row, labels in column 0 and values in
  ''' column 1. The value column gets four times the width of the label column.
  ''' </summary>
  Public Sub Redimonsionner_Grid_Proprieter_Tableau_Mandats_Budgetaires(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
    MicrosoftFlexGrid.Cols = 2
    MicrosoftFlexGrid.Rows = 5

    MicrosoftFlexGrid.set_TextMatrix(0, 0, "Identification:")
    MicrosoftFlexGrid.set_TextMatrix(1, 0, "ID_Etablissement:")
    MicrosoftFlexGrid.set_TextMatrix(2, 0, "Numero:")
    MicrosoftFlexGrid.set_TextMatrix(3, 0, "Date Mandat:")
    MicrosoftFlexGrid.set_TextMatrix(4, 0, "Montant brut:")
    MicrosoftFlexGrid.set_ColWidth(0, ((MicrosoftFlexGrid.Width * (0.2)) * 14.6))
    MicrosoftFlexGrid.set_ColWidth(1, ((MicrosoftFlexGrid.Width * (0.8)) * 14.6))
  End Sub

  ''' <summary>
  ''' Keeps the two combo boxes index-aligned: the first holds Identification values and the second
  ''' holds Numero values at the same positions.
  ''' Synchroniser_Listes_Zone_de_Texte_Mandats_Budgetaires depends on this alignment.
  ''' </summary>
  Public Sub Filtere_TABLEAU_Mandats_Budgetaires_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As ComboBox, ByVal ListeZoneTexteChamps As ComboBox, ByVal RequetteFilter As String)
    Dim Parcour As Integer
    Dim Recorde As Boolean
    If ListeZoneTexteID_Champs.Items.Count = 0 Then
    Else
      Parcour = 0
      ' Clears both lists from the last index down to 0, removing the same index from each one.
      ' This assumes both lists hold the same number of items.
      Parcour = ListeZoneTexteID_Champs.Items.Count - 1
      While Recorde = False
        ListeZoneTexteID_Champs.Items.RemoveAt(Parcour)
        ListeZoneTexteChamps.Items.RemoveAt(Parcour)
        Parcour = Parcour - 1
        Select Case Parcour
          Case Is < 0
            Recorde = True

          Case Else
            Recorde = False
        End Select
      End While
    End If

    Ouvrir_Tableau_Mandats_Budgetaires_Filtrer(RequetteFilter)
    If RecordsetMandatsBudgetairesFiltrer.EOF = True Then

    Else
      While RecordsetMandatsBudgetairesFiltrer.EOF = False
        Parcour = Parcour + 1
        ' Both lists are appended in the same step, so item n of each list comes from the same
        ' record.
        ListeZoneTexteID_Champs.Items.Add(RecordsetMandatsBudgetairesFiltrer.Fields("Identification").Value)
        ListeZoneTexteChamps.Items.Add(RecordsetMandatsBudgetairesFiltrer.Fields("Numero").Value)
        RecordsetMandatsBudgetairesFiltrer.MoveNext()
      End While
    End If
    RecordsetMandatsBudgetairesFiltrer.Close()
  End Sub

  ''' <summary>
  ''' Blanks the five display labels of the selection window. The window is late-bound, so it must
  ''' expose controls with exactly these names.
  ''' </summary>
  Public Sub Initialisation_Un_Mandat_Budgetaire_Selectionner(ByVal FenetreSelectionner As Object)
    FenetreSelectionner.EtiquetteID_Numero.Text = ""
    FenetreSelectionner.EtiquetteID_Etablissement.Text = ""
    FenetreSelectionner.EtiquetteNumero.Text = ""
    FenetreSelectionner.EtiquetteDateMandat.Text = ""
    FenetreSelectionner.EtiquetteMontantBrut.Text = ""
  End Sub

  ''' <summary>
  ''' Autocompletion for the Numero text box: it finds the shortest Numero that starts with the
  ''' typed text, fills the window from that mandate, and selects the suggested tail. When nothing
  ''' matches, only EtiquetteID_Numero is set, to "00000".
  ''' </summary>
  Public Sub Proposer_Un_Mandat_Budgetaire_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)
    If Rechercher_Le_Mandat_Budgetaire_Court(Texte) = False Then
      Fenetre.EtiquetteID_Numero.Text = "00000"

    Else
      Charger_Un_Mandat_Budgetaire(Format(NumeroMandatBudgetaireCourt, "00000"))
      Fenetre.EtiquetteID_Numero.Text = MandatBudgetaireCharger.Identification
      Fenetre.EtiquetteID_Etablissement.Text = MandatBudgetaireCharger.ID_Etablissement
      Fenetre.ZoneTexteNumero.Text = MandatBudgetaireCharger.Numero
      Fenetre.EtiquetteDateMandat.Text = MandatBudgetaireCharger.DateMandat
      Fenetre.EtiquetteMontantBrut.Text = MandatBudgetaireCharger.MontantBrut
      ' With typed text "12" and a suggestion of "1234", the selection starts at 2 and is 2
      ' characters long. Typing more therefore replaces the proposed "34".
      Fenetre.ZoneTexteNumero.SelectionStart = Len(Texte)
      Fenetre.ZoneTexteNumero.SelectionLength = Len(Fenetre.ZoneTexteNumero.Text) - Len(Texte)
    End If
  End Sub

  ''' <summary>
  ''' Moves the identifier list to the index chosen in the field list, then copies both selected
  ''' items into the labels. This relies on the parallel filling done by
  ''' Filtere_TABLEAU_Mandats_Budgetaires_Sur_Liste_Zone_Texte.
  ''' </summary>
  Public Sub Synchroniser_Listes_Zone_de_Texte_Mandats_Budgetaires(ByVal ListeZoneTexteIDentificateur As ComboBox, ByVal ListeZoneTexteChamp As ComboBox, ByVal EtiquetteIdentification As Label, ByVal EtiquetteChamp As Label)
    ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
    EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
    EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem

  End Sub

  ''' <summary>
  ''' Returns False and writes nothing when a row already has the same Numero and ID_Etablissement
  ''' with a DateMandat in the same year. Otherwise it appends the row and returns True.
  ''' </summary>
  Public Function Ajouter_Un_Mandat_Budgetaire(ByVal Le_MandatBudgetaire As MandatBudgetaire) As Boolean
    Dim Cas As Boolean = True
    Dim Identifiant As Long
    Dim Requette As String
    Requette = "Select * From Mandats_Budgetaires WHERE Numero Like '" & Le_MandatBudgetaire.Numero & "' And ID_Etablissement Like '" & Replace(Le_MandatBudgetaire.ID_Etablissement, "'", "''") & "' And Year(DateMandat) Like '" & Year(Le_MandatBudgetaire.DateMandat) & "'"
    Ouvrir_Tableau_Mandats_Budgetaires_Filtrer(Requette)

    If RecordsetMandatsBudgetairesFiltrer.EOF = True Then

      Ouvrir_Tableau_Mandats_Budgetaires()

      Select Case RecordsetMandatsBudgetaires.EOF

        Case False
          RecordsetMandatsBudgetaires.MoveLast()
          ' The new Identification is the current row count plus one. MoveLast comes first so that
          ' the client-side RecordCount is complete, so a table of 42 rows gives 43, which is
          ' stored as "00043".
          Identifiant = RecordsetMandatsBudgetaires.RecordCount + 1

        Case True
          Identifiant = 1

      End Select

      ' The structure is passed ByVal, so this Identification reaches the database but not the
      ' caller's copy.
      Le_MandatBudgetaire.Identification = Format(Identifiant, "00000")

      RecordsetMandatsBudgetaires.AddNew()
      RecordsetMandatsBudgetaires.Fields("Identification").Value = Le_MandatBudgetaire.Identification
      RecordsetMandatsBudgetaires.Fields("ID_Etablissement").Value = Le_MandatBudgetaire.ID_Etablissement
      RecordsetMandatsBudgetaires.Fields("Numero").Value = Le_MandatBudgetaire.Numero
      RecordsetMandatsBudgetaires.Fields("DateMandat").Value = Le_MandatBudgetaire.DateMandat
      RecordsetMandatsBudgetaires.Fields("MontantBrut").Value = Le_MandatBudgetaire.MontantBrut
      RecordsetMandatsBudgetaires.Update()
      RecordsetMandatsBudgetaires.Close()
      Ajouter_Un_Mandat_Budgetaire = True

    Else
      Ajouter_Un_Mandat_Budgetaire = False
    End If
    ' The duplicate-check recordset stays open through the insert and is closed here on both
    ' outcomes.
    RecordsetMandatsBudgetairesFiltrer.Close()

  End Function

  ''' <summary>
  ''' Finds the row by the structure's Identification and overwrites all five columns with the
  ''' structure's values. It returns False when no row has that Identification.
  ''' </summary>
  Public Function Modifier_Un_Mandat_Budgetaire(ByVal Le_MandatBudgetaire As MandatBudgetaire) As Boolean
    Ouvrir_Mandat_Budgetaire(Le_MandatBudgetaire.Identification)
    If RecordsetUnMandatBudgetaire.EOF = True Then
      Modifier_Un_Mandat_Budgetaire = False
    Else
      RecordsetUnMandatBudgetaire.Fields("Identification").Value = Le_MandatBudgetaire.Identification
      RecordsetUnMandatBudgetaire.Fields("ID_Etablissement").Value = Le_MandatBudgetaire.ID_Etablissement
      RecordsetUnMandatBudgetaire.Fields("Numero").Value = Le_MandatBudgetaire.Numero
      RecordsetUnMandatBudgetaire.Fields("DateMandat").Value = Le_MandatBudgetaire.DateMandat
      RecordsetUnMandatBudgetaire.Fields("MontantBrut").Value = Le_MandatBudgetaire.MontantBrut
      RecordsetUnMandatBudgetaire.Update()
      Modifier_Un_Mandat_Budgetaire = True
    End If
    RecordsetUnMandatBudgetaire.Close()
  End Function

  ''' <summary>
  ''' Copies the matched row into MandatBudgetaireCharger and returns True. Callers read the shared
  ''' structure only after a True result.
  ''' </summary>
  Public Function Charger_Un_Mandat_Budgetaire(ByVal Identification As String) As Boolean
    Ouvrir_Mandat_Budgetaire(Identification)
    If RecordsetUnMandatBudgetaire.EOF = True Then
      Charger_Un_Mandat_Budgetaire = False
    Else
      MandatBudgetaireCharger.Identification = RecordsetUnMandatBudgetaire.Fields("Identification").Value
      MandatBudgetaireCharger.ID_Etablissement = RecordsetUnMandatBudgetaire.Fields("ID_Etablissement").Value
      MandatBudgetaireCharger.Numero = RecordsetUnMandatBudgetaire.Fields("Numero").Value
      MandatBudgetaireCharger.DateMandat = RecordsetUnMandatBudgetaire.Fields("DateMandat").Value
      MandatBudgetaireCharger.MontantBrut = RecordsetUnMandatBudgetaire.Fields("MontantBrut").Value
      Charger_Un_Mandat_Budgetaire = True
    End If
    RecordsetUnMandatBudgetaire.Close()
  End Function
  ''' <summary>
  ''' Loads a mandate into the add/modify window, and fills placeholders ("00000" and ".") when it
  ''' is not found. The recordset is closed inside each branch, before the result is set.
  ''' </summary>
  Public Function Charger_Un_Mandat_Budgetaire_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
    Ouvrir_Mandat_Budgetaire(Identification)
    If RecordsetUnMandatBudgetaire.EOF = True Then

      FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
      FenetreAjouterModifier.EtiquetteID_Etablissement.Text = "."
      FenetreAjouterModifier.ZoneTexteNumero.Text = ""
      FenetreAjouterModifier.ZoneTexteDateMandat.Text = ""
      FenetreAjouterModifier.ZoneTexteMontantBrut.Text = ""
      RecordsetUnMandatBudgetaire.Close()
      Charger_Un_Mandat_Budgetaire_A_Modifier = False
    Else
      FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUnMandatBudgetaire.Fields("Identification").Value
      FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUnMandatBudgetaire.Fields("ID_Etablissement").Value
      FenetreAjouterModifier.ZoneTexteNumero.Text = RecordsetUnMandatBudgetaire.Fields("Numero").Value
      FenetreAjouterModifier.ZoneTexteDateMandat.Text = RecordsetUnMandatBudgetaire.Fields("DateMandat").Value
      FenetreAjouterModifier.ZoneTexteMontantBrut.Text = RecordsetUnMandatBudgetaire.Fields("MontantBrut").Value
      RecordsetUnMandatBudgetaire.Close()
      Charger_Un_Mandat_Budgetaire_A_Modifier = True
    End If

  End Function

  ''' <summary>
  ''' Same loading as Charger_Un_Mandat_Budgetaire_A_Modifier, but the identifier goes to
  ''' EtiquetteID_Numero and the missing-row placeholder for the establishment is empty rather than
  ''' ".".
  ''' </summary>
  Public Function Charger_Un_Mandat_Budgetaire_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
    Ouvrir_Mandat_Budgetaire(Identification)
    If RecordsetUnMandatBudgetaire.EOF = True Then

      FenetreAjouterModifier.EtiquetteID_Numero.Text = "00000"
      FenetreAjouterModifier.EtiquetteID_Etablissement.Text = ""
      FenetreAjouterModifier.ZoneTexteNumero.Text = ""
      FenetreAjouterModifier.ZoneTexteDateMandat.Text = ""
      FenetreAjouterModifier.ZoneTexteMontantBrut.Text = ""
      RecordsetUnMandatBudgetaire.Close()
      Charger_Un_Mandat_Budgetaire_A_Modifier_Mixte = False
    Else
      FenetreAjouterModifier.EtiquetteID_Numero.Text = RecordsetUnMandatBudgetaire.Fields("Identification").Value
      FenetreAjouterModifier.EtiquetteID_Etablissement.Text = RecordsetUnMandatBudgetaire.Fields("ID_Etablissement").Value
      FenetreAjouterModifier.ZoneTexteNumero.Text = RecordsetUnMandatBudgetaire.Fields("Numero").Value
      FenetreAjouterModifier.ZoneTexteDateMandat.Text = RecordsetUnMandatBudgetaire.Fields("DateMandat").Value
      FenetreAjouterModifier.ZoneTexteMontantBrut.Text = RecordsetUnMandatBudgetaire.Fields("MontantBrut").Value
      RecordsetUnMandatBudgetaire.Close()
      Charger_Un_Mandat_Budgetaire_A_Modifier_Mixte = True
    End If


  End Function

  ''' <summary>
  ''' Shows the mandate in read-only labels, using "." in every label when the Identification is not
  ''' found.
  ''' </summary>
  Public Function Selection_Un_Mandat_Budgetaire(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
    Ouvrir_Mandat_Budgetaire(Identification)
    If RecordsetUnMandatBudgetaire.EOF = True Then

      FenetreSelectionner.EtiquetteID_Numero.Text = "."
      FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
      FenetreSelectionner.EtiquetteNumero.Text = "."
      FenetreSelectionner.EtiquetteDateMandat.Text = "."
      FenetreSelectionner.EtiquetteMontantBrut.Text = "."
      Selection_Un_Mandat_Budgetaire = False
    Else
      FenetreSelectionner.EtiquetteID_Numero.Text = RecordsetUnMandatBudgetaire.Fields("Identification").Value
      FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUnMandatBudgetaire.Fields("ID_Etablissement").Value
      FenetreSelectionner.EtiquetteNumero.Text = RecordsetUnMandatBudgetaire.Fields("Numero").Value
      FenetreSelectionner.EtiquetteDateMandat.Text = RecordsetUnMandatBudgetaire.Fields("DateMandat").Value
      FenetreSelectionner.EtiquetteMontantBrut.Text = RecordsetUnMandatBudgetaire.Fields("MontantBrut").Value
      Selection_Un_Mandat_Budgetaire = True
    End If
    RecordsetUnMandatBudgetaire.Close()

  End Function

  ''' <summary>
  ''' Variant for windows that show the identifier in EtiquetteID_Mandat. A missing row shows
  ''' today's date, and the amount is passed through Chaine_Montant before display.
  ''' </summary>
  Public Function Selection_Un_Mandat_Budgetaire_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
    Ouvrir_Mandat_Budgetaire(Identification)
    If RecordsetUnMandatBudgetaire.EOF = True Then

      FenetreSelectionner.EtiquetteID_Mandat.Text = "."
      FenetreSelectionner.EtiquetteID_Etablissement.Text = "."
      FenetreSelectionner.EtiquetteNumero.Text = "."
      FenetreSelectionner.EtiquetteDateMandat.Text = DateTime.Today
      FenetreSelectionner.EtiquetteMontantBrut.Text = "."
      Selection_Un_Mandat_Budgetaire_Mixte = False
    Else

      FenetreSelectionner.EtiquetteID_Mandat.Text = RecordsetUnMandatBudgetaire.Fields("Identification").Value
      FenetreSelectionner.EtiquetteID_Etablissement.Text = RecordsetUnMandatBudgetaire.Fields("ID_Etablissement").Value
      FenetreSelectionner.EtiquetteNumero.Text = RecordsetUnMandatBudgetaire.Fields("Numero").Value
      FenetreSelectionner.EtiquetteDateMandat.Text = RecordsetUnMandatBudgetaire.Fields("DateMandat").Value
      FenetreSelectionner.EtiquetteMontantBrut.Text = Chaine_Montant(RecordsetUnMandatBudgetaire.Fields("MontantBrut").Value)
      Selection_Un_Mandat_Budgetaire_Mixte = True
    End If
    RecordsetUnMandatBudgetaire.Close()

  End Function

  ''' <summary>
  ''' Looks for rows whose Numero begins with the given text and keeps the Identification of the one
  ''' with the shortest Numero. Among rows of equal length, the first one read wins.
  ''' </summary>
  Public Function Rechercher_Le_Mandat_Budgetaire_Court(ByVal TexteaChercher As String) As Boolean
    Dim Requette As String
    Dim IdBudgetaire As String
    Dim Iteration As Integer
    Dim LongueurPlusCourte As Integer
    '' Rechercher le Numero  plus court 
    Requette = "Select * From Mandats_Budgetaires Where Numero Like '" & Replace(TexteaChercher, "'", "''") & "%'"
    Ouvrir_Tableau_Mandats_Budgetaires_Filtrer(Requette)
    If RecordsetMandatsBudgetairesFiltrer.EOF = True Then
      Rechercher_Le_Mandat_Budgetaire_Court = False
    Else
      IdBudgetaire = ""
      While RecordsetMandatsBudgetairesFiltrer.EOF = False
        Iteration = Len(RecordsetMandatsBudgetairesFiltrer.Fields("Numero").Value)

        ' LongueurPlusCourte starts at 0, so the first record read seeds both the shortest length
        ' and its Identification.
        Select Case LongueurPlusCourte
          Case Is <= 0
            LongueurPlusCourte = Iteration
            IdBudgetaire = RecordsetMandatsBudgetairesFiltrer.Fields("Identification").Value
        End Select

        Select Case Iteration
          Case Is = LongueurPlusCourte

          ' Only a strictly shorter Numero replaces the candidate. For example, with "123", "12"
          ' and "1200" read in that order, "12" is kept.
          Case Is < LongueurPlusCourte
            IdBudgetaire = RecordsetMandatsBudgetairesFiltrer.Fields("Identification").Value
            LongueurPlusCourte = Len(RecordsetMandatsBudgetairesFiltrer.Fields("Numero").Value)

          Case Is > LongueurPlusCourte

        End Select
        RecordsetMandatsBudgetairesFiltrer.MoveNext()
      End While
      NumeroMandatBudgetaireCourt = IdBudgetaire
      Rechercher_Le_Mandat_Budgetaire_Court = True
    End If
    RecordsetMandatsBudgetairesFiltrer.Close()
  End Function
  ''' <summary>
  ''' Three totals of MontantBrut for one establishment, filled by Mandats_Gestion_Etablissement.
  ''' </summary>
  Public Structure MontantsGestion
    Dim Reliquat As Double
    Dim Instanse As Double
    Dim Gestion As Double
  End Structure

  ''' <summary>
  ''' Shared result of Mandats_Gestion_Etablissement, which callers read after that routine returns.
  ''' </summary>
  Public MandatGestion As MontantsGestion

  ''' <summary>
  ''' Totals MontantBrut for one establishment over the given year only.
  ''' </summary>
  Public Function Mandats_Etablissement(ByVal ID_Etablissement As String, ByVal AnneExercice As Integer) As Double
    Mandats_Etablissement = 0.0#
    Dim Requette As String
    Requette = "Select SUM(MontantBrut) as TotalMandats From Mandats_Budgetaires Where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' and Year(DateMandat) = '" & AnneExercice & "'"
    Ouvrir_Tableau_Mandats_Budgetaires_Filtrer(Requette)
    ' SUM returns NULL when no rows match, and that case is turned into 0.
    If IsDBNull(RecordsetMandatsBudgetairesFiltrer.Fields("TotalMandats").Value) = True Then
      Mandats_Etablissement = 0.0
    Else
      Mandats_Etablissement = RecordsetMandatsBudgetairesFiltrer.Fields("TotalMandats").Value
    End If
    RecordsetMandatsBudgetairesFiltrer.Close()

  End Function
  ''' <summary>
  ''' Totals MontantBrut for one establishment over all years strictly before AnneExercice.
  ''' </summary>
  Public Function Ancien_Mandats_Etablissement(ByVal ID_Etablissement As String, ByVal AnneExercice As Integer) As Double
    Ancien_Mandats_Etablissement = 0.0#
    Dim Requette As String
    Requette = "Select SUM(MontantBrut) as TotalMandats From Mandats_Budgetaires Where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' and Year(DateMandat) < '" & AnneExercice & "'"
    Ouvrir_Tableau_Mandats_Budgetaires_Filtrer(Requette)
    If IsDBNull(RecordsetMandatsBudgetairesFiltrer.Fields("TotalMandats").Value) = True Then
      Ancien_Mandats_Etablissement = 0.0#
    Else
      Ancien_Mandats_Etablissement = RecordsetMandatsBudgetairesFiltrer.Fields("TotalMandats").Value
    End If
    RecordsetMandatsBudgetairesFiltrer.Close()
  End Function
  ''' <summary>
  ''' The row is not deleted. Instead its ID_Etablissement gets an "A" prefix, so a query that
  ''' matches the original establishment ID no longer counts it in that establishment's lists or
  ''' totals.
  ''' </summary>
  Public Function Supprimer_Mandat_Budgetaire(ByVal Id_Mandat As String) As Boolean
    Ouvrir_Mandat_Budgetaire(Id_Mandat)
    If RecordsetUnMandatBudgetaire.EOF = True Then
      Supprimer_Mandat_Budgetaire = False
    Else
      RecordsetUnMandatBudgetaire.Fields("ID_Etablissement").Value = "A" & RecordsetUnMandatBudgetaire.Fields("ID_Etablissement").Value
      RecordsetUnMandatBudgetaire.Update()
      Supprimer_Mandat_Budgetaire = True
    End If
    RecordsetUnMandatBudgetaire.Close()
  End Function

  ''' <summary>
  ''' Fills all three fields of MandatGestion for one establishment with three separate SUM queries,
  ''' relative to the year of DateGestion. Each field is zeroed first and stays 0 when its SUM is
  ''' NULL.
  ''' </summary>
  Public Sub Mandats_Gestion_Etablissement(ByVal ID_Etablissement As String, ByVal DateGestion As Date)
    Dim Requette As String
    'Gestion
    Requette = "Select SUM(MontantBrut) as TotalMandats From Mandats_Budgetaires Where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' and DateMandat Between#" & Year(DateGestion) & "/01/01 #and#" & Format(DateGestion, "yyyy\/MM\/dd") & "#"
    Ouvrir_Tableau_Mandats_Budgetaires_Filtrer(Requette)
    MandatGestion.Gestion = 0
    If IsDBNull(RecordsetMandatsBudgetairesFiltrer.Fields("TotalMandats").Value) = True Then
      MandatGestion.Gestion = 0.0
    Else
      MandatGestion.Gestion = RecordsetMandatsBudgetairesFiltrer.Fields("TotalMandats").Value
    End If
    RecordsetMandatsBudgetairesFiltrer.Close()

    'Reliquat
    Requette = "Select SUM(MontantBrut) as TotalMandats From Mandats_Budgetaires Where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' and Year(DateMandat) < '" & Year(DateGestion) & "'"
    Ouvrir_Tableau_Mandats_Budgetaires_Filtrer(Requette)
    MandatGestion.Reliquat = 0
    If IsDBNull(RecordsetMandatsBudgetairesFiltrer.Fields("TotalMandats").Value) = True Then
      MandatGestion.Reliquat = 0.0
    Else
      MandatGestion.Reliquat = RecordsetMandatsBudgetairesFiltrer.Fields("TotalMandats").Value
    End If
    RecordsetMandatsBudgetairesFiltrer.Close()

    'Instanse
    Requette = "Select SUM(MontantBrut) as TotalMandats From Mandats_Budgetaires Where ID_Etablissement Like '" & Replace(ID_Etablissement, "'", "''") & "' and Year(DateMandat) > '" & Year(DateGestion) & "'"
    Ouvrir_Tableau_Mandats_Budgetaires_Filtrer(Requette)
    MandatGestion.Instanse = 0
    If IsDBNull(RecordsetMandatsBudgetairesFiltrer.Fields("TotalMandats").Value) = True Then
      MandatGestion.Instanse = 0.0
    Else
      MandatGestion.Instanse = RecordsetMandatsBudgetairesFiltrer.Fields("TotalMandats").Value
    End If
    RecordsetMandatsBudgetairesFiltrer.Close()

  End Sub


End Module
