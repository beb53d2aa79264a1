''' <summary>
''' Drives a login dialog that takes a last name, first name and password, then signs the user in on
''' the main window. Each text field shows its prompt on focus through Affichage_Avec_Curseur and
''' clears it on exit through Affichage_Sons_Curseur. Key handlers chain the controls in the order
''' last name, first name, password, save button. They also pass every typed character except
''' backspace through Majuscule_Caractaire. On save, the four values are checked with Texte_Texte,
''' and a valid entry is passed to Connecter_Un_Utilisateur. A successful login copies the identity
''' into FenetreGestionBudgetEtablissementsPublics and closes this form.
''' </summary>
Public Class FenetreConnexionUtilisateur
    '*** OBJETS DES BASE DE FORMULAIRE

    Private Sub ZoneTexteNom_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteNom.GotFocus
        ' The prompt text given here matches ChammpVide0001 in BoutonEnregistrer_Click, so the
        ' focus prompt and the validation message read the same.
        Call Affichage_Avec_Curseur(ZoneTexteNom, EtiquetteZoneTexteNom, "Taper le nom de l'utilisateur", EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteNom_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteNom.LostFocus
        Call Affichage_Sons_Curseur(ZoneTexteNom, EtiquetteZoneTexteNom, EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteNom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteNom.KeyDown
        ' The last-name field is first in the chain, so it gets the form itself instead of a
        ' previous control, plus the first-name field as the next stop.
        Call Deplacer_Curseur_Fermer_Fenetre(Me, ZoneTextePrenom, e.KeyCode)
    End Sub

    Private Sub ZoneTexteNom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteNom.KeyPress
        ' Asc of the backspace character is 8, which equals Keys.Back. Returning early lets
        ' backspace keep deleting instead of being replaced by Majuscule_Caractaire's result.
        If Asc(e.KeyChar) = Keys.Back Then
            Exit Sub
        End If
        ' Assigning e.KeyChar replaces the character before the text box inserts it, so the stored
        ' text holds only converted characters.
        e.KeyChar = (Majuscule_Caractaire(e.KeyChar))
    End Sub

    Private Sub ZoneTexteNom_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteNom.KeyUp
    End Sub

    Private Sub ZoneTextePrenom_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTextePrenom.GotFocus
        Call Affichage_Avec_Curseur(ZoneTextePrenom, EtiquetteZoneTextePrenom, "Taper le prenom de l'utilisateur", EtiquetteExplication)
    End Sub

    Private Sub ZoneTextePrenom_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTextePrenom.LostFocus
        Call Affichage_Sons_Curseur(ZoneTextePrenom, EtiquetteZoneTextePrenom, EtiquetteExplication)
    End Sub

    Private Sub ZoneTextePrenom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTextePrenom.KeyDown
        ' Gets the previous field (last name) and the next field (password), forming the middle
        ' link of the navigation chain.
        Call Deplacer_Curseur(ZoneTexteNom, ZoneTexteMotdePasse, e.KeyCode)
    End Sub

    Private Sub ZoneTextePrenom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTextePrenom.KeyPress
        If Asc(e.KeyChar) = Keys.Back Then
            Exit Sub
        End If
        e.KeyChar = (Majuscule_Caractaire(e.KeyChar))
    End Sub

    Private Sub ZoneTextePrenom_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTextePrenom.KeyUp
    End Sub

    Private Sub ZoneTexteMotdePasse_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteMotdePasse.GotFocus
        Call Affichage_Avec_Curseur(ZoneTexteMotdePasse, EtiquetteZoneTexteMotdePasse, "Taper le mot de passe", EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteMotdePasse_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteMotdePasse.LostFocus
        Call Affichage_Sons_Curseur(ZoneTexteMotdePasse, EtiquetteZoneTexteMotdePasse, EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteMotdePasse_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMotdePasse.KeyDown
        Call Deplacer_Curseur(ZoneTextePrenom, BoutonEnregistrer, e.KeyCode)
    End Sub

    Private Sub ZoneTexteMotdePasse_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteMotdePasse.KeyPress
        If Asc(e.KeyChar) = Keys.Back Then
            Exit Sub
        End If
        e.KeyChar = (Majuscule_Caractaire(e.KeyChar))
    End Sub

    Private Sub BoutonEnregistrer_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.GotFocus
        Call Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)
    End Sub

    Private Sub BoutonEnregistrer_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.LostFocus
        Call Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)
    End Sub

    Private Sub BoutonEnregistrer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BoutonEnregistrer.KeyDown
        ' As the end of the chain, the button only receives the password field to go back to.
        Call Deplacer_Curseur_Echap(ZoneTexteMotdePasse, e.KeyCode)
    End Sub

    Private Sub ZoneTexteMotdePasse_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMotdePasse.KeyUp
    End Sub

    Private Sub Etiquetteidentification_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Etiquetteidentification.TextChanged
        ' InStr is 1-based and returns 0 when "Modifier" is absent. The colour therefore depends
        ' on the window title label, even though the event fires when the identifier label
        ' changes.
        Dim ient As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If ient > 0 Then
            Etiquetteidentification.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            Etiquetteidentification.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    Private Sub BoutonEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.Click
        Dim EstPret As Boolean = True
        Dim Id As Boolean
        Dim Nom As Boolean
        Dim Titre As Boolean
        Dim Description As Boolean
        Dim MotifLacune As String = ""
        ' These four strings are both the messages shown to the user and the Select Case keys
        ' below, so they must stay distinct from one another.
        Dim ChammpVide As String = "Identificateur utiliateur Auto. calcluer par le system"
        Dim ChammpVide0001 As String = "Taper le nom de l'utilisateur"
        Dim ChammpVideTitre As String = "Taper le prenom de l'utilisateur"
        Dim ChammpVideDescription As String = "Taper le mot de passe"
        Dim valiteTexte As Boolean
        ' Checks run in reverse form order: password, first name, last name, then identifier. Each
        ' failure overwrites MotifLacune, so the reported field is the earliest failing one in
        ' form order. For example, if last name and password both fail, the last-name message is
        ' kept.
        valiteTexte = (Texte_Texte(ZoneTexteMotdePasse.Text, 50))
        If valiteTexte = False Then
            Description = False
            MotifLacune = ChammpVideDescription
        ElseIf valiteTexte = True Then
            Description = True
        End If
        valiteTexte = (Texte_Texte(ZoneTextePrenom.Text, 50))
        If valiteTexte = False Then
            Titre = False
            MotifLacune = ChammpVideTitre
        ElseIf valiteTexte = True Then
            Titre = True
        End If
        valiteTexte = (Texte_Texte(ZoneTexteNom.Text, 50))
        If valiteTexte = False Then
            Nom = False
            MotifLacune = ChammpVide0001
        ElseIf valiteTexte = True Then
            Nom = True
        End If

        ' The identifier gets a second argument of 10 instead of 50. When it fails, its message
        ' wins over all others because it is checked last.
        valiteTexte = (Texte_Texte(Etiquetteidentification.Text, 10))
        If valiteTexte = False Then
            Id = False
            MotifLacune = ChammpVide
        ElseIf valiteTexte = True Then
            Id = True
        End If

        ' And on Booleans is True only if all four checks passed. Each flag is set on both
        ' branches above, so none keeps its default.
        EstPret = Id And Nom And Titre And Description

        If EstPret = False Then
            ' The identifier message falls to Case Else, so focus stays where it is and only the
            ' message box is shown.
            Select Case (MotifLacune)
                Case ChammpVideDescription
                    ZoneTexteMotdePasse.Focus()
                Case ChammpVideTitre
                    ZoneTextePrenom.Focus()
                Case ChammpVide0001
                    ZoneTexteNom.Focus()
                Case Else

            End Select
            MsgBox(MotifLacune)
        Else
            ' Runs only after all four checks pass; a False result leaves the form open with its
            ' fields unchanged.
            If Connecter_Un_Utilisateur(ZoneTexteNom.Text, ZoneTextePrenom.Text, ZoneTexteMotdePasse.Text) = False Then
                MsgBox("Utilisateur invalide")
            Else
                ' Writes to the default instance of the main form, so the caller sees the
                ' logged-in identifier and names after this dialog closes.
                FenetreGestionBudgetEtablissementsPublics.EtiquetteId_Utilisateur.Text = Etiquetteidentification.Text
                FenetreGestionBudgetEtablissementsPublics.EtiquetteNomUtilisateur.Text = ZoneTexteNom.Text
                FenetreGestionBudgetEtablissementsPublics.EtiquettePrenomUtilisateur.Text = ZoneTextePrenom.Text
                Close()
            End If

        End If
    End Sub

    ''' <summary>
    ''' End stops the whole application at once, not just this dialog, so cancelling the login exits
    ''' the program.
    ''' </summary>
    Private Sub BoutonAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click
        End
    End Sub

    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the form's resources once it has closed, whether by Close() after login or by
        ' the user.
        Dispose()
    End Sub

End Class
