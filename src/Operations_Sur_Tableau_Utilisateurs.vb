Module Operations_Sur_Tableau_Utilisateurs
    Structure Utilisateur
        Dim Identification As String
        Dim Nom As String
        Dim Prenom As String
        Dim MotdePasse As String
    End Structure

    Public UtilisateurCharger As Utilisateur
    Public NomUtilisateurCourt As String

    Public RecordsetUtilisateurs As ADODB.Recordset
    Public RecordsetUtilisateursFiltrer As ADODB.Recordset
    Public RecordsetUnUtilisateur As ADODB.Recordset
    Public Le_UtilisateurConnecter As Utilisateur

    Sub Ouvrir_Tableau_Utilisateurs()
        Dim SqlTableau As String

        SqlTableau = "Select * From Utilisateurs"

        RecordsetUtilisateurs = New ADODB.Recordset

        With RecordsetUtilisateurs
            .ActiveConnection = ChaineDeConnexion 'Connecter la connexion au recordset.
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic 'Recuperer le Type de Curseur.
            .LockType = ADODB.LockTypeEnum.adLockOptimistic 'Recuperer le Type de Lock.
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            .Open(SqlTableau)
        End With
    End Sub

    Sub Ouvrir_Tableau_Utilisateurs_Filtrer(RequetteFilter As String)
        Dim SqlTableau As String

        SqlTableau = RequetteFilter

        RecordsetUtilisateursFiltrer = New ADODB.Recordset

        With RecordsetUtilisateursFiltrer
            .ActiveConnection = ChaineDeConnexion 'Connecter la connexion au recordset.
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic 'Recuperer le Type de Curseur.
            .LockType = ADODB.LockTypeEnum.adLockOptimistic 'Recuperer le Type de Lock.
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            .Open(SqlTableau)
        End With
    End Sub

    Sub Ouvrir_Utilisateur(Identification As String)
        Dim SqlTableau As String

        SqlTableau = "Select * From Utilisateurs WHERE Identification Like '" & Replace(Identification, "'", "''") & "'"

        RecordsetUnUtilisateur = New ADODB.Recordset

        With RecordsetUnUtilisateur
            .ActiveConnection = ChaineDeConnexion 'Connecter la connexion au recordset.
            .CursorType = ADODB.CursorTypeEnum.adOpenDynamic 'Recuperer le Type de Curseur.
            .LockType = ADODB.LockTypeEnum.adLockOptimistic 'Recuperer le Type de Lock.
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            .Open(SqlTableau)
        End With
    End Sub
    Sub Afficher_Tableau_Utilisateurs_Filtrer(RequetteFilter As String, MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim Compteur As Integer
        Ouvrir_Tableau_Utilisateurs_Filtrer(RequetteFilter)

        If RecordsetUtilisateursFiltrer.EOF Then  'Si le recordsetUser est vide.
            MicrosoftFlexGrid.Rows = 1  'Ne rien afficher.
        Else
            With RecordsetUtilisateursFiltrer
                Do Until .EOF  'continuer Tant que l'enregistrement n'est pas vide.
                    Compteur = Compteur + 1  'Augmenter le compteur de 1.
                    MicrosoftFlexGrid.Rows = Compteur + 1  'Augmenter le Nombre de ligne du MSFG User de 1 .
                    MicrosoftFlexGrid.set_TextMatrix(Compteur, 0, .Fields("Identification").Value)  'Mettre Le contenue du Champs "Identification" du recordet User dans le textemartix Ligne compter Colone 0 du grid .
                    MicrosoftFlexGrid.set_TextMatrix(Compteur, 1, .Fields("Nom").Value)  'Mettre Le contenue du Champs "Nom" du recordet User dans le textemartix Ligne compter Colone 1 du grid .
                    MicrosoftFlexGrid.set_TextMatrix(Compteur, 2, .Fields("Prenom").Value)  'Mettre Le contenue du Champs "Prenom" du recordet User dans le textemartix Ligne compter Colone 2 du grid .
                    MicrosoftFlexGrid.set_TextMatrix(Compteur, 3, .Fields("MotdePasse").Value)  'Mettre Le contenue du Champs "MotdePasse" du recordet User dans le textemartix Ligne compter Colone 3 du grid .
                    .MoveNext()
                Loop
            End With
        End If

        RecordsetUtilisateursFiltrer.Close()
    End Sub

    Sub Afficher_Detail_Utilisateur_Sur_Grid(Identification As String, MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        Dim Compteur As Integer
        Ouvrir_Utilisateur(Identification)

        If RecordsetUnUtilisateur.EOF Then  'Si le recordsetUser est vide.
            MicrosoftFlexGrid.set_TextMatrix(0, 1, "") 'Mettre le texteMatrice Ligne 0 Colonne 1 a vide.
            MicrosoftFlexGrid.set_TextMatrix(1, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(2, 1, "")
            MicrosoftFlexGrid.set_TextMatrix(3, 1, "")
        Else
            With RecordsetUnUtilisateur
                Do Until .EOF  'continuer Tant que l'enregistrement n'est pas vide.
                    Compteur = Compteur + 1  'Augmenter le compteur de 1.
                    If MicrosoftFlexGrid.Rows < 4 Then MicrosoftFlexGrid.Rows = 4 'S'assurer que le MSFG User a au moins 4 lignes.
                    MicrosoftFlexGrid.set_TextMatrix(0, 1, .Fields("Identification").Value)  'Mettre Le contenue du Champs "Identification" du recordet User dans le textemartix Ligne 0 Colone 1 du grid .
                    MicrosoftFlexGrid.set_TextMatrix(1, 1, .Fields("Nom").Value)  'Mettre Le contenue du Champs "Nom" du recordet User dans le textemartix Ligne 1 Colone 1 du grid .
                    MicrosoftFlexGrid.set_TextMatrix(2, 1, .Fields("Prenom").Value)  'Mettre Le contenue du Champs "Prenom" du recordet User dans le textemartix Ligne 2 Colone 1 du grid .
                    MicrosoftFlexGrid.set_TextMatrix(3, 1, .Fields("MotdePasse").Value)  'Mettre Le contenue du Champs "MotdePasse" du recordet User dans le textemartix Ligne 3 Colone 1 du grid .
                    .MoveNext()
                Loop
            End With
        End If

        RecordsetUnUtilisateur.Close()
    End Sub

    Sub Redimonsionner_Grid_Pour_Tableau_Utilisateurs(MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 4  'Creer 4 Colone dans Le grid.
        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Id_Etablissement:")  'Mettre Le Text "Id_Etablissement:" dans le textemartix Ligne 0.Colone 0.
        MicrosoftFlexGrid.set_TextMatrix(0, 1, "Nom:")  'Mettre Le Text "Nom:" dans le textemartix Ligne 0.Colone 1.
        MicrosoftFlexGrid.set_TextMatrix(0, 2, "Prenom:")  'Mettre Le Text "Prenom:" dans le textemartix Ligne 0.Colone 2.
        MicrosoftFlexGrid.set_TextMatrix(0, 3, "MotdePasse:")  'Mettre Le Text "MotdePasse:" dans le textemartix Ligne 0.Colone 3.
        MicrosoftFlexGrid.set_ColWidth(0, (MicrosoftFlexGrid.Width * 25) / 100 * 14.3)  'Mettre a "(MicrosoftFlexGrid.Width * 25) / 100 * 14.3" La largeur de Colone 0 .
        MicrosoftFlexGrid.set_ColWidth(1, (MicrosoftFlexGrid.Width * 25) / 100 * 14.3)  'Mettre a "(MicrosoftFlexGrid.Width * 25) / 100 * 14.3" La largeur de Colone 1.
        MicrosoftFlexGrid.set_ColWidth(2, (MicrosoftFlexGrid.Width * 25) / 100 * 14.3)  'Mettre a "(MicrosoftFlexGrid.Width * 25) / 100 * 14.3" La largeur de Colone 2.
        MicrosoftFlexGrid.set_ColWidth(3, (MicrosoftFlexGrid.Width * 25) / 100 * 14.3)  'Mettre a "(MicrosoftFlexGrid.Width * 25) / 100 * 14.3" La largeur de Colone 3.
    End Sub

    Sub Replace_Identificateur_Utilisateur_Sur_Grid(MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid, IndexColone As Integer)
        Dim Compteur As Integer
        Dim stop_Condition As Boolean

        Do Until stop_Condition = True Or Compteur >= MicrosoftFlexGrid.Rows - 1
            Compteur = Compteur + 1
            Select Case Charger_Un_Utilisateur(MicrosoftFlexGrid.get_TextMatrix(Compteur, IndexColone))
                Case False
                    stop_Condition = False
                Case True
                    MicrosoftFlexGrid.set_TextMatrix(Compteur, IndexColone, UtilisateurCharger.Nom)
            End Select
            Select Case Compteur
                Case MicrosoftFlexGrid.Rows - 1
                    stop_Condition = True
                Case Else
                    stop_Condition = False
            End Select
        Loop
    End Sub

    Sub Redimonsionner_Grid_Proprieter_Tableau_Utilisateurs(MicrosoftFlexGrid As AxMSFlexGridLib.AxMSFlexGrid)
        MicrosoftFlexGrid.Cols = 2
        MicrosoftFlexGrid.Rows = 4
        MicrosoftFlexGrid.set_TextMatrix(0, 0, "Id_Etablissement:")  'Mettre Le Text "Id_Etablissement:" dans le textemartix Ligne 0.Colone 0.
        MicrosoftFlexGrid.set_TextMatrix(1, 0, "Nom:")  'Mettre Le Text "Nom:" dans le textemartix Ligne 1.Colone 0.
        MicrosoftFlexGrid.set_TextMatrix(2, 0, "Prenom:")  'Mettre Le Text "Prenom:" dans le textemartix Ligne 2.Colone 0.
        MicrosoftFlexGrid.set_TextMatrix(3, 0, "MotdePasse:")  'Mettre Le Text "MotdePasse:" dans le textemartix Ligne 3.Colone 0.
        MicrosoftFlexGrid.set_ColWidth(0, (MicrosoftFlexGrid.Width * 0.2) * 14.6)
        MicrosoftFlexGrid.set_ColWidth(1, (MicrosoftFlexGrid.Width * 0.8) * 14.6)
    End Sub

    Sub Filtere_TABLEAU_Utilisateurs_Sur_Liste_Zone_Texte(ListeZoneTexteID_Champs As ComboBox, ListeZoneTexteChamps As ComboBox, RequetteFilter As String)
        Dim Compteur As Integer

        If ListeZoneTexteID_Champs.Items.Count = 0 Then

        Else
            Compteur = 0
            Compteur = ListeZoneTexteID_Champs.Items.Count - 1

            Do Until Compteur < 0
                ListeZoneTexteID_Champs.Items.RemoveAt(Compteur)
                ListeZoneTexteChamps.Items.RemoveAt(Compteur)
                Compteur = Compteur - 1
                Select Case Compteur
                    Case Is < 0
                        Exit Do
                    Case Else
                End Select
            Loop
        End If
        Ouvrir_Tableau_Utilisateurs_Filtrer(RequetteFilter)

        If RecordsetUtilisateursFiltrer.EOF Then

        Else
            With RecordsetUtilisateursFiltrer
                Do Until .EOF 'continuer Tant que l'enregistrement n'est pas vide.
                    Compteur = Compteur + 1 'Augmenter le compteur de 1.
                    ListeZoneTexteID_Champs.Items.Add(.Fields("Identification").Value)
                    ListeZoneTexteChamps.Items.Add(.Fields("Nom").Value)
                    .MoveNext()
                Loop
            End With
        End If

        RecordsetUtilisateursFiltrer.Close()
    End Sub

    Sub Initialisation_Un_Utilisateur_Selectionner(FenetreSelectionner As Object)
        FenetreSelectionner.EtiquetteID_Nom.Text = ""
        FenetreSelectionner.EtiquetteNom.Text = ""
        FenetreSelectionner.EtiquettePrenom.Text = ""
        FenetreSelectionner.EtiquetteMotdePasse.Text = ""

    End Sub

    Sub Proposer_Un_Utilisateur_Plus_Court(Fenetre As Object, Texte As String)
        If Rechercher_L_Utilisateur_Court(Texte) = False Then
            Fenetre.EtiquetteID_Nom.Text = "00000"
        Else
            Charger_Un_Utilisateur(NomUtilisateurCourt)
            Fenetre.EtiquetteID_Nom.Text = UtilisateurCharger.Identification
            Fenetre.ZoneTexteNom.Text = UtilisateurCharger.Nom
            Fenetre.EtiquettePrenom.Text = UtilisateurCharger.Prenom
            Fenetre.EtiquetteMotdePasse.Text = UtilisateurCharger.MotdePasse

            Fenetre.ZoneTexteNom.SelectionStart = Len(Texte)
            Fenetre.ZoneTexteNom.SelectionLength = Len(Fenetre.ZoneTexteNom.Text) - Len(Texte)
        End If
    End Sub

    Sub Synchroniser_Listes_Zone_de_Texte_Utilisateurs(ListeZoneTexteIDentificateur As ComboBox, ListeZoneTexteChamp As ComboBox, EtiquetteIdentification As Label, EtiquetteChamp As Label)

        ListeZoneTexteIDentificateur.SelectedIndex = ListeZoneTexteChamp.SelectedIndex
        EtiquetteIdentification.Text = ListeZoneTexteIDentificateur.SelectedItem
        EtiquetteChamp.Text = ListeZoneTexteChamp.SelectedItem
    End Sub

    Function Ajouter_Un_Utilisateur(L_Utilisateur As Utilisateur) As Boolean
        Dim IdLibre As Long

        Ajouter_Un_Utilisateur = True
        Ouvrir_Tableau_Utilisateurs()

        Select Case RecordsetUtilisateurs.EOF
            Case False
                RecordsetUtilisateurs.MoveLast()
                IdLibre = RecordsetUtilisateurs.RecordCount + 1
            Case True
                IdLibre = 1
        End Select

        L_Utilisateur.Identification = Format(IdLibre, "00000")

        RecordsetUtilisateurs.AddNew()

        RecordsetUtilisateurs.Fields("Identification").Value = L_Utilisateur.Identification
        RecordsetUtilisateurs.Fields("Nom").Value = L_Utilisateur.Nom
        RecordsetUtilisateurs.Fields("Prenom").Value = L_Utilisateur.Prenom
        RecordsetUtilisateurs.Fields("MotdePasse").Value = L_Utilisateur.MotdePasse
        RecordsetUtilisateurs.Update()

        RecordsetUtilisateurs.Close()

        Return True
    End Function

    Function Modifier_Un_Utilisateur(L_Utilisateur As Utilisateur) As Boolean

        Ouvrir_Utilisateur(L_Utilisateur.Identification)
        If RecordsetUnUtilisateur.EOF Then
            Modifier_Un_Utilisateur = False
        Else
            RecordsetUnUtilisateur.Fields("Identification").Value = L_Utilisateur.Identification
            RecordsetUnUtilisateur.Fields("Nom").Value = L_Utilisateur.Nom
            RecordsetUnUtilisateur.Fields("Prenom").Value = L_Utilisateur.Prenom
            RecordsetUnUtilisateur.Fields("MotdePasse").Value = L_Utilisateur.MotdePasse
            RecordsetUnUtilisateur.Update()

            Modifier_Un_Utilisateur = True
        End If

        RecordsetUnUtilisateur.Close()
    End Function

    Function Connecter_Un_Utilisateur(Nom As String, Prenom As String, MotdePasse As String) As Boolean
        Dim Sql As String

        Sql = "Select * From Utilisateurs WHERE Nom = '" & Replace(Nom, "'", "''") & "' And Prenom = '" & Replace(Prenom, "'", "''") & "' And MotdePasse ='" & Replace(MotdePasse, "'", "''") & "'"
        Ouvrir_Tableau_Utilisateurs_Filtrer(Sql)

        If RecordsetUtilisateursFiltrer.EOF Then  'Si le recordset est vide.
            Connecter_Un_Utilisateur = False
        Else
            Connecter_Un_Utilisateur = True
        End If

        RecordsetUtilisateursFiltrer.Close()
    End Function

    Function Charger_Un_Utilisateur(Identification As String) As Boolean
        Ouvrir_Utilisateur(Identification)

        If RecordsetUnUtilisateur.EOF Then  'Si le recordset est vide.
            Charger_Un_Utilisateur = False
        Else
            UtilisateurCharger.Identification = RecordsetUnUtilisateur.Fields("Identification").Value 'Mettre le contenue du champs "Identification" du tableau Utilisateurs dans "UtilisateurCharger.Identification."
            UtilisateurCharger.Nom = RecordsetUnUtilisateur.Fields("Nom").Value 'Mettre le contenue du champs "Nom" du tableau Utilisateurs dans "UtilisateurCharger.Nom."
            UtilisateurCharger.Prenom = RecordsetUnUtilisateur.Fields("Prenom").Value 'Mettre le contenue du champs "Prenom" du tableau Utilisateurs dans "UtilisateurCharger.Prenom."
            UtilisateurCharger.MotdePasse = RecordsetUnUtilisateur.Fields("MotdePasse").Value 'Mettre le contenue du champs "MotdePasse" du tableau Utilisateurs dans "UtilisateurCharger.MotdePasse."
            Charger_Un_Utilisateur = True
        End If

        RecordsetUnUtilisateur.Close()
    End Function

    Function Charger_Un_Utilisateur_A_Modifier(Identification As String, FenetreAjouterModifier As Object) As Boolean
        Ouvrir_Utilisateur(Identification)

        If RecordsetUnUtilisateur.EOF Then  'Si le recordset est vide.
            FenetreAjouterModifier.EtiquetteIdentification.Text = "00000" 'Mettre "00000" dans "EtiquetteIdentification.text."
            FenetreAjouterModifier.ZoneTexteNom.Text = ""  'Mettre une chaine vide dans "ZoneTexteNom.Text."
            FenetreAjouterModifier.ZoneTextePrenom.Text = ""  'Mettre une chaine vide dans "ZoneTextePrenom.Text."
            FenetreAjouterModifier.ZoneTexteMotdePasse.Text = ""  'Mettre une chaine vide dans "ZoneTexteMotdePasse.Text."
            RecordsetUnUtilisateur.Close()
            Charger_Un_Utilisateur_A_Modifier = False
        Else
            FenetreAjouterModifier.EtiquetteIdentification.Text = RecordsetUnUtilisateur.Fields("Identification").Value 'Mettre le contenue du champs "Identification" du tableau Utilisateurs dans "EtiquetteIdentification.text."
            FenetreAjouterModifier.ZoneTexteNom.Text = RecordsetUnUtilisateur.Fields("Nom").Value 'Mettre le contenue du champs "Nom" du tableau Utilisateurs dans "ZoneTexteNom.Text."
            FenetreAjouterModifier.ZoneTextePrenom.Text = RecordsetUnUtilisateur.Fields("Prenom").Value  'Mettre le contenue du champs "Prenom" du tableau Utilisateurs dans "ZoneTextePrenom.Text."
            FenetreAjouterModifier.ZoneTexteMotdePasse.Text = RecordsetUnUtilisateur.Fields("MotdePasse").Value  'Mettre le contenue du champs "MotdePasse" du tableau Utilisateurs dans "ZoneTexteMotdePasse.Text."
            RecordsetUnUtilisateur.Close()
            Charger_Un_Utilisateur_A_Modifier = True
        End If
    End Function

    Function Charger_Un_Utilisateur_A_Modifier_Mixte(Identification As String, FenetreAjouterModifier As Object) As Boolean
        Ouvrir_Utilisateur(Identification)

        If RecordsetUnUtilisateur.EOF Then  'Si le recordset est vide.
            FenetreAjouterModifier.EtiquetteID_Nom.Text = "00000" 'Mettre "00000" dans "EtiquetteID_Nom.text."
            FenetreAjouterModifier.ZoneTexteNom.Text = ""  'Mettre une chaine vide dans "ZoneTexteNom.Text."
            FenetreAjouterModifier.ZoneTextePrenom.Text = ""  'Mettre une chaine vide dans "ZoneTextePrenom.Text."
            FenetreAjouterModifier.ZoneTexteMotdePasse.Text = ""  'Mettre une chaine vide dans "ZoneTexteMotdePasse.Text."
            RecordsetUnUtilisateur.Close()
            Charger_Un_Utilisateur_A_Modifier_Mixte = False
        Else
            FenetreAjouterModifier.EtiquetteID_Nom.Text = RecordsetUnUtilisateur.Fields("Identification").Value 'Mettre le contenue du champs "Identification" du tableau Utilisateurs dans "EtiquetteID_Nom.text."
            FenetreAjouterModifier.ZoneTexteNom.Text = RecordsetUnUtilisateur.Fields("Nom").Value 'Mettre le contenue du champs "Nom" du tableau Utilisateurs dans "ZoneTexteNom.Text."
            FenetreAjouterModifier.ZoneTextePrenom.Text = RecordsetUnUtilisateur.Fields("Prenom").Value  'Mettre le contenue du champs "Prenom" du tableau Utilisateurs dans "ZoneTextePrenom.Text."
            FenetreAjouterModifier.ZoneTexteMotdePasse.Text = RecordsetUnUtilisateur.Fields("MotdePasse").Value  'Mettre le contenue du champs "MotdePasse" du tableau Utilisateurs dans "ZoneTexteMotdePasse.Text."
            RecordsetUnUtilisateur.Close()
            Charger_Un_Utilisateur_A_Modifier_Mixte = True
        End If
    End Function

    Function Selection_Un_Utilisateur(Identification As String, FenetreSelectionner As Object) As Boolean

        Ouvrir_Utilisateur(Identification)
        If RecordsetUnUtilisateur.EOF Then
            FenetreSelectionner.EtiquetteID_Nom.Text = "."
            FenetreSelectionner.EtiquetteNom.Text = "."
            FenetreSelectionner.EtiquettePrenom.Text = "."
            FenetreSelectionner.EtiquetteMotdePasse.Text = "."
            Selection_Un_Utilisateur = False
        Else
            FenetreSelectionner.EtiquetteIdentification.Text = RecordsetUnUtilisateur.Fields("Identification").Value
            FenetreSelectionner.EtiquetteNom.Text = RecordsetUnUtilisateur.Fields("Nom").Value
            FenetreSelectionner.EtiquettePrenom.Text = RecordsetUnUtilisateur.Fields("Prenom").Value
            FenetreSelectionner.EtiquetteMotdePasse.Text = RecordsetUnUtilisateur.Fields("MotdePasse").Value
            Selection_Un_Utilisateur = True
        End If

        RecordsetUnUtilisateur.Close()
    End Function

    Function Selection_Un_Utilisateur_Mixte(Identification As String, FenetreSelectionner As Object) As Boolean

        Ouvrir_Utilisateur(Identification)
        If RecordsetUnUtilisateur.EOF Then
            FenetreSelectionner.EtiquetteID_Nom.Text = "."
            FenetreSelectionner.EtiquetteNom.Text = "."
            FenetreSelectionner.EtiquettePrenom.Text = "."
            FenetreSelectionner.EtiquetteMotdePasse.Text = "."
            Selection_Un_Utilisateur_Mixte = False
        Else
            FenetreSelectionner.EtiquetteID_Nom.Text = RecordsetUnUtilisateur.Fields("Identification").Value
            FenetreSelectionner.EtiquetteNom.Text = RecordsetUnUtilisateur.Fields("Nom").Value
            FenetreSelectionner.EtiquettePrenom.Text = RecordsetUnUtilisateur.Fields("Prenom").Value
            FenetreSelectionner.EtiquetteMotdePasse.Text = RecordsetUnUtilisateur.Fields("MotdePasse").Value
            Selection_Un_Utilisateur_Mixte = True
        End If

        RecordsetUnUtilisateur.Close()
    End Function

    Function Rechercher_L_Utilisateur_Court(TexteaChercher As String) As Boolean

        Dim L_Utilisateurplusshort As Integer
        Dim L_Utilisateur_overview As Integer

        Dim IdFournisseurplusshort As String
        Dim Sql As String

        Sql = "Select * From Utilisateurs Where Nom Like '" & Replace(TexteaChercher, "'", "''") & "%'"
        Ouvrir_Tableau_Utilisateurs_Filtrer(Sql)
        If RecordsetUtilisateursFiltrer.EOF Then  'Si le recordset est vide.
            Rechercher_L_Utilisateur_Court = False


        Else
            IdFournisseurplusshort = ""

            With RecordsetUtilisateursFiltrer
                Do Until .EOF
                    L_Utilisateur_overview = Len(.Fields("Nom").Value)

                    Select Case L_Utilisateurplusshort
                        Case Is <= 0
                            L_Utilisateurplusshort = L_Utilisateur_overview
                            IdFournisseurplusshort = .Fields("Identification").Value
                        Case Else

                    End Select

                    Select Case L_Utilisateur_overview
                        Case L_Utilisateurplusshort

                        Case Is < L_Utilisateurplusshort
                            IdFournisseurplusshort = .Fields("Identification").Value
                            L_Utilisateurplusshort = Len(.Fields("Nom").Value)
                        Case Is > L_Utilisateurplusshort

                    End Select

                    .MoveNext()
                Loop
            End With
            NomUtilisateurCourt = IdFournisseurplusshort
            Rechercher_L_Utilisateur_Court = True
        End If

        RecordsetUtilisateursFiltrer.Close()
    End Function

    Sub Connecter_Un_Utilissateur(Identification As String)
        Le_UtilisateurConnecter.Identification = Identification
    End Sub

End Module
