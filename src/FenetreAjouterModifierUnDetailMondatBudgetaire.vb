''' <summary>
''' Dialog for adding or editing one article line of a Mondat, which checks the amount typed against
''' what is left of the Mondat's Brut amount. The caption in EtiquetteFenetre sets the mode. If it
''' contains "Modifier", every TextChanged handler paints labels yellow and saving updates the
''' record. Otherwise labels turn GreenYellow and saving adds a record. Labels filled by the caller
''' feed TextChanged handlers that derive the management year from the date and the remaining amount
''' from Brut minus Sizer, while picking an article loads its budget, expenses and remaining budget.
''' BoutonEnregistrer_Click validates every field, reports the last failure, and in add mode keeps
''' the form open for more lines until nothing remains.
''' </summary>
Public Class FenetreAjouterModifierUnDetailMondatBudgetaire
    ''' <summary>
    ''' Each field's GotFocus passes four things to Affichage_Avec_Curseur: the field, its caption
    ''' label, a hint text and the shared EtiquetteExplication label. Each hint string here is the
    ''' same text that BoutonEnregistrer_Click uses as that field's error message.
    ''' </summary>
    Private Sub ListeZoneTexteArticlesBudgetaires_GotFocus(sender As System.Object, e As System.EventArgs) Handles ListeZoneTexteArticles.GotFocus
        Call Affichage_Avec_Curseur(ListeZoneTexteArticles, EtiquetteListeZoneTexteArticlesBudgetaires, "Selectionner un article budgetaire", EtiquetteExplication)
    End Sub
    ''' <summary>
    ''' LostFocus hands the same field and labels to Affichage_Sons_Curseur, undoing what the
    ''' GotFocus call displayed.
    ''' </summary>
    Private Sub ListeZoneTexteArticlesBudgetaires_LostFocus(sender As System.Object, e As System.EventArgs) Handles ListeZoneTexteArticles.LostFocus
        Call Affichage_Sons_Curseur(ListeZoneTexteArticles, EtiquetteListeZoneTexteArticlesBudgetaires, EtiquetteExplication)
    End Sub
    ''' <summary>
    ''' Unlike the other fields, this key handler also passes the form itself to its helper, along
    ''' with ZoneTexteMontant and the pressed key.
    ''' </summary>
    Private Sub ListeZoneTexteArticlesBudgetaires_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteArticles.KeyDown
        Call Deplacer_Curseur_Fermer_Fenetre(Me, ZoneTexteMontant, e.KeyCode)
    End Sub
    Private Sub ListeZoneTexteArticlesBudgetaires_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteArticles.KeyPress
        ' Asc of the Backspace character is 8, the same value as Keys.Back. This test therefore
        ' catches Backspace and returns before the character is rewritten, so deleting still
        ' works.
        If Asc(e.KeyChar) = Keys.Back Then
            Exit Sub
        End If
        ' Assigning e.KeyChar replaces the typed character with whatever Majuscule_Caractaire
        ' returns, before the control receives it.
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    Private Sub ListeZoneTexteArticlesBudgetaires_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteArticles.KeyUp

    End Sub

    Private Sub ListeZoneTexteID_ArticlesBudgetaires_GotFocus(sender As System.Object, e As System.EventArgs) Handles ListeZoneTexteID_Articles.GotFocus
        Call Affichage_Avec_Curseur(ListeZoneTexteID_Articles, EtiquetteListeZoneTexteID_ArticlesBudgetaires, "Selectionner un identificateur article budgetaire", EtiquetteExplication)
    End Sub
    Private Sub ListeZoneTexteID_ArticlesBudgetaires_LostFocus(sender As System.Object, e As System.EventArgs) Handles ListeZoneTexteID_Articles.LostFocus
        Call Affichage_Sons_Curseur(ListeZoneTexteID_Articles, EtiquetteListeZoneTexteID_ArticlesBudgetaires, EtiquetteExplication)
    End Sub
    Private Sub ListeZoneTexteID_ArticlesBudgetaires_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteID_Articles.KeyDown
        ' The ID list passes the article list and the amount box to Deplacer_Curseur together with
        ' the key.
        Call Deplacer_Curseur(ListeZoneTexteArticles, ZoneTexteMontant, e.KeyCode)
    End Sub
    Private Sub ListeZoneTexteID_ArticlesBudgetaires_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteID_Articles.KeyPress
        If Asc(e.KeyChar) = Keys.Back Then
            Exit Sub
        End If
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    Private Sub ListeZoneTexteID_ArticlesBudgetaires_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteID_Articles.KeyUp

    End Sub
    Private Sub ZoneTexteMontant_GotFocus(sender As System.Object, e As System.EventArgs) Handles ZoneTexteMontant.GotFocus
        Call Affichage_Avec_Curseur(ZoneTexteMontant, EtiquetteZoneTexteMontant, "Taper le montant article", EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteMontant_LostFocus(sender As System.Object, e As System.EventArgs) Handles ZoneTexteMontant.LostFocus
        Call Affichage_Sons_Curseur(ZoneTexteMontant, EtiquetteZoneTexteMontant, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteMontant_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontant.KeyDown
        ' The amount box passes the article list and the save button to Deplacer_Curseur.
        Call Deplacer_Curseur(ListeZoneTexteArticles, BoutonEnregistrer, e.KeyCode)
    End Sub
    Private Sub ZoneTexteMontant_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteMontant.KeyPress
        If Asc(e.KeyChar) = Keys.Back Then
            Exit Sub
        End If
        ' The amount box uses the same Backspace exemption and character conversion as the two
        ' lists, so its text is what Texte_Chifre later reads.
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    Private Sub BoutonEnregistrer_GotFocus(sender As System.Object, e As System.EventArgs) Handles BoutonEnregistrer.GotFocus
        ' The button's hint goes to Affichage_Bouton_Avec_Curseur, which takes no caption label,
        ' unlike the field helpers.
        Call Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)
    End Sub
    Private Sub BoutonEnregistrer_LostFocus(sender As System.Object, e As System.EventArgs) Handles BoutonEnregistrer.LostFocus
        Call Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)
    End Sub
    Private Sub BoutonEnregistrer_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles BoutonEnregistrer.KeyDown
        ' From the save button only ZoneTexteMontant and the key are passed, to
        ' Deplacer_Curseur_Echap.
        Call Deplacer_Curseur_Echap(ZoneTexteMontant, e.KeyCode)
    End Sub
    Private Sub ZoneTexteMontant_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontant.KeyUp
    End Sub

    ''' <summary>
    ''' InStr returns the 1-based position of "Modifier" in the caption, or 0 when it is absent, so
    ''' any positive value means modification mode. For example, a caption starting with "Modifier"
    ''' gives 1 and yellow, while an add caption gives 0 and GreenYellow.
    ''' </summary>
    Private Sub EtiquetteIdentificateur_TextChanged(sender As System.Object, e As System.EventArgs) Handles EtiquetteIdentification.TextChanged
        Dim ResultatControle As Integer
        ResultatControle = InStr(EtiquetteFenetre.Text, "Modifier")
        Dim CouleurFond As Color
        If ResultatControle > 0 Then
            ' This handler recolours nine labels at once. Most other handlers recolour only their
            ' own label plus EtiquetteExplication and EtiquetteFenetre.
            EtiquetteIdentification.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
            EtiquetteType.BackColor = Color.Yellow
            EtiquetteDepensesArticle.BackColor = Color.Yellow
            EtiquetteBudgetResteArticle.BackColor = Color.Yellow
            EtiquetteMontantBudgetArticle.BackColor = Color.Yellow
            EtiquetteArticle.BackColor = Color.Yellow
            EtiquetteCodification.BackColor = Color.Yellow
        Else
            EtiquetteIdentification.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
            EtiquetteType.BackColor = Color.GreenYellow
            EtiquetteDepensesArticle.BackColor = Color.GreenYellow
            EtiquetteBudgetResteArticle.BackColor = Color.GreenYellow
            EtiquetteMontantBudgetArticle.BackColor = Color.GreenYellow
            EtiquetteArticle.BackColor = Color.GreenYellow
            EtiquetteCodification.BackColor = Color.GreenYellow
        End If
    End Sub
    ''' <summary>
    ''' Same mode test as above. The colour follows the caption in force when the text changes, so
    ''' the caption must be set before the caller fills the labels, or they keep the other mode's
    ''' colour.
    ''' </summary>
    Private Sub EtiquetteID_ArticleBudgetaire_TextChanged(sender As System.Object, e As System.EventArgs) Handles EtiquetteID_Article.TextChanged
        Dim ResultatControle As Integer
        ResultatControle = InStr(EtiquetteFenetre.Text, "Modifier")
        Dim CouleurFond As Color
        If ResultatControle > 0 Then
            EtiquetteID_Article.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteID_Article.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    Private Sub EtiquetteID_Mondat_TextChanged(sender As System.Object, e As System.EventArgs) Handles EtiquetteID_Mondat.TextChanged
        Dim ResultatControle As Integer
        ResultatControle = InStr(EtiquetteFenetre.Text, "Modifier")
        Dim CouleurFond As Color
        If ResultatControle > 0 Then
            EtiquetteID_Mondat.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteID_Mondat.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    Private Sub EtiquetteCodification_TextChanged(sender As System.Object, e As System.EventArgs) Handles EtiquetteCodification.TextChanged
        Dim ResultatControle As Integer
        ResultatControle = InStr(EtiquetteFenetre.Text, "Modifier")
        Dim CouleurFond As Color
        If ResultatControle > 0 Then
            EtiquetteCodification.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteCodification.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    ''' <summary>
    ''' One handler serves three labels. Casting sender to Control colours whichever of the budget,
    ''' expenses or remaining-budget labels changed, so each of these labels that is set or cleared
    ''' fires it once.
    ''' </summary>
    Private Sub EtiquetteMontantBudgetArticleBudgetaire_TextChanged(sender As System.Object, e As System.EventArgs) Handles EtiquetteMontantBudgetArticle.TextChanged, EtiquetteDepensesArticle.TextChanged, EtiquetteBudgetResteArticle.TextChanged
        Dim ResultatControle As Integer
        ResultatControle = InStr(EtiquetteFenetre.Text, "Modifier")
        Dim CouleurFond As Color
        If ResultatControle > 0 Then
            CType(sender, Control).BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            CType(sender, Control).BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    Private Sub EtiquetteArticleBudgetaire_TextChanged(sender As System.Object, e As System.EventArgs) Handles EtiquetteArticle.TextChanged
        Dim ResultatControle As Integer
        ResultatControle = InStr(EtiquetteFenetre.Text, "Modifier")
        Dim CouleurFond As Color
        If ResultatControle > 0 Then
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
    ''' Shared by the establishment and year labels. EtiquetteDateMondat_TextChanged also writes the
    ''' year label, so every date change ends up here as well.
    ''' </summary>
    Private Sub EtiquetteID_Etablissement_TextChanged(sender As System.Object, e As System.EventArgs) Handles EtiquetteID_Etablissement.TextChanged, EtiquetteAnneGestion.TextChanged
        Dim ResultatControle As Integer
        ResultatControle = InStr(EtiquetteFenetre.Text, "Modifier")
        Dim CouleurFond As Color
        If ResultatControle > 0 Then
            CType(sender, Control).BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            CType(sender, Control).BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    Private Sub EtiquetteNumero_TextChanged(sender As System.Object, e As System.EventArgs) Handles EtiquetteNumero.TextChanged
        Dim ResultatControle As Integer
        ResultatControle = InStr(EtiquetteFenetre.Text, "Modifier")
        Dim CouleurFond As Color
        If ResultatControle > 0 Then
            EtiquetteNumero.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteNumero.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    Private Sub EtiquetteDateMondat_TextChanged(sender As System.Object, e As System.EventArgs) Handles EtiquetteDateMondat.TextChanged
        Dim ResultatControle As Integer
        ResultatControle = InStr(EtiquetteFenetre.Text, "Modifier")
        Dim CouleurFond As Color
        If ResultatControle > 0 Then
            EtiquetteDateMondat.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
            ' The year label is coloured here before its text is set below, and then again by its
            ' own TextChanged handler.
            EtiquetteAnneGestion.BackColor = Color.Yellow
        Else
            EtiquetteDateMondat.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
            EtiquetteAnneGestion.BackColor = Color.GreenYellow
        End If
        ' Year converts the label text to a Date and takes its year, which is written back as
        ' text. A text that cannot convert to a date makes this throw. The assignment raises
        ' EtiquetteAnneGestion's TextChanged, handled in EtiquetteID_Etablissement_TextChanged.
        EtiquetteAnneGestion.Text = Year(EtiquetteDateMondat.Text)
    End Sub
    ''' <summary>
    ''' A change to the Brut label only recolours it. The remaining amount is recomputed only when
    ''' the Sizer label changes, so the caller must set Brut before Sizer for the result to use the
    ''' right Brut.
    ''' </summary>
    Private Sub EtiquetteMontantBrut_TextChanged(sender As System.Object, e As System.EventArgs) Handles EtiquetteMontantBrut.TextChanged
        Dim ResultatControle As Integer
        ResultatControle = InStr(EtiquetteFenetre.Text, "Modifier")
        Dim CouleurFond As Color
        If ResultatControle > 0 Then
            EtiquetteMontantBrut.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteMontantBrut.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    Private Sub EtiquetteMontantSizer_TextChanged(sender As System.Object, e As System.EventArgs) Handles EtiquetteMontantSizer.TextChanged
        Dim ResultatControle As Integer
        ResultatControle = InStr(EtiquetteFenetre.Text, "Modifier")
        Dim CouleurFond As Color
        If ResultatControle > 0 Then
            EtiquetteMontantSizer.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteMontantSizer.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
        ' Both label texts are converted implicitly to numbers for the subtraction: Brut "1000"
        ' and Sizer "250" give 750, which Chaine_Montant formats. Setting
        ' EtiquetteMontantReste.Text then fires its handler below. Text that cannot convert to a
        ' number in either label makes the subtraction throw.
        EtiquetteMontantReste.Text = Chaine_Montant(EtiquetteMontantBrut.Text - EtiquetteMontantSizer.Text)
    End Sub
    ''' <summary>
    ''' Only recolours. EtiquetteMontantReste holds the running remaining amount that
    ''' BoutonEnregistrer_Click reads, compares against and lowers after each added line.
    ''' </summary>
    Private Sub EtiquetteMontantReste_TextChanged(sender As System.Object, e As System.EventArgs) Handles EtiquetteMontantReste.TextChanged
        Dim ResultatControle As Integer
        ResultatControle = InStr(EtiquetteFenetre.Text, "Modifier")
        Dim CouleurFond As Color
        If ResultatControle > 0 Then
            EtiquetteMontantReste.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteMontantReste.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    ''' <summary>
    ''' Runs fifteen checks in a fixed order and does not stop at the first failure. Each failing
    ''' check overwrites MessageErreur, so the message and focus belong to the last failing check.
    ''' If both the amount and the article list fail, the article list's message wins and focus goes
    ''' to ListeZoneTexteArticles.
    ''' </summary>
    Private Sub BoutonEnregistrer_Click(sender As System.Object, e As System.EventArgs) Handles BoutonEnregistrer.Click
        Dim LesChampsSontValides As Boolean = True
        Dim MessageErreur As String = ""

        Dim VerificationCodeStructureBudgetaire As Boolean
        Dim VerificationIdentificateurArticleBudgetaire As Boolean
        Dim VerificationArticleBudgetaire As Boolean
        Dim VerificationIdentificateurEtablissimentBudgetaire As Boolean
        Dim VerificationIdentificateurMondat As Boolean
        Dim VerificationCodificationArticleBudgetaire As Boolean

        Dim VerificationMontant As Boolean
        Dim VerificationIdentificateurArticleDeDetailMondat As Boolean
        Dim VerificationIdentificateur As Boolean
        Dim VerificationNumeroMondat As Boolean
        Dim VerificationDateMondat As Boolean
        Dim VerificationMontantBrut As Boolean
        Dim VerificationMontantSizer As Boolean
        Dim VerificationMontantReste As Boolean
        Dim VerificationMontantBudgetArticleBudgetaireSelection As Boolean
        Dim VerificationDetailMondatBudgetaire As Boolean

        Dim DetailMondatBudgetairePourTableau As DetailMondatBudgetaire

        Dim MessageMontant As String = "Taper le montant article"

        Dim LeMontantResteAuto As Double

        ' Val reads only a leading number, ignores spaces and takes a period as decimal separator.
        ' So "750.5" gives 750.5, and a text starting with letters gives 0.
        LeMontantResteAuto = Val(EtiquetteMontantReste.Text)

        Dim IncrementMin As Double = 0.01

        ' The amount text goes to Texte_Chifre with the current remaining amount and 0.01 as its
        ' second and third arguments. Only the Juste flag of the result is used.
        VerificationMontant = Texte_Chifre(ZoneTexteMontant.Text, LeMontantResteAuto, IncrementMin, True, True).Juste
        If VerificationMontant = False Then
            LesChampsSontValides = False
            MessageErreur = MessageMontant
        ElseIf VerificationMontant = True Then
            VerificationMontant = True
        End If

        Dim MessageListsIdentificateurArticle = "Selectionner un identificateur article budgetaire"
        ' Each list check passes the list's current text together with the list itself to
        ' Texte_Liste, so the text is judged against that list.
        VerificationIdentificateurArticleBudgetaire = Texte_Liste(ListeZoneTexteID_Articles.Text, ListeZoneTexteID_Articles)
        If VerificationIdentificateurArticleBudgetaire = False Then
            LesChampsSontValides = False
            MessageErreur = MessageListsIdentificateurArticle
        ElseIf VerificationIdentificateurArticleBudgetaire = True Then
            VerificationIdentificateurArticleBudgetaire = True
        End If

        Dim MessageListeArticle = "Selectionner un article budgetaire"
        VerificationCodeStructureBudgetaire = Texte_Liste(ListeZoneTexteArticles.Text, ListeZoneTexteArticles)
        If VerificationCodeStructureBudgetaire = False Then
            LesChampsSontValides = False
            MessageErreur = MessageListeArticle
        ElseIf VerificationCodeStructureBudgetaire = True Then
            VerificationCodeStructureBudgetaire = True
        End If

        ' For each auto-filled amount label, the minimum and maximum passed to Texte_Chifre are
        ' both the label's own Val. A label showing "750" is checked with 750 as both bounds.
        Dim MessageMontantReste = "Montant reste auto. calculer"
        Dim ValeurMontantResteMin As Double
        ValeurMontantResteMin = Val(EtiquetteMontantReste.Text)
        Dim ValeurMontantResteMax As Double
        ValeurMontantResteMax = Val(EtiquetteMontantReste.Text)
        VerificationMontantReste = Texte_Chifre(EtiquetteMontantReste.Text, ValeurMontantResteMin, ValeurMontantResteMax, True, True).Juste
        If VerificationMontantReste = False Then
            LesChampsSontValides = False
            MessageErreur = MessageMontantReste
        ElseIf VerificationMontantReste = True Then
            VerificationMontantReste = True
        End If

        Dim MessageMontantSizer = "Montant sizer auto. calculer"
        Dim ValeurMontantSizerMin As Double
        ValeurMontantSizerMin = Val(EtiquetteMontantSizer.Text)
        Dim ValeurMontantSizerMax As Double
        ValeurMontantSizerMax = Val(EtiquetteMontantSizer.Text)
        VerificationMontantSizer = Texte_Chifre(EtiquetteMontantSizer.Text, ValeurMontantSizerMin, ValeurMontantSizerMax, True, True).Juste
        If VerificationMontantSizer = False Then
            LesChampsSontValides = False
            MessageErreur = MessageMontantSizer
        ElseIf VerificationMontantSizer = True Then
            VerificationMontantSizer = True
        End If

        Dim MessageMontantBrut = "taper le montant brut"
        Dim ValeurMontantBrutMin As Double
        ValeurMontantBrutMin = Val(EtiquetteMontantBrut.Text)
        Dim ValeurMontantBrutMax As Double
        ValeurMontantBrutMax = Val(EtiquetteMontantBrut.Text)
        VerificationMontantBrut = Texte_Chifre(EtiquetteMontantBrut.Text, ValeurMontantBrutMin, ValeurMontantBrutMax, True, True).Juste
        If VerificationMontantBrut = False Then
            LesChampsSontValides = False
            MessageErreur = MessageMontantBrut
        ElseIf VerificationMontantBrut = True Then
            VerificationMontantBrut = True
        End If

        Dim MessageDateMondat = "taper la date du mondat"
        Dim LimiteDateMaxMondat As Date
        ' The date window runs 90 days either side of today, and Date.Today keeps the time at
        ' midnight. The maximum is passed before the minimum. Texte_date is called twice with the
        ' same arguments: once for the Message appended to the prompt, once for Juste.
        LimiteDateMaxMondat = DateAdd(DateInterval.Day, 90, Date.Today)
        Dim LimiteDatemMinMondat As Date
        LimiteDatemMinMondat = DateAdd(DateInterval.Day, -90, Date.Today)
        ' Because Texte_date's message is appended here, a date error never equals any Case in the
        ' Select below, so no field receives focus for it.
        MessageDateMondat = MessageDateMondat & Texte_date(EtiquetteDateMondat.Text, LimiteDateMaxMondat, LimiteDatemMinMondat, True, True).Message
        VerificationDateMondat = Texte_date(EtiquetteDateMondat.Text, LimiteDateMaxMondat, LimiteDatemMinMondat, True, True).Juste
        If VerificationDateMondat = False Then
            LesChampsSontValides = False
            MessageErreur = MessageDateMondat
        ElseIf VerificationDateMondat = True Then
            VerificationDateMondat = True
        End If

        Dim MessageNumeroMondat = "taper numero de mondat"
        VerificationNumeroMondat = Texte_Numero(EtiquetteNumero.Text)
        If VerificationNumeroMondat = False Then
            LesChampsSontValides = False
            MessageErreur = MessageNumeroMondat
        ElseIf VerificationNumeroMondat = True Then
            VerificationNumeroMondat = True
        End If

        Dim MesageIdentificateurEtablissimentBudgetaire = "Identificateur etablissement auto. importer par le system"
        ' Each Texte_Texte call gets a length figure with its text: 10 for the identifiers and the
        ' codification, 50 for the article label.
        VerificationIdentificateurEtablissimentBudgetaire = Texte_Texte(EtiquetteID_Etablissement.Text, 10)
        If VerificationIdentificateurEtablissimentBudgetaire = False Then
            LesChampsSontValides = False
            MessageErreur = MesageIdentificateurEtablissimentBudgetaire
        ElseIf VerificationIdentificateurEtablissimentBudgetaire = True Then
            VerificationIdentificateurEtablissimentBudgetaire = True
        End If

        Dim MessageArticleBudgetaire = "Selection un article budgetaire"
        VerificationArticleBudgetaire = Texte_Texte(EtiquetteArticle.Text, 50)
        If VerificationArticleBudgetaire = False Then
            LesChampsSontValides = False
            MessageErreur = MessageArticleBudgetaire
        ElseIf VerificationArticleBudgetaire = True Then
            VerificationArticleBudgetaire = True
        End If

        Dim MessageMontantBudgetArticleBudgetaire = "Budget article selectionner auto. importre"
        Dim ValeurMontantBudgetArticleBudgetaireMin As Double
        ValeurMontantBudgetArticleBudgetaireMin = Val(EtiquetteMontantBudgetArticle.Text)
        Dim ValeurMontantBudgetArticleBudgetaireMax As Double
        ValeurMontantBudgetArticleBudgetaireMax = Val(EtiquetteMontantBudgetArticle.Text)
        VerificationMontantBudgetArticleBudgetaireSelection = Texte_Chifre(EtiquetteMontantBudgetArticle.Text, ValeurMontantBudgetArticleBudgetaireMin, ValeurMontantBudgetArticleBudgetaireMax, True, True).Juste
        If VerificationMontantBudgetArticleBudgetaireSelection = False Then
            LesChampsSontValides = False
            MessageErreur = MessageMontantBudgetArticleBudgetaire
        ElseIf VerificationMontantBudgetArticleBudgetaireSelection = True Then
            VerificationMontantBudgetArticleBudgetaireSelection = True
        End If

        Dim MessageCodificationArticleBudgetaire = "taper le code de article"
        VerificationCodificationArticleBudgetaire = Texte_Texte(EtiquetteCodification.Text, 10)
        If VerificationCodificationArticleBudgetaire = False Then
            LesChampsSontValides = False
            MessageErreur = MessageCodificationArticleBudgetaire
        ElseIf VerificationCodificationArticleBudgetaire = True Then
            VerificationCodificationArticleBudgetaire = True
        End If

        Dim MessageIdentificateurMondat = "Identificateur mondat detail mondat auto. importer"
        VerificationIdentificateurMondat = Texte_Texte(EtiquetteID_Mondat.Text, 10)
        If VerificationIdentificateurMondat = False Then
            LesChampsSontValides = False
            MessageErreur = MessageIdentificateurMondat
        ElseIf VerificationIdentificateurMondat = True Then
            VerificationIdentificateurMondat = True
        End If

        Dim MessageIdentificateurArticleBudgetaire = "Identificateur article detail mondat auto. importer"
        VerificationIdentificateurArticleDeDetailMondat = Texte_Texte(EtiquetteID_Article.Text, 10)
        If VerificationIdentificateurArticleDeDetailMondat = False Then
            LesChampsSontValides = False
            MessageErreur = MessageIdentificateurArticleBudgetaire
        ElseIf VerificationIdentificateurArticleDeDetailMondat = True Then
            VerificationIdentificateurArticleDeDetailMondat = True
        End If

        Dim MessageIdentificateurDetailMondat = "Identificateur detail mondat auto. calculer"
        VerificationIdentificateur = Texte_Texte(EtiquetteIdentification.Text, 10)
        If VerificationIdentificateur = False Then
            LesChampsSontValides = False
            MessageErreur = MessageIdentificateurDetailMondat
        ElseIf VerificationIdentificateur = True Then
            VerificationIdentificateur = True
        End If

        ' Combines all fifteen flags. The result is False exactly when some check above also set
        ' LesChampsSontValides to False.
        VerificationDetailMondatBudgetaire = VerificationIdentificateur And VerificationIdentificateurArticleDeDetailMondat And VerificationIdentificateurMondat And VerificationCodificationArticleBudgetaire And VerificationMontantBudgetArticleBudgetaireSelection And VerificationArticleBudgetaire And VerificationCodeStructureBudgetaire And VerificationIdentificateurArticleBudgetaire And VerificationMontant And VerificationIdentificateurEtablissimentBudgetaire And VerificationNumeroMondat And VerificationDateMondat And VerificationMontantBrut And VerificationMontantSizer And VerificationMontantReste

        If VerificationDetailMondatBudgetaire = False Then
            ' Only the three editable fields have a focus case. Messages for the auto-filled
            ' labels and for the date fall to Case Else, which leaves focus where it is.
            Select Case MessageErreur
                Case MessageMontant
                    ZoneTexteMontant.Focus()
                Case MessageListsIdentificateurArticle
                    ListeZoneTexteID_Articles.Focus()
                Case MessageListeArticle
                    ListeZoneTexteArticles.Focus()
                Case Else

            End Select
            MsgBox(MessageErreur)

            Exit Sub
        Else
            ' Six values are copied into the record. The number, date, article, codification and
            ' the Brut, Sizer and remaining amounts are validated but not copied.
            DetailMondatBudgetairePourTableau.Montant = ZoneTexteMontant.Text
            DetailMondatBudgetairePourTableau.ID_Etablissement = EtiquetteID_Etablissement.Text
            DetailMondatBudgetairePourTableau.AnneGestion = EtiquetteAnneGestion.Text
            DetailMondatBudgetairePourTableau.ID_Mondat = EtiquetteID_Mondat.Text
            DetailMondatBudgetairePourTableau.ID_Article = EtiquetteID_Article.Text
            DetailMondatBudgetairePourTableau.Identification = EtiquetteIdentification.Text
            ' Modification mode updates the record and closes without comparing the amount with
            ' the remaining amount. Only the add path below makes that comparison.
            If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
                Modifier_Un_Detail_Mondat_Budgetaire(DetailMondatBudgetairePourTableau)
                Close()
            Else
                ' Add mode refuses an amount above the remaining one. For example, 800 against 750
                ' shows the message, refocuses the amount box and adds nothing.
                If Val(EtiquetteMontantReste.Text) < Val(ZoneTexteMontant.Text) Then
                    MsgBox("Montant article superieur au montant mondat disponible")
                    ZoneTexteMontant.Focus()
                Else
                    Ajouter_Un_Detail_Mondat_Budgetaire(DetailMondatBudgetairePourTableau)
                    ' After adding, the remaining amount is lowered by implicit string-to-number
                    ' conversion, whereas the comparison above used Val. For example, 750 minus
                    ' 300 gives 450, and the new text fires EtiquetteMontantReste_TextChanged.
                    EtiquetteMontantReste.Text = Chaine_Montant(EtiquetteMontantReste.Text - ZoneTexteMontant.Text)
                    Dim LeMondat As Double
                    LeMondat = Val(EtiquetteMontantReste.Text)
                    ' While anything remains, the form stays open for another line. The amount box
                    ' and the budget labels are cleared, the expenses label is kept, and focus
                    ' returns to the article list. With 450 left it stays open, but adding exactly
                    ' 450 leaves 0 and closes the form.
                    If LeMondat > 0 Then
                        ZoneTexteMontant.Text = ""
                        EtiquetteBudgetResteArticle.Text = ""
                        EtiquetteMontantBudgetArticle.Text = ""
                        ListeZoneTexteArticles.Focus()
                    Else
                        Close()
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub BoutonAnnuler_Click(sender As System.Object, e As System.EventArgs) Handles BoutonAnnuler.Click
        Me.Close()
    End Sub
    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing always ends here and disposes the form, so a closed instance cannot be shown
        ' again. The caller must create a new one each time.
        Me.Dispose()
    End Sub
    Private Sub ListeZoneTexteArticlesBudgetaires_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListeZoneTexteArticles.SelectedIndexChanged
        ' Order matters here. The synchronisation receives both lists and both article labels, and
        ' EtiquetteID_Article is read right after it. That ID, the establishment and the year
        ' label, which must already be set from the date, then feed the budget and expenses
        ' lookups.
        Call Synchroniser_Listes_Zone_de_Texte_Articles_Budgetaires(ListeZoneTexteID_Articles, ListeZoneTexteArticles, EtiquetteID_Article, EtiquetteArticle)
        Call Selection_Un_Article_Budgetaire_Mixte(EtiquetteID_Article.Text, Me)
        EtiquetteMontantBudgetArticle.Text = Chaine_Montant(Montant_Details_Dugetaire_D_Un_Article(EtiquetteID_Etablissement.Text, EtiquetteAnneGestion.Text, EtiquetteID_Article.Text))
        EtiquetteDepensesArticle.Text = Chaine_Montant(Montant_Depenses_Article(EtiquetteID_Article.Text, EtiquetteAnneGestion.Text, EtiquetteID_Etablissement.Text))
        ' The remaining budget is the difference of the two label texts, converted implicitly:
        ' 5000 minus 1200 gives 3800. Setting each of these three labels fires the shared
        ' recolouring handler.
        EtiquetteBudgetResteArticle.Text = Chaine_Montant(EtiquetteMontantBudgetArticle.Text - EtiquetteDepensesArticle.Text)
    End Sub
    Private Sub ZoneTexteMontant_TextChanged(sender As System.Object, e As System.EventArgs) Handles ZoneTexteMontant.TextChanged
    End Sub

    Private Sub FenetreAjouterModifierUnDetailMondatBudgetaire_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim ExpressionSQLAvecCles As String
        ' EtiquetteID_Minister must hold its value before the form loads. Single quotes are
        ' doubled so the value stays inside the SQL literal, and no wildcard is appended here.
        ExpressionSQLAvecCles = "Select * From Articles_Budgetaires Where Id_Minister Like '" & Replace(EtiquetteID_Minister.Text, "'", "''") & "'"

        Call Filtere_TABLEAU_Articles_Budgetaires_Sur_Liste_Zone_Texte(ListeZoneTexteID_Articles, ListeZoneTexteArticles, ExpressionSQLAvecCles)
    End Sub

    ''' <summary>
    ''' The click handlers from here to the end have empty bodies, so clicking these labels does
    ''' nothing.
    ''' </summary>
    Private Sub EtiquetteDateMondat_Click(sender As System.Object, e As System.EventArgs) Handles EtiquetteDateMondat.Click

    End Sub

    Private Sub EtiquetteAnneGestion_Click(sender As System.Object, e As System.EventArgs) Handles EtiquetteAnneGestion.Click

    End Sub

    Private Sub EtiquetteMontantSizer_Click(sender As System.Object, e As System.EventArgs) Handles EtiquetteMontantSizer.Click

    End Sub

    Private Sub EtiquetteMontantBudgetArticleBudgetaire_Click(sender As System.Object, e As System.EventArgs) Handles EtiquetteMontantBudgetArticle.Click

    End Sub

    Private Sub ListeZoneTexteArticles_TextChanged(sender As System.Object, e As System.EventArgs) Handles ListeZoneTexteArticles.TextChanged
        ' Re-filters only while the typed text selects no item, meaning SelectedIndex is below 0.
        ' Choosing an item gives a non-negative index, so a selection does not reload the lists.
        If ListeZoneTexteArticles.SelectedIndex < 0 Then
            Dim ExpressionSQLAvecCles As String
            ' The typed text becomes a Codification prefix. Typing 61 filters on Codification Like
            ' '61%' within the same Id_Minister filter used at load.
            ExpressionSQLAvecCles = "Select * From Articles_Budgetaires Where Id_Minister Like '" & Replace(EtiquetteID_Minister.Text, "'", "''") & "'" & " and Codification Like '" & Replace(ListeZoneTexteArticles.Text, "'", "''") & "%'"
            Call Filtere_TABLEAU_Articles_Budgetaires_Sur_Liste_Zone_Texte(ListeZoneTexteID_Articles, ListeZoneTexteArticles, ExpressionSQLAvecCles)
        End If
    End Sub

    Private Sub EtiquetteIdentification_Click(sender As System.Object, e As System.EventArgs) Handles EtiquetteIdentification.Click

    End Sub
End Class
