''' <summary>
''' A Windows Forms dialog that adds or edits one chapter record, picking the mode from whether the
''' title label EtiquetteFenetre contains "Modifier". The two text boxes and the save button show a
''' hint in EtiquetteExplication on focus and clear it on focus loss, and key presses go to shared
''' helpers that move focus along the chain code field, chapter field, save button. Typed characters
''' pass through Majuscule_Caractaire, except backspace. On save, the two typed fields and three
''' identifier labels are each passed to Texte_Texte with a limit, then copied into a Chapitre
''' value. That value goes to Modifier_Un_Chapitre or Ajouter_Un_Chapitre, and the form then closes
''' and is disposed.
''' </summary>
Public Class FenetreAjouterModifierUnChapitre
    Private Sub ZoneTexteCodification_GotFocus(sender As Object, e As System.EventArgs) Handles ZoneTexteCodification.GotFocus
        Call Affichage_Avec_Curseur(ZoneTexteCodification, EtiquetteZoneTexteCodification, "Taper le code de section", EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteCodification_LostFocus(sender As Object, e As System.EventArgs) Handles ZoneTexteCodification.LostFocus
        Call Affichage_Sons_Curseur(ZoneTexteCodification, EtiquetteZoneTexteCodification, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteCodification_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteCodification.KeyDown
        ' This field starts the key chain, so the form itself is passed along with the next field,
        ' unlike the chapter field's handler.
        Call Deplacer_Curseur_Fermer_Fenetre(Me, ZoneTexteChapitre, e.KeyCode)
    End Sub
    Private Sub ZoneTexteCodification_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteCodification.KeyPress
        ' Character code 8 is backspace and is left untouched so deleting still works; every other
        ' typed character is replaced by what Majuscule_Caractaire returns before it reaches the
        ' box.
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    Private Sub ZoneTexteCodification_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteCodification.KeyUp

    End Sub
    Private Sub ZoneTexteChapitre_GotFocus(sender As Object, e As System.EventArgs) Handles ZoneTexteChapitre.GotFocus
        Call Affichage_Avec_Curseur(ZoneTexteChapitre, EtiquetteZoneTexteChapitre, "Taper le nom du section", EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteChapitre_LostFocus(sender As Object, e As System.EventArgs) Handles ZoneTexteChapitre.LostFocus
        Call Affichage_Sons_curseur(ZoneTexteChapitre, EtiquetteZoneTexteChapitre, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteChapitre_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteChapitre.KeyDown
        ' The chapter field sits between the code field and the save button, so both neighbours
        ' are given to the helper.
        Call Deplacer_Curseur(ZoneTexteCodification, BoutonEnregistrer, e.KeyCode)
    End Sub
    Private Sub ZoneTexteChapitre_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteChapitre.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    Private Sub BoutonEnregistrer_GotFocus(sender As Object, e As System.EventArgs) Handles BoutonEnregistrer.GotFocus
        Call Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)
    End Sub
    Private Sub BoutonEnregistrer_LostFocus(sender As Object, e As System.EventArgs) Handles BoutonEnregistrer.LostFocus
        Call Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)
    End Sub
    Private Sub BoutonEnregistrer_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BoutonEnregistrer.KeyDown
        ' From the save button the only target given is the chapter field, through the helper that
        ' handles Escape.
        Call Deplacer_Curseur_Echap(ZoneTexteChapitre, e.KeyCode)
    End Sub
    Private Sub ZoneTexteChapitre_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteChapitre.KeyUp

    End Sub
    Private Sub EtiquetteIdentification_TextChanged(sender As System.Object, e As System.EventArgs) Handles EtiquetteIdentification.TextChanged
        ' Any occurrence of "Modifier" in the title (InStr returns a position above 0,
        ' case-sensitive under the default binary comparison) means edit mode and paints yellow;
        ' otherwise add mode paints green-yellow. The three identifier handlers repeat this, each
        ' colouring its own label plus the shared explanation and title labels, so the colour
        ' follows whichever identifier was set last.
        If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
            EtiquetteIdentification.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteIdentification.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    Private Sub EtiquetteID_Section_TextChanged(sender As System.Object, e As System.EventArgs) Handles EtiquetteID_Section.TextChanged
        If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
            EtiquetteID_Section.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteID_Section.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    Private Sub EtiquetteID_Minister_TextChanged(sender As System.Object, e As System.EventArgs) Handles EtiquetteID_Minister.TextChanged
        If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
            EtiquetteID_Minister.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteID_Minister.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    Private Sub BoutonEnregistrer_Click(sender As Object, e As System.EventArgs) Handles BoutonEnregistrer.Click
        ' E1 to E5 hold one pass flag per field, and msg is reused for every check. Each failing
        ' check overwrites message, so when several fields fail, the prompt of the last one
        ' checked is the one shown.
        Dim msg, champs1, champs2, champs3, ChampsValides, E1, E2, E3, E4, E5 As Boolean
        Dim message As String = ""
        Dim message1, message3, message4, message5 As String
        Dim message2 As String = "Taper le nom du section"
        Dim info As Operations_Sur_Tableau_Chapitres.Chapitre
        ' The chapter name is limited to 50 and the other four values to 10. Only a False result
        ' from Texte_Texte marks a field as invalid.
        msg = Texte_Texte(ZoneTexteChapitre.Text, 50)
        If Not msg Then
            E1 = False
            message = message2
        ElseIf (msg = True) Then
            E1 = True
        End If

        message3 = "Taper le code de section"
        msg = Texte_Texte(ZoneTexteCodification.Text, 10)
        If Not msg Then
            E2 = False
            message = message3
        ElseIf (msg = True) Then
            E2 = True
        End If

        message1 = "Identificateur minister auto. importer par le system"
        msg = Texte_Texte(EtiquetteID_Minister.Text, 10)
        If Not msg Then
            E3 = False
            message = message1
        ElseIf (msg = True) Then
            E3 = True
        End If

        message4 = "Identificateur Auto. importer par system"
        msg = Texte_Texte(EtiquetteID_Section.Text, 10)
        If Not msg Then
            E4 = False
            message = message4
        ElseIf (msg = True) Then
            E4 = True
        End If
        message5 = "Identificateur Auto. claculer par system"
        msg = Texte_Texte(EtiquetteIdentification.Text, 10)
        If Not msg Then
            E5 = False
            message = message5
        ElseIf (msg = True) Then
            E5 = True
        End If

        ' All five flags must be True. For example, if only the code box fails, message is
        ' message3 and focus goes back to ZoneTexteCodification before the box is shown.
        ChampsValides = (E5 = True) And (E4 = True) And (E3 = True) And (E2 = True) And (E1 = True)
        If (ChampsValides = False) Then
            ' Only the two editable boxes can receive focus. A failure on a system-filled label
            ' just shows its message, because the user cannot type there.
            Select Case message
                Case message2
                    ZoneTexteChapitre.Focus()
                Case message3
                    ZoneTexteCodification.Focus()
                Case Else
            End Select
            MsgBox(message)
            Exit Sub
        Else
            '********************************************
            '****************RECENSER TOUT LE DICTIONAIRE****************
            '********************************************
            info.Chapitre = ZoneTexteChapitre.Text
            ' Texts are copied exactly as shown, with no trimming, once every check has passed.
            info.Codification = ZoneTexteCodification.Text
            info.ID_Minister = EtiquetteID_Minister.Text
            info.ID_Section = EtiquetteID_Section.Text
            info.Identification = EtiquetteIdentification.Text
            '********************************************
            '****************Verifier si elle est traiter comme un modifier****************
            '********************************************
            If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
                '********************************************
                '****************Si qui va pas le modifier dans une dictionnaire****************
                '********************************************
                Modifier_Un_Chapitre(info)
                ' The form closes only after the record has been handed to the modify routine. An
                ' exception there would leave the form open.
                Close()
            Else
                '********************************************
                '****************Si qui va pas l'ajouter dans une dictionnaire****************
                '********************************************
                Ajouter_Un_Chapitre(info)
                ' Add mode follows the same order: hand the record to Ajouter_Un_Chapitre, then
                ' close.
                Close()
            End If
        End If
    End Sub
    Private Sub BoutonAnnuler_Click(sender As System.Object, e As System.EventArgs) Handles BoutonAnnuler.Click
        ' Cancel closes without writing anything, so neither routine is called.
        Close()
    End Sub
    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing on FormClosed frees the form's controls, so a closed instance cannot be shown
        ' again and callers must create a new one.
        Dispose()
    End Sub
End Class
