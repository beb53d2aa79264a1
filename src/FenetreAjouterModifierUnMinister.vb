''' <summary>
''' Dialog that adds or edits one minister entry, with one text field for the name and a label
''' holding the identifier. Focus and key handlers pass display and navigation to the shared module
''' Modules_Substanse_Commune, and each typed character goes through its capitalisation helper. The
''' mode is read from the text of EtiquetteFenetre each time it is needed. If that text contains
''' "Modifier", saving calls Modifier_Un_Minister; otherwise it calls Ajouter_Un_Minister.
''' </summary>
Public Class FenetreAjouterModifierUnMinister

    Private Sub ZoneTexteMinister_GotFocus(sender As Object, e As System.EventArgs) Handles ZoneTexteMinister.GotFocus

        Modules_Substanse_Commune.Affichage_Avec_Curseur(ZoneTexteMinister, EtiquetteZoneTexteMinister, "Taper la nomination minister", EtiquetteExplication)

    End Sub

    Private Sub ZoneTexteMinister_LostFocus(sender As Object, e As System.EventArgs) Handles ZoneTexteMinister.LostFocus

        Modules_Substanse_Commune.Affichage_Sons_Curseur(ZoneTexteMinister, EtiquetteZoneTexteMinister, EtiquetteExplication)

    End Sub

    Private Sub ZoneTexteMinister_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMinister.KeyDown

        ' The key code goes to the shared helper along with the form and the save button, and the
        ' helper decides what navigation follows. This handler acts on no key itself.
        Modules_Substanse_Commune.Deplacer_Curseur_Fermer_Fenetre(Me, BoutonEnregistrer, e.KeyCode)

    End Sub

    Private Sub ZoneTexteMinister_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteMinister.KeyPress

        ' Character code 8 is Backspace. It is returned untouched so deleting keeps working, while
        ' every other character is replaced by the helper's result before the box receives it.
        If Asc(e.KeyChar) = 8 Then

            Exit Sub

        End If

        e.KeyChar = Modules_Substanse_Commune.Majuscule_Caractaire(e.KeyChar)

    End Sub

    Private Sub BoutonEnregistrer_GotFocus(sender As Object, e As System.EventArgs) Handles BoutonEnregistrer.GotFocus

        Modules_Substanse_Commune.Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)

    End Sub

    Private Sub BoutonEnregistrer_LostFocus(sender As Object, e As System.EventArgs) Handles BoutonEnregistrer.LostFocus

        Modules_Substanse_Commune.Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)

    End Sub

    Private Sub BoutonEnregistrer_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BoutonEnregistrer.KeyDown

        ' From the save button, the key code goes to the shared helper, with the minister box as
        ' the control it may send focus back to.
        Modules_Substanse_Commune.Deplacer_Curseur_Echap(ZoneTexteMinister, e.KeyCode)

    End Sub

    Private Sub ZoneTexteMinister_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMinister.KeyUp

    End Sub

    Private Sub EtiquetteIdentification_TextChanged(sender As Object, e As System.EventArgs) Handles EtiquetteIdentification.TextChanged

        Dim Position As Integer

        ' InStr returns 0 when "Modifier" is absent, so any position above 0 means edit mode,
        ' shown in yellow, and 0 means add mode, shown in green-yellow. Colours follow the title
        ' at the moment the identifier text changes, so the title must be set before the
        ' identifier.
        Position = InStr(EtiquetteFenetre.Text, "Modifier")

        If Not Position <= 0 Then

            EtiquetteIdentification.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow

        Else

            EtiquetteIdentification.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow

        End If

    End Sub

    Private Sub BoutonEnregistrer_Click(sender As System.Object, e As System.EventArgs) Handles BoutonEnregistrer.Click

        Dim Verification_Vrai As Boolean = True
        Dim Verification_Champ_Reponse_Identification As Boolean
        Dim Message_Erreur As String = ""
        Dim Explication_Identification As String
        Dim Explication_Minister As String
        Dim Verification_Champ_Reponse_Minister As Boolean
        Dim Verifier_Reponse_Globale As Boolean
        Dim Message_Ajouter_Modifier_Minister As Operations_Sur_Tableau_Ministers.Minister
        Dim NaissantOuVivant As Boolean


        Explication_Minister = "Taper la nomination minister"

        ' Texte_Texte gets the field's text and a limit: 50 for the name, 10 for the identifier. A
        ' False result marks the field invalid and stores its prompt as the error message.
        Verification_Champ_Reponse_Minister = Modules_Substanse_Commune.Texte_Texte(ZoneTexteMinister.Text, 50)

        If Verification_Champ_Reponse_Minister = False Then

            Verification_Champ_Reponse_Minister = False
            Message_Erreur = Explication_Minister

        Else

            If Verification_Champ_Reponse_Minister = Verification_Vrai Then

                Verification_Champ_Reponse_Minister = True

            End If

        End If

        Explication_Identification = "Identificateur Auto. calcluer par le system"

        Verification_Champ_Reponse_Identification = Modules_Substanse_Commune.Texte_Texte(EtiquetteIdentification.Text, 10)

        If Verification_Champ_Reponse_Identification = False Then

            Verification_Champ_Reponse_Identification = False
            Message_Erreur = Explication_Identification

        Else

            If Verification_Champ_Reponse_Identification = Verification_Vrai Then

                Verification_Champ_Reponse_Identification = True

            End If

        End If

        ' Both checks must pass. If both fail, the identifier message overwrites the name message,
        ' so that one is shown and focus does not move. Focus returns to the minister box only
        ' when the name alone fails.
        Verifier_Reponse_Globale = Verification_Champ_Reponse_Identification And Verification_Champ_Reponse_Minister

        If Verifier_Reponse_Globale = False Then

            Select Case Message_Erreur

                Case Is = Explication_Minister

                    ZoneTexteMinister.Focus()

                Case Else

            End Select

            MsgBox(Message_Erreur)

            Exit Sub

        End If

        ' The record takes the box text and the label text exactly as they stand.
        Message_Ajouter_Modifier_Minister.Minister = ZoneTexteMinister.Text
        Message_Ajouter_Modifier_Minister.Identification = EtiquetteIdentification.Text

        ' The same "Modifier" test as the colour handler decides whether the record updates an
        ' existing entry or adds a new one. The window closes after either call.
        NaissantOuVivant = InStr(EtiquetteFenetre.Text, "Modifier") > 0

        Select Case NaissantOuVivant

            Case Is = True

                Operations_Sur_Tableau_Ministers.Modifier_Un_Minister(Message_Ajouter_Modifier_Minister)

                Me.Close()

            Case Else

                Operations_Sur_Tableau_Ministers.Ajouter_Un_Minister(Message_Ajouter_Modifier_Minister)

                Me.Close()

        End Select

    End Sub

    Private Sub BoutonAnnuler_Click(sender As System.Object, e As System.EventArgs) Handles BoutonAnnuler.Click

        Me.Close()

    End Sub

    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' Disposing on close releases the form and its controls, so this instance cannot be shown
        ' again.
        Me.Dispose()

    End Sub

    Private Sub EtiquetteIdentification_Click(sender As System.Object, e As System.EventArgs) Handles EtiquetteIdentification.Click

    End Sub
End Class
