''' <summary>
''' Dialog for entering or editing an annulment title (number, date, amount) against an already
''' issued perception title, whose details arrive in read-only labels. Each entry box shows a hint
''' in EtiquetteExplication when it gets focus and filters keystrokes through shared helper
''' functions. Navigation keys move focus in the order Numero, Date, Montant, then the save button.
''' Label handlers color the form yellow when the EtiquetteFenetre text contains "Modifier" and
''' GreenYellow otherwise, so that title should be set before the labels are filled.
''' BoutonEnregistrer_Click validates everything, may write extra recovery and revenue records, then
''' saves and closes.
''' </summary>
Public Class FenetreAjouterModifierUnTitreAnnulation
    Private Sub ZoneTexteNumero_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteNumero.GotFocus
        ' Puts the number hint into EtiquetteExplication and marks the label as active; the
        ' LostFocus handler below undoes it. The same hint text is reused as the save-time error
        ' message for the number, which is how the save handler knows to refocus this box.
        Call Affichage_Avec_Curseur(ZoneTexteNumero, EtiquetteZoneTexteNumero, "Taper le numero du titre", EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteNumero_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteNumero.LostFocus
        Call Affichage_Sons_Curseur(ZoneTexteNumero, EtiquetteZoneTexteNumero, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteNumero_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteNumero.KeyDown
        ' First field in the Numero, Date, Montant, save order, so there is no previous field: the
        ' form itself is passed to the closing variant of the navigation helper, together with the
        ' next field.
        Call Deplacer_Curseur_Fermer_Fenetre(Me, ZoneTexteDateTitre, e.KeyCode)
    End Sub
    Private Sub ZoneTexteNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteNumero.KeyPress
        ' Character code 8 is Backspace. It is let through untouched so that deleting still works,
        ' while every other key is replaced by whatever Caractaire_Numero returns for it.
        If Asc(e.KeyChar) = 8 Then
            Exit Sub
        End If
        e.KeyChar = Caractaire_Numero(e.KeyChar)  '(control de la saisie)
    End Sub
    Private Sub ZoneTexteNumero_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteNumero.KeyUp

    End Sub


    Private Sub ZoneTexteDateTitre_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteDateTitre.GotFocus
        ' Same hint text as the date error message built at save time, which lets the save handler
        ' match a date failure back to this box.
        Call Affichage_Avec_Curseur(ZoneTexteDateTitre, EtiquetteZoneTexteDateTitre, "taper la date du titre", EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteDateTitre_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteDateTitre.LostFocus
        Call Affichage_Sons_Curseur(ZoneTexteDateTitre, EtiquetteZoneTexteDateTitre, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteDateTitre_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteDateTitre.KeyDown
        ' Gets both neighbours in the tab order: the number box before it and the amount box after
        ' it.
        Call Deplacer_Curseur(ZoneTexteNumero, ZoneTexteMontant, e.KeyCode)
    End Sub
    Private Sub ZoneTexteDateTitre_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteDateTitre.KeyPress
        If Asc(e.KeyChar) = 8 Then
            Exit Sub
        End If
        ' Only limits which characters can be typed. The whole text is still checked by Texte_date
        ' at save time and then converted with CDate.
        e.KeyChar = Caractaire_Date(e.KeyChar)
    End Sub
    Private Sub ZoneTexteDateTitre_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteDateTitre.KeyUp

    End Sub


    Private Sub ZoneTexteMontant_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteMontant.GotFocus
        ' The hint string matches the error message used by the amount check at save time.
        Call Affichage_Avec_Curseur(ZoneTexteMontant, EtiquetteZoneTexteMontant, "Taper le montant du TP", EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteMontant_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteMontant.LostFocus
        Call Affichage_Sons_Curseur(ZoneTexteMontant, EtiquetteZoneTexteMontant, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteMontant_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontant.KeyDown
        ' Last text box in the order, so its next stop is the save button.
        Call Deplacer_Curseur(ZoneTexteDateTitre, BoutonEnregistrer, e.KeyCode)
    End Sub
    Private Sub ZoneTexteMontant_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteMontant.KeyPress
        If Asc(e.KeyChar) = 8 Then
            Exit Sub
        End If
        ' Uses a different filter from the number box, because this text is later read with Val
        ' and CDbl rather than CInt.
        e.KeyChar = Caractaire_Chifre(e.KeyChar) '(control de la saisie)
    End Sub
    Private Sub ZoneTexteMontant_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontant.KeyUp

    End Sub


    Private Sub BoutonEnregistrer_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.GotFocus
        ' The button hint tells the user to press Enter. Focus reaches the button only from the
        ' amount box.
        Call Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)
    End Sub
    Private Sub BoutonEnregistrer_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.LostFocus
        Call Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)
    End Sub
    Private Sub BoutonEnregistrer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BoutonEnregistrer.KeyDown
        ' Only one target is passed, the amount box before the button; the button has no next
        ' field.
        Call Deplacer_Curseur_Echap(ZoneTexteMontant, e.KeyCode)
    End Sub


    ''' <summary>
    ''' Same pattern in every label handler below. InStr returns the 1-based position of "Modifier"
    ''' in the window title, or 0 when it is absent. Any positive value means edit mode and gives
    ''' yellow, and 0 means add mode and gives GreenYellow. Only the changed label, the explanation
    ''' label and the title label are recolored.
    ''' </summary>
    Private Sub EtiquetteID_TitrePerceptionEmi_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteID_TitrePerceptionEmi.TextChanged
        Dim VariableEntier As Integer
        VariableEntier = InStr(EtiquetteFenetre.Text, "Modifier")
        If VariableEntier > 0 Then
            EtiquetteID_TitrePerceptionEmi.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteID_TitrePerceptionEmi.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    Private Sub EtiquetteNumero_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteNumero.TextChanged
        Dim VariableEntier As Integer
        VariableEntier = InStr(EtiquetteFenetre.Text, "Modifier")
        If VariableEntier > 0 Then
            EtiquetteNumero.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteNumero.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    Private Sub EtiquettedateTitre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquettedateTitre.TextChanged
        Dim VariableEntier As Integer
        VariableEntier = InStr(EtiquetteFenetre.Text, "Modifier")
        If VariableEntier > 0 Then
            EtiquettedateTitre.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquettedateTitre.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    Private Sub EtiquetteTitrePerceptionEmis_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteTitrePerceptionEmis.TextChanged
        Dim VariableEntier As Integer
        VariableEntier = InStr(EtiquetteFenetre.Text, "Modifier")
        If VariableEntier > 0 Then
            EtiquetteTitrePerceptionEmis.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteTitrePerceptionEmis.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    Private Sub EtiquetteMontant_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteMontant.TextChanged
        Dim VariableEntier As Integer
        VariableEntier = InStr(EtiquetteFenetre.Text, "Modifier")
        If VariableEntier > 0 Then
            EtiquetteMontant.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteMontant.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    Private Sub EtiquetteMontantRecouvrer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteMontantRecouvrer.TextChanged
        Dim VariableEntier As Integer
        VariableEntier = InStr(EtiquetteFenetre.Text, "Modifier")
        If VariableEntier > 0 Then
            EtiquetteMontantRecouvrer.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteMontantRecouvrer.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    ''' <summary>
    ''' Also handles TextChanged of EtiquetteID_ChapitreRecette and EtiquetteID_Etablissement.
    ''' Whichever of the three fires, the label recolored is EtiquetteMontantReste.
    ''' </summary>
    Private Sub EtiquetteMontantReste_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteMontantReste.TextChanged, EtiquetteID_ChapitreRecette.TextChanged, EtiquetteID_Etablissement.TextChanged
        Dim VariableEntier As Integer
        VariableEntier = InStr(EtiquetteFenetre.Text, "Modifier")
        If VariableEntier > 0 Then
            EtiquetteMontantReste.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteMontantReste.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    Private Sub EtiquetteIdentification_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteIdentification.TextChanged
        Dim VariableEntier As Integer
        VariableEntier = InStr(EtiquetteFenetre.Text, "Modifier")
        If VariableEntier > 0 Then
            EtiquetteIdentification.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteIdentification.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub
    Private Sub EtiquetteID_TitrePerceptionEmis_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EtiquetteID_TitrePerceptionEmis.TextChanged
        Dim VariableEntier As Integer
        VariableEntier = InStr(EtiquetteFenetre.Text, "Modifier")
        If VariableEntier > 0 Then
            EtiquetteID_TitrePerceptionEmis.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteID_TitrePerceptionEmis.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub

    ''' <summary>
    ''' Runs twelve checks in a fixed order, over the three editable boxes and nine displayed
    ''' labels. Each check sets its own flag and, on failure, overwrites VariableMessageErreur.
    ''' Records are written only when all twelve flags are True; otherwise the form stays open and
    ''' shows the message.
    ''' </summary>
    Private Sub BoutonEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.Click
        ' Tester is never changed from True, so each "ElseIf Juste = Tester" branch below behaves
        ' as a plain Else, and every flag ends up set one way or the other.
        Dim Tester As Boolean = True
        Dim controle_Double_Titre_Montant_critere_Minimum As Double
        Dim controle_Double_Titre_MontantRecouvrer_critere_Minimum As Double
        Dim controle_Double_Titre_MontantReste_critere_Minimum As Double
        Dim controle_Double_TitreAnnulation_Montant_critere_Minimum As Double
        Dim controle_Double_Titre_Montant_critere_Maximum As Double
        Dim controle_Double_Titre_MontantRecouvrer_critere_Maximum As Double
        Dim controle_Double_Titre_MontantReste_critere_Maximum As Double
        Dim controle_Double_TitreAnnulation_Montant_critere_Maximum As Double
        Dim controle_date_Titre_critere_Minimum As Date
        Dim controle_date_TitreAnnulation_critere_Minimum As Date
        Dim controle_date_Titre_critere_Maximum As Date
        Dim controle_date_TitreAnnulation_critere_Maximum As Date
        Dim Controler_date_Titre As Boolean
        Dim Controler_ID_TitrePerceptionEmi_Titre As Boolean
        Dim Controler_ID_TitrePerceptionEmis As Boolean
        Dim Controler_Identification_TitreAnnulation As Boolean
        Dim Controler_Double_Titre_Montant As Boolean
        Dim Controler_Double_Titre_MontantRecouvrer As Boolean
        Dim Controler_Double_Titre_MontantReste As Boolean
        Dim Controler_Numero_Titre As Boolean
        Dim Controler_Texte_TitrePerceptionEmis As Boolean
        ' Ends up holding the message of the last failed check in order. For example, if both the
        ' typed amount and the title number fail, the title number message is the one shown.
        Dim VariableMessageErreur As String = ""
        Dim controle_date_Titre_Message_Erreur As String
        Dim controle_Texte_Titre_ID_TitrePerceptionEmi_Message_Erreur As String
        Dim controle_Texte_TitreAnnulation_ID_TitrePerceptionEmis_Message_Erreur As String
        Dim controle_Texte_TitreAnnulation_Identification_Message_Erreur As String
        Dim controle_Double_Titre_Montant_Message_Erreur As String
        Dim controle_Double_Titre_MontantRecouvrer_Message_Erreur As String
        Dim controle_Double_Titre_MontantReste_Message_Erreur As String
        Dim controle_Numero_Titre_Message_Erreur As String
        Dim controle_Texte_TitrePerceptionEmis_Message_Erreur As String
        Dim controle_date_TitreAnnulation_Message_Erreur As String
        Dim controle_Double_TitreAnnulation_Montant_Message_Erreur As String
        Dim controle_Numero_TitreAnnulation_Message_Erreur As String
        Dim TitreAnnulation_Controler As Boolean
        Dim Controler_date_TitreAnnulation As Boolean
        Dim Controler_Double_TitreAnnulation_Montant As Boolean
        Dim Controler_Numero_TitreAnnulation As Boolean
        Dim TitreAnnulation As TitreAnnulation
        Dim Difference_MontantTitreAnnulation_MontantReste As Double
        Dim RecetteHortBudgetaire As RecetteHortBudgetaire 'Declaration de la variable en RecetteHortBudgetaire
        Dim Recouvrement As Recouvrement 'Declaration de la variable en Recouvrement
        Dim Juste As Boolean
        Dim action_sur_Retour_Controler As String

        controle_Double_TitreAnnulation_Montant_Message_Erreur = "Taper le montant du TP"
        ' Both bounds come from Val of the same text. Val reads leading numeric characters and
        ' yields 0 for empty text or text that starts with something else.
        controle_Double_TitreAnnulation_Montant_critere_Minimum = Val(ZoneTexteMontant.Text)
        controle_Double_TitreAnnulation_Montant_critere_Maximum = Val(ZoneTexteMontant.Text)
        ' Texte_Chifre returns a result whose Juste member carries the pass or fail outcome.
        Juste = Texte_Chifre(ZoneTexteMontant.Text, controle_Double_TitreAnnulation_Montant_critere_Minimum, controle_Double_TitreAnnulation_Montant_critere_Minimum, True, True).Juste
        If Juste = False Then
            Controler_Double_TitreAnnulation_Montant = False
            VariableMessageErreur = controle_Double_TitreAnnulation_Montant_Message_Erreur
        ElseIf Juste = Tester Then
            Controler_Double_TitreAnnulation_Montant = True
        End If

        controle_date_TitreAnnulation_Message_Erreur = "taper la date du titre"
        controle_date_TitreAnnulation_critere_Minimum = DateAdd(DateInterval.Day, 90, Date.Today)
        controle_date_TitreAnnulation_critere_Maximum = DateAdd(DateInterval.Day, -90, Date.Today)
        ' Texte_date is called twice with the same arguments: this call appends its Message to the
        ' hint, and the next call reads Juste. The focus test later compares against this built
        ' string, so it still matches when this check is the last failure.
        controle_date_TitreAnnulation_Message_Erreur = controle_date_TitreAnnulation_Message_Erreur & Texte_date(ZoneTexteDateTitre.Text, controle_date_TitreAnnulation_critere_Minimum, controle_date_TitreAnnulation_critere_Maximum, True, True).Message
        Juste = Texte_date(ZoneTexteDateTitre.Text, controle_date_TitreAnnulation_critere_Minimum, controle_date_TitreAnnulation_critere_Maximum, True, True).Juste
        If Juste = False Then
            Controler_date_TitreAnnulation = False
            VariableMessageErreur = controle_date_TitreAnnulation_Message_Erreur
        ElseIf Juste = Tester Then
            Controler_date_TitreAnnulation = True
        End If

        controle_Numero_TitreAnnulation_Message_Erreur = "Taper le numero du titre"
        ' Unlike Texte_Chifre and Texte_date, Texte_Numero returns the Boolean directly.
        Juste = Texte_Numero(ZoneTexteNumero.Text)
        If Juste = False Then
            Controler_Numero_TitreAnnulation = False
            VariableMessageErreur = controle_Numero_TitreAnnulation_Message_Erreur
        ElseIf Juste = Tester Then
            Controler_Numero_TitreAnnulation = True
        End If

        controle_Texte_TitreAnnulation_ID_TitrePerceptionEmis_Message_Erreur = "Identificateur chapitre auto. importer"
        ' Checks the hidden identifier label with a length argument of 10. This message matches no
        ' text box, so a failure here only shows the message and leaves focus where it was.
        Juste = Texte_Texte(EtiquetteID_TitrePerceptionEmis.Text, 10)
        If Juste = False Then
            Controler_ID_TitrePerceptionEmis = False
            VariableMessageErreur = controle_Texte_TitreAnnulation_ID_TitrePerceptionEmis_Message_Erreur
        ElseIf Juste = Tester Then
            Controler_ID_TitrePerceptionEmis = True
        End If

        controle_Texte_TitreAnnulation_Identification_Message_Erreur = "Identificateur titre auto calculer par le system"
        ' This message is the same string as the one for EtiquetteID_TitrePerceptionEmi further
        ' down, so the two failures show identical text.
        Juste = Texte_Texte(EtiquetteIdentification.Text, 10)
        If Juste = False Then
            Controler_Identification_TitreAnnulation = False
            VariableMessageErreur = controle_Texte_TitreAnnulation_Identification_Message_Erreur
        ElseIf Juste = Tester Then
            Controler_Identification_TitreAnnulation = True
        End If

        ' The three label amounts reuse the message "Taper le montant du TP" from the typed
        ' amount. If one of them is the last failure, the focus test cannot tell them apart and
        ' moves focus to ZoneTexteMontant.
        controle_Double_Titre_MontantReste_Message_Erreur = "Taper le montant du TP"
        controle_Double_Titre_MontantReste_critere_Minimum = Val(EtiquetteMontantReste.Text)
        controle_Double_Titre_MontantReste_critere_Maximum = Val(EtiquetteMontantReste.Text)
        Juste = Texte_Chifre(EtiquetteMontantReste.Text, controle_Double_Titre_MontantReste_critere_Minimum, controle_Double_Titre_MontantReste_critere_Minimum, True, True).Juste
        If Juste = False Then
            Controler_Double_Titre_MontantReste = False
            VariableMessageErreur = controle_Double_Titre_MontantReste_Message_Erreur
        ElseIf Juste = Tester Then
            Controler_Double_Titre_MontantReste = True
        End If

        controle_Double_Titre_MontantRecouvrer_Message_Erreur = "Taper le montant du TP"
        controle_Double_Titre_MontantRecouvrer_critere_Minimum = Val(EtiquetteMontantRecouvrer.Text)
        controle_Double_Titre_MontantRecouvrer_critere_Maximum = Val(EtiquetteMontantRecouvrer.Text)
        Juste = Texte_Chifre(EtiquetteMontantRecouvrer.Text, controle_Double_Titre_MontantRecouvrer_critere_Minimum, controle_Double_Titre_MontantRecouvrer_critere_Minimum, True, True).Juste
        If Juste = False Then
            Controler_Double_Titre_MontantRecouvrer = False
            VariableMessageErreur = controle_Double_Titre_MontantRecouvrer_Message_Erreur
        ElseIf Juste = Tester Then
            Controler_Double_Titre_MontantRecouvrer = True
        End If

        controle_Double_Titre_Montant_Message_Erreur = "Taper le montant du TP"
        controle_Double_Titre_Montant_critere_Minimum = Val(EtiquetteMontant.Text)
        controle_Double_Titre_Montant_critere_Maximum = Val(EtiquetteMontant.Text)
        Juste = Texte_Chifre(EtiquetteMontant.Text, controle_Double_Titre_Montant_critere_Minimum, controle_Double_Titre_Montant_critere_Minimum, True, True).Juste
        If Juste = False Then
            Controler_Double_Titre_Montant = False
            VariableMessageErreur = controle_Double_Titre_Montant_Message_Erreur
        ElseIf Juste = Tester Then
            Controler_Double_Titre_Montant = True
        End If

        controle_Texte_TitrePerceptionEmis_Message_Erreur = "taper la nomination de titre de perception emis"
        ' Description label checked with a length argument of 50, where the identifiers use 10.
        Juste = Texte_Texte(EtiquetteTitrePerceptionEmis.Text, 50)
        If Juste = False Then
            Controler_Texte_TitrePerceptionEmis = False
            VariableMessageErreur = controle_Texte_TitrePerceptionEmis_Message_Erreur
        ElseIf Juste = Tester Then
            Controler_Texte_TitrePerceptionEmis = True
        End If

        controle_date_Titre_Message_Erreur = "taper la date du titre"
        controle_date_Titre_critere_Minimum = DateAdd(DateInterval.Day, 90, Date.Today)
        controle_date_Titre_critere_Maximum = DateAdd(DateInterval.Day, -90, Date.Today)
        ' Same double-call pattern as the annulment date, this time applied to the issued title's
        ' date label.
        controle_date_Titre_Message_Erreur = controle_date_Titre_Message_Erreur & Texte_date(EtiquettedateTitre.Text, controle_date_Titre_critere_Minimum, controle_date_Titre_critere_Maximum, True, True).Message
        Juste = Texte_date(EtiquettedateTitre.Text, controle_date_Titre_critere_Minimum, controle_date_Titre_critere_Maximum, True, True).Juste
        If Juste = False Then
            Controler_date_Titre = False
            VariableMessageErreur = controle_date_Titre_Message_Erreur
        ElseIf Juste = Tester Then
            Controler_date_Titre = True
        End If

        controle_Numero_Titre_Message_Erreur = "Taper le numero du titre"
        ' Same message text as the typed number check, so a failure here also moves focus to
        ' ZoneTexteNumero.
        Juste = Texte_Numero(EtiquetteNumero.Text)
        If Juste = False Then
            Controler_Numero_Titre = False
            VariableMessageErreur = controle_Numero_Titre_Message_Erreur
        ElseIf Juste = Tester Then
            Controler_Numero_Titre = True
        End If

        controle_Texte_Titre_ID_TitrePerceptionEmi_Message_Erreur = "Identificateur titre auto calculer par le system"
        ' Last check in the order: if it fails, its message replaces any earlier one.
        Juste = Texte_Texte(EtiquetteID_TitrePerceptionEmi.Text, 10)
        If Juste = False Then
            Controler_ID_TitrePerceptionEmi_Titre = False
            VariableMessageErreur = controle_Texte_Titre_ID_TitrePerceptionEmi_Message_Erreur
        ElseIf Juste = Tester Then
            Controler_ID_TitrePerceptionEmi_Titre = True
        End If

        ' Combined with And rather than AndAlso. All flags are already computed, so nothing is
        ' skipped, and a single False blocks saving.
        TitreAnnulation_Controler = Controler_ID_TitrePerceptionEmi_Titre And Controler_Numero_Titre And Controler_date_Titre And Controler_Texte_TitrePerceptionEmis And Controler_Double_Titre_Montant And Controler_Double_Titre_MontantRecouvrer And Controler_Double_Titre_MontantReste And Controler_Identification_TitreAnnulation And Controler_ID_TitrePerceptionEmis And Controler_Numero_TitreAnnulation And Controler_date_TitreAnnulation And Controler_Double_TitreAnnulation_Montant
        If TitreAnnulation_Controler = False Then
            action_sur_Retour_Controler = VariableMessageErreur
            ' Picks the box to focus by comparing the final message with the three box messages.
            ' Any other message leaves focus unchanged.
            If action_sur_Retour_Controler = controle_Double_TitreAnnulation_Montant_Message_Erreur Then
                ZoneTexteMontant.Focus()
            ElseIf action_sur_Retour_Controler = controle_date_TitreAnnulation_Message_Erreur Then
                ZoneTexteDateTitre.Focus()
            ElseIf action_sur_Retour_Controler = controle_Numero_TitreAnnulation_Message_Erreur Then
                ZoneTexteNumero.Focus()
            Else
            End If
            ' Shown after the focus change, so the chosen box is active once the message box is
            ' dismissed.
            MsgBox(VariableMessageErreur)
        Else
            Difference_MontantTitreAnnulation_MontantReste = 0
            ' Excess of the typed annulment amount over the remaining amount. For example, typing
            ' 1500 with 1000 remaining gives 500, which creates a Recouvrement of -500 and a
            ' RecetteHortBudgetaire of 500. Typing 800 gives -200 and no extra records.
            Difference_MontantTitreAnnulation_MontantReste = CDbl(ZoneTexteMontant.Text) - CDbl(EtiquetteMontantReste.Text)
            ' Exactly zero or a negative value skips both extra records, and only the annulment
            ' itself is saved.
            If Difference_MontantTitreAnnulation_MontantReste > 0 Then
                Recouvrement.Identification = ""
                Recouvrement.ID_Etablissement = EtiquetteID_Etablissement.Text
                Recouvrement.ID_TitrePerceptionEmis = EtiquetteID_TitrePerceptionEmis.Text
                ' Negated so that the recovery entry offsets the excess amount.
                Recouvrement.Montant = -1 * Difference_MontantTitreAnnulation_MontantReste
                ' Uses the typed annulment date as the recovery date.
                Recouvrement.DateRecouvrement = CDate(ZoneTexteDateTitre.Text)
                Ajouter_Un_Recouvrement(Recouvrement)

                ' DateSizer receives the raw date text, while the other records get a converted
                ' Date.
                RecetteHortBudgetaire.DateSizer = ZoneTexteDateTitre.Text
                ' Gestion is the current calendar year, not the year of the typed date.
                RecetteHortBudgetaire.Gestion = CStr(Year(Date.Today))
                RecetteHortBudgetaire.Identification = ""
                RecetteHortBudgetaire.ID_Etablissement = EtiquetteID_Etablissement.Text
                ' CInt rounds to the nearest integer with ties to even, so 2.5 is stored as 2 and
                ' 3.5 as 4. A value outside the Integer range raises an exception.
                RecetteHortBudgetaire.Montant = CInt(Difference_MontantTitreAnnulation_MontantReste)
                RecetteHortBudgetaire.Recette = "Reduction Titre de perception emis"
                RecetteHortBudgetaire.ID_Rubrique = "00001" ' pour l'instant
                Ajouter_Une_Recette_Hort_Budgetaire(RecetteHortBudgetaire)
            Else
            End If

            ' Built after any extra records, from the three boxes and two labels. CDbl, CDate and
            ' CInt depend on the text having passed the checks above, and CInt fails on a number
            ' outside the Integer range.
            TitreAnnulation.Montant = CDbl(ZoneTexteMontant.Text)
            TitreAnnulation.DateTitre = CDate(ZoneTexteDateTitre.Text)
            TitreAnnulation.Numero = CInt(ZoneTexteNumero.Text)
            TitreAnnulation.ID_TitrePerceptionEmis = EtiquetteID_TitrePerceptionEmis.Text
            TitreAnnulation.Identification = EtiquetteIdentification.Text
            ' Uses the same "Modifier" test as the label color handlers to choose between updating
            ' the existing record and adding a new one. The form closes in both cases.
            If InStr(Me.EtiquetteFenetre.Text, "Modifier") > 0 Then
                Modifier_Un_Titre_Annulation(TitreAnnulation)
                Me.Close()
            Else
                Ajouter_Un_Titre_Annulation(TitreAnnulation)
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes without validating or writing any record.
    ''' </summary>
    Private Sub BoutonAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Disposes the form once it is closed, so a closed instance cannot be shown again.
    ''' </summary>
    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub EtiquetteEtiquettedateTitre_Click(sender As Object, e As EventArgs) Handles EtiquetteEtiquettedateTitre.Click

    End Sub
End Class
