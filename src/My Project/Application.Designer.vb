Namespace My
    ' The start: My.Application opens the default instance of the main window.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Gestion_Budget_Etablissement_Public.FenetreGestionBudgetEtablissementsPublics
        End Sub
    End Class
End Namespace
