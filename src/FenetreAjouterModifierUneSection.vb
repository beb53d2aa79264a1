''' <summary>
''' Form for adding or editing one section record. Its mode comes from whether EtiquetteFenetre's
''' text contains "Modifier": that choice sets the label colours and decides which save routine
''' runs. The two text boxes (code and name) take typed characters through Majuscule_Caractaire and
''' show hints in EtiquetteExplication while they have focus. The shared helpers give key-driven
''' movement between the boxes and the save button. BoutonEnregistrer_Click checks five fields with
''' Texte_Texte, sends focus and a message to a failing field, or else builds a Section value, calls
''' Modifier_Une_Section or Ajouter_Une_Section, and closes the form.
''' </summary>
Public Class FenetreAjouterModifierUneSection

    ''' <summary>
    ''' On focus, the hint text is passed with the box and its label to Affichage_Avec_Curseur,
    ''' which writes to the explanation label shared by every field. This hint string equals
    ''' message_erreur_Codification in the save handler.
    ''' </summary>
    Private Sub ZoneTexteCodification_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteCodification.GotFocus
        Affichage_Avec_Curseur(ZoneTexteCodification, EtiquetteZoneTexteCodification, "taper le code de section", EtiquetteExplication)
    End Sub

    ''' <summary>
    ''' Affichage_Sons_Curseur is the counterpart of the GotFocus call and gets the same box and
    ''' labels, so the two must stay paired.
    ''' </summary>
    Private Sub ZoneTexteCodification_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteCodification.LostFocus
        Affichage_Sons_Curseur(ZoneTexteCodification, EtiquetteZoneTexteCodification, EtiquetteExplication)
    End Sub

    ''' <summary>
    ''' Unlike the other fields, the code box passes the form itself to its key helper, along with
    ''' the name box as the other target.
    ''' </summary>
    Private Sub ZoneTexteCodification_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteCodification.KeyDown
        Deplacer_Curseur_Fermer_Fenetre(Me, ZoneTexteSection, e.KeyCode)
    End Sub

    Private Sub ZoneTexteCodification_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteCodification.KeyPress
        ' Character code 8 is Backspace; it returns early so the deletion is not put through
        ' Majuscule_Caractaire.
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub

    Private Sub ZoneTexteCodification_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteCodification.KeyUp

    End Sub

    Private Sub ZoneTexteSection_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteSection.GotFocus
        Affichage_Avec_Curseur(ZoneTexteSection, EtiquetteZoneTexteSection, "taper le nom du section", EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteSection_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteSection.LostFocus
        Affichage_Sons_Curseur(ZoneTexteSection, EtiquetteZoneTexteSection, EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteSection_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteSection.KeyDown
        ' The name box gets the code box and the save button as its two targets, which places it
        ' between them in keyboard order.
        Deplacer_Curseur(ZoneTexteCodification, BoutonEnregistrer, e.KeyCode)
    End Sub

    Private Sub ZoneTexteSection_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteSection.KeyPress
        ' Same Backspace exception as in the code box.
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub

    Private Sub BoutonEnregistrer_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.GotFocus
        Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)
    End Sub

    Private Sub BoutonEnregistrer_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.LostFocus
        Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)
    End Sub

    Private Sub BoutonEnregistrer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BoutonEnregistrer.KeyDown
        ' On the save button only one target, the name box, is given, through the Escape-oriented
        ' helper.
        Deplacer_Curseur_Echap(ZoneTexteSection, e.KeyCode)
    End Sub

    Private Sub ZoneTexteSection_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteSection.KeyUp

    End Sub

    Private Sub EtiquetteIdentification_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteIdentification.TextChanged
        ' InStr returns 0 when "Modifier" is absent, so a positive value means edit mode (yellow)
        ' and zero means add mode (green-yellow). Colours are set only when this label's text
        ' changes, so EtiquetteFenetre must already hold its final text when the identifier is
        ' filled in.
        Dim verifier_motmodifier As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If verifier_motmodifier > 0 Then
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
    ''' Same mode test as the identifier label, applied when the ministry identifier text changes.
    ''' </summary>
    Private Sub EtiquetteID_Minister_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteID_Minister.TextChanged
        Dim verifier_motmodifier As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If verifier_motmodifier > 0 Then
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
    ''' Same mode test, run when the ministry name label changes.
    ''' </summary>
    Private Sub EtiquetteMinister_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteMinister.TextChanged
        Dim verifier_motmodifier As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If verifier_motmodifier > 0 Then
            EtiquetteMinister.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow

            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteMinister.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow

            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub


    Private Sub BoutonEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.Click


        ' Never reassigned, so each "= doitinclure_Id_Section" test below is simply a True check.
        Dim doitinclure_Id_Section As Boolean = True
        Dim verifier_champs_vide As Boolean
        Dim verifier_restriction As Boolean

        ' The five flags start False and become True only when their field passes Texte_Texte.
        Dim column1_etrecolorie_Id_Section As Boolean
        Dim column2_etrecolorie_Codification, column3_etrecolorie_Section, column4_etrecolorie_ID_Minister, column5_etrecolorie_minister As Boolean
        Dim enregistrerModifier_section As Operations_Sur_Tableau_Sections.Section
        ' Each failing check overwrites this message, so after all checks it holds the message of
        ' the last failing field in the order name, code, ministry name, ministry identifier,
        ' section identifier.
        Dim message_erreur As String = ""
        Dim message_erreur_section As String = "taper le nom du section"
        Dim message_erreur_Codification As String = "taper le code de section"
        Dim message_erreur_Minister As String = "Taper la nomination minister"
        Dim message_erreur_ID_Minister As String = "Identificateur Auto. importer par le system"
        Dim message_erreur_Id_Section As String = "Identificateur Auto. claculer par system"
        Dim section_mot_cle As String

        '-----------
        'verification 10: restriction champs section:

        verifier_champs_vide = Texte_Texte(ZoneTexteSection.Text, 50)
        ' Texte_Texte is called with the name box and a second argument of 50. The code and both
        ' identifiers use 10, and the ministry name also uses 50.
        If Not verifier_champs_vide Then
            column3_etrecolorie_Section = False
            message_erreur = message_erreur_section
        Else
            If verifier_champs_vide = doitinclure_Id_Section Then
                column3_etrecolorie_Section = True
            End If
        End If

        '-----------
        'verification 13: restriction champs Codification:

        verifier_champs_vide = Texte_Texte(ZoneTexteCodification.Text, 10)
        If Not verifier_champs_vide Then
            column2_etrecolorie_Codification = False
            message_erreur = message_erreur_Codification
        Else
            If verifier_champs_vide = doitinclure_Id_Section Then
                column2_etrecolorie_Codification = True
            End If
        End If

        '-----------
        'verification 14: restriction champs Minister:

        verifier_champs_vide = Texte_Texte(EtiquetteMinister.Text, 50)
        ' The ministry fields are labels filled from outside this form, so failing here cannot be
        ' fixed by typing.
        If Not verifier_champs_vide Then
            column5_etrecolorie_minister = False
            message_erreur = message_erreur_Minister
        Else
            If verifier_champs_vide = doitinclure_Id_Section Then
                column5_etrecolorie_minister = True
            End If
        End If


        '-----------
        'verification 23: restriction champs ID_Minister:

        verifier_champs_vide = Texte_Texte(EtiquetteID_Minister.Text, 10)
        If Not verifier_champs_vide Then
            column4_etrecolorie_ID_Minister = False
            message_erreur = message_erreur_ID_Minister
        Else
            If verifier_champs_vide = doitinclure_Id_Section Then
                column4_etrecolorie_ID_Minister = True
            End If
        End If


        '-----------
        'verification 24: restriction champs Identification:

        verifier_champs_vide = Texte_Texte(EtiquetteIdentification.Text, 10)
        If Not verifier_champs_vide Then
            column1_etrecolorie_Id_Section = False
            message_erreur = message_erreur_Id_Section
        Else
            If verifier_champs_vide = doitinclure_Id_Section Then
                column1_etrecolorie_Id_Section = True
            End If
        End If
        ' Saving goes ahead only when all five flags are True.
        verifier_restriction = column1_etrecolorie_Id_Section And column2_etrecolorie_Codification And column3_etrecolorie_Section And column4_etrecolorie_ID_Minister And column5_etrecolorie_minister
        If Not verifier_restriction Then
            ' Because the last failure wins, if both the name and the code fail, the message is
            ' the code one and focus goes to the code box. If the ministry name also fails, its
            ' message replaces both and no box gets focus.
            section_mot_cle = message_erreur
            Select Case section_mot_cle
                Case message_erreur_section
                    ZoneTexteSection.Focus()
                Case message_erreur_Codification
                    ZoneTexteCodification.Focus()
                ' The three label-based fields cannot take input, so no focus change is made for
                ' them; only the message box is shown.
                Case Else
            End Select
            MsgBox(message_erreur)
        Else
            ' The fields are copied from the checked controls. The ministry name is checked but
            ' does not go into the record.
            enregistrerModifier_section.Libelle = ZoneTexteSection.Text
            enregistrerModifier_section.Codification = ZoneTexteCodification.Text
            enregistrerModifier_section.ID_Minister = EtiquetteID_Minister.Text
            enregistrerModifier_section.Identification = EtiquetteIdentification.Text
            ' The same "Modifier" test used for colouring picks update or insert, and the form
            ' closes after either call.
            If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
                Modifier_Une_Section(enregistrerModifier_section)
                Me.Close()
            Else
                Ajouter_Une_Section(enregistrerModifier_section)
                Me.Close()
            End If

        End If

    End Sub

    Private Sub BoutonAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click
        ' Closes without checks or saving.
        Me.Close()
    End Sub

    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' The form is disposed on close, so showing it again needs a new instance.
        Me.Dispose()
    End Sub

End Class
