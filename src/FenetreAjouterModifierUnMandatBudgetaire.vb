''' <summary>
''' Collects a budget mandate's number, date and gross amount from three text boxes, alongside
''' establishment details shown in program-filled labels, and either adds a new mandate or modifies
''' an existing one. The mode is read from the title label EtiquetteFenetre: if its text contains
''' "Modifier", the form colours its labels yellow and calls the modify routine on save; otherwise
''' it colours them green-yellow and calls the add routine. Focus handlers show a hint in
''' EtiquetteExplication while a box is active, and key-press handlers filter typed characters per
''' field. Key-down handlers move focus along the chain number, date, gross amount, save button. On
''' save, every field and label is validated and the last failure found is reported, possibly with
''' focus sent back to its box; only when all checks pass is a MandatBudgetaire filled and sent on,
''' after which the form disposes itself.
''' </summary>
Public Class FenetreAjouterModifierUnMandatBudgetaire

    Private Sub ZoneTexteNumero_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteNumero.GotFocus
        ' Puts this hint in the shared explanation label while the number box has focus; the
        ' LostFocus handler below calls the matching helper with the same box and caption label,
        ' so the two calls must stay paired if either control is renamed.
        Affichage_Avec_Curseur(ZoneTexteNumero, EtiquetteZoneTexteNumero, "taper le numero de Mandat", EtiquetteExplication)

    End Sub
    Private Sub ZoneTexteNumero_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteNumero.LostFocus
        Affichage_Sons_Curseur(ZoneTexteNumero, EtiquetteZoneTexteNumero, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteNumero_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteNumero.KeyDown
        ' Number is the first field in the entry chain, so instead of a previous field it passes
        ' the form itself to the closing variant of the move helper; the next field is the date
        ' box.
        Deplacer_Curseur_Fermer_Fenetre(Me, ZoneTexteDateMandat, e.KeyCode)
    End Sub
    Private Sub ZoneTexteNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteNumero.KeyPress
        ' Character code 8 is Backspace; it is let through untouched so the user can still delete,
        ' while every other character is replaced by whatever Caractaire_Numero returns for it.
        If Asc(e.KeyChar) <> 8 Then
            e.KeyChar = Caractaire_Numero(e.KeyChar)
        End If
    End Sub
    Private Sub ZoneTexteNumero_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteNumero.KeyUp
    End Sub

    Private Sub ZoneTexteDateMandat_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteDateMandat.GotFocus
        ' Same hint mechanism as the number box, with its own caption label and text.
        Affichage_Avec_Curseur(ZoneTexteDateMandat, EtiquetteZoneTexteDateMandat, "taper la date du Mandat", EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteDateMandat_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteDateMandat.LostFocus
        Affichage_Sons_Curseur(ZoneTexteDateMandat, EtiquetteZoneTexteDateMandat, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteDateMandat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteDateMandat.KeyDown
        ' The date box sits between the number box (previous) and the gross amount box (next) in
        ' the entry chain.
        Deplacer_Curseur(ZoneTexteNumero, ZoneTexteMontantBrut, e.KeyCode)
    End Sub
    Private Sub ZoneTexteDateMandat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteDateMandat.KeyPress
        If Asc(e.KeyChar) <> 8 Then
            ' Same Backspace exception as the number box, but typed characters go through the date
            ' filter instead.
            e.KeyChar = Caractaire_Date(e.KeyChar)
        End If
    End Sub
    Private Sub ZoneTexteDateMandat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteDateMandat.KeyUp
    End Sub

    Private Sub ZoneTexteMontantBrut_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteMontantBrut.GotFocus

        ' Hint text here matches the message used by the save handler when the amount check fails.
        Affichage_Avec_Curseur(ZoneTexteMontantBrut, EtiquetteZoneTexteMontantBrut, "taper le montant brut", EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteMontantBrut_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneTexteMontantBrut.LostFocus
        Affichage_Sons_Curseur(ZoneTexteMontantBrut, EtiquetteZoneTexteMontantBrut, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteMontantBrut_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontantBrut.KeyDown
        ' Gross amount is the last text field, so its next target is the save button rather than
        ' another box.
        Deplacer_Curseur(ZoneTexteDateMandat, BoutonEnregistrer, e.KeyCode)
    End Sub
    Private Sub ZoneTexteMontantBrut_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteMontantBrut.KeyPress
        If Asc(e.KeyChar) <> 8 Then
            ' Amount characters pass through the digit filter; Backspace is again exempt.
            e.KeyChar = Caractaire_Chifre(e.KeyChar)
        End If
    End Sub


    Private Sub BoutonEnregistrer_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.GotFocus
        ' The button has no caption label, so the button-specific helpers take only the button,
        ' the hint and the explanation label.
        Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)

    End Sub
    Private Sub BoutonEnregistrer_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.LostFocus
        Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)

    End Sub

    Private Sub BoutonEnregistrer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BoutonEnregistrer.KeyDown
        ' From the save button the only move offered is back to the gross amount box, through the
        ' Echap variant of the move helper.
        Deplacer_Curseur_Echap(ZoneTexteMontantBrut, e.KeyCode)

    End Sub
    Private Sub ZoneTexteMontantBrut_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontantBrut.KeyUp

    End Sub

    ''' <summary>
    ''' Runs each time the identification label's text is set, so the colour reflects the mode at
    ''' that moment; the title label must already hold its final text when this label is filled, or
    ''' the wrong colour stays.
    ''' </summary>
    Private Sub EtiquetteIdentification_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteIdentification.TextChanged

        Dim Result_Find As Integer
        ' InStr returns a 1-based position, or 0 when "Modifier" is absent, so any positive result
        ' means modify mode; for example a title "Modifier un mandat" gives 1 and selects yellow.
        Result_Find = InStr(Me.EtiquetteFenetre.Text, "Modifier")

        If Result_Find > 0 Then
            Me.EtiquetteIdentification.BackColor = Color.Yellow
            Me.EtiquetteExplication.BackColor = Color.Yellow
            Me.EtiquetteFenetre.BackColor = Color.Yellow
        Else
            Me.EtiquetteIdentification.BackColor = Color.GreenYellow
            Me.EtiquetteExplication.BackColor = Color.GreenYellow
            Me.EtiquetteFenetre.BackColor = Color.GreenYellow
        End If

    End Sub

    ''' <summary>
    ''' This also handles the minister label, and it colours both the establishment and minister labels.
    ''' </summary>
    Private Sub EtiquetteID_Etablissement_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteID_Etablissement.TextChanged, EtiquetteID_Minister.TextChanged

        Dim Result_Find As Integer
        ' Same mode test as the identification handler, recolouring both establishment ID labels
        ' together with the explanation and title labels.
        Result_Find = InStr(Me.EtiquetteFenetre.Text, "Modifier")

        If Result_Find > 0 Then
            Me.EtiquetteID_Etablissement.BackColor = Color.Yellow
            Me.EtiquetteID_Minister.BackColor = Color.Yellow
            Me.EtiquetteExplication.BackColor = Color.Yellow
            Me.EtiquetteFenetre.BackColor = Color.Yellow
        Else
            Me.EtiquetteID_Etablissement.BackColor = Color.GreenYellow
            Me.EtiquetteID_Minister.BackColor = Color.GreenYellow
            Me.EtiquetteExplication.BackColor = Color.GreenYellow
            Me.EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    Private Sub EtiquetteEtablissement_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteEtablissement.TextChanged

        Dim Result_Find As Integer
        ' Same yellow or green-yellow choice, applied to the establishment name label whenever its
        ' text changes.
        Result_Find = InStr(Me.EtiquetteFenetre.Text, "Modifier")

        If Result_Find > 0 Then
            Me.EtiquetteEtablissement.BackColor = Color.Yellow
            Me.EtiquetteExplication.BackColor = Color.Yellow
            Me.EtiquetteFenetre.BackColor = Color.Yellow
        Else
            Me.EtiquetteEtablissement.BackColor = Color.GreenYellow
            Me.EtiquetteExplication.BackColor = Color.GreenYellow
            Me.EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    Private Sub EtiquetteCodification_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteCodificationEtablissement.TextChanged

        Dim Result_Find As Integer
        ' The codification handler also recolours EtiquetteEtatCompte, which no other handler in
        ' this form touches, so that label follows the mode only when the codification text
        ' changes.
        Result_Find = InStr(Me.EtiquetteFenetre.Text, "Modifier")

        If Result_Find > 0 Then
            Me.EtiquetteCodificationEtablissement.BackColor = Color.Yellow
            Me.EtiquetteExplication.BackColor = Color.Yellow
            Me.EtiquetteFenetre.BackColor = Color.Yellow
            Me.EtiquetteEtatCompte.BackColor = Color.Yellow
        Else
            Me.EtiquetteCodificationEtablissement.BackColor = Color.GreenYellow
            Me.EtiquetteExplication.BackColor = Color.GreenYellow
            Me.EtiquetteFenetre.BackColor = Color.GreenYellow
            Me.EtiquetteEtatCompte.BackColor = Color.GreenYellow
        End If
    End Sub

    Private Sub EtiquetteAdresse_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteAdresse.TextChanged
        Dim Result_Find As Integer
        ' Same mode-driven recolouring for the address label.
        Result_Find = InStr(Me.EtiquetteFenetre.Text, "Modifier")

        If Result_Find > 0 Then
            Me.EtiquetteAdresse.BackColor = Color.Yellow
            Me.EtiquetteExplication.BackColor = Color.Yellow
            Me.EtiquetteFenetre.BackColor = Color.Yellow
        Else
            Me.EtiquetteAdresse.BackColor = Color.GreenYellow
            Me.EtiquetteExplication.BackColor = Color.GreenYellow
            Me.EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    Private Sub EtiquetteCompteGeneral_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteCompteGeneral.TextChanged
        Dim Result_Find As Integer
        ' Same mode-driven recolouring for the general account label.
        Result_Find = InStr(Me.EtiquetteFenetre.Text, "Modifier")

        If Result_Find > 0 Then
            Me.EtiquetteCompteGeneral.BackColor = Color.Yellow
            Me.EtiquetteExplication.BackColor = Color.Yellow
            Me.EtiquetteFenetre.BackColor = Color.Yellow
        Else
            Me.EtiquetteCompteGeneral.BackColor = Color.GreenYellow
            Me.EtiquetteExplication.BackColor = Color.GreenYellow
            Me.EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    ''' <summary>
    ''' Runs nine checks in a fixed order, records each in its own flag, keeps one message for
    ''' reporting, and saves only when every flag is True.
    ''' </summary>
    Private Sub BoutonEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.Click

        Dim Adresse As Boolean
        Dim Code As Boolean
        Dim CompteGeneral As Boolean
        Dim Designation As Boolean
        Dim ID_Etablissement As Boolean
        Dim Identification As Boolean
        Dim DateMandat As Boolean
        Dim MontantBrut As Boolean
        Dim Numero As Boolean
        ' Juste stays True throughout, so each ElseIf below that compares a result to it is simply
        ' a True test; the status flags declared above start False and become True only through
        ' that branch.
        Dim Juste As Boolean = True
        Dim MontantDefini, pas As Double
        Dim DateMaximal, DateMinimal As Date
        Dim Message As String = ""
        Dim TextMsg_Texte_Va_Adresse, TextMsg_Texte_Va_Code, TextMsg_Texte_Va_CompteGeneral, TextMsg_Texte_Va_Designation As String
        Dim TextMsg_Texte_Va_ID_Etablissement, TextMsg_Texte_Identification, TextMsg_Texte_Date As String
        Dim TextMsg_Texte_Chifre As String = "taper le montant brut"

        ' The allowed amount is read from EtiquetteEtatCompte with Val, which takes the leading
        ' numeric part and yields 0 for text that does not start with a number; it is passed with
        ' a step of 0.01 and two True flags to Texte_Chifre, and only that result's Juste is used.
        MontantDefini = Val(EtiquetteEtatCompte.Text)
        pas = Val(0.01)
        Dim Result_Texte_Chifre As Boolean = Texte_Chifre(ZoneTexteMontantBrut.Text, MontantDefini, pas, True, True).Juste

        If Result_Texte_Chifre = False Then
            MontantBrut = False
            ' Each failing check overwrites Message, so after all nine it holds the text of the
            ' last failure in this order: amount, date, number, general account, address, code,
            ' designation, establishment ID, identification.
            Message = TextMsg_Texte_Chifre
        ElseIf Result_Texte_Chifre = Juste Then
            MontantBrut = True
        End If

        TextMsg_Texte_Date = "taper la date du Mandat"
        DateMaximal = DateGestionEtablissement.Maximal
        DateMinimal = DateGestionEtablissement.Minimal
        ' The date hint is extended with the helper's own message; because Select Case later
        ' compares against this same variable, the combined text still routes focus to the date
        ' box.
        TextMsg_Texte_Date = TextMsg_Texte_Date & Texte_date(ZoneTexteDateMandat.Text, DateMaximal, DateMinimal, True, True).Message
        ' Texte_date is called a second time with the same arguments, here to read its Juste
        ' result.
        Dim Result_Texte_Date As Boolean = Texte_date(ZoneTexteDateMandat.Text, DateMaximal, DateMinimal, True, True).Juste

        If Result_Texte_Date = False Then
            DateMandat = False
            Message = TextMsg_Texte_Date
        ElseIf Result_Texte_Date = Juste Then
            DateMandat = True
        End If

        Dim TextMsg_Texte_Numero As String = "taper numero de Mandat"
        ' Unlike the amount and date helpers, Texte_Numero returns a Boolean directly rather than
        ' a result carrying Juste.
        Dim Result_Texte_Numero As Boolean = Texte_Numero(ZoneTexteNumero.Text)

        If Result_Texte_Numero = False Then
            Numero = False
            Message = TextMsg_Texte_Numero
        ElseIf Result_Texte_Numero = Juste Then
            Numero = True
        End If

        ''''''''''''''''''''''''''''''TEXTE''''''''''''''''''''''''''''''''''''''''''''''''''''
        TextMsg_Texte_Va_CompteGeneral = "compte general etablissement auto. importer par le system"
        ' The five establishment labels are filled by the program, not typed; each is checked with
        ' Texte_Texte against a number (10 or 50) passed alongside the text.
        Dim Result_Texte_Texte_CompteGeneral As Boolean = Texte_Texte(EtiquetteCompteGeneral.Text, 10)

        If Result_Texte_Texte_CompteGeneral = False Then
            CompteGeneral = False
            Message = TextMsg_Texte_Va_CompteGeneral
        ElseIf Result_Texte_Texte_CompteGeneral = Juste Then
            CompteGeneral = True
        End If

        TextMsg_Texte_Va_Adresse = "adresse etablissement auto. importer par le system"
        Dim Result_Texte_Texte_Adresse As Boolean = Texte_Texte(EtiquetteAdresse.Text, 50)

        If Result_Texte_Texte_Adresse = False Then
            Adresse = False
            Message = TextMsg_Texte_Va_Adresse
        ElseIf Result_Texte_Texte_Adresse = Juste Then
            Adresse = True
        End If

        TextMsg_Texte_Va_Code = "code etablissement auto. importer par le system"
        Dim Result_Texte_Texte_Code As Boolean = Texte_Texte(EtiquetteCodificationEtablissement.Text, 10)

        If Result_Texte_Texte_Code = False Then
            Code = False
            Message = TextMsg_Texte_Va_Code
        ElseIf Result_Texte_Texte_Code = Juste Then
            Code = True
        End If

        TextMsg_Texte_Va_Designation = "Nom etablissement auto. importer par le system"
        Dim Result_Texte_Texte_Designation As Boolean = Texte_Texte(EtiquetteEtablissement.Text, 50)

        If Result_Texte_Texte_Designation = False Then
            Designation = False
            Message = TextMsg_Texte_Va_Designation
        ElseIf Result_Texte_Texte_Designation = Juste Then
            Designation = True
        End If

        TextMsg_Texte_Va_ID_Etablissement = "Identificateur etablissement auto. importer par le system"
        Dim Result_Texte_Texte_ID_Etablissement As Boolean = Texte_Texte(EtiquetteID_Etablissement.Text, 10)

        If Result_Texte_Texte_ID_Etablissement = False Then
            ID_Etablissement = False
            Message = TextMsg_Texte_Va_ID_Etablissement
        ElseIf Result_Texte_Texte_ID_Etablissement = Juste Then
            ID_Etablissement = True
        End If

        TextMsg_Texte_Identification = "Identificateur etablissement auto. inporter par le system"
        Dim Result_Texte_Texte_Identification As Boolean = Texte_Texte(EtiquetteIdentification.Text, 10)

        If Result_Texte_Texte_Identification = False Then
            Identification = False
            Message = TextMsg_Texte_Identification
        ElseIf Result_Texte_Texte_Identification = Juste Then
            Identification = True
        End If

        ' All nine flags must be True; one False flag, even from a program-filled label, blocks
        ' saving.
        Dim MaJuste As Boolean = Identification And Numero And DateMandat And MontantBrut And ID_Etablissement And Designation And Code And Adresse And CompteGeneral
        Dim MandatBudget As MandatBudgetaire

        If MaJuste = False Then

            ' Focus moves only when the last failure is one of the three typed fields; for
            ' example, if amount and address both fail, Message holds the address text, no case
            ' matches, and only the message box appears.
            Select Case Message

                Case TextMsg_Texte_Chifre

                    ZoneTexteMontantBrut.Focus()
                Case TextMsg_Texte_Date

                    ZoneTexteDateMandat.Focus()
                Case TextMsg_Texte_Numero

                    ZoneTexteNumero.Focus()
            End Select

            MsgBox(Message)
        Else

            ' These conversions run only after validation passed; CDbl, CDate and CInt follow the
            ' current culture, so the texts must parse the way the validators accepted them, or an
            ' exception is raised here.
            MandatBudget.MontantBrut = CDbl(Me.ZoneTexteMontantBrut.Text)
            MandatBudget.DateMandat = CDate(Me.ZoneTexteDateMandat.Text)
            MandatBudget.Numero = CInt(Me.ZoneTexteNumero.Text)
            MandatBudget.ID_Etablissement = Me.EtiquetteID_Etablissement.Text
            MandatBudget.Identification = Me.EtiquetteIdentification.Text

            ' The same title-label test used for colouring decides whether the mandate is modified
            ' or added.
            If InStr(Me.EtiquetteFenetre.Text, "Modifier") > 0 Then

                ' The modify routine's return value is not read, and the form is disposed right
                ' after the call.
                Modifier_Un_Mandat_Budgetaire(MandatBudget)
                Me.Dispose()
            Else
                ' A False result from adding is reported as an already-used number, and the form
                ' stays open so the user can change it; only a True result closes the form.
                Dim Result As Boolean = Ajouter_Un_Mandat_Budgetaire(MandatBudget)

                If Result = False Then
                    MsgBox("le numero existe deja")
                ElseIf Result = Juste Then
                    Me.Dispose()
                End If
            End If
        End If

    End Sub

    Private Sub BoutonAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click

        ' Cancel disposes the form at once, with no validation or save, so typed values are
        ' discarded.
        Me.Dispose()

    End Sub

    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Closing the window by any other means also disposes the form.
        Me.Dispose()
    End Sub

    Private Sub EtiquetteCodificationEtablissement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteCodificationEtablissement.Click

    End Sub

    Private Sub ZoneTexteNumero_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteNumero.TextChanged

    End Sub

    Private Sub FenetreAjouterModifierUnMandatBudgetaire_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub EtiquetteIdentification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteIdentification.Click

    End Sub
End Class
