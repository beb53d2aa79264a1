''' <summary>
''' This form adds or modifies one budget line for one establishment and year. The caller fills the
''' hidden id labels and the title before showing it. The title selects the mode, and the colours
''' follow it: yellow for modification, green-yellow for adding.
''' </summary>
Public Class FenetreAjouterModifierUnDetailBudget


    '        Si cette etiquette "EtiquetteFenetre" contient le mot Modifier alors on est dans 
    '        une opperation de modification.
    '   9---------------------------------------------------------------------------------------------
    Private Sub ListeZoneTexteArticles_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteArticles.GotFocus
        ' The hint text is shown in EtiquetteExplication while the list has focus.
        Affichage_Avec_Curseur(ListeZoneTexteArticles, _
                               EtiquetteListeZoneTexteArticles, _
                               "Selectionner un article budgetaire", _
                               EtiquetteExplication)
    End Sub
    Private Sub ListeZoneTexteArticles_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteArticles.LostFocus
        Affichage_Sons_Curseur(ListeZoneTexteArticles, EtiquetteListeZoneTexteArticles, EtiquetteExplication)
    End Sub
    Private Sub ListeZoneTexteArticles_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteArticles.KeyDown
        '            Deplace le curseur sur son ordre si une touche specifique est appuyer sinon on va
        '            deplace le curseur sur le prochain champs la ou la ListeZoneTexteSubstanseCommune_Textstanse
        '            pas appuyer et passe al nouveau champs.
        Deplacer_Curseur_Fermer_Fenetre(Me, _
                                        ZoneTexteMontant, _
                                        e.KeyCode)
    End Sub

    Private Sub ListeZoneTexteArticles_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteArticles.KeyPress
        '                On elimine le retoure arrierre et on empeche l'utilisateur d'voir la posibilité d'ecrir
        '                un caractaire speciale. On utilise une fonction globale qui se trouve dans le 
        '                Modules_Substanse_Commune.biblio_specifique_a_visual_basic. 
        'On elimine le retoure arrierre.
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)

    End Sub

    Private Sub ListeZoneTexteArticles_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteArticles.KeyUp

    End Sub


    Private Sub ListeZoneTexteID_Articles_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteID_Articles.GotFocus

        Affichage_Avec_Curseur(ListeZoneTexteID_Articles, EtiquetteListeZoneTexteID_Articles, _
                               "Selectionner un identificateur article budgetaire", _
                               EtiquetteExplication)
    End Sub
    Private Sub ListeZoneTexteID_Articles_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteID_Articles.LostFocus
        Affichage_Sons_Curseur(ListeZoneTexteID_Articles, EtiquetteListeZoneTexteID_Articles, EtiquetteExplication)
    End Sub
    Private Sub ListeZoneTexteID_Articles_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteID_Articles.KeyDown
        '            Deplace le curseur sur son ordre si une touche specifique est appuyer sinon on va
        '            deplace le curseur sur le prochain champs la ou la ListeZoneTexteSubstanseCommune_Textstanse
        '            pas appuyer et passe al nouveau champs.
        Deplacer_Curseur(ListeZoneTexteArticles, ZoneTexteMontant, e.KeyCode)
    End Sub
    Private Sub ListeZoneTexteID_Articles_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteID_Articles.KeyPress

        'On elimine le retoure arrierre.
        If Asc(e.KeyChar) = 8 Then Exit Sub
        ' Backspace passes through unchanged. Other keys are replaced by the result of
        ' Majuscule_Caractaire.
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    Private Sub ListeZoneTexteID_Articles_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteID_Articles.KeyUp

    End Sub
    Private Sub ZoneTexteMontant_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteMontant.GotFocus

        Affichage_Avec_Curseur(ZoneTexteMontant, EtiquetteZoneTexteMontant, _
                               "sizer le montant article budgetaire", _
                               EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteMontant_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteMontant.LostFocus
        Affichage_Sons_Curseur(ZoneTexteMontant, EtiquetteZoneTexteMontant, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteMontant_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontant.KeyDown

        '            Deplace le curseur sur son ordre si une touche specifique est appuyer sinon on va
        '            deplace le curseur sur le prochain champs la ou la ZoneTexteMontant
        '           pas appuyer et passe al nouveau champs.
        Deplacer_Curseur(ListeZoneTexteArticles, BoutonEnregistrer, e.KeyCode)
    End Sub
    Private Sub ZoneTexteMontant_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteMontant.KeyPress
        '                On elimine le retoure arrierre et on empeche l'utilisateur d'voir la posibilite d'ecrir
        '                un caractaire speciale. On utilise une fonction global qui ce trouve dans le 
        '                Modules_Substanse_Commune.biblio_specifique_a_visual_basic. 
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Caractaire_Chifre(e.KeyChar)

    End Sub
    '--------------------------------------------------------------------

    Private Sub BoutonEnregistrer_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.GotFocus
        Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, _
                                     "Verifier bien vos champs puis appyer sur entrer pour enregistrer", _
                                      EtiquetteExplication)
    End Sub
    Private Sub BoutonEnregistrer_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.LostFocus
        Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)
    End Sub

    Private Sub BoutonEnregistrer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BoutonEnregistrer.KeyDown
        ' This moves the cursor back to the amount box.
        Deplacer_Curseur_Echap(ZoneTexteMontant, e.KeyCode)
    End Sub
    Private Sub ZoneTexteMontant_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontant.KeyUp

    End Sub

    '       Configure il y a 3 etiquettes qui sont en memoir avec chaque chifre d'identification actuel et precedent afin de savoir s'il y a eu des modification
    '   1---------------------------------------------------------------------------------------------
    Private Sub EtiquetteIdentification_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteIdentification.TextChanged
        Dim PositionModifier As Integer

        ' The mode depends only on whether the title contains "Modifier". The designer title
        ' "Ajouter/Modifier" already contains it, so the form is in modification mode unless the
        ' caller changes the title. InStr returns 0 when the word is absent, and the search is
        ' case-sensitive unless Option Compare Text is set.
        PositionModifier = InStr(EtiquetteFenetre.Text, "Modifier")
        If PositionModifier > 0 Then
            'On est dans le cas de la modification.
            EtiquetteIdentification.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
            EtiquetteMontantBudgetReste.BackColor = Color.Yellow
            EtiquetteMontantBudgetSizer.BackColor = Color.Yellow
            EtiquetteType.BackColor = Color.Yellow
            EtiquetteCodification.BackColor = Color.Yellow
            EtiquetteAnneGestion.BackColor = Color.Yellow
            EtiquetteArticle.BackColor = Color.Yellow
            EtiquetteAncienMontant.BackColor = Color.Yellow
        Else
            ' On est dans le cas d'un ajout.
            EtiquetteIdentification.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
            EtiquetteMontantBudgetReste.BackColor = Color.GreenYellow
            EtiquetteMontantBudgetSizer.BackColor = Color.GreenYellow
            EtiquetteType.BackColor = Color.GreenYellow
            EtiquetteCodification.BackColor = Color.GreenYellow
            EtiquetteAnneGestion.BackColor = Color.GreenYellow
            EtiquetteArticle.BackColor = Color.GreenYellow
            EtiquetteAncienMontant.BackColor = Color.GreenYellow

        End If
    End Sub
    ''' <summary>
    ''' Every label listed here recolours EtiquetteID_Budget, whichever one raised the event.
    ''' </summary>
    Private Sub EtiquetteID_Budget_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteID_Budget.TextChanged, _
                                                                                                                            EtiquetteID_Minister.TextChanged, _
                                                                                                                            EtiquetteID_Etablissement.TextChanged, _
                                                                                                                            EtiquetteMontantBudgetSizer.TextChanged, _
                                                                                                                            EtiquetteMontantBudgetReste.TextChanged, _
                                                                                                                            EtiquetteAnneGestion.TextChanged
        '         Si le texte present dans l etiquette "EtiquetteFenetre" contient le mot Modifier alors on est dans 
        '           une opperation de modification.
        Dim PositionModifier As Integer

        PositionModifier = InStr(EtiquetteFenetre.Text, "Modifier")
        If PositionModifier > 0 Then
            'On est dans le cas de la modification.
            EtiquetteID_Budget.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            ' On est dans le cas d'un ajout.
            EtiquetteID_Budget.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow

        End If
    End Sub
    Private Sub EtiquetteID_Section_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteID_Section.TextChanged
        '         Si le texte present dans l etiquette "EtiquetteFenetre" contient le mot Modifier alors on est dans 
        '           une opperation de modification.
        Dim PositionModifier As Integer

        PositionModifier = InStr(EtiquetteFenetre.Text, "Modifier")
        If PositionModifier > 0 Then
            'On est dans le cas de la modification.
            EtiquetteID_Section.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            ' On est dans le cas d'un ajout.
            EtiquetteID_Section.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow

        End If
    End Sub
    ''' <summary>
    ''' The code, type and old-amount labels share this handler, so a change to any of them
    ''' recolours EtiquetteID_Chapitre.
    ''' </summary>
    Private Sub EtiquetteID_Chapitre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteID_Chapitre.TextChanged, _
                                                                                                                            EtiquetteCodification.TextChanged, _
                                                                                                                            EtiquetteType.TextChanged, _
                                                                                                                            EtiquetteAncienMontant.TextChanged
        '         Si le texte present dans l etiquette "EtiquetteFenetre" contient le mot Modifier alors on est dans 
        '           une opperation de modification.
        Dim PositionModifier As Integer

        PositionModifier = InStr(EtiquetteFenetre.Text, "Modifier")
        If PositionModifier > 0 Then
            'On est dans le cas de la modification.
            EtiquetteID_Chapitre.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            ' On est dans le cas d'un ajout.
            EtiquetteID_Chapitre.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow

        End If
    End Sub
    Private Sub EtiquetteID_Article_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteID_Article.TextChanged


        Dim PositionModifier As Integer

        PositionModifier = InStr(EtiquetteFenetre.Text, "Modifier")
        If PositionModifier > 0 Then
            'On est dans le cas de la modification.
            EtiquetteID_Article.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            ' On est dans le cas d'un ajout.
            EtiquetteID_Article.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow

        End If

    End Sub
    Private Sub EtiquetteArticle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteArticle.TextChanged


        Dim PositionModifier As Integer

        PositionModifier = InStr(EtiquetteFenetre.Text, "Modifier")
        If PositionModifier > 0 Then
            'On est dans le cas de la modification.
            EtiquetteArticle.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            ' On est dans le cas d'un ajout.
            EtiquetteArticle.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow

        End If

    End Sub

    ''' <summary>
    ''' This checks every field, then saves the change in amount through Modifier_Un_Detail_Budget
    ''' or Ajouter_Un_Detail_Budget. After an add, the form stays open for the next line.
    ''' </summary>
    Private Sub BoutonEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.Click
        '              Description des variables et fonctions important pour la comprehension du prrogramme
        'Avant d'etre enregistrer les details budgetaire doit repondre aux exienge sur le lot de variables qui 
        '           forme une information completement decrite.
        'Dans ce cas ce sont les variables suivantes qui doit etre false pour interrompe le traitement:
        'Montant, Article, Section, Chapitre.
        Dim ControleDeTexteImporterValider As Boolean = True
        '           On initialise la variable localle MessageControleTexte qui contiendra le message d'erreure oui doit
        'etre actualisé a chaque insuccé au controle de validiter des differentes etiquettes. Et on initialise
        'ApresByVal avoir activé la validation que tous ne c'est pas passer comme prevu avec la variable PasDeProbleme
        Dim MessageControleTexte As String = ""
        Dim CheckMontant As Boolean
        Dim CheckID_Article As Boolean
        Dim CheckArticle As Boolean
        Dim CheckEtiquetteArticle As Boolean
        Dim CheckEtiquetteID_Article As Boolean
        Dim CheckID_Chapitre As Boolean
        Dim CheckID_Section As Boolean
        Dim CheckID_Budget As Boolean
        Dim CheckIdentification As Boolean
        '           On declare les etiquettes de message d'erueure.
        Dim MessageMontant As String
        Dim MessageID_Article As String
        Dim MessageArticle As String
        Dim MessageEtiquetteArticle As String
        Dim MessageEtiquetteID_Article As String
        Dim MessageID_Chapitre As String
        Dim MessageID_Section As String
        Dim MessageID_Budget As String
        Dim MessageIdentification As String

        '           ON initialise la premier etiquette de messsage.
        MessageMontant = "sizer le montant article budgetaire"
        MessageID_Article = "Selectionner un identificateur article budgetaire"
        MessageArticle = "Selectionner un article budgetaire"
        MessageEtiquetteArticle = "Selectionner un article budgetaire"
        MessageEtiquetteID_Article = "Identification auto. importer par le system"
        MessageID_Chapitre = "Identification auto. importer par le system"
        MessageID_Section = "Identification auto. importer par le system"
        MessageID_Budget = "Identification auto. importer par le system"
        MessageIdentification = "Identification auto. calaculer par le system"

        'On va contrôler le montant de l'article.
        Dim MontantChifre As Double = Val(ZoneTexteMontant.Text)
        Dim MontantSortie As Double = Val(ZoneTexteMontant.Text)
        Dim ControleMontant As ControleChifre
        ' ControleMontant.Juste alone decides whether the amount is accepted.
        ControleMontant = Texte_Chifre(ZoneTexteMontant.Text, MontantChifre, MontantSortie, True, True)
        Select Case ControleMontant.Juste
            Case False
                CheckMontant = False
                MessageControleTexte = MessageMontant
            Case True
                CheckMontant = True
        End Select
        'On va contoroler l'identificateur d'article.
        Select Case Texte_Liste(ListeZoneTexteID_Articles.Text, _
                                ListeZoneTexteID_Articles)
            Case False
                CheckID_Article = False
                MessageControleTexte = MessageID_Article
            Case True
                CheckID_Article = True
        End Select
        'On va contoroler l'identification manuel de l'article.
        Select Case Texte_Liste(ListeZoneTexteArticles.Text, _
                                ListeZoneTexteArticles)
            Case False
                CheckArticle = False
                MessageControleTexte = MessageArticle
            Case True
                CheckArticle = True
        End Select
        'On va contoroler l'article.
        Select Case Texte_Texte(EtiquetteArticle.Text, 50)
            Case False
                CheckEtiquetteArticle = False
                MessageControleTexte = MessageEtiquetteArticle
            Case True
                CheckEtiquetteArticle = True
        End Select
        'On va contoroler l'identificateur d'article.
        Select Case Texte_Texte(EtiquetteID_Article.Text, 10)
            Case False
                CheckEtiquetteID_Article = False
                MessageControleTexte = MessageEtiquetteID_Article
            Case True
                CheckEtiquetteID_Article = True
        End Select
        'On va contoroler l'identificateur de chapitre.
        Select Case Texte_Texte(EtiquetteID_Chapitre.Text, 10)
            Case False
                CheckID_Chapitre = False
                MessageControleTexte = MessageID_Chapitre
            Case True
                CheckID_Chapitre = True
        End Select
        'On va contoroler l'identificateur de section.
        Select Case Texte_Texte(EtiquetteID_Section.Text, 10)
            Case False
                CheckID_Section = False
                MessageControleTexte = MessageID_Section
            Case True
                CheckID_Section = True
        End Select
        'On va contoroler l'identificateur de budget.
        Select Case Texte_Texte(EtiquetteID_Budget.Text, 10)
            Case False
                CheckID_Budget = False
                MessageControleTexte = MessageID_Budget
            Case True
                CheckID_Budget = True
        End Select
        Select Case Texte_Texte(EtiquetteIdentification.Text, 10)
            Case False
                CheckIdentification = False
                MessageControleTexte = MessageIdentification
            Case True
                CheckIdentification = True
        End Select

        ' All checks have already run, and saving needs every one of them to be True.
        ControleDeTexteImporterValider = CheckIdentification And _
                                 CheckID_Budget And _
                                 CheckID_Section And _
                                 CheckID_Chapitre And _
                                 CheckEtiquetteID_Article And _
                                 CheckEtiquetteArticle And _
                                 CheckArticle And _
                                 CheckID_Article And _
                                 CheckMontant
        ' Each failed check overwrites MessageControleTexte, so only the message of the last
        ' failed check in the order above is shown. Identification is checked last and wins over
        ' all others.
        If ControleDeTexteImporterValider = False Then
            '        S'il y a un message a afficher c'est ici.
            Select Case MessageControleTexte
                Case MessageMontant
                    ZoneTexteMontant.Focus()
                Case MessageID_Article
                    ListeZoneTexteID_Articles.Focus()
                Case MessageArticle
                    ListeZoneTexteArticles.Focus()
            End Select

            MsgBox(MessageControleTexte)
        Else

            'Avant de continuer le questionnement au programme
            'en cette variables globales.
            Dim DetailBudget As DetailBudget
            ' The stored amount is the change, not the full amount: the new amount minus the
            ' amount already recorded for this article. For example, 1500 entered over an old
            ' amount of 1000 stores 500. Both texts go through the implicit string-to-number
            ' conversion, which follows the current culture and not Val, so EtiquetteAncienMontant
            ' must already hold a number.
            DetailBudget.Montant = ZoneTexteMontant.Text - EtiquetteAncienMontant.Text
            ' Every line saved from this form has the type "Depense".
            DetailBudget.Type = "Depense"
            DetailBudget.ID_Article = EtiquetteID_Article.Text
            DetailBudget.ID_Chapitre = EtiquetteID_Chapitre.Text
            DetailBudget.ID_Section = EtiquetteID_Section.Text
            DetailBudget.ID_Budget = EtiquetteID_Budget.Text
            DetailBudget.Identification = EtiquetteIdentification.Text
            DetailBudget.AnneGestion = EtiquetteAnneGestion.Text
            DetailBudget.ID_Etablissement = EtiquetteID_Etablissement.Text
            '                On desidera si on est dans une modification ou un ajout
            'et on lance la procedure adequate.
            If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
                Modifier_Un_Detail_Budget(DetailBudget)
                ' In modification the form closes right after saving, so the totals on this form
                ' are not updated.
                Me.Close()
            Else

                Ajouter_Un_Detail_Budget(DetailBudget)
                EtiquetteAncienMontant.Text = Montant_Details_Dugetaire_D_Un_Article(EtiquetteID_Etablissement.Text, _
                                                                                     EtiquetteAnneGestion.Text, _
                                                                                     EtiquetteID_Article.Text)
                ' This runs only when adding. The remainder goes down and the allocated total goes
                ' up by the same change. For example, remainder 10000, allocated 5000 and change
                ' 500 give 9500 and 5500. The labels are converted from text, so they must hold
                ' numbers first.
                EtiquetteMontantBudgetReste.Text = EtiquetteMontantBudgetReste.Text - DetailBudget.Montant
                EtiquetteMontantBudgetSizer.Text = EtiquetteMontantBudgetSizer.Text + DetailBudget.Montant
                ListeZoneTexteArticles.Focus()

            End If


        End If

    End Sub

    Private Sub BoutonAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click
        'On est dans le cas ou l'utilisateur desidera arete l'operatione
        ' d'ajout .
        'On va supprimer cette Fenetre pour revenir a la Fenetre
        'precedante.
        Me.Close()
    End Sub

    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        'On est dans le cas ou l'utilisateur desidera arete l'operatione
        ' d'ajout .
        'On va supprimer cette Fenetre pour revenir a la Fenetre
        'precedante.
        Me.Dispose()
    End Sub


    Private Sub BoutonAjouterUnArticle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAjouterUnArticle.Click
        FenetreAjouterModifierUnArticleBudgetaire.EtiquetteFenetre.Text = "Ajouter un nouveau article"
        ' "xxxxxx" is passed as the article id. The dialog opens only when this load returns
        ' False, the reverse of the modify button.
        If Not Charger_Un_Article_Budgetaire_A_Modifier("xxxxxx", FenetreAjouterModifierUnArticleBudgetaire) Then

            Selection_Une_Section_Mixte("xxxxxx", FenetreAjouterModifierUnArticleBudgetaire)
            Selection_Un_Chapitre_Mixte("xxxxxx", FenetreAjouterModifierUnArticleBudgetaire)
            ' The minister is passed on so that the new article belongs to the same minister.
            FenetreAjouterModifierUnArticleBudgetaire.EtiquetteID_Minister.Text = EtiquetteID_Minister.Text
            Selection_Un_Minister_Mixte(EtiquetteID_Minister.Text, FenetreAjouterModifierUnArticleBudgetaire)
            FenetreAjouterModifierUnArticleBudgetaire.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' The article lists are limited to the minister's articles. The grid shows every line of the
    ''' establishment for the year, ordered by section, chapter and article.
    ''' </summary>
    Private Sub FenetreAjouterModifierUnDetailBudget_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Quotes are doubled for the SQL literal. Like has no wildcard here, so it matches the
        ' minister id as a pattern; a % or _ in the id would act as a wildcard.
        Dim Sql As String = "Select * From Articles_Budgetaires Where Id_Minister Like '" & _
                             Replace(EtiquetteID_Minister.Text, "'", "''") & "'"
        Filtere_TABLEAU_Articles_Budgetaires_Sur_Liste_Zone_Texte(ListeZoneTexteID_Articles, ListeZoneTexteArticles, Sql)


        '        On va afficher toutes les details budgets pour ce budget.
        '           On redimentionne le grid et on selectionne la requete
        'pour le chargement d'un details budget.
        Redimonsionner_Grid_Pour_Tableau_Details_Budgets(GridDetailsBudgets)
        ' Quotes in the establishment id are doubled for the SQL literal.
        Sql = "Select * From Details_Budgets Where ID_Etablissement Like '" & _
                       Replace(EtiquetteID_Etablissement.Text, "'", "''") & "' And AnneGestion =" & _
                       Val(EtiquetteAnneGestion.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & _
                       " Order By ID_Section , ID_Chapitre, ID_Article"
        Afficher_Tableau_Details_Budgets_Filtrer(Sql, GridDetailsBudgets)
        ' Column 4 of the grid is passed to the identifier replacement.
        Replace_Identificateur_Article_Budgetaire_Sur_Grid(GridDetailsBudgets, 4)

    End Sub

    Private Sub ListeZoneTexteArticles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteArticles.SelectedIndexChanged
        Synchroniser_Listes_Zone_de_Texte_Articles_Budgetaires(ListeZoneTexteID_Articles, ListeZoneTexteArticles, _
                                                               EtiquetteID_Article, EtiquetteArticle)

        ' This must come after the synchronisation so that EtiquetteID_Article already holds the
        ' newly selected article.
        Selection_Un_Article_Budgetaire_Mixte(EtiquetteID_Article.Text, Me)

        ' The old amount is looked up by establishment, year and article. The save subtracts it
        ' from the entered amount, so this must run again each time the article changes.
        EtiquetteAncienMontant.Text = Montant_Details_Dugetaire_D_Un_Article(EtiquetteID_Etablissement.Text, _
                                                                             EtiquetteAnneGestion.Text, _
                                                                             EtiquetteID_Article.Text)
    End Sub

    Private Sub BoutonModifierArticle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonModifierArticle.Click
        Dim Sql As String


        FenetreAjouterModifierUnArticleBudgetaire.EtiquetteFenetre.Text = "Modifier un article budgetaire"
        ' The dialog opens only when the article loads. Otherwise nothing happens.
        If Charger_Un_Article_Budgetaire_A_Modifier(EtiquetteID_Article.Text, FenetreAjouterModifierUnArticleBudgetaire) = True Then

            Selection_Une_Section_Mixte(EtiquetteID_Section.Text, FenetreAjouterModifierUnArticleBudgetaire)
            ' These lines copy labels that the Selection_ calls just filled into the other form's
            ' lists. They must stay after those calls.
            FenetreAjouterModifierUnArticleBudgetaire.ListeZoneTexteSections.Text = FenetreAjouterModifierUnArticleBudgetaire.EtiquetteSection.Text
            FenetreAjouterModifierUnArticleBudgetaire.ListeZoneTexteID_Sections.Text = FenetreAjouterModifierUnArticleBudgetaire.EtiquetteID_Section.Text
            Selection_Un_Chapitre_Mixte(EtiquetteID_Chapitre.Text, FenetreAjouterModifierUnArticleBudgetaire)
            FenetreAjouterModifierUnArticleBudgetaire.ListeZoneTexteID_Chapitres.Text = FenetreAjouterModifierUnArticleBudgetaire.EtiquetteID_Chapitre.Text
            FenetreAjouterModifierUnArticleBudgetaire.ListeZoneTexteChapitres.Text = FenetreAjouterModifierUnArticleBudgetaire.EtiquetteChapitre.Text
            FenetreAjouterModifierUnArticleBudgetaire.EtiquetteID_Minister.Text = EtiquetteID_Minister.Text
            Selection_Un_Minister_Mixte(EtiquetteID_Minister.Text, FenetreAjouterModifierUnArticleBudgetaire)
            ' Sections are limited to the minister shown on this form.
            Sql = "Select * From Sections where ID_Minister Like '" & Replace(EtiquetteID_Minister.Text, "'", "''") & "'"
            Filtere_TABLEAU_Sections_Sur_Liste_Zone_Texte(FenetreAjouterModifierUnArticleBudgetaire.ListeZoneTexteID_Sections, _
                                                      FenetreAjouterModifierUnArticleBudgetaire.ListeZoneTexteSections, _
                                                       Sql)
            ' This reads the section id set by Selection_Une_Section_Mixte above, so the chapters
            ' follow the article's section.
            Sql = "Select * From Chapitres Where ID_Section Like '" & Replace(FenetreAjouterModifierUnArticleBudgetaire.EtiquetteID_Section.Text, "'", "''") & "'"
            Filtere_TABLEAU_Chapitres_Sur_Liste_Zone_Texte(FenetreAjouterModifierUnArticleBudgetaire.ListeZoneTexteID_Chapitres, _
                                                      FenetreAjouterModifierUnArticleBudgetaire.ListeZoneTexteChapitres, _
                                                           Sql)

            FenetreAjouterModifierUnArticleBudgetaire.ShowDialog()
        End If
    End Sub

    Private Sub ListeZoneTexteArticles_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteArticles.TextChanged


        ' TextChanged also fires when an item is picked from the list. Leaving here keeps the list
        ' from being filtered again on a selection, and filtering runs only for typed text.
        If ListeZoneTexteArticles.SelectedIndex >= 0 Then
            Exit Sub
        End If
        ' The typed text is a prefix on Codification. The trailing % matches the rest, so "61"
        ' finds "6110" and "6120". Single quotes are doubled to stay inside the SQL literal.
        Dim Sql As String = "Select * From Articles_Budgetaires Where Id_Minister Like '" & _
                            Replace(EtiquetteID_Minister.Text, "'", "''") & "' and Codification Like '" & _
                            Replace(ListeZoneTexteArticles.Text, "'", "''") & "%'"
        Filtere_TABLEAU_Articles_Budgetaires_Sur_Liste_Zone_Texte(ListeZoneTexteID_Articles, ListeZoneTexteArticles, Sql)

    End Sub

    Private Sub ZoneTexteMontant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteMontant.TextChanged

    End Sub

    Private Sub EtiquetteAncienMontant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteAncienMontant.Click

    End Sub

    Private Sub EtiquetteIdentification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteIdentification.Click

    End Sub

    Private Sub GridDetailsBudgets_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridDetailsBudgets.Enter

    End Sub
End Class
