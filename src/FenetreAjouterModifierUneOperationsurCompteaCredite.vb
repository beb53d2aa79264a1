Imports Modules_Substanse_Commune

''' <summary>
''' Window that adds or modifies one operation on a credited account. The caller sets the title and
''' fills the read-only labels (identifiers, mondat amounts, account details) before showing it. The
''' user only picks the account and types the amount. The mode is read from the title: any title
''' containing "Modifier" selects modification, including the designer default "Ajouter/Modifier".
''' </summary>
Public Class FenetreAjouterModifierUneOperationsurCompteaCredite


    '---------------------------------------------------------------------------------------------
    '------------------------------Gestion de la premiere liste zone texte------------------------
    '---------------------------------------------------------------------------------------------
    Private Sub ListeZoneTexteComptesaCredites_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListeZoneTexteComptesaCredites.GotFocus

        '--Affichage curseur
        Affichage_Avec_Curseur(Me.ListeZoneTexteComptesaCredites, Me.EtiquetteListeZoneTexteComptesaCredites, "selectionner le compte a credite", Me.EtiquetteExplication)

    End Sub

    Private Sub ListeZoneTexteComptesaCredites_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListeZoneTexteComptesaCredites.LostFocus

        '--Affichage sons curseur
        Affichage_Sons_Curseur(Me.ListeZoneTexteComptesaCredites, Me.EtiquetteListeZoneTexteComptesaCredites, Me.EtiquetteExplication)

    End Sub
    ''' <summary>
    ''' This is the only field that passes the form itself to the navigation helper. Its next target
    ''' is the amount box, passing over the identifier list, which the designer keeps invisible.
    ''' </summary>
    Private Sub ListeZoneTexteComptesaCredites_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteComptesaCredites.KeyDown

        ' ----appel en cetralisation modules de'placement curseur--
        Deplacer_Curseur_Fermer_Fenetre(Me, Me.ZoneTexteMontant, e.KeyCode)

    End Sub
    ''' <summary>
    ''' Code 8 is backspace. It is left untouched so the character conversion never alters a
    ''' deletion; every other key is replaced by what Majuscule_Caractaire returns.
    ''' </summary>
    Private Sub ListeZoneTexteComptesaCredites_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteComptesaCredites.KeyPress

        '-----------Laisser passer la touche retour arriere (8)
        If Asc(e.KeyChar) = 8 Then

        Else
            '----interdire le majuscule sur listezone texte
            e.KeyChar = Majuscule_Caractaire(e.KeyChar.ToString)
        End If
    End Sub
    Private Sub ListeZoneTexteComptesaCredites_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteComptesaCredites.KeyUp


    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    '-------------------------------------Gestion de La deuxieme liste zone texte ------------------------------------
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub ListeZoneTexteID_ComptesaCredites_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListeZoneTexteID_ComptesaCredites.GotFocus
        '--Affichage curseur
        Affichage_Avec_Curseur(Me.ListeZoneTexteID_ComptesaCredites, Me.EtiquetteListeZoneTexteID_ComptesaCredites, "selectionner le compte a credite", Me.EtiquetteExplication)

    End Sub
    Private Sub ListeZoneTexteID_ComptesaCredites_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListeZoneTexteID_ComptesaCredites.LostFocus

        '--Affichage sons curseur
        Affichage_Sons_Curseur(Me.ListeZoneTexteID_ComptesaCredites, Me.EtiquetteListeZoneTexteID_ComptesaCredites, Me.EtiquetteExplication)
    End Sub

    ''' <summary>
    ''' This list is invisible in the designer, so it only takes focus through code. Its neighbours
    ''' are the account list and the amount box.
    ''' </summary>
    Private Sub ListeZoneTexteID_ComptesaCredites_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteID_ComptesaCredites.KeyDown
        '-------------------------------------------------------------------------------------------------------------------
        ' ----appel en cetralisation modules de'placement curseur--
        Deplacer_Curseur(Me.ListeZoneTexteComptesaCredites, Me.ZoneTexteMontant, e.KeyCode)
    End Sub
    Private Sub ListeZoneTexteID_ComptesaCredites_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteID_ComptesaCredites.KeyPress
        '-----------Laisser passer la touche retour arriere (8)
        If Asc(e.KeyChar) = 8 Then

        Else
            '----interdire le majuscule sur listezone texte
            e.KeyChar = Majuscule_Caractaire(e.KeyChar.ToString)
        End If
    End Sub

    Private Sub ListeZoneTexteID_ComptesaCredites_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteID_ComptesaCredites.KeyUp

    End Sub


    '-------------------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------------------
    Private Sub ZoneTexteMontant_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteMontant.GotFocus
        '--Affichage curseur
        Affichage_Avec_Curseur(Me.ZoneTexteMontant, Me.EtiquetteZoneTexteMontant, "taper le montant", Me.EtiquetteExplication)

    End Sub
    Private Sub ZoneTexteMontant_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteMontant.LostFocus
        ' Affichage sons curseur
        Affichage_Sons_Curseur(Me.ZoneTexteMontant, Me.EtiquetteZoneTexteMontant, Me.EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteMontant_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontant.KeyDown
        ' The amount box steps back to the account list and forward to the save button. The
        ' save button steps back to the amount box in its own key handler.
        Deplacer_Curseur(Me.ListeZoneTexteComptesaCredites, Me.BoutonEnregistrer, e.KeyCode)
    End Sub
    ''' <summary>
    ''' Backspace passes untouched, and every other typed key is replaced by what Caractaire_Chifre
    ''' returns. Pasted text does not raise KeyPress, so the check at save time still has to judge
    ''' the content.
    ''' </summary>
    Private Sub ZoneTexteMontant_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteMontant.KeyPress
        '-----------Laisser passer la touche retour arriere (8)
        If Asc(e.KeyChar) = 8 Then

        Else
            '-------------------------------------------------------------------------------------------------------------------
            '------------------------------Interdire tous caractaire exeptera chifre ----
            e.KeyChar = Caractaire_Chifre(e.KeyChar.ToString)
        End If

    End Sub


    Private Sub BoutonEnregistrer_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.GotFocus


        '-------------------------------------------------------------------------
        '-----------------Gestion focus bouton----------------------------------------
        '-------------------------------------------------------------------------
        Affichage_Bouton_Avec_Curseur(Me.BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", Me.EtiquetteExplication)


    End Sub
    Private Sub BoutonEnregistrer_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.LostFocus

        '-------------------------------------------------------------------------
        '-----------------Gestion focus bouton----------------------------------------
        '-------------------------------------------------------------------------
        Affichage_Bouton_Sons_Curseur(Me.BoutonEnregistrer, Me.EtiquetteExplication)
    End Sub
    ''' <summary>
    ''' Only the key code goes to the helper, with the amount box as the place to return to.
    ''' </summary>
    Private Sub BoutonEnregistrer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BoutonEnregistrer.KeyDown
        '-------------------------------------------------------------------------
        '----Gestion focus sur les bouton puis annuler avec touche echap----------
        '-------------------------------------------------------------------------

        Deplacer_Curseur_Echap(Me.ZoneTexteMontant, e.KeyCode)

    End Sub
    Private Sub ZoneTexteMontant_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontant.KeyUp

    End Sub
    'Determination du mode a effectuer par rapport au titre de la fenetre renseigner avant l'utilisation de ce code'
    Private Sub EtiquetteIdentification_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteIdentification.TextChanged
        '-----------------Gestion entrer exitable si ce'est modiffication ou nous'tait l'entre'e aute's importation.
        Dim Info As Int32
        ' The colour is decided when this label's text changes, so the caller must set the title
        ' before filling the labels. A label filled first keeps the colour of the previous mode.
        ' InStr counts from 1 and returns 0 when "Modifier" is absent. Its comparison follows
        ' Option Compare, which is binary unless set otherwise, so "modifier" in lower case would
        ' not match.
        Info = InStr(Me.EtiquetteFenetre.Text, "Modifier")

        ' Yellow marks modification and GreenYellow marks addition. Every label handler below uses
        ' the same pair.
        If Info > 0 Then
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteIdentification.BackColor = Color.Yellow
            ' Every label handler recolours the explanation bar and the title, so the last label
            ' to change decides their colour.
            Me.EtiquetteExplication.BackColor = Color.Yellow
            Me.EtiquetteFenetre.BackColor = Color.Yellow

        Else
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteIdentification.BackColor = Color.GreenYellow
            Me.EtiquetteExplication.BackColor = Color.GreenYellow
            Me.EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    'Determination du mode a effectuer par rapport au titre de la fenetre renseigner avant l'utilisation de ce code'
    Private Sub EtiquetteID_Etablissement_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteID_Etablissement.TextChanged
        '-----------------Gestion entrer exitable si ce'est modiffication ou nous'tait l'entre'e aute's importation.
        Dim Info As Int32
        Info = InStr(Me.EtiquetteFenetre.Text, "Modifier")

        If Info > 0 Then
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteID_Etablissement.BackColor = Color.Yellow
            Me.EtiquetteExplication.BackColor = Color.Yellow
            Me.EtiquetteFenetre.BackColor = Color.Yellow

        Else
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteID_Etablissement.BackColor = Color.GreenYellow
            Me.EtiquetteExplication.BackColor = Color.GreenYellow
            Me.EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    'Determination du mode a effectuer par rapport au titre de la fenetre renseigner avant l'utilisation de ce code'
    Private Sub EtiquetteID_Mondat_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteID_Mondat.TextChanged
        '-----------------Gestion entrer exitable si ce'est modiffication ou nous'tait l'entre'e aute's importation.
        Dim Info As Int32
        Info = InStr(Me.EtiquetteFenetre.Text, "Modifier")

        If Info > 0 Then
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteID_Mondat.BackColor = Color.Yellow
            Me.EtiquetteExplication.BackColor = Color.Yellow
            Me.EtiquetteFenetre.BackColor = Color.Yellow

        Else
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteID_Mondat.BackColor = Color.GreenYellow
            Me.EtiquetteExplication.BackColor = Color.GreenYellow
            Me.EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    'Determination du mode a effectuer par rapport au titre de la fenetre renseigner avant l'utilisation de ce code'
    Private Sub EtiquetteMontantMondat_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteMontantMondat.TextChanged
        '-----------------Gestion entrer exitable si ce'est modiffication ou nous'tait l'entre'e aute's importation.
        Dim Info As Int32
        Info = InStr(Me.EtiquetteFenetre.Text, "Modifier")

        If Info > 0 Then
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteMontantMondat.BackColor = Color.Yellow
            Me.EtiquetteExplication.BackColor = Color.Yellow
            Me.EtiquetteFenetre.BackColor = Color.Yellow

        Else
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteMontantMondat.BackColor = Color.GreenYellow
            Me.EtiquetteExplication.BackColor = Color.GreenYellow
            Me.EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    'Determination du mode a effectuer par rapport au titre de la fenetre renseigner avant l'utilisation de ce code'
    Private Sub EtiquetteMontantSizer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteMontantSizer.TextChanged
        '-----------------Gestion entrer exitable si ce'est modiffication ou nous'tait l'entre'e aute's importation.
        Dim Info As Int32
        Info = InStr(Me.EtiquetteFenetre.Text, "Modifier")

        If Info > 0 Then
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteMontantSizer.BackColor = Color.Yellow
            Me.EtiquetteExplication.BackColor = Color.Yellow
            Me.EtiquetteFenetre.BackColor = Color.Yellow

        Else
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteMontantSizer.BackColor = Color.GreenYellow
            Me.EtiquetteExplication.BackColor = Color.GreenYellow
            Me.EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    'Determination du mode a effectuer par rapport au titre de la fenetre renseigner avant l'utilisation de ce code'
    Private Sub EtiquetteMontantReste_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteMontantReste.TextChanged
        '-----------------Gestion entrer exitable si ce'est modiffication ou nous'tait l'entre'e aute's importation.
        Dim Info As Int32
        Info = InStr(Me.EtiquetteFenetre.Text, "Modifier")

        If Info > 0 Then
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteMontantReste.BackColor = Color.Yellow
            Me.EtiquetteExplication.BackColor = Color.Yellow
            Me.EtiquetteFenetre.BackColor = Color.Yellow

        Else
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteMontantReste.BackColor = Color.GreenYellow
            Me.EtiquetteExplication.BackColor = Color.GreenYellow
            Me.EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    'Determination du mode a effectuer par rapport au titre de la fenetre renseigner avant l'utilisation de ce code'
    Private Sub EtiquetteID_CompteaCredite_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteID_CompteaCredite.TextChanged
        '-----------------Gestion entrer exitable si ce'est modiffication ou nous'tait l'entre'e aute's importation.
        Dim Info As Int32
        Info = InStr(Me.EtiquetteFenetre.Text, "Modifier")

        If Info > 0 Then
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteID_CompteaCredite.BackColor = Color.Yellow
            Me.EtiquetteExplication.BackColor = Color.Yellow
            Me.EtiquetteFenetre.BackColor = Color.Yellow

        Else
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteID_CompteaCredite.BackColor = Color.GreenYellow
            Me.EtiquetteExplication.BackColor = Color.GreenYellow
            Me.EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    'Determination du mode a effectuer par rapport au titre de la fenetre renseigner avant l'utilisation de ce code'
    Private Sub EtiquetteCompteaCredite_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteCompte.TextChanged
        '-----------------Gestion entrer exitable si ce'est modiffication ou nous'tait l'entre'e aute's importation.
        Dim Info As Int32
        Info = InStr(Me.EtiquetteFenetre.Text, "Modifier")

        If Info > 0 Then
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteCompte.BackColor = Color.Yellow
            Me.EtiquetteExplication.BackColor = Color.Yellow
            Me.EtiquetteFenetre.BackColor = Color.Yellow

        Else
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteCompte.BackColor = Color.GreenYellow
            Me.EtiquetteExplication.BackColor = Color.GreenYellow
            Me.EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    'Determination du mode a effectuer par rapport au titre de la fenetre renseigner avant l'utilisation de ce code'
    Private Sub EtiquetteCodification_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteCodification.TextChanged
        '-----------------Gestion entrer exitable si ce'est modiffication ou nous'tait l'entre'e aute's importation.
        Dim Info As Int32
        Info = InStr(Me.EtiquetteFenetre.Text, "Modifier")

        If Info > 0 Then
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteCodification.BackColor = Color.Yellow
            Me.EtiquetteExplication.BackColor = Color.Yellow
            Me.EtiquetteFenetre.BackColor = Color.Yellow

        Else
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteCodification.BackColor = Color.GreenYellow
            Me.EtiquetteExplication.BackColor = Color.GreenYellow
            Me.EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    'Determination du mode a effectuer par rapport au titre de la fenetre renseigner avant l'utilisation de ce code'
    Private Sub EtiquetteType_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteType.TextChanged
        '-----------------Gestion entrer exitable si ce'est modiffication ou nous'tait l'entre'e aute's importation.
        Dim Info As Int32
        Info = InStr(Me.EtiquetteFenetre.Text, "Modifier")

        If Info > 0 Then
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteType.BackColor = Color.Yellow
            Me.EtiquetteExplication.BackColor = Color.Yellow
            Me.EtiquetteFenetre.BackColor = Color.Yellow

        Else
            '------affectation de la couleur pour identiffier les operation efectuer
            Me.EtiquetteType.BackColor = Color.GreenYellow
            Me.EtiquetteExplication.BackColor = Color.GreenYellow
            Me.EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub


    'Renseignement des champs textes avec conttre`le de chacun des champs importer de la fenetre'
    Private Sub BoutonEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.Click

        '----Declaration des variables et controle de la saisie 'Label_vers_texte'
        Dim Controle_Verification_Final_Variable_Bouton_Valide, Controle_Montant_Compte_A_Credite, Controle_ID_Compte_A_Credite, Controle_Compte_A_Credite,
            Controle_Montant_mondat, Controle_Nature_Compte_A_Credite, Controle_Codification_Compte_Credite, Controle_Intitule_Compte_Credite,
            Controle_Id_Compte_a_Credit, Controle_Montant_Reste, Controle_Montant_Sizer, Controle_ID_Mondat, Controle_ID_Etablissement, Controle_Identification As Boolean

        Dim Message_Objet_Ou_Variable_Focus_Alerte, Message_Alerte As String
        ' Stays empty when every check passes; it is only shown on failure.
        Message_Alerte = ""
        Dim Message_Alerte_Montant_Compte_A_Credite, Message_Alerte_ID_Compte_A_Credite, Message_Alerte_Compte_A_Credite, Message_Alerte_Montant_mondat,
            Message_Alerte_Nature_Compte_A_Credite, Message_Alerte_Codification_Compte_Credite, Message_Alerte_Intitule_Compte_Credite, Message_Alerte_Id_Compte_a_Credit,
            Message_Alerte_Montant_Reste, Message_Alerte_Montant_Sizer, Message_Alerte_ID_Mondat, Message_Alerte_ID_Etablissement, Message_Alerte_Identification As String


        ' The message texts also act as keys for choosing which control gets focus after a
        ' failure, so changing a text changes the focus as well. This one matches the prompt shown
        ' when the amount box gets focus.
        Message_Alerte_Montant_Compte_A_Credite = "taper le montant"
        Dim Variable_Tempon_TEXTE_VERS_CHIFRE_Montant_Facture, Variable_Tempon_TEXTE_VERS_CHIFRE_Montant_Compte_A_Credite_Courant As Double


        ' Calcule du montant
        Variable_Tempon_TEXTE_VERS_CHIFRE_Montant_Facture = Val(Me.ZoneTexteMontant.Text)
        ' Val reads up to the first character it cannot parse, skips spaces and always takes a
        ' period as the decimal separator. For example, "1 500,50" gives 1500, and an empty box
        ' gives 0.
        Variable_Tempon_TEXTE_VERS_CHIFRE_Montant_Compte_A_Credite_Courant = Val(Me.ZoneTexteMontant.Text)


        '-----Determination de la valeur retourner par 'Texte_Vers_chifre'
        Dim Rapport_conversion As Modules_Substanse_Commune.ControleChifre
        ' Three later amount checks reuse Rapport_conversion, so each Select must come directly
        ' after its own call to Texte_Chifre.
        Rapport_conversion = Texte_Chifre(Me.ZoneTexteMontant.Text, Variable_Tempon_TEXTE_VERS_CHIFRE_Montant_Facture, Variable_Tempon_TEXTE_VERS_CHIFRE_Montant_Compte_A_Credite_Courant, True, True)

        ' Juste is Boolean, so the two cases cover every outcome.
        Select Case Rapport_conversion.Juste


            'cas 1: si la conditions est remplie ==> numero de valeurs est acquis'
            Case True
                'Valeur
                Controle_Montant_Compte_A_Credite = True

            ' Each failing check overwrites Message_Alerte, so only the last failing check in this
            ' sequence is reported. For example, with a bad amount and an empty operation
            ' identifier, the user sees the identifier message, not "taper le montant".
            Case False
                'ValeurS erroner
                Controle_Montant_Compte_A_Credite = False
                ' Assembler les messages d'alerte ensembles
                Message_Alerte = Message_Alerte_Montant_Compte_A_Credite


        End Select

        '------Fin du controle ----------

        '----Controle de la liste des identifiants des comptes
        Message_Alerte_ID_Compte_A_Credite = "selectionner le compte a credite"
        ' The identifier list is checked even though the user never sees it. It is filled by the
        ' synchronisation that runs when an account is selected.
        Select Case Texte_Liste(Me.ListeZoneTexteID_ComptesaCredites.Text, Me.ListeZoneTexteID_ComptesaCredites)

            'cas 1: si la conditions est remplie ==> numero de valeurs est acquis'
            Case True
                'Valeur
                Controle_ID_Compte_A_Credite = True

            ' This message has the same text as the account list message below; see the focus
            ' choice after the checks.
            Case False
                'ValeurS erroner
                Controle_ID_Compte_A_Credite = False
                ' Assembler les messages d'alerte ensembles
                Message_Alerte = Message_Alerte_ID_Compte_A_Credite

        End Select

        '----Controle de la liste des comptes
        Message_Alerte_Compte_A_Credite = "selectionner le compte a credite"
        Select Case Texte_Liste(Me.ListeZoneTexteComptesaCredites.Text, Me.ListeZoneTexteComptesaCredites)

            'cas 1: si la conditions est remplie ==> numero de valeurs est acquis'
            Case True
                'Valeur
                Controle_Compte_A_Credite = True

            Case False
                'ValeurS erroner
                Controle_Compte_A_Credite = False
                ' Assembler les messages d'alerte ensembles
                Message_Alerte = Message_Alerte_Compte_A_Credite

        End Select

        '----Controle du type de compte
        Message_Alerte_Nature_Compte_A_Credite = "selectionner le type compe (CPP. Order extrene. Ordre interne)"
        '-----Determination de la valeur retourner par 'Texte_Vers_chifre'
        Select Case Texte_Texte(Me.EtiquetteType.Text, 20)

            'cas 1: si la conditions est remplie ==> numero de valeurs est acquis'
            Case True
                'Valeur
                Controle_Nature_Compte_A_Credite = True

            Case False
                'ValeurS erroner
                Controle_Nature_Compte_A_Credite = False
                ' Assembler les messages d'alerte ensembles
                Message_Alerte = Message_Alerte_Nature_Compte_A_Credite


        End Select

        Message_Alerte_Codification_Compte_Credite = "taper la codification compte a credite"
        '-----Determination de la valeur retourner par 'Texte_Vers_chifre'
        Select Case Texte_Texte(Me.EtiquetteCodification.Text, 10)

            'cas 1: si la conditions est remplie ==> numero de valeurs est acquis'
            Case True
                'Valeur
                Controle_Codification_Compte_Credite = True

            Case False
                'ValeurS erroner
                Controle_Codification_Compte_Credite = False
                ' Assembler les messages d'alerte ensembles
                Message_Alerte = Message_Alerte_Codification_Compte_Credite


        End Select

        '----------Controle du nom compte
        Message_Alerte_Intitule_Compte_Credite = "taper l'intitulé du compte"
        '-----Determination de la valeur retourner par 'Texte_Vers_chifre'
        Select Case Texte_Texte(Me.EtiquetteCompte.Text, 50)

            'cas 1: si la conditions est remplie ==> numero de valeurs est acquis'
            Case True
                'Valeur
                Controle_Intitule_Compte_Credite = True

            Case False
                'ValeurS erroner
                Controle_Intitule_Compte_Credite = False
                ' Assembler les messages d'alerte ensembles
                Message_Alerte = Message_Alerte_Intitule_Compte_Credite


        End Select


        Message_Alerte_Id_Compte_a_Credit = "Identificateur compte a credit auto. importer"
        '-----Determination de la valeur retourner par 'Texte_Vers_chifre'
        Select Case Texte_Texte(Me.EtiquetteID_CompteaCredite.Text, 10)

            'cas 1: si la conditions est remplie ==> numero de valeurs est acquis'
            Case True
                'Valeur
                Controle_Id_Compte_a_Credit = True

            Case False
                'ValeurS erroner
                Controle_Id_Compte_a_Credit = False
                ' Assembler les messages d'alerte ensembles
                Message_Alerte = Message_Alerte_Id_Compte_a_Credit

        End Select

        ' --- Calcule du montants mondat restes
        Message_Alerte_Montant_Reste = "Montant mondat reste"
        Dim Variable_Tempon_TEXTE_VERS_CHIFRE_Montant_Reste_est_resrve As Double
        ' Both doubles start from the same Val result before Texte_Chifre receives them together
        ' with the label text.
        Variable_Tempon_TEXTE_VERS_CHIFRE_Montant_Reste_est_resrve = Val(Me.EtiquetteMontantReste.Text)


        Dim Variable_Tempon_TEXTE_VERS_CHIFRE_Montant_Reste As Double
        Variable_Tempon_TEXTE_VERS_CHIFRE_Montant_Reste = Val(Me.EtiquetteMontantReste.Text)

        '-----Determination de la valeur retourner par 'Texte_Vers_chifre'
        Rapport_conversion = Texte_Chifre(Me.EtiquetteMontantReste.Text, Variable_Tempon_TEXTE_VERS_CHIFRE_Montant_Reste_est_resrve, Variable_Tempon_TEXTE_VERS_CHIFRE_Montant_Reste, True, True)

        Select Case Rapport_conversion.Juste


            'cas 1: si la conditions est remplie ==> numero de valeurs est acquis'
            Case True
                'Valeur
                Controle_Montant_Reste = True

            Case False
                'ValeurS erroner
                Controle_Montant_Reste = False
                ' Assembler les messages d'alerte ensembles
                Message_Alerte = Message_Alerte_Montant_Reste

        End Select

        Message_Alerte_Montant_Sizer = "Montant mondat sizer"
        Dim Variable_Tempon_TEXTE_VERS_CHIFRE_Montant_Sizer_est_resrve As Double
        Variable_Tempon_TEXTE_VERS_CHIFRE_Montant_Sizer_est_resrve = Val(Me.EtiquetteMontantSizer.Text)


        Dim Variable_Tempon_TEXTE_VERS_CHIFRE_Montant_Sizer As Double
        Variable_Tempon_TEXTE_VERS_CHIFRE_Montant_Sizer = Val(Me.EtiquetteMontantSizer.Text)

        '-----Determination de la valeur retourner par 'Texte_Vers_chifre'
        Rapport_conversion = Texte_Chifre(Me.EtiquetteMontantSizer.Text, Variable_Tempon_TEXTE_VERS_CHIFRE_Montant_Sizer_est_resrve, Variable_Tempon_TEXTE_VERS_CHIFRE_Montant_Sizer, True, True)

        Select Case Rapport_conversion.Juste


            'cas 1: si la conditions est remplie ==> numero de valeurs est acquis'
            Case True
                'Valeur
                Controle_Montant_Sizer = True

            Case False
                'ValeurS erroner
                Controle_Montant_Sizer = False
                ' Assembler les messages d'alerte ensembles
                Message_Alerte = Message_Alerte_Montant_Sizer

        End Select

        Message_Alerte_Montant_mondat = "Montant mondat"
        Dim Variable_Tempon_TEXTE_VERS_CHIFRE_MONTANT_MONDAT_est_resrve As Double
        Variable_Tempon_TEXTE_VERS_CHIFRE_MONTANT_MONDAT_est_resrve = Val(Me.EtiquetteMontantMondat.Text)


        Dim Variable_Tempon_TEXTE_VERS_CHIFRE_MONTANT_MONDAT As Double
        Variable_Tempon_TEXTE_VERS_CHIFRE_MONTANT_MONDAT = Val(Me.EtiquetteMontantMondat.Text)

        '-----Determination de la valeur retourner par 'Texte_Vers_chifre'
        Rapport_conversion = Texte_Chifre(Me.EtiquetteMontantMondat.Text, Variable_Tempon_TEXTE_VERS_CHIFRE_MONTANT_MONDAT_est_resrve, Variable_Tempon_TEXTE_VERS_CHIFRE_MONTANT_MONDAT, True, True)

        Select Case Rapport_conversion.Juste


            'cas 1: si la conditions est remplie ==> numero de valeurs est acquis'
            Case True
                'Valeur
                Controle_Montant_mondat = True

            Case False
                'ValeurS erroner
                Controle_Montant_mondat = False
                ' Assembler les messages d'alerte ensembles
                Message_Alerte = Message_Alerte_Montant_mondat


        End Select

        Message_Alerte_ID_Mondat = "Identificateur Mondat auto. importer"
        '-----Determination de la valeur retourner par 'Texte_Vers_chifre'
        Select Case Texte_Texte(Me.EtiquetteID_Mondat.Text, 10)

            'cas 1: si la conditions est remplie ==> numero de valeurs est acquis'
            Case True
                'Valeur
                Controle_ID_Mondat = True

            Case False
                'ValeurS erroner
                Controle_ID_Mondat = False
                ' Assembler les messages d'alerte ensembles
                Message_Alerte = Message_Alerte_ID_Mondat

        End Select

        Message_Alerte_ID_Etablissement = "Identificateur etablissement auto. importer"
        '-----Determination de la valeur retourner par 'Texte_Vers_chifre'
        Select Case Texte_Texte(Me.EtiquetteID_Etablissement.Text, 10)

            'cas 1: si la conditions est remplie ==> numero de valeurs est acquis'
            Case True
                'Valeur
                Controle_ID_Etablissement = True

            Case False
                'ValeurS erroner
                Controle_ID_Etablissement = False
                ' Assembler les messages d'alerte ensembles
                Message_Alerte = Message_Alerte_ID_Etablissement

        End Select

        ' This is the last check in the sequence: when it fails, its message is the one shown,
        ' whatever failed earlier.
        Message_Alerte_Identification = "Identificateur operation auto calculer par le system"
        '-----Determination de la valeur retourner par 'Texte_Vers_chifre'
        Select Case Texte_Texte(Me.EtiquetteIdentification.Text, 10)

            'cas 1: si la conditions est remplie ==> numero de valeurs est acquis'
            Case True
                'Valeur
                Controle_Identification = True

            Case False
                'ValeurS erroner
                Controle_Identification = False
                ' Assembler les messages d'alerte ensembles
                Message_Alerte = Message_Alerte_Identification

        End Select

        '-----------Determination de la valeur de renvois des controles ensmble renseigner par 'Texte_Vers_chifre'
        ' 'Si une seule variable est a false au retoir de la fenetre alors la verriable vaux false
        Controle_Verification_Final_Variable_Bouton_Valide = Controle_Identification And Controle_ID_Etablissement And Controle_ID_Mondat And Controle_Montant_mondat And Controle_Montant_Sizer And Controle_Montant_Reste And
            Controle_Id_Compte_a_Credit And Controle_Intitule_Compte_Credite And Controle_Codification_Compte_Credite And Controle_Nature_Compte_A_Credite And Controle_Compte_A_Credite And Controle_ID_Compte_A_Credite And Controle_Montant_Compte_A_Credite

        '--Ajout1 bouton valide
        'Selon le montant renvoyer face a la'condition
        '---Message a afficher si la variable boutonvalide=false.'qui sont justifert par l'operateur
        'Si la verriable est non-egale viai
        Select Case Controle_Verification_Final_Variable_Bouton_Valide = True

            'cas 1: si la conditions est remplie ==> numero de valeurs est acquis'
            Case False
                'Alenion resultat du montant saisie doi`tre valide

                ' message boite de dialogue
                Message_Objet_Ou_Variable_Focus_Alerte = Message_Alerte
                ' Select Case takes the first matching Case. The two list checks share the text
                ' "selectionner le compte a credite", so a failure of either lands on the
                ' identifier list case. Messages with no Case here move no focus, and only the
                ' message box appears.
                Select Case Message_Objet_Ou_Variable_Focus_Alerte


                    Case Message_Alerte_Montant_Compte_A_Credite

                        Me.ZoneTexteMontant.Focus()

                    Case Message_Alerte_ID_Compte_A_Credite
                        Me.ListeZoneTexteComptesaCredites.Focus()

                    Case Message_Alerte_Compte_A_Credite
                        Me.ListeZoneTexteComptesaCredites.Focus()

                End Select

                ' J'affiche le message derreur
                MsgBox(Message_Alerte)

            ' Reached only when all thirteen checks passed. The And chain above evaluates every
            ' operand; it does not stop at the first False.
            Case Else

                '---- declarer l'objet modules

                Dim L_abjet_OperationsurCompteaCredite As Operations_Sur_Tableau_Operations_sur_Comptes_a_Credites.OperationsurCompteaCredite
                '---- Remplissage de l'objet modules avec ces variable textbox.

                'Variable 
                L_abjet_OperationsurCompteaCredite.Montant = Me.ZoneTexteMontant.Text

                ' Together with Montant above, only these five values go into the record. Montant
                ' is stored as the raw box text, not as the value read by Val. The type,
                ' codification, account name and the three mondat amounts gate the save, but this
                ' form does not store them.
                L_abjet_OperationsurCompteaCredite.ID_CompteaCredite = Me.EtiquetteID_CompteaCredite.Text

                L_abjet_OperationsurCompteaCredite.ID_Mondat = Me.EtiquetteID_Mondat.Text

                L_abjet_OperationsurCompteaCredite.ID_Etablissement = Me.EtiquetteID_Etablissement.Text

                L_abjet_OperationsurCompteaCredite.Identification = Me.EtiquetteIdentification.Text


                '------Gestion entrer exitable si ce'est modiffication'ou nous'tait l'entre'e aute's importation.
                If InStr(Me.EtiquetteFenetre.Text, "Modifier") > 0 Then

                    ' The mode test repeats the title check used for colouring, so the colours and
                    ' the write performed always follow the same title.
                    Operations_Sur_Tableau_Operations_sur_Comptes_a_Credites.Modifier_Une_Operation_sur_Compte_a_Credite(L_abjet_OperationsurCompteaCredite)

                    ' Dispose : supprime la fenetre de ma tache
                    Close()
                Else

                    Operations_Sur_Tableau_Operations_sur_Comptes_a_Credites.Ajouter_Une_Operation_sur_Compte_a_Credite(L_abjet_OperationsurCompteaCredite)

                    ' Dispose closes the window after the write. A failed check ends in the branch
                    ' above without closing, which leaves the typed values in place.
                    Close()

                End If

        End Select

        'Fin du clique sur le bouton enregistrer
    End Sub

    'Annuler la double demande lors du renseingnement d'une fenetre
    Private Sub BoutonAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click
        ' Nothing is written. Disposing discards every value the caller placed in the labels.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Despite the method name, this handles this form's own FormClosed, so closing through the
    ''' window frame also disposes it.
    ''' </summary>
    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Dispose()

    End Sub

#Region "Dependance automatique"
    'Creation de la fonction 3 liste des comptes a credite appartenant a un seul ID_Mondat

    'Dependance automatique

    Private Sub ListeZoneTexteComptesaCredites_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListeZoneTexteComptesaCredites.SelectedIndexChanged
        '--Affichaget du type et code compte coreespondant au compte
        '---- Synchronisation de deux liste zone texte
        Operations_Sur_Tableau_Comptes_a_credites.Synchroniser_Listes_Zone_de_Texte_Comptes_a_credites(Me.ListeZoneTexteID_ComptesaCredites, Me.ListeZoneTexteComptesaCredites, Me.EtiquetteID_CompteaCredite, Me.EtiquetteCompte)

        '--- Importation automatique des information concernatnt un compte dans 'loperation
        Operations_Sur_Tableau_Comptes_a_credites.Selection_Un_Compte_a_credite(Me.EtiquetteID_CompteaCredite.Text, Me)

    End Sub


#End Region


    Private Sub BoutonModifierCompte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonModifierCompte.Click
        ' The title is set before the load call, since the load fills that same form.
        FenetreAjouterModifierUnCompteacredite.EtiquetteFenetre.Text = "Modifier un compte a credite"

        ' The account used is the one in the invisible identifier label. When the load returns
        ' False, nothing opens.
        If Not Operations_Sur_Tableau_Comptes_a_credites.Charger_Un_Compte_a_credite_A_Modifier(Me.EtiquetteID_CompteaCredite.Text, FenetreAjouterModifierUnCompteacredite) Then

            Exit Sub
        Else

            ' The dialog is modal: this window waits until the account form closes.
            FenetreAjouterModifierUnCompteacredite.ShowDialog()

        End If

    End Sub

    Private Sub BoutonAjouterUnCompte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAjouterUnCompte.Click
        FenetreAjouterModifierUnCompteacredite.EtiquetteFenetre.Text = "Ajouter un compte a credite"

        ' Here the dialog opens only when the load returns False, the reverse of the modify
        ' button. A literal identifier is passed in place of a selected account.
        If Not Operations_Sur_Tableau_Comptes_a_credites.Charger_Un_Compte_a_credite_A_Modifier("xcxcx", FenetreAjouterModifierUnCompteacredite) Then
            FenetreAjouterModifierUnCompteacredite.ShowDialog()

        Else

        End If
    End Sub

    Private Sub FenetreAjouterModifierUneOperationsurCompteaCredite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '--Creation du filte d'importation du tableau des comptes compatable dans La deuxieme liste zone texte
        Dim Char_ID_Comptesa_a_Credite As String = "Select * From Comptes_a_credites"
        ' Both lists are filled from every row of Comptes_a_credites. This must happen before the
        ' user picks, since picking an account drives the identifier list and the account labels.
        Operations_Sur_Tableau_Comptes_a_credites.Filtere_TABLEAU_Comptes_a_credites_Sur_Liste_Zone_Texte(Me.ListeZoneTexteID_ComptesaCredites, Me.ListeZoneTexteComptesaCredites, Char_ID_Comptesa_a_Credite)
    End Sub

End Class
