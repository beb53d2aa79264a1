Partial Class FenetreGestionBudgetEtablissementsPublics
    Inherits System.Windows.Forms.Form

    Public WithEvents EtiquetteSoldeHortBudget As System.Windows.Forms.Label
    Public WithEvents EtiquetteDepenseHortBudget As System.Windows.Forms.Label
    Public WithEvents EtiquetteRecetteHortBudget As System.Windows.Forms.Label
    Public WithEvents EtiquetteReliquatHortBudget As System.Windows.Forms.Label
    Public WithEvents EtiquetteSolde As System.Windows.Forms.Label
    Public WithEvents EtiquetteDepense As System.Windows.Forms.Label
    Public WithEvents EtiquetteRecette As System.Windows.Forms.Label
    Public WithEvents EtiquetteReliquat As System.Windows.Forms.Label
    Public WithEvents EtiquetteAnneGestion As System.Windows.Forms.Label
    Public WithEvents EtiquetteCodificationEtablissement As System.Windows.Forms.Label
    Public WithEvents EtiquetteCompteGeneral As System.Windows.Forms.Label
    Public WithEvents EtiquetteID_Etablissement As System.Windows.Forms.Label
    Public WithEvents EtiquetteId_Minister As System.Windows.Forms.Label
    Public WithEvents EtiquetteAdresse As System.Windows.Forms.Label
    Public WithEvents EtiquetteEtablissement As System.Windows.Forms.Label
    Public WithEvents EtiquetteMinister As System.Windows.Forms.Label
    Public WithEvents EtiquetteNomUtilisateur As System.Windows.Forms.Label
    Public WithEvents EtiquettePrenomUtilisateur As System.Windows.Forms.Label
End Class
