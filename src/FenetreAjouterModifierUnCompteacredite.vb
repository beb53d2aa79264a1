''' <summary>
''' Dialog that collects a type, a codification, an account title and a shown identifier, then adds
''' a new Compteacredite record or modifies an existing one. The mode is read from the text of
''' EtiquetteFenetre: if it contains "Modifier", the window is coloured yellow and saving modifies;
''' otherwise it is coloured green-yellow and saving adds. Each input field shows its hint in
''' EtiquetteExplication while it has focus and clears it when focus leaves. Each field's KeyDown
''' hands the key to a shared cursor helper together with its neighbouring controls, in the order
''' Type, Codification, Compte, then the save button. Saving checks all four values and either
''' focuses the field at fault or stores the record and closes the window.
''' </summary>
Public Class FenetreAjouterModifierUnCompteacredite

    ' la procedure ListeZoneTexteType_GotFocus permet de remplir en decomposer en affichant comme suit
    'le nom de la zone text
    'l'explication a l'utiliser
    Private Sub ListeZoneTexteType_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListeZoneTexteType.GotFocus
        ' The hint passed here is the same text the save routine reports when the type is
        ' rejected, so both should be changed together.
        Affichage_Avec_Curseur(ListeZoneTexteType, EtiquetteListeZoneTexteType, _
                              "selectionner le type compe (CPP. Order extrene. Ordre interne)", EtiquetteExplication)
    End Sub
    ''' <summary>
    ''' The label and EtiquetteExplication are handed back to the helper so the display set up on
    ''' GotFocus is undone.
    ''' </summary>
    Private Sub ListeZoneTexteType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListeZoneTexteType.LostFocus
        Affichage_Sons_Curseur(ListeZoneTexteType, EtiquetteListeZoneTexteType, EtiquetteExplication)
    End Sub
    Private Sub ListeZoneTexteType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteType.KeyDown
        ' Type is the first field, so it receives the form itself instead of a preceding control,
        ' plus Codification as the next field.
        Deplacer_Curseur_Fermer_Fenetre(Me, ZoneTexteCodification, e.KeyCode)
    End Sub
    Private Sub ListeZoneTexteType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteType.KeyPress
        ' Character code 8 is Backspace and is let through unchanged so the user can still erase
        ' text.
        If Asc(e.KeyChar) = 8 Then Exit Sub
        ' Assigning e.KeyChar replaces the typed character before the control receives it, so the
        ' text holds whatever Majuscule_Caractaire returns.
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    Private Sub ListeZoneTexteType_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteType.KeyUp

    End Sub

    ' la procedure ZoneTexteCodification_GotFocus permet de remplir en decomposer en affichant comme suit
    'le nom de la zone text
    'l'explication a l'utiliser
    Private Sub ZoneTexteCodification_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteCodification.GotFocus
        Affichage_Avec_Curseur(ZoneTexteCodification, EtiquetteZoneTexteCodification, _
                              "taper la codification compte a credite", EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteCodification_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteCodification.LostFocus
        Affichage_Sons_Curseur(ZoneTexteCodification, EtiquetteZoneTexteCodification, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteCodification_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteCodification.KeyDown
        ' Codification sits between Type and Compte in the key navigation chain.
        Deplacer_Curseur(ListeZoneTexteType, ZoneTexteCompte, e.KeyCode)
    End Sub
    Private Sub ZoneTexteCodification_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteCodification.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub
    Private Sub ZoneTexteCodification_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteCodification.KeyUp

    End Sub

    ' la procedure ZoneTexteCompte_GotFocus permet de remplir en decomposer en affichant comme suit
    'le nom de la zone text
    'l'explication a l'utiliser
    Private Sub ZoneTexteCompte_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteCompte.GotFocus
        Affichage_Avec_Curseur(ZoneTexteCompte, EtiquetteZoneTexteCompte, _
                               "taper l'intitulé du compte", EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteCompte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteCompte.LostFocus
        Affichage_Sons_Curseur(ZoneTexteCompte, EtiquetteZoneTexteCompte, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteCompte_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteCompte.KeyDown
        ' Compte is the last text field, so its following control is the save button.
        Deplacer_Curseur(ZoneTexteCodification, BoutonEnregistrer, e.KeyCode)
    End Sub
    Private Sub ZoneTexteCompte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteCompte.KeyPress
        If Asc(e.KeyChar) = 8 Then Exit Sub
        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub

    ' la procedure BoutonEnregistrer_GotFocus permet d'afficher
    'l'explication a l'utiliser
    Private Sub BoutonEnregistrer_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.GotFocus
        ' A button has no caption label, so only the button and the hint target are passed.
        Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)
    End Sub
    Private Sub BoutonEnregistrer_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.LostFocus
        Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)
    End Sub
    Private Sub BoutonEnregistrer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BoutonEnregistrer.KeyDown
        ' From the save button only a way back to Compte is offered, through the Escape variant of
        ' the helper.
        Deplacer_Curseur_Echap(ZoneTexteCompte, e.KeyCode)
    End Sub

    Private Sub ZoneTexteCompte_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteCompte.KeyUp

    End Sub

    ''' <summary>
    ''' The colour depends on the window title, so the caller should set EtiquetteFenetre before the
    ''' identifier; this handler runs only when the identifier text changes.
    ''' </summary>
    Private Sub EtiquetteIdentification_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteIdentification.TextChanged
        ' InStr returns the 1-based position of "Modifier" or 0 when it is absent; the default
        ' binary comparison makes the match case-sensitive, so "modifier" selects add mode.
        Dim resultat As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If resultat > 0 Then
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
    ''' Validates the four values in the order Compte, Codification, Type, Identification, combines
    ''' them with And, and only then builds and saves the record.
    ''' </summary>
    Private Sub BoutonEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.Click
        Const ok As Boolean = True

        Dim drapeau_Codification As Boolean
        Dim drapeau_Compte As Boolean
        Dim drapeau_Type As Boolean
        Dim drapeau_Identification As Boolean

        Dim Contenu_Message As String = ""

        Dim Message_Compte As String

        Dim Message_Codification As String

        Dim Message_Type As String

        Dim Message_Identification As String

        Dim Drapeau_Validation_Zone_Text As Boolean

        Dim drapeau_validation_champ As Boolean
        Dim Drapeau_Index_Trouver As Boolean

        Dim Contenu_a_manipuler As Compteacredite

        ' les definitions suivantes permettre d'ajouter un compte a credite
        '---------------------------------------------------------------------
        ' definir  le message et la condition de la zone text compte
        Message_Compte = "taper l'intitulé du compte"
        ' Texte_Texte receives 50 for the title here and 10 for the codification and the
        ' identifier below; it alone decides acceptance.
        Drapeau_Validation_Zone_Text = Texte_Texte(ZoneTexteCompte.Text, 50)
        If Drapeau_Validation_Zone_Text = False Then
            drapeau_Compte = False
            Contenu_Message = Message_Compte
        Else
            If Drapeau_Validation_Zone_Text = ok Then drapeau_Compte = True
        End If
        '---------------------------------------------------------------------
        ' definir  le message et la condition de la zone ZoneTexteCodification
        Message_Codification = "taper la codification compte a credite"
        ' Contenu_Message is overwritten by each failing check, so the message of the last failing
        ' field wins: if Compte and Codification both fail, the codification message is the one
        ' shown.
        Drapeau_Validation_Zone_Text = Texte_Texte(ZoneTexteCodification.Text, 10)
        If Drapeau_Validation_Zone_Text = False Then
            drapeau_Codification = False
            Contenu_Message = Message_Codification
        Else
            If Drapeau_Validation_Zone_Text = ok Then drapeau_Codification = True
        End If
        '---------------------------------------------------------------------
        ' definir  le message et la condition de la zone Type
        Message_Type = "selectionner le type compe (CPP. Order extrene. Ordre interne)"
        ' Texte_Liste receives both the current text and the list control, so the check can
        ' compare the text against the list's own entries.
        Drapeau_Validation_Zone_Text = Texte_Liste(ListeZoneTexteType.Text, ListeZoneTexteType)
        If Drapeau_Validation_Zone_Text = False Then
            drapeau_Type = False
            Contenu_Message = Message_Type
        Else
            If Drapeau_Validation_Zone_Text = ok Then drapeau_Type = True
        End If
        '---------------------------------------------------------------------
        ' definir  le message et la condition de la zone Identification
        Message_Identification = "Identificateur Comptes a credites auto calculer par le system"
        ' The identifier comes from a label rather than an input field, so it can fail only if the
        ' caller filled the label with a value Texte_Liste rejects.
        Drapeau_Validation_Zone_Text = Texte_Texte(EtiquetteIdentification.Text, 10)
        If Drapeau_Validation_Zone_Text = False Then
            drapeau_Identification = False
            Contenu_Message = Message_Identification
        Else
            If Drapeau_Validation_Zone_Text = ok Then drapeau_Identification = True
        End If

        '---------------------------------------------------------------------
        ' si les 4 champs sont remplir avec succes la verification passe sinon ellle la bloque
        drapeau_validation_champ = drapeau_Identification And drapeau_Codification _
            And drapeau_Compte And drapeau_Type
        ' When any check fails, Contenu_Message always holds a message, because each failure
        ' writes to it.
        If drapeau_validation_champ = False Then
            ' The chosen message points back to the offending field; comparing strings works
            ' because each message variable is the exact text assigned on failure.
            Select Case Contenu_Message
                Case Message_Compte
                    ZoneTexteCompte.Focus()
                Case Message_Codification
                    ZoneTexteCodification.Focus()
                Case Message_Type
                    ListeZoneTexteType.Focus()
                ' An identifier failure falls here: the label cannot take focus, so only the
                ' message appears.
                Case Else
            End Select
            ' The message is shown after focusing, so the field is ready to edit once the box is
            ' dismissed.
            MsgBox(Contenu_Message)
        Else
            ' le systeme range les differentes valeurs de champs
            Contenu_a_manipuler.Compte = ZoneTexteCompte.Text
            ' The record copies the raw control texts; no trimming or conversion happens here.
            Contenu_a_manipuler.Codification = ZoneTexteCodification.Text
            Contenu_a_manipuler.Type = ListeZoneTexteType.Text
            Contenu_a_manipuler.Identification = EtiquetteIdentification.Text

            ' si le titre de la fenetre contient le text ajouter ou modifier le systeme affiche en consequence
            Drapeau_Index_Trouver = InStr(EtiquetteFenetre.Text, "Modifier") > 0
            ' The mode is tested the same way as in the identifier colour handler, so the title
            ' text decides both colour and action.
            If Drapeau_Index_Trouver = ok Then
                Modifier_Un_Compte_a_credite(Contenu_a_manipuler)
                Me.Close()
            Else
                ' The window closes right after either call, so nothing here reports whether the
                ' add or modify succeeded.
                Ajouter_Un_Compte_a_credite(Contenu_a_manipuler)
                Me.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Cancelling closes without saving anything.
    ''' </summary>
    Private Sub BoutonAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The instance is disposed once closed, so a caller must create a new form for each add or
    ''' modify.
    ''' </summary>
    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub


End Class
