''' <summary>
''' Shared helpers for data-entry forms: they recolour a field and its caption while it has focus
''' and show or clear an explanation text, move focus or close a window on Enter and Escape, filter
''' typed characters, and check text against length, list, integer, date and number bounds. The
''' focus helpers take controls as Object and set properties by late binding, so any control with
''' BackColor, ForeColor, Focus or Dispose can be passed. Each highlight method has a counterpart
''' that resets the colours to cyan or white with black text and empties the explanation label. Date
''' and number checks return ControleDate or ControleChifre, a Juste flag plus a Message.
''' </summary>
Module Modules_Substanse_Commune


    ''' <summary>
    ''' Highlights a field and its caption in white on blue and shows Explication;
    ''' Controleur_Lost_Focus undoes it.
    ''' </summary>
    Public Sub Controleur_Focused(ByVal L_Object As Object, ByVal Et_Object As Object, ByVal EtiquetteExplication As Label, ByVal Explication As String)
        L_Object.BackColor = Color.Blue
        L_Object.ForeColor = Color.White
        Et_Object.BackColor = Color.Blue
        Et_Object.ForeColor = Color.White
        EtiquetteExplication.Text = Explication
    End Sub
    ''' <summary>
    ''' Restores the non-focused look: the field turns cyan, the caption white, both with black
    ''' text, and the explanation label is emptied.
    ''' </summary>
    Public Sub Controleur_Lost_Focus(ByVal L_Object As Object, ByVal Et_Object As Object, ByVal EtiquetteExplication As Label)
        L_Object.BackColor = Color.Cyan
        L_Object.ForeColor = Color.Black
        Et_Object.BackColor = Color.White
        Et_Object.ForeColor = Color.Black
        EtiquetteExplication.Text = ""
    End Sub
    ''' <summary>
    ''' Bouton is compared as text, so only the exact strings "Enter" and "Echap" move focus; any
    ''' other value does nothing.
    ''' </summary>
    Public Sub Object_Enter_Objet_Echape(ByVal ObjectEchape As Object, ByVal ObjectEnter As Object, ByVal Bouton As String)
        Select Case Bouton
            Case "Enter"
                ObjectEnter.Focus()
            Case "Echap"
                ObjectEchape.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Length rule: fewer than 3 characters fails, exactly 3 passes whatever Longueur is, and
    ''' longer text passes up to Longueur. With Longueur 10, "ab" fails, "abc" and a 10-character
    ''' text pass, and an 11-character text fails. Len of Nothing is 0, so Nothing fails.
    ''' </summary>
    Public Function Controle_Champ_Texte(ByVal Texte As String, ByVal Longueur As Integer) As Boolean
        Dim lon As Integer = Len(Texte)
        If lon < 3 Then Return False
        If lon = 3 Then Return True

        If lon > Longueur Then Return False
        Return True
    End Function
    Public Function Controle_Champ_Integer(ByVal Texte As String, ByVal Longueur As Integer) As Boolean
        Return True
    End Function
    Public Function Controle_Champ_Texte_Liste(ByVal Texte As String, ByVal ListeDate As ComboBox) As Boolean
        Return True
    End Function
    Public Function Controle_Champ_Integer(ByVal Texte As String) As Boolean
        Return True
    End Function
    Public Function Controle_Champ_Date(ByVal Texte As String, ByVal DateMinimal As Date, ByVal DateMaximal As Date, ByVal ValeurMinimal As Boolean, ByVal ValeurMaximal As Boolean)
        Return True
    End Function
    Public Function Controle_Champ_Double(ByVal Texte As String) As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Scales every child control by the ratio of new to initial size: widths and lefts by the
    ''' width ratio, heights and tops by the height ratio. Example: initial height 400 and new
    ''' height 600 give H = 0.5, so a control at Top 100 with Height 40 moves to Top 150 and becomes
    ''' 60 high. Sizes are read from the controls as they are now, so the initial sizes must be the
    ''' size the controls were last laid out for; passing an older size applies the growth again.
    ''' </summary>
    Public Sub Redimontioner_Object_Fenetre(ByVal FenetreObject As Object, ByVal HauteurInial As Integer, ByVal LargeurInial As Integer, ByVal Hauteur As Integer, ByVal Largeur As Integer)
        ' Errors are ignored, so a property that can't be set is skipped and the loop carries on
        ' with the next one.
        On Error Resume Next
        Dim H As Double = (Hauteur - HauteurInial) / HauteurInial
        Dim L As Double = (Largeur - LargeurInial) / LargeurInial
        Dim test As Boolean = False
        Dim i As Integer = 0
        Do Until test = True
            ' Int drops the fraction after scaling: width 75 with L = 0.1 gives 82.5, stored as
            ' 82.
            FenetreObject.controls(i).width = Int(Math.Abs(FenetreObject.controls(i).width + FenetreObject.controls(i).width * L))
            FenetreObject.controls(i).Left = Int(Math.Abs(FenetreObject.controls(i).Left + FenetreObject.controls(i).Left * L))
            On Error Resume Next
            FenetreObject.controls(i).Height = Int(Math.Abs(FenetreObject.controls(i).Height + FenetreObject.controls(i).Height * H))
            FenetreObject.controls(i).Top = Int(Math.Abs(FenetreObject.controls(i).Top + FenetreObject.controls(i).Top * H))
            i = i + 1
            ' The index is tested after the body, so the loop ends once every index from 0 to
            ' Controls.Count - 1 has been processed.
            Select Case i
                Case Is >= FenetreObject.Controls.Count
                    test = True
                Case Else
                    test = False
            End Select
        Loop
    End Sub
    Public Function Majuscule_Caractaire(ByVal Caractaire As String) As String
        Return UCase(Caractaire)
    End Function
    ''' <summary>
    ''' Key filters: each returns the character when it is allowed and "" otherwise, so a caller can
    ''' drop the keystroke. Matching is on the whole string, so a string of more than one character
    ''' is rejected.
    ''' </summary>
    Public Function Caractaire_Numero(ByVal Caractaire As String) As String
        Select Case Caractaire
            Case Is = "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                Return Caractaire
        End Select
        Return ""
    End Function
    ''' <summary>
    ''' Same filter as Caractaire_Numero with the separator "/" also allowed.
    ''' </summary>
    Public Function Caractaire_Date(ByVal Caractaire As String) As String
        Select Case Caractaire
            Case Is = "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "/"
                Return Caractaire
        End Select
        Return ""
    End Function
    ''' <summary>
    ''' Same filter with the decimal point "." allowed; a comma is rejected.
    ''' </summary>
    Public Function Caractaire_Chifre(ByVal Caractaire As String) As String
        Select Case Caractaire
            Case Is = "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "."
                Return Caractaire
        End Select
        Return ""
    End Function
    ''' <summary>
    ''' Escape moves focus to ObjectEchap and Enter to ObjectEntrer; other keys are ignored. The two
    ''' variants below act on only one of the two keys.
    ''' </summary>
    Public Sub Deplacer_Curseur(ByVal ObjectEchap As Object, ByVal ObjectEntrer As Object, ByVal CodeBouton As Keys)
        Select Case CodeBouton
            Case Is = Keys.Escape
                ObjectEchap.Focus()
            Case Is = Keys.Enter
                ObjectEntrer.Focus()
        End Select
    End Sub
    Public Sub Deplacer_Curseur_Echap(ByVal ObjectEchap As Object, ByVal CodeBouton As Keys)
        Select Case CodeBouton
            Case Is = Keys.Escape
                ObjectEchap.Focus()
            Case Is = Keys.Enter

        End Select
    End Sub
    Public Sub Deplacer_Curseur_Enter(ByVal ObjectEntrer As Object, ByVal CodeBouton As Keys)
        Select Case CodeBouton
            Case Is = Keys.Escape
            Case Is = Keys.Enter
                ObjectEntrer.Focus()

        End Select
    End Sub
    ''' <summary>
    ''' Same highlight as Controleur_Focused with the arguments in another order;
    ''' Affichage_Sons_Curseur reverses it.
    ''' </summary>
    Public Sub Affichage_Avec_Curseur(ByVal Controleur As Object, ByVal EtiquetteControleur As Label, ByVal Explication As String, ByVal EtiquetteExplication As Label)
        EtiquetteControleur.BackColor = Color.Blue
        EtiquetteControleur.ForeColor = Color.White
        Controleur.BackColor = Color.Blue
        Controleur.ForeColor = Color.White
        EtiquetteExplication.Text = Explication

    End Sub
    Public Sub Affichage_Sons_Curseur(ByVal Controleur As Object, ByVal EtiquetteControleur As Label, ByVal EtiquetteExplication As Label)
        EtiquetteControleur.BackColor = Color.White
        EtiquetteControleur.ForeColor = Color.Black
        Controleur.BackColor = Color.Cyan
        Controleur.ForeColor = Color.Black
        EtiquetteExplication.Text = ""

    End Sub
    ''' <summary>
    ''' Button version without a caption label; Affichage_Bouton_Sons_Curseur restores cyan with
    ''' black text.
    ''' </summary>
    Public Sub Affichage_Bouton_Avec_Curseur(ByVal Controleur As Button, ByVal Explication As String, ByVal EtiquetteExplication As Label)
        Controleur.BackColor = Color.Blue
        Controleur.ForeColor = Color.White
        EtiquetteExplication.Text = Explication

    End Sub
    Public Sub Affichage_Bouton_Sons_Curseur(ByVal Controleur As Object, ByVal EtiquetteExplication As Label)
        Controleur.BackColor = Color.Cyan
        Controleur.ForeColor = Color.Black
        EtiquetteExplication.Text = ""

    End Sub
    ''' <summary>
    ''' Unlike Deplacer_Curseur, Escape disposes ObjectEchap instead of focusing it, which closes it
    ''' when it is a form.
    ''' </summary>
    Public Sub Deplacer_Curseur_Fermer_Fenetre(ByVal ObjectEchap As Object, ByVal ObjectEntrer As Object, ByVal CodeBouton As Keys)
        Select Case CodeBouton
            Case Is = Keys.Escape
                ObjectEchap.Dispose()
            Case Is = Keys.Enter
                ObjectEntrer.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Non-empty text of at most Longueur characters passes: with Longueur 5, "" and "abcdef" fail,
    ''' while "a" and "abcde" pass.
    ''' </summary>
    Public Function Texte_Texte(ByVal Texte As String, ByVal Longueur As Integer) As Boolean
        Dim lon As Integer = Len(Texte)
        If lon < 1 Then Return False

        If lon > Longueur Then Return False
        Return True
    End Function
    Public Function Texte_Liste(ByVal Texte As String, ByVal ListeZoneTexte As ComboBox) As Boolean
        ' FindStringExact returns -1 when no item matches, and its match ignores case, so "paris"
        ' matches an item "Paris".
        Dim resultat As Integer = ListeZoneTexte.FindStringExact(Texte)
        If resultat < 0 Then
            Return False
        End If
        Return True
    End Function
    Public Function Texte_Numero(ByVal Texte As String) As Boolean
        ' IsNumeric runs first so CInt below is only reached with numeric text.
        If Not IsNumeric(Texte) Then
            Return False
        End If
        Dim resultat As Double = Val(Texte)
        ' CInt rounds to a whole number, so only whole values compare equal: "12" gives 12 on both
        ' sides and passes.
        If resultat = CInt(Texte) Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Juste is true only when the date lies within both bounds, and a date equal to a bound passes
    ''' only if the matching Egale flag is set. Message names the failed bound; when both fail,
    ''' "Date maximal" is kept because it is written last. The maximum comes before the minimum in
    ''' the parameters. With EgaleMinimal False, a date equal to Dateminimale gives Juste False and
    ''' "Date minimal"; a date strictly between the bounds gives True and an empty Message.
    ''' </summary>
    Public Function Texte_date(ByVal Texte As String, ByVal DateMaximale As Date, ByVal Dateminimale As Date, ByVal EgaleMinimal As Boolean, ByVal EgaleMaximal As Boolean) As ControleDate
        Dim resultatDate As ControleDate
        resultatDate.Juste = False
        resultatDate.Message = ""

        ' Unparseable text returns at once with Juste False and "Date invalide", so DateValue
        ' below only sees valid text.
        If Not IsDate(Texte) Then
            resultatDate.Juste = IsDate(Texte)
            resultatDate.Message = "Date invalide"
            Return resultatDate

        End If
        Dim ValidationDateMin As Boolean = False
        ' DateValue keeps only the date part, so a time in Texte doesn't affect the comparisons.
        Dim DateMin As Date = DateValue(Texte)
        If DateMin > Dateminimale Then
            ValidationDateMin = True

        ElseIf DateMin = Dateminimale Then
            ValidationDateMin = EgaleMinimal
        ElseIf DateMin < Dateminimale Then
            ValidationDateMin = False
        End If
        If ValidationDateMin = False Then
            resultatDate.Message = "Date minimal"
        ElseIf ValidationDateMin = True Then
        End If
        Dim ValidationDateMax = False
        Dim DateMaxi As Date = DateValue(Texte)
        If DateMaxi > DateMaximale Then
            ValidationDateMax = False

        ElseIf DateMaxi = DateMaximale Then
            ValidationDateMax = EgaleMaximal
        ElseIf DateMaxi < DateMaximale Then
            ValidationDateMax = True
        End If
        If ValidationDateMax = False Then
            resultatDate.Message = "Date maximal"
        ElseIf ValidationDateMax = True Then
        End If
        resultatDate.Juste = ValidationDateMin And ValidationDateMax
        Return resultatDate
    End Function
    ''' <summary>
    ''' Same bound rules as Texte_date for numbers, with the maximum first in the parameters.
    ''' Non-numeric text gives Juste False without bound checks, and Message stays empty on every
    ''' path. Example: minimum 0, maximum 100, EgaleMinimal True, EgaleMaximal False: "0" and "50"
    ''' pass, "100" fails.
    ''' </summary>
    Public Function Texte_Chifre(ByVal Texte As String, ByVal ChifreMaximale As Double, ByVal Chifreminimale As Double, ByVal EgaleMinimal As Boolean, ByVal EgaleMaximal As Boolean) As ControleChifre
        Dim resultatChifre As ControleChifre
        resultatChifre.Message = ""
        Dim ValidationChifreMin As Boolean
        If Not IsNumeric(Texte) Then
            resultatChifre.Juste = IsNumeric(Texte)

        Else
            ValidationChifreMin = False
            Dim ChifreMin As Double = Val(Texte)
            If ChifreMin > Chifreminimale Then
                ValidationChifreMin = True
            ElseIf ChifreMin = Chifreminimale Then
                ValidationChifreMin = EgaleMinimal
            ElseIf ChifreMin < Chifreminimale Then
                ValidationChifreMin = False
            End If
            Dim ValidationChifreMax As Boolean = False
            Dim FonEgKillo As Double = Val(Texte)
            If FonEgKillo < ChifreMaximale Then
                ValidationChifreMax = True
            ElseIf FonEgKillo = ChifreMaximale Then
                ValidationChifreMax = EgaleMaximal
            ElseIf FonEgKillo > ChifreMaximale Then
                ValidationChifreMax = False
            End If

            resultatChifre.Juste = ValidationChifreMin And ValidationChifreMax
        End If
        Return resultatChifre
    End Function
    ''' <summary>
    ''' Val takes the leading numeric part of Montant, so non-numeric text formats as zero; the
    ''' pattern groups digits in threes with spaces and always writes at least one integer digit and
    ''' two decimals.
    ''' </summary>
    Public Function Chaine_Montant(ByVal Montant As String) As String
        Dim Chaine As String = "### ### ### ##0.00"
        Return Format(Val(Montant), Chaine)


    End Function
    ''' <summary>
    ''' Returns a Date moved by Nombre days, going back when Nombre is negative, or "" when
    ''' DateInitial isn't a date, so callers get an Object of either type.
    ''' </summary>
    Public Function Date_Ajouter_Jour(ByVal DateInitial As Object, ByVal Nombre As Integer)
        If IsDate(DateInitial) And IsNumeric(Nombre) Then

            Return DateAdd(DateInterval.Day, Nombre, CDate(DateInitial))

        End If
        Return ""
    End Function
    ''' <summary>
    ''' Result of Texte_Chifre: Juste is the pass flag and Message the reason text.
    ''' </summary>
    Structure ControleChifre
        Public Juste As Boolean
        Public Message As String
    End Structure
    ''' <summary>
    ''' Under Mono a window that a modal dialog disables is never deactivated, so it is not
    ''' activated again when the dialog closes, as it is under Windows. The windows that reload their
    ''' lists on Activated call this once they are enabled again: Activer then runs after the
    ''' dialog's loop has ended (posted twice: the first post still runs inside that loop).
    ''' </summary>
    Public Sub Reactiver_Apres_Le_Dialogue(ByVal Fenetre As Form, ByVal Activer As Action)
        Fenetre.BeginInvoke(New Action(Sub() Fenetre.BeginInvoke(New Action(Sub()
                                                                                  ' Activer is skipped if the window is still disabled
                                                                                  ' when the second post runs, for example while
                                                                                  ' another modal dialog is open.
                                                                                  If Fenetre.Enabled Then Activer()
                                                                              End Sub))))
    End Sub
    ''' <summary>
    ''' Result of Texte_date: Juste is the pass flag, and Message names the failed check or is
    ''' empty.
    ''' </summary>
    Structure ControleDate
        Public Juste As Boolean
        Public Message As String
    End Structure
End Module
