''' <summary>
''' Runs a form that adds or edits one detail line of a mandate, and every mode decision checks
''' whether the title label EtiquetteFenetre contains "Modifier". Focus and key handlers on the two
''' article lists, the amount box and the save button write hints into EtiquetteExplication and pass
''' keys to shared cursor helpers. TextChanged handlers color labels yellow in edit mode and
''' green-yellow in add mode, and two of them also recompute other labels. Choosing or typing an
''' article fills the article labels with its budget, expenses and remainder. The save button checks
''' every field, then either updates the line or adds it and deducts it from the remaining mandate
''' amount.
''' </summary>
Public Class FenetreAjouterModifierUnDetailMandatBudgetaire
    Private Sub ListeZoneTexteArticlesBudgetaires_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListeZoneTexteArticles.GotFocus
        ' The hint text passed here matches the message that BoutonEnregistrer_Click shows when
        ' this list fails, so the user sees the same wording before and after saving.
        Affichage_Avec_Curseur(ListeZoneTexteArticles, EtiquetteListeZoneTexteArticlesBudgetaires, "Selectionner un article budgetaire", EtiquetteExplication)
    End Sub

    Private Sub ListeZoneTexteArticlesBudgetaires_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListeZoneTexteArticles.LostFocus
        Affichage_Sons_Curseur(ListeZoneTexteArticles, EtiquetteListeZoneTexteArticlesBudgetaires, EtiquetteExplication)
    End Sub

    Private Sub ListeZoneTexteArticlesBudgetaires_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteArticles.KeyDown
        ' Unlike the other inputs, this list passes the form itself along with the next control,
        ' so the helper gets both the window and ZoneTexteMontant to act on for the pressed key.
        Deplacer_Curseur_Fermer_Fenetre(Me, ZoneTexteMontant, e.KeyCode)
    End Sub

    Private Sub ListeZoneTexteArticlesBudgetaires_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteArticles.KeyPress
        ' Asc of the Backspace character equals Keys.Back (8), so Backspace keeps its normal
        ' editing role and every other typed character is replaced by what Majuscule_Caractaire
        ' returns.
        If (Asc(e.KeyChar) <> Keys.Back) Then
            e.KeyChar = Majuscule_Caractaire(e.KeyChar)
        End If
    End Sub

    Private Sub ListeZoneTexteArticlesBudgetaires_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteArticles.KeyUp

    End Sub

    Private Sub ListeZoneTexteID_ArticlesBudgetaires_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListeZoneTexteID_Articles.GotFocus
        ' The hint here is the same text as ExplicationListeZoneTexteID_Articles in the save
        ' handler, which that handler uses to move focus back to this list.
        Affichage_Avec_Curseur(ListeZoneTexteID_Articles, EtiquetteListeZoneTexteID_ArticlesBudgetaires, "Selectionner un identificateur article budgetaire", EtiquetteExplication)
    End Sub

    Private Sub ListeZoneTexteID_ArticlesBudgetaires_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListeZoneTexteID_Articles.LostFocus
        Affichage_Sons_Curseur(ListeZoneTexteID_Articles, EtiquetteListeZoneTexteID_ArticlesBudgetaires, EtiquetteExplication)
    End Sub

    Private Sub ListeZoneTexteID_ArticlesBudgetaires_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteID_Articles.KeyDown
        ' Passes the articles list and the amount box, so from the identifier list the helper can
        ' move toward either neighbor depending on e.KeyCode.
        Deplacer_Curseur(ListeZoneTexteArticles, ZoneTexteMontant, e.KeyCode)
    End Sub

    Private Sub ListeZoneTexteID_ArticlesBudgetaires_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteID_Articles.KeyPress
        ' Applies the same Backspace exception and character replacement as the articles list, so
        ' identifiers typed here go through the same conversion.
        If (Asc(e.KeyChar) <> Keys.Back) Then
            e.KeyChar = Majuscule_Caractaire(e.KeyChar)
        End If
    End Sub

    Private Sub ListeZoneTexteID_ArticlesBudgetaires_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteID_Articles.KeyUp

    End Sub
    Private Sub ZoneTexteMontant_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteMontant.GotFocus
        ' The hint text must stay equal to ExplicationZoneTexteMontant in the save handler,
        ' because that handler compares messages to decide where to put the focus.
        Affichage_Avec_Curseur(ZoneTexteMontant, EtiquetteZoneTexteMontant, "Taper le montant article", EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteMontant_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteMontant.LostFocus
        Affichage_Sons_Curseur(ZoneTexteMontant, EtiquetteZoneTexteMontant, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteMontant_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontant.KeyDown
        ' From the amount box the neighbors are the articles list and the save button, which
        ' completes the chain articles list, amount, save.
        Deplacer_Curseur(ListeZoneTexteArticles, BoutonEnregistrer, e.KeyCode)
    End Sub
    Private Sub ZoneTexteMontant_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteMontant.KeyPress
        ' The amount box also applies the character replacement to every key except Backspace, so
        ' whatever Majuscule_Caractaire returns for digits and separators is what reaches the
        ' text.
        If (Asc(e.KeyChar) <> Keys.Back) Then
            e.KeyChar = Majuscule_Caractaire(e.KeyChar)
        End If
    End Sub
    Private Sub BoutonEnregistrer_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.GotFocus
        ' The save button uses the button variants of the display helpers, which take no caption
        ' label, only the button and the shared explanation label.
        Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)
    End Sub
    Private Sub BoutonEnregistrer_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.LostFocus
        Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)
    End Sub
    Private Sub BoutonEnregistrer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BoutonEnregistrer.KeyDown
        ' The save button receives only ZoneTexteMontant, so its key handling can lead back to the
        ' amount box and nowhere else.
        Deplacer_Curseur_Echap(ZoneTexteMontant, e.KeyCode)
    End Sub
    Private Sub ZoneTexteMontant_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontant.KeyUp

    End Sub
    Private Sub EtiquetteIdentificateur_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteIdentification.TextChanged
        ' InStr returns the 1-based position of "Modifier" in the title, or 0 when it is absent,
        ' so a position above 0 means edit mode; the other TextChanged handlers below repeat the
        ' same test.
        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        ' In edit mode the identifier change recolors all nine listed labels at once, unlike the
        ' other handlers, which color only their own label, the explanation and the title.
        If (Position > 0) Then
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
    Private Sub EtiquetteID_ArticleBudgetaire_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteID_Article.TextChanged
        ' Edit mode is read from the title text at the moment of each change, so the title must be
        ' set before labels are filled for the colors to match the mode.
        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If (Position > 0) Then
            EtiquetteID_Article.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteID_Article.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    Private Sub EtiquetteID_Mandat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteID_Mandat.TextChanged
        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If (Position > 0) Then
            EtiquetteID_Mandat.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteID_Mandat.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    Private Sub EtiquetteCodification_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteCodification.TextChanged
        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If (Position > 0) Then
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
    ''' One handler serves three labels, but whichever of the three changes, only
    ''' EtiquetteMontantBudgetArticle gets the new color along with the explanation and the title.
    ''' </summary>
    Private Sub EtiquetteMontantBudgetArticleBudgetaire_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteMontantBudgetArticle.TextChanged, EtiquetteDepensesArticle.TextChanged, EtiquetteBudgetResteArticle.TextChanged
        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If (Position > 0) Then
            EtiquetteMontantBudgetArticle.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteMontantBudgetArticle.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    Private Sub EtiquetteArticleBudgetaire_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteArticle.TextChanged
        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If (Position > 0) Then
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
    ''' Shared by the establishment and year labels; a change to EtiquetteAnneGestion, for example
    ''' from the date handler, recolors EtiquetteID_Etablissement.
    ''' </summary>
    Private Sub EtiquetteID_Etablissement_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteID_Etablissement.TextChanged, EtiquetteAnneGestion.TextChanged
        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If (Position > 0) Then
            EtiquetteID_Etablissement.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteID_Etablissement.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    Private Sub EtiquetteNumero_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteNumero.TextChanged
        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If (Position > 0) Then
            EtiquetteNumero.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteNumero.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    Private Sub EtiquetteDateMandat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteDateMandat.TextChanged
        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If (Position > 0) Then
            EtiquetteDateMandat.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
            ' The year label is colored here too, because the line below rewrites it from the
            ' date.
            EtiquetteAnneGestion.BackColor = Color.Yellow
        Else
            EtiquetteDateMandat.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
            EtiquetteAnneGestion.BackColor = Color.GreenYellow
        End If
        ' Year converts the label text to a date and keeps the year, e.g. a date in 2024 sets
        ' "2024"; the text must parse as a date for the conversion to succeed, and writing the
        ' year fires the shared establishment/year TextChanged handler.
        EtiquetteAnneGestion.Text = Year(EtiquetteDateMandat.Text)
    End Sub
    Private Sub EtiquetteMontantBrut_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteMontantBrut.TextChanged
        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If (Position > 0) Then
            EtiquetteMontantBrut.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteMontantBrut.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    Private Sub EtiquetteMontantSizer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteMontantSizer.TextChanged
        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If (Position > 0) Then
            EtiquetteMontantSizer.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteMontantSizer.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
        ' Both label texts are converted to numbers for the subtraction, e.g. gross 1000 and
        ' already assigned 250 give 750, and the result is formatted by Chaine_Montant; setting it
        ' fires EtiquetteMontantReste_TextChanged.
        EtiquetteMontantReste.Text = Chaine_Montant(EtiquetteMontantBrut.Text - EtiquetteMontantSizer.Text)
    End Sub
    Private Sub EtiquetteMontantReste_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteMontantReste.TextChanged
        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If (Position > 0) Then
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
    ''' Runs every check in a fixed order, keeps one flag per field, and stores in Explication the
    ''' message of each failing check, so a later failure replaces an earlier one.
    ''' </summary>
    Private Sub BoutonEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.Click
        Dim Juste As Boolean = True
        Dim Montant1, Montant2, Montant3, Montant4, Montant5, Pas, Pas2, Pas3, Pas4, Pas5 As Double, Date1, Date2 As Date
        Dim JusteZoneTexteMontant, JusteListeZoneTexteID_Articles As Boolean, JusteListeZoneTexteArticle As Boolean
        Dim JusteEtiquetteMontantBrut, JusteEtiquetteArticle As Boolean, JusteEtiquetteMontantBudgetArticle As Boolean
        Dim JusteEtiquetteID_Etablissement, JusteEtiquetteDateMandat As Boolean, JusteEtiquetteNumero As Boolean
        Dim JusteEtiquetteID_Mandat As Boolean, JusteEtiquetteID_Article As Boolean, JusteEtiquetteMontantReste As Boolean
        Dim JusteEtiquetteMontantSizer As Boolean, JusteEtiquetteIdentificateur As Boolean, JusteEtiquetteCodification As Boolean
        Dim Explication As String = ""
        Dim ExplicationZoneTexteMontant As String = "Taper le montant article"
        'Recuperation des montant restants a depenser du Mandat a partire de l'etiquette reste en a incluant les montant detailler avec ceux a depenser===
        Montant1 = Val(EtiquetteMontantReste.Text)
        Pas = 0.01
        ' Juste is set to True and never changed, so Case Juste is simply the match for a True
        ' result; the same pattern recurs in every check below.
        Select Case Texte_Chifre(ZoneTexteMontant.Text, Montant1, Pas).Juste
            Case False
                JusteZoneTexteMontant = False
                Explication = ExplicationZoneTexteMontant
            Case Juste
                JusteZoneTexteMontant = True
        End Select

        Dim ExplicationListeZoneTexteID_Articles As String = "Selectionner un identificateur article budgetaire"
        ' Texte_Liste gets both the typed text and the list itself, so the result depends on the
        ' text and the list's items rather than on SelectedIndex alone.
        Select Case Texte_Liste(ListeZoneTexteID_Articles.Text, ListeZoneTexteID_Articles)
            Case False
                JusteListeZoneTexteID_Articles = False
                Explication = ExplicationListeZoneTexteID_Articles
            Case Juste
                JusteListeZoneTexteID_Articles = True
        End Select
        Dim ExplicationliszZoneTexeArticles As String = "Selectionner un article budgetaire"
        Select Case Texte_Liste(ListeZoneTexteArticles.Text, ListeZoneTexteArticles)
            Case False
                JusteListeZoneTexteArticle = False
                Explication = ExplicationliszZoneTexeArticles
            Case Juste
                JusteListeZoneTexteArticle = True
        End Select
        Dim ExplicationEtiquetteMontantReste As String = "Montant reste auto. calculer"
        ' The calculated labels are checked again here: the same label value is passed both as the
        ' second and as the third argument of Texte_Chifre.
        Montant2 = Val(EtiquetteMontantReste.Text)
        Pas2 = Val(EtiquetteMontantReste.Text)
        Select Case Texte_Chifre(EtiquetteMontantReste.Text, Montant2, Pas2).Juste
            Case False
                JusteEtiquetteMontantReste = False
                Explication = ExplicationEtiquetteMontantReste
            Case Juste
                JusteEtiquetteMontantReste = True
        End Select
        Dim ExplicationEtiquetteMontantSizer As String = "Montant sizer auto. calculer"
        Montant3 = Val(EtiquetteMontantSizer.Text)
        Pas3 = Val(EtiquetteMontantSizer.Text)
        Select Case Texte_Chifre(EtiquetteMontantSizer.Text, Montant3, Pas3).Juste
            Case False
                JusteEtiquetteMontantSizer = False
                Explication = ExplicationEtiquetteMontantSizer
            Case Juste
                JusteEtiquetteMontantSizer = True
        End Select
        Dim ExplicationEtiquetteMontantBrut As String = "taper le montant brut"
        Montant4 = Val(EtiquetteMontantBrut.Text)
        Pas4 = Val(EtiquetteMontantBrut.Text)
        Select Case Texte_Chifre(EtiquetteMontantBrut.Text, Montant4, Pas4).Juste
            Case False
                JusteEtiquetteMontantBrut = False
                Explication = ExplicationEtiquetteMontantBrut
            Case Juste
                JusteEtiquetteMontantBrut = True
        End Select
        Dim ExplicationEtiquetteDateMandat As String = "taper la date du Mandat"
        ' The date window runs from 90 days before today to 90 days after today, with the later
        ' bound passed first.
        Date1 = DateAdd(DateInterval.Day, +90, Date.Today)
        Date2 = DateAdd(DateInterval.Day, -90, Date.Today)
        ' Texte_date runs twice on the same inputs, once for the message appended to the
        ' explanation and once for its Juste result.
        ExplicationEtiquetteDateMandat = ExplicationEtiquetteDateMandat + Texte_date(EtiquetteDateMandat.Text, Date1, Date2).Message
        Select Case Texte_date(EtiquetteDateMandat.Text, Date1, Date2).Juste
            Case False
                JusteEtiquetteDateMandat = False
                Explication = ExplicationEtiquetteDateMandat
            Case Juste
                JusteEtiquetteDateMandat = True
        End Select
        Dim ExplicationEtiquetteNumero As String = "taper numero de Mandat"
        Select Case Texte_Numero(EtiquetteNumero.Text)
            Case False
                JusteEtiquetteNumero = False
                Explication = ExplicationEtiquetteNumero
            Case Juste
                JusteEtiquetteNumero = True
        End Select
        Dim ExplicationEtiquetteID_Etablissement As String = "Identificateur etablissement auto. importer par le system"
        ' Texte_Texte is called with 10 for the identifier and code labels and with 50 for the
        ' article name on the next check.
        Select Case Texte_Texte(EtiquetteID_Etablissement.Text, 10)
            Case False
                JusteEtiquetteID_Etablissement = False
                Explication = ExplicationEtiquetteID_Etablissement
            Case Juste
                JusteEtiquetteID_Etablissement = True
        End Select
        'Verificatio de l'article se trouve en declaracion article verification si vide de 50 chaine ou juste=================================================================
        Dim ExplicationEtiquetteArticle As String = "Selection un article budgetaire"
        Select Case Texte_Texte(EtiquetteArticle.Text, 50)
            Case False
                JusteEtiquetteArticle = False
                Explication = ExplicationEtiquetteArticle
            Case Juste
                JusteEtiquetteArticle = True
        End Select
        'Verificatio de le budget alloué article verification si vide ou juste===============================================================================================
        Dim ExplicationEtiquetteMontantBudgetArticle As String = "Budget article selectionner auto. importre"
        Montant5 = Val(EtiquetteMontantBudgetArticle.Text)
        Pas5 = Val(EtiquetteMontantBudgetArticle.Text)
        Select Case Texte_Chifre(EtiquetteMontantBudgetArticle.Text, Montant5, Pas5).Juste
            Case False
                JusteEtiquetteMontantBudgetArticle = False
                Explication = ExplicationEtiquetteMontantBudgetArticle
            Case Juste
                JusteEtiquetteMontantBudgetArticle = True
        End Select
        'Verificatio du code alloué article verification si vide ou juste===============================================================================================
        Dim ExplicationEtiquetteCodification As String = "taper le code de article"
        Select Case Texte_Texte(EtiquetteCodification.Text, 10)
            Case False
                JusteEtiquetteCodification = False
                Explication = ExplicationEtiquetteCodification
            Case Juste
                JusteEtiquetteCodification = True
        End Select
        'Verificatio de l'Etiquette identificateur Mandat detaillé se vide ou juste==============================================================================
        Dim ExplicationEtiquetteID_Mandat As String = "Identificateur Mandat detail Mandat auto. importer"
        Select Case Texte_Texte(EtiquetteID_Mandat.Text, 10)
            Case False
                JusteEtiquetteID_Mandat = False
                Explication = ExplicationEtiquetteID_Mandat
            Case Juste
                JusteEtiquetteID_Mandat = True
        End Select
        'Verificatio de l'Etiquette Identificateur Article detaill Mandat   se vide ou juste======================================================
        Dim ExplicationEtiquetteID_Article As String = "Identificateur article detail Mandat auto. importer"
        Select Case Texte_Texte(EtiquetteID_Article.Text, 10)
            Case False
                JusteEtiquetteID_Article = False
                Explication = ExplicationEtiquetteID_Article
            Case Juste
                JusteEtiquetteID_Article = True
        End Select
        'Verificatio de l'Etiquette Identificateur detaill Mandat se vide ou juste=============================================================================
        Dim ExplicationEtiquetteIdentificateur As String = "Identificateur detail Mandat auto. calculer"
        Select Case Texte_Texte(EtiquetteIdentification.Text, 10)
            Case False
                JusteEtiquetteIdentificateur = False
                Explication = ExplicationEtiquetteIdentificateur
            Case Juste
                JusteEtiquetteIdentificateur = True
        End Select
        'Verificatio pour etre sure que tous les champ sont juste et renplies par les info correcte=============================================================================
        'Et operateur ver ificatio si tous est preparer par les info======================================================================
        Dim UnDetailMandatBudgetaire As DetailMandatBudgetaire
        ' The And operator evaluates every flag, and each flag was set by its own Select Case
        ' above, so all fifteen checks must pass before anything is saved.
        If JusteEtiquetteIdentificateur = True And
        JusteEtiquetteID_Article = True And JusteEtiquetteID_Mandat = True And JusteEtiquetteCodification = True And JusteEtiquetteMontantBudgetArticle = True And JusteEtiquetteArticle = True And JusteListeZoneTexteArticle = True And JusteListeZoneTexteID_Articles = True And
        JusteZoneTexteMontant = True And JusteEtiquetteID_Etablissement = True And JusteEtiquetteNumero = True And JusteEtiquetteDateMandat = True And JusteEtiquetteMontantBrut = True And JusteEtiquetteMontantSizer = True And JusteEtiquetteMontantReste = True Then
            ' Only six fields are copied into the record; the amount text is converted for
            ' .Montant, and the year comes from the label filled by the date handler.
            With UnDetailMandatBudgetaire
                .Montant = ZoneTexteMontant.Text
                .ID_Etablissement = EtiquetteID_Etablissement.Text
                .AnneGestion = EtiquetteAnneGestion.Text
                .ID_Mandat = EtiquetteID_Mandat.Text
                .ID_Article = EtiquetteID_Article.Text
                .Identification = EtiquetteIdentification.Text
            End With

            ' Edit mode saves and closes at once, without comparing the amount to the remaining
            ' mandate amount.
            If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
                Modifier_Un_Detail_Mandat_Budgetaire(UnDetailMandatBudgetaire)
                Dispose()
            Else
                ' In add mode the typed amount may not exceed the remainder, e.g. remainder 500
                ' and amount 600 shows the message and returns focus to the amount box without
                ' saving.
                If Val(EtiquetteMontantReste.Text) < Val(ZoneTexteMontant.Text) Then
                    MsgBox("Montant article superieur au montant Mandat disponible")
                    ZoneTexteMontant.Focus()
                Else
                    Ajouter_Un_Detail_Mandat_Budgetaire(UnDetailMandatBudgetaire)
                    ' The remainder is reduced by the saved amount, e.g. 1000 minus 400 leaves
                    ' 600; setting the label fires its recoloring handler.
                    EtiquetteMontantReste.Text = Chaine_Montant(EtiquetteMontantReste.Text - ZoneTexteMontant.Text)
                    Dim Reste As Double = Val(EtiquetteMontantReste.Text)
                    ' A positive remainder clears the amount and the article's budget labels and
                    ' sends focus to the articles list for the next line; a remainder of 0 or less
                    ' closes the form.
                    If Reste > 0 Then
                        ZoneTexteMontant.Text = ""
                        EtiquetteBudgetResteArticle.Text = ""
                        EtiquetteMontantBudgetArticle.Text = ""
                        ListeZoneTexteArticles.Focus()
                    Else
                        Dispose()
                    End If
                End If
            End If
        Else
            ' Only the three user-editable fields have a focus target; if the last failing check
            ' was a label, focus stays put and only the message is shown.
            Select Case Explication
                Case ExplicationZoneTexteMontant
                    ZoneTexteMontant.Focus()
                Case ExplicationListeZoneTexteID_Articles
                    ListeZoneTexteID_Articles.Focus()
                Case ExplicationliszZoneTexeArticles
                    ListeZoneTexteArticles.Focus()
            End Select
            MsgBox(Explication)
        End If
    End Sub
    ''' <summary>
    ''' Cancel disposes the form directly, so nothing is saved.
    ''' </summary>
    Private Sub BoutonAnnuler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click
        Dispose()
    End Sub
    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' FormClosed also disposes the form, so closing by any route releases it in the same way
        ' as the buttons.
        Dispose()
    End Sub
    Private Sub ListeZoneTexteArticlesBudgetaires_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListeZoneTexteArticles.SelectedIndexChanged
        ' Synchronizing runs first because the calls below read EtiquetteID_Article.Text, which is
        ' one of the controls passed to this helper.
        Synchroniser_Listes_Zone_de_Texte_Articles_Budgetaires(ListeZoneTexteID_Articles, ListeZoneTexteArticles, EtiquetteID_Article, EtiquetteArticle)
        Selection_Un_Article_Budgetaire_Mixte(EtiquetteID_Article.Text, Me)
        ' Budget and expenses are looked up by establishment, year and article, so the year label
        ' must already hold the year taken from the mandate date.
        EtiquetteMontantBudgetArticle.Text = Chaine_Montant(Montant_Details_Dugetaire_D_Un_Article(EtiquetteID_Etablissement.Text, EtiquetteAnneGestion.Text, EtiquetteID_Article.Text))
        EtiquetteDepensesArticle.Text = Chaine_Montant(Montant_Depenses_Article(EtiquetteID_Article.Text, EtiquetteAnneGestion.Text, EtiquetteID_Etablissement.Text))
        ' The remainder for the article is budget minus expenses, e.g. 5000 and 1200 give 3800;
        ' both label texts are converted to numbers for the subtraction.
        EtiquetteBudgetResteArticle.Text = Chaine_Montant(EtiquetteMontantBudgetArticle.Text - EtiquetteDepensesArticle.Text)
    End Sub

    Private Sub ZoneTexteMontant_TextChanged(sender As Object, e As EventArgs) Handles ZoneTexteMontant.TextChanged

    End Sub

    Private Sub FenetreAjouterModifierUnDetailMandatBudgetaire_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Single quotes in the identifier are doubled so they stay inside the SQL string literal;
        ' with no wildcard added, LIKE compares the identifier as a pattern.
        Dim Commande As String = "Select * From Articles_Budgetaires Where Id_Minister Like '" & Replace(EtiquetteID_Minister.Text, "'", "''") & "'"
        ' On load both lists are filled with every article matching EtiquetteID_Minister, so that
        ' label must be set before the form loads.
        Filtere_TABLEAU_Articles_Budgetaires_Sur_Liste_Zone_Texte(ListeZoneTexteID_Articles, ListeZoneTexteArticles, Commande)
    End Sub

    Private Sub EtiquetteDateMandat_Click(sender As Object, e As EventArgs) Handles EtiquetteDateMandat.Click

    End Sub

    Private Sub EtiquetteAnneGestion_Click(sender As Object, e As EventArgs) Handles EtiquetteAnneGestion.Click

    End Sub

    Private Sub EtiquetteMontantSizer_Click(sender As Object, e As EventArgs) Handles EtiquetteMontantSizer.Click

    End Sub

    Private Sub EtiquetteMontantBudgetArticleBudgetaire_Click(sender As Object, e As EventArgs) Handles EtiquetteMontantBudgetArticle.Click

    End Sub

    Private Sub ListeZoneTexteArticles_TextChanged(sender As Object, e As EventArgs) Handles ListeZoneTexteArticles.TextChanged
        ' Filtering runs only when the text is not a selected item, i.e. while the user types,
        ' which keeps a selection from refiltering the lists it came from.
        If ListeZoneTexteArticles.SelectedIndex < 0 Then
            ' The typed text becomes a code prefix, e.g. "61" builds Codification Like '61%',
            ' matching every code that starts with 61 for that identifier.
            Dim Commande As String = "Select * From Articles_Budgetaires Where Id_Minister Like '" & Replace(EtiquetteID_Minister.Text, "'", "''") & "' and Codification Like '" & Replace(ListeZoneTexteArticles.Text, "'", "''") & "%'"
            Filtere_TABLEAU_Articles_Budgetaires_Sur_Liste_Zone_Texte(ListeZoneTexteID_Articles, ListeZoneTexteArticles, Commande)
            ' The success flag decides the branch below, and the loaded article is then read from
            ' ArticleBudgetaireCharger.
            Dim JusteArticleCharger As Boolean = Charger_Un_Article_Budgetaire_Par_Codification(ListeZoneTexteArticles.Text, EtiquetteID_Minister.Text)


            If JusteArticleCharger = True Then
                ' Uses the loaded article's identifier to fill the form and to set the identifier
                ' list, then computes budget, expenses and remainder the same way as the selection
                ' handler.
                Selection_Un_Article_Budgetaire_Mixte(ArticleBudgetaireCharger.Identification, Me)
                ListeZoneTexteID_Articles.Text = ArticleBudgetaireCharger.Identification
                EtiquetteMontantBudgetArticle.Text = Chaine_Montant(Montant_Details_Dugetaire_D_Un_Article(EtiquetteID_Etablissement.Text, EtiquetteAnneGestion.Text, EtiquetteID_Article.Text))
                EtiquetteDepensesArticle.Text = Chaine_Montant(Montant_Depenses_Article(EtiquetteID_Article.Text, EtiquetteAnneGestion.Text, EtiquetteID_Etablissement.Text))
                EtiquetteBudgetResteArticle.Text = Chaine_Montant(EtiquetteMontantBudgetArticle.Text - EtiquetteDepensesArticle.Text)
            Else
                ' When no article matches the typed code, a fixed literal identifier is passed,
                ' and the three amount labels show "." instead of a number.
                Selection_Un_Article_Budgetaire_Mixte("ccccccccc", Me)
                EtiquetteMontantBudgetArticle.Text = "."
                EtiquetteDepensesArticle.Text = "."
                EtiquetteBudgetResteArticle.Text = "."

            End If
        End If
    End Sub

    Private Sub EtiquetteIdentification_Click(sender As Object, e As EventArgs) Handles EtiquetteIdentification.Click

    End Sub
End Class
