''' <summary>
''' Lets the user pick an establishment and a management year, then hands the choice to
''' FenetreGestionBudgetEtablissementsPublics. The identifier list and the name list are filled from
''' the Etablissements table on Load and again on every activation. Picking a name fills this form's
''' labels with that establishment's data and its ministry's data. Keyboard handlers chain focus
''' from the identifier list to the name list, the year list and the validate button, and the focus
''' handlers show a hint in EtiquetteExplication. Saving checks every list and label before passing
''' anything on, and whether a "Modifier" title is present decides the colours and what is copied.
''' Two more buttons open FenetreAjouterModifierUnEtablissement, one to add an establishment and one
''' to edit the selected one.
''' </summary>
Public Class FenetreSelectionnerUnEtablissement
    ''' <summary>
    ''' Each GotFocus and LostFocus pair in this form hands the control, its caption label and
    ''' EtiquetteExplication to Affichage_Avec_Curseur and Affichage_Sons_Curseur. The hint passed
    ''' on focus is the same string the save check uses as this field's error message.
    ''' </summary>
    Private Sub ListeZoneTexteID_Etablissements_GotFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteID_Etablissements.GotFocus

        Affichage_Avec_Curseur(ListeZoneTexteID_Etablissements, EtiquetteListeZoneTexteID_Etablissements, "Selectionner identification l'etablissement", EtiquetteExplication)

    End Sub
    Private Sub ListeZoneTexteID_Etablissements_LostFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteID_Etablissements.LostFocus


        Affichage_Sons_Curseur(ListeZoneTexteID_Etablissements, EtiquetteListeZoneTexteID_Etablissements, EtiquetteExplication)

    End Sub
    Private Sub ListeZoneTexteID_Etablissements_KeyDown(sender As Object, e As KeyEventArgs) Handles ListeZoneTexteID_Etablissements.KeyDown

        ' The identifier list is first in the focus chain. Its KeyDown therefore calls
        ' Deplacer_Curseur_Fermer_Fenetre with the form itself and only the next control, the name
        ' list, instead of a previous and next pair.
        Deplacer_Curseur_Fermer_Fenetre(Me, ListeZoneTexteEtablissements, e.KeyCode)

    End Sub
    Private Sub ListeZoneTexteID_Etablissements_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ListeZoneTexteID_Etablissements.KeyPress

        ' Keys.Back is 8, the code of the backspace character. A backspace so keeps its normal
        ' erasing behaviour and never goes through the case conversion below.
        If Asc(e.KeyChar) = Keys.Back Then
            Exit Sub
        End If

        e.KeyChar = Majuscule_Caractaire(CStr(e.KeyChar))  'Pour convertir n'importe quel caractaire tapper en majuscule

    End Sub
    Private Sub ListeZoneTexteID_Etablissements_KeyUp(sender As Object, e As KeyEventArgs) Handles ListeZoneTexteID_Etablissements.KeyUp


    End Sub
    Private Sub ListeZoneTexteEtablissements_GotFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteEtablissements.GotFocus

        Affichage_Avec_Curseur(ListeZoneTexteEtablissements, EtiquetteListeZoneTexteEtablissements, "Selectionner l'etablissement", EtiquetteExplication)

    End Sub
    Private Sub ListeZoneTexteEtablissements_LostFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteEtablissements.LostFocus

        Affichage_Sons_Curseur(ListeZoneTexteEtablissements, EtiquetteListeZoneTexteEtablissements, EtiquetteExplication)

    End Sub
    Private Sub ListeZoneTexteEtablissements_KeyDown(sender As Object, e As KeyEventArgs) Handles ListeZoneTexteEtablissements.KeyDown

        ' Deplacer_Curseur gets the controls before and after this one. Across the form these
        ' pairs chain the identifier list, the name list, the year list and BoutonValider, so
        ' changing the field order means changing these arguments too.
        Deplacer_Curseur(ListeZoneTexteID_Etablissements, ListeZoneTexteAnneGestion, e.KeyCode)

    End Sub
    Private Sub ListeZoneTexteEtablissements_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ListeZoneTexteEtablissements.KeyPress

        If Asc(e.KeyChar) = Keys.Back Then
            Exit Sub
        End If

        e.KeyChar = Majuscule_Caractaire(CStr(e.KeyChar))  'Pour convertir n'importe quel caractaire tapper en majuscule


    End Sub
    Private Sub BoutonEnregistrer_GotFocus(sender As Object, e As EventArgs) Handles BoutonValider.GotFocus

        ' The button uses the Bouton variants of the display helpers, which take no caption label,
        ' only the button, the hint and EtiquetteExplication.
        Affichage_Bouton_Avec_Curseur(BoutonValider, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)

    End Sub
    Private Sub BoutonEnregistrer_LostFocus(sender As Object, e As EventArgs) Handles BoutonValider.LostFocus

        Affichage_Bouton_Sons_Curseur(BoutonValider, EtiquetteExplication)

    End Sub
    Private Sub BoutonEnregistrer_KeyDown(sender As Object, e As KeyEventArgs) Handles BoutonValider.KeyDown
        ' Only the name list is passed here, because the button ends the focus chain and has no
        ' next control.
        Deplacer_Curseur_Echap(ListeZoneTexteEtablissements, e.KeyCode)

    End Sub
    Private Sub ListeZoneTexteEtablissements_KeyUp(sender As Object, e As KeyEventArgs) Handles ListeZoneTexteEtablissements.KeyUp

    End Sub
    Private Sub EtiquetteIdentification_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteIdentification.TextChanged

        ' Every label TextChanged handler repeats this logic. InStr gives the 1-based position of
        ' "Modifier" in the window title, or 0 when it is absent. A title containing "Modifier"
        ' colours the changed label, EtiquetteExplication and EtiquetteFenetre Yellow, and any
        ' other title colours them GreenYellow. Both branches set the same three labels; only the
        ' colour differs.
        Dim position As Integer = 0, couleur As Color
        position = InStr(EtiquetteFenetre.Text, "Modifier")
        couleur = Color.GreenYellow
        If position > 0 Then
            couleur = Color.Yellow
            EtiquetteIdentification.BackColor = couleur
            EtiquetteExplication.BackColor = couleur
            EtiquetteFenetre.BackColor = couleur
        Else
            EtiquetteIdentification.BackColor = couleur
            EtiquetteExplication.BackColor = couleur
            EtiquetteFenetre.BackColor = couleur
        End If

    End Sub
    Private Sub EtiquetteCodification_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteCodification.TextChanged

        Dim position As Integer = 0, couleur As Color
        position = InStr(EtiquetteFenetre.Text, "Modifier")
        couleur = Color.GreenYellow
        If position > 0 Then
            couleur = Color.Yellow
            EtiquetteCodification.BackColor = couleur
            EtiquetteExplication.BackColor = couleur
            EtiquetteFenetre.BackColor = couleur
        Else
            EtiquetteCodification.BackColor = couleur
            EtiquetteExplication.BackColor = couleur
            EtiquetteFenetre.BackColor = couleur
        End If

    End Sub
    Private Sub EtiquetteEtablissement_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteEtablissement.TextChanged

        Dim position As Integer = 0, couleur As Color
        position = InStr(EtiquetteFenetre.Text, "Modifier")
        couleur = Color.GreenYellow
        If position > 0 Then
            couleur = Color.Yellow
            EtiquetteEtablissement.BackColor = couleur
            EtiquetteExplication.BackColor = couleur
            EtiquetteFenetre.BackColor = couleur
        Else
            EtiquetteEtablissement.BackColor = couleur
            EtiquetteExplication.BackColor = couleur
            EtiquetteFenetre.BackColor = couleur
        End If

    End Sub
    Private Sub EtiquetteAdresse_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteAdresse.TextChanged

        Dim position As Integer = 0, couleur As Color
        position = InStr(EtiquetteFenetre.Text, "Modifier")
        couleur = Color.GreenYellow
        If position > 0 Then
            couleur = Color.Yellow
            EtiquetteAdresse.BackColor = couleur
            EtiquetteExplication.BackColor = couleur
            EtiquetteFenetre.BackColor = couleur
        Else
            EtiquetteAdresse.BackColor = couleur
            EtiquetteExplication.BackColor = couleur
            EtiquetteFenetre.BackColor = couleur
        End If

    End Sub
    Private Sub EtiquetteCompteGeneral_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteCompteGeneral.TextChanged

        Dim position As Integer = 0, couleur As Color
        position = InStr(EtiquetteFenetre.Text, "Modifier")
        couleur = Color.GreenYellow
        If position > 0 Then
            couleur = Color.Yellow
            EtiquetteCompteGeneral.BackColor = couleur
            EtiquetteExplication.BackColor = couleur
            EtiquetteFenetre.BackColor = couleur
        Else
            EtiquetteCompteGeneral.BackColor = couleur
            EtiquetteExplication.BackColor = couleur
            EtiquetteFenetre.BackColor = couleur
        End If

    End Sub
    Private Sub EtiquetteId_Minister_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteId_Minister.TextChanged

        Dim position As Integer = 0, couleur As Color
        position = InStr(EtiquetteFenetre.Text, "Modifier")
        couleur = Color.GreenYellow
        If position > 0 Then
            couleur = Color.Yellow
            EtiquetteId_Minister.BackColor = couleur
            EtiquetteExplication.BackColor = couleur
            EtiquetteFenetre.BackColor = couleur
        Else
            EtiquetteId_Minister.BackColor = couleur
            EtiquetteExplication.BackColor = couleur
            EtiquetteFenetre.BackColor = couleur
        End If

    End Sub
    Private Sub EtiquetteMinister_TextChanged(sender As Object, e As EventArgs) Handles EtiquetteMinister.TextChanged

        Dim position As Integer = 0, couleur As Color
        position = InStr(EtiquetteFenetre.Text, "Modifier")
        couleur = Color.GreenYellow
        If position > 0 Then
            couleur = Color.Yellow
            EtiquetteMinister.BackColor = couleur
            EtiquetteExplication.BackColor = couleur
            EtiquetteFenetre.BackColor = couleur
        Else
            EtiquetteMinister.BackColor = couleur
            EtiquetteExplication.BackColor = couleur
            EtiquetteFenetre.BackColor = couleur
        End If

    End Sub
    Private Sub BoutonEnregistrer_Click(sender As Object, e As EventArgs) Handles BoutonValider.Click

        ' resultat stays True throughout. Each ElseIf below compares against it and is therefore
        ' just the True case of its check.
        Dim resultat As Boolean = True
        Dim ChampCorrectMinister As Boolean, ChampCorrectID_Etablissement As Boolean
        Dim ChampCorrectId_Minister As Boolean
        Dim ChampCorrectIdentification As Boolean, ChampCorrectCodification As Boolean
        Dim ChampCorrectEtablissment As Boolean, ChampCorrectAdresse As Boolean
        Dim ChampCorrectCompteGeneral As Boolean
        Dim ChampCorrectEtablissements As Boolean
        Dim ChampCorrectGestion As Boolean
        ' Each failing check overwrites MessageErreurEntree, so after all ten checks it holds the
        ' message of the last failure in check order, not the first. For example, if the year
        ' check and the address label both fail, the address message is shown and focus does not
        ' move, because the Select Case handles only the three list messages.
        Dim MessageErreurEntree As String = ""
        Dim MessageErreurMinister As String = "Identificateur minister Auto. importer par le system"
        Dim MessageErreurID_Etablissement As String = "Selectionner identification l'etablissement"
        Dim MessageErreurId_Minister As String = "Identificateur Auto. importer par le system"
        Dim MessageErreurIdentification As String = "Identificateur etablissement Auto. calcluer par le system"
        Dim MessageErreurCodification As String = "Taper le code etablissement"
        Dim MessageErreurEtablissement As String = "Taper le nom de l'etablissement"
        Dim MessageErreurAdresse As String = "Taper l'adresse etablissement"
        Dim MessageErreurCompteGeneral As String = "Taper le numero du compte general de l'etablissement"
        Dim MessageErreurEtablissements As String = "Selectionner l'etablissement"
        Dim MessageErreurGestion As String = "selectionner un gestion"
        Dim TypeErreur As String
        Dim ChampCorrect As Boolean
        Dim EtablissementSaisi As Operations_Sur_Tableau_Etablissements.Etablissement

        ' Texte_Liste receives both the text and the list itself. Its Boolean result alone decides
        ' whether the field counts as correct.
        ChampCorrectGestion = Texte_Liste(ListeZoneTexteAnneGestion.Text, ListeZoneTexteAnneGestion)

        If ChampCorrectGestion = False Then

            ChampCorrectGestion = False
            MessageErreurEntree = MessageErreurGestion

        ElseIf ChampCorrectGestion = resultat Then

            ChampCorrectGestion = True

        End If

        ChampCorrectEtablissements = Texte_Liste(ListeZoneTexteEtablissements.Text, ListeZoneTexteEtablissements)

        If ChampCorrectEtablissements = False Then

            ChampCorrectEtablissements = False
            MessageErreurEntree = MessageErreurEtablissements

        ElseIf ChampCorrectEtablissements = resultat Then

            ChampCorrectEtablissements = True

        End If

        ChampCorrectID_Etablissement = Texte_Liste(ListeZoneTexteID_Etablissements.Text, ListeZoneTexteID_Etablissements)

        If ChampCorrectID_Etablissement = False Then

            ChampCorrectID_Etablissement = False
            MessageErreurEntree = MessageErreurID_Etablissement

        ElseIf ChampCorrectID_Etablissement = resultat Then

            ChampCorrectID_Etablissement = True

        End If
        ' The labels filled by a selection go through Texte_Texte, with a second argument of 50 or
        ' 10 depending on the field. They follow the same flag-and-message pattern as the lists.
        ChampCorrectMinister = Texte_Texte(EtiquetteMinister.Text, 50)

        If ChampCorrectMinister = False Then

            ChampCorrectMinister = False
            MessageErreurEntree = MessageErreurMinister

        ElseIf ChampCorrectMinister = resultat Then

            ChampCorrectMinister = True

        End If

        ChampCorrectId_Minister = Texte_Texte(EtiquetteId_Minister.Text, 10)

        If ChampCorrectId_Minister = False Then

            ChampCorrectId_Minister = False
            MessageErreurEntree = MessageErreurId_Minister

        ElseIf ChampCorrectId_Minister = resultat Then

            ChampCorrectId_Minister = True

        End If

        ChampCorrectCompteGeneral = Texte_Texte(EtiquetteCompteGeneral.Text, 10)

        If ChampCorrectCompteGeneral = False Then

            ChampCorrectCompteGeneral = False
            MessageErreurEntree = MessageErreurCompteGeneral

        ElseIf ChampCorrectCompteGeneral = resultat Then

            ChampCorrectCompteGeneral = True

        End If

        ChampCorrectAdresse = Texte_Texte(EtiquetteAdresse.Text, 50)

        If ChampCorrectAdresse = False Then

            ChampCorrectAdresse = False
            MessageErreurEntree = MessageErreurAdresse

        ElseIf ChampCorrectAdresse = resultat Then

            ChampCorrectAdresse = True

        End If

        ChampCorrectEtablissment = Texte_Texte(EtiquetteEtablissement.Text, 50)

        If ChampCorrectEtablissment = False Then

            ChampCorrectEtablissment = False
            MessageErreurEntree = MessageErreurEtablissement

        ElseIf ChampCorrectEtablissment = resultat Then

            ChampCorrectEtablissment = True

        End If

        ChampCorrectCodification = Texte_Texte(EtiquetteCodification.Text, 10)

        If ChampCorrectCodification = False Then

            ChampCorrectCodification = False
            MessageErreurEntree = MessageErreurCodification

        ElseIf ChampCorrectCodification = resultat Then

            ChampCorrectCodification = True

        End If

        ChampCorrectIdentification = Texte_Texte(EtiquetteIdentification.Text, 10)

        If ChampCorrectIdentification = False Then

            ChampCorrectIdentification = False
            MessageErreurEntree = MessageErreurIdentification

        ElseIf ChampCorrectIdentification = resultat Then

            ChampCorrectIdentification = True

        End If

        ' ChampCorrect is True only if all ten flags are True, so a single failing field blocks
        ' the whole hand-off to the main window.
        ChampCorrect = ChampCorrectIdentification And ChampCorrectCodification And ChampCorrectEtablissment And ChampCorrectAdresse And ChampCorrectCompteGeneral And ChampCorrectId_Minister And ChampCorrectMinister And ChampCorrectID_Etablissement And ChampCorrectEtablissements And ChampCorrectGestion


        If ChampCorrect = False Then

            TypeErreur = MessageErreurEntree
            ' The messages double as case keys, which works because each string is distinct.
            ' Select Case takes the first matching case, so two messages made equal would send
            ' focus to the earlier list.
            Select Case TypeErreur

                Case MessageErreurGestion

                    ListeZoneTexteAnneGestion.Focus()

                Case MessageErreurEtablissements

                    ListeZoneTexteEtablissements.Focus()
                Case MessageErreurID_Etablissement

                    ListeZoneTexteID_Etablissements.Focus()

            End Select

            ' The message box comes after the focus change. When the failure is one of the three
            ' lists, the user sees the error with that list already focused.
            MsgBox(MessageErreurEntree)

        Else

            With EtablissementSaisi
                .Id_Minister = EtiquetteId_Minister.Text
                .CompteGeneral = EtiquetteCompteGeneral.Text
                .Adresse = EtiquetteAdresse.Text
                .Etablissement = EtiquetteEtablissement.Text
                .Codification = EtiquetteCodification.Text
                .Identification = EtiquetteIdentification.Text
            End With


            ' The mode comes again from "Modifier" in the title. Both branches push the
            ' establishment and the ministry into FenetreGestionBudgetEtablissementsPublics by
            ' identifier. Only the other branch also copies the chosen year into that window's
            ' EtiquetteAnneGestion.
            If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then

                ' The two Mixte calls get the main window as target, so the data lands there
                ' rather than on this form. The form closes only after both calls return.
                Operations_Sur_Tableau_Etablissements.Selection_Un_Etablissement_Mixte(EtiquetteIdentification.Text, FenetreGestionBudgetEtablissementsPublics)
                Operations_Sur_Tableau_Ministers.Selection_Un_Minister_Mixte(EtiquetteId_Minister.Text, FenetreGestionBudgetEtablissementsPublics)
                Me.Close()

            Else

                Operations_Sur_Tableau_Etablissements.Selection_Un_Etablissement_Mixte(EtiquetteIdentification.Text, FenetreGestionBudgetEtablissementsPublics)
                Operations_Sur_Tableau_Ministers.Selection_Un_Minister_Mixte(EtiquetteId_Minister.Text, FenetreGestionBudgetEtablissementsPublics)
                ' The year is copied as the list's text, in whatever form Texte_Liste accepted it.
                FenetreGestionBudgetEtablissementsPublics.EtiquetteAnneGestion.Text = ListeZoneTexteAnneGestion.Text
                Me.Close()

            End If


        End If

    End Sub
    ''' <summary>
    ''' Cancelling only closes the form. Nothing is copied to the main window, and FormClosed still
    ''' disposes the form.
    ''' </summary>
    Private Sub BoutonAnnuler_Click(sender As Object, e As EventArgs) Handles BoutonAnnuler.Click
        Me.Close()
    End Sub
    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' A disposed form cannot be shown again, so the next opening works on a new form. This is
        ' why the year items added in Load do not pile up across openings.
        Me.Dispose()
    End Sub
    Private Sub FenetreSelectionnerUnEtablissement_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim CritereTri As String
        ' Ordering by ID_Minister and then Etablissement groups establishments by ministry and
        ' sorts the names within each group. Activated uses the same query, so both fills give the
        ' same order.
        CritereTri = "Select * From Etablissements Order By ID_Minister , Etablissement"
        Operations_Sur_Tableau_Etablissements.Filtere_TABLEAU_Etablissements_Sur_Liste_Zone_Texte(ListeZoneTexteID_Etablissements, ListeZoneTexteEtablissements, CritereTri)

        ' These two lines add last year and then the current year, so a current year Y gives the
        ' items Y-1 and Y. They run only on Load, unlike the list refill in Activated, so repeated
        ' activations do not duplicate the years.
        ListeZoneTexteAnneGestion.Items.Add(Year(Today) - 1)
        ListeZoneTexteAnneGestion.Items.Add(Year(Today))

    End Sub
    Private Sub ListeZoneTexteEtablissements_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListeZoneTexteEtablissements.SelectedIndexChanged

        ' Synchroniser receives EtiquetteIdentification and EtiquetteEtablissement, and the next
        ' line reads EtiquetteIdentification.Text. Keep the order of these three calls: each reads
        ' a label the previous call was given.
        Operations_Sur_Tableau_Etablissements.Synchroniser_Listes_Zone_de_Texte_Etablissements(ListeZoneTexteID_Etablissements, ListeZoneTexteEtablissements, EtiquetteIdentification, EtiquetteEtablissement)
        Operations_Sur_Tableau_Etablissements.Selection_Un_Etablissement(EtiquetteIdentification.Text, Me)
        ' The ministry lookup reads EtiquetteId_Minister.Text only after the establishment
        ' selection has filled this form. Passing Me makes it write its result here as well.
        Operations_Sur_Tableau_Ministers.Selection_Un_Minister_Mixte(EtiquetteId_Minister.Text, Me)

    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' NbrChamps is True, so the ElseIf below is simply the True case of Charger_Un_Minister.
        Dim TrouverChamps As Boolean, NbrChamps As Boolean = True, TrouverChampsMinister As Boolean

        FenetreAjouterModifierUnEtablissement.EtiquetteFenetre.Text = "Ajouter nouveau etablissement"
        ' The fixed key "xxxxxx" is loaded into the dialog. A True result, which Button2's
        ' handling shows means a record was found, counts as an unknown error and stops before the
        ' dialog opens.
        TrouverChamps = Operations_Sur_Tableau_Etablissements.Charger_Un_Etablissement_A_Modifier("xxxxxx", FenetreAjouterModifierUnEtablissement)
        If TrouverChamps = True Then

            MsgBox("Erreur inconnu")
            Exit Sub

        End If
        Operations_Sur_Tableau_Ministers.Selection_Un_Minister_Mixte("xxxxxxx", FenetreAjouterModifierUnEtablissement)
        ' Charger_Un_Minister reads this form's EtiquetteId_Minister, the ministry of the
        ' establishment currently selected here. When nothing is found, both ministry lists of the
        ' dialog get "."; otherwise they get MinisterCharger's identification and name.
        TrouverChampsMinister = Operations_Sur_Tableau_Ministers.Charger_Un_Minister(EtiquetteId_Minister.Text)
        If TrouverChampsMinister = False Then

            FenetreAjouterModifierUnEtablissement.ListeZoneTexteID_Ministers.Text = "."
            FenetreAjouterModifierUnEtablissement.ListeZoneTexteMinisters.Text = "."

        ElseIf TrouverChampsMinister = NbrChamps Then

            FenetreAjouterModifierUnEtablissement.ListeZoneTexteID_Ministers.Text = Operations_Sur_Tableau_Ministers.MinisterCharger.Identification
            FenetreAjouterModifierUnEtablissement.ListeZoneTexteMinisters.Text = Operations_Sur_Tableau_Ministers.MinisterCharger.Minister

        End If
        ' ShowDialog blocks until the dialog closes, and nothing else runs here afterwards.
        ' Refreshing the lists is left to the Activated handling.
        FenetreAjouterModifierUnEtablissement.ShowDialog()

    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim TrouverChamps As Boolean, NbrChamps As Boolean = True, TrouverChampsMinister As Boolean
        FenetreAjouterModifierUnEtablissement.EtiquetteFenetre.Text = "Modifier l'etablissement"
        ' Unlike adding, this load uses the selected establishment's identifier. A False result
        ' therefore means nothing suitable is selected, and the dialog is not shown.
        TrouverChamps = Operations_Sur_Tableau_Etablissements.Charger_Un_Etablissement_A_Modifier(EtiquetteIdentification.Text, FenetreAjouterModifierUnEtablissement)
        If TrouverChamps = False Then

            MsgBox("selectionner l'etablissement a modifier")
            Exit Sub

        End If
        ' The ministry selection targets the dialog, while the check on the next line still reads
        ' this form's label, so both follow the establishment selected here.
        Operations_Sur_Tableau_Ministers.Selection_Un_Minister_Mixte(EtiquetteId_Minister.Text, FenetreAjouterModifierUnEtablissement)
        TrouverChampsMinister = Operations_Sur_Tableau_Ministers.Charger_Un_Minister(EtiquetteId_Minister.Text)

        If TrouverChampsMinister = False Then

            FenetreAjouterModifierUnEtablissement.ListeZoneTexteID_Ministers.Text = "."
            FenetreAjouterModifierUnEtablissement.ListeZoneTexteMinisters.Text = "."

        ElseIf TrouverChampsMinister = NbrChamps Then

            FenetreAjouterModifierUnEtablissement.ListeZoneTexteID_Ministers.Text = Operations_Sur_Tableau_Ministers.MinisterCharger.Identification
            FenetreAjouterModifierUnEtablissement.ListeZoneTexteMinisters.Text = Operations_Sur_Tableau_Ministers.MinisterCharger.Minister

        End If

        FenetreAjouterModifierUnEtablissement.ShowDialog()

    End Sub
    Private Sub ListeZoneTexteAnneGestion_GotFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteAnneGestion.GotFocus

        Affichage_Avec_Curseur(ListeZoneTexteAnneGestion, EtiquetteListeZoneTexteAnneGestion, "selectionner un gestion", EtiquetteExplication)

    End Sub
    Private Sub ListeZoneTexteAnneGestion_LostFocus(sender As Object, e As EventArgs) Handles ListeZoneTexteAnneGestion.LostFocus

        Affichage_Sons_Curseur(ListeZoneTexteAnneGestion, EtiquetteListeZoneTexteAnneGestion, EtiquetteExplication)

    End Sub
    Private Sub ListeZoneTexteAnneGestion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ListeZoneTexteAnneGestion.KeyPress

        If Asc(e.KeyChar) = Keys.Back Then
            Exit Sub
        End If

        ' The year list passes typed characters through Caractaire_Numero, unlike the upper-case
        ' conversion the two establishment lists use.
        e.KeyChar = Caractaire_Numero(CStr(e.KeyChar))


    End Sub
    Private Sub ListeZoneTexteAnneGestion_KeyUp(sender As Object, e As KeyEventArgs) Handles ListeZoneTexteAnneGestion.KeyUp

    End Sub
    Private Sub ListeZoneTexteAnneGestion_KeyDown(sender As Object, e As KeyEventArgs) Handles ListeZoneTexteAnneGestion.KeyDown

        Deplacer_Curseur(ListeZoneTexteEtablissements, BoutonValider, e.KeyCode)

    End Sub
    Private Sub ListeZoneTexteAnneGestion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListeZoneTexteAnneGestion.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' This handler runs on first display right after Load and again on every later activation. The
    ''' two lists therefore reflect the table each time the form comes back to the front, for
    ''' example after the add or edit dialog closes.
    ''' </summary>
    Private Sub FenetreSelectionnerUnEtablissement_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Dim CritereTri As String
        CritereTri = "Select * From Etablissements Order By ID_Minister , Etablissement"
        Operations_Sur_Tableau_Etablissements.Filtere_TABLEAU_Etablissements_Sur_Liste_Zone_Texte(ListeZoneTexteID_Etablissements, ListeZoneTexteEtablissements, CritereTri)
    End Sub

    ' Activated reloads the lists: it is raised again when a dialog opened from here closes.
    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        ' The base call runs first, so EnabledChanged subscribers are notified before any
        ' reactivation. The Enabled and Visible test skips the rest while the form is disabled or
        ' hidden.
        MyBase.OnEnabledChanged(e)
        ' Whenever Reactiver_Apres_Le_Dialogue invokes this lambda, it raises OnActivated with
        ' EventArgs.Empty. That runs the Activated handler above and its list refill.
        If Enabled And Visible Then Reactiver_Apres_Le_Dialogue(Me, Sub() OnActivated(EventArgs.Empty))
    End Sub
End Class
