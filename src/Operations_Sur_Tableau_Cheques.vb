Option Explicit On

Imports ADODB
Imports AxMSFlexGridLib
Imports Gestion_Budget_Etablissement_Public.Gestion_Bases_de_Donnees
Module Operations_Sur_Tableau_Cheques

    ''' <summary>
    ''' Variable Declarer Public se service a l'heure de la creation d'un enregistrement:
    ''' </summary>
    Public Structure Cheque
        Dim Identification As String
        Dim ID_Journee As Double
        Dim Numero As String
        Dim Montant As Double
        Dim Order As String
    End Structure
    ''' <summary>
    ''' Filled by Charger_Un_Cheque and read by the routines that show or convert a cheque right
    ''' after loading it.
    ''' </summary>
    Public ChequeCharger As Cheque
    ''' <summary>
    ''' Stocker le Montant Le plus Court Sur:
    ''' </summary>
    Public MontantChequeCourt As Double

    ''' <summary>
    '''  Variable de Type Recordset Permetra d'afficher tous les cheques Sur Grid:
    ''' </summary>
    Public RecordsetCheques As Recordset
    ''' <summary>
    ''' Every Ouvrir_* call assigns a new Recordset to the shared variable, so a routine still
    ''' reading one loses it if another opening runs first.
    ''' </summary>
    Public RecordsetChequesFiltrer As Recordset
    Public RecordsetUnCheque As Recordset


    ''' <summary>
    '''  Ouvrir Recordset de Tous les chéques:
    ''' </summary>
    Public Sub Ouvrir_Tableau_Cheques()
        Dim Requette As String = "Select * From Cheques"

        RecordsetCheques = New Recordset

        With RecordsetCheques
            .ActiveConnection = ChaineDeConnexion
            ' 2, 3 and 3 are the ADO values adOpenDynamic, adLockOptimistic and adUseClient. With
            ' a client-side cursor the whole result is fetched and RecordCount is available.
            ' Optimistic locking locks a row only while Update runs.
            .CursorType = 2
            .LockType = 3
            .CursorLocation = 3
            .Open(Requette)
        End With
    End Sub
    ''' <summary>
    ''' Ouvrir Recordset de chéques Filtrer
    ''' </summary>
    ''' <param name="RequetteFilter">RequetteFilter de type_String
    ''' + Exe: "Select * From Budgets Where identification Like 'Filter_Par_Account' OR Categorie Like 'Filter_Par_Category_Letter_2' ";
    ''' or "Select * From Budgets Where identification Like '" & Filter_Par_Account & "' OR Categorie Like '" & Filter_Par_Category_Letter_2 & "' ";
    ''' </param>
    Public Sub Ouvrir_Tableau_Cheques_Filtrer(ByVal RequetteFilter As String)

        RecordsetChequesFiltrer = New Recordset

        With RecordsetChequesFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = 2
            .LockType = 3
            .CursorLocation = 3
            .Open(RequetteFilter)
        End With

    End Sub
    ''' <summary>
    '''  Ouvrir Recordset d'un chéque Tete:
    ''' </summary>
    Public Sub Ouvrir_Cheque(ByVal Identification As String)
        ' Like without wildcards compares the whole text, but a % or _ inside Identification would
        ' still act as a wildcard. Doubling quotes keeps a quote in the key inside the literal.
        Dim Requette As String = "Select * From Cheques WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"

        RecordsetUnCheque = New Recordset

        With RecordsetUnCheque
            .ActiveConnection = ChaineDeConnexion
            .CursorType = 2
            .LockType = 3
            .CursorLocation = 3
            .Open(Requette)
        End With
    End Sub
    ''' <summary>
    ''' Cette Fonction et sous Routine Permetra d'afficher les Cheques Selon Selection de L'utilisateur:
    ''' </summary>
    ''' <param name="RequetteFilter">RequetteFilter de type_String
    ''' + Exe: "Select * From Cheques Where identification Like 'Param_Filter_Identification' OR Numero Like 'Param_Filter_Numero' ";
    ''' or "Select * From  Cheques Where identification Like '" & Param_Filter_Identification & "' OR Numero Like '" & Param_Filter_Numero & "'";
    ''' </param>
    ''' <param name="MicrosoftFlexGrid">Obligatoire c'est le Controler de Type AxMSFlexGrid qui va Recevoir l'affichage:</param>
    Public Sub Afficher_Tableau_Cheques_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGrid)
        Dim Compteur_Ligne As Integer


        Ouvrir_Tableau_Cheques_Filtrer(RequetteFilter)

        ' An empty result drops every data row and keeps only the header row 0.
        If RecordsetChequesFiltrer.EOF Then

            MicrosoftFlexGrid.Rows = 1

        Else

            Do While Not RecordsetChequesFiltrer.EOF

                Compteur_Ligne += 1
                ' The grid grows by one row per record, and data starts at row 1 beneath the
                ' header.
                MicrosoftFlexGrid.Rows = Compteur_Ligne + 1
                MicrosoftFlexGrid.TextMatrix(Compteur_Ligne, 0) = RecordsetChequesFiltrer.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(Compteur_Ligne, 1) = RecordsetChequesFiltrer.Fields("ID_Journee").Value
                MicrosoftFlexGrid.TextMatrix(Compteur_Ligne, 2) = RecordsetChequesFiltrer.Fields("Numero").Value
                MicrosoftFlexGrid.TextMatrix(Compteur_Ligne, 3) = RecordsetChequesFiltrer.Fields("Montant").Value
                MicrosoftFlexGrid.TextMatrix(Compteur_Ligne, 4) = RecordsetChequesFiltrer.Fields("Order").Value
                RecordsetChequesFiltrer.MoveNext()
            Loop

        End If

        ' The recordset is closed before returning, so callers cannot read it afterwards.
        RecordsetChequesFiltrer.Close()

    End Sub
    ''' <summary>
    ''' Cette Sous Routine Permet d'afficher un Cheque Selon Selection de L'utilisateur:
    ''' </summary>
    ''' <param name="Identification">Identifiant de type_String Obligatoire C'est la clef primaire dans la Table Cheques:</param>
    ''' <param name="MicrosoftFlexGrid">Obligatoire c'est le Controler de Type AxMSFlexGrid qui va Recevoir l'affichage:</param>
    Public Sub Afficher_Detail_Cheque_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGrid)
        Dim Compteur_Ligne As Integer

        Ouvrir_Cheque(Identification)

        ' With no match, the value column of the five-row property grid is cleared. The grid needs
        ' at least five rows, as Redimonsionner_Grid_Proprieter_Tableau_Cheques sets.
        If RecordsetUnCheque.EOF Then

            MicrosoftFlexGrid.TextMatrix(0, 1) = ""
            MicrosoftFlexGrid.TextMatrix(1, 1) = ""
            MicrosoftFlexGrid.TextMatrix(2, 1) = ""
            MicrosoftFlexGrid.TextMatrix(3, 1) = ""
            MicrosoftFlexGrid.TextMatrix(4, 1) = ""

        Else

            Do While Not RecordsetUnCheque.EOF

                Compteur_Ligne += 1
                If MicrosoftFlexGrid.Rows < Compteur_Ligne + 1 Then MicrosoftFlexGrid.Rows = Compteur_Ligne + 1
                MicrosoftFlexGrid.TextMatrix(0, 1) = RecordsetUnCheque.Fields("Identification").Value
                MicrosoftFlexGrid.TextMatrix(1, 1) = RecordsetUnCheque.Fields("ID_Journee").Value
                MicrosoftFlexGrid.TextMatrix(2, 1) = RecordsetUnCheque.Fields("Numero").Value
                MicrosoftFlexGrid.TextMatrix(3, 1) = RecordsetUnCheque.Fields("Montant").Value
                MicrosoftFlexGrid.TextMatrix(4, 1) = RecordsetUnCheque.Fields("Order").Value
                RecordsetUnCheque.MoveNext()
            Loop
        End If
        RecordsetUnCheque.Close()
    End Sub
    ''' <summary>
    ''' Dimonsionner_Grid_Pour_Tableau_Cheques
    ''' </summary>
    ''' <param name="MicrosoftFlexGrid">Sous Routine permet de Redimonsionner le  MicrosoftFlexGrid  Afin d'afficher la Table Cheques:</param>
    Public Sub Redimonsionner_Grid_Pour_Tableau_Cheques(ByVal MicrosoftFlexGrid As AxMSFlexGrid)

        MicrosoftFlexGrid.Cols = 5

        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"

        MicrosoftFlexGrid.TextMatrix(0, 1) = "ID_Journee:"
        MicrosoftFlexGrid.TextMatrix(0, 2) = "Numero:"

        MicrosoftFlexGrid.TextMatrix(0, 3) = "Montant:"

        MicrosoftFlexGrid.TextMatrix(0, 4) = "Order:"

        ' Each of the five columns gets 20 percent of Width scaled by 14.3, so a Width of 500
        ' gives 1430 per column.
        MicrosoftFlexGrid.ColWidth(0) = CInt(((MicrosoftFlexGrid.Width * 20 / 100) * 14.3))
        MicrosoftFlexGrid.ColWidth(1) = CInt(((MicrosoftFlexGrid.Width * 20 / 100) * 14.3))
        MicrosoftFlexGrid.ColWidth(2) = CInt(((MicrosoftFlexGrid.Width * 20 / 100) * 14.3))
        MicrosoftFlexGrid.ColWidth(3) = CInt(((MicrosoftFlexGrid.Width * 20 / 100) * 14.3))
        MicrosoftFlexGrid.ColWidth(4) = CInt(((MicrosoftFlexGrid.Width * 20 / 100) * 14.3))

    End Sub
    ''' <summary>
    ''' Cette Sous Routine Remplace tous les Identifications Des Cheques  Par  leur Identificateur
    ''' </summary>
    ''' <param name="MicrosoftFlexGrid">Obligatoire c'est le Controler de Type AxMSFlexGrid qui va Recevoir l'affichage:</param>
    ''' <param name="IndexColone">Obligatoire IndexColone De Type_Integer Selon Index Grid:</param>
    Public Sub Replace_Identificateur_Cheque_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGrid, ByVal IndexColone As Integer)
        Dim boolIdentifiant_idJournee As Boolean
        Dim I_Index As Integer
        Dim boolForArret As Boolean
        boolIdentifiant_idJournee = True

        If MicrosoftFlexGrid.Rows <= 1 Then Exit Sub

        IF_Change_identifiant_Cheque:
        Do

            ' The index is raised before use, so row 0, the header, is never read. The loop ends
            ' after row Rows - 1.
            I_Index += 1

            ' Charger_Un_Cheque overwrites ChequeCharger on each hit. The case compares its result
            ' with boolIdentifiant_idJournee, which stays True, so a found key is replaced by its
            ' ID_Journee and an unknown key is left as it is.
            Select Case Charger_Un_Cheque(MicrosoftFlexGrid.TextMatrix(I_Index, IndexColone))
                Case False
                    boolForArret = False
                Case boolIdentifiant_idJournee
                    MicrosoftFlexGrid.TextMatrix(I_Index, IndexColone) = CStr(ChequeCharger.ID_Journee)
            End Select

            Select Case I_Index
                Case Is >= MicrosoftFlexGrid.Rows - 1
                    boolForArret = True
                Case Else
                    boolForArret = False
            End Select

        Loop Until boolForArret = True

    End Sub
    ''' <summary>
    ''' Addapter Grid Pour La Presentation de Chaque Propriete de Cheques
    ''' </summary>
    ''' <param name="MicrosoftFlexGrid">MicrosoftFlexGrid servira a Afficher:</param>
    Public Sub Redimonsionner_Grid_Proprieter_Tableau_Cheques(ByVal MicrosoftFlexGrid As AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 5

        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(1, 0) = "ID_Journee:"
        MicrosoftFlexGrid.TextMatrix(2, 0) = "Numero:"
        MicrosoftFlexGrid.TextMatrix(3, 0) = "Montant:"
        MicrosoftFlexGrid.TextMatrix(4, 0) = "Order:"


        ' The label column takes 20 percent and the value column 80 percent. A Width of 400 gives
        ' 1168 and 4672.
        MicrosoftFlexGrid.ColWidth(0) = CInt(((MicrosoftFlexGrid.Width * (0.2)) * 14.6))
        MicrosoftFlexGrid.ColWidth(1) = CInt(((MicrosoftFlexGrid.Width * (0.8)) * 14.6))

    End Sub
    ''' <summary>
    ''' 1/- Cette Sous Routine Recevera deux Listes identificateurs, Champs as Combobox et un String
    ''' 2/- De Type String Requette RecordsetChequesFiltrer Pour Supprimer tous les Elements De ces Lists
    ''' 3/- Filtrer les Ajouter Selon les Resultats de Recordset
    ''' </summary>
    ''' <param name="RequetteFilter">Le dernier Parametre est de type_String qui designe la Raqure du Recordset Ex:
    ''' "Select * From Cheques Where numero Like 'numero%' OR Montant Like 'Montant%'";
    ''' </param>
    Public Sub Filtere_TABLEAU_Cheques_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As ComboBox, ByVal ListeZoneTexteChamps As ComboBox, ByVal RequetteFilter As String)
        Dim boolForArret As Boolean
        Dim Index_Remove As Integer

        ' Both lists must hold the same number of items, since each index is removed from both.
        ' Removing from the last index down keeps every remaining index valid.
        If Not ListeZoneTexteID_Champs.Items.Count = 0 Then
            Index_Remove = 0
            Index_Remove = (ListeZoneTexteID_Champs.Items.Count - 1)

            Do
                ListeZoneTexteID_Champs.Items.RemoveAt(Index_Remove)
                ListeZoneTexteChamps.Items.RemoveAt(Index_Remove)
                Index_Remove -= 1

                Select Case Index_Remove
                    Case Is < 0
                        boolForArret = True
                    Case Else
                        boolForArret = False
                End Select

            Loop Until boolForArret = True

        End If

        Ouvrir_Tableau_Cheques_Filtrer(RequetteFilter)

        If RecordsetChequesFiltrer.EOF Then

        Else

            Dim Compteur_Add_Items_To_ListBox As Integer

            Do While Not RecordsetChequesFiltrer.EOF

                Compteur_Add_Items_To_ListBox += 1

                ' One item goes into each list per row, so the same index in both lists refers to
                ' the same cheque. Synchroniser_Listes_Zone_de_Texte_Cheques depends on this
                ' pairing.
                ListeZoneTexteID_Champs.Items.Add(RecordsetChequesFiltrer.Fields("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetChequesFiltrer.Fields("Montant").Value)

                RecordsetChequesFiltrer.MoveNext()

            Loop
        End If

        RecordsetChequesFiltrer.Close()
    End Sub
    ''' <summary>
    ''' Cette Sous Routine Permet d'efface les Etiquetes
    ''' </summary>
    ''' <param name="FenetreSelectionner">Type_Object de la Fenetre Selectionner_Cheques</param>
    Public Sub Initialisation_Un_Cheque_Selectionner(ByVal FenetreSelectionner As Object)
        ' The window is late-bound, so a missing control name fails only at run time. In these
        ' windows EtiquetteID_Montant holds the Identification.
        FenetreSelectionner.EtiquetteID_Montant.Text = ""
        FenetreSelectionner.EtiquetteID_Journee.Text = ""
        FenetreSelectionner.EtiquetteNumero.Text = ""
        FenetreSelectionner.EtiquetteMontant.Text = ""
        FenetreSelectionner.EtiquetteOrder.Text = ""
    End Sub
    ''' <summary>
    ''' Cette Sous Routine va Proposer Une Charger Un Cheque:
    ''' </summary>
    ''' <param name="Fenetre">Fenetre de Type_Object Qui Se Rapporte Aux Etiquetes</param>
    ''' <param name="Texte">Texte de Type_String Qui A Partir de Lequelle va Filtrer La Recherg</param>
    Public Sub Proposer_Un_Cheque_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)
        If Not Rechercher_Le_Cheque_Court(Texte) Then
            ' No matching amount shows the empty key "00000" and leaves the other controls
            ' untouched.
            Fenetre.EtiquetteID_Montant.Text = "00000"
        Else
            ' Format with "00000" turns the stored number back into the five-digit key written by
            ' Ajouter_Un_Cheque, so 7 becomes "00007" and the lookup can match it.
            Charger_Un_Cheque(Format(MontantChequeCourt, "00000"))

            Fenetre.EtiquetteID_Montant.Text = ChequeCharger.Identification
            Fenetre.EtiquetteID_Journee.Text = ChequeCharger.ID_Journee
            Fenetre.EtiquetteNumero.Text = ChequeCharger.Numero
            Fenetre.ZoneTexteMontant.Text = ChequeCharger.Montant
            Fenetre.EtiquetteOrder.Text = ChequeCharger.Order

            ' The typed prefix stays unselected and the rest of the suggested amount is selected,
            ' so the next keystroke replaces the suggestion. Typing "12" with amount "1250" gives
            ' start 2 and length 2, which selects "50".
            Fenetre.ZoneTexteMontant.SelectionStart = Len(Texte)
            Fenetre.ZoneTexteMontant.SelectionLength = Len(Fenetre.ZoneTexteMontant.Text) - Len(Texte)

        End If
    End Sub
    ''' <summary>
    ''' Synchroniser_Listes_Zone_de_Texte_Cheques S'assure que les deux Listes de Zone de Texte Sont synchronisee:
    ''' </summary>
    ''' <param name="ListeZoneTexteIDentificateur">Type_Controler As Combobox: </param>
    ''' <param name="ListeZoneTexteChamp">Type_Controler As Combobox: ListeZoneTexteMontant:</param>
    ''' <param name="EtiquetteIdentification">Type_Controler As Label: </param>
    ''' <param name="EtiquetteChamp">Type_Controler As Label: EtiquetteMontant</param>
    Public Sub Synchroniser_Listes_Zone_de_Texte_Cheques(ByVal ListeZoneTexteIDentificateur As ComboBox, ByVal ListeZoneTexteChamp As ComboBox, ByVal EtiquetteIdentification As Label, ByVal EtiquetteChamp As Label)
        ' The Montant list drives the selection. When nothing is selected the index is -1, both
        ' SelectedItem values are Nothing, and CStr turns them into "".
        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = CStr(ListeZoneTexteIDentificateur.SelectedItem)
        EtiquetteChamp.Text = CStr(ListeZoneTexteChamp.SelectedItem)
    End Sub
    ''' <summary>
    ''' Ajouter un Cheque
    ''' </summary>
    ''' <param name="Le_Cheque">Les_Clauments_Du_Cheque Doivent etre Obligatt envoyer:</param>
    ''' <returns>Retourne un Boolean</returns>
    Public Function Ajouter_Un_Cheque(ByVal Le_Cheque As Cheque) As Boolean
        Dim Numero_Identifiant As Long

        Ouvrir_Tableau_Cheques()

        Select Case RecordsetCheques.EOF
            Case True

                Numero_Identifiant = 1

            Case False

                RecordsetCheques.MoveLast()
                ' MoveLast before RecordCount makes the client-side cursor report the full row
                ' count. The new key is that count plus one, so 41 rows give 42.
                Numero_Identifiant = RecordsetCheques.RecordCount + 1

        End Select

        ' Keys are padded with zeros to five digits, so 42 becomes "00042". From 100000 on, the
        ' key has more digits.
        Le_Cheque.Identification = Format(Numero_Identifiant, "00000")

        RecordsetCheques.AddNew()

        RecordsetCheques.Fields("Identification").Value = Le_Cheque.Identification
        RecordsetCheques.Fields("ID_Journee").Value = Le_Cheque.ID_Journee
        RecordsetCheques.Fields("Numero").Value = Le_Cheque.Numero
        RecordsetCheques.Fields("Montant").Value = Le_Cheque.Montant
        RecordsetCheques.Fields("Order").Value = Le_Cheque.Order

        RecordsetCheques.Update()
        RecordsetCheques.Close()

        ' Update failures surface as exceptions, so a call that completes always returns True.
        Ajouter_Un_Cheque = True
    End Function
    ''' <summary>
    ''' Modifier un Cheque
    ''' </summary>
    ''' <param name="Le_Cheque">Les_Clauments_Du_Cheque Doivent etre Envoyer:</param>
    ''' <returns>Retourne un Boolean</returns>
    Public Function Modifier_Un_Cheque(ByVal Le_Cheque As Cheque) As Boolean
        Ouvrir_Cheque(Le_Cheque.Identification)

        If RecordsetUnCheque.EOF Then

            Modifier_Un_Cheque = False
        Else

            ' Identification is written back unchanged because it is also the lookup key.
            RecordsetUnCheque.Fields("Identification").Value = Le_Cheque.Identification
            RecordsetUnCheque.Fields("ID_Journee").Value = Le_Cheque.ID_Journee
            RecordsetUnCheque.Fields("Numero").Value = Le_Cheque.Numero
            RecordsetUnCheque.Fields("Montant").Value = Le_Cheque.Montant
            RecordsetUnCheque.Fields("Order").Value = Le_Cheque.Order

            ' Only the first row matched by Ouvrir_Cheque is updated.
            RecordsetUnCheque.Update()

            Modifier_Un_Cheque = True

        End If
        RecordsetUnCheque.Close()
    End Function
    ''' <summary>
    ''' Charger un Cheque
    ''' </summary>
    ''' <param name="Identification">Identification_Est de Type_String</param>
    ''' <returns>Retourne un Boolean</returns>
    Public Function Charger_Un_Cheque(ByVal Identification As String) As Boolean

        Ouvrir_Cheque(Identification)

        If RecordsetUnCheque.EOF Then

            Charger_Un_Cheque = False
        Else

            ' ChequeCharger is shared module state, and a miss leaves the previous cheque in it.
            ChequeCharger.Identification = RecordsetUnCheque.Fields("Identification").Value
            ChequeCharger.ID_Journee = RecordsetUnCheque.Fields("ID_Journee").Value
            ChequeCharger.Numero = RecordsetUnCheque.Fields("Numero").Value
            ChequeCharger.Montant = RecordsetUnCheque.Fields("Montant").Value
            ChequeCharger.Order = RecordsetUnCheque.Fields("Order").Value

            Charger_Un_Cheque = True

        End If
        RecordsetUnCheque.Close()
    End Function
    ''' <summary>
    ''' Charger un cheque a modifier:
    ''' </summary>
    ''' <param name="Identification">Identification_Est de Type_String</param>
    ''' <param name="FenetreAjouterModifier">FenetreAjouterModifier____Cheque__ c'est le Nom du Form a Charger les Elements:</param>
    ''' <returns>Retourne un Boolean</returns>
    Public Function Charger_Un_Cheque_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        Ouvrir_Cheque(Identification)
        If RecordsetUnCheque.EOF Then

            ' A miss shows the placeholder key "00000" and empties the edit fields. The recordset
            ' is closed on both paths before returning.
            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Journee.Text = ""
            FenetreAjouterModifier.ZoneTexteNumero.Text = ""
            FenetreAjouterModifier.ZoneTexteMontant.Text = ""
            FenetreAjouterModifier.ZoneTexteOrder.Text = ""

            RecordsetUnCheque.Close()
            Charger_Un_Cheque_A_Modifier = False
        Else


            FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUnCheque.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Journee.Text = RecordsetUnCheque.Fields("ID_Journee").Value
            FenetreAjouterModifier.ZoneTexteNumero.Text = RecordsetUnCheque.Fields("Numero").Value
            FenetreAjouterModifier.ZoneTexteMontant.Text = RecordsetUnCheque.Fields("Montant").Value
            FenetreAjouterModifier.ZoneTexteOrder.Text = RecordsetUnCheque.Fields("Order").Value

            RecordsetUnCheque.Close()
            Charger_Un_Cheque_A_Modifier = True
        End If

    End Function
    ''' <summary>
    ''' Charger un cheque a modifier Mixte
    ''' </summary>
    ''' <param name="Identification">Identification_Est de Type_String</param>
    ''' <param name="FenetreAjouterModifier">FenetreAjouterModifier____Cheque__ c'est le Nom du Form a Charger les Elements:</param>
    ''' <returns>Retourne un Boolean</returns>
    Public Function Charger_Un_Cheque_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean
        Ouvrir_Cheque(Identification)
        If RecordsetUnCheque.EOF Then

            FenetreAjouterModifier.EtiquetteID_Montant.Text = "00000"
            FenetreAjouterModifier.EtiquetteID_Journee.Text = ""
            FenetreAjouterModifier.ZoneTexteNumero.Text = ""
            FenetreAjouterModifier.ZoneTexteMontant.Text = ""
            FenetreAjouterModifier.ZoneTexteOrder.Text = ""

            RecordsetUnCheque.Close()
            Charger_Un_Cheque_A_Modifier_Mixte = False
        Else


            FenetreAjouterModifier.EtiquetteID_Montant.Text = RecordsetUnCheque.Fields("Identification").Value
            FenetreAjouterModifier.EtiquetteID_Journee.Text = RecordsetUnCheque.Fields("ID_Journee").Value
            FenetreAjouterModifier.ZoneTexteNumero.Text = RecordsetUnCheque.Fields("Numero").Value
            FenetreAjouterModifier.ZoneTexteMontant.Text = RecordsetUnCheque.Fields("Montant").Value
            FenetreAjouterModifier.ZoneTexteOrder.Text = RecordsetUnCheque.Fields("Order").Value

            RecordsetUnCheque.Close()
            Charger_Un_Cheque_A_Modifier_Mixte = True
        End If

    End Function
    ''' <summary>
    ''' Selection un Cheque Pour Grid_Table_Detaille
    ''' </summary>
    ''' <param name="Identification">_Selection_Un_Cheque de type_String</param>
    ''' <param name="FenetreSelectionner">_FenetreSelectionner_Cheques de type_String</param>
    ''' <returns>Retourne Boolean</returns>
    Public Function Selection_Un_Cheque(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Ouvrir_Cheque(Identification)
        If RecordsetUnCheque.EOF Then
            ' A miss fills every label with "." rather than leaving the previous cheque shown.
            FenetreSelectionner.EtiquetteID_Montant.Text = "."
            FenetreSelectionner.EtiquetteID_Journee.Text = "."
            FenetreSelectionner.EtiquetteNumero.Text = "."
            FenetreSelectionner.EtiquetteMontant.Text = "."
            FenetreSelectionner.EtiquetteOrder.Text = "."
            Selection_Un_Cheque = False
        Else

            FenetreSelectionner.EtiquetteID_Montant.Text = RecordsetUnCheque.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Journee.Text = RecordsetUnCheque.Fields("ID_Journee").Value
            FenetreSelectionner.EtiquetteNumero.Text = RecordsetUnCheque.Fields("Numero").Value
            FenetreSelectionner.EtiquetteMontant.Text = RecordsetUnCheque.Fields("Montant").Value
            FenetreSelectionner.EtiquetteOrder.Text = RecordsetUnCheque.Fields("Order").Value

            Selection_Un_Cheque = True
        End If
        RecordsetUnCheque.Close()
    End Function
    ''' <summary>
    ''' Selection un Cheque Pour Grid_Table_Mixte
    ''' </summary>
    ''' <param name="Identification">_Selection_Un_Cheque de type_String</param>
    ''' <param name="FenetreSelectionner">_FenetreSelectionner_Cheques de type_String</param>
    ''' <returns>Retourne Boolean</returns>
    Public Function Selection_Un_Cheque_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean
        Ouvrir_Cheque(Identification)
        If RecordsetUnCheque.EOF Then
            FenetreSelectionner.EtiquetteID_Montant.Text = "."
            FenetreSelectionner.EtiquetteID_Journee.Text = "."
            FenetreSelectionner.EtiquetteNumero.Text = "."
            FenetreSelectionner.EtiquetteMontant.Text = "."
            FenetreSelectionner.EtiquetteOrder.Text = "."
            Selection_Un_Cheque_Mixte = False
        Else

            FenetreSelectionner.EtiquetteID_Montant.Text = RecordsetUnCheque.Fields("Identification").Value
            FenetreSelectionner.EtiquetteID_Journee.Text = RecordsetUnCheque.Fields("ID_Journee").Value
            FenetreSelectionner.EtiquetteNumero.Text = RecordsetUnCheque.Fields("Numero").Value
            FenetreSelectionner.EtiquetteMontant.Text = RecordsetUnCheque.Fields("Montant").Value
            FenetreSelectionner.EtiquetteOrder.Text = RecordsetUnCheque.Fields("Order").Value

            Selection_Un_Cheque_Mixte = True
        End If
        RecordsetUnCheque.Close()
    End Function
    Public Function Rechercher_Le_Cheque_Court(ByVal TexteaChercher As String) As Boolean
        Dim RequetteFilter As String
        ' Quotes in the typed text are doubled so they stay inside the literal, and the trailing %
        ' makes this a prefix match on Montant.
        RequetteFilter = "Select * From Cheques Where Montant Like '" & Replace(TexteaChercher, "'", "''") & "%'"
        Ouvrir_Tableau_Cheques_Filtrer(RequetteFilter)
        Dim TexteModifier As String
        Dim GestionLen As Integer
        Dim Len_Compare_If_Change As Integer

        If RecordsetChequesFiltrer.EOF Then

            Rechercher_Le_Cheque_Court = False
        Else

            TexteModifier = ""

            ' The loop keeps the Identification of the first row whose Montant has the smallest
            ' Len. A later row of equal length never replaces it. For Montant values read as text
            ' "1250", "12" and "120", the row with "12" is kept.
            Do While Not RecordsetChequesFiltrer.EOF

                GestionLen = Len(RecordsetChequesFiltrer.Fields("Montant").Value)

                ' Len_Compare_If_Change starts at 0, so the first row always sets the best length
                ' and key before any comparison.
                Select Case Len_Compare_If_Change
                    Case Is <= 0
                        Len_Compare_If_Change = GestionLen
                        TexteModifier = RecordsetChequesFiltrer.Fields("Identification").Value
                End Select
                Select Case GestionLen
                    Case Len_Compare_If_Change

                    Case Is < Len_Compare_If_Change
                        TexteModifier = RecordsetChequesFiltrer.Fields("Identification").Value
                        Len_Compare_If_Change = Len(RecordsetChequesFiltrer.Fields("Montant").Value)

                    Case Is > Len_Compare_If_Change

                End Select

                RecordsetChequesFiltrer.MoveNext()

            Loop

            ' The Identification of the chosen row, not its amount, is stored here as a number, so
            ' "00007" becomes 7; Proposer_Un_Cheque_Plus_Court formats it back into a key.
            MontantChequeCourt = CDbl(TexteModifier)

            Rechercher_Le_Cheque_Court = True
        End If

        RecordsetChequesFiltrer.Close()
    End Function
End Module
