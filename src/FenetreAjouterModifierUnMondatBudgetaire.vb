''' <summary>
''' Collects a mandate number, a date and a gross amount typed by the user, together with
''' establishment details that arrive as label text, and saves them as one record. Each text box's
''' focus events show and clear a prompt in EtiquetteExplication, its KeyDown passes the key to
''' navigation helpers, and its KeyPress filters the typed character. The TextChanged handlers on
''' the labels recolour the form. BoutonEnregistrer_Click validates every value and passes the
''' record to either Modifier_Un_Mondat_Budgetaire or Ajouter_Un_Mondat_Budgetaire. The mode is
''' whether EtiquetteFenetre.Text contains "Modifier", and both the colouring and the save step read
''' it at the moment they run.
''' </summary>
Public Class FenetreAjouterModifierUnMondatBudgetaire

    Private Sub ZoneTexteNumero_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteNumero.GotFocus
        ' The prompt given here is shown in EtiquetteExplication while this field has focus, and
        ' the LostFocus handler below clears it through the matching helper.
        Affichage_Avec_Curseur(ZoneTexteNumero, EtiquetteZoneTexteNumero, "taper le numero de mondat", EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteNumero_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteNumero.LostFocus
        Affichage_Sons_Curseur(ZoneTexteNumero, EtiquetteZoneTexteNumero, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteNumero_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteNumero.KeyDown
        ' The number is the first field in the entry order. Instead of a previous field, the form
        ' itself is passed, alongside the date field that follows.
        Deplacer_Curseur_Fermer_Fenetre(Me, ZoneTexteDateMondat, e.KeyCode)
    End Sub

    Private Sub ZoneTexteNumero_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteNumero.KeyPress
        ' Keys.Back is 8, the same code as the backspace character, so backspace is let through
        ' untouched and the user can always delete.
        If Asc(e.KeyChar) = Keys.Back Then Exit Sub
        ' Assigning e.KeyChar replaces the character that will be inserted, so the text box
        ' receives whatever Caractaire_Numero returns for the typed key.
        e.KeyChar = Caractaire_Numero(e.KeyChar)
    End Sub

    Private Sub ZoneTexteNumero_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteNumero.KeyUp

    End Sub

    Private Sub ZoneTexteDateMondat_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteDateMondat.GotFocus
        Affichage_Avec_Curseur(ZoneTexteDateMondat, EtiquetteZoneTexteDateMondat, "taper la date du mondat", EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteDateMondat_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteDateMondat.LostFocus
        Affichage_Sons_Curseur(ZoneTexteDateMondat, EtiquetteZoneTexteDateMondat, EtiquetteExplication)
    End Sub
    Private Sub ZoneTexteDateMondat_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteDateMondat.KeyDown
        ' The arguments encode the entry order Numero, then DateMondat, then MontantBrut, then
        ' BoutonEnregistrer. This field receives its neighbours on either side.
        Deplacer_Curseur(ZoneTexteNumero, ZoneTexteMontantBrut, e.KeyCode)
    End Sub

    Private Sub ZoneTexteDateMondat_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteDateMondat.KeyPress
        If Asc(e.KeyChar) = Keys.Back Then Exit Sub
        ' Same filtering as the number field, using the date-specific helper, so the date is
        ' accepted in whatever characters Caractaire_Date lets through.
        e.KeyChar = Caractaire_Date(e.KeyChar)
    End Sub

    Private Sub ZoneTexteDateMondat_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteDateMondat.KeyUp
    End Sub


    Private Sub ZoneTexteMontantBrut_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteMontantBrut.GotFocus
        Affichage_Avec_Curseur(ZoneTexteMontantBrut, EtiquetteZoneTexteMontantBrut, "taper le montant brut", EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteMontantBrut_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteMontantBrut.LostFocus
        Affichage_Sons_Curseur(ZoneTexteMontantBrut, EtiquetteZoneTexteMontantBrut, EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteMontantBrut_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontantBrut.KeyDown
        ' The amount is the last text field. Its next neighbour is the save button, which closes
        ' the navigation chain.
        Deplacer_Curseur(ZoneTexteDateMondat, BoutonEnregistrer, e.KeyCode)
    End Sub

    Private Sub ZoneTexteMontantBrut_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteMontantBrut.KeyPress
        If Asc(e.KeyChar) = Keys.Back Then Exit Sub
        ' The amount characters go through Caractaire_Chifre, while the number field uses
        ' Caractaire_Numero.
        e.KeyChar = Caractaire_Chifre(e.KeyChar)
    End Sub
    Private Sub BoutonEnregistrer_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.GotFocus
        ' The button gets its own display helpers because there is no companion label to
        ' highlight, only the explanation line.
        Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)
    End Sub

    Private Sub BoutonEnregistrer_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.LostFocus
        Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)
    End Sub

    Private Sub BoutonEnregistrer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BoutonEnregistrer.KeyDown
        ' The button has only a preceding field to return to, so only the amount box is passed
        ' with the key.
        Deplacer_Curseur_Echap(ZoneTexteMontantBrut, e.KeyCode)
    End Sub
    Private Sub ZoneTexteMontantBrut_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontantBrut.KeyUp
    End Sub
    Private Sub EtiquetteIdentification_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteIdentification.TextChanged
        Dim n As Integer
        ' InStr returns the 1-based position of "Modifier", or 0 when it is absent, so any
        ' positive result means edit mode. Example: "Modifier un mondat" gives 1, and "Ajouter un
        ' mondat" gives 0.
        n = InStr(EtiquetteFenetre.Text, "Modifier")
        ' Edit mode paints yellow and add mode paints green-yellow. Because the test runs when the
        ' label text changes, EtiquetteFenetre.Text must already hold its final value before the
        ' labels are filled, or the colours follow the old mode.
        If n > 0 Then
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
    ''' This also handles ID_Minister changes, and it recolours both the ID_Etablissement and ID_Minister labels.
    ''' </summary>
    Private Sub EtiquetteID_Etablissement_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteID_Etablissement.TextChanged, EtiquetteID_Minister.TextChanged
        Dim n As Integer
        n = InStr(EtiquetteFenetre.Text, "Modifier")
        ' Because this handler serves both labels, a change to either one repaints the pair
        ' together with the explanation and window labels.
        If n > 0 Then
            EtiquetteID_Etablissement.BackColor = Color.Yellow
            EtiquetteID_Minister.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteID_Etablissement.BackColor = Color.GreenYellow
            EtiquetteID_Minister.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    Private Sub EtiquetteEtablissement_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteEtablissement.TextChanged
        Dim n As Integer
        n = InStr(EtiquetteFenetre.Text, "Modifier")
        If n > 0 Then
            EtiquetteEtablissement.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteEtablissement.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    Private Sub EtiquetteCodification_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteCodificationEtablissement.TextChanged
        Dim n As Integer
        n = InStr(EtiquetteFenetre.Text, "Modifier")
        ' Besides its own label, this handler also repaints EtiquetteEtatCompte, the label that
        ' supplies the limit value for the amount check in BoutonEnregistrer_Click.
        If n > 0 Then
            EtiquetteCodificationEtablissement.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
            EtiquetteEtatCompte.BackColor = Color.Yellow
        Else
            EtiquetteCodificationEtablissement.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
            EtiquetteEtatCompte.BackColor = Color.GreenYellow
        End If
    End Sub

    Private Sub EtiquetteAdresse_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteAdresse.TextChanged
        Dim n As Integer
        n = InStr(EtiquetteFenetre.Text, "Modifier")
        If n > 0 Then
            EtiquetteAdresse.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteAdresse.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub

    Private Sub EtiquetteCompteGeneral_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteCompteGeneral.TextChanged
        Dim n As Integer
        n = InStr(EtiquetteFenetre.Text, "Modifier")
        If n > 0 Then
            EtiquetteCompteGeneral.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else
            EtiquetteCompteGeneral.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow
        End If
    End Sub
    Private Sub BoutonEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.Click

        ' The checks below run in a fixed order, and each failure overwrites Message. Only the
        ' last failing check therefore decides which text is shown and which field gets focus.
        Dim ControleFonctionInstruction As Boolean = True

        Dim Message As String = ""
        'Message d'explication 
        Dim MessageExplicationIdentification As String
        Dim MessageExplicationEtablissement As String
        Dim MessageExplicationAdresse As String
        Dim MessageExplicationCodificationEtablissement As String
        Dim MessageExplicationNumero As String
        Dim MessageExplicationCompteGeneral As String
        Dim MessageExplicationID_Etablissement As String
        Dim MessageExplicationDate As String
        Dim MessageExplicationMontantBrutFaux As String = "taper le montant brut"

        'Controles de Resultat
        Dim ControleJusteIdentification As Boolean
        Dim ControleJusteEtablissement As Boolean
        Dim ControleJusteAdresse As Boolean
        Dim ControleJusteCodificationEtablissement As Boolean
        Dim ControleJusteNumero As Boolean
        Dim ControleJusteCompteGeneral As Boolean
        Dim ControleJusteID_Etablissement As Boolean
        Dim ControleJusteDate As Boolean
        Dim ControleJusteMontantBrut As Boolean


        'Calculer montant brut
        Dim MontantGeneral As Double = Val(EtiquetteEtatCompte.Text)
        ' Val of the Double 0.01 yields 0.01. It is passed to Texte_Chifre after MontantGeneral,
        ' in the same order the date check uses for DateMax and DateMin.
        Dim MontantZero As Double = Val(0.01)
        Dim MontantBrutBudgetaire = Texte_Chifre(ZoneTexteMontantBrut.Text, MontantGeneral, MontantZero, True, True)


        ' The Juste flag from the helper's result decides validity. On failure the plain prompt
        ' text becomes the message, which is what the focus Select Case below matches against.
        If MontantBrutBudgetaire.Juste = False Then
            ControleJusteMontantBrut = False
            Message = MessageExplicationMontantBrutFaux
        Else
            If MontantBrutBudgetaire.Juste = True Then
                ControleJusteMontantBrut = True
            End If
        End If


        MessageExplicationDate = "taper la date du mondat"
        Dim DateMax As Date = Today
        ' The accepted window runs from 90 days before today up to today, so it covers 91 calendar
        ' days including today.
        Dim DateMin As Date = DateAdd(DateInterval.Day, -90, Today)
        ' The helper's own Message is appended to the prompt. The combined string is stored in
        ' MessageExplicationDate, so the Select Case below still matches it exactly.
        MessageExplicationDate = MessageExplicationDate & Texte_date(ZoneTexteDateMondat.Text, DateMax, DateMin, True, True).Message

        ' The date is validated again here with the same arguments, and this second result
        ' supplies the Juste flag used for the decision.
        Dim DateMoment = Texte_date(ZoneTexteDateMondat.Text, DateMax, DateMin, True, True)
        If DateMoment.Juste = False Then
            ControleJusteDate = False
            Message = MessageExplicationDate
        Else
            If DateMoment.Juste = True Then
                ControleJusteDate = True
            End If
        End If

        MessageExplicationNumero = "taper numero de mondat"


        'Controle numero


        Select Case Texte_Numero(ZoneTexteNumero.Text)
            Case False
                ControleJusteNumero = False
                Message = MessageExplicationNumero
            Case True
                ControleJusteNumero = True
        End Select

        MessageExplicationCompteGeneral = "compte general etablissement auto. importer par le system"

        'Controle Compte General
        Select Case Texte_Texte(EtiquetteCompteGeneral.Text, 10)
            Case False
                ControleJusteCompteGeneral = False
                Message = MessageExplicationCompteGeneral
            Case True
                ControleJusteCompteGeneral = True
        End Select

        MessageExplicationAdresse = "adresse etablissement auto. importer par le system"

        'Controle Adresse
        Select Case Texte_Texte(EtiquetteAdresse.Text, 50)
            Case False
                ControleJusteAdresse = False
                Message = MessageExplicationAdresse
            Case True
                ControleJusteAdresse = True
        End Select
        MessageExplicationCodificationEtablissement = "code etablissement auto. importer par le system"

        'Controle code etablissement
        Select Case Texte_Texte(EtiquetteCodificationEtablissement.Text, 10)
            Case False
                ControleJusteCodificationEtablissement = False
                Message = MessageExplicationCodificationEtablissement
            Case True
                ControleJusteCodificationEtablissement = True
        End Select

        MessageExplicationEtablissement = "Nom etablissement auto. importer par le system"

        'Controle Etablissement
        Select Case Texte_Texte(EtiquetteEtablissement.Text, 50)
            Case False
                ControleJusteEtablissement = False
                Message = MessageExplicationEtablissement
            Case True
                ControleJusteEtablissement = True
        End Select

        MessageExplicationID_Etablissement = "Identificateur etablissement auto. importer par le system"

        'Controle ID Etablissement
        Select Case Texte_Texte(EtiquetteID_Etablissement.Text, 10)
            Case False
                ControleJusteID_Etablissement = False
                Message = MessageExplicationID_Etablissement
            Case True
                ControleJusteID_Etablissement = True
        End Select

        MessageExplicationIdentification = "Identificateur etablissement auto. inporter par le system"

        'Controle Identification
        Select Case Texte_Texte(EtiquetteIdentification.Text, 10)
            Case False
                ControleJusteIdentification = False
                Message = MessageExplicationIdentification
            Case True
                ControleJusteIdentification = True
        End Select

        ' And is used on plain Booleans, so every one of the nine flags must be True for the save
        ' to go ahead.
        ControleFonctionInstruction = (ControleJusteIdentification And ControleJusteNumero And ControleJusteDate And ControleJusteMontantBrut And ControleJusteID_Etablissement And ControleJusteEtablissement And ControleJusteCodificationEtablissement And ControleJusteAdresse And ControleJusteCompteGeneral)

        If ControleFonctionInstruction = False Then
            Dim ZoneErronee As String
            ZoneErronee = Message

            ' Only the three typed fields get focus back. A failure from a label check falls to
            ' Case Else, where the message is shown without moving focus.
            Select Case ZoneErronee


                Case MessageExplicationMontantBrutFaux
                    ZoneTexteMontantBrut.Focus()



                Case MessageExplicationDate
                    ZoneTexteDateMondat.Focus()



                Case MessageExplicationNumero
                    ZoneTexteNumero.Focus()

                Case Else

            End Select

            ' The message is shown, and Exit Sub then leaves the form open with nothing saved, so
            ' the user can correct the field and press the button again.
            MsgBox(Message)
            Exit Sub

        End If

        'Crée un mondat
        Dim MondatNouveau As Operations_Sur_Tableau_Mondats_Budgetaires.MondatBudgetaire


        ' The record is built from the raw text of the boxes and labels. The amount and the date
        ' are stored as typed, after the checks above have accepted them.
        MondatNouveau.MontantBrut = ZoneTexteMontantBrut.Text
        MondatNouveau.DateMondat = ZoneTexteDateMondat.Text
        MondatNouveau.Numero = ZoneTexteNumero.Text
        MondatNouveau.ID_Etablissement = EtiquetteID_Etablissement.Text
        MondatNouveau.Identification = EtiquetteIdentification.Text

        'Modifier un mondat budgetaire si la fenetre est modifier
        If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then

            Modifier_Un_Mondat_Budgetaire(MondatNouveau)

            ' Closing triggers the FormClosed handler, which disposes the form, so each add or
            ' edit needs a new instance of the window.
            Close()

        Else ' Ajouter un mondat budgetaire si la fenetre est ajouter

            Ajouter_Un_Mondat_Budgetaire(MondatNouveau)


            Close()
        End If
    End Sub

    Private Sub BoutonAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click
        ' Cancelling saves nothing. The form closes and is disposed the same way as after a save.
        Close()
    End Sub

    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Dispose runs on every close, whether after a save or a cancel. A closed instance cannot
        ' be shown again.
        Dispose()
    End Sub

    Private Sub EtiquetteCodificationEtablissement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteCodificationEtablissement.Click

    End Sub

    Private Sub ZoneTexteNumero_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteNumero.TextChanged

    End Sub

    ''' <summary>
    ''' Load does nothing, so the mode text and the establishment labels only take the values set on
    ''' the controls by code outside this form.
    ''' </summary>
    Private Sub FenetreAjouterModifierUnMondatBudgetaire_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub EtiquetteIdentification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteIdentification.Click

    End Sub
End Class
