''' <summary>
''' Provides a keyboard-driven form for adding or editing a rubric made of a code, a name and an
''' identifier label. Focus handlers call shared helpers that mark the active control and put a hint
''' into EtiquetteExplication. KeyDown handlers pass the key code and neighbouring controls to
''' movement helpers. The save button checks all three values, fills a Rubrique record and sends it
''' to Modifier_Une_Rubrique or Ajouter_Une_Rubrique, depending on whether EtiquetteFenetre contains
''' "Modifier". The colour scheme uses the same test when the identifier changes, so
''' EtiquetteFenetre must be set before EtiquetteIdentification for the colours to match.
''' </summary>
Public Class FenetreAjouterModifierUneRubrique

    Private Sub ZoneTexteCodification_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteCodification.GotFocus

        Affichage_Avec_Curseur(ZoneTexteCodification, EtiquetteZoneTexteCodification, "Taper le code rubrique", EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteCodification_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteCodification.LostFocus

        Affichage_Sons_Curseur(ZoneTexteCodification, EtiquetteZoneTexteCodification, EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteCodification_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteCodification.KeyDown

        ' The first field also passes the form itself to its helper, with ZoneTexteRubrique as the
        ' next control, while the other fields pass only neighbouring controls.
        Deplacer_Curseur_Fermer_Fenetre(Me, ZoneTexteRubrique, e.KeyCode)
    End Sub

    Private Sub ZoneTexteCodification_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteCodification.KeyPress

        ' Character code 8 is backspace; it is let through untouched so that deleting still works,
        ' and any other typed character is replaced by what Majuscule_Caractaire returns.
        If Asc(e.KeyChar) = 8 Then
            Exit Sub
        End If

        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub

    Private Sub ZoneTexteRubrique_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteRubrique.GotFocus

        Affichage_Avec_Curseur(ZoneTexteRubrique, EtiquetteZoneTexteRubrique, "Taper la nomination de rebrisue", EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteRubrique_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneTexteRubrique.LostFocus

        Affichage_Sons_Curseur(ZoneTexteRubrique, EtiquetteZoneTexteRubrique, EtiquetteExplication)
    End Sub

    Private Sub ZoneTexteRubrique_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoneTexteRubrique.KeyDown

        ' The name field passes the code field and the save button as its neighbours for the
        ' movement helper.
        Deplacer_Curseur(ZoneTexteCodification, BoutonEnregistrer, e.KeyCode)
    End Sub

    Private Sub ZoneTexteRubrique_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZoneTexteRubrique.KeyPress

        ' Backspace passes unchanged here as well, for the same reason as in the code field.
        If Asc(e.KeyChar) = 8 Then
            Exit Sub
        End If

        e.KeyChar = Majuscule_Caractaire(e.KeyChar)
    End Sub

    Private Sub BoutonEnregistrer_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.GotFocus

        Affichage_Bouton_Avec_Curseur(BoutonEnregistrer, "Verifier bien vos champs puis appyer sur entrer pour enregistrer", EtiquetteExplication)
    End Sub

    Private Sub BoutonEnregistrer_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.LostFocus

        Affichage_Bouton_Sons_Curseur(BoutonEnregistrer, EtiquetteExplication)
    End Sub

    Private Sub BoutonEnregistrer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BoutonEnregistrer.KeyDown

        ' The save button passes only the name field, so its helper has a single control to return
        ' to.
        Deplacer_Curseur_Echap(ZoneTexteRubrique, e.KeyCode)
    End Sub

    Private Sub EtiquetteIdentification_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiquetteIdentification.TextChanged

        'Si la fenetre et sur modification alors avoir les couleurs familiares de modification
        If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
            ' An edit window shows yellow on the identifier, hint and title labels; any other
            ' title falls through to GreenYellow.
            EtiquetteIdentification.BackColor = Color.Yellow
            EtiquetteExplication.BackColor = Color.Yellow
            EtiquetteFenetre.BackColor = Color.Yellow
            Exit Sub
        End If

        EtiquetteIdentification.BackColor = Color.GreenYellow
        EtiquetteExplication.BackColor = Color.GreenYellow
        EtiquetteFenetre.BackColor = Color.GreenYellow
    End Sub

    Private Sub BoutonEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.Click

        Dim Resultat_Test As Boolean = True
        Dim Tester_Identification As Boolean
        Dim Message As String = ""
        Dim Message_Codification As String
        Dim Message_Rubrique As String = "Taper la nomination de rebrisue"
        Dim Message_Identification As String
        Dim Tester_Codification As Boolean
        Dim Tester_Rubrique As Boolean
        Dim Resultat_Et_Test As Boolean
        Dim Unite_Data_Set As Operations_Sur_Tableau_Rubriques.Rubrique

        ' Each value is checked with Texte_Texte, using 50 for the name and 10 for the code and
        ' identifier. Checks run in the order name, code, identifier, and each failure overwrites
        ' Message, so the last failing field decides the hint.
        Tester_Rubrique = Texte_Texte(ZoneTexteRubrique.Text, 50)
        If Tester_Rubrique = False Then
            Tester_Rubrique = False
            Message = Message_Rubrique
        ElseIf Tester_Rubrique = Resultat_Test Then
            Tester_Rubrique = True
        End If

        Message_Codification = "Taper le code rubrique"
        Tester_Codification = Texte_Texte(ZoneTexteCodification.Text, 10)
        If Tester_Codification = False Then
            Tester_Codification = False
            Message = Message_Codification
        ElseIf Tester_Codification = Resultat_Test Then
            Tester_Codification = True
        End If

        Message_Identification = "Identificateur rubrique auto. calculer par le system"
        Tester_Identification = Texte_Texte(EtiquetteIdentification.Text, 10)
        If Tester_Identification = False Then
            Tester_Identification = False
            Message = Message_Identification
        ElseIf Tester_Identification = Resultat_Test Then
            Tester_Identification = True
        End If

        ' Example: if the name and code both fail, Message ends as the code hint, and focus goes
        ' to ZoneTexteCodification.
        Resultat_Et_Test = Tester_Identification And Tester_Codification And Tester_Rubrique
        If Resultat_Et_Test = False Then

            Select Case Message
                Case Is = Message_Rubrique
                    ZoneTexteRubrique.Focus()

                Case Is = Message_Codification
                    ZoneTexteCodification.Focus()

                ' A failing identifier is a label rather than an input box, so focus is left where
                ' it is.
                Case Else

            End Select

            ' The hint for the last failing field is shown and nothing is saved.
            MsgBox(Message)
            Exit Sub
        End If

        'Collecte des informatiion sur la fenetre
        Unite_Data_Set.Rubrique = ZoneTexteRubrique.Text
        Unite_Data_Set.Codification = ZoneTexteCodification.Text
        Unite_Data_Set.Identification = EtiquetteIdentification.Text

        'Si la fenetre et sur modification alors OUI
        If InStr(EtiquetteFenetre.Text, "Modifier") > 0 Then
            ' The record goes to the edit routine and the window closes.
            Modifier_Une_Rubrique(Unite_Data_Set)
            Close()
            Exit Sub
        End If

        ' Any title without "Modifier" is treated as an add.
        Ajouter_Une_Rubrique(Unite_Data_Set)
        Close()
        Exit Sub

    End Sub

    Private Sub BoutonAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click

        Close()
    End Sub

    Private Sub FenetreAjouterModifierUnProduitparapharmaceutique_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' The form is disposed once closed, so this instance cannot be shown again.
        Dispose()
    End Sub

End Class
