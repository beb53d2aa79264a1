''' <summary>
''' A dialog for entering or editing a budget: the management year, a global spending amount and a
''' global revenue amount, plus two read-only identifiers shown in labels. Focus handlers hand each
''' field and its label to shared display helpers, and KeyDown handlers pass each field's neighbours
''' so the cursor can move through year, spending, revenue and then the save button. KeyPress
''' handlers filter typed characters through helper functions. The window title decides the mode: if
''' it contains "Modifier", the labels turn yellow and saving updates an existing budget; otherwise
''' they turn green-yellow and saving adds a new one.
''' </summary>
Public Class FenetreAjouterModifierUnBudget

    'Ici on fait disparaitre la zone texte et apparaitre l'etiquette 
    Private Sub ZoneTexteAnneeGestion_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteAnneeGestion.GotFocus
        ' The prompt shown in EtiquetteExplication is the same text the save check uses as the
        ' year's error message, so the two strings must stay identical.
        Affichage_Avec_Curseur(ZoneTexteAnneeGestion, EtiquetteZoneTexteAnneeGestion, "Taper la gestion (Annee d'exercice)", EtiquetteExplication)

    End Sub
    'Ici on fait apparaitre la zone texte et disparaitre l'etiquette 
    Private Sub ZoneTexteAnneeGestion_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteAnneeGestion.LostFocus
        ' Reverses the GotFocus display with the same text box and label pair, and clears the
        ' explanation through the helper.
        Affichage_Sons_Curseur(ZoneTexteAnneeGestion, EtiquetteZoneTexteAnneeGestion, EtiquetteExplication)

    End Sub

    Private Sub ZoneTexteAnneeGestion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteAnneeGestion.KeyDown

        ' The year is the first field, so instead of a previous field the helper gets the form
        ' itself, plus the spending box as the next field.
        Deplacer_Curseur_Fermer_Fenetre(Me, ZoneTexteMontantGlobalDepense, e.KeyCode)

    End Sub

    Private Sub ZoneTexteAnneeGestion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteAnneeGestion.KeyPress

        ' Character code 8 is backspace and is left untouched so deleting still works; any other
        ' character is replaced by whatever Caractaire_Numero returns.
        If (Asc(e.KeyChar) = 8) Then

        Else
            e.KeyChar = Caractaire_Numero(e.KeyChar)

        End If

    End Sub

    Private Sub ZoneTexteAnneeGestion_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteAnneeGestion.KeyUp
    End Sub

    'Ici on fait elle disparaitre la zone texte et apparaitre l'etiquette 
    Private Sub ZoneTexteMontantGlobalDepense_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteMontantGlobalDepense.GotFocus
        Affichage_Avec_Curseur(ZoneTexteMontantGlobalDepense, EtiquetteZoneTexteMontantGlobalDepense, "Taper le montant global CP", EtiquetteExplication)

    End Sub
    'Ici on fait apparaitre la zone texte et disparaitre l'etiquette 
    Private Sub ZoneTexteMontantGlobalDepense_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteMontantGlobalDepense.LostFocus
        Affichage_Sons_Curseur(ZoneTexteMontantGlobalDepense, EtiquetteZoneTexteMontantGlobalDepense, EtiquetteExplication)

    End Sub

    Private Sub ZoneTexteMontantGlobalDepense_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontantGlobalDepense.KeyDown

        ' The spending box sits between the year box (previous) and the revenue box (next).
        Deplacer_Curseur(ZoneTexteAnneeGestion, ZoneTexteMontantGlobalRecette, e.KeyCode)

    End Sub

    Private Sub ZoneTexteMontantGlobalDepense_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteMontantGlobalDepense.KeyPress

        If (Asc(e.KeyChar) = 8) Then

        Else

            ' The amount boxes filter through Caractaire_Chifre instead of the year box's
            ' Caractaire_Numero, so they may accept a different set of characters.
            e.KeyChar = Caractaire_Chifre(e.KeyChar)

        End If


    End Sub

    Private Sub ZoneTexteMontantGlobalDepense_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontantGlobalDepense.KeyUp

    End Sub

    'Ici on fait elle disparaitre la zone texte et apparaitre l'etiquette 
    Private Sub ZoneTexteMontantGlobalRecette_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteMontantGlobalRecette.GotFocus
        Affichage_Avec_Curseur(ZoneTexteMontantGlobalRecette, EtiquetteZoneTexteMontantGlobalRecette, "Taper le montant des recettes", EtiquetteExplication)

    End Sub
    'Ici on fait apparaitre la zone texte et disparaitre l'etiquette 
    Private Sub ZoneTexteMontantGlobalRecette_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteMontantGlobalRecette.LostFocus
        Affichage_Sons_Curseur(ZoneTexteMontantGlobalRecette, EtiquetteZoneTexteMontantGlobalRecette, EtiquetteExplication)

    End Sub

    Private Sub ZoneTexteMontantGlobalRecette_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontantGlobalRecette.KeyDown

        ' The revenue box is the last text field, so its next target is the save button.
        Deplacer_Curseur(ZoneTexteMontantGlobalDepense, BoutonEnregistrer, e.KeyCode)

    End Sub

    Private Sub ZoneTexteMontantGlobalRecette_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteMontantGlobalRecette.KeyPress

        If (Asc(e.KeyChar) = 8) Then

        Else

            e.KeyChar = Caractaire_Chifre(e.KeyChar)

        End If

    End Sub

    'Ici on fait apparaitre le bouton et faire disparaitre l'Etiquette explication 
    Private Sub BoutonEnregistrer_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.GotFocus
        ' Only the explanation label changes here; the button has no paired label.
        Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)


    End Sub
    'Ici on fait apparaitre le bouton et faire disparaitre l'Etiquette explication 
    Private Sub BoutonEnregistrer_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.LostFocus

        Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)
    End Sub
    Private Sub BoutonEnregistrer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BoutonEnregistrer.KeyDown
        ' The button has only a backward neighbour, the revenue box.
        Deplacer_Curseur_Echap(ZoneTexteMontantGlobalRecette, e.KeyCode)

    End Sub

    Private Sub ZoneTexteMontantGlobalRecette_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontantGlobalRecette.KeyUp


    End Sub

    ''' <summary>
    ''' This one handler serves three labels, but it only recolours EtiquetteIdentification and the
    ''' two shared labels. InStr returns the 1-based position of "Modifier" in the title, or 0 if it
    ''' is absent, so any title containing that word counts as modify mode.
    ''' </summary>
    Private Sub EtiquetteIdentification_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteIdentification.TextChanged, EtiquetteMontantGlobalDepense.TextChanged, EtiquetteMontantGlobalRecette.TextChanged
        Dim Valeur As Integer
        Valeur = InStr(EtiquetteFenetre.Text, "Modifier")

        If (Valeur > 0) Then

            Me.EtiquetteIdentification.BackColor = Color.Yellow
            Me.EtiquetteExplication.BackColor = Color.Yellow
            Me.EtiquetteFenetre.BackColor = Color.Yellow

        Else

            Me.EtiquetteIdentification.BackColor = Color.GreenYellow
            Me.EtiquetteExplication.BackColor = Color.GreenYellow
            Me.EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub


    ''' <summary>
    ''' Uses the same title test as the handler above but recolours the establishment ID label.
    ''' </summary>
    Private Sub EtiquetteID_Etablissement_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteID_Etablissement.TextChanged
        Dim Valeur As Integer

        Valeur = InStr(EtiquetteFenetre.Text, "Modifier")
        If (Valeur > 0) Then

            Me.EtiquetteID_Etablissement.BackColor = Color.Yellow
            Me.EtiquetteExplication.BackColor = Color.Yellow
            Me.EtiquetteFenetre.BackColor = Color.Yellow

        Else

            Me.EtiquetteID_Etablissement.BackColor = Color.GreenYellow
            Me.EtiquetteExplication.BackColor = Color.GreenYellow
            Me.EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub

    ''' <summary>
    ''' Validates all five values, and either reports one error and moves focus, or fills a Budget
    ''' and adds or modifies it before closing.
    ''' </summary>
    Private Sub BoutonEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.Click

        Dim Valeur_finale_booleene As Boolean = True

        Dim CurseurDepense, Valeur_Maximum_Depense As Double
        Dim CurseurRecette, Valeur_Maximum_Recette As Double
        Dim Verification_ID_Etablissement, Verification_Identification, Verification_AnneeGestion, Verification_MontantRecette, Verification_MontantDepense, Verification_Final As Boolean
        Dim Message_Erreur As String = ""
        Dim Message_ID_Etablissement, Message_Identification, Message_AnneeGestion, Message_MontantRecette, Message_MontantDepense As String
        Dim Reponse As String
        Dim Budget As Operations_Sur_Tableau_Budgets.Budget

        Message_MontantRecette = "Taper le montant des recettes"
        ' Val reads only the leading number, so "12a" gives 12. That value is passed as both the
        ' cursor and the maximum, and Texte_Chifre's Juste flag decides whether the revenue is
        ' accepted.
        CurseurRecette = Val(ZoneTexteMontantGlobalRecette.Text)
        Valeur_Maximum_Recette = Val(ZoneTexteMontantGlobalRecette.Text)

        Dim oControleChifre As ControleChifre = Texte_Chifre(ZoneTexteMontantGlobalRecette.Text, CurseurRecette, Valeur_Maximum_Recette, True, True)


        ' Teste si  la booleene est juste ou pas . s'il elle est juste ou fausse on fait ceci:
        Select Case oControleChifre.Juste

            ' Each failing check overwrites Message_Erreur. The message left is therefore the last
            ' failing one in the order revenue, spending, year, establishment ID, identification.
            Case Is = False

                Verification_MontantRecette = False ' le if nous donne FAUX 
                Message_Erreur = Message_MontantRecette

            ' Valeur_finale_booleene is never changed from True, so this case is the success
            ' branch.
            Case Is = Valeur_finale_booleene

                Verification_MontantRecette = True 'Le if nous donne VERAI
        End Select
        ''########
        Message_MontantDepense = "Taper le montant global CP"
        CurseurDepense = Val(ZoneTexteMontantGlobalDepense.Text)
        Valeur_Maximum_Depense = Val(ZoneTexteMontantGlobalDepense.Text)
        ' The spending amount is checked the same way, with its own value again used as both
        ' cursor and maximum.
        oControleChifre = Texte_Chifre(ZoneTexteMontantGlobalDepense.Text, CurseurDepense, Valeur_Maximum_Depense, True, True)

        Select Case oControleChifre.Juste

            Case Is = False
                Verification_MontantDepense = False 'Le if nous donne FAUX 
                Message_Erreur = Message_MontantDepense
            Case Is = Valeur_finale_booleene
                Verification_MontantDepense = True 'Le if nous donne VERAI
        End Select

        ''########

        Message_AnneeGestion = "Taper la gestion (Annee d'exercice)"

        ' Texte_Numero returns the Boolean directly, so no result object is needed for the year.
        Select Case Texte_Numero(ZoneTexteAnneeGestion.Text)
            Case Is = False
                Verification_AnneeGestion = False ' le if nous donne FAUX
                Message_Erreur = Message_AnneeGestion
            Case Is = Valeur_finale_booleene
                Verification_AnneeGestion = True 'Le if nous donne VERAI
        End Select

        ''#########

        Message_ID_Etablissement = "Identificateur etablissement Auto. importer par system"

        ' The establishment ID comes from a label filled elsewhere, not from user typing, yet it
        ' still goes through Texte_Texte with 10.
        Select Case Texte_Texte(EtiquetteID_Etablissement.Text, 10)
            Case Is = False
                Verification_ID_Etablissement = False ' le if nous donne FAUX
                Message_Erreur = Message_ID_Etablissement
            Case Is = Valeur_finale_booleene
                Verification_ID_Etablissement = True 'Le if nous donne VERAI


        End Select

        ''########

        Message_Identification = "Identificateur Auto. claculer par system"

        Select Case Texte_Texte(EtiquetteIdentification.Text, 10)
            Case Is = False
                Verification_Identification = False ' le if nous donne FAUX
                Message_Erreur = Message_Identification
            Case Is = Valeur_finale_booleene
                Verification_Identification = True 'Le if nous donne VERAI


        End Select

        ' All five checks must be True to save.
        Verification_Final = (Verification_Identification And Verification_ID_Etablissement And Verification_AnneeGestion And Verification_MontantDepense And Verification_MontantRecette)

        Select Case Verification_Final
            Case False

                Reponse = Message_Erreur
                ' Focus is chosen by comparing message text. The two identifier messages fall into
                ' Case Else because their values are labels the user cannot edit. For example, if
                ' both revenue and year fail, the year prompt is shown, focus goes to the year
                ' box, and the revenue error is not reported.
                Select Case Reponse
                    Case Is = Message_MontantRecette
                        ZoneTexteMontantGlobalRecette.Focus()
                    Case Is = Message_MontantDepense
                        ZoneTexteMontantGlobalDepense.Focus()
                    Case Is = Message_AnneeGestion
                        ZoneTexteAnneeGestion.Focus()
                    Case Else


                End Select
                'Affiche le message d'erreur

                MsgBox(Message_Erreur)
                ' Exit Select leaves the outer Select, so nothing is saved and the window stays
                ' open.
                Exit Select

            Case Else

                ' The text box text is converted implicitly to a number, and the amount already
                ' shown in the label is subtracted from it. For example, a typed "5000" with a
                ' label of "1200" stores 3800.
                Budget.MontantGlobalRecette = (ZoneTexteMontantGlobalRecette.Text) - Val(EtiquetteMontantGlobalRecette.Text)
                Budget.MontantGlobalDepense = (ZoneTexteMontantGlobalDepense.Text) - Val(EtiquetteMontantGlobalDepense.Text)
                ' The year and both identifiers are copied as text, without conversion.
                Budget.AnneeGestion = ZoneTexteAnneeGestion.Text
                Budget.ID_Etablissement = EtiquetteID_Etablissement.Text
                Budget.Identification = EtiquetteIdentification.Text
                ' The same "Modifier" title test that sets the colours chooses between update and
                ' insert, and the window closes after either one.
                If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then

                    Operations_Sur_Tableau_Budgets.Modifier_Un_Budget(Budget)
                    Me.Close()


                Else

                    Operations_Sur_Tableau_Budgets.Ajouter_Un_Budget(Budget)
                    Me.Close()

                End If

        End Select

    End Sub

    Private Sub BoutonAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click

        ' Cancelling closes without validating or saving anything.
        Me.Close()
    End Sub

    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The form is disposed once it is closed, so a new instance is needed to open it again.
        Me.Dispose()
    End Sub

End Class
