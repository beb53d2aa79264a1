<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FenetreGestionBudgetEtablissementsPublics
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents PagePrincipale As System.Windows.Forms.TabPage
    Friend WithEvents PageBudgets As System.Windows.Forms.TabPage
    Friend WithEvents PageTitresPercetionsEmis As System.Windows.Forms.TabPage
    Friend WithEvents pageMondats As System.Windows.Forms.TabPage
    Friend WithEvents PageRecouvrements As System.Windows.Forms.TabPage
    Friend WithEvents PageOperationsHortBudget As System.Windows.Forms.TabPage
    Friend WithEvents PageRecettesHortBudget As System.Windows.Forms.TabPage
    Friend WithEvents PageDepenseHortBudget As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents GridBudgets As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents GridDetailsBudgets As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents SplitContainer5 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer6 As System.Windows.Forms.SplitContainer
    Friend WithEvents GridTitresPerceptionsEmis As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents SplitContainer7 As System.Windows.Forms.SplitContainer
    Friend WithEvents GridRecouvrementsTitrePerceptionEmis As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents SplitContainer13 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer14 As System.Windows.Forms.SplitContainer
    Friend WithEvents GridRecouvrements As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents SplitContainer8 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer10 As System.Windows.Forms.SplitContainer
    Friend WithEvents GridMondats As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents SplitContainer9 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer11 As System.Windows.Forms.SplitContainer
    Friend WithEvents GridDetailsMondat As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents SplitContainer12 As System.Windows.Forms.SplitContainer
    Friend WithEvents GridComptesCreditesMondat As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents SplitContainer15 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer16 As System.Windows.Forms.SplitContainer
    Friend WithEvents GridRecettesHortBudgetaires As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents SplitContainer17 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer18 As System.Windows.Forms.SplitContainer
    Friend WithEvents GridDepensesHortsBudgetaires As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents GridTitrePerceptionsEmis As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents EtiquetteEtiquetteSolde As System.Windows.Forms.Label
    Friend WithEvents EtiquetteEtiquetteDepense As System.Windows.Forms.Label
    Friend WithEvents EtiquetteEtiquetteRecette As System.Windows.Forms.Label
    Friend WithEvents EtiquetteEtiquetteReliquat As System.Windows.Forms.Label
    Friend WithEvents EtiquetteEtiquetteAnneGestion As System.Windows.Forms.Label
    Friend WithEvents EtiquetteEtiquetteID_Etablissement As System.Windows.Forms.Label
    Friend WithEvents EtiquetteEtiquetteId_Minister As System.Windows.Forms.Label
    Friend WithEvents EtiquetteEtiquetteAdresseEtablissement As System.Windows.Forms.Label
    Friend WithEvents EtiquetteEtiquetteEtablissement As System.Windows.Forms.Label
    Friend WithEvents EtiquetteEtiquetteMinister As System.Windows.Forms.Label
    Friend WithEvents EtiquetteEtiquetteCodification As System.Windows.Forms.Label
    Friend WithEvents EtiquetteEtiquetteCompteGeneral As System.Windows.Forms.Label
    Friend WithEvents EtiquetteEtiquetteNomUtilisateur As System.Windows.Forms.Label
    Friend WithEvents EtiquetteEtiquettePrenomUtilisateur As System.Windows.Forms.Label
    Friend WithEvents EtiquetteEtiquetteId_Utilisateur As System.Windows.Forms.Label
    Friend WithEvents GroupeDetailsEtablissement As System.Windows.Forms.GroupBox
    Friend WithEvents GroupeDetailsUtilisateur As System.Windows.Forms.GroupBox
    Friend WithEvents BoutonModifierRecouvrementTitreAnnulation As System.Windows.Forms.Button
    Friend WithEvents BoutonModifierDepenseHortBudget As System.Windows.Forms.Button
    Friend WithEvents BoutonModifierBudget As System.Windows.Forms.Button
    Friend WithEvents BoutonAjouterBudget As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents BoutonTitreAnnulation As System.Windows.Forms.Button
    Friend WithEvents BoutonModfierRecetteHortBudgetaire As System.Windows.Forms.Button
    Friend WithEvents BoutonChangerEtablissement As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents BoutonModifierTitrePercetionEmis As System.Windows.Forms.Button
    Friend WithEvents BoutonAjouterTitredePerceptionEmis As System.Windows.Forms.Button
    Friend WithEvents BoutonNouvelleRecetteHortBudgetaire As System.Windows.Forms.Button
    Friend WithEvents BoutonAjouterMondatBudgetaire As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents BoutonAjouterRecouvrement As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents BoutonNouveauDepenseHortBudget As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
End Class
