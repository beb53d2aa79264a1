Imports Microsoft.VisualBasic
Module Operations_Sur_Tableau_Ministers
    Structure Minister
        Dim Identification As String
        Dim Minister As String
    End Structure

    ''' <summary>
    ''' Filled by Charger_Un_Minister. NominationMinisterCourt holds the Identification found by
    ''' Rechercher_Le_Minister_Court, not a name.
    ''' </summary>
    Public MinisterCharger As Minister
    Public NominationMinisterCourt As String

    ''' <summary>
    ''' These recordsets are shared by every procedure in the module, and each open replaces the
    ''' previous object. One procedure must finish with a recordset before another reopens it.
    ''' </summary>
    Public RecordsetMinisters As ADODB.Recordset
    Public RecordsetMinistersFiltrer As ADODB.Recordset
    Public RecordsetUnMinister As ADODB.Recordset

    ' Procedures de gestion des tableau de données des ministers
    Public Sub Ouvrir_Tableau_Ministers()
        Dim Sql As String

        ' La requette permettant d'ouvrir le tableau des Ministers
        Sql = "Select * From Ministers"

        ' Creation d'une instance d'un objet ADODB.RecordSet
        RecordsetMinisters = New ADODB.Recordset

        ' Parametrer l'objet RecordSet
        With RecordsetMinisters
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            ' A client-side cursor fetches the whole result, which makes RecordCount and MoveLast
            ' usable. ADO serves client-side cursors as static, whatever cursor type is requested.
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

        End With
        ' Finallement, Ouvrir le RecordSet
        RecordsetMinisters.Open(Sql)

    End Sub
    ''' <summary>
    ''' RequetteFilter is run as the whole SQL statement, so it must return the Identification and
    ''' Minister columns that callers read. Any values inside it must already be quoted by the
    ''' caller.
    ''' </summary>
    Public Sub Ouvrir_Tableau_Ministers_Filtrer(ByVal RequetteFilter As String)


        ' Creation d'une instance d'un objet ADODB.RecordSet
        RecordsetMinistersFiltrer = New ADODB.Recordset

        ' Parametrer l'objet RecordSet
        With RecordsetMinistersFiltrer
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

        End With
        ' Finallement, Ouvrir le RecordSet
        RecordsetMinistersFiltrer.Open(RequetteFilter)

    End Sub

    Public Sub Ouvrir_Minister(ByVal Identification As String)
        Dim Sql As String

        ' La requette permettant d'ouvrir le tableau des Ministers
        Sql = "Select * From Ministers WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"

        ' Creation d'une instance d'un objet ADODB.RecordSet
        RecordsetUnMinister = New ADODB.Recordset

        ' Parametrer l'objet RecordSet
        With RecordsetUnMinister
            .ActiveConnection = ChaineDeConnexion
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            .LockType = ADODB.LockTypeEnum.adLockOptimistic
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

        End With
        ' Finallement, Ouvrir le RecordSet
        RecordsetUnMinister.Open(Sql)

    End Sub

    Public Sub Afficher_Tableau_Ministers_Filtrer(ByVal RequetteFilter As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim NombreLignes As Integer

        ' Ouvrir tableau minister
        Ouvrir_Tableau_Ministers_Filtrer(RequetteFilter)

        ' With no match, only the header row is kept.
        If RecordsetMinistersFiltrer.EOF = True Then
            MicrosoftFlexGrid.Rows = 1
            RecordsetMinistersFiltrer.Close()
            Exit Sub
        End If

        ' Remplir le tableau minister
        While RecordsetMinistersFiltrer.EOF = False
            NombreLignes = NombreLignes + 1
            ' Row 0 holds the headers, so record n goes to row n and the grid ends with n + 1
            ' rows.
            MicrosoftFlexGrid.Rows = NombreLignes + 1
            MicrosoftFlexGrid.TextMatrix(NombreLignes, 0) = RecordsetMinistersFiltrer.Fields("Identification").Value
            MicrosoftFlexGrid.TextMatrix(NombreLignes, 1) = RecordsetMinistersFiltrer.Fields("Minister").Value
            RecordsetMinistersFiltrer.MoveNext()
        End While
        ' Fermer le tableau ayant une ligne vide
        RecordsetMinistersFiltrer.Close()
    End Sub


    Public Sub Afficher_Detail_Minister_Sur_Grid(ByVal Identification As String, ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim NombreLignes As Integer

        ' Ouvrir tableau minister
        Ouvrir_Minister(Identification)

        If RecordsetUnMinister.EOF = True Then
            MicrosoftFlexGrid.TextMatrix(0, 1) = ""
            MicrosoftFlexGrid.TextMatrix(1, 1) = ""

            RecordsetUnMinister.Close()
            Exit Sub
        End If

        ' Remplir le tableau minister
        While RecordsetUnMinister.EOF = False
            NombreLignes = NombreLignes + 1
            MicrosoftFlexGrid.Rows = NombreLignes + 1
            ' Every match writes the same two cells, so with several matches the last one is
            ' shown.
            MicrosoftFlexGrid.TextMatrix(0, 1) = RecordsetUnMinister.Fields("Identification").Value
            MicrosoftFlexGrid.TextMatrix(1, 1) = RecordsetUnMinister.Fields("Minister").Value

            RecordsetUnMinister.MoveNext()
        End While
        ' Fermer le tableau ayant une ligne vide
        RecordsetUnMinister.Close()
    End Sub


    Public Sub Redimonsionner_Grid_Pour_Tableau_Ministers(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(0, 1) = "Minister:"
        ' Each column gets half the width times 14.3, so a width of 400 gives 2860 per column.
        MicrosoftFlexGrid.ColWidth(0) = MicrosoftFlexGrid.Width * 50 / 100 * 14.3
        MicrosoftFlexGrid.ColWidth(1) = MicrosoftFlexGrid.Width * 50 / 100 * 14.3

    End Sub


    ''' <summary>
    ''' From row 1 down to the last row, replaces each Identification in column IndexColone with
    ''' that minister's name. Rows with no matching minister stay as they are. The grid needs at
    ''' least one data row, because row 1 is read before the row count is checked.
    ''' </summary>
    Public Sub Replace_Identificateur_Minister_Sur_Grid(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, ByVal IndexColone As Integer)
        Dim IndexLigne As Integer
        Dim Test As Boolean

        Do

            IndexLigne = IndexLigne + 1
            ' si la procedure charger_un_minister retourne faux,
            Select Case Charger_Un_Minister(MicrosoftFlexGrid.TextMatrix(IndexLigne, IndexColone))
                Case False
                    Test = False
                Case True
                    MicrosoftFlexGrid.TextMatrix(IndexLigne, IndexColone) = MinisterCharger.Minister
            End Select

            Select Case IndexLigne
                Case MicrosoftFlexGrid.Rows - 1
                    Test = True
                Case Else
                    Test = False
            End Select


        Loop Until Test = True
    End Sub


    ''' <summary>
    ''' Two-row layout with labels in column 0 and values in column 1, as filled by
    ''' Afficher_Detail_Minister_Sur_Grid.
    ''' </summary>
    Public Sub Redimonsionner_Grid_Proprieter_Tableau_Ministers(ByVal MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)

        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 2

        MicrosoftFlexGrid.TextMatrix(0, 0) = "Identification:"
        MicrosoftFlexGrid.TextMatrix(1, 0) = "Minister:"

        ' The columns split the width 20/80 before scaling by 14.6, so a width of 500 gives 1460
        ' and 5840.
        MicrosoftFlexGrid.ColWidth(0) = MicrosoftFlexGrid.Width * 20 / 100 * 14.6
        MicrosoftFlexGrid.ColWidth(1) = MicrosoftFlexGrid.Width * 80 / 100 * 14.6

    End Sub

    ''' <summary>
    ''' The two combo boxes are parallel lists: item i of the ID list and item i of the name list
    ''' come from the same row. Clearing both at the same index requires the name list to hold at
    ''' least as many items as the ID list.
    ''' </summary>
    Public Sub Filtere_TABLEAU_Ministers_Sur_Liste_Zone_Texte(ByVal ListeZoneTexteID_Champs As ComboBox, ByVal ListeZoneTexteChamps As ComboBox, ByVal RequetteFilter As String)
        Dim IndexLigneSelectionner As Integer

        ' Si le listebox a des elements, on vide le listebox. A partir du dernier element
        If ListeZoneTexteID_Champs.Items.Count <> 0 Then
            IndexLigneSelectionner = 0
            For IndexLigneSelectionner = ListeZoneTexteID_Champs.Items.Count - 1 To 0 Step -1
                ListeZoneTexteID_Champs.Items.RemoveAt(IndexLigneSelectionner)
                ListeZoneTexteChamps.Items.RemoveAt(IndexLigneSelectionner)
            Next IndexLigneSelectionner
        End If
        ' Ouvrir tableau minister
        Ouvrir_Tableau_Ministers_Filtrer(RequetteFilter)

        If RecordsetMinistersFiltrer.EOF = False Then

            ' Remplir la liste Zone Texte
            While RecordsetMinistersFiltrer.EOF = False
                IndexLigneSelectionner = IndexLigneSelectionner + 1

                ListeZoneTexteID_Champs.Items.Add(RecordsetMinistersFiltrer.Fields("Identification").Value)
                ListeZoneTexteChamps.Items.Add(RecordsetMinistersFiltrer.Fields("Minister").Value)

                RecordsetMinistersFiltrer.MoveNext()
            End While
        End If
        ' Fermer le tableau ayant une ligne vide
        RecordsetMinistersFiltrer.Close()
    End Sub

    Public Sub Initialisation_Un_Minister_Selectionner(ByVal FenetreSelectionner As Object)
        FenetreSelectionner.EtiquetteID_Nomination.Text = ""
        FenetreSelectionner.EtiquetteMinister.Text = ""

    End Sub

    ''' <summary>
    ''' Autocompletes the name box. On a match the labels show the shortest matching minister, and
    ''' the untyped tail of the box is selected so the next keystrokes replace it. With "Fin" typed
    ''' and "Finances" in the box, the selection starts at 3 and covers 5 characters.
    ''' </summary>
    Public Sub Proposer_Un_Minister_Plus_Court(ByVal Fenetre As Object, ByVal Texte As String)
        ' Tant qu'il existe une Nomination contenant les chaine de caracteres ci-dessous
        If Rechercher_Le_Minister_Court(Texte) = False Then
            ' "00000" in the label marks that no minister starts with the typed text.
            Fenetre.EtiquetteID_Nomination.Text = "00000"

        Else
            ' MinisterCharger is filled only when this load succeeds; otherwise it keeps its
            ' previous contents.
            Charger_Un_Minister(NominationMinisterCourt)

            ' Ecrire le Nom de la nouvelle nomination ainsi que son Identification du nouveau minister dans les champs 
            Fenetre.EtiquetteID_Nomination.Text = MinisterCharger.Identification
            Fenetre.EtiquetteMinister.Text = MinisterCharger.Minister

            ' Dans la zone de text, positioner le curseur vers la .longeur du Texte + 1
            Fenetre.ZoneTexteNomination.SelectionStart = Len(Texte)
            ' Dans la zone de text, definir la longeur apres le curseur comme la difference entre la longeur totale et la longeur du pefixe
            Fenetre.ZoneTexteNomination.SelectionLength = Len(Fenetre.ZoneTexteNomination.Text) - Len(Texte)

        End If
    End Sub

    Public Sub Synchroniser_Listes_Zone_de_Texte_Ministers(ByVal ListeZoneTexteIDentificateur As System.Windows.Forms.ComboBox, ByVal ListeZoneTexteChamp As System.Windows.Forms.ComboBox, ByVal EtiquetteIdentification As System.Windows.Forms.Label, ByVal EtiquetteChamp As System.Windows.Forms.Label)
        ' This relies on the parallel order built by
        ' Filtere_TABLEAU_Ministers_Sur_Liste_Zone_Texte: the ID list follows whatever index the
        ' name list has.
        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem
    End Sub

    ''' <summary>
    ''' Le_Minister is a structure passed ByVal, so the Identification set here stays in the local
    ''' copy and the caller does not see it. The result is True whenever Update completes; ADO
    ''' errors come back as exceptions.
    ''' </summary>
    Public Function Ajouter_Un_Minister(ByVal Le_Minister As Minister) As Boolean
        Dim Input As Long

        Ouvrir_Tableau_Ministers()

        If RecordsetMinisters.EOF = False Then
            ' Moving to the last row makes sure RecordCount counts every row before it is used to
            ' build the next Identification.
            RecordsetMinisters.MoveLast()
            Input = RecordsetMinisters.RecordCount + 1

        ElseIf RecordsetMinisters.EOF = True Then
            Input = 1

        End If

        ' The new Identification is the row count plus one, zero-padded to five digits: with 41
        ' rows it becomes "00042", and with an empty table it becomes "00001".
        Le_Minister.Identification = Format(Input, "00000")

        ' Ajouter un nouveau minister. L'information sera enregistree dans la table.
        RecordsetMinisters.AddNew()

        ' Enregistrer l'information dans le champs Minister
        RecordsetMinisters.Fields("Identification").Value = Le_Minister.Identification
        RecordsetMinisters.Fields("Minister").Value = Le_Minister.Minister

        ' Faire la mise a jour du tableau
        RecordsetMinisters.Update()

        ' Fermer le Tableau
        RecordsetMinisters.Close()


        Ajouter_Un_Minister = True

    End Function

    ''' <summary>
    ''' Finds the row by its Identification and rewrites both fields. Returns False and writes
    ''' nothing when no row matches.
    ''' </summary>
    Public Function Modifier_Un_Minister(ByVal Le_Minister As Minister) As Boolean

        Ouvrir_Minister(Le_Minister.Identification)

        If RecordsetUnMinister.EOF = True Then
            Modifier_Un_Minister = False
        Else
            ' Enregistrer les modifications
            RecordsetUnMinister.Fields("Identification").Value = Le_Minister.Identification
            RecordsetUnMinister.Fields("Minister").Value = Le_Minister.Minister

            ' Faire la mise a jour du tableau
            RecordsetUnMinister.Update()

            Modifier_Un_Minister = True
        End If

        ' Fermer le Tableau
        RecordsetUnMinister.Close()
    End Function


    ''' <summary>
    ''' MinisterCharger changes only when this returns True; on False it keeps the last loaded
    ''' minister.
    ''' </summary>
    Public Function Charger_Un_Minister(ByVal Identification As String) As Boolean

        ' Ouvrir Le tableau Minister
        Ouvrir_Minister(Identification)

        If RecordsetUnMinister.EOF = True Then
            Charger_Un_Minister = False
        Else

            ' Charger l'information
            MinisterCharger.Identification = RecordsetUnMinister.Fields("Identification").Value
            MinisterCharger.Minister = RecordsetUnMinister.Fields("Minister").Value

            Charger_Un_Minister = True
        End If

        ' Fermer le Tableau
        RecordsetUnMinister.Close()
    End Function

    ''' <summary>
    ''' The form is late-bound and must expose EtiquetteIdentification and ZoneTexteMinister. The
    ''' Mixte variant differs only in writing the Identification to EtiquetteID_Nomination.
    ''' </summary>
    Public Function Charger_Un_Minister_A_Modifier(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean

        ' Ouvrir Le tableau Minister
        Ouvrir_Minister(Identification)

        If RecordsetUnMinister.EOF = True Then

            ' Charger les informations
            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000"

            ' Impossible de charger le Minister. Il faut sortir !
            FenetreAjouterModifier.ZoneTexteMinister.Text = ""

            ' Fermer le Tableau
            RecordsetUnMinister.Close()
            Charger_Un_Minister_A_Modifier = False
        Else

            ' Charger les informations
            FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUnMinister.Fields("Identification").Value

            ' voir si ca repond vite
            FenetreAjouterModifier.ZoneTexteMinister.Text = RecordsetUnMinister.Fields("Minister").Value

            ' Fermer le Tableau
            RecordsetUnMinister.Close()

            Charger_Un_Minister_A_Modifier = True
        End If


    End Function
    Public Function Charger_Un_Minister_A_Modifier_Mixte(ByVal Identification As String, ByVal FenetreAjouterModifier As Object) As Boolean

        ' Ouvrir Le tableau Minister
        Ouvrir_Minister(Identification)

        If RecordsetUnMinister.EOF = True Then

            ' Charger les informations
            FenetreAjouterModifier.EtiquetteID_Nomination.Text = "00000"

            ' Impossible de charger le Minister. Il faut sortir !
            FenetreAjouterModifier.ZoneTexteMinister.Text = ""

            ' Fermer le Tableau
            RecordsetUnMinister.Close()
            Charger_Un_Minister_A_Modifier_Mixte = False
        Else

            ' Charger les informations
            FenetreAjouterModifier.EtiquetteID_Nomination.Text = RecordsetUnMinister.Fields("Identification").Value

            ' voir si ca repond vite
            FenetreAjouterModifier.ZoneTexteMinister.Text = RecordsetUnMinister.Fields("Minister").Value

            ' Fermer le Tableau
            RecordsetUnMinister.Close()

            Charger_Un_Minister_A_Modifier_Mixte = True
        End If


    End Function

    ''' <summary>
    ''' On a miss, EtiquetteID_Nomination and EtiquetteMinister both show "." while on a hit the
    ''' Identification goes to EtiquetteIdentification. The form must therefore expose all three
    ''' labels.
    ''' </summary>
    Public Function Selection_Un_Minister(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean

        ' Ouvrir Le tableau Minister
        Ouvrir_Minister(Identification)

        If RecordsetUnMinister.EOF = True Then

            ' Impossible de charger le Minister. Il faut sortir !
            FenetreSelectionner.EtiquetteID_Nomination.Text = "."
            FenetreSelectionner.EtiquetteMinister.Text = "."

            Selection_Un_Minister = False

        Else

            ' Charger les informations
            FenetreSelectionner.EtiquetteIdentification.Text = RecordsetUnMinister.Fields("Identification").Value

            ' voir si ca repond vite
            FenetreSelectionner.EtiquetteMinister.Text = RecordsetUnMinister.Fields("Minister").Value

            Selection_Un_Minister = True

        End If

        ' Fermer le Tableau
        RecordsetUnMinister.Close()
    End Function

    ''' <summary>
    ''' On a miss the ID label shows "." and the name label is cleared.
    ''' </summary>
    Public Function Selection_Un_Minister_Mixte(ByVal Identification As String, ByVal FenetreSelectionner As Object) As Boolean

        ' Ouvrir Le tableau Minister
        Ouvrir_Minister(Identification)

        If RecordsetUnMinister.EOF = True Then

            ' Impossible de charger le Minister. Il faut sortir !
            FenetreSelectionner.EtiquetteID_Minister.Text = "."
            FenetreSelectionner.EtiquetteMinister.Text = ""

            ' Fermer le Tableau
            RecordsetUnMinister.Close()

            Selection_Un_Minister_Mixte = False

        Else

            ' Charger les informations
            FenetreSelectionner.EtiquetteID_Minister.Text = RecordsetUnMinister.Fields("Identification").Value

            ' voir si ca repond vite
            FenetreSelectionner.EtiquetteMinister.Text = RecordsetUnMinister.Fields("Minister").Value

            ' Fermer le Tableau
            RecordsetUnMinister.Close()

            Selection_Un_Minister_Mixte = True

        End If

    End Function

    ''' <summary>
    ''' Among the rows whose Nomination starts with the typed text, finds the one with the shortest
    ''' Nomination and stores its Identification in NominationMinisterCourt. Returns False when
    ''' nothing matches, and NominationMinisterCourt is then left unchanged.
    ''' </summary>
    Public Function Rechercher_Le_Minister_Court(ByVal TexteaChercher As String) As Boolean
        Dim Requette As String
        Dim IdentificationUnMinister As String
        Dim LongeurMinister As Integer
        Dim LongeurPrefix As Integer
        Dim LongeurMinisterCourt As Integer

        ' Requette.
        Requette = "Select * From Ministers Where Nomination Like '" & Replace(TexteaChercher, "'", "''") & "%'"

        ' Rechercher le mot minister le plus court possible
        Ouvrir_Tableau_Ministers_Filtrer(Requette)

        If RecordsetMinistersFiltrer.EOF = True Then
            Rechercher_Le_Minister_Court = False
        Else
            IdentificationUnMinister = ""

            ' Tant qu'il existe une Nomination contenant les chaine de caracteres ci-dessous
            While RecordsetMinistersFiltrer.EOF = False
                ' Requette. Verifier si l'argument de requette est different de blanc "" et si les premieres lettres saisies correspondent aux premieres lettres de la nomination.
                LongeurMinister = Len(RecordsetMinistersFiltrer.Fields("Nomination").Value)

                ' sur la premieres iteration, ces deux conditions sont vrai car LMC st initialisee a zero
                ' sur la deuxieme iteration, la LMC est initialisee avec la valeur de la longuer de la 1ere nomination
                Select Case LongeurMinisterCourt
                    ' This runs only while no length has been kept yet, so the first row seeds the
                    ' shortest length and its Identification. A zero-length Nomination leaves the
                    ' length at zero, so the next row seeds it again.
                    Case Is <= 0
                        ' recuperation du premier minister
                        LongeurMinisterCourt = LongeurMinister
                        IdentificationUnMinister = RecordsetMinistersFiltrer.Fields("Identification").Value
                    Case Else
                End Select

                Select Case LongeurMinister
                    Case LongeurMinisterCourt
                    ' Only a strictly shorter Nomination replaces the kept one, so on equal
                    ' lengths the earlier row wins: lengths 7, 4, 4 keep the second row.
                    Case Is < LongeurMinisterCourt
                        ' recuperation du premier minister
                        IdentificationUnMinister = RecordsetMinistersFiltrer.Fields("Identification").Value
                        LongeurMinisterCourt = Len(RecordsetMinistersFiltrer.Fields("Nomination").Value)

                    Case Is > LongeurMinisterCourt
                End Select

                ' Chercher la prochaine nomination
                RecordsetMinistersFiltrer.MoveNext()
            End While
            NominationMinisterCourt = IdentificationUnMinister
            Rechercher_Le_Minister_Court = True
        End If
        RecordsetMinistersFiltrer.Close()

    End Function

End Module
