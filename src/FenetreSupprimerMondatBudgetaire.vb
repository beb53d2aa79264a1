''' <summary>
''' Deletes the record whose identifier is shown in EtiquetteIdentification by calling three
''' deletion routines (main record, then details, then account operations) and closes; cancelling
''' closes without deleting anything.
''' </summary>
Public Class FenetreSupprimerMondatBudgetaire

    Private Sub BoutonEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonEnregistrer.Click

        Call Supprimer_Mondat_Budgetaire(EtiquetteIdentification.Text)
        Call Supprimer_Details_Mondat_Budgetaire(EtiquetteIdentification.Text)
        Call Supprimer_Operatrions_sur_Comptes_a_Credites_Mondat(EtiquetteIdentification.Text)
        Me.Close()

    End Sub

    Private Sub BoutonAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click
        Me.Close()
    End Sub

End Class
