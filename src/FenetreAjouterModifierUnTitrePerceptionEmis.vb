''' <summary>
''' Dialog for adding or editing one titre de perception emis: the user picks a revenue chapter from
''' two synchronised lists, then types a title, number, date and amount, while display labels hold
''' the identifier, chapter, minister and establishment details. On load, and whenever the user
''' types in the chapter list, the lists are refilled with the chapters for the minister in
''' EtiquetteID_Minister. Focus and key handlers chain the inputs in a fixed order from the chapter
''' list to the save button, put a hint into EtiquetteExplication and filter each typed character by
''' field type. Whether EtiquetteFenetre.Text contains "Modifier" decides the mode: it sets the
''' colour of the labels and chooses which save routine BoutonEnregistrer_Click calls. That handler
''' checks all seventeen values, reports the last failure, or builds the record, saves it and
''' closes; every close disposes the form.
''' </summary>
Public Class FenetreAjouterModifierUnTitrePerceptionEmis


    ''' <summary>
    ''' Every GotFocus handler here passes four things to Affichage_Avec_Curseur: the control, its
    ''' caption label, the hint text for that field and the shared EtiquetteExplication label. The
    ''' hint strings are the same as the validation messages used for these fields in
    ''' BoutonEnregistrer_Click.
    ''' </summary>
    Private Sub ListeZoneTexteChapitresRecettes_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteChapitresRecettes.GotFocus

        Affichage_Avec_Curseur(ListeZoneTexteChapitresRecettes, EtiquetteListeZoneTexteChapitresRecettes, "selectionner le chapitre recette", EtiquetteExplication)

    End Sub


    ''' <summary>
    ''' Counterpart of the GotFocus handler above. It passes the same control and caption label,
    ''' without a hint, to Affichage_Sons_Curseur, so a change to one of the pair should be mirrored
    ''' in the other.
    ''' </summary>
    Private Sub ListeZoneTexteChapitresRecettes_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteChapitresRecettes.LostFocus

        Affichage_Sons_Curseur(ListeZoneTexteChapitresRecettes, EtiquetteListeZoneTexteChapitresRecettes, EtiquetteExplication)

    End Sub


    ''' <summary>
    ''' This list is the first step of the entry chain. Where the other fields pass a previous
    ''' control, it passes the form itself to Deplacer_Curseur_Fermer_Fenetre, with
    ''' ZoneTexteTitrePerceptionEmis as the next control.
    ''' </summary>
    Private Sub ListeZoneTexteChapitresRecettes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteChapitresRecettes.KeyDown

        Deplacer_Curseur_Fermer_Fenetre(Me, ZoneTexteTitrePerceptionEmis, e.KeyCode)

    End Sub


    Private Sub ListeZoneTexteChapitresRecettes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteChapitresRecettes.KeyPress

        ' Character code 8 is Backspace and is left unchanged so that deletion still works. Every
        ' other character is replaced by the value Majuscule_Caractaire returns for it.
        If Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = Majuscule_Caractaire(e.KeyChar)
        End If

    End Sub


    Private Sub ListeZoneTexteChapitresRecettes_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteChapitresRecettes.KeyUp

    End Sub


    ''' <summary>
    ''' The identifier list has the same focus wiring as the name list, with its own caption label
    ''' and a hint that asks for the identifier.
    ''' </summary>
    Private Sub ListeZoneTexteID_ChapitresRecettes_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteID_ChapitresRecettes.GotFocus

        Affichage_Avec_Curseur(ListeZoneTexteID_ChapitresRecettes, EtiquetteListeZoneTexteID_ChapitresRecettes, "selectionner l'identificateur chapitre recette", EtiquetteExplication)

    End Sub


    Private Sub ListeZoneTexteID_ChapitresRecettes_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteID_ChapitresRecettes.LostFocus

        Affichage_Sons_Curseur(ListeZoneTexteID_ChapitresRecettes, EtiquetteListeZoneTexteID_ChapitresRecettes, EtiquetteExplication)

    End Sub


    Private Sub ListeZoneTexteID_ChapitresRecettes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteID_ChapitresRecettes.KeyDown

        ' The identifier list uses the same neighbours as the name list:
        ' ListeZoneTexteChapitresRecettes before it and the title box after it. Both lists
        ' therefore sit at the same step of the chain.
        Deplacer_Curseur(ListeZoneTexteChapitresRecettes, ZoneTexteTitrePerceptionEmis, e.KeyCode)

    End Sub


    Private Sub ListeZoneTexteID_ChapitresRecettes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteID_ChapitresRecettes.KeyPress

        ' As in the other text handlers, Backspace passes unchanged and every other typed
        ' character goes through the upper-casing filter.
        If Asc(e.KeyChar) = 8 Then
        Else
            e.KeyChar = Majuscule_Caractaire(e.KeyChar)
        End If

    End Sub


    Private Sub ListeZoneTexteID_ChapitresRecettes_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteID_ChapitresRecettes.KeyUp

    End Sub


    ''' <summary>
    ''' The title box is the first free-text input. Its hint matches
    ''' MessageBoxPourTitrePerceptionEmis, so the user sees the same wording on focus and on a
    ''' failed save.
    ''' </summary>
    Private Sub ZoneTexteTitrePerceptionEmis_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteTitrePerceptionEmis.GotFocus

        Affichage_Avec_Curseur(ZoneTexteTitrePerceptionEmis, EtiquetteZoneTexteTitrePerceptionEmis, "taper le titre de perception emis", EtiquetteExplication)

    End Sub


    Private Sub ZoneTexteTitrePerceptionEmis_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteTitrePerceptionEmis.LostFocus

        Affichage_Sons_Curseur(ZoneTexteTitrePerceptionEmis, EtiquetteZoneTexteTitrePerceptionEmis, EtiquetteExplication)

    End Sub


    Private Sub ZoneTexteTitrePerceptionEmis_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteTitrePerceptionEmis.KeyDown

        ' Step of the chain: before it comes the chapter name list and after it comes
        ' ZoneTexteNumero. The full order is chapter list, title, number, date, amount, save
        ' button.
        Deplacer_Curseur(ListeZoneTexteChapitresRecettes, ZoneTexteNumero, e.KeyCode)

    End Sub


    Private Sub ZoneTexteTitrePerceptionEmis_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteTitrePerceptionEmis.KeyPress

        If Asc(e.KeyChar) = 8 Then
        Else
            ' The title text is upper-cased character by character as it is typed, so the stored
            ' title holds whatever Majuscule_Caractaire produced.
            e.KeyChar = Majuscule_Caractaire(e.KeyChar)
        End If

    End Sub


    Private Sub ZoneTexteTitrePerceptionEmis_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteTitrePerceptionEmis.KeyUp

    End Sub


    ''' <summary>
    ''' The number field follows the title in the chain and has its own caption label,
    ''' EtiquetteZoneTexteNumero.
    ''' </summary>
    Private Sub ZoneTexteNumero_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteNumero.GotFocus

        Affichage_Avec_Curseur(ZoneTexteNumero, EtiquetteZoneTexteNumero, "Taper le numero du titre", EtiquetteExplication)

    End Sub


    Private Sub ZoneTexteNumero_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteNumero.LostFocus

        Affichage_Sons_Curseur(ZoneTexteNumero, EtiquetteZoneTexteNumero, EtiquetteExplication)

    End Sub


    Private Sub ZoneTexteNumero_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteNumero.KeyDown

        ' Step of the chain: the title box comes before it and ZoneTexteDateTitre comes after it.
        Deplacer_Curseur(ZoneTexteTitrePerceptionEmis, ZoneTexteDateTitre, e.KeyCode)

    End Sub


    Private Sub ZoneTexteNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteNumero.KeyPress

        If Asc(e.KeyChar) = 8 Then
        Else
            ' Here the digits go through Caractaire_Numero instead of the upper-casing filter, and
            ' Texte_Numero checks the text again on save before CInt converts it.
            e.KeyChar = Caractaire_Numero(e.KeyChar)
        End If

    End Sub


    Private Sub ZoneTexteNumero_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteNumero.KeyUp

    End Sub


    Private Sub ZoneTexteDateTitre_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteDateTitre.GotFocus

        Affichage_Avec_Curseur(ZoneTexteDateTitre, EtiquetteZoneTexteDateTitre, "taper la date du titre", EtiquetteExplication)

    End Sub


    Private Sub ZoneTexteDateTitre_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteDateTitre.LostFocus

        Affichage_Sons_Curseur(ZoneTexteDateTitre, EtiquetteZoneTexteDateTitre, EtiquetteExplication)

    End Sub


    Private Sub ZoneTexteDateTitre_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteDateTitre.KeyDown

        ' Step of the chain: the number box comes before it and the amount box comes after it.
        Deplacer_Curseur(ZoneTexteNumero, ZoneTexteMontant, e.KeyCode)

    End Sub


    Private Sub ZoneTexteDateTitre_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteDateTitre.KeyPress

        If Asc(e.KeyChar) = 8 Then
        Else
            ' Typed date characters go through Caractaire_Date. The full text is checked on save
            ' against a window of 90 days either side of today.
            e.KeyChar = Caractaire_Date(e.KeyChar)
        End If

    End Sub


    Private Sub ZoneTexteDateTitre_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteDateTitre.KeyUp

    End Sub


    Private Sub ZoneTexteMontant_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteMontant.GotFocus

        ' The hint for the amount is the same string as MessageBoxPourMontant, which the save
        ' routine uses to return focus here.
        Affichage_Avec_Curseur(ZoneTexteMontant, EtiquetteZoneTexteMontant, "Taper le montant du TP", EtiquetteExplication)

    End Sub


    Private Sub ZoneTexteMontant_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteMontant.LostFocus

        Affichage_Sons_Curseur(ZoneTexteMontant, EtiquetteZoneTexteMontant, EtiquetteExplication)

    End Sub


    Private Sub ZoneTexteMontant_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontant.KeyDown

        ' The amount box is the last input, so the save button is its next control and pressing
        ' the move key from here reaches BoutonEnregistrer.
        Deplacer_Curseur(ZoneTexteDateTitre, BoutonEnregistrer, e.KeyCode)

    End Sub


    Private Sub ZoneTexteMontant_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteMontant.KeyPress

        If Asc(e.KeyChar) = 8 Then
        Else
            ' Amount characters go through Caractaire_Chifre. On save, Val and CDbl both read this
            ' text, so the filter decides what those conversions see.
            e.KeyChar = Caractaire_Chifre(e.KeyChar)
        End If

    End Sub


    Private Sub BoutonEnregistrer_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.GotFocus

        ' Buttons use the Affichage_Bouton_ variants, which take only the button, the hint and
        ' EtiquetteExplication, with no caption label.
        Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)

    End Sub


    Private Sub BoutonEnregistrer_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.LostFocus

        Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)

    End Sub


    Private Sub BoutonEnregistrer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BoutonEnregistrer.KeyDown

        ' The save button has no next control. Deplacer_Curseur_Echap receives only
        ' ZoneTexteMontant, the step before it, and the key code.
        Deplacer_Curseur_Echap(ZoneTexteMontant, e.KeyCode)

    End Sub



    Private Sub ZoneTexteMontant_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontant.KeyUp

    End Sub


    ''' <summary>
    ''' Each TextChanged handler on a display label recolours that label, EtiquetteExplication and
    ''' EtiquetteFenetre according to the current mode. The mode is read again on every change, so a
    ''' label filled before the window title is set gets the colour of the mode in force at that
    ''' moment.
    ''' </summary>
    Private Sub EtiquetteIdentification_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteIdentification.TextChanged

        ' InStr is 1-based and returns 0 when the text is absent. A window title that begins with
        ' "Modifier" gives 1, and any title without the word gives 0, which means add mode.
        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If Position > 0 Then
            ' In modify mode the three controls turn Yellow, and in add mode they turn
            ' GreenYellow. The same "Modifier" test in BoutonEnregistrer_Click picks the save
            ' routine, so the colour matches what the button will do.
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
    ''' The same mode-based recolouring, applied to the chapter identifier label, which the chapter
    ''' list synchronisation receives and which Button2 reads.
    ''' </summary>
    Private Sub EtiquetteID_ChapitreRecette_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteID_ChapitreRecette.TextChanged

        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If Position > 0 Then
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
    ''' The same mode-based recolouring for the minister identifier label. The Load handler and the
    ''' chapter filter query also read this label's text.
    ''' </summary>
    Private Sub EtiquetteID_Minister_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteID_Minister.TextChanged

        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If Position > 0 Then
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
    ''' The same mode-based recolouring for the minister name label.
    ''' </summary>
    Private Sub EtiquetteMinister_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteMinister.TextChanged

        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If Position > 0 Then
            EtiquetteMinister.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteMinister.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub


    ''' <summary>
    ''' The same mode-based recolouring for the establishment identifier label, whose text the save
    ''' copies into ID_Etablissement.
    ''' </summary>
    Private Sub EtiquetteID_Etablissement_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteID_Etablissement.TextChanged

        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If Position > 0 Then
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
    ''' The same mode-based recolouring for the establishment code label.
    ''' </summary>
    Private Sub EtiquetteCodificationEtablissement_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteCodificationEtablissement.TextChanged

        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If Position > 0 Then
            EtiquetteCodificationEtablissement.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteCodificationEtablissement.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub


    ''' <summary>
    ''' The same mode-based recolouring for the establishment name label.
    ''' </summary>
    Private Sub EtiquetteEtablissement_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteEtablissement.TextChanged

        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If Position > 0 Then
            EtiquetteEtablissement.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteEtablissement.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub


    ''' <summary>
    ''' The same mode-based recolouring for the establishment address label.
    ''' </summary>
    Private Sub EtiquetteAdresse_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteAdresse.TextChanged

        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If Position > 0 Then
            EtiquetteAdresse.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteAdresse.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub


    ''' <summary>
    ''' The same mode-based recolouring for the general account label.
    ''' </summary>
    Private Sub EtiquetteCompteGeneral_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteCompteGeneral.TextChanged

        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If Position > 0 Then
            EtiquetteCompteGeneral.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteCompteGeneral.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub


    ''' <summary>
    ''' This handler serves two labels and recolours whichever of EtiquetteCodification or
    ''' EtiquetteID_ArticleBudgetaire changed.
    ''' </summary>
    Private Sub EtiquetteCodificationChapitreRecette_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteCodification.TextChanged, EtiquetteID_ArticleBudgetaire.TextChanged

        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If Position > 0 Then
            ' The cast holds for both wired sources because each is a control on this form.
            ' Recolouring sender rather than a named label is what lets one handler serve both.
            DirectCast(sender, Control).BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            DirectCast(sender, Control).BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub


    ''' <summary>
    ''' The same mode-based recolouring for the chapter name label that the chapter list
    ''' synchronisation receives.
    ''' </summary>
    Private Sub EtiquetteChapitreRecette_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteChapitreRecette.TextChanged

        Dim Position As Integer = InStr(EtiquetteFenetre.Text, "Modifier")
        If Position > 0 Then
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
    ''' Runs every check in a fixed order. Each check sets its own flag and, when it fails,
    ''' overwrites MessageCommun with that field's message. Nothing is saved unless all seventeen
    ''' flags combined below are True.
    ''' </summary>
    Private Sub BoutonEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.Click

        '*********************************************************************************
        'procedure de sauvgarde ajour ou enregistrement 
        '*********************************************************************************
        'bloc declaration de variable 
        '**************************************************
        'declaration de bloc pour variable de controle

        Dim TitreCorrecte As Boolean = True
        'declaration de bloc pour vsariable de controle d'intergrite de donnee et de formatage
        Dim MontantChifre, MontantRetourner As Double
        ' DateLimite is 90 days after today and DateLimiteInverse is 90 days before today. Both
        ' are recomputed on each click, so the window moves with the current date.
        Dim DateLimite, DateLimiteInverse As Date
        Dim AdresseEtablissementCorrecte, ChapitreCorrecte, CodificationChapitreCorrecte, _
        CodificationEtablissementCorrecte, CompteGeneralCorrecte, EtablissementCorrecte, _
        ID_ChapitreCorrecte, ID_EtablissementCorrecte, ID_MinisterCorrecte, ID_TitreCorrecte, _
        MinisterCorrecte, ChapitreListeCorrecte, IDChapitreListeCorrecte As Boolean
        ' MessageCommun starts empty and only failing checks assign it. Because every failure
        ' writes a non-empty message, it is non-empty exactly when at least one flag is False.
        Dim MessageCommun As String = ""
        Dim MessageBoxPourChapitreRecette, MessageBoxPourMinister, MessageBoxPourIDChapitreRecette, _
        MessageBoxPourIdentification, MessageBoxPourIDMinister, _
        MessageBoxPourID_Etablissement, MessageBoxPourCodificationEtablissement, _
        MessageBoxPourEtablissement, MessageBoxPourAdresse, MessageBoxPourCodificationChapitreRecette, _
        MessageBoxPourCompteGeneral, _
        MessageBoxPourNumero, MessageBoxPourMontant, _
        MessageBoxPourTitrePerceptionEmis, MessageBoxPourDate As String
        Dim MessageBoxPourListeMinister, MessageBoxPourListeChapitreRecette, _
        MessageBoxPourListeIDMinister, MessageBoxPourListeIDChapitreRecette As String
        Dim DateCorrecte, MontantTexteCorrecte, NumeroCorrecte, TitrePerceptionEmisEmisTexteCorrecte As Boolean

        '***********************************************
        'message box pour monatnt 
        '***********************************************
        MessageBoxPourMontant = "Taper le montant du TP"

        'procedure de controle de donnee bloc 1
        '***********************************************
        'procedure de controle de champs inrec

        MontantChifre = Val(ZoneTexteMontant.Text)
        MontantRetourner = Val(ZoneTexteMontant.Text)
        ' Val reads the leading number in the text, so Val("250") gives 250 and Val("") gives 0.
        ' That value is passed as both middle arguments, and only the Juste field of the returned
        ' ControleChifre is used.
        Dim Message As ControleChifre = Texte_Chifre(ZoneTexteMontant.Text, _
            MontantChifre, _
            MontantChifre, _
            True, True)
        ' TitreCorrecte is the local True declared at the top, so Case TitreCorrecte is the
        ' success branch. Every check below repeats this False and True pattern.
        Select Case Message.Juste
            Case False
                MontantTexteCorrecte = False
                MessageCommun = MessageBoxPourMontant
            Case TitreCorrecte
                MontantTexteCorrecte = True
        End Select

        'procedure de controle de donnee 
        '******************************************
        'message box Date

        MessageBoxPourDate = "taper la date du titre"

        'declaration de bloc pour vairabl de traitement la date stocker au tableau du programme
        DateLimite = DateAdd(DateInterval.Day, 90, Date.Today)
        DateLimiteInverse = DateAdd(DateInterval.Day, -90, Date.Today)
        'procedure de controle de validitaire 
        'procedure de controle d'intergrite dedonnee

        MessageBoxPourDate = MessageBoxPourDate & Texte_date(ZoneTexteDateTitre.Text, _
            DateLimite, _
            DateLimiteInverse, _
            True, True).Message
        ' Texte_date runs twice with the same arguments. The call above supplies its Message,
        ' appended to the date hint, and this call supplies Juste. The combined string is what a
        ' date failure stores, so the focus dispatch still matches it.
        Dim Texte As ControleDate = Texte_date(ZoneTexteDateTitre.Text, _
            DateLimite, _
            DateLimiteInverse, _
            True, True)
        Select Case Texte.Juste
            Case False
                DateCorrecte = False
                MessageCommun = MessageBoxPourDate
            Case TitreCorrecte
                DateCorrecte = True
        End Select

        'procedure de controle de donnee 
        '******************************************
        'message box Numero

        MessageBoxPourNumero = "Taper le numero du titre"

        'procedure de controle d'intergrite dedonnee

        Select Case Texte_Numero(ZoneTexteNumero.Text)
            ' Texte_Numero's result is compared directly with False and True, and it adds nothing
            ' to the fixed number message.
            Case False
                NumeroCorrecte = False
                MessageCommun = MessageBoxPourNumero
            Case TitreCorrecte
                NumeroCorrecte = True
        End Select
        'procedure de controle de donnee

        'message box pour titre perception emis 


        MessageBoxPourTitrePerceptionEmis = "taper le titre de perception emis"

        'procedure de controle d'intergrite dedonnee

        Select Case Texte_Texte(ZoneTexteTitrePerceptionEmis.Text, 50)
            ' Texte_Texte takes the text and a second argument. That argument is 50 for the title,
            ' chapter, address, establishment and minister names, and 10 for the codes and
            ' identifiers checked further down.
            Case False
                TitrePerceptionEmisEmisTexteCorrecte = False
                MessageCommun = MessageBoxPourTitrePerceptionEmis
            Case TitreCorrecte
                TitrePerceptionEmisEmisTexteCorrecte = True
        End Select


        ''*************************************************
        'message box Id chapitre Liste
        MessageBoxPourListeIDChapitreRecette = "selectionner l'identificateur chapitre recette"
        ' Both lists go through Texte_Liste, which receives the typed text and the list control
        ' itself. A failure here is one of the cases that moves focus back to an input.
        Select Case Texte_Liste(ListeZoneTexteID_ChapitresRecettes.Text, ListeZoneTexteID_ChapitresRecettes)
            Case False
                IDChapitreListeCorrecte = False

                MessageCommun = MessageBoxPourListeIDChapitreRecette
            Case TitreCorrecte
                IDChapitreListeCorrecte = True
        End Select

        'message box ch rectte Liste
        MessageBoxPourListeChapitreRecette = "selectionner le chapitre recette"
        ' This check runs after the identifier list check, so when both lists fail, the name
        ' list's message wins and the name list gets focus.
        Select Case Texte_Liste(ListeZoneTexteChapitresRecettes.Text, ListeZoneTexteChapitresRecettes)
            Case False
                ChapitreListeCorrecte = False

                MessageCommun = MessageBoxPourListeChapitreRecette
            Case TitreCorrecte
                ChapitreListeCorrecte = True
        End Select

        'procedure de controle de variable
        'message box chapitre recette 

        MessageBoxPourChapitreRecette = "Selectionner la nomination du chapitre recette"
        ' From here on the checks read labels instead of inputs. As the dispatch below shows,
        ' their failures set a message but move no focus.
        Select Case Texte_Texte(EtiquetteChapitreRecette.Text, 50)
            Case False
                ChapitreCorrecte = False
                MessageCommun = MessageBoxPourChapitreRecette
            Case TitreCorrecte
                ChapitreCorrecte = True
        End Select

        'procedure de controle appliquer sur chapitre recette codification
        '*************************************************
        'message box codificationChampitre recette 

        MessageBoxPourCodificationChapitreRecette = "Taper le code chapitre recette"

        'procedure de controle de champ

        Select Case Texte_Texte(EtiquetteCodification.Text, 10)
            ' The chapter code label is checked with the shorter second argument of 10.
            Case False
                CodificationChapitreCorrecte = False

                MessageCommun = MessageBoxPourCodificationChapitreRecette
            Case TitreCorrecte
                CodificationChapitreCorrecte = True
        End Select

        '*************************************************
        'message box numero compte general 

        MessageBoxPourCompteGeneral = "Taper le numero du compte general de l'etablissement"

        'procedure de controle de champ

        Select Case Texte_Texte(EtiquetteCompteGeneral.Text, 10)
            ' The general account label is also checked with 10.
            Case False
                CompteGeneralCorrecte = False

                MessageCommun = MessageBoxPourCompteGeneral
            Case TitreCorrecte
                CompteGeneralCorrecte = True
        End Select
        'procedure de controle de donnee bloc 1
        '***********************************************
        'procedure de controle de champs adresse 

        MessageBoxPourAdresse = "Taper l'adresse etablissement"

        ' The establishment address is checked with 50, the same as the other names.
        Select Case Texte_Texte(EtiquetteAdresse.Text, 50)
            Case False
                AdresseEtablissementCorrecte = False
                MessageCommun = MessageBoxPourAdresse
            Case TitreCorrecte
                AdresseEtablissementCorrecte = True
        End Select
        'procedure de controle de donnee bloc 1
        '***********************************************
        'procedure de controle de champs etablissement

        MessageBoxPourEtablissement = "Taper le nom de l'etablissement"

        Select Case Texte_Texte(EtiquetteEtablissement.Text, 50)
            Case False
                EtablissementCorrecte = False
                MessageCommun = MessageBoxPourEtablissement
            Case TitreCorrecte
                EtablissementCorrecte = True
        End Select

        'procedure de controle de donnee bloc 1
        '***********************************************
        'procedure de controle de champs Codification etablissement

        MessageBoxPourCodificationEtablissement = "Taper le code etablissement"

        ' The establishment code uses 10, the same as the chapter code.
        Select Case Texte_Texte(EtiquetteCodificationEtablissement.Text, 10)
            Case False
                CodificationEtablissementCorrecte = False
                MessageCommun = MessageBoxPourCodificationEtablissement
            Case TitreCorrecte
                CodificationEtablissementCorrecte = True
        End Select

        'procedure de controle de donnee bloc 1
        '***********************************************
        'procedure de controle de champs id etablissement

        MessageBoxPourID_Etablissement = "Selectionner un etablissement"

        ' Its message asks the user to select an establishment. No control on this form holds that
        ' choice, so on failure the dispatch only shows the message.
        Select Case Texte_Texte(EtiquetteID_Etablissement.Text, 10)
            Case False
                ID_EtablissementCorrecte = False
                MessageCommun = MessageBoxPourID_Etablissement
            Case TitreCorrecte
                ID_EtablissementCorrecte = True
        End Select


        '*********************************************************************************
        'Bloc Minister 
        '*************************************************
        'traitement de donne bloc Minister 
        '*************************************************
        'procedure de controle de donnee bloc Minister
        '***********************************************
        'procedure de controle de champs Minister 

        MessageBoxPourMinister = "nom minister Auto. calcluer par le system"

        ' The minister name, minister identifier, chapter identifier and title identifier checks
        ' come last. When one of them fails, it therefore hides any earlier input failure from the
        ' message.
        Select Case Texte_Texte(EtiquetteMinister.Text, 50)
            Case False
                MinisterCorrecte = False
                MessageCommun = MessageBoxPourMinister
            Case TitreCorrecte
                MinisterCorrecte = True
        End Select

        'procedure de controle de donnee bloc Minister
        '***********************************************
        'procedure de controle de champs ID_Minister

        MessageBoxPourIDMinister = "Identificateur minister auto. importer par le system"

        Select Case Texte_Texte(EtiquetteID_Minister.Text, 10)
            Case False
                ID_MinisterCorrecte = False

                MessageCommun = MessageBoxPourIDMinister
            Case TitreCorrecte
                ID_MinisterCorrecte = True
        End Select

        'procedure de controle de donnee bloc ID_ChapitreRecette

        MessageBoxPourIDChapitreRecette = "Identificateur chapitre Auto. claculer par system"

        ' The chapter identifier label is checked separately from the identifier list above it, so
        ' both can fail independently.
        Select Case Texte_Texte(EtiquetteID_ChapitreRecette.Text, 10)
            Case False
                ID_ChapitreCorrecte = False

                MessageCommun = MessageBoxPourIDChapitreRecette
            Case TitreCorrecte
                ID_ChapitreCorrecte = True
        End Select


        'procedure de controle de donnee bloc ID_Titre

        MessageBoxPourIdentification = "Identificateur titre auto calculer par le system"

        ' This is the final check, so a missing title identifier is always the reported message,
        ' whatever else failed.
        Select Case Texte_Texte(EtiquetteIdentification.Text, 10)
            Case False
                ID_TitreCorrecte = False

                MessageCommun = MessageBoxPourIdentification
            Case TitreCorrecte
                ID_TitreCorrecte = True
        End Select


        '*************************************************
        '*************************************************
        'procedure de controle de donnee bloc 3
        '*************************************************
        'bloc procedure de controle de verification globale de tout les champs 

        Dim EnsembleDeChampCorrecte As Boolean = _
         ID_TitreCorrecte And _
         ChapitreListeCorrecte And _
         IDChapitreListeCorrecte And _
         TitrePerceptionEmisEmisTexteCorrecte And _
         NumeroCorrecte And _
         DateCorrecte And _
         MontantTexteCorrecte And _
         ID_ChapitreCorrecte And _
         ID_MinisterCorrecte And _
         MinisterCorrecte And ID_EtablissementCorrecte And CodificationEtablissementCorrecte And _
         EtablissementCorrecte And AdresseEtablissementCorrecte And CompteGeneralCorrecte And _
         CodificationChapitreCorrecte And _
         ChapitreCorrecte


        'bloc procedure de controle de verification globale de tout les champs 
        '*************************************************
        If Not EnsembleDeChampCorrecte Then

            ' Because each failing check overwrote MessageCommun, this Select sees only the last
            ' failure in check order. For example, if both the amount and the number fail, the
            ' number's message is shown and ZoneTexteNumero gets the focus.
            Dim MessageBoxUtiliser As String = MessageCommun
            Select Case MessageBoxUtiliser
                Case MessageBoxPourMontant
                    ZoneTexteMontant.Focus()
                Case MessageBoxPourDate
                    ZoneTexteDateTitre.Focus()
                Case MessageBoxPourNumero
                    ZoneTexteNumero.Focus()
                Case MessageBoxPourTitrePerceptionEmis
                    ZoneTexteTitrePerceptionEmis.Focus()
                Case MessageBoxPourListeIDChapitreRecette
                    ListeZoneTexteID_ChapitresRecettes.Focus()
                Case MessageBoxPourListeChapitreRecette
                    ListeZoneTexteChapitresRecettes.Focus()
                ' Failures on label-backed values, such as identifiers, codes, establishment and
                ' minister, land here and only show the message, since no input control takes
                ' their value.
                Case Else
            End Select
            ' The message box appears after the focus has been set, for every matched branch and
            ' for Case Else.
            MsgBox(MessageCommun)

        Else
            'procedure de sauvgarde de donnee
            '*************************************************
            Dim TitrePerceptionEmistre As Operations_Sur_Tableau_Titres_Perceptions_Emis.TitrePerceptionEmis
            ' These conversions rely on the checks above having accepted the texts. CDbl, CDate
            ' and CInt throw InvalidCastException on text they cannot convert, and CDate reads the
            ' date using the current culture.
            TitrePerceptionEmistre.Montant = CDbl(ZoneTexteMontant.Text)
            TitrePerceptionEmistre.dateTitre = CDate((ZoneTexteDateTitre.Text))
            TitrePerceptionEmistre.Numero = CInt(ZoneTexteNumero.Text)
            TitrePerceptionEmistre.TitrePerceptionEmis = ZoneTexteTitrePerceptionEmis.Text
            ' The three identifiers are copied as text from display labels, not from the inputs,
            ' so they carry whatever the chapter selection and the caller left in those labels.
            TitrePerceptionEmistre.ID_Etablissement = EtiquetteID_Etablissement.Text
            TitrePerceptionEmistre.ID_ChapitreRecette = EtiquetteID_ChapitreRecette.Text
            TitrePerceptionEmistre.Identification = EtiquetteIdentification.Text

            '*********************************************************************************
            'bloc de controle d enregistrement 
            '*************************************************
            If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
                'procedure de modifation 
                Modifier_Un_Titre_Perception_Emis(TitrePerceptionEmistre)
                ' The same "Modifier" test used by the colour handlers chooses between
                ' Modifier_Un_Titre_Perception_Emis and Ajouter_Un_Titre_Perception_Emis. In
                ' either branch the window closes straight after the call, which raises FormClosed
                ' and disposes it.
                Close()
            Else
                'procedure d'enregistrement 
                Ajouter_Un_Titre_Perception_Emis(TitrePerceptionEmistre)
                Close()
            End If
            '*************************************************
        End If


    End Sub


    Private Sub BoutonAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click

        ' Cancel closes with no check and no save, and FormClosed still disposes the form.
        Close()

    End Sub


    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Dispose runs on every close path, whether save, cancel or the window's own close box, so
        ' nothing typed survives once the window has closed.
        Dispose()

    End Sub


    ''' <summary>
    ''' The synchronisation call receives both lists and both chapter labels.
    ''' Selection_Un_Chapitre_Recette_Mixte runs after it and reads EtiquetteID_ChapitreRecette, so
    ''' it gets the label's value as that call left it, along with this form.
    ''' </summary>
    Private Sub ListeZoneTexteChapitresRecettes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListeZoneTexteChapitresRecettes.SelectedIndexChanged
        'procedure de synchronisation de liste de zone de texte chapitres recettes pour affichage 

        Synchroniser_Listes_Zone_de_Texte_Chapitres_Recettes(ListeZoneTexteID_ChapitresRecettes, ListeZoneTexteChapitresRecettes, EtiquetteID_ChapitreRecette, EtiquetteChapitreRecette)

        Selection_Un_Chapitre_Recette_Mixte(EtiquetteID_ChapitreRecette.Text, Me)

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The chapter window's title is set before loading so that its mode text is in place when
        ' the data arrives.
        FenetreAjouterModifierUnChapitreRecette.EtiquetteFenetre.Text = "Nouveau chapitre recette"

        ' procedure de chargement de donne dans fenetre a partir de base de donne
        '*************************************************

        'procedure de controle de donnee
        'procedure d'utilisation de donnee 
        If Not Charger_Un_Chapitre_Recette_A_Modifier("xxxx", FenetreAjouterModifierUnChapitreRecette) Then

            'procedure d'invocation de fentetre

            Selection_Un_Minister_Mixte(EtiquetteID_Minister.Text, _
                FenetreAjouterModifierUnChapitreRecette)

            ' These fixed article values are written into the chapter window only in the branch
            ' where loading with "xxxx" returned False. When that load returns True, the dialog is
            ' not opened.
            FenetreAjouterModifierUnChapitreRecette.ListeZoneTexteArticlesBudgetaires.Text = "Recette etablissement"
            FenetreAjouterModifierUnChapitreRecette.ListeZoneTexteID_ArticlesBudgetaires.Text = "00000"
            FenetreAjouterModifierUnChapitreRecette.EtiquetteID_Article.Text = "00000"
            FenetreAjouterModifierUnChapitreRecette.EtiquetteCodificationArticleBudgetaire.Text = "0.0.0"
            FenetreAjouterModifierUnChapitreRecette.EtiquetteArticle.Text = "Recette etablissement"

            ' ShowDialog is modal, so this handler does not return until the chapter window
            ' closes.
            FenetreAjouterModifierUnChapitreRecette.ShowDialog()

        End If

    End Sub


    ''' <summary>
    ''' The dialog opens only when loading the chapter named by EtiquetteID_ChapitreRecette
    ''' succeeds. Otherwise the click does nothing visible.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' The chapter selected in this window is loaded into the chapter window for modification.
        FenetreAjouterModifierUnChapitreRecette.EtiquetteFenetre.Text = "Modifier le chapitre recette"

        If Charger_Un_Chapitre_Recette_A_Modifier(EtiquetteID_ChapitreRecette.Text, FenetreAjouterModifierUnChapitreRecette) Then

            ' The minister is taken from this form's EtiquetteID_Minister, the same one that
            ' filters the chapter lists, so the chapter window shows the minister of this title.
            Selection_Un_Minister_Mixte(EtiquetteID_Minister.Text, _
                FenetreAjouterModifierUnChapitreRecette)

            ' The chapter's own article is shown; a chapter without one keeps the establishment
            ' revenue that Nouveau gives.
            If Charger_Un_Article_Budgetaire(EtiquetteID_ArticleBudgetaire.Text) Then
                ' ArticleBudgetaireCharger is read only in the branch where
                ' Charger_Un_Article_Budgetaire returned True.
                FenetreAjouterModifierUnChapitreRecette.ListeZoneTexteArticlesBudgetaires.Text = ArticleBudgetaireCharger.Article
                FenetreAjouterModifierUnChapitreRecette.EtiquetteID_Article.Text = ArticleBudgetaireCharger.Identification
                FenetreAjouterModifierUnChapitreRecette.EtiquetteCodificationArticleBudgetaire.Text = ArticleBudgetaireCharger.Codification
                FenetreAjouterModifierUnChapitreRecette.EtiquetteArticle.Text = ArticleBudgetaireCharger.Article
            Else
                FenetreAjouterModifierUnChapitreRecette.ListeZoneTexteArticlesBudgetaires.Text = "Recette etablissement"
                FenetreAjouterModifierUnChapitreRecette.EtiquetteID_Article.Text = "00000"
                FenetreAjouterModifierUnChapitreRecette.EtiquetteCodificationArticleBudgetaire.Text = "0.0.0"
                FenetreAjouterModifierUnChapitreRecette.EtiquetteArticle.Text = "Recette etablissement"
            End If

            ' The chapter window is modal here as well. The chapter lists of this window are not
            ' refreshed after it closes.
            FenetreAjouterModifierUnChapitreRecette.ShowDialog()

        End If

    End Sub


    Private Sub ZoneTexteTitrePerceptionEmis_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteTitrePerceptionEmis.TextChanged

    End Sub


    ''' <summary>
    ''' Fills both chapter lists with the chapters whose ID_Minister matches EtiquetteID_Minister.
    ''' Doubling each apostrophe keeps a quote in the identifier from closing the SQL literal, so
    ''' A'B becomes 'A''B'. With no wildcard, Like acts here as an exact match.
    ''' </summary>
    Private Sub FenetreAjouterModifierUnTitrePerceptionEmis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' procedure de recuperation de donnee chapitres recettes 
        Dim RequeteSQL_ChapitreRecette As String = "Select * From Chapitres_Recettes Where ID_Minister Like '" _
        + Replace(EtiquetteID_Minister.Text, "'", "''") _
        + "'"

        'procedure d'utilisation de donnee 
        Filtere_TABLEAU_Chapitres_Recettes_Sur_Liste_Zone_Texte(ListeZoneTexteID_ChapitresRecettes, ListeZoneTexteChapitresRecettes, RequeteSQL_ChapitreRecette)

    End Sub

    ''' <summary>
    ''' This fires both when an item is picked and when the user types, and SelectedIndex tells the
    ''' two cases apart.
    ''' </summary>
    Private Sub ListeZoneTexteChapitresRecettes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteChapitresRecettes.TextChanged

        Me.Text = ListeZoneTexteChapitresRecettes.SelectedIndex

        ' A picked item gives SelectedIndex 0 or more and needs no new query. Typed text matching
        ' no item gives -1 and falls through to a query that keeps the minister filter and adds a
        ' contains-match on the chapter name: typing EAU gives ChapitreRecette Like '%EAU%'.
        ' Apostrophes are doubled as in Load.
        If ListeZoneTexteChapitresRecettes.SelectedIndex >= 0 Then
            Exit Sub
        End If
        ' procedure de recuperation de donnee chapitres recettes 
        Dim RequeteSQL_ChapitreRecette As String = "Select * From Chapitres_Recettes Where ID_Minister Like '" _
        + Replace(EtiquetteID_Minister.Text, "'", "''") _
        + "' and ChapitreRecette Like '%" _
        + Replace(ListeZoneTexteChapitresRecettes.Text, "'", "''") _
        + "%'"

        'procedure d'utilisation de donnee 
        Filtere_TABLEAU_Chapitres_Recettes_Sur_Liste_Zone_Texte(ListeZoneTexteID_ChapitresRecettes, ListeZoneTexteChapitresRecettes, RequeteSQL_ChapitreRecette)

    End Sub


End Class
