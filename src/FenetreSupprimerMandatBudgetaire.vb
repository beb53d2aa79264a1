''' <summary>
''' On clicking the save button, removes the mandate identified by the label's text, then its
''' details and its credited-account operations, and disposes the window.
''' </summary>
Public Class FenetreSupprimerMandatBudgetaire

    Private Sub BoutonEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.Click

        Supprimer_Mandat_Budgetaire(EtiquetteIdentification.Text)
        Supprimer_Details_Mandat_Budgetaire(EtiquetteIdentification.Text)
        Supprimer_Operatrions_sur_Comptes_a_Credites_Mandat(EtiquetteIdentification.Text)
        Me.Dispose()

    End Sub
End Class
