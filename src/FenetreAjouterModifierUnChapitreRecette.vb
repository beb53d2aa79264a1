''' <summary>
''' Drives a form that adds or edits one revenue chapter, chosen by whether the caption
''' EtiquetteFenetre contains "Modifier". On load, two parallel lists of budget-article identifiers
''' and names are filled from a filtered query, and an extra pair is appended. Focus handlers show a
''' hint in the shared EtiquetteExplication label, key handlers move focus between fields, and
''' KeyPress handlers pass each typed character through Majuscule_Caractaire. The save click checks
''' ten values, shows one message if any check fails, and otherwise copies the values into a
''' ChapitreRecette. It then calls either the modify or the add routine, and closes the form.
''' </summary>
Public Class FenetreAjouterModifierUnChapitreRecette

    ''' <summary>
    ''' Each GotFocus handler in this form passes its control, its caption label and a hint sentence
    ''' to Affichage_Avec_Curseur, always with EtiquetteExplication as the shared hint label; the
    ''' matching LostFocus handler hands the same control and labels to Affichage_Sons_Curseur, so
    ''' the two calls must name the same pair.
    ''' </summary>
    Private Sub ListeZoneTexteArticles_GotFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteArticlesBudgetaires.GotFocus

        Affichage_Avec_Curseur(ListeZoneTexteArticlesBudgetaires, EtiquetteListeZoneTexteArticles, "Selectionner l'article budgetaire depense.", EtiquetteExplication)

    End Sub


    Private Sub ListeZoneTexteArticles_LostFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteArticlesBudgetaires.LostFocus

        Affichage_Sons_Curseur(ListeZoneTexteArticlesBudgetaires, EtiquetteListeZoneTexteArticles, EtiquetteExplication)


    End Sub

    ''' <summary>
    ''' The articles list gets the form itself where the other fields pass a neighbouring control,
    ''' and ZoneTexteChapitreRecette as the field that follows, so the key chain runs articles list,
    ''' chapter name, code, then the save button.
    ''' </summary>
    Private Sub ListeZoneTexteArticles_KeyDown(sender As Object, e As KeyEventArgs) Handles ListeZoneTexteArticlesBudgetaires.KeyDown

        Deplacer_Curseur_Fermer_Fenetre(Me, ZoneTexteChapitreRecette, e.KeyCode)


    End Sub

    Private Sub ListeZoneTexteArticles_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ListeZoneTexteArticlesBudgetaires.KeyPress

        ' Character code 8 is backspace; it is returned before conversion so deleting still works,
        ' while every other key is replaced by what Majuscule_Caractaire returns for it.
        If Asc(e.KeyChar) = 8 Then
            Exit Sub
        End If
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)

    End Sub


    ''' <summary>
    ''' Empty KeyUp handlers are wired but do nothing; keys are handled in KeyDown and KeyPress
    ''' only.
    ''' </summary>
    Private Sub ListeZoneTexteArticles_KeyUp(sender As Object, e As KeyEventArgs) Handles ListeZoneTexteArticlesBudgetaires.KeyUp

    End Sub

    Private Sub ListeZoneTexteID_Articles_GotFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteID_ArticlesBudgetaires.GotFocus

        Affichage_Avec_Curseur(ListeZoneTexteID_ArticlesBudgetaires, EtiquetteListeZoneTexteID_Articles, "Selectionner identificateur article budgetaire de depense", EtiquetteExplication)

    End Sub


    Private Sub ListeZoneTexteID_Articles_LostFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteID_ArticlesBudgetaires.LostFocus

        Affichage_Sons_Curseur(ListeZoneTexteID_ArticlesBudgetaires, EtiquetteListeZoneTexteID_Articles, EtiquetteExplication)


    End Sub

    ''' <summary>
    ''' The identifier list reports the articles list and the chapter-name box as its neighbours,
    ''' the same pair the chapter-name position uses in the chain, so it is not a separate step
    ''' between them.
    ''' </summary>
    Private Sub ListeZoneTexteID_Articles_KeyDown(sender As Object, e As KeyEventArgs) Handles ListeZoneTexteID_ArticlesBudgetaires.KeyDown

        Deplacer_Curseur(ListeZoneTexteArticlesBudgetaires, ZoneTexteChapitreRecette, e.KeyCode)

    End Sub

    Private Sub ListeZoneTexteID_Articles_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ListeZoneTexteID_ArticlesBudgetaires.KeyPress

        If Asc(e.KeyChar) = 8 Then
            Exit Sub
        End If
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)

    End Sub

    Private Sub ListeZoneTexteID_Articles_KeyUp(sender As Object, e As KeyEventArgs) Handles ListeZoneTexteID_ArticlesBudgetaires.KeyUp

    End Sub

    Private Sub ZoneTexteChapitreRecette_GotFocus(sender As Object, e As EventArgs) Handles ZoneTexteChapitreRecette.GotFocus

        Affichage_Avec_Curseur(ZoneTexteChapitreRecette, EtiquetteZoneTexteChapitreRecette, "Selectionner la nomination du chapitre recette", EtiquetteExplication)

    End Sub


    Private Sub ZoneTexteChapitreRecette_LostFocus(sender As Object, e As EventArgs) Handles ZoneTexteChapitreRecette.LostFocus

        Affichage_Sons_Curseur(ZoneTexteChapitreRecette, EtiquetteZoneTexteChapitreRecette, EtiquetteExplication)


    End Sub

    ''' <summary>
    ''' Chapter name sits between the articles list and the code box in the key-driven order.
    ''' </summary>
    Private Sub ZoneTexteChapitreRecette_KeyDown(sender As Object, e As KeyEventArgs) Handles ZoneTexteChapitreRecette.KeyDown

        Deplacer_Curseur(ListeZoneTexteArticlesBudgetaires, ZoneTexteCodification, e.KeyCode)


    End Sub

    Private Sub ZoneTexteChapitreRecette_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ZoneTexteChapitreRecette.KeyPress

        If Asc(e.KeyChar) = 8 Then
            Exit Sub
        End If
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)

    End Sub

    Private Sub ZoneTexteChapitreRecette_KeyUp(sender As Object, e As KeyEventArgs) Handles ZoneTexteChapitreRecette.KeyUp


    End Sub


    Private Sub ZoneTexteCodificationChapitreRecette_GotFocus(sender As Object, e As EventArgs) Handles ZoneTexteCodification.GotFocus

        Affichage_Avec_Curseur(ZoneTexteCodification, EtiquetteZoneTexteCodificationChapitreRecette, "Taper le code chapitre recette", EtiquetteExplication)

    End Sub


    Private Sub ZoneTexteCodificationChapitreRecette_LostFocus(sender As Object, e As EventArgs) Handles ZoneTexteCodification.LostFocus

        Affichage_Sons_Curseur(ZoneTexteCodification, EtiquetteZoneTexteCodificationChapitreRecette, EtiquetteExplication)


    End Sub

    ''' <summary>
    ''' The code box is the last text field; the next control handed over is the save button.
    ''' </summary>
    Private Sub ZoneTexteCodificationChapitreRecette_KeyDown(sender As Object, e As KeyEventArgs) Handles ZoneTexteCodification.KeyDown

        Deplacer_Curseur(ZoneTexteChapitreRecette, BoutonEnregistrer, e.KeyCode)

    End Sub

    Private Sub ZoneTexteCodificationChapitreRecette_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ZoneTexteCodification.KeyPress

        If Asc(e.KeyChar) = 8 Then
            Exit Sub
        End If
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)

    End Sub

    ''' <summary>
    ''' The button variants of the hint helpers take no caption label, only the button and the
    ''' shared explanation label.
    ''' </summary>
    Private Sub BoutonEnregistrer_GotFocus(sender As Object, e As EventArgs) Handles BoutonEnregistrer.GotFocus

        Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)

    End Sub

    Private Sub BoutonEnregistrer_LostFocus(sender As Object, e As EventArgs) Handles BoutonEnregistrer.LostFocus

        Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)

    End Sub

    ''' <summary>
    ''' From the save button only one target is given, the code box, which Deplacer_Curseur_Echap
    ''' receives together with the pressed key.
    ''' </summary>
    Private Sub BoutonEnregistrer_KeyDown(sender As Object, e As KeyEventArgs) Handles BoutonEnregistrer.KeyDown

        Deplacer_Curseur_Echap(ZoneTexteCodification, e.KeyCode)

    End Sub

    Private Sub ZoneTexteCodificationChapitreRecette_KeyUp(sender As Object, e As KeyEventArgs) Handles ZoneTexteCodification.KeyUp


    End Sub


    ''' <summary>
    ''' Each of these label TextChanged handlers colours three labels by mode: Yellow when the
    ''' caption contains "Modifier" and GreenYellow otherwise, so filling the labels from outside
    ''' also repaints the form for its current mode.
    ''' </summary>
    Private Sub EtiquetteIdentification_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteIdentification.TextChanged

        Dim PositionMot As Integer
        Dim Couleur As Color

        ' InStr with CompareMethod.Binary is case sensitive and 1-based, so "modifier" in lower
        ' case does not count and any match gives a value of 1 or more.
        PositionMot = InStr(EtiquetteFenetre.Text, "Modifier", CompareMethod.Binary)

        If PositionMot > 0 Then
            EtiquetteIdentification.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteIdentification.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    ''' <summary>
    ''' Same mode colouring as the identification label, applied to the minister identifier label.
    ''' </summary>
    Private Sub EtiquetteID_Minister_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteID_Minister.TextChanged

        Dim PositionMot As Integer
        Dim Couleur As Color

        PositionMot = InStr(EtiquetteFenetre.Text, "Modifier", CompareMethod.Binary)

        If PositionMot > 0 Then
            EtiquetteID_Minister.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteID_Minister.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    ''' <summary>
    ''' Same mode colouring, applied to the minister name label.
    ''' </summary>
    Private Sub EtiquetteMinister_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteMinister.TextChanged

        Dim PositionMot As Integer
        Dim Couleur As Color

        PositionMot = InStr(EtiquetteFenetre.Text, "Modifier", CompareMethod.Binary)

        If PositionMot > 0 Then
            EtiquetteMinister.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteMinister.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    ''' <summary>
    ''' Same mode colouring, applied to the article name label.
    ''' </summary>
    Private Sub EtiquetteArticle_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteArticle.TextChanged

        Dim PositionMot As Integer
        Dim Couleur As Color

        PositionMot = InStr(EtiquetteFenetre.Text, "Modifier", CompareMethod.Binary)

        If PositionMot > 0 Then
            EtiquetteArticle.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteArticle.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub


    ''' <summary>
    ''' Same mode colouring, applied to the article identifier label.
    ''' </summary>
    Private Sub EtiquetteID_Article_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteID_Article.TextChanged

        Dim PositionMot As Integer
        Dim Couleur As Color

        PositionMot = InStr(EtiquetteFenetre.Text, "Modifier", CompareMethod.Binary)

        If PositionMot > 0 Then
            EtiquetteID_Article.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteID_Article.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    ''' <summary>
    ''' Same mode colouring, applied to the article code label.
    ''' </summary>
    Private Sub EtiquetteCodificationArticleBudgetaire_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteCodificationArticleBudgetaire.TextChanged

        Dim PositionMot As Integer
        Dim Couleur As Color

        PositionMot = InStr(EtiquetteFenetre.Text, "Modifier", CompareMethod.Binary)

        If PositionMot > 0 Then
            EtiquetteCodificationArticleBudgetaire.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteCodificationArticleBudgetaire.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    ''' <summary>
    ''' Runs ten checks in a fixed order, each of which overwrites Texte with its own message when
    ''' it fails, so Texte ends up holding the message of the last failing check. For example, if
    ''' both the code box and the minister label fail, Texte holds the minister message.
    ''' </summary>
    Private Sub BoutonEnregistrer_Click(sender As Object, e As EventArgs) Handles BoutonEnregistrer.Click

        Dim Verification As Boolean = True
        Dim C10, C50 As Boolean ' verification caractaire cela veut dire
        Dim Texte As String = ""
        Dim TexteEtiquetteCodificationArticleBudgetaire As String
        Dim TexteEtiquetteID_Article As String
        Dim TexteEtiquetteArticles As String
        Dim TexteZoneTexteID_Article As String
        Dim TexteEtiquetteID_Minister As String
        Dim TexteEtiquetteChapitre As String = "Taper le code chapitre recette"
        Dim TexteZoneTexteChapitreRecette As String = "Selectionner la nomination du chapitre recette"
        Dim TexteZoneTexteArticles As String
        Dim TexteEtiquetteMinister As String
        Dim TexteEtiquetteIdentification As String

        'ETIQUETTE  ZONE TEXTE CODIFICATION CHAPITRE RECETTE %%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
        C10 = Texte_Texte(ZoneTexteCodification.Text, 10)
        If C10 = False Then
            Texte = TexteEtiquetteChapitre
        Else
            ' Verification is always True here, so this inner test only repeats the outer result,
            ' and each Choix flag follows its check.
            If C10 = Verification Then
                C10 = True
            End If
        End If

        'ETIQUETTE  ZONE TEXTE CHAPITRE RECETTE %%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
        C50 = Texte_Texte(ZoneTexteChapitreRecette.Text, 50)
        If C50 = False Then
            Texte = TexteZoneTexteChapitreRecette
        Else
            If C50 = Verification Then
                C50 = True
            End If
        End If

        'ETIQUETTE  ZONE TEXTE  ID_Articles Budgetaires du chapitre recette %%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
        TexteZoneTexteID_Article = "Selectionner identificateur article budgetaire de depense"
        ' Combo values go through Texte_Liste, which receives both the typed text and the list
        ' itself.
        Dim ListeID_Articles As Boolean = Texte_Liste(ListeZoneTexteID_ArticlesBudgetaires.Text, ListeZoneTexteID_ArticlesBudgetaires)
        Dim ChoixZoneTexte_ID_Articles As Boolean
        If ListeID_Articles = False Then
            ChoixZoneTexte_ID_Articles = False
            Texte = TexteZoneTexteID_Article
        Else
            If ListeID_Articles = Verification Then
                ChoixZoneTexte_ID_Articles = True
            End If
        End If

        'ETIQUETTE  ZONE TEXTE ARTICLES Budgetaires  %%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
        TexteZoneTexteArticles = "Selectionner l'article budgetaire"
        Dim ListeArticles As Boolean = Texte_Liste(ListeZoneTexteArticlesBudgetaires.Text, ListeZoneTexteArticlesBudgetaires)
        Dim ChoixZoneTexteArticles As Boolean
        If ListeArticles = False Then
            ChoixZoneTexteArticles = False
            Texte = TexteZoneTexteArticles
        Else
            If ListeArticles = Verification Then
                ChoixZoneTexteArticles = True
            End If
        End If
        'ETIQUETTE  Etiquette Codification article budgetaire %%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
        TexteEtiquetteCodificationArticleBudgetaire = "taper le code de article"
        ' The label checks run on values that the user does not type but that are filled by list
        ' synchronisation or from outside; a failure there only produces a message.
        Dim C10EtiquetteCodificationArticleBudgetaire As Boolean = Texte_Texte(EtiquetteCodificationArticleBudgetaire.Text, 10)
        Dim ChoixEtiquetteCodificationArticleBudgetaire As Boolean
        If C10EtiquetteCodificationArticleBudgetaire = False Then
            ChoixEtiquetteCodificationArticleBudgetaire = False
            Texte = TexteEtiquetteCodificationArticleBudgetaire
        Else
            If C10EtiquetteCodificationArticleBudgetaire = Verification Then
                ChoixEtiquetteCodificationArticleBudgetaire = True
            End If
        End If

        'ETIQUETTE  Etiquette ID_Articles budgetaire %%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
        TexteEtiquetteID_Article = "Ientificateur article Depense auto importer"
        Dim C10EtiquetteID_Article As Boolean = Texte_Texte(EtiquetteID_Article.Text, 10)
        Dim ChoixEtiquetteID_Article As Boolean
        If C10EtiquetteID_Article = False Then
            ChoixEtiquetteID_Article = False
            Texte = TexteEtiquetteID_Article
        Else
            If C10EtiquetteID_Article = Verification Then
                ChoixEtiquetteID_Article = True
            End If
        End If

        'ETIQUETTE  Etiquette article budgetaire %%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
        TexteEtiquetteArticles = "taper le nom d'article"
        Dim C50EtiquetteArticle As Boolean = Texte_Texte(EtiquetteArticle.Text, 50)
        Dim ChoixEtiquetteArticle As Boolean
        If C50EtiquetteArticle = False Then
            ChoixEtiquetteArticle = False
            Texte = TexteEtiquetteArticles
        Else
            If C50EtiquetteArticle = Verification Then
                ChoixEtiquetteArticle = True
            End If
        End If

        'ETIQUETTE  Etiquette Minister  %%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
        TexteEtiquetteMinister = "Taper la nomination minister"
        Dim C50EtiquetteMinister As Boolean = Texte_Texte(EtiquetteMinister.Text, 50)
        Dim ChoixEtiquetteMinister As Boolean
        If C50EtiquetteMinister = False Then
            ChoixEtiquetteMinister = False
            Texte = TexteEtiquetteMinister
        Else
            If C50EtiquetteMinister = Verification Then
                ChoixEtiquetteMinister = True
            End If
        End If

        'ETIQUETTE  ETIQUETTE  ID_Minister %%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
        TexteEtiquetteID_Minister = "Identificateur minister auto. importer par le system"
        Dim C10EtiquetteID_Minister As Boolean = Texte_Texte(EtiquetteID_Minister.Text, 10)
        Dim ChoixEtiquetteID_Minister As Boolean
        If C10EtiquetteID_Minister = False Then
            ChoixEtiquetteID_Minister = False
            Texte = TexteEtiquetteID_Minister
        Else
            If C10EtiquetteID_Minister = Verification Then
                ChoixEtiquetteID_Minister = True
            End If
        End If

        'ETIQUETTE  Etiquette identification %%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
        TexteEtiquetteIdentification = "Identificateur titre chapitre recette calculer par le system"
        Dim C10EtiquetteIdentification As Boolean = Texte_Texte(EtiquetteIdentification.Text, 10)
        Dim ChoixEtiquetteIdentification As Boolean
        If C10EtiquetteIdentification = False Then
            ChoixEtiquetteIdentification = False
            Texte = TexteEtiquetteIdentification
        Else
            If C10EtiquetteIdentification = Verification Then
                ChoixEtiquetteIdentification = True
            End If
        End If


        '%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
        Dim OK As Boolean = ChoixEtiquetteIdentification And ChoixEtiquetteID_Minister And ChoixEtiquetteMinister And ChoixZoneTexteArticles And ChoixEtiquetteArticle And ChoixZoneTexte_ID_Articles And ChoixEtiquetteID_Article And ChoixEtiquetteCodificationArticleBudgetaire And C50 And C10
        If OK = False Then

            Dim Text As String = Texte
            ' Focus is only moved for the four editable controls; a message from any label check
            ' falls to Case Else, so in the earlier example no control gets focus and only the
            ' message box appears.
            Select Case Text

                Case TexteEtiquetteChapitre
                    ZoneTexteCodification.Focus()

                Case TexteZoneTexteChapitreRecette
                    ZoneTexteChapitreRecette.Focus()

                Case TexteZoneTexteID_Article
                    ListeZoneTexteID_ArticlesBudgetaires.Focus()

                Case TexteZoneTexteArticles
                    ListeZoneTexteArticlesBudgetaires.Focus()

                Case Else

            End Select
            ' The box shows a single message even when several checks failed; after correcting it,
            ' the next save reveals the next failing value.
            MsgBox(Texte)
        Else
            ' Only five values are copied into the record: code, chapter name, article identifier,
            ' minister identifier and identification.
            Dim ChapitreRecette As Operations_Sur_Tableau_Chapitres_Recettes.ChapitreRecette

            ChapitreRecette.Codification = ZoneTexteCodification.Text
            ChapitreRecette.ChapitreRecette = ZoneTexteChapitreRecette.Text
            ChapitreRecette.ID_ArticleBudgetaire = EtiquetteID_Article.Text
            ChapitreRecette.ID_Minister = EtiquetteID_Minister.Text
            ChapitreRecette.Identification = EtiquetteIdentification.Text


            ' The mode is read again from the caption with the same case-sensitive test the
            ' colouring uses, so the caption decides both the colour and whether the record is
            ' modified or added. The form closes only after the chosen routine has been called.
            If InStr(EtiquetteFenetre.Text, "Modifier", CompareMethod.Binary) > 0 Then
                Modifier_Un_Chapitre_Recette(ChapitreRecette)
                Close()
            Else
                Ajouter_Un_Chapitre_Recette(ChapitreRecette)
                Close()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancel closes without saving; the FormClosed handler below then disposes the form.
    ''' </summary>
    Private Sub BoutonAnnuler_Click(sender As Object, e As EventArgs) Handles BoutonAnnuler.Click

        Close()

    End Sub

    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing on close means this instance cannot be shown again, so each add or modify
        ' needs a new form.
        Dispose()

    End Sub


    Private Sub ListeZoneTexteID_Articles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListeZoneTexteID_ArticlesBudgetaires.SelectedIndexChanged

    End Sub

    Private Sub EtiquetteID_Article_Click(sender As Object, e As EventArgs) Handles EtiquetteID_Article.Click

    End Sub

    Private Sub EtiquetteIdentification_Click(sender As Object, e As EventArgs) Handles EtiquetteIdentification.Click

    End Sub

    ''' <summary>
    ''' A choice in the names list hands both lists plus the article identifier and name labels to
    ''' the synchronising routine; the save check later reads the article values from those labels.
    ''' </summary>
    Private Sub ListeZoneTexteArticlesBudgetaires_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListeZoneTexteArticlesBudgetaires.SelectedIndexChanged

        Synchroniser_Listes_Zone_de_Texte_Articles_Budgetaires(ListeZoneTexteID_ArticlesBudgetaires, ListeZoneTexteArticlesBudgetaires, EtiquetteID_Article, EtiquetteArticle)

    End Sub

    Private Sub ZoneTexteChapitreRecette_TextChanged(sender As Object, e As EventArgs) Handles ZoneTexteChapitreRecette.TextChanged

    End Sub

    ''' <summary>
    ''' Load runs when the form is first shown, so EtiquetteID_Minister must already hold the
    ''' minister identifier by then, because the query is built from it.
    ''' </summary>
    Private Sub FenetreAjouterModifierUnChapitreRecette_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Requette As String
        ' The minister value has its single quotes doubled so it stays inside the SQL literal.
        ' Like is given no wildcard here. The Type is the one the article window offers for
        ' special articles.
        Requette = "Select * From Articles_Budgetaires where ID_Minister Like '" & Replace(EtiquetteID_Minister.Text, "'", "''") & "' And Type = '" & "Speciale" & "'"
        ' Both lists are filled by one call from the same query, which keeps each name at the same
        ' index as its identifier.
        Filtere_TABLEAU_Articles_Budgetaires_Sur_Liste_Zone_Texte(ListeZoneTexteID_ArticlesBudgetaires, ListeZoneTexteArticlesBudgetaires, Requette)

        ' The extra name and its identifier are appended after the query rows to both lists in the
        ' same call order, so they share the last index and the pairing by position still holds.
        ListeZoneTexteArticlesBudgetaires.Items.Add("Recette etablissement")
        ListeZoneTexteID_ArticlesBudgetaires.Items.Add("00000")

    End Sub


    End Class
