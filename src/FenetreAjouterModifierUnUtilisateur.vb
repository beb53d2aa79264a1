''' <summary>
''' Lets the user enter or change a user's name, first name and password, then saves the record in
''' one of two modes chosen by whether the window title EtiquetteFenetre contains "Modifier". Each
''' input box passes itself, its label, a hint string and the shared EtiquetteExplication label to
''' common helpers on focus and on focus loss. The arrow-style KeyDown handlers chain the boxes in
''' the order Nom, Prenom, MotdePasse, confirmation and then BoutonEnregistrer. The Click handler
''' checks every field, then hands a filled Utilisateur record to Modifier_Un_Utilisateur or
''' Ajouter_Un_Utilisateur and closes the window.
''' </summary>
Public Class FenetreAjouterModifierUnUtilisateur
    Private Sub ZoneTexteNom_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteNom.GotFocus
        ' The hint text is the same string used as the error message and Select Case key in
        ' BoutonEnregistrer_Click, so both places must change together.
        Affichage_Avec_Curseur(ZoneTexteNom, EtiquetteZoneTexteNom, "Taper le nom de l'utilisateur", EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteNom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteNom.LostFocus
        Affichage_Sons_Curseur(ZoneTexteNom, EtiquetteZoneTexteNom, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteNom_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteNom.KeyDown
        ' Nom is the first field and has no previous box, so the form itself is passed in that
        ' place, with Prenom as the next box.
        Deplacer_Curseur_Fermer_Fenetre(Me, ZoneTextePrenom, e.KeyCode)
    End Sub
    Private Sub ZoneTexteNom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteNom.KeyPress
        ' Character code 8 is backspace; it leaves early so erasing is not passed through
        ' Majuscule_Caractaire.
        If Asc(e.KeyChar) = 8 Then Exit Sub
        ' Assigning e.KeyChar replaces the typed character before the box inserts it, so the
        ' stored text only holds converted characters.
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    Private Sub ZoneTexteNom_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteNom.KeyUp
    End Sub
    Private Sub ZoneTextePrenom_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTextePrenom.GotFocus
        Affichage_Avec_Curseur(ZoneTextePrenom, EtiquetteZoneTextePrenom, "Taper le prenom de l'utilisateur", EtiquetteExplication)
    End Sub
    Private Sub ZoneTextePrenom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTextePrenom.LostFocus
        Affichage_Sons_Curseur(ZoneTextePrenom, EtiquetteZoneTextePrenom, EtiquetteExplication)
    End Sub
    Private Sub ZoneTextePrenom_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTextePrenom.KeyDown
        ' The first box is the previous target and the second is the next target, continuing the
        ' Nom to MotdePasse chain.
        Deplacer_Curseur(ZoneTexteNom, ZoneTexteMotdePasse, e.KeyCode)
    End Sub
    Private Sub ZoneTextePrenom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTextePrenom.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    Private Sub ZoneTextePrenom_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTextePrenom.KeyUp
    End Sub
    Private Sub ZoneTexteMotdePasse_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteMotdePasse.GotFocus
        Affichage_Avec_Curseur(ZoneTexteMotdePasse, EtiquetteZoneTexteMotdePasse, "Taper le mot de passe", EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteMotdePasse_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteMotdePasse.LostFocus
        Affichage_Sons_Curseur(ZoneTexteMotdePasse, EtiquetteZoneTexteMotdePasse, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteMotdePasse_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMotdePasse.KeyDown
        Deplacer_Curseur(ZoneTextePrenom, ZoneTexteComfirmerMotdePasse, e.KeyCode)
    End Sub
    Private Sub ZoneTexteMotdePasse_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteMotdePasse.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub
        ' Both password boxes go through the same conversion, so the equality test in
        ' BoutonEnregistrer_Click compares already converted text.
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    Private Sub ZoneTexteMotdePasse_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMotdePasse.KeyUp
    End Sub
    Private Sub ZoneTexteComfirmerMotdePasse_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteComfirmerMotdePasse.GotFocus
        Affichage_Avec_Curseur(ZoneTexteComfirmerMotdePasse, EtiquetteZoneTexteComfirmerMotdePasse, "confirmation le mot de passe", EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteComfirmerMotdePasse_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteComfirmerMotdePasse.LostFocus
        Affichage_Sons_Curseur(ZoneTexteComfirmerMotdePasse, EtiquetteZoneTexteComfirmerMotdePasse, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteComfirmerMotdePasse_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteComfirmerMotdePasse.KeyDown
        ' Confirmation is the last input box, so its next target is the save button.
        Deplacer_Curseur(ZoneTexteMotdePasse, BoutonEnregistrer, e.KeyCode)
    End Sub
    Private Sub ZoneTexteComfirmerMotdePasse_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteComfirmerMotdePasse.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    Private Sub BoutonEnregistrer_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.GotFocus
        Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)
    End Sub
    Private Sub BoutonEnregistrer_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.LostFocus
        Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)
    End Sub
    Private Sub BoutonEnregistrer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BoutonEnregistrer.KeyDown
        ' The button only takes a target to return to, the confirmation box, since nothing follows
        ' it in the chain.
        Deplacer_Curseur_Echap(ZoneTexteComfirmerMotdePasse, e.KeyCode)
    End Sub
    Private Sub ZoneTexteComfirmerMotdePasse_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteComfirmerMotdePasse.KeyUp
    End Sub
    ''' <summary>
    ''' Colours the header labels by mode: Yellow when modifying, GreenYellow when adding. It runs
    ''' only when the identification text changes, reading the title at that moment, so the title
    ''' must already be set when the identification is filled in.
    ''' </summary>
    Private Sub Etiquetteidentification_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Etiquetteidentification.TextChanged
        Dim position_chaine_caractaire As Integer

        ' InStr returns the 1-based position of "Modifier" in the title, or 0 when the word is
        ' absent.
        position_chaine_caractaire = InStr(EtiquetteFenetre.Text, "Modifier")
        ' si la position_chaine_caractaire est superieure a zero
        ' sa veux dire que le titre contient le mot Modifier
        If position_chaine_caractaire > 0 Then
            Etiquetteidentification.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            Etiquetteidentification.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    ''' <summary>
    ''' Checks run from the last field back to the first, and each failure overwrites
    ''' message_resultat, so the message kept belongs to the earliest failing field. Example: if Nom
    ''' and the confirmation both fail, the confirmation sets the message first, then Nom replaces
    ''' it, and focus goes to Nom.
    ''' </summary>
    Private Sub BoutonEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.Click
        ' declaration des variable pour le test
        Dim champ_valides As Boolean
        Dim message_resultat As String = ""
        ' These five strings are both the message shown to the user and the keys matched at the
        ' focus Select Case below.
        Dim champ_identification_utilisateur As String = "Identificateur utiliateur Auto. calcluer par le system"
        Dim champ_nom_utilisateur As String = "Taper le nom de l'utilisateur"
        Dim champ_prenom_utilisateur As String = "Taper le prenom de l'utilisateur"
        Dim champ_motdepasse_utilisateur As String = "Taper le mot de passe"
        Dim champ_comfimation_motdepasse_utilisateur As String = "confirmation le mot de passe"

        ' toutes les variables aui correspondes au champe de type BOOLEAM
        Dim champ_valide_identification_utilisateur As Boolean
        Dim champ_valide_nom_utilisateur As Boolean
        Dim champ_valide_prenom_utilisateur As Boolean
        Dim champ_valide_motdepasse_utilisateur As Boolean
        Dim champ_valide_comfimation_motdepasse_utilisateur As Boolean

        ' variable pour le tableau des utilisateurs
        Dim TblUtilisateur As Operations_Sur_Tableau_Utilisateurs.Utilisateur

        ' test du champe comfirmation le mot de passe
        Select Case Texte_Texte(ZoneTexteComfirmerMotdePasse.Text(), 50) And (ZoneTexteComfirmerMotdePasse.Text() = ZoneTexteMotdePasse.Text())
            Case False
                champ_valide_comfimation_motdepasse_utilisateur = False
                message_resultat = champ_comfimation_motdepasse_utilisateur
            Case True
                champ_valide_comfimation_motdepasse_utilisateur = True
        End Select

        ' test du champe Mot de passe
        Select Case Texte_Texte(ZoneTexteMotdePasse.Text(), 50)
            Case False
                champ_valide_motdepasse_utilisateur = False
                message_resultat = champ_motdepasse_utilisateur
            Case True
                champ_valide_motdepasse_utilisateur = True
        End Select

        ' test du champe prenom
        Select Case Texte_Texte(ZoneTextePrenom.Text(), 50)
            Case False
                champ_valide_prenom_utilisateur = False
                message_resultat = champ_prenom_utilisateur
            Case True
                champ_valide_prenom_utilisateur = True
        End Select

        ' test du champe nom
        Select Case Texte_Texte(ZoneTexteNom.Text(), 50)
            Case False
                champ_valide_nom_utilisateur = False
                message_resultat = champ_nom_utilisateur
            Case True
                champ_valide_nom_utilisateur = True
        End Select

        ' test du champe identiffication
        Select Case Texte_Texte(Etiquetteidentification.Text(), 10)
            Case False
                champ_valide_identification_utilisateur = False
                message_resultat = champ_identification_utilisateur
            Case True
                champ_valide_identification_utilisateur = True
        End Select

        ' re-grouper les resultats pour vour si tout les champs sont remplis
        champ_valides = champ_valide_identification_utilisateur And _
                        champ_valide_nom_utilisateur And _
                        champ_valide_prenom_utilisateur And _
                        champ_valide_motdepasse_utilisateur And _
                        champ_valide_comfimation_motdepasse_utilisateur

        If champ_valides = False Then
            ' Focus goes to the box matching the kept message, so the user lands on the field that
            ' failed.
            Select Case message_resultat
                Case champ_comfimation_motdepasse_utilisateur
                    ZoneTexteComfirmerMotdePasse.Focus()
                Case champ_motdepasse_utilisateur
                    ZoneTexteMotdePasse.Focus()
                Case champ_prenom_utilisateur
                    ZoneTextePrenom.Focus()
                Case champ_nom_utilisateur
                    ZoneTexteNom.Focus()
                ' No box receives focus for the identification case because it is a label; only
                ' the message is shown.
                Case champ_identification_utilisateur
            End Select
            ' The message shown is the field's hint text, for example "Taper le nom de
            ' l'utilisateur" when Nom failed.
            MsgBox(message_resultat)
        Else
            ' remplire l'utilisateur
            TblUtilisateur.MotdePasse = ZoneTexteMotdePasse.Text()
            TblUtilisateur.Prenom = ZoneTextePrenom.Text()
            TblUtilisateur.Nom = ZoneTexteNom.Text()
            ' The identification is read from the label as it stands; nothing here computes it.
            TblUtilisateur.Identification = Etiquetteidentification.Text()
            ' verifier si le Mode est Modifier ou Ajouter
            If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
                ' Modifier un utilisateur
                Modifier_Un_Utilisateur(TblUtilisateur)
                ' The window closes only after the save call returns.
                Me.Close()
            Else
                ' Ajouter un utilisateur
                Ajouter_Un_Utilisateur(TblUtilisateur)
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Closes without saving; nothing entered is copied.
    ''' </summary>
    Private Sub BoutonAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click
        Me.Close()
    End Sub
    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Disposing on FormClosed releases the form however it was closed, by Annuler, by
        ' Enregistrer or by the window's own close button; a disposed instance cannot be shown
        ' again, so each use needs a new one.
        Me.Dispose()
    End Sub
End Class
