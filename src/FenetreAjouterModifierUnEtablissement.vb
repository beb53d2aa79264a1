''' <summary>
''' A dialog that adds or edits an establishment record. The user enters code, name, address and
''' general account text, and picks a minister from two lists. Focus events show and clear a hint in
''' EtiquetteExplication. KeyDown handlers move the cursor through the fields, and KeyPress handlers
''' replace each typed character with the result of Majuscule_Caractaire. The save button validates
''' every field and hidden label, then calls either Modifier_Un_Etablissement or
''' Ajouter_Un_Etablissement. The choice depends on whether EtiquetteFenetre.Text contains
''' "Modifier", so the caller must set that title before showing the form.
''' </summary>
Public Class FenetreAjouterModifierUnEtablissement
    Private Sub ListeZoneTexteID_Ministers_GotFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteID_Ministers.GotFocus
        ' Each field's GotFocus passes the field, its label and a hint text to
        ' Affichage_Avec_Curseur, and its LostFocus passes the same field and label to
        ' Affichage_Sons_Curseur. The hint strings match the Explication_Invalide_* messages used
        ' in the save handler.
        Affichage_Avec_Curseur(ListeZoneTexteID_Ministers, EtiquetteListeZoneTexteID_Ministers, "Selectionner identification minister", EtiquetteExplication)
    End Sub
    Private Sub ListeZoneTexteID_Ministers_LostFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteID_Ministers.LostFocus
        Affichage_Sons_Curseur(ListeZoneTexteID_Ministers, EtiquetteListeZoneTexteID_Ministers, EtiquetteExplication)
    End Sub
    Private Sub ListeZoneTexteID_Ministers_KeyDown(sender As Object, e As KeyEventArgs) Handles ListeZoneTexteID_Ministers.KeyDown
    End Sub
    Private Sub ListeZoneTexteID_Ministers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ListeZoneTexteID_Ministers.KeyPress
        ' Character code 8 is backspace, so it returns before the uppercase substitution and the
        ' deletion reaches the control unchanged. Every other KeyPress handler in the form uses
        ' the same guard.
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    Private Sub ListeZoneTexteID_Ministers_KeyUp(sender As Object, e As KeyEventArgs) Handles ListeZoneTexteID_Ministers.KeyUp
    End Sub

    Private Sub ListeZoneTexteMinister_GotFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteMinisters.GotFocus
        Affichage_Avec_Curseur(ListeZoneTexteMinisters, EtiquetteListeZoneTexteMinister, "Selectionner le minister de l'etablissement", EtiquetteExplication)
    End Sub
    Private Sub ListeZoneTexteMinister_LostFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteMinisters.LostFocus
        Affichage_Sons_Curseur(ListeZoneTexteMinisters, EtiquetteListeZoneTexteMinister, EtiquetteExplication)
    End Sub
    Private Sub ListeZoneTexteMinister_KeyDown(sender As Object, e As KeyEventArgs) Handles ListeZoneTexteMinisters.KeyDown
        ' The minister names list is first in the keyboard order, so it calls
        ' Deplacer_Curseur_Fermer_Fenetre with the form itself where later fields pass the
        ' previous control, and ZoneTexteCodification as the next one.
        Deplacer_Curseur_Fermer_Fenetre(Me, ZoneTexteCodification, e.KeyCode)
    End Sub
    Private Sub ListeZoneTexteMinister_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ListeZoneTexteMinisters.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    Private Sub ListeZoneTexteMinister_KeyUp(sender As Object, e As KeyEventArgs) Handles ListeZoneTexteMinisters.KeyUp
    End Sub

    Private Sub ZoneTexteCodification_GotFocus(sender As Object, e As EventArgs) Handles ZoneTexteCodification.GotFocus
        Affichage_Avec_Curseur(ZoneTexteCodification, EtiquetteZoneTexteCodification, "Taper le code etablissement", EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteCodification_LostFocus(sender As Object, e As EventArgs) Handles ZoneTexteCodification.LostFocus
        Affichage_Sons_Curseur(ZoneTexteCodification, EtiquetteZoneTexteCodification, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteCodification_KeyDown(sender As Object, e As KeyEventArgs) Handles ZoneTexteCodification.KeyDown
        ' Each Deplacer_Curseur call gets the previous control, then the next one. The chain runs
        ' from the names list to Codification, Etablissement, Adresse and CompteGeneral, then
        ' BoutonEnregistrer, so reordering fields means editing both neighbours' calls.
        Deplacer_Curseur(ListeZoneTexteMinisters, ZoneTexteEtablissement, e.KeyCode)
    End Sub
    Private Sub ZoneTexteCodification_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ZoneTexteCodification.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    Private Sub ZoneTexteCodification_KeyUp(sender As Object, e As KeyEventArgs) Handles ZoneTexteCodification.KeyUp
    End Sub

    Private Sub ZoneTexteEtablissement_GotFocus(sender As Object, e As EventArgs) Handles ZoneTexteEtablissement.GotFocus
        Affichage_Avec_Curseur(ZoneTexteEtablissement, EtiquetteZoneTexteEtablissement, "Taper le nom de l'etablissement", EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteEtablissement_LostFocus(sender As Object, e As EventArgs) Handles ZoneTexteEtablissement.LostFocus
        Affichage_Sons_Curseur(ZoneTexteEtablissement, EtiquetteZoneTexteEtablissement, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteEtablissement_KeyDown(sender As Object, e As KeyEventArgs) Handles ZoneTexteEtablissement.KeyDown
        Deplacer_Curseur(ZoneTexteCodification, ZoneTexteAdresse, e.KeyCode)
    End Sub
    Private Sub ZoneTexteEtablissement_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ZoneTexteEtablissement.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    Private Sub ZoneTexteEtablissement_KeyUp(sender As Object, e As KeyEventArgs) Handles ZoneTexteEtablissement.KeyUp
    End Sub

    Private Sub ZoneTexteAdresse_GotFocus(sender As Object, e As EventArgs) Handles ZoneTexteAdresse.GotFocus
        Affichage_Avec_Curseur(ZoneTexteAdresse, EtiquetteZoneTexteAdresse, "Taper l'adresse etablissement", EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteAdresse_LostFocus(sender As Object, e As EventArgs) Handles ZoneTexteAdresse.LostFocus
        Affichage_Sons_Curseur(ZoneTexteAdresse, EtiquetteZoneTexteAdresse, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteAdresse_KeyDown(sender As Object, e As KeyEventArgs) Handles ZoneTexteAdresse.KeyDown
        Deplacer_Curseur(ZoneTexteEtablissement, ZoneTexteCompteGeneral, e.KeyCode)
    End Sub
    Private Sub ZoneTexteAdresse_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ZoneTexteAdresse.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    Private Sub ZoneTexteAdresse_KeyUp(sender As Object, e As KeyEventArgs) Handles ZoneTexteAdresse.KeyUp
    End Sub

    Private Sub ZoneTexteCompteGeneral_GotFocus(sender As Object, e As EventArgs) Handles ZoneTexteCompteGeneral.GotFocus
        Affichage_Avec_Curseur(ZoneTexteCompteGeneral, EtiquetteZoneTexteCompteGeneral, "Taper le numero du compte general de l'etablissement", EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteCompteGeneral_LostFocus(sender As Object, e As EventArgs) Handles ZoneTexteCompteGeneral.LostFocus
        Affichage_Sons_Curseur(ZoneTexteCompteGeneral, EtiquetteZoneTexteCompteGeneral, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteCompteGeneral_KeyDown(sender As Object, e As KeyEventArgs) Handles ZoneTexteCompteGeneral.KeyDown
        Deplacer_Curseur(ZoneTexteAdresse, BoutonEnregistrer, e.KeyCode)
    End Sub
    Private Sub ZoneTexteCompteGeneral_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ZoneTexteCompteGeneral.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub

    Private Sub BoutonEnregistrer_GotFocus(sender As Object, e As EventArgs) Handles BoutonEnregistrer.GotFocus
        ' The button has no caption label, so it uses the button variants of the hint helpers,
        ' which take no label argument.
        Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)
    End Sub
    Private Sub BoutonEnregistrer_LostFocus(sender As Object, e As EventArgs) Handles BoutonEnregistrer.LostFocus
        Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)
    End Sub
    Private Sub BoutonEnregistrer_KeyDown(sender As Object, e As KeyEventArgs) Handles BoutonEnregistrer.KeyDown
        ' The last control in the chain only has a way back to ZoneTexteCompteGeneral, through
        ' Deplacer_Curseur_Echap.
        Deplacer_Curseur_Echap(ZoneTexteCompteGeneral, e.KeyCode)
    End Sub
    Private Sub ZoneTexteCompteGeneral_KeyUp(sender As Object, e As KeyEventArgs) Handles ZoneTexteCompteGeneral.KeyUp
    End Sub

    Private Sub EtiquetteIdentification_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteIdentification.TextChanged
        ' InStr gives the 1-based position of "Modifier" in the title, or 0 when it is absent. In
        ' edit mode the changed label, the hint label and the title turn Yellow; otherwise they
        ' turn GreenYellow.
        Dim i As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If i > 0 Then
            EtiquetteIdentification.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteIdentification.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    Private Sub EtiquetteId_Minister_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteId_Minister.TextChanged
        ' The same title test drives the colour here. This handler and the one below fire when
        ' Synchroniser_Listes_Zone_de_Texte_Ministers rewrites the two minister labels after a
        ' selection.
        Dim i As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If i > 0 Then
            EtiquetteId_Minister.BackColor = Color.Yellow
            EtiquetteMinister.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteId_Minister.BackColor = Color.GreenYellow
            EtiquetteMinister.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    Private Sub EtiquetteMinister_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteMinister.TextChanged
        Dim i As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If i > 0 Then
            EtiquetteMinister.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteMinister.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    Private Sub BoutonEnregistrer_Click(sender As Object, e As EventArgs) Handles BoutonEnregistrer.Click
        ' i only holds True. Each check compares Valide to it, so the ElseIf branch is the plain
        ' True case, and every flag ends up set by the If or the ElseIf.
        Dim i As Boolean = True
        Dim Id_CompteGeneral_Valide, Id_Adresse_Valide, Id_Etablissement_Valide, Id_Codification_Valide, Minister_Valide, IDMinister_Valide, EtiquetteMinister_Valide, Id_Minister_Valide, Identification_Valide As Boolean
        Dim Valide As Boolean
        ' Each failed check overwrites this text, so the message shown belongs to the last failing
        ' check in the order below. For example, with Adresse and Codification both invalid, it
        ' ends as the Codification hint, and focus goes to ZoneTexteCodification.
        Dim DescriptionErreur As String = ""
        Dim Explication_Invalide_CompteGeneral As String = "Taper le numero du compte general de l'etablissement"
        Dim Explication_Invalide_Adresse As String = "Taper l'adresse etablissement"
        Dim Explication_Invalide_Etablissement As String = "Taper le nom de l'etablissement"
        Dim Explication_Invalide_Codification As String = "Taper le code etablissement"
        Dim Explication_Invalide_Minister As String = "Selectionner le minister de l'etablissement"
        Dim Explication_Invalide_Id_Minister As String = "Selectionner identification minister"
        Dim Explication_Invalide_Id_Minister_Miais_En_Arriere_Plan As String = "Identificateur minister Auto. importer par le system"
        Dim Explication_Invalide_Id_Etablissement_Miais_En_Arriere_Plan As String = "Identificateur Auto. importer par le system"
        Dim Explication_Invalide_Identificateur_Etablissement_Miais_En_Arriere_Plan As String = "Identificateur etablissement Auto. calcluer par le system"

        ' The four typed fields go through Texte_Texte with 10 or 50 as its second argument. The
        ' checks run from CompteGeneral back toward Codification, the reverse of the keyboard
        ' order, so the error reported is the one nearest the top of the form.
        Valide = Texte_Texte(ZoneTexteCompteGeneral.Text, 10)
        If Valide = False Then
            Id_CompteGeneral_Valide = False
            DescriptionErreur = Explication_Invalide_CompteGeneral
        ElseIf Valide = i Then
            Id_CompteGeneral_Valide = True
        End If
        Valide = Texte_Texte(ZoneTexteAdresse.Text, 50)
        If Valide = False Then
            Id_Adresse_Valide = False
            DescriptionErreur = Explication_Invalide_Adresse
        ElseIf Valide = i Then
            Id_Adresse_Valide = True
        End If
        Valide = Texte_Texte(ZoneTexteEtablissement.Text, 50)
        If Valide = False Then
            Id_Etablissement_Valide = False
            DescriptionErreur = Explication_Invalide_Etablissement
        ElseIf Valide = i Then
            Id_Etablissement_Valide = True
        End If
        Valide = Texte_Texte(ZoneTexteCodification.Text, 10)
        If Valide = False Then
            Id_Codification_Valide = False
            DescriptionErreur = Explication_Invalide_Codification
        ElseIf Valide = i Then
            Id_Codification_Valide = True
        End If
        ' The two minister lists use Texte_Liste instead, which receives both the list's text and
        ' the list control itself.
        Valide = Texte_Liste(ListeZoneTexteMinisters.Text, ListeZoneTexteMinisters)
        If Valide = False Then
            Minister_Valide = False
            DescriptionErreur = Explication_Invalide_Minister
        ElseIf Valide = i Then
            Minister_Valide = True
        End If
        Valide = Texte_Liste(ListeZoneTexteID_Ministers.Text, ListeZoneTexteID_Ministers)
        If Valide = False Then
            IDMinister_Valide = False
            DescriptionErreur = Explication_Invalide_Id_Minister
        ElseIf Valide = i Then
            IDMinister_Valide = True
        End If
        ' The labels filled from the minister selection are checked too, so saving fails until a
        ' minister has been picked and the labels synchronised.
        Valide = Texte_Texte(EtiquetteMinister.Text, 50)
        If Valide = False Then
            EtiquetteMinister_Valide = False
            DescriptionErreur = Explication_Invalide_Id_Minister_Miais_En_Arriere_Plan
        ElseIf Valide = i Then
            EtiquetteMinister_Valide = True
        End If
        Valide = Texte_Texte(EtiquetteId_Minister.Text, 10)
        If Valide = False Then
            Id_Minister_Valide = False
            DescriptionErreur = Explication_Invalide_Id_Etablissement_Miais_En_Arriere_Plan
        ElseIf Valide = i Then
            Id_Minister_Valide = True
        End If

        ' EtiquetteIdentification is not an input field. Its content must already be valid text
        ' before saving, whichever mode the form is in.
        Valide = Texte_Texte(EtiquetteIdentification.Text, 10)
        If Valide = False Then
            Identification_Valide = False
            DescriptionErreur = Explication_Invalide_Identificateur_Etablissement_Miais_En_Arriere_Plan
        ElseIf Valide = i Then
            Identification_Valide = True
        End If

        ' All nine flags are combined with non-short-circuit And. Every flag was set above, so one
        ' False makes the whole result False.
        Dim Resultat_Validation_Saisi As Boolean = Identification_Valide And Id_Codification_Valide And Id_Etablissement_Valide And Id_Adresse_Valide And Id_CompteGeneral_Valide And Id_Minister_Valide And EtiquetteMinister_Valide And IDMinister_Valide And Minister_Valide

        If Resultat_Validation_Saisi = False Then
            ' Focus moves only for the six user-editable controls. A failure in one of the three
            ' labels falls into Case Else, leaving focus where it was, although its message is
            ' still shown.
            Select Case DescriptionErreur
                Case Explication_Invalide_CompteGeneral
                    ZoneTexteCompteGeneral.Focus()
                Case Explication_Invalide_Adresse
                    ZoneTexteAdresse.Focus()
                Case Explication_Invalide_Etablissement
                    ZoneTexteEtablissement.Focus()
                Case Explication_Invalide_Codification
                    ZoneTexteCodification.Focus()
                Case Explication_Invalide_Minister
                    ListeZoneTexteMinisters.Focus()
                Case Explication_Invalide_Id_Minister
                    ListeZoneTexteID_Ministers.Focus()
                Case Else

            End Select
            MsgBox(DescriptionErreur)
            Exit Sub
        End If
        ' The record is filled field by field from the controls. The minister appears only by its
        ' id label; the minister name label is validated above but not copied.
        Dim Etablissement As Etablissement
        Etablissement.CompteGeneral = ZoneTexteCompteGeneral.Text
        Etablissement.Adresse = ZoneTexteAdresse.Text
        Etablissement.Etablissement = ZoneTexteEtablissement.Text
        Etablissement.Codification = ZoneTexteCodification.Text
        Etablissement.Id_Minister = EtiquetteId_Minister.Text
        Etablissement.Identification = EtiquetteIdentification.Text
        ' The title decides the call here, just as it decides the label colours. Both branches
        ' close the form after the call, and the FormClosed handler then disposes it.
        If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
            Modifier_Un_Etablissement(Etablissement)
            Me.Close()
        Else
            Ajouter_Un_Etablissement(Etablissement)
            Me.Close()
        End If

    End Sub
    Private Sub BoutonAnnuler_Click(sender As Object, e As EventArgs) Handles BoutonAnnuler.Click
        Me.Close()
    End Sub
    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The form is disposed on close, so the next use of it starts from freshly built controls
        ' instead of the previous entry.
        Me.Dispose()
    End Sub

    Private Sub FenetreAjouterModifierUnEtablissement_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Comande_SQL As String = "Select * From Ministers"
        ' Both minister lists are filled from the same query through one helper. This keeps the id
        ' list and the names list built together from the same rows, which the synchronisation
        ' below relies on.
        Filtere_TABLEAU_Ministers_Sur_Liste_Zone_Texte(ListeZoneTexteID_Ministers, ListeZoneTexteMinisters, Comande_SQL)
    End Sub

    Private Sub ListeZoneTexteMinister_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListeZoneTexteMinisters.SelectedIndexChanged
        ' A change of the selected name is passed to the synchroniser with both lists and both
        ' labels. The labels' TextChanged handlers then recolour them for the current mode.
        Synchroniser_Listes_Zone_de_Texte_Ministers(ListeZoneTexteID_Ministers, ListeZoneTexteMinisters, EtiquetteId_Minister, EtiquetteMinister)
    End Sub

    Private Sub EtiquetteId_Minister_Click(sender As Object, e As EventArgs) Handles EtiquetteId_Minister.Click
    End Sub

    Private Sub ListeZoneTexteID_Ministers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListeZoneTexteID_Ministers.SelectedIndexChanged
    End Sub

    Private Sub EtiquetteId_Minister_TabIndexChanged(sender As Object, e As EventArgs) Handles EtiquetteId_Minister.TabIndexChanged

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The minister dialog's mode comes from its title in the same way as this form's, so the
        ' title is set before its data is loaded and before it is shown.
        FenetreAjouterModifierUnMinister.EtiquetteFenetre.Text = "Modifier un minister"
        ' The id shown in EtiquetteId_Minister selects the minister to edit. A False result is
        ' reported as nothing selected, and the dialog is not opened.
        If Not Charger_Un_Minister_A_Modifier(EtiquetteId_Minister.Text, FenetreAjouterModifierUnMinister) Then
            MsgBox("Selectionner le minister a modifier")
        Else
            FenetreAjouterModifierUnMinister.ShowDialog()
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        FenetreAjouterModifierUnMinister.EtiquetteFenetre.Text = "Ajouter un minister"
        ' Add mode calls the same loader with a fixed id string and reverses the test. A False
        ' result opens the dialog for a new minister, and True is reported as an error.
        If Charger_Un_Minister_A_Modifier("xxxxxxxxxxx", FenetreAjouterModifierUnMinister) Then
            MsgBox("Erreur inconnu")
        Else
            FenetreAjouterModifierUnMinister.ShowDialog()
        End If
    End Sub

    Private Sub FenetreAjouterModifierUnEtablissement_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Dim Comande_SQL As String = "Select * From Ministers"
        ' The lists are rebuilt on every activation, so a minister added or edited in the dialog
        ' opened by the two buttons appears here once the dialog closes.
        Filtere_TABLEAU_Ministers_Sur_Liste_Zone_Texte(ListeZoneTexteID_Ministers, ListeZoneTexteMinisters, Comande_SQL)
    End Sub

    ' Activated reloads the lists: it is raised again when a dialog opened from here closes.
    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        ' The base call comes first, so the EnabledChanged event still reaches its handlers before
        ' the reactivation logic runs.
        MyBase.OnEnabledChanged(e)
        ' Only an enabled and visible form is handed to Reactiver_Apres_Le_Dialogue, with a lambda
        ' that raises OnActivated. That in turn runs the Activated handler and reloads the
        ' minister lists.
        If Enabled And Visible Then Reactiver_Apres_Le_Dialogue(Me, Sub() OnActivated(EventArgs.Empty))
    End Sub

End Class
