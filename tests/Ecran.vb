' Test helpers: a fresh database from the shipped schema, and the program's windows driven on one
' UI thread, where a timer answers each modal window (dialog or MsgBox) as it appears.
Imports System.Collections.Concurrent
Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Threading
Imports Mono.Data.Sqlite

Friend Module Ecran
    ' Messages shown by MsgBox during the last Executer, in order.
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Erreurs As New List(Of String)
    Private ReadOnly Attente As New Queue(Of Action(Of Form))
    Private ReadOnly Traitees As New HashSet(Of Form)
    Private ReadOnly Travaux As New BlockingCollection(Of Action)
    Private Fil As Thread
    Private Debut As Date

    Public ReadOnly Property Fenetres As Gestion_Budget_Etablissement_Public.My.MyProject.MyForms
        Get
            Return Gestion_Budget_Etablissement_Public.My.MyProject.Forms
        End Get
    End Property

    Public ReadOnly Property CheminBase As String
        Get
            Return Path.Combine(Application.StartupPath, "Bases", "Service_Base_de_Donnees.Accdb")
        End Get
    End Property

    ' A new database made from the schema, and the program's connection opened on it.
    Public Sub NouvelleBase()
        File.Delete(CheminBase)
        Using Base As New SqliteConnection("Data Source=" & CheminBase)
            Base.Open()
            Using Commande As New SqliteCommand(File.ReadAllText(Path.Combine(Application.StartupPath, "Bases", "Service_Base_de_Donnees.sql")), Base)
                Commande.ExecuteNonQuery()
            End Using
        End Using
        Ouvrir_La_Connexion()
    End Sub

    ' Runs a statement on the test database, values as parameters @p0, @p1...; returns the first value.
    Public Function Sql(Requete As String, ParamArray Valeurs() As Object) As Object
        Using Base As New SqliteConnection("Data Source=" & CheminBase)
            Base.Open()
            Using Commande As New SqliteCommand(Requete, Base)
                For i As Integer = 0 To Valeurs.Length - 1
                    Commande.Parameters.AddWithValue("@p" & i, Valeurs(i))
                Next
                Return Commande.ExecuteScalar()
            End Using
        End Using
    End Function

    ' The main window as the selection dialog leaves it: a user, an establishment, a year (up to
    ' 2019, behind the trial check), shown.
    Public Sub OuvrirPrincipale(Etablissement As String, Minister As String, Annee As String)
        Executer(Sub()
                     Dim F = Fenetres.FenetreGestionBudgetEtablissementsPublics
                     F.EtiquetteId_Utilisateur.Text = "00001"
                     F.EtiquetteNomUtilisateur.Text = "Admin"
                     F.EtiquetteID_Etablissement.Text = Etablissement
                     F.EtiquetteId_Minister.Text = Minister
                     F.EtiquetteAnneGestion.Text = Annee
                     F.Show()
                 End Sub)
    End Sub

    ' Closes every window, so that the next test starts on new default instances.
    Public Sub ToutFermer()
        Executer(Sub()
                     For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                         F.Dispose()
                     Next
                 End Sub)
    End Sub

    ' My.Forms keeps its default instances per thread: the program's windows live on the UI thread,
    ' so tests read them through this.
    Public Function Lire(Of T)(Fonction As Func(Of T)) As T
        Dim Resultat As T
        Executer(Sub() Resultat = Fonction())
        Return Resultat
    End Function

    ' A mouse click on a data row of a grid (the stand-in draws rows 20 pixels high).
    Public Sub Cliquer(Grille As AxMSFlexGridLib.AxMSFlexGrid, Ligne As Integer)
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Grille, {New MouseEventArgs(MouseButtons.Left, 1, 2, Ligne * 20 + 10, 0)})
    End Sub

    ' An answer for the next modal window, which must be of type T.
    Public Function Repondre(Of T As Form)(Reponse As Action(Of T)) As Action(Of Form)
        Return Sub(F)
                   Assert.IsType(Of T)(F)
                   Reponse(CType(F, T))
               End Sub
    End Function

    ' Runs the action on the UI thread; each modal window that opens meanwhile takes the next
    ' answer in order, and each MsgBox is read into Messages and closed.
    Public Sub Executer(Action As Action, ParamArray Reponses() As Action(Of Form))
        Demarrer()
        Dim Fin As New ManualResetEventSlim
        Dim Erreur As Exception = Nothing
        Travaux.Add(Sub()
                        Try
                            Messages.Clear() : Erreurs.Clear() : Attente.Clear()
                            For Each R In Reponses
                                Attente.Enqueue(R)
                            Next
                            Debut = Date.Now
                            Action()
                            For i As Integer = 1 To 10
                                Application.DoEvents()
                                Thread.Sleep(10)
                            Next
                        Catch ex As Exception
                            Erreur = ex
                        Finally
                            Fin.Set()
                        End Try
                    End Sub)
        Fin.Wait()
        If Erreur IsNot Nothing Then Throw New Exception(Erreur.Message, Erreur)
        Assert.Empty(Erreurs)
        Assert.True(Attente.Count = 0, Attente.Count & " fenetre(s) attendue(s) non ouverte(s)")
    End Sub

    Private Sub Demarrer()
        If Fil IsNot Nothing Then Return
        Dim Pret As New ManualResetEventSlim
        Fil = New Thread(Sub()
                             Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
                             Dim Minuteur As New Windows.Forms.Timer With {.Interval = 50}
                             AddHandler Minuteur.Tick, AddressOf Tic
                             Minuteur.Start()
                             Pret.Set()
                             For Each Travail In Travaux.GetConsumingEnumerable()
                                 Travail()
                             Next
                         End Sub)
        Fil.SetApartmentState(ApartmentState.STA)
        Fil.IsBackground = True
        Fil.Start()
        Pret.Wait()
    End Sub

    Private Sub Tic(sender As Object, e As EventArgs)
        Traitees.RemoveWhere(Function(x) x.IsDisposed OrElse Not x.Visible)
        Dim Modales = Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso x.Modal).ToList()
        If (Date.Now - Debut).TotalSeconds > 60 Then
            Erreurs.Add("Delai depasse")
            For Each x In Modales
                x.Close()
            Next
            Return
        End If
        Dim F = Modales.FirstOrDefault(Function(x) Not Traitees.Contains(x))
        If F Is Nothing Then Return
        ' Mono ignores a close while another modal window is still the active one: wait for it.
        Dim Active = Form.ActiveForm
        If Active IsNot Nothing AndAlso Active IsNot F AndAlso Active.Modal Then Return
        Traitees.Add(F)
        Try
            If F.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(F.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F)))
                F.Close()
            ElseIf Attente.Count = 0 Then
                Erreurs.Add("Fenetre inattendue : " & F.Name)
                F.Close()
            Else
                ' Run from a timer of its own, so that this one, which does not tick during its
                ' own Tick, answers the windows that this answer opens.
                Dim Reponse = Attente.Dequeue()
                Dim Une As New Windows.Forms.Timer With {.Interval = 1}
                AddHandler Une.Tick, Sub()
                                         Une.Dispose()
                                         Repondre(F, Reponse)
                                     End Sub
                Une.Start()
            End If
        Catch ex As Exception
            Erreurs.Add(ex.ToString())
            If Not F.IsDisposed Then F.Close()
        End Try
    End Sub

    Private Sub Repondre(F As Form, Reponse As Action(Of Form))
        Try
            Reponse(F)
        Catch ex As Exception
            Erreurs.Add(ex.ToString())
            If Not F.IsDisposed Then F.Close()
        End Try
    End Sub
End Module
