''' <summary>
''' Lets the user add or modify a budget article, choosing the mode by whether EtiquetteFenetre.Text
''' contains "Modifier". That same test sets the yellow or green colour of the labels and picks
''' between Modifier_Un_Article_Budgetaire and Ajouter_Un_Article_Budgetaire on save. On load the
''' section lists are filled from a query filtered on EtiquetteID_Minister, so the caller must set
''' that label before the window opens. Picking a section refills the chapter lists, and picking a
''' chapter fills the chapter labels. Each input control has focus handlers that show a hint in
''' EtiquetteExplication, a KeyDown handler tied to its neighbours in the order sections, chapters,
''' type, article, code, save button, and a KeyPress handler that rewrites typed characters.
''' BoutonEnregistrer_Click checks every field and label, then either focuses the failing control
''' and reports it, or copies the values into an ArticleBudgetaire, saves it and closes.
''' </summary>
Public Class FenetreAjouterModifierUnArticleBudgetaire

    '##########################################################################################################################################################
    'la fonction permet de traiter l'evenement et affiche les informations relatives aux des differents element de la fenetre 
    'lorsque le focus entre ou sort d'un element 
    '##########################################################################################################################################################
    Private Sub ListeZoneTexteSections_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteSections.GotFocus
        ' The hint passed here is the same string that BoutonEnregistrer_Click uses as its error
        ' message for an empty sections list, so the guidance shown on focus matches the message
        ' shown on a failed save.
        Call Affichage_Avec_Curseur(ListeZoneTexteSections, EtiquetteListeZoneTexteSections, "Selectionner la chapitre article", EtiquetteExplication)
    End Sub

    Private Sub ListeZoneTexteSections_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteSections.LostFocus
        ' Every LostFocus handler in this window passes the same control and label as its GotFocus
        ' handler, along with the shared EtiquetteExplication, so both ends of the focus change
        ' work on the same pair of controls.
        Call Affichage_Sons_Curseur(ListeZoneTexteSections, EtiquetteListeZoneTexteSections, EtiquetteExplication)
    End Sub
    Private Sub ListeZoneTexteSections_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteSections.KeyDown
        ' The sections list is the first control in the keyboard chain, so the form itself goes
        ' where the other handlers pass the previous control, and the helper that can also close
        ' the window is used instead of Deplacer_Curseur.
        Call Deplacer_Curseur_Fermer_Fenetre(Me, ListeZoneTexteChapitres, e.KeyCode)
    End Sub
    Private Sub ListeZoneTexteSections_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteSections.KeyPress
        ' Character code 8 is backspace, which is left untouched so deleting still works; every
        ' other key character is replaced with whatever Majuscule_Caractaire returns before the
        ' control receives it.
        If (Asc(e.KeyChar) = 8) Then
        Else
            e.KeyChar = Majuscule_Caractaire(e.KeyChar)
        End If
    End Sub

    Private Sub ListeZoneTexteSections_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteSections.KeyUp

    End Sub

    Private Sub ListeZoneTexteID_Sections_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteID_Sections.GotFocus
        ' The hint matches Entrer_ID_Section in BoutonEnregistrer_Click, and that string is the
        ' same text as the one used for the sections list.
        Call Affichage_Avec_Curseur(ListeZoneTexteID_Sections, EtiquetteListeZoneTexteID_Sections, "Selectionner la chapitre article", EtiquetteExplication)
    End Sub

    Private Sub ListeZoneTexteID_Sections_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteID_Sections.LostFocus
        Call Affichage_Sons_Curseur(ListeZoneTexteID_Sections, EtiquetteListeZoneTexteID_Sections, EtiquetteExplication)
    End Sub
    Private Sub ListeZoneTexteID_Sections_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteID_Sections.KeyDown
        ' This uses the same next control as the sections list, but the sections list stands where
        ' the form stood there, so moving back from the identifier list lands on the visible
        ' sections list instead of leaving the window.
        Call Deplacer_Curseur(ListeZoneTexteSections, ListeZoneTexteChapitres, e.KeyCode)
    End Sub
    Private Sub ListeZoneTexteID_Sections_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteID_Sections.KeyPress
        If (Asc(e.KeyChar) = 8) Then
        Else
            e.KeyChar = Majuscule_Caractaire(e.KeyChar)
        End If
    End Sub

    Private Sub ListeZoneTexteID_Sections_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteID_Sections.KeyUp

    End Sub
    Private Sub ListeZoneTexteChapitres_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteChapitres.GotFocus
        ' The hint text "taper le nom d'article" is the same string as Entrer_Chapitre, so a
        ' failed save on this list shows the message the user already saw here.
        Call Affichage_Avec_Curseur(ListeZoneTexteChapitres, EtiquetteListeZoneTexteChapitres, "taper le nom d'article", EtiquetteExplication)
    End Sub

    Private Sub ListeZoneTexteChapitres_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteChapitres.LostFocus
        Call Affichage_Sons_Curseur(ListeZoneTexteChapitres, EtiquetteListeZoneTexteChapitres, EtiquetteExplication)
    End Sub
    Private Sub ListeZoneTexteChapitres_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteChapitres.KeyDown
        ' In the keyboard chain the chapters list sits between the sections list and the type
        ' list, and the first and second arguments follow that order.
        Call Deplacer_Curseur(ListeZoneTexteSections, ListeZoneTexteType, e.KeyCode)
    End Sub
    Private Sub ListeZoneTexteChapitres_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteChapitres.KeyPress
        If (Asc(e.KeyChar) = 8) Then
        Else
            e.KeyChar = Majuscule_Caractaire(e.KeyChar)
        End If
    End Sub

    Private Sub ListeZoneTexteChapitres_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteChapitres.KeyUp

    End Sub

    Private Sub ListeZoneTexteID_Chapitres_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteID_Chapitres.GotFocus
        ' The hint matches Entrer_ID_Chapitre ("le chapitre"), which differs by one word from the
        ' "la chapitre" strings used for the section controls.
        Call Affichage_Avec_Curseur(ListeZoneTexteID_Chapitres, EtiquetteListeZoneTexteID_Chapitres, "Selectionner le chapitre article", EtiquetteExplication)
    End Sub

    Private Sub ListeZoneTexteID_Chapitres_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteID_Chapitres.LostFocus
        Call Affichage_Sons_Curseur(ListeZoneTexteID_Chapitres, EtiquetteListeZoneTexteID_Chapitres, EtiquetteExplication)
    End Sub
    Private Sub ListeZoneTexteID_Chapitres_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteID_Chapitres.KeyDown
        ' The identifier list is given the visible chapters list as its previous control, the same
        ' way the section identifier list is wired.
        Call Deplacer_Curseur(ListeZoneTexteChapitres, ListeZoneTexteType, e.KeyCode)
    End Sub
    Private Sub ListeZoneTexteID_Chapitres_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteID_Chapitres.KeyPress
        If (Asc(e.KeyChar) = 8) Then
        Else
            e.KeyChar = Majuscule_Caractaire(e.KeyChar)
        End If
    End Sub

    Private Sub ListeZoneTexteID_Chapitres_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteID_Chapitres.KeyUp

    End Sub
    Private Sub ListeZoneTexteType_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteType.GotFocus
        ' The hint is the same string as Entrer_Type, which is the message used when Texte_Liste
        ' rejects this list on save.
        Call Affichage_Avec_Curseur(ListeZoneTexteType, EtiquetteListeZoneTexteType, "Selectionner le type de ce article", EtiquetteExplication)
    End Sub

    Private Sub ListeZoneTexteType_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteType.LostFocus
        Call Affichage_Sons_Curseur(ListeZoneTexteType, EtiquetteListeZoneTexteType, EtiquetteExplication)
    End Sub

    Private Sub ListeZoneTexteType_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteType.KeyDown
        ' The type list sits between chapters and the article text box in the chain.
        Call Deplacer_Curseur(ListeZoneTexteChapitres, ZoneTexteArticle, e.KeyCode)
    End Sub

    Private Sub ListeZoneTexteType_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteType.KeyPress
        If (Asc(e.KeyChar) = 8) Then
        Else
            e.KeyChar = Majuscule_Caractaire(e.KeyChar)
        End If
    End Sub

    Private Sub ListeZoneTexteType_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteType.KeyUp

    End Sub
    Private Sub ZoneTexteArticle_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteArticle.GotFocus
        ' The hint is the same string as Entrer_Article, which is the message used when the
        ' article name fails Texte_Texte with the limit argument 50.
        Call Affichage_Avec_Curseur(ZoneTexteArticle, EtiquetteZoneTexteArticle, "taper la nomination article", EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteArticle_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteArticle.LostFocus
        Call Affichage_Sons_Curseur(ZoneTexteArticle, EtiquetteZoneTexteArticle, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteArticle_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteArticle.KeyDown
        ' The article text box sits between the type list and the code text box in the chain.
        Call Deplacer_Curseur(ListeZoneTexteType, ZoneTexteCodification, e.KeyCode)
    End Sub

    Private Sub ZoneTexteArticle_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteArticle.KeyPress
        If (Asc(e.KeyChar) = 8) Then
        Else
            e.KeyChar = Majuscule_Caractaire(e.KeyChar)
        End If
    End Sub

    Private Sub ZoneTexteArticle_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteArticle.KeyUp

    End Sub
    Private Sub ZoneTexteCodification_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteCodification.GotFocus
        ' The hint keeps the double space so that it is exactly equal to EntrerCodification.
        Call Affichage_Avec_Curseur(ZoneTexteCodification, EtiquetteZoneTexteCodification, "taper le code  article", EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteCodification_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteCodification.LostFocus
        Call Affichage_Sons_Curseur(ZoneTexteCodification, EtiquetteZoneTexteCodification, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteCodification_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteCodification.KeyDown
        ' The save button is the next control after the code text box, so the last input leads
        ' straight to saving.
        Call Deplacer_Curseur(ZoneTexteArticle, BoutonEnregistrer, e.KeyCode)
    End Sub

    Private Sub ZoneTexteCodification_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteCodification.KeyPress

        ' The same backspace rule applies to the code: code 8 passes unchanged and every other
        ' character goes through Majuscule_Caractaire.
        If (Asc(e.KeyChar) = 8) Then
        Else
            e.KeyChar = Majuscule_Caractaire(e.KeyChar)
        End If
    End Sub
    Private Sub BoutonEnregistrer_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.GotFocus
        ' The button variant takes no label argument, since the button has no label of its own;
        ' only the hint and EtiquetteExplication are passed.
        Call Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)
    End Sub

    Private Sub BoutonEnregistrer_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.LostFocus
        ' This clears or restores what the GotFocus handler above set, using the same two
        ' controls.
        Call Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)
    End Sub
    Private Sub BoutonEnregistrer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BoutonEnregistrer.KeyDown
        ' The save button is the end of the chain, so only a previous control (the code text box)
        ' is given, together with the key code.
        Call Deplacer_Curseur_Echap(ZoneTexteCodification, e.KeyCode)
    End Sub


    Private Sub ZoneTexteCodification_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteCodification.KeyUp

    End Sub

    '############################################################################################################################################################
    'la procedure permet de coloriser de changer la couleur des etiquette selon le cas(en cas de modification on a la couleur jaune ou d'ajoute vert 
    ' ces etiquette associe au differents composant d'ajout ou modification pour avoir les informations cles a stocker ici il depend du choix 
    ' de l'utlisateur affiche dans l'etiquette principale si c'est modifier ou bien ajouter
    '#############################################################################################################################################################
    Private Sub EtiquetteIdentification_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteIdentification.TextChanged
        Dim position As Integer
        ' InStr returns the 1-based position of "Modifier" in the title, or 0 when the text does
        ' not contain it; for example "Modifier un article" gives 1 (modify, yellow) and "Ajouter
        ' un article" gives 0 (add, green).
        position = InStr(EtiquetteFenetre.Text, "Modifier")
        ' The colour is chosen at the moment this label's text changes, so the caller must set
        ' EtiquetteFenetre.Text before filling the label; otherwise the label keeps the colour of
        ' the mode that was active earlier.
        If position > 0 Then
            EtiquetteIdentification.BackColor = Color.Yellow
            ' Every TextChanged handler below also repaints EtiquetteExplication and
            ' EtiquetteFenetre. They all test the same title, so the last label changed cannot
            ' leave those two shared labels in a different colour from the others.
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteIdentification.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    Private Sub EtiquetteID_Minister_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteID_Minister.TextChanged
        Dim position As Integer
        ' This has the same mode test as EtiquetteIdentification_TextChanged, applied to the
        ' minister identifier label, which later becomes ID_Minister on save and filters the
        ' sections on load.
        position = InStr(EtiquetteFenetre.Text, "Modifier")
        If position > 0 Then
            EtiquetteID_Minister.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteID_Minister.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    Private Sub EtiquetteMinister_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteMinister.TextChanged
        Dim position As Integer
        ' This recolours the minister name label, which is validated on save but is not copied
        ' into the saved article.
        position = InStr(EtiquetteFenetre.Text, "Modifier")
        If position > 0 Then
            EtiquetteMinister.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteMinister.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    Private Sub EtiquetteID_Section_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteID_Section.TextChanged
        Dim position As Integer
        ' The section identifier label is recoloured here. Its text is what the chapter filter,
        ' the section windows and the saved ID_Section all read.
        position = InStr(EtiquetteFenetre.Text, "Modifier")
        If position > 0 Then
            EtiquetteID_Section.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteID_Section.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    Private Sub EtiquetteCodificationSection_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteCodificationSection.TextChanged
        Dim position As Integer
        ' The section code label is only checked for content on save; its value is not stored with
        ' the article.
        position = InStr(EtiquetteFenetre.Text, "Modifier")
        If position > 0 Then
            EtiquetteCodificationSection.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteCodificationSection.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    Private Sub EtiquetteSection_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteSection.TextChanged
        Dim position As Integer
        ' The section name label is passed to Synchroniser_Listes_Zone_de_Texte_Sections when a
        ' section is picked, and it is recoloured here under the same mode test.
        position = InStr(EtiquetteFenetre.Text, "Modifier")
        If position > 0 Then
            EtiquetteSection.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteSection.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    Private Sub EtiquetteID_Chapitre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteID_Chapitre.TextChanged
        Dim position As Integer
        ' The chapter identifier label is the source of ID_Chapitre on save and of the chapter
        ' loaded by BoutonModifierChapitre_Click.
        position = InStr(EtiquetteFenetre.Text, "Modifier")
        If position > 0 Then
            EtiquetteID_Chapitre.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteID_Chapitre.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    Private Sub EtiquetteCodificationChapitre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteCodificationChapitre.TextChanged
        Dim position As Integer
        ' The chapter code label is only checked for content on save; its value is not stored with
        ' the article.
        position = InStr(EtiquetteFenetre.Text, "Modifier")
        If position > 0 Then
            EtiquetteCodificationChapitre.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteCodificationChapitre.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    Private Sub EtiquetteChapitre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteChapitre.TextChanged
        Dim position As Integer
        ' The chapter name label is passed to Synchroniser_Listes_Zone_de_Texte_Chapitres when a
        ' chapter is picked, and it is recoloured under the same mode test.
        position = InStr(EtiquetteFenetre.Text, "Modifier")
        If position > 0 Then
            EtiquetteChapitre.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteChapitre.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    '##############################################################################################################################################################################
    'La procedure permet la recuperation des information de la fenetre afin de les verifier 
    ' si les données sont verifiées alors elles seront enregistrées sinon un message d'erreur informatif se mettra en place
    ' la preparation des informations a enregistrer,la verifaication de ces informations,le choix entre ajout ou modification sont 
    ' traiter par cette fonction
    '##############################################################################################################################################################################
    '''''''''''''''''''''gestion de l'evenement appeler soit par le bouton enregistrer ou en cliquant sur enter''''''''''''''''''
    Private Sub BoutonEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.Click

        'declaration des variables utiliser pour verifier et repeter la saisie
        '''''''''''''''''''''''''''''''''' gestion des elemnt de la fenetre principale
        Dim Verification_Minister As Boolean 'cette variable permet de Verifier si tous les champs sont bien remplis
        '''''''''''''''''''''''''''''''''''''gestion des champs de saisie de la fenetre  secondaire
        Dim Saisie_Minister As Boolean 'Verifier si la saisie est bien remplie pour ajouter un minister
        ' Like every Boolean local in this method, these flags start as False and become True only
        ' when their check passes.
        Dim Saisie_ID_Minister As Boolean 'Verifier si la saisie est bien remplie pour ajouter ID minister
        Dim Saisie_Identification As Boolean 'Verifier si le saisie identification est bien rempli
        '''''''''''''''''''''''''''''''''''''''''

        '''''''''''''''
        ' verifaication avant enregistrement des information concernant les articles budgetaire et gere  la veracite des champs puis 
        ' prepare les articles sur une nvrle variable
        ' verifier si les champs necessaire pour ajouter un article budgetaire sont bien remplie dans l'edition et la verification
        ' si ce n'est pas le cas on met un message informatif et on met le curseur sur le champs en question
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim Erreur_De_Saisie As String = "" ' cette chaine permet de stocker le message informatif quand un champ est vide 

        ' Each check below sets its own flag and, on failure, overwrites Erreur_De_Saisie. The
        ' message that remains therefore belongs to the last failing check in this order, not the
        ' first. For example, if both the code and the type are empty, the type message is the one
        ' shown.
        Dim Saisie_Article, Saisie_Type, Saisie_Codification As Boolean
        Dim Saisie_ID_Chapitre, Saisie_ID_Section, Saisie_Section, Saisie_Chapitre As Boolean
        Dim Saisie_Etiquette_Chapitre, Saisie_Codification_Chapitre, Saisie_Etiquette_ID_Chapitre As Boolean
        Dim Saisie_Etiquette_Section, Saisie_Codification_Section, Saisie_Etiquette_ID_Section As Boolean
        ' The fields of this value are filled only in the valid branch, just before it is handed
        ' to the add or modify routine.
        Dim Un_Article_Budgetaire_charger As Operations_Sur_Tableau_Articles_Budgetaires.ArticleBudgetaire

        Dim EntrerCodification As String = "taper le code  article"
        ' Free-text fields and labels are checked with Texte_Texte, given the limit argument 10
        ' for codes and identifiers and 50 for names; the drop-down lists use Texte_Liste, which
        ' also receives the list control itself.
        Select Case Texte_Texte(ZoneTexteCodification.Text, 10)
            Case False 'gere le cas vide
                Saisie_Codification = False
                Erreur_De_Saisie = EntrerCodification
            Case True
                Saisie_Codification = True
        End Select

        Dim Entrer_Article As String = "taper la nomination article"
        Select Case Texte_Texte(ZoneTexteArticle.Text, 50)
            Case False 'gere le cas vide
                Saisie_Article = False
                Erreur_De_Saisie = Entrer_Article
            Case True
                Saisie_Article = True
        End Select

        Dim Entrer_Type As String = "Selectionner le type de ce article"
        ' The type is validated through Texte_Liste with its own list passed in, and its text is
        ' stored as Type on save.
        Select Case Texte_Liste(ListeZoneTexteType.Text, ListeZoneTexteType)
            Case False 'gere le cas vide
                Saisie_Type = False
                Erreur_De_Saisie = Entrer_Type
            Case True
                Saisie_Type = True
        End Select

        Dim Entrer_ID_Chapitre As String = "Selectionner le chapitre article"
        ' The chapter identifier list is validated here, but the saved ID_Chapitre is read from
        ' EtiquetteID_Chapitre, so both the list and the label must hold a value.
        Select Case Texte_Liste(ListeZoneTexteID_Chapitres.Text, ListeZoneTexteID_Chapitres)
            Case False 'gere le cas vide
                Saisie_ID_Chapitre = False
                Erreur_De_Saisie = Entrer_ID_Chapitre
            Case True
                Saisie_ID_Chapitre = True
        End Select

        Dim Entrer_Chapitre As String = "taper le nom d'article"
        Select Case Texte_Liste(ListeZoneTexteChapitres.Text, ListeZoneTexteChapitres)
            Case False 'gere le cas vide
                Saisie_Chapitre = False
                Erreur_De_Saisie = Entrer_Chapitre
            Case True
                Saisie_Chapitre = True
        End Select

        Dim Entrer_ID_Section As String = "Selectionner la chapitre article"
        ' Entrer_ID_Section, Entrer_Section and EntrerChapitre hold the same text. When any of
        ' them is the last error, the Select Case further down matches the first of these cases
        ' and focuses ListeZoneTexteID_Sections.
        Select Case Texte_Liste(ListeZoneTexteID_Sections.Text, ListeZoneTexteID_Sections)
            Case False 'gere le cas vide
                Saisie_ID_Section = False
                Erreur_De_Saisie = Entrer_ID_Section
            Case True
                Saisie_ID_Section = True
        End Select

        Dim Entrer_Section As String = "Selectionner la chapitre article"
        Select Case Texte_Liste(ListeZoneTexteSections.Text, ListeZoneTexteSections)
            Case False 'gere le cas vide
                Saisie_Section = False
                Erreur_De_Saisie = Entrer_Section
            Case True
                Saisie_Section = True
        End Select

        Dim EntrerChapitre As String = "Selectionner la chapitre article"
        ' Apart from its TextChanged handler, this file writes this label only by passing it to
        ' the chapter synchronisation call, so it stays empty here until a chapter has been
        ' picked.
        Select Case Texte_Texte(EtiquetteChapitre.Text, 50)
            Case False 'gere le cas vide
                Saisie_Etiquette_Chapitre = False
                Erreur_De_Saisie = EntrerChapitre
            Case True
                Saisie_Etiquette_Chapitre = True
        End Select

        Dim EntrerCodificationChapitre As String = "taper le code de article"
        Select Case Texte_Texte(EtiquetteCodificationChapitre.Text, 10)
            Case False 'gere le cas vide
                Saisie_Codification_Chapitre = False
                Erreur_De_Saisie = EntrerCodificationChapitre
            Case True
                Saisie_Codification_Chapitre = True
        End Select

        Dim Identificateur_Auto_Chapitre As String = "Identificateur Auto. importer par system"
        ' The chapter identifier label is checked with the limit argument 10, the same one used
        ' for the other identifiers.
        Select Case Texte_Texte(EtiquetteID_Chapitre.Text, 10)
            Case False 'gere le cas vide
                Saisie_Etiquette_ID_Chapitre = False
                Erreur_De_Saisie = Identificateur_Auto_Chapitre
            Case True
                Saisie_Etiquette_ID_Chapitre = True
        End Select

        '''''''''''''''''''''''''''''traitement des information de la fenetre secondaire'''''''''''''''''''''''''''
        Dim Entrer_Section_Appartenance As String = "Selectionner la section article"
        ' The section checks run after the chapter checks, so a missing section overrides any
        ' chapter message that was set before it.
        Select Case Texte_Texte(EtiquetteSection.Text, 50)
            Case False 'gere le cas vide
                Saisie_Etiquette_Section = False
                Erreur_De_Saisie = Entrer_Section_Appartenance
            Case True
                Saisie_Etiquette_Section = True
        End Select

        Dim EntrerCodificationSection As String = "taper le code section"
        Select Case Texte_Texte(EtiquetteCodificationSection.Text, 10)
            Case False 'gere le cas vide
                Saisie_Codification_Section = False
                Erreur_De_Saisie = EntrerCodificationSection
            Case True
                Saisie_Codification_Section = True
        End Select

        Dim Identificateur_Section As String = "Selectionner la section d'article"
        ' The section identifier label supplies ID_Section on save, so it is checked separately
        ' from the section lists.
        Select Case Texte_Texte(EtiquetteID_Section.Text, 10)
            Case False 'gere le cas vide
                Saisie_Etiquette_ID_Section = False
                Erreur_De_Saisie = Identificateur_Section
            Case True
                Saisie_Etiquette_ID_Section = True
        End Select

        '''''''''''''''''''''''''''minister'''''''''''''''''''''''''''
        Dim Entrer_Minister_Appartenance As String = "Selectionner le minister"
        ' The minister checks come near the end, so if the minister labels are empty their message
        ' replaces any earlier one.
        Select Case Texte_Texte(EtiquetteMinister.Text, 50)
            Case False 'gere le cas vide
                Saisie_Minister = False
                Erreur_De_Saisie = Entrer_Minister_Appartenance
            Case True
                Saisie_Minister = True
        End Select

        Dim Identificateur_Minister As String = "Identificateur minister auto importer"
        ' EtiquetteID_Minister is not set anywhere in this file, so this check depends on the
        ' caller having filled it before the window opened.
        Select Case Texte_Texte(EtiquetteID_Minister.Text, 10)
            Case False 'gere le cas vide
                Saisie_ID_Minister = False
                Erreur_De_Saisie = Identificateur_Minister
            Case True
                Saisie_ID_Minister = True
        End Select

        Dim Identificateur_Auto As String = "Identificateur Auto. claculer par system"
        ' This is the last check, so an empty article identifier hides every other error message.
        Select Case Texte_Texte(EtiquetteIdentification.Text, 10)
            Case False 'gere le cas vide
                Saisie_Identification = False
                Erreur_De_Saisie = Identificateur_Auto
            Case True
                Saisie_Identification = True
        End Select
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Verification_Minister = Saisie_Identification And Saisie_ID_Minister And Saisie_Minister And Saisie_Etiquette_ID_Section And Saisie_Section And Saisie_ID_Section And Saisie_Codification_Section And Saisie_Etiquette_Section And Saisie_Etiquette_ID_Chapitre And Saisie_Codification_Chapitre And Saisie_Chapitre And Saisie_ID_Chapitre And Saisie_Etiquette_Chapitre And Saisie_Type And Saisie_Article And Saisie_Codification ' les conditions necessaires pour enregistrer
        ' All sixteen flags are joined with And, which in VB does not short-circuit, and every one
        ' must be True to save; a single empty field or label sends the flow to the error branch.
        If Verification_Minister = False Then ' test si les champs sont bien proprement remplies

            ' Case values are compared in order and the first equal one wins. Only the seven
            ' controls the user edits are listed. Because three of the strings are equal, a
            ' section-list error and the chapter-label error both end on the section identifier
            ' list.
            Select Case Erreur_De_Saisie 'traiter les cas de saisie ces designation sur les champs de la fentre principale
                Case EntrerCodification
                    ZoneTexteCodification.Focus()
                Case Entrer_Article
                    ZoneTexteArticle.Focus()
                Case Entrer_Type
                    ListeZoneTexteType.Focus()
                Case Entrer_ID_Chapitre
                    ListeZoneTexteID_Chapitres.Focus()
                Case Entrer_Chapitre
                    ListeZoneTexteChapitres.Focus()
                Case Entrer_ID_Section
                    ListeZoneTexteID_Sections.Focus()
                Case Entrer_Section
                    ListeZoneTexteSections.Focus()

                ' Messages about the labels (chapter and section names, codes and identifiers,
                ' minister, article identification) fall here and move no focus, since those
                ' values come from selections or from the caller and cannot be typed.
                Case Else
            End Select


            ' Only one message is shown even when several fields fail. Fixing that field and
            ' saving again brings up the next remaining message.
            MsgBox(Erreur_De_Saisie)
        Else ' condition else ver.... valide pour enregistrer
            'preparer l'ajout ou modification via un structure 
            '''''''''''''''''''''''''''champs associe au article'''''''''''''''''''''''''''''
            Un_Article_Budgetaire_charger.Codification = ZoneTexteCodification.Text
            ' The article name and type are copied as typed; they have already passed Texte_Texte
            ' and Texte_Liste above.
            Un_Article_Budgetaire_charger.Article = ZoneTexteArticle.Text
            Un_Article_Budgetaire_charger.Type = ListeZoneTexteType.Text

            '''''''''''''''''''''''''''''''champs associe au chapitre'''''''''''''''''''''''''

            Un_Article_Budgetaire_charger.ID_Chapitre = EtiquetteID_Chapitre.Text

            ''''''''''''''''''''''''''secton'''''''''''''''''''''''''''''''''''''''
            Un_Article_Budgetaire_charger.ID_Section = EtiquetteID_Section.Text

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''minister/ Division'''''''''''''''''''

            Un_Article_Budgetaire_charger.ID_Minister = EtiquetteID_Minister.Text
            ' Only identifiers are stored for chapter, section and minister; their names and codes
            ' were checked but are not copied into the article.
            Un_Article_Budgetaire_charger.Identification = EtiquetteIdentification.Text

            ' This is the same InStr test that drives the label colours, so a yellow window always
            ' takes the modify path and a green one the add path.
            If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then ' si l'operation est modifier on appel la routine modification
                '''''''''''''''''''''''''''''''''''''''''''''' modification d'une entre dans le tableau articles budgetaire'''''''''''''''''''''''''''''''''''''' 
                Call Modifier_Un_Article_Budgetaire(Un_Article_Budgetaire_charger)
                ' The window closes right after the call returns; this method does not look at any
                ' result from Modifier_Un_Article_Budgetaire.
                Me.Close()
            Else ' si l'operation est ajouter on appel la routine ajout
                ''''''''''''''''''''''''''''''''''''''''''''''''''ajout d'une entre dans le tableau articles budgetaire''''''''''''''''''''''''''''''''''''''''''''
                Call Ajouter_Un_Article_Budgetaire(Un_Article_Budgetaire_charger)
                ' The add path closes the window the same way, without checking a result from
                ' Ajouter_Un_Article_Budgetaire.
                Me.Close()
            End If

        End If

    End Sub
    '#######################################################################################################################################################################################
    'en appuyant le bouton annuler on ferme'
    Private Sub BoutonAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click
        ' Closing raises FormClosed, which disposes the form, so cancelling and saving end the
        ' same way.
        Me.Close()
    End Sub
    '#######################################################################################################################################################################################

    '############################################################################################################################################################
    ' en cliquant la combination alt + f4 pour fermer la fenetre l'evenement qui traite la touche echap ne peut etre activé 
    ' alors on capture l'evenement close de la fenetre et la fermeture se fait directement
    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Once disposed, this form object cannot be shown again. With VB default form instances,
        ' the next access through the form's name creates a new instance with empty fields.
        Me.Dispose()
    End Sub
    '############################################################################################################################################################
    'ce button permet d'appeler une fenetre afin d'ajouter une section

    Private Sub BoutonAjouterUneSection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAjouterUneSection.Click
        ' The title is set first because the section window's mode is read from its
        ' EtiquetteFenetre text; "00000" is placed as its identification for a section that does
        ' not exist yet.
        FenetreAjouterModifierUneSection.EtiquetteFenetre.Text = "Ajouter une nouvelle section"
        FenetreAjouterModifierUneSection.EtiquetteIdentification.Text = "00000"
        ' The minister currently in this window is passed to the section window, so the new
        ' section is attached to the same minister used to filter the sections list on load.
        Call Operations_Sur_Tableau_Ministers.Selection_Un_Minister_Mixte(EtiquetteID_Minister.Text, FenetreAjouterModifierUneSection)
        ' ShowDialog blocks until the section window closes. The sections list here is not
        ' reloaded afterwards, so a new section appears only when this window is opened again.
        FenetreAjouterModifierUneSection.ShowDialog()
    End Sub

    '#############################################################################################################################################################
    'le button permet de charger la fenetre apres avoir chargé l'information de la section dans la quelle on veut faire le changement si le choix est possible
    '
    Private Sub BoutonModifierSection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonModifierSection.Click
        ' The title is changed before the load is attempted, so if Charger_Une_Section_A_Modifier
        ' returns False the section window keeps the "Modifier" title but is not shown.
        FenetreAjouterModifierUneSection.EtiquetteFenetre.Text = "Modifier une section"
        ' The section to edit is the one in EtiquetteID_Section. With no section picked, that
        ' label is empty and the result of the load call decides whether anything opens.
        If (Charger_Une_Section_A_Modifier(EtiquetteID_Section.Text, FenetreAjouterModifierUneSection)) Then
            ' The minister is loaded into the section window only after the section loaded
            ' successfully, and it always comes from this window's EtiquetteID_Minister.
            Call Operations_Sur_Tableau_Ministers.Selection_Un_Minister_Mixte(EtiquetteID_Minister.Text, FenetreAjouterModifierUneSection)
            FenetreAjouterModifierUneSection.ShowDialog()
        End If
    End Sub
    '#############################################################################################################################################################
    'a l'ouverture de la fenetre on realise un filtrage sur les info necessaire pour le fonctionnement des algoritmes
    '#############################################################################################################################################################
    Private Sub FenetreAjouterModifierUnArticleBudgetaire_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Single quotes in the identifier are doubled so the value stays inside the SQL string
        ' literal; for example an identifier O'B becomes 'O''B'. Without % or _ in the value, Like
        ' here matches the whole identifier exactly.
        Dim Expression_Filtrage = "Select * From Sections where ID_Minister Like '" + Replace(EtiquetteID_Minister.Text, "'", "''") + "'"
        ' Both section lists, identifiers and names, are filled from the same query so they can
        ' later be kept in step by Synchroniser_Listes_Zone_de_Texte_Sections.
        Call Operations_Sur_Tableau_Sections.Filtere_TABLEAU_Sections_Sur_Liste_Zone_Texte(ListeZoneTexteID_Sections, ListeZoneTexteSections, Expression_Filtrage)

    End Sub

    '#############################################################################################################################################################
    'en cliquant sur un item nouveau dans la liste des zone de texte sections
    '#############################################################################################################################################################

    Private Sub ListeZoneTexteSections_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteSections.SelectedIndexChanged
        ' This runs before the new section is applied, so the chapter side is handled before the
        ' chapter lists are refilled below.
        Call Initialisation_Un_Chapitre_Selectionner(Me)
        ' EtiquetteID_Section is passed to this call before the next two lines read its text. The
        ' section details and the chapter filter therefore use whatever value this call leaves in
        ' that label.
        Call Synchroniser_Listes_Zone_de_Texte_Sections(ListeZoneTexteID_Sections, ListeZoneTexteSections, EtiquetteID_Section, EtiquetteSection)
        Call Selection_Une_Section_Mixte(EtiquetteID_Section.Text, Me)
        ' The chapter query is escaped and matched the same way as the section query on load, but
        ' it is keyed on the section identifier just chosen.
        Dim Expression_Filtrage = "Select * From Chapitres Where ID_Section Like '" + Replace(EtiquetteID_Section.Text, "'", "''") + "'"
        ' The chapter lists are refilled only when the section changes, so they always belong to
        ' the section shown in EtiquetteID_Section.
        Call Operations_Sur_Tableau_Chapitres.Filtere_TABLEAU_Chapitres_Sur_Liste_Zone_Texte(ListeZoneTexteID_Chapitres, ListeZoneTexteChapitres, Expression_Filtrage)
    End Sub

    Private Sub ListeZoneTexteChapitres_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteChapitres.SelectedIndexChanged
        ' The chapter labels are passed here before Selection_Un_Chapitre_Mixte reads
        ' EtiquetteID_Chapitre, so the order of these two calls matters.
        Call Synchroniser_Listes_Zone_de_Texte_Chapitres(ListeZoneTexteID_Chapitres, ListeZoneTexteChapitres, EtiquetteID_Chapitre, EtiquetteChapitre)
        Call Selection_Un_Chapitre_Mixte(EtiquetteID_Chapitre.Text, Me)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAjouterChapitre.Click
        ' Adding a chapter needs a parent section, so the title is set and then the current
        ' section is loaded before the chapter window opens.
        FenetreAjouterModifierUnChapitre.EtiquetteFenetre.Text = "Ajouter un chapitre"
        If (Charger_Une_Section(EtiquetteID_Section.Text)) Then
            Call Charger_Un_Chapitre_A_Modifier("xxxx", FenetreAjouterModifierUnChapitre) 'donne une identification speciale a ajoute car il n'existe pas un seul ident de chapitre 
            ' SectionCharger is read right after Charger_Une_Section returned True, so these
            ' values reflect the section that was just loaded.
            FenetreAjouterModifierUnChapitre.EtiquetteID_Minister.Text = Operations_Sur_Tableau_Sections.SectionCharger.ID_Minister ' Id minister retourné après la lecture de tableau section a travers une structure
            ' The chapter window receives the loaded section's Identification rather than this
            ' window's label text, keeping the minister and section identifiers from the same
            ' record.
            FenetreAjouterModifierUnChapitre.EtiquetteID_Section.Text = Operations_Sur_Tableau_Sections.SectionCharger.Identification
            FenetreAjouterModifierUnChapitre.ShowDialog()

        Else
            ' When no section could be loaded, the chapter window is not opened. Its title has
            ' already been changed to "Ajouter un chapitre" by this point.
            MsgBox("selectionner une section")

        End If


    End Sub

    Private Sub BoutonModifierChapitre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonModifierChapitre.Click
        ' As in the section case, the title is written before any load, so a failed load leaves
        ' the chapter window with this title but unseen.
        FenetreAjouterModifierUnChapitre.EtiquetteFenetre.Text = "Modifier un chapitre"
        ' The chapter is loaded first and the section second; the window opens only if both loads
        ' return True.
        If (Charger_Un_Chapitre_A_Modifier(EtiquetteID_Chapitre.Text, FenetreAjouterModifierUnChapitre)) Then
            If (Charger_Une_Section(EtiquetteID_Section.Text)) Then
                ' The minister and section identifiers come from SectionCharger, filled by the
                ' Charger_Une_Section call just above, not from this window's labels.
                FenetreAjouterModifierUnChapitre.EtiquetteID_Minister.Text = Operations_Sur_Tableau_Sections.SectionCharger.ID_Minister ' Id minister retourné après la lecture de tableau section a travers une structure
                FenetreAjouterModifierUnChapitre.EtiquetteID_Section.Text = Operations_Sur_Tableau_Sections.SectionCharger.Identification
                FenetreAjouterModifierUnChapitre.ShowDialog()

            Else
                ' A failed section load reuses the chapter message, so the user sees the same text
                ' whichever of the two loads failed.
                MsgBox("selectionner un chapitre a modifier")

            End If
        Else
            ' This is reached when EtiquetteID_Chapitre does not lead to a loadable chapter, for
            ' example when no chapter has been picked yet.
            MsgBox("selectionner un chapitre a modifier")

        End If


    End Sub

    Private Sub ListeZoneTexteType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteType.SelectedIndexChanged

    End Sub
End Class
