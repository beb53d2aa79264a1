''' <summary>
''' A dialog that builds one Operations_Sur_Tableau_Recettes_Horts_Budgetaires.RecetteHortBudgetaire
''' from three text boxes, two rubrique lists and several labels that are filled before it opens,
''' then adds or modifies it. Whether it adds or modifies depends on whether EtiquetteFenetre's text
''' contains "Modifier". The same test also sets the label colours, so callers must set that title
''' before filling the labels. On load, both lists are filled from the Rubriques table, and picking
''' a rubrique name syncs the ID list and the rubrique labels. Focus handlers show a hint in
''' EtiquetteExplication, KeyDown handlers walk the fields in order, and KeyPress handlers filter
''' typed characters.
''' </summary>
Public Class FenetreAjouterModifierUneRecetteHortBudgetaire

    ''' <summary>
    ''' Each field's GotFocus passes the field, its caption label and a hint to
    ''' Affichage_Avec_Curseur, and its LostFocus passes the same field and label to
    ''' Affichage_Sons_Curseur. Several hints are separate literals that BoutonEnregistrer_Click
    ''' repeats as error messages, so editing one does not change the other.
    ''' </summary>
    Private Sub ListeZoneTexteRubriques_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteRubriques.GotFocus
        Affichage_Avec_Curseur(ListeZoneTexteRubriques, EtiquetteListeZoneTexteRubriques, "Selectionner le rubrique", EtiquetteExplication)
    End Sub

    Private Sub ListeZoneTexteRubriques_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteRubriques.LostFocus
        Affichage_Sons_Curseur(ListeZoneTexteRubriques, EtiquetteListeZoneTexteRubriques, EtiquetteExplication)
    End Sub

    ''' <summary>
    ''' This is the first field of the key chain, so the form itself is passed where the other
    ''' fields pass a previous control, with ZoneTexteRecette as the next stop.
    ''' </summary>
    Private Sub ListeZoneTexteRubriques_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteRubriques.KeyDown
        Deplacer_Curseur_Fermer_Fenetre(Me, ZoneTexteRecette, e.KeyCode)
    End Sub 'Deplacement de curseur

    Private Sub ListeZoneTexteRubriques_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteRubriques.KeyPress
        ' Character code 8 (backspace) is left untouched so deletion still works; any other key is
        ' replaced by Majuscule_Caractaire's result before it reaches the box, so text is
        ' converted as it is typed rather than at save time.
        If Asc(e.KeyChar) <> 8 Then
            e.KeyChar = Majuscule_Caractaire(e.KeyChar) 'Majuscule
        End If
    End Sub 'Majuscule

    Private Sub ListeZoneTexteID_Rubriques_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteID_Rubriques.GotFocus
        Affichage_Avec_Curseur(ListeZoneTexteID_Rubriques, EtiquetteListeZoneTexteID_Rubriques, "Selectionner un un identificateur rubrique", EtiquetteExplication)
    End Sub

    Private Sub ListeZoneTexteID_Rubriques_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteID_Rubriques.LostFocus
        Affichage_Sons_Curseur(ListeZoneTexteID_Rubriques, EtiquetteListeZoneTexteID_Rubriques, EtiquetteExplication)
    End Sub

    Private Sub ListeZoneTexteID_Rubriques_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListeZoneTexteID_Rubriques.KeyDown
        ' The ID list uses the name list as its previous control and the same next control as the
        ' name list, so it sits beside the name list rather than between it and ZoneTexteRecette.
        Deplacer_Curseur(ListeZoneTexteRubriques, ZoneTexteRecette, e.KeyCode)
    End Sub 'Deplacement de curseur

    Private Sub ListeZoneTexteID_Rubriques_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListeZoneTexteID_Rubriques.KeyPress
        If Asc(e.KeyChar) <> 8 Then
            e.KeyChar = Majuscule_Caractaire(e.KeyChar) 'Majuscule
        End If
    End Sub 'Majuscule

    Private Sub ZoneTexteRecette_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteRecette.GotFocus
        Affichage_Avec_Curseur(ZoneTexteRecette, EtiquetteZoneTexteRecette, "Taper la nomination du recette", EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteRecette_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteRecette.LostFocus
        Affichage_Sons_Curseur(ZoneTexteRecette, EtiquetteZoneTexteRecette, EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteRecette_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteRecette.KeyDown
        ' The chain runs name list, ZoneTexteRecette, ZoneTexteDateSizer, ZoneTexteMontant, then
        ' BoutonEnregistrer; each handler names its neighbours, so reordering fields means editing
        ' both neighbours' calls.
        Deplacer_Curseur(ListeZoneTexteRubriques, ZoneTexteDateSizer, e.KeyCode)
    End Sub 'Deplacement de curseur

    Private Sub ZoneTexteRecette_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteRecette.KeyPress
        If Asc(e.KeyChar) <> 8 Then
            e.KeyChar = Majuscule_Caractaire(e.KeyChar) 'Majuscule
        End If
    End Sub 'Majuscule

    Private Sub ZoneTexteDateSizer_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteDateSizer.GotFocus
        Affichage_Avec_Curseur(ZoneTexteDateSizer, EtiquetteZoneTexteDateSizer, "Taper la date de sizer", EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteDateSizer_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteDateSizer.LostFocus
        Affichage_Sons_Curseur(ZoneTexteDateSizer, EtiquetteZoneTexteDateSizer, EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteDateSizer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteDateSizer.KeyDown
        ' The date field sits between the recette text and the amount in the chain.
        Deplacer_Curseur(ZoneTexteRecette, ZoneTexteMontant, e.KeyCode)
    End Sub 'Deplacement de curseur

    Private Sub ZoneTexteDateSizer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteDateSizer.KeyPress
        ' The date text goes through the same Majuscule_Caractaire filter as the text fields, not
        ' through the numeric filter.
        If Asc(e.KeyChar) <> 8 Then
            e.KeyChar = Majuscule_Caractaire(e.KeyChar) 'Majuscule
        End If
    End Sub 'Majuscule

    Private Sub ZoneTexteMontant_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteMontant.GotFocus
        Affichage_Avec_Curseur(ZoneTexteMontant, EtiquetteZoneTexteMontant, "Taper le montant de recette", EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteMontant_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteMontant.LostFocus
        Affichage_Sons_Curseur(ZoneTexteMontant, EtiquetteZoneTexteMontant, EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteMontant_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteMontant.KeyDown
        ' The amount is the last text field, so its next control is the save button.
        Deplacer_Curseur(ZoneTexteDateSizer, BoutonEnregistrer, e.KeyCode)
    End Sub 'Deplacement de curseur

    Private Sub ZoneTexteMontant_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteMontant.KeyPress
        If Asc(e.KeyChar) <> 8 Then
            ' The amount field uses Caractaire_Numero instead of the uppercase filter; whatever
            ' that returns replaces the typed character.
            e.KeyChar = Caractaire_Numero(e.KeyChar) 'Seulement Numero
        End If
    End Sub 'Seulement numero

    Private Sub BoutonEnregistrer_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.GotFocus
        ' The button has no caption label, so the button variants of the display helpers take only
        ' the button, the hint and EtiquetteExplication.
        Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)
    End Sub

    Private Sub BoutonEnregistrer_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.LostFocus
        Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)
    End Sub

    Private Sub BoutonEnregistrer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BoutonEnregistrer.KeyDown
        ' Gives the button only a way back to the amount field, since it is the end of the chain.
        Deplacer_Curseur_Echap(ZoneTexteMontant, e.KeyCode) 'Deplacement de curseur avec la touche echap
    End Sub 'Deplacement de curseur

    Private Sub EtiquetteIdentification_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteIdentification.TextChanged
        ' The mode is read at the moment the label text changes, so EtiquetteFenetre.Text must
        ' already hold its final title when callers fill this label. InStr returns 0 when
        ' "Modifier" is absent, which gives GreenYellow; any position gives Yellow.
        If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
            EtiquetteIdentification.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else

            EtiquetteIdentification.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow

        End If
    End Sub 'Couleur Modifier/Ajouter

    ''' <summary>
    ''' All six label handlers share this logic and each recolours EtiquetteExplication and
    ''' EtiquetteFenetre too, so the last label filled decides their colour.
    ''' </summary>
    Private Sub EtiquetteID_Etablissement_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteID_Etablissement.TextChanged
        If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
            EtiquetteID_Etablissement.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else

            EtiquetteID_Etablissement.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow

        End If
    End Sub 'Couleur Modifier/Ajouter

    Private Sub EtiquetteGestion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteGestion.TextChanged
        If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
            EtiquetteGestion.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else

            EtiquetteGestion.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow

        End If
    End Sub 'Couleur Modifier/Ajouter

    Private Sub EtiquetteCodification_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteCodification.TextChanged
        If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
            EtiquetteCodification.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else

            EtiquetteCodification.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow

        End If
    End Sub 'Couleur Modifier/Ajouter

    ''' <summary>
    ''' This label and EtiquetteRubrique are also written by the rubrique-list sync, so picking a
    ''' rubrique reruns the colour test.
    ''' </summary>
    Private Sub EtiquetteID_Rubrique_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteID_Rubrique.TextChanged
        If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
            EtiquetteID_Rubrique.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else

            EtiquetteID_Rubrique.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow

        End If
    End Sub 'Couleur Modifier/Ajouter

    Private Sub EtiquetteRubrique_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteRubrique.TextChanged
        If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
            EtiquetteRubrique.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
        Else

            EtiquetteRubrique.BackColor = Color.GreenYellow
            EtiquetteExplication.BackColor = Color.GreenYellow
            EtiquetteFenetre.BackColor = Color.GreenYellow

        End If
    End Sub 'Couleur Modifier/Ajouter

    Private Sub BoutonEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.Click
        ' OK is True and serves as the Case label below, so each Select Case is a True/False
        ' branch on a check's result.
        Dim OK As Boolean = True
        Dim ETIQUETTE_ID_RUBRIQUE_V As Boolean
        Dim ETIQUETTE_ID_ETABLISSEMENT_V As Boolean
        Dim ETIQUETTE_GESTION_V As Boolean
        Dim ETIQUETTE_CODIFICATION_V As Boolean
        Dim Fenetre_Rubrique_v As Boolean
        Dim Fenetre_ID_Rubrique_v As Boolean
        ' Each failed check overwrites ERREUR, so only the last failure in check order survives;
        ' an empty ERREUR would mean every check passed.
        Dim ERREUR As String = ""
        Dim Erreur_Rubrique_Titre As String = "Nomination de rebrisue"
        Dim Erreur_ID_Rubrique_Titre As String = "Identificateur rubrique auto. importer par le system"
        Dim Erreur_Rubrique_Code_Titre As String = "Code rubrique auto. importer"
        Dim Erreur_Gestion_Annee_Titre As String = "Gestion annee auto. importer"
        Dim Erreur_ID_Etablissement_Titre As String = "Identificateur etablissement auto. importer par le system"
        Dim Erreur_Identfication_Titre As String = "Identificateur rubrique auto. calculer par le system"
        Dim Fenetre_ZoneTexteMontant As Boolean
        Dim Erreur_ZoneTexteMontant As String = "Taper le montant de recette"
        Dim Fenetre_ZoneTexteDateSizer As Boolean
        Dim Erreur_ZoneTexteDateSizer As String = "Taper la date de sizer"
        Dim Fenetre_ZoneTexteRecette As Boolean
        Dim Erreur_ZoneTexteRecette As String = "Taper la nomination du recette"
        Dim Erreur_Fenetre_ID_Rubrique_titre As String = "Selectionner un un identificateur rubrique"
        Dim Erreur_Fenetre_Rubrique_titre As String = "Selectionner le rubrique"
        Dim ETIQUETTE_RUBRIQUE_ID_V As Boolean
        Dim ETIQUETTE_RUBRIQUE_V As Boolean

        ' The amount is checked first and the labels last, which makes label failures win when
        ' several checks fail.
        Select Case Texte_Numero(ZoneTexteMontant.Text)
            Case False
                Fenetre_ZoneTexteMontant = False
                ERREUR = Erreur_ZoneTexteMontant
            Case OK
                Fenetre_ZoneTexteMontant = True
        End Select

        ' Texte_Texte receives the text plus a number (10, 50 or 4) that differs per field; the
        ' same helper checks both typed fields and labels.
        Select Case Texte_Texte(ZoneTexteDateSizer.Text, 10)
            Case False
                Fenetre_ZoneTexteDateSizer = False
                ERREUR = Erreur_ZoneTexteDateSizer
            Case OK
                Fenetre_ZoneTexteDateSizer = True
        End Select

        Select Case Texte_Texte(ZoneTexteRecette.Text, 50)
            Case False
                Fenetre_ZoneTexteRecette = False
                ERREUR = Erreur_ZoneTexteRecette
            Case OK
                Fenetre_ZoneTexteRecette = True
        End Select


        ' Texte_Liste receives the list's current text together with the list itself, so the check
        ' can compare the text against the list.
        Select Case Texte_Liste(ListeZoneTexteID_Rubriques.Text, ListeZoneTexteID_Rubriques)
            Case False
                Fenetre_ID_Rubrique_v = False
                ERREUR = Erreur_Fenetre_ID_Rubrique_titre
            Case OK
                Fenetre_ID_Rubrique_v = True
        End Select

        Select Case Texte_Liste(ListeZoneTexteRubriques.Text, ListeZoneTexteRubriques)
            Case False
                Fenetre_Rubrique_v = False
                ERREUR = Erreur_Fenetre_Rubrique_titre
            Case OK
                Fenetre_Rubrique_v = True
        End Select

        ' These labels are filled elsewhere, either by the caller or by the rubrique sync. Their
        ' failure messages match no Case in the focus Select below, so only the message box
        ' appears for them.
        Select Case Texte_Texte(EtiquetteRubrique.Text, 50)
            Case False
                ETIQUETTE_RUBRIQUE_V = False
                ERREUR = Erreur_Rubrique_Titre
            Case OK
                ETIQUETTE_RUBRIQUE_V = True
        End Select

        Select Case Texte_Texte(EtiquetteID_Rubrique.Text, 10)
            Case False
                ETIQUETTE_RUBRIQUE_ID_V = False
                ERREUR = Erreur_ID_Rubrique_Titre
            Case OK
                ETIQUETTE_RUBRIQUE_ID_V = True
        End Select

        Select Case Texte_Texte(EtiquetteCodification.Text, 10)
            Case False
                ETIQUETTE_CODIFICATION_V = False
                ERREUR = Erreur_Rubrique_Code_Titre
            Case OK
                ETIQUETTE_CODIFICATION_V = True
        End Select

        Select Case Texte_Texte(EtiquetteGestion.Text, 4)
            Case False
                ETIQUETTE_GESTION_V = False
                ERREUR = Erreur_Gestion_Annee_Titre
            Case OK
                ETIQUETTE_GESTION_V = True
        End Select

        Select Case Texte_Texte(EtiquetteID_Etablissement.Text, 10)
            Case False
                ETIQUETTE_ID_ETABLISSEMENT_V = False
                ERREUR = Erreur_ID_Etablissement_Titre
            Case OK
                ETIQUETTE_ID_ETABLISSEMENT_V = True
        End Select

        Select Case Texte_Texte(EtiquetteIdentification.Text, 10)
            Case False
                ETIQUETTE_ID_RUBRIQUE_V = False
                ERREUR = Erreur_Identfication_Titre
            Case OK
                ETIQUETTE_ID_RUBRIQUE_V = True
        End Select

        ' Saving needs all eleven flags True. VB's And evaluates every operand, which is harmless
        ' here because each is a plain Boolean already computed.
        If ETIQUETTE_ID_RUBRIQUE_V = True And ETIQUETTE_ID_ETABLISSEMENT_V = True And ETIQUETTE_GESTION_V = True And Fenetre_Rubrique_v = True And _
Fenetre_ID_Rubrique_v = True And ETIQUETTE_CODIFICATION_V = True And ETIQUETTE_RUBRIQUE_ID_V = True And ETIQUETTE_RUBRIQUE_V = True And Fenetre_ZoneTexteRecette = True And Fenetre_ZoneTexteDateSizer = True And Fenetre_ZoneTexteMontant = True Then
            ' Seven fields are copied straight from control text, including Montant, which
            ' receives ZoneTexteMontant's text without further conversion here.
            Dim Recette_Hort_Budgetaire As Operations_Sur_Tableau_Recettes_Horts_Budgetaires.RecetteHortBudgetaire
            Recette_Hort_Budgetaire.Montant = ZoneTexteMontant.Text
            Recette_Hort_Budgetaire.DateSizer = ZoneTexteDateSizer.Text
            Recette_Hort_Budgetaire.Recette = ZoneTexteRecette.Text
            Recette_Hort_Budgetaire.ID_Rubrique = EtiquetteID_Rubrique.Text
            Recette_Hort_Budgetaire.Gestion = EtiquetteGestion.Text
            Recette_Hort_Budgetaire.ID_Etablissement = EtiquetteID_Etablissement.Text
            Recette_Hort_Budgetaire.Identification = EtiquetteIdentification.Text
            ' The same "Modifier" test used for the colours picks modify versus add, and the form
            ' closes after either call without checking a result.
            If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
                Operations_Sur_Tableau_Recettes_Horts_Budgetaires.Modifier_Une_Recette_Hort_Budgetaire(Recette_Hort_Budgetaire)
                Close() 'Fermer fenêtre apres la modification

            Else
                Operations_Sur_Tableau_Recettes_Horts_Budgetaires.Ajouter_Une_Recette_Hort_Budgetaire(Recette_Hort_Budgetaire)
                Close() 'Fermer fenêtre apres l'ajouer

            End If

        Else

            ' Worked case: if the amount and the recette text both fail, ERREUR ends as the
            ' recette message, so focus goes to ZoneTexteRecette. If EtiquetteGestion also fails,
            ' ERREUR becomes the Gestion message, no Case matches, and focus stays where it was.
            Select Case ERREUR
                Case Erreur_ZoneTexteMontant
                    ZoneTexteMontant.Focus()

                Case Erreur_ZoneTexteDateSizer
                    ZoneTexteDateSizer.Focus()

                Case Erreur_ZoneTexteRecette
                    ZoneTexteRecette.Focus()
                Case Erreur_Fenetre_ID_Rubrique_titre
                    ListeZoneTexteID_Rubriques.Focus()
                Case Erreur_Fenetre_Rubrique_titre
                    ListeZoneTexteRubriques.Focus()
            End Select
            ' The message box is shown for every failure, after any focus move, and the form stays
            ' open so the user can correct it.
            MsgBox(ERREUR)
        End If
    End Sub 'Verificatin de fenetre puis enregistrer

    Private Sub BoutonAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click
        ' Cancel closes without saving; the FormClosed handler then disposes the form.
        Close()
    End Sub

    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing on FormClosed covers every way of closing, whether by save, cancel or the
        ' window's own close.
        Dispose()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The rubrique form's title is set before its data is loaded, the same order this form
        ' needs for its own mode test.
        FenetreAjouterModifierUneRubrique.EtiquetteFenetre.Text = "Ajouter un nouveau rubrique"
        ' The load's return value is ignored here, so the dialog opens whatever the call reports;
        ' ShowDialog blocks until that form closes.
        Charger_Une_Rubrique_A_Modifier("xxxx", FenetreAjouterModifierUneRubrique)

        FenetreAjouterModifierUneRubrique.ShowDialog()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        FenetreAjouterModifierUneRubrique.EtiquetteFenetre.Text = "Modifier un rubrique"
        ' This form's currently selected rubrique ID is the key to load. The dialog opens only
        ' when the load returns True; otherwise the user is asked to select a rubrique.
        If Charger_Une_Rubrique_A_Modifier(EtiquetteID_Rubrique.Text, FenetreAjouterModifierUneRubrique) Then
            FenetreAjouterModifierUneRubrique.ShowDialog()
        Else
            MsgBox("Selectionner un rubrique a modfier")
        End If
    End Sub

    Private Sub FenetreAjouterModifierUneRecetteHortBudgetaire_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim SQL As String
        ' The whole Rubriques table is read, and the helper fills the ID list and the name list
        ' together.
        SQL = "Select * From Rubriques"
        Filtere_TABLEAU_Rubriques_Sur_Liste_Zone_Texte(ListeZoneTexteID_Rubriques, ListeZoneTexteRubriques, SQL)

    End Sub


    Private Sub ListeZoneTexteRubriques_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeZoneTexteRubriques.SelectedIndexChanged

        ' The sync must run first, because the next call reads EtiquetteID_Rubrique.Text, which
        ' the sync is given to update. Any text change on the two labels also triggers their
        ' colour handlers.
        Synchroniser_Listes_Zone_de_Texte_Rubriques(ListeZoneTexteID_Rubriques, ListeZoneTexteRubriques, EtiquetteID_Rubrique, EtiquetteRubrique)
        ' Only the name list's selection triggers this, so choosing from the ID list alone does
        ' not reach Selection_Une_Rubrique_Mixte through this handler.
        Selection_Une_Rubrique_Mixte(EtiquetteID_Rubrique.Text, Me)
    End Sub 'Synchroniser les listes puis selectionner la rubrique

    Private Sub ZoneTexteRecette_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteRecette.TextChanged

    End Sub
End Class
