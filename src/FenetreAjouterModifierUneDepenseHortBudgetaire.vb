''' <summary>
''' One form serves both adding and modifying an off-budget expense. The caller fills the public
''' labels EtiquetteIdentification, EtiquetteID_Etablissement and EtiquetteGestion and sets the
''' title. On save the expense is built from the two text boxes and those labels.
''' </summary>
Public Class FenetreAjouterModifierUneDepenseHortBudgetaire
    '****************************************************** SOUS PROGRAMME: To display and highlight the label when the cell combo box « list zone texte nom rubrique» heave focos *********************************************
    Private Sub ListeZoneTexteRubriques_GotFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteRubriques.GotFocus
        ' The explanation text shown here is the same text the save check uses to find this field.
        ' Changing one without the other breaks the focus jump.
        Call Affichage_Avec_Curseur(ListeZoneTexteRubriques, EtiquetteListeZoneTexteRubriques, "Selectionner le rubrique Depense", EtiquetteExplication)
    End Sub
    '************************************************* SOUS PROGRAMME: To return and highlight of label's cells text when the cell combo box « list zone texte nom rubrique» lost focos ****************************************************
    Private Sub ListeZoneTexteRubriques_LostFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteRubriques.LostFocus
        Call Affichage_Sons_Curseur(ListeZoneTexteRubriques, EtiquetteListeZoneTexteRubriques, EtiquetteExplication)
    End Sub
    '***************************************************** SOUS PROGRAMME: To moove by press Down Up Left Rigth or End  *******************************************************
    Private Sub ListeZoneTexteRubriques_KeyDown(sender As Object, e As KeyEventArgs) Handles ListeZoneTexteRubriques.KeyDown
        ' This is the first field of the key chain, so the form is passed where the other fields
        ' pass a previous control.
        Call Deplacer_Curseur_Fermer_Fenetre(Me, ListeZoneTexteRecettes, e.KeyCode)
    End Sub
    '****************************************************** SOUS PROGRAMME: Convert lowercase to capital letters *********************************************
    Private Sub ListeZoneTexteRubriques_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ListeZoneTexteRubriques.KeyPress
        ' Code 8 is Backspace. It is let through unchanged so the user can still delete.
        If Asc(e.KeyChar) = 8 Then Exit Sub

        ' Typed letters are replaced by the result of Majuscule_Caractaire before the combo box
        ' sees them.
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    '****************************************************** SOUS PROGRAMME: To display and highlight the label when the cell combo box « list zone texte recette» heave focos *********************************************
    Private Sub ListeZoneTexteRecettes_GotFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteRecettes.GotFocus
        Call Affichage_Avec_Curseur(ListeZoneTexteRecettes, EtiquetteListeZoneTexteRecettes, "Selectionner la recette", EtiquetteExplication)
    End Sub
    '************************************************* SOUS PROGRAMME: To return and highlight of label's cells text when the cell combo box « list zone texte recette» lost focos ****************************************************
    Private Sub ListeZoneTexteRecettes_LostFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteRecettes.LostFocus
        Call Affichage_Sons_Curseur(ListeZoneTexteRecettes, EtiquetteListeZoneTexteRecettes, EtiquetteExplication)
    End Sub
    '***************************************************** SOUS PROGRAMME: To moove by press Down Up Left Rigth or End  *******************************************************
    Private Sub ListeZoneTexteRecettes_KeyDown(sender As Object, e As KeyEventArgs) Handles ListeZoneTexteRecettes.KeyDown
        ' Key navigation runs headings, revenues, date, amount, then the save button. Each handler
        ' names its previous and next control.
        Call Deplacer_Curseur(ListeZoneTexteRubriques, ZoneTexteDateSizer, e.KeyCode)
    End Sub
    '****************************************************** SOUS PROGRAMME: Convert lowercase to capital letters *********************************************
    Private Sub ListeZoneTexteRecettes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ListeZoneTexteRecettes.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub

        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    '****************************************************** SOUS PROGRAMME: To display and highlight the label when the cell combo box « list zone texte identificateur recette» heave focos *********************************************
    Private Sub ListeZoneTexteID_Recettes_GotFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteID_Recettes.GotFocus
        Call Affichage_Avec_Curseur(ListeZoneTexteID_Recettes, EtiquetteListeZoneTexteID_Recettes, "Selectionner id recette", EtiquetteExplication)
    End Sub
    '************************************************* SOUS PROGRAMME: To return and highlight of label's cells text when the cell combo box « list zone texte identificateur recette» lost focos ****************************************************
    Private Sub ListeZoneTexteID_Recettes_LostFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteID_Recettes.LostFocus
        Call Affichage_Sons_Curseur(ListeZoneTexteID_Recettes, EtiquetteListeZoneTexteID_Recettes, EtiquetteExplication)
    End Sub
    '***************************************************** SOUS PROGRAMME: To moove by press Down Up Left Rigth or End  *******************************************************
    Private Sub ListeZoneTexteID_Recettes_KeyDown(sender As Object, e As KeyEventArgs) Handles ListeZoneTexteID_Recettes.KeyDown
        ' The hidden id lists have their own previous and next pair within the same chain.
        Call Deplacer_Curseur(ListeZoneTexteRecettes, ListeZoneTexteID_Rubriques, e.KeyCode)
    End Sub
    '****************************************************** SOUS PROGRAMME: Convert lowercase to capital letters *********************************************
    Private Sub ListeZoneTexteID_Recettes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ListeZoneTexteID_Recettes.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub

        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    '****************************************************** SOUS PROGRAMME: To display and highlight the label when the cell combo box « list zone texte identificateur rubrique» heave focos *********************************************
    Private Sub ListeZoneTexteID_Rubriques_GotFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteID_Rubriques.GotFocus
        Call Affichage_Avec_Curseur(ListeZoneTexteID_Rubriques, EtiquetteListeZoneTexteID_Rubriques, "Selectionner identificateur le rubrique", EtiquetteExplication)
    End Sub
    '************************************************* SOUS PROGRAMME: To return and highlight of label's cells text when the cell combo box « list zone texte identificateur rubrique» lost focos ****************************************************
    Private Sub ListeZoneTexteID_Rubriques_LostFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteID_Rubriques.LostFocus
        Call Affichage_Sons_Curseur(ListeZoneTexteID_Rubriques, EtiquetteListeZoneTexteID_Rubriques, EtiquetteExplication)
    End Sub
    '***************************************************** SOUS PROGRAMME: To moove by press Down Up Left Rigth or End  *******************************************************
    Private Sub ListeZoneTexteID_Rubriques_KeyDown(sender As Object, e As KeyEventArgs) Handles ListeZoneTexteID_Rubriques.KeyDown
        Call Deplacer_Curseur(ListeZoneTexteID_Recettes, ZoneTexteDateSizer, e.KeyCode)
    End Sub
    '****************************************************** SOUS PROGRAMME: Convert lowercase to capital letters *********************************************
    Private Sub ListeZoneTexteID_Rubriques_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ListeZoneTexteID_Rubriques.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub

        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    '****************************************************** SOUS PROGRAMME: To display and highlight the label when the cell texte box « date sizer» heave focos *********************************************
    Private Sub ZoneTexteDateSizer_GotFocus(sender As Object, e As EventArgs) Handles ZoneTexteDateSizer.GotFocus
        Call Affichage_Avec_Curseur(ZoneTexteDateSizer, EtiquetteZoneTexteDateSizer, "Taper la date de sizer", EtiquetteExplication)
    End Sub
    '************************************************* SOUS PROGRAMME: To return and highlight of label's cells text when the cell texte box « date sizer» lost focos ****************************************************
    Private Sub ZoneTexteDateSizer_LostFocus(sender As Object, e As EventArgs) Handles ZoneTexteDateSizer.LostFocus
        Call Affichage_Sons_Curseur(ZoneTexteDateSizer, EtiquetteZoneTexteDateSizer, EtiquetteExplication)
    End Sub
    '***************************************************** SOUS PROGRAMME: To moove by press Down Up Left Rigth or End  *******************************************************
    Private Sub ZoneTexteDateSizer_KeyDown(sender As Object, e As KeyEventArgs) Handles ZoneTexteDateSizer.KeyDown
        Call Deplacer_Curseur(ListeZoneTexteRecettes, ZoneTexteMontantDepense, e.KeyCode)
    End Sub
    '****************************************************** SOUS PROGRAMME: To accept only the date characters *********************************************
    Private Sub ZoneTexteDateSizer_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ZoneTexteDateSizer.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub

        ' Each typed character is replaced by the result of Caractaire_Date before it reaches the
        ' box.
        e.KeyChar = Caractaire_Date(e.KeyChar)
    End Sub
    '****************************************************** SOUS PROGRAMME: To display and highlight the label when the cell texte box « montant depense» heave focos *********************************************
    Private Sub ZoneTexteMontantDepense_GotFocus(sender As Object, e As EventArgs) Handles ZoneTexteMontantDepense.GotFocus
        Call Affichage_Avec_Curseur(ZoneTexteMontantDepense, EtiquetteZoneTexteMontantDepense, "Taper le montant de recette", EtiquetteExplication)
    End Sub
    '************************************************* SOUS PROGRAMME: To return and highlight of label's cells text when the cell texte box « montant depense» lost focos ****************************************************
    Private Sub ZoneTexteMontantDepense_LostFocus(sender As Object, e As EventArgs) Handles ZoneTexteMontantDepense.LostFocus
        Call Affichage_Sons_Curseur(ZoneTexteMontantDepense, EtiquetteZoneTexteMontantDepense, EtiquetteExplication)
    End Sub
    '***************************************************** SOUS PROGRAMME: To moove by press Down Up Left Rigth or End  *******************************************************
    Private Sub ZoneTexteMontantDepense_KeyDown(sender As Object, e As KeyEventArgs) Handles ZoneTexteMontantDepense.KeyDown
        Call Deplacer_Curseur(ZoneTexteDateSizer, BoutonEnregistrer, e.KeyCode)
    End Sub
    '****************************************************** SOUS PROGRAMME: To accept only the number characters *********************************************
    Private Sub ZoneTexteMontantDepense_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ZoneTexteMontantDepense.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub

        ' Each typed character is replaced by the result of Caractaire_Chifre before it reaches
        ' the box.
        e.KeyChar = Caractaire_Chifre(e.KeyChar)
    End Sub
    '****************************************************** SOUS PROGRAMME: To display and highlight the button « enregistrer» when it heave focos *********************************************
    Private Sub BoutonEnregistrer_GotFocus(sender As Object, e As EventArgs) Handles BoutonEnregistrer.GotFocus
        Call Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)
    End Sub
    '************************************************* SOUS PROGRAMME: To return the button « enregistrer» when it lost focos ****************************************************
    Private Sub BoutonEnregistrer_LostFocus(sender As Object, e As EventArgs) Handles BoutonEnregistrer.LostFocus
        Call Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)
    End Sub
    '***************************************************** SOUS PROGRAMME: To moove by press Echap  *******************************************************
    Private Sub BoutonEnregistrer_KeyDown(sender As Object, e As KeyEventArgs) Handles BoutonEnregistrer.KeyDown
        ' Only Escape is handled on the save button, and it returns to the amount box.
        Call Deplacer_Curseur_Echap(ZoneTexteMontantDepense, e.KeyCode)
    End Sub
    '************************************************* SOUS PROGRAMME: To change the back color of label identification  when changed ****************************************************
    Private Sub EtiquetteIdentification_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteIdentification.TextChanged
        Dim Position As Integer

        Position = InStr(EtiquetteFenetre.Text, "Modifier")
        ' IF pour position >0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        If Position > 0 Then
            EtiquetteIdentification.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
            ' IF pour position = ou < que 0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        Else
            EtiquetteIdentification.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    '************************************************* SOUS PROGRAMME: To change the back color of label identification etablissement when changed *************************************************
    Private Sub EtiquetteID_Etablissement_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteID_Etablissement.TextChanged
        Dim Position As Integer

        Position = InStr(EtiquetteFenetre.Text, "Modifier")
        ' IF pour position >0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        If Position > 0 Then
            EtiquetteID_Etablissement.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
            ' IF pour position = ou < que 0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        Else
            EtiquetteID_Etablissement.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    '************************************************* SOUS PROGRAMME: To change the back color of label gestion when changed *************************************************
    Private Sub EtiquetteGestion_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteGestion.TextChanged
        Dim Position As Integer

        Position = InStr(EtiquetteFenetre.Text, "Modifier")
        ' IF pour position >0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        If Position > 0 Then
            EtiquetteGestion.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
            ' IF pour position = ou < que 0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        Else
            EtiquetteGestion.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    '************************************************* SOUS PROGRAMME: To change the back color of label id rubrique when changed *************************************************
    Private Sub EtiquetteID_Rubrique_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteID_Rubrique.TextChanged
        Dim Position As Integer

        Position = InStr(EtiquetteFenetre.Text, "Modifier")
        ' IF pour position >0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        If Position > 0 Then
            EtiquetteID_Rubrique.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
            ' IF pour position = ou < que 0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        Else
            EtiquetteID_Rubrique.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    '************************************************* SOUS PROGRAMME: To change the back color of label id recette when changed *************************************************
    Private Sub EtiquetteID_Recette_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteID_Recette.TextChanged
        Dim Position As Integer

        Position = InStr(EtiquetteFenetre.Text, "Modifier")
        ' IF pour position >0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        If Position > 0 Then
            EtiquetteID_Recette.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
            ' IF pour position = ou < que 0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        Else
            EtiquetteID_Recette.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    '************************************************* SOUS PROGRAMME: To change the back color of label date recette when changed *************************************************
    Private Sub EtiquetteDateRecette_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteDateSizer.TextChanged
        Dim Position As Integer

        Position = InStr(EtiquetteFenetre.Text, "Modifier")
        ' IF pour position >0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        If Position > 0 Then
            EtiquetteDateSizer.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
            ' IF pour position = ou < que 0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        Else
            EtiquetteDateSizer.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    '************************************************* SOUS PROGRAMME: To change the back color of label montant recette when changed *************************************************
    Private Sub EtiquetteMontantRecette_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteMontant.TextChanged
        Dim Position As Integer

        Position = InStr(EtiquetteFenetre.Text, "Modifier")
        ' IF pour position >0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        If Position > 0 Then
            EtiquetteMontant.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
            ' IF pour position = ou < que 0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        Else
            EtiquetteMontant.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    '************************************************* SOUS PROGRAMME: To change the back color of label codification rubrique when changed *************************************************
    Private Sub EtiquetteCodificationRubrique_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteCodification.TextChanged
        Dim Position As Integer

        Position = InStr(EtiquetteFenetre.Text, "Modifier")
        ' IF pour position >0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        If Position > 0 Then
            EtiquetteCodification.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
            ' IF pour position = ou < que 0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        Else
            EtiquetteCodification.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    '************************************************* SOUS PROGRAMME: To change the back color of label rubrique when changed *************************************************
    Private Sub EtiquetteRubrique_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteRubrique.TextChanged
        Dim Position As Integer

        Position = InStr(EtiquetteFenetre.Text, "Modifier")
        ' IF pour position >0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        If Position > 0 Then
            EtiquetteRubrique.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
            ' IF pour position = ou < que 0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        Else
            EtiquetteRubrique.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    '************************************************* SOUS PROGRAMME: To change the back color of label recette when changed *************************************************
    Private Sub EtiquetteRecette_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteRecette.TextChanged
        Dim Position As Integer

        Position = InStr(EtiquetteFenetre.Text, "Modifier")
        ' IF pour position >0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        If Position > 0 Then
            EtiquetteRecette.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
            ' IF pour position = ou < que 0 pour modifier la couleur de l'etiquette de fenetre et les etiquettes de saisirs chifre
        Else
            EtiquetteRecette.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    '****************************************************** SOUS PROGRAMME: To control the fields then save the depense *********************************************
    Private Sub BoutonEnregistrer_Click(sender As Object, e As EventArgs) Handles BoutonEnregistrer.Click
        Dim Controle_Juste_ListIdentification As Boolean
        Dim Controle_Juste_ListID_Etablissement As Boolean
        Dim Controle_Juste_ListGestion As Boolean
        Dim Controle_Juste_ListID_Recette As Boolean
        Dim Controle_Juste_ListID_Rubrique As Boolean
        Dim Controle_Juste_ListDateSizer As Boolean
        Dim Controle_Juste_ListMontantDepense As Boolean
        Dim Controle_Juste_ListCodification As Boolean
        Dim Controle_Juste_ListRecette As Boolean
        Dim Controle_Juste_ListRubrique As Boolean
        Dim Controle_Juste_ListNomRubrique As Boolean
        Dim Controle_Juste_ListIdntificateurRubrique As Boolean
        Dim Controle_Juste_ListIdntificateurRecette As Boolean
        Dim Controle_Juste_ListNomRecette As Boolean
        Dim Controle_Juste_ListDateRecette As Boolean
        Dim Controle_Juste_ListMontantRecette As Boolean
        ' vraie is always True, so each "Case vraie" acts as Case True.
        Dim vraie As Boolean = True
        Dim Controle As Boolean
        Dim Texte_Controle As String = ""

        '**** Etape 1: chercher variable de controle et texte de control
        Dim TexteControleMontantDepense As String = "Taper le montant de recette"
        Dim TexteControleDateSizer As String = "Taper la date de sizer"
        Dim TexteControleNomRubrique As String = "Selectionner identificateur le rubrique"
        Dim TexteControleIdentificateurRecette As String = "Selectionner id recette"
        Dim TexteControleRecette As String = "Selectionner la recette"
        Dim TexteControleNomLeRubrique As String = "Selectionner le rubrique Depense"
        Dim TexteControleCodeRubrique As String = "Selectionner la recette"
        Dim TexteControleDateRecette As String = "Rubrique auto importer"
        Dim TexteControleCodificationRubrique As String = "Code rubrique"
        Dim TexteControleMontantRecette As String = "Taper le montant de recette"
        Dim TexteControleRecete As String = "Date recette auto imorter par le systeme"
        Dim TexteControleGestion As String = "id recette auto. importer par le system"
        Dim TexteControleIdentificateurRubrique As String = "Identificateur rubrique auto. importer par le system"
        Dim TexteControleIdentificateurDepense As String = "Gestion annee auto. importer"
        Dim TexteControleIdnificateurEtablissement As String = "Identificateur etablissement auto. importer par le system"
        Dim TexteControleNomEtablissement As String = "Identificateur Depense auto. calculer par le system"
        '**** Etape 2: controle les donnees par controle de variable 
        ' The expense may spend from 0.01 up to what its revenue has left: the revenue amount shown
        ' in EtiquetteMontant less what other expenses already spent from it.
        Dim Controler_Montant As Double = Val(EtiquetteMontant.Text) - Recette_Hort_Budget_Depense(EtiquetteID_Recette.Text)
        Dim Controler_Montant_Comparer As Double = Val(0.01)
        If InStr(EtiquetteFenetre.Text, "Modifier") > 0 AndAlso Charger_Une_Depense_Hort_Budgetaire(EtiquetteIdentification.Text) AndAlso DepenseHortBudgetaireCharger.ID_Recette = EtiquetteID_Recette.Text Then Controler_Montant += DepenseHortBudgetaireCharger.MontantDepense
        Controle = Texte_Chifre(ZoneTexteMontantDepense.Text, Controler_Montant, Controler_Montant_Comparer, True, True).Juste
        Select Case Controle
            Case False
                Controle_Juste_ListMontantDepense = False
                Texte_Controle = TexteControleMontantDepense
            Case vraie
                Controle_Juste_ListMontantDepense = True
        End Select

        Dim Date_Du_Jour As Date = Date.Today
        ' The second date bound is 90 days before today, so the date is checked against the span
        ' from 90 days ago up to today.
        Dim Date_Du_Jour_Comparer As Date = DateAdd(DateInterval.Day, -90, Date.Today)
        ' The date message is appended to TexteControleDateSizer itself, so the Case that moves
        ' focus to the date box compares against the lengthened text. This works because
        ' Texte_Controle is assigned from this same variable. If the message were stored
        ' elsewhere, the focus case would stop matching.
        TexteControleDateSizer += Texte_date(ZoneTexteDateSizer.Text, Date_Du_Jour, Date_Du_Jour_Comparer, True, True).Message
        ' Texte_date is called a second time with the same arguments to get Juste, so the message
        ' and the verdict come from identical input.
        Controle = Texte_date(ZoneTexteDateSizer.Text, Date_Du_Jour, Date_Du_Jour_Comparer, True, True).Juste
        Select Case Controle
            Case False
                Controle_Juste_ListDateSizer = False
                Texte_Controle = TexteControleDateSizer
            Case vraie
                Controle_Juste_ListDateSizer = True
        End Select

        ' The hidden heading-id list is checked against its own items, just as the visible lists
        ' are.
        Controle = Texte_Liste(ListeZoneTexteID_Rubriques.Text, ListeZoneTexteID_Rubriques)
        Select Case Controle
            Case False
                Controle_Juste_ListIdntificateurRubrique = False
                Texte_Controle = TexteControleNomRubrique
            Case vraie
                Controle_Juste_ListIdntificateurRubrique = True
        End Select

        Controle = Texte_Liste(ListeZoneTexteID_Recettes.Text, ListeZoneTexteID_Recettes)
        Select Case Controle
            Case False
                Controle_Juste_ListIdntificateurRecette = False
                Texte_Controle = TexteControleIdentificateurRecette
            Case vraie
                Controle_Juste_ListIdntificateurRecette = True
        End Select

        Controle = Texte_Liste(ListeZoneTexteRecettes.Text, ListeZoneTexteRecettes)
        Select Case Controle
            Case False
                Controle_Juste_ListRecette = False
                Texte_Controle = TexteControleRecette
            Case vraie
                Controle_Juste_ListRecette = True
        End Select

        Controle = Texte_Liste(ListeZoneTexteRubriques.Text, ListeZoneTexteRubriques)
        Select Case Controle
            Case False
                Controle_Juste_ListNomRubrique = False
                Texte_Controle = TexteControleNomLeRubrique
            Case vraie
                Controle_Juste_ListNomRubrique = True
        End Select

        ' The second argument of Texte_Texte is a length given per field: 50 for the heading and
        ' revenue names, 10 for codes, ids and the revenue date, and 4 for Gestion.
        Controle = Texte_Texte(EtiquetteRecette.Text, 50)
        Select Case Controle
            Case False
                Controle_Juste_ListNomRecette = False
                Texte_Controle = TexteControleCodeRubrique
            Case vraie
                Controle_Juste_ListNomRecette = True
        End Select

        Controle = Texte_Texte(EtiquetteRubrique.Text, 50)
        Select Case Controle
            Case False
                Controle_Juste_ListRubrique = False
                Texte_Controle = TexteControleDateRecette
            Case vraie
                Controle_Juste_ListRubrique = True
        End Select

        Controle = Texte_Texte(EtiquetteCodification.Text, 10)
        Select Case Controle
            Case False
                Controle_Juste_ListCodification = False
                Texte_Controle = TexteControleCodificationRubrique
            Case vraie
                Controle_Juste_ListCodification = True
        End Select

        ' Reads the revenue amount from the same label that gives the upper bound of the expense
        ' check at the top.
        Dim Controler_Montant_Recette As Double = Val(EtiquetteMontant.Text)
        Dim Controler_Montant_Recette_ComnpletVide As Double = Val(EtiquetteMontant.Text)
        ' The revenue amount is checked against its own value as both bounds.
        Controle = Texte_Chifre(EtiquetteMontant.Text, Controler_Montant_Recette, Controler_Montant_Recette, True, True).Juste
        Select Case Controle
            Case False
                Controle_Juste_ListMontantRecette = False
                Texte_Controle = TexteControleMontantRecette
            Case vraie
                Controle_Juste_ListMontantRecette = True
        End Select

        Controle = Texte_Texte(EtiquetteDateSizer.Text, 10)
        Select Case Controle
            Case False
                Controle_Juste_ListDateRecette = False
                Texte_Controle = TexteControleRecete
            Case vraie
                Controle_Juste_ListDateRecette = True
        End Select

        Controle = Texte_Texte(EtiquetteID_Recette.Text, 10)
        Select Case Controle
            Case False
                Controle_Juste_ListID_Recette = False
                Texte_Controle = TexteControleGestion
            Case vraie
                Controle_Juste_ListID_Recette = True
        End Select

        Controle = Texte_Texte(EtiquetteID_Rubrique.Text, 10)
        Select Case Controle
            Case False
                Controle_Juste_ListID_Rubrique = False
                Texte_Controle = TexteControleIdentificateurRubrique
            Case vraie
                Controle_Juste_ListID_Rubrique = True
        End Select

        ' Gestion is checked with a length of 4, while the other ids use 10.
        Controle = Texte_Texte(EtiquetteGestion.Text, 4)
        Select Case Controle
            Case False
                Controle_Juste_ListGestion = False
                Texte_Controle = TexteControleIdentificateurDepense
            Case vraie
                Controle_Juste_ListGestion = True
        End Select

        Controle = Texte_Texte(EtiquetteID_Etablissement.Text, 10)
        Select Case Controle
            Case False
                Controle_Juste_ListID_Etablissement = False
                Texte_Controle = TexteControleIdnificateurEtablissement
            Case vraie
                Controle_Juste_ListID_Etablissement = True
        End Select

        Controle = Texte_Texte(EtiquetteIdentification.Text, 10)
        Select Case Controle
            Case False
                Controle_Juste_ListIdentification = False
                Texte_Controle = TexteControleNomEtablissement
            Case vraie
                Controle_Juste_ListIdentification = True
        End Select

        '**** Etape 3: Enregistrer les donnees si juste ou affiche un message pout corriger les erreurs
        Controle = Controle_Juste_ListIdentification And Controle_Juste_ListID_Etablissement And Controle_Juste_ListGestion And Controle_Juste_ListNomRubrique And Controle_Juste_ListRecette And Controle_Juste_ListDateSizer And Controle_Juste_ListMontantDepense And Controle_Juste_ListIdntificateurRecette And Controle_Juste_ListIdntificateurRubrique And Controle_Juste_ListID_Rubrique And Controle_Juste_ListID_Recette And Controle_Juste_ListDateRecette And Controle_Juste_ListMontantRecette And Controle_Juste_ListCodification And Controle_Juste_ListRubrique And Controle_Juste_ListNomRecette
        Select Case Controle
            Case False
                ' Texte_Controle holds the text of the last check that failed, because each
                ' failing check overwrites it. The checks run amount, date, heading id, revenue
                ' id, revenue, heading, then the labels. So when several fields are wrong, focus
                ' goes to the one checked last, not to the first on screen. For example, a bad
                ' amount together with an empty heading list sends focus to
                ' ListeZoneTexteRubriques.
                Select Case Texte_Controle
                    Case TexteControleMontantDepense
                        ZoneTexteMontantDepense.Focus()
                    Case TexteControleDateSizer
                        ZoneTexteDateSizer.Focus()
                    Case TexteControleNomRubrique
                        ListeZoneTexteID_Rubriques.Focus()
                    Case TexteControleIdentificateurRecette
                        ListeZoneTexteID_Recettes.Focus()
                    Case TexteControleRecette
                        ListeZoneTexteRecettes.Focus()
                    Case TexteControleNomLeRubrique
                        ListeZoneTexteRubriques.Focus()
                    ' Failures of the label checks land here unless their text matches a case
                    ' above. Focus stays where it is, but their message is still shown.
                    ' TexteControleCodeRubrique has the same text as TexteControleRecette, so a
                    ' failing EtiquetteRecette check moves focus to ListeZoneTexteRecettes.
                    ' TexteControleMontantRecette has the same text as
                    ' TexteControleMontantDepense, so a failing EtiquetteMontant check moves focus
                    ' to ZoneTexteMontantDepense.
                    Case Else
                End Select
                ' The message is the text of the last failing check, the same text that chose the
                ' focus above.
                MsgBox(Texte_Controle)
            Case vraie
                ' The date and amount are saved exactly as typed in the text boxes. The ids,
                ' Gestion and Identification come from the labels filled by the caller and by the
                ' list selections.
                Dim ListeElementDepense As New Operations_Sur_Tableau_Depenses_Horts_Budgetaires.DepenseHortBudgetaire
                ListeElementDepense.MontantDepense = ZoneTexteMontantDepense.Text
                ListeElementDepense.DateSizer = ZoneTexteDateSizer.Text
                ListeElementDepense.ID_Recette = EtiquetteID_Recette.Text
                ListeElementDepense.ID_Rubrique = EtiquetteID_Rubrique.Text
                ListeElementDepense.Gestion = EtiquetteGestion.Text
                ListeElementDepense.ID_Etablissement = EtiquetteID_Etablissement.Text
                ListeElementDepense.Identification = EtiquetteIdentification.Text
                ' Add or modify is decided by whether the window title contains "Modifier". InStr
                ' is 1-based and returns 0 when the word is absent. The designer title
                ' "Ajouter/Modifier" contains the word, so the caller must replace the title
                ' before saving in add mode.
                If (InStr(EtiquetteFenetre.Text, "Modifier") > 0) Then
                    Call Operations_Sur_Tableau_Depenses_Horts_Budgetaires.Modifier_Une_Depense_Hort_Budgetaire(ListeElementDepense)
                    ' The form is disposed only after the call returns, so the window stays open
                    ' if the call throws.
                    Me.Close()
                Else
                    Call Operations_Sur_Tableau_Depenses_Horts_Budgetaires.Ajouter_Une_Depense_Hort_Budgetaire(ListeElementDepense)
                    Me.Close()
                End If
        End Select

    End Sub

    Private Sub BoutonAnnuler_Click(sender As Object, e As EventArgs) Handles BoutonAnnuler.Click
        ' Cancel disposes the form without saving anything.
        Me.Close()
    End Sub

    '**************************************************************** PROGRAMME: fermeture de la fenetre *********************************************************************
    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing here releases the form when it is closed from the title bar, which bypasses
        ' both buttons.
        Me.Dispose()
    End Sub
    '**************************************************************** PROGRAMME: Pour appercer les donnees suer la fennetre *********************************************************************
    Private Sub FenetreAjouterModifierUneRecetteHortBudgetaire_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim sql As String

        ' Only the heading lists are filled on load. The revenue lists stay empty until a heading
        ' is selected.
        sql = "Select * From Rubriques"
        Call Filtere_TABLEAU_Rubriques_Sur_Liste_Zone_Texte(ListeZoneTexteID_Rubriques, ListeZoneTexteRubriques, sql)
    End Sub

    Private Sub ListeZoneTexteRubriques_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListeZoneTexteRubriques.SelectedIndexChanged
        Dim sql As String

        ' The id and name lists are synchronised first, because the next call reads
        ' EtiquetteID_Rubrique.Text. Reversing these steps would load the details of the
        ' previously chosen heading.
        Call Synchroniser_Listes_Zone_de_Texte_Rubriques(ListeZoneTexteID_Rubriques, ListeZoneTexteRubriques, EtiquetteID_Rubrique, EtiquetteRubrique)

        Call Selection_Une_Rubrique_Mixte(EtiquetteID_Rubrique.Text, Me)

        ' Apostrophes are doubled so that an id containing one stays inside its SQL string
        ' literal. The revenue list depends on EtiquetteID_Etablissement, which this form never
        ' fills. It must be set by the caller before a heading is chosen.
        sql = "Select * From Recettes_Horts_Budgetaires Where ID_Etablissement Like '" & Replace(EtiquetteID_Etablissement.Text, "'", "''") & "' And ID_Rubrique LIKE '" & Replace(EtiquetteID_Rubrique.Text, "'", "''") & "'"
        Call Filtere_TABLEAU_Recettes_Horts_Budgetaires_Sur_Liste_Zone_Texte(ListeZoneTexteID_Recettes, ListeZoneTexteRecettes, sql)
        ' In modify mode the expense's own revenue, already spent by this expense, stays in the list
        ' (once) so that it can be picked again and the list checks at save time pass.
        If InStr(EtiquetteFenetre.Text, "Modifier") > 0 AndAlso Charger_Une_Depense_Hort_Budgetaire(EtiquetteIdentification.Text) AndAlso DepenseHortBudgetaireCharger.ID_Rubrique = EtiquetteID_Rubrique.Text AndAlso Not ListeZoneTexteID_Recettes.Items.Contains(DepenseHortBudgetaireCharger.ID_Recette) AndAlso Charger_Une_Recette_Hort_Budgetaire(DepenseHortBudgetaireCharger.ID_Recette) Then
            ListeZoneTexteID_Recettes.Items.Add(RecetteHortBudgetaireCharger.Identification)
            ListeZoneTexteRecettes.Items.Add(RecetteHortBudgetaireCharger.Recette)
        End If
        ' This runs after the revenue lists are refilled for the new heading, with a fixed id
        ' rather than one taken from the lists.
        Call Selection_Une_Recette_Hort_Budgetaire_Mixte("xxxxxxxxx", Me)

        ' The date and amount are cleared so that values taken from a revenue of the previous
        ' heading cannot be saved under the new heading. They are filled again when a revenue is
        ' picked.
        ZoneTexteDateSizer.Text = ""
        ZoneTexteMontantDepense.Text = ""

    End Sub

    Private Sub ListeZoneTexteRecettes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListeZoneTexteRecettes.SelectedIndexChanged

        ' The lists are synchronised before EtiquetteID_Recette.Text is read on the next line, for
        ' the same reason as with headings.
        Call Synchroniser_Listes_Zone_de_Texte_Recettes_Horts_Budgetaires(ListeZoneTexteID_Recettes, ListeZoneTexteRecettes, EtiquetteID_Recette, EtiquetteRecette)

        Call Selection_Une_Recette_Hort_Budgetaire_Mixte(EtiquetteID_Recette.Text, Me)

        ' The date is defaulted to today, written as text in the current culture's short date
        ' form. Today lies inside the 90-day span checked at save time.
        ZoneTexteDateSizer.Text = Date.Today()

        ' The amount is prefilled with the revenue amount, the most that the amount check at save
        ' time lets an expense spend from a revenue that nothing has spent from yet.
        ZoneTexteMontantDepense.Text = EtiquetteMontant.Text

    End Sub
End Class
