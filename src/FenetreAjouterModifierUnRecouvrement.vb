''' <summary>
''' A Windows Forms dialog that either adds a new recovery against an emitted revenue title or edits
''' an existing one, deciding the mode each time by checking whether EtiquetteFenetre's text
''' contains "Modifier". On load it fills the chapter list for the ministry ID in
''' EtiquetteID_Minister. Picking a chapter fills its ID and detail labels and refills the title
''' list for that chapter and the establishment in EtiquetteID_Establishment. Picking a title fills
''' the amount labels and works out the remaining balance, adding back the edited record's own
''' amount in edit mode. The four editable fields and the save button form a keyboard chain whose
''' handlers show a hint on focus, move focus on KeyDown and filter typed characters.
''' BoutonEnregistrer_Click validates every field and then calls Modifier_Un_Recouvrement or
''' Ajouter_Un_Recouvrement, or shows an error.
''' </summary>
Public Class FenetreAjouterModifierUnRecouvrement
    ''' <summary>
    ''' Shows the chapter hint in EtiquetteExplication; the hint text is the same string the save
    ''' handler uses as its chapter-list error, so the focus lookup after a failed save can match
    ''' it.
    ''' </summary>
    Private Sub ListeZoneTexteChapitresRecettes_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteChapitresRecettes.GotFocus
        Affichage_Avec_Curseur(ListeZoneTexteChapitresRecettes, EtiquetteListeZoneTexteChapitresRecettes, "Selectionner le chapitre recette", EtiquetteExplication)
    End Sub
    ''' <summary>
    ''' Undoes the focus display for the chapter list by passing the same control, label and hint
    ''' label as the GotFocus handler.
    ''' </summary>
    Private Sub ListeZoneTexteChapitresRecettes_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteChapitresRecettes.LostFocus
        Affichage_Sons_Curseur(ListeZoneTexteChapitresRecettes, EtiquetteListeZoneTexteChapitresRecettes, EtiquetteExplication)
    End Sub
    ''' <summary>
    ''' The chapter list is the first stop in the keyboard chain, so nothing comes before it: the
    ''' form itself is passed where the other fields pass their previous control, and the title list
    ''' is passed as the next stop.
    ''' </summary>
    Private Sub ListeZoneTexteChapitresRecettes_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteChapitresRecettes.KeyDown
        Deplacer_Curseur_Fermer_Fenetre(Me, ListeZoneTexteTitresPerceptionsEmis, e.KeyCode)
    End Sub
    ''' <summary>
    ''' Backspace (character code 8) returns early and is left untouched so text can still be
    ''' deleted; every other key is replaced by whatever Majuscule_Caractaire returns for it.
    ''' </summary>
    Private Sub ListeZoneTexteChapitresRecettes_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteChapitresRecettes.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    Private Sub ListeZoneTexteChapitresRecettes_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteChapitresRecettes.KeyUp
    End Sub
    ''' <summary>
    ''' The hint string must stay identical to messageVariable2 in the save handler, or a failed
    ''' title check would no longer move focus back here.
    ''' </summary>
    Private Sub ListeZoneTexteTitresPerceptionsEmis_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteTitresPerceptionsEmis.GotFocus
        Affichage_Avec_Curseur(ListeZoneTexteTitresPerceptionsEmis, EtiquetteListeZoneTexteTitresPerceptionsEmis, "Selectioner le titre de perception emis", EtiquetteExplication)
    End Sub
    Private Sub ListeZoneTexteTitresPerceptionsEmis_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteTitresPerceptionsEmis.LostFocus
        Affichage_Sons_Curseur(ListeZoneTexteTitresPerceptionsEmis, EtiquetteListeZoneTexteTitresPerceptionsEmis, EtiquetteExplication)
    End Sub
    ''' <summary>
    ''' The previous stop in the chain is the chapter list and the next is the recovery date box.
    ''' </summary>
    Private Sub ListeZoneTexteTitresPerceptionsEmis_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteTitresPerceptionsEmis.KeyDown
        Deplacer_Curseur(ListeZoneTexteChapitresRecettes, ZoneTexteDateRecouvrement, e.KeyCode)
    End Sub
    ''' <summary>
    ''' Same backspace pass-through as the chapter list, so both lists apply the same character rule
    ''' to typed text.
    ''' </summary>
    Private Sub ListeZoneTexteTitresPerceptionsEmis_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteTitresPerceptionsEmis.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    Private Sub ListeZoneTexteTitresPerceptionsEmis_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteTitresPerceptionsEmis.KeyUp
    End Sub
    ''' <summary>
    ''' Shows the date hint; the save handler adds the date checker's message to this same base text
    ''' before using it as its error string.
    ''' </summary>
    Private Sub ZoneTexteDateRecouvrement_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteDateRecouvrement.GotFocus
        Affichage_Avec_Curseur(ZoneTexteDateRecouvrement, EtiquetteZoneTexteDateRecouvrement, "taper la date de recouvrement", EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteDateRecouvrement_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteDateRecouvrement.LostFocus
        Affichage_Sons_Curseur(ZoneTexteDateRecouvrement, EtiquetteZoneTexteDateRecouvrement, EtiquetteExplication)
    End Sub
    ''' <summary>
    ''' Sits between the title list and the amount box in the keyboard chain.
    ''' </summary>
    Private Sub ZoneTexteDateRecouvrement_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteDateRecouvrement.KeyDown
        Deplacer_Curseur(ListeZoneTexteTitresPerceptionsEmis, ZoneTexteMontant, e.KeyCode)
    End Sub
    ''' <summary>
    ''' Backspace passes through; any other key is swapped for the character Caractaire_Date
    ''' returns, so this box and the amount box filter input differently from the two lists.
    ''' </summary>
    Private Sub ZoneTexteDateRecouvrement_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteDateRecouvrement.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Caractaire_Date(e.KeyChar)
    End Sub
    Private Sub ZoneTexteDateRecouvrement_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteDateRecouvrement.KeyUp
    End Sub
    ''' <summary>
    ''' The hint here equals messageVariable1, which the save handler compares against to put focus
    ''' back on this box.
    ''' </summary>
    Private Sub ZoneTexteMontant_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteMontant.GotFocus
        Affichage_Avec_Curseur(ZoneTexteMontant, EtiquetteZoneTexteMontant, "Taper le montant recouvrer", EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteMontant_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteMontant.LostFocus
        Affichage_Sons_Curseur(ZoneTexteMontant, EtiquetteZoneTexteMontant, EtiquetteExplication)
    End Sub
    ''' <summary>
    ''' The amount box is the last text field in the chain, so its next stop is the save button
    ''' rather than another field.
    ''' </summary>
    Private Sub ZoneTexteMontant_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontant.KeyDown
        Deplacer_Curseur(ZoneTexteDateRecouvrement, BoutonEnregistrer, e.KeyCode)
    End Sub
    ''' <summary>
    ''' Backspace is let through; other keys go through Caractaire_Chifre before they reach the box.
    ''' </summary>
    Private Sub ZoneTexteMontant_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteMontant.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Caractaire_Chifre(e.KeyChar)
    End Sub
    ''' <summary>
    ''' The button's hint tells the user to check the fields and press Enter, because the keyboard
    ''' chain ends here and saving goes through the button's Click handler.
    ''' </summary>
    Private Sub BoutonEnregistrer_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.GotFocus
        Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)
    End Sub
    Private Sub BoutonEnregistrer_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.LostFocus
        Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)
    End Sub
    ''' <summary>
    ''' The button is the end of the chain, so only the previous stop, the amount box, is passed
    ''' along with the key.
    ''' </summary>
    Private Sub BoutonEnregistrer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BoutonEnregistrer.KeyDown
        Deplacer_Curseur_Echap(ZoneTexteMontant, e.KeyCode)
    End Sub
    Private Sub ZoneTexteMontant_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontant.KeyUp
    End Sub
    ''' <summary>
    ''' Colours the identification label and every title and chapter detail label by mode: InStr
    ''' returns a 1-based position or 0, so a window title such as "Modifier un recouvrement" gives
    ''' 1 and yellow, and any title without the word gives 0 and green-yellow. Because the mode is
    ''' read at the moment of the change, the caller must set EtiquetteFenetre before filling this
    ''' label or the colours will follow the old title.
    ''' </summary>
    Private Sub EtiquetteIdentification_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteIdentification.TextChanged
        Dim position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If position > 0 Then
            EtiquetteIdentification.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
            EtiquetteMontantRecouvrement.BackColor = Color.Yellow
            EtiquetteMontantResteRecouvrement.BackColor = Color.Yellow
            EtiquetteChapitreRecette.BackColor = Color.Yellow
            EtiquetteCodification.BackColor = Color.Yellow
            EtiquetteTitrePerceptionEmis.BackColor = Color.Yellow
            EtiquetteMontant.BackColor = Color.Yellow
            EtiquetteNumero.BackColor = Color.Yellow
            EtiquettedateTitre.BackColor = Color.Yellow
        Else
            EtiquetteIdentification.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
            EtiquetteMontantRecouvrement.BackColor = Color.GreenYellow
            EtiquetteMontantResteRecouvrement.BackColor = Color.GreenYellow
            EtiquetteChapitreRecette.BackColor = Color.GreenYellow
            EtiquetteCodification.BackColor = Color.GreenYellow
            EtiquetteTitrePerceptionEmis.BackColor = Color.GreenYellow
            EtiquetteMontant.BackColor = Color.GreenYellow
            EtiquetteNumero.BackColor = Color.GreenYellow
            EtiquettedateTitre.BackColor = Color.GreenYellow
        End If
    End Sub
    ''' <summary>
    ''' Handles text changes on both the establishment and ministry ID labels, but only the
    ''' establishment label and the two shared labels are recoloured; the ministry label keeps its
    ''' colour.
    ''' </summary>
    Private Sub EtiquetteID_Etablissement_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteID_Etablissement.TextChanged, EtiquetteID_Minister.TextChanged
        Dim position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If position > 0 Then
            EtiquetteID_Etablissement.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteID_Etablissement.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    ''' <summary>
    ''' Recolours the title ID label by mode whenever the title selection rewrites it.
    ''' </summary>
    Private Sub EtiquetteID_TitrePerceptionEmis_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteID_TitrePerceptionEmis.TextChanged
        Dim position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If position > 0 Then
            EtiquetteID_TitrePerceptionEmis.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteID_TitrePerceptionEmis.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    ''' <summary>
    ''' Recolours the chapter ID label, which the chapter list's SelectedIndexChanged handler
    ''' rewrites on each selection.
    ''' </summary>
    Private Sub EtiquetteID_ChapitreRecette_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteID_ChapitreRecette.TextChanged
        Dim position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If position > 0 Then
            EtiquetteID_ChapitreRecette.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteID_ChapitreRecette.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    ''' <summary>
    ''' Recolours the title number label by mode; like the other label handlers it repaints
    ''' EtiquetteExplication and EtiquetteFenetre too.
    ''' </summary>
    Private Sub EtiquetteNumero_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteNumero.TextChanged
        Dim position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If position > 0 Then
            EtiquetteNumero.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteNumero.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    ''' <summary>
    ''' Recolours the title date label, which the save handler also checks against a window around
    ''' today.
    ''' </summary>
    Private Sub EtiquettedateTitre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquettedateTitre.TextChanged
        Dim position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If position > 0 Then
            EtiquettedateTitre.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquettedateTitre.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    ''' <summary>
    ''' Recolours the title name label by mode after the title synchronisation writes it.
    ''' </summary>
    Private Sub EtiquetteTitrePerceptionEmis_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteTitrePerceptionEmis.TextChanged
        Dim position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If position > 0 Then
            EtiquetteTitrePerceptionEmis.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteTitrePerceptionEmis.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    ''' <summary>
    ''' Shared by the three amount labels, so filling the total, recovered or remaining amount fires
    ''' it, yet only EtiquetteMontant is recoloured each time.
    ''' </summary>
    Private Sub EtiquetteMontantTP_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteMontant.TextChanged, EtiquetteMontantRecouvrement.TextChanged, EtiquetteMontantResteRecouvrement.TextChanged
        Dim position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If position > 0 Then
            EtiquetteMontant.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteMontant.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    ''' <summary>
    ''' Recolours the chapter code label, which the save handler checks with a limit argument of 10.
    ''' </summary>
    Private Sub EtiquetteCodification_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteCodification.TextChanged
        Dim position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If position > 0 Then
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
    ''' Recolours the chapter name label by mode after a chapter is selected.
    ''' </summary>
    Private Sub EtiquetteChapitreRecette_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteChapitreRecette.TextChanged
        Dim position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If position > 0 Then
            EtiquetteChapitreRecette.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteChapitreRecette.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    ''' <summary>
    ''' Runs fourteen checks in a fixed order, each setting its own flag. A failing check overwrites
    ''' messagederreur, so when several fail, the message and focus target come from the last one in
    ''' this order. For example, a bad amount followed by an empty chapter list ends with the
    ''' chapter-list message.
    ''' </summary>
    Private Sub BoutonEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.Click
        Dim justeMontant, justeDateRecouvrement, justeTitresPerceptionsEmis, justeChapitresRecettes As Boolean
        Dim justeChapitreRecette, justeCodification, justeMontantTP, justeTitrePerceptionEmis, justeDateTitre, justeNumero As Boolean
        Dim justeID_ChapitreRecette, justeID_TitrePerceptionEmis, justeID_Etablissement, justeIdentification As Boolean
        Dim messagederreur As String = ""

        ' These strings serve as the error text and also as keys for choosing the control to
        ' focus. The first four must stay equal to the GotFocus hints of the editable fields.
        Dim messageVariable1 As String = "Taper le montant recouvrer"
        Dim messageVariable5 As String = "taper la date de recouvrement"
        Dim messageVariable2 As String = "Selectioner le titre de perception emis"
        Dim messageVariable3 As String = "Selectionner le chapitre recette"
        Dim messageVariable12 As String = "chapitre recette"
        Dim messageVariable13 As String = "Taper le code chapitre recette"
        Dim messageVariable14 As String = "Taper le montant du TP"
        Dim messageVariable7 As String = "taper la nomination de titre de perception emis"
        Dim messageVariable15 As String = "taper la date du titre"
        Dim messageVariable18 As String = "Taper le numero du titre"
        Dim messageVariable13bis As String = "Identificateur chapitre auto. importer"
        Dim messageVariable14bis As String = "Identificateur Titre de perception emis auto. importer"
        Dim messageVariable15bis As String = "Identificateur etablissement auto. importer par le system"
        Dim messageVariable16bis As String = "Identificateur recouvrement calculer par le system"

        ' The remaining balance shown on the form becomes the bound passed to Texte_Chifre,
        ' together with a step of 0.01. Val reads the leading number and gives 0 for empty or
        ' non-numeric text, so before any title is picked the bound passed is 0.
        Dim montant As Double = Val(EtiquetteMontantResteRecouvrement.Text)
        Dim pas As Double = Val(0.01)
        Dim verificationmontant As ControleChifre = Texte_Chifre(ZoneTexteMontant.Text, montant, pas, True, True)
        Select Case verificationmontant.Juste
            Case False
                justeMontant = False
                messagederreur = messageVariable1
                Exit Select
            Case True
                justeMontant = True
        End Select

        ' The recovery date is checked against a window from 90 days before today up to today,
        ' both passed as dates computed at click time.
        Dim Datederecouvrement As Date = Date.Today
        Dim dateMinDerecouvrement As Date = DateAdd(DateInterval.Day, -90, Date.Today)
        Dim verificationdatederecouvrement As ControleDate = Texte_date(ZoneTexteDateRecouvrement.Text, Datederecouvrement, dateMinDerecouvrement, True, True)
        ' The first Texte_Date call only supplies Message, which is appended to the base prompt so
        ' the error names the problem. The second call, with the same arguments, is the one whose
        ' Juste sets the flag.
        messageVariable5 = messageVariable5 & verificationdatederecouvrement.Message
        verificationdatederecouvrement = Texte_date(ZoneTexteDateRecouvrement.Text, Datederecouvrement, dateMinDerecouvrement, True, True)
        Select Case verificationdatederecouvrement.Juste
            Case False
                justeDateRecouvrement = False
                messagederreur = messageVariable5
                Exit Select
            Case True
                justeDateRecouvrement = True
        End Select

        ' Texte_Liste is given both the typed text and the list itself, so the text is judged
        ' against the list's entries.
        Select Case Texte_Liste(ListeZoneTexteTitresPerceptionsEmis.Text, ListeZoneTexteTitresPerceptionsEmis)
            Case False
                justeTitresPerceptionsEmis = False
                messagederreur = messageVariable2
                Exit Select
            Case True
                justeTitresPerceptionsEmis = True
        End Select

        ' Checked after the title list, so if both lists fail, the chapter-list message is the one
        ' kept.
        Select Case Texte_Liste(ListeZoneTexteChapitresRecettes.Text, ListeZoneTexteChapitresRecettes)
            Case False
                justeChapitresRecettes = False
                messagederreur = messageVariable3
                Exit Select
            Case True
                justeChapitresRecettes = True
        End Select

        ' The chapter name label is filled from the selection, not typed, and is passed with a
        ' limit argument of 50.
        Select Case Texte_Texte(EtiquetteChapitreRecette.Text, 50)
            Case False
                justeChapitreRecette = False
                messagederreur = messageVariable12
                Exit Select
            Case True
                justeChapitreRecette = True
        End Select

        ' The chapter code label is passed with a limit argument of 10.
        Select Case Texte_Texte(EtiquetteCodification.Text, 10)
            Case False
                justeCodification = False
                messagederreur = messageVariable13
                Exit Select
            Case True
                justeCodification = True
        End Select


        ' The title's net amount label is parsed once and then passed in both bound positions of
        ' Texte_Chifre, so it is checked against its own value.
        Dim montantdeTP As Double = Val(EtiquetteMontant.Text)

        Dim BalliseMin As Double = Val(EtiquetteMontant.Text)
        Dim verificationmontantTP As ControleChifre = Texte_Chifre(EtiquetteMontant.Text, montantdeTP, montantdeTP, True, True)
        Select Case verificationmontantTP.Juste
            Case False
                justeMontantTP = False
                messagederreur = messageVariable14
                Exit Select
            Case True
                justeMontantTP = True
        End Select

        ' The title name label gets the same limit argument of 50 as the chapter name.
        Select Case Texte_Texte(EtiquetteTitrePerceptionEmis.Text, 50)
            Case False
                justeTitrePerceptionEmis = False
                messagederreur = messageVariable7
                Exit Select
            Case True
                justeTitrePerceptionEmis = True
        End Select

        ' The title date is allowed a wider window than the recovery date: from 90 days before
        ' today to 90 days after.
        Dim dateDuTitre As Date = DateAdd(DateInterval.Day, 90, Date.Today)
        Dim dateMinDuTitre As Date = DateAdd(DateInterval.Day, -90, Date.Today)
        Dim verificationdateDuTitre As ControleDate = Texte_date(EtiquettedateTitre.Text, dateDuTitre, dateMinDuTitre, True, True)
        ' As with the recovery date, the first call feeds the message and the second sets the
        ' flag.
        messageVariable15 = messageVariable15 & verificationdateDuTitre.Message
        verificationdateDuTitre = Texte_date(EtiquettedateTitre.Text, dateDuTitre, dateMinDuTitre, True, True)
        Select Case verificationdateDuTitre.Juste
            Case False
                justeDateTitre = False
                messagederreur = messageVariable15
                Exit Select
            Case True
                justeDateTitre = True
        End Select

        ' The title number is checked by Texte_Numero, the only check here that takes no limit or
        ' bound.
        Select Case Texte_Numero(EtiquetteNumero.Text)
            Case False
                justeNumero = False
                messagederreur = messageVariable18
                Exit Select
            Case True
                justeNumero = True
        End Select

        ' The four ID labels are not typed by the user but filled from selections or by the
        ' caller. Each is checked with a limit argument of 10, and none of their messages maps to
        ' a focus target.
        Select Case Texte_Texte(EtiquetteID_ChapitreRecette.Text, 10)
            Case False
                justeID_ChapitreRecette = False
                messagederreur = messageVariable13bis
                Exit Select
            Case True
                justeID_ChapitreRecette = True
        End Select

        ' The title ID label is written by the title list's synchronisation, so it stays empty
        ' until a title is picked.
        Select Case Texte_Texte(EtiquetteID_TitrePerceptionEmis.Text, 10)
            Case False
                justeID_TitrePerceptionEmis = False
                messagederreur = messageVariable14bis
                Exit Select
            Case True
                justeID_TitrePerceptionEmis = True
        End Select

        ' The establishment ID label is read here and in the title query, so the caller has to
        ' fill it before the form is used.
        Select Case Texte_Texte(EtiquetteID_Etablissement.Text, 10)
            Case False
                justeID_Etablissement = False
                messagederreur = messageVariable15bis
                Exit Select
            Case True
                justeID_Etablissement = True
        End Select

        ' Checked last, so when it fails, its message replaces any earlier one.
        Select Case Texte_Texte(EtiquetteIdentification.Text, 10)
            Case False
                justeIdentification = False
                messagederreur = messageVariable16bis
                Exit Select
            Case True
                justeIdentification = True
        End Select

        ' All fourteen flags must be true. The non-short-circuit And is harmless here because
        ' every flag is already computed. Only five values go into the record: amount, recovery
        ' date, title ID, establishment ID and identification. The other checked labels only guard
        ' the save.
        If justeIdentification And justeID_Etablissement And justeID_TitrePerceptionEmis And justeChapitresRecettes And justeTitresPerceptionsEmis And justeDateRecouvrement And justeMontant And justeID_ChapitreRecette And justeNumero And justeDateTitre And justeTitrePerceptionEmis And justeMontantTP And justeCodification And justeChapitreRecette Then
            Dim RecouvrementAr As Recouvrement
            RecouvrementAr.Montant = ZoneTexteMontant.Text
            RecouvrementAr.DateRecouvrement = ZoneTexteDateRecouvrement.Text
            RecouvrementAr.ID_TitrePerceptionEmis = EtiquetteID_TitrePerceptionEmis.Text
            RecouvrementAr.ID_Etablissement = EtiquetteID_Etablissement.Text
            RecouvrementAr.Identification = EtiquetteIdentification.Text

            ' The same "Modifier" test that drives the label colours picks between update and
            ' insert, and the form closes after either one.
            Select Case InStr(EtiquetteFenetre.Text, "Modifier")
                Case Is > 0
                    Modifier_Un_Recouvrement(RecouvrementAr)
                    Close()
                Case Else
                    Ajouter_Un_Recouvrement(RecouvrementAr)
                    Close()
            End Select
        Else
            ' Only the four editable fields' messages are mapped to a control. Every other
            ' failure, including all the label and ID checks, shows its message and leaves focus
            ' where it was.
            Select Case messagederreur
                Case messageVariable1
                    ZoneTexteMontant.Focus()
                    Exit Select
                Case messageVariable5
                    ZoneTexteDateRecouvrement.Focus()
                    Exit Select
                Case messageVariable2
                    ListeZoneTexteTitresPerceptionsEmis.Focus()
                    Exit Select
                Case messageVariable3
                    ListeZoneTexteChapitresRecettes.Focus()
                    Exit Select
            End Select
            MsgBox(messagederreur)
        End If
    End Sub
    Private Sub BoutonAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click
        Close()
    End Sub
    ''' <summary>
    ''' Disposing on close means a closed instance cannot be shown again, so each add or edit needs
    ''' a new form.
    ''' </summary>
    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dispose()
    End Sub
    Private Sub FenetreAjouterModifierUnRecouvrement_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs once on load, so EtiquetteID_Minister must be set before the form is shown.
        ' Doubling single quotes keeps an apostrophe in the ID from ending the SQL literal: an ID
        ' A'B becomes 'A''B'.
        Dim rechercherPerId As String = "Select * From Chapitres_Recettes where ID_Minister Like '" & Replace(EtiquetteID_Minister.Text, "'", "''") & "'"
        ' Fills the visible chapter list and the hidden-ID list in parallel. The
        ' SelectedIndexChanged handler below relies on the two lists lining up.
        Filtere_TABLEAU_Chapitres_Recettes_Sur_Liste_Zone_Texte(ListeZoneTexteID_ChapitresRecettes, ListeZoneTexteChapitresRecettes, rechercherPerId)
    End Sub
    ''' <summary>
    ''' The order matters. Synchronisation first writes the selected chapter's ID and name into the
    ''' labels. The chapter detail load then reads that ID. Finally the title list is rebuilt for
    ''' this chapter and establishment, using the same quote doubling as the load query.
    ''' </summary>
    Private Sub ListeZoneTexteChapitresRecettes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteChapitresRecettes.SelectedIndexChanged
        Synchroniser_Listes_Zone_de_Texte_Chapitres_Recettes(ListeZoneTexteID_ChapitresRecettes, ListeZoneTexteChapitresRecettes, EtiquetteID_ChapitreRecette, EtiquetteChapitreRecette)
        Selection_Un_Chapitre_Recette_Mixte(EtiquetteID_ChapitreRecette.Text, Me)
        Dim rechercherPerIDEtablissement As String = "Select * From Titres_Perceptions_Emis Where ID_etablissement Like '" & Replace(EtiquetteID_Etablissement.Text, "'", "''") & "' And ID_ChapitreRecette Like '" & Replace(EtiquetteID_ChapitreRecette.Text, "'", "''") & "'"
        Filtere_TABLEAU_Titres_Perceptions_Emis_Sur_Liste_Zone_Texte(ListeZoneTexteID_TitresPerceptionsEmis, ListeZoneTexteTitresPerceptionsEmis, rechercherPerIDEtablissement)
    End Sub
    ''' <summary>
    ''' Synchronises the title ID and name labels, loads the title details into the form, and then
    ''' derives the three amount labels from them. The subtractions read label text back through
    ''' implicit string-to-number conversion.
    ''' </summary>
    Private Sub ListeZoneTexteTitresPerceptionsEmis_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteTitresPerceptionsEmis.SelectedIndexChanged
        Synchroniser_Listes_Zone_de_Texte_Titres_Perceptions_Emis(ListeZoneTexteID_TitresPerceptionsEmis, ListeZoneTexteTitresPerceptionsEmis, EtiquetteID_TitrePerceptionEmis, EtiquetteTitrePerceptionEmis)
        Selection_Un_Titre_Perception_Emis_Mixte(EtiquetteID_TitrePerceptionEmis.Text, Me)
        ' Net amount = the amount in EtiquetteMontant after the detail load, minus the title's
        ' reductions. For example, 1000 minus 200 gives 800.
        EtiquetteMontant.Text = Chaine_Montant(EtiquetteMontant.Text - Reduction_Titre_Perception_Emis(EtiquetteID_TitrePerceptionEmis.Text))
        EtiquetteMontantRecouvrement.Text = Chaine_Montant(Recouvrement_Un_Titre_de_Perception_Emis(EtiquetteID_TitrePerceptionEmis.Text))
        ' Remaining = net minus already recovered. Continuing the example with 300 recovered, it
        ' shows 500. This is the bound the save handler passes for the amount check.
        EtiquetteMontantResteRecouvrement.Text = Chaine_Montant(EtiquetteMontant.Text - EtiquetteMontantRecouvrement.Text)
        Select Case InStr(EtiquetteFenetre.Text, "Modifier")
            Case Is > 0
                ' In edit mode the record named in EtiquetteIdentification is loaded into
                ' RecouvrementCharger. Its amount is added back because it is already counted as
                ' recovered. With a stored amount of 100, the remaining 500 becomes 600, so the
                ' edited amount can be re-entered up to the full balance.
                Charger_Un_Recouvrement(EtiquetteIdentification.Text)
                EtiquetteMontantResteRecouvrement.Text = Chaine_Montant(EtiquetteMontantResteRecouvrement.Text + RecouvrementCharger.Montant)
            Case Else
        End Select
    End Sub
    Private Sub EtiquetteIdentification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteIdentification.Click

    End Sub
End Class
