Partial Class FenetreGestionBudgetEtablissementsPublics
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FenetreGestionBudgetEtablissementsPublics))
        Me.GroupeDetailsEtablissement = New System.Windows.Forms.GroupBox()
        Me.BoutonChangerEtablissement = New System.Windows.Forms.Button()
        Me.EtiquetteEtiquetteCodification = New System.Windows.Forms.Label()
        Me.EtiquetteCodificationEtablissement = New System.Windows.Forms.Label()
        Me.EtiquetteEtiquetteCompteGeneral = New System.Windows.Forms.Label()
        Me.EtiquetteCompteGeneral = New System.Windows.Forms.Label()
        Me.EtiquetteEtiquetteID_Etablissement = New System.Windows.Forms.Label()
        Me.EtiquetteID_Etablissement = New System.Windows.Forms.Label()
        Me.EtiquetteEtiquetteId_Minister = New System.Windows.Forms.Label()
        Me.EtiquetteId_Minister = New System.Windows.Forms.Label()
        Me.EtiquetteAdresse = New System.Windows.Forms.Label()
        Me.EtiquetteEtiquetteAdresseEtablissement = New System.Windows.Forms.Label()
        Me.EtiquetteEtiquetteEtablissement = New System.Windows.Forms.Label()
        Me.EtiquetteEtiquetteMinister = New System.Windows.Forms.Label()
        Me.EtiquetteEtablissement = New System.Windows.Forms.Label()
        Me.EtiquetteMinister = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.EtiquetteEtiquetteSolde = New System.Windows.Forms.Label()
        Me.EtiquetteEtiquetteDepense = New System.Windows.Forms.Label()
        Me.EtiquetteEtiquetteRecette = New System.Windows.Forms.Label()
        Me.EtiquetteEtiquetteReliquat = New System.Windows.Forms.Label()
        Me.EtiquetteSolde = New System.Windows.Forms.Label()
        Me.EtiquetteDepense = New System.Windows.Forms.Label()
        Me.EtiquetteRecette = New System.Windows.Forms.Label()
        Me.EtiquetteReliquat = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.EtiquetteSoldeHortBudget = New System.Windows.Forms.Label()
        Me.EtiquetteDepenseHortBudget = New System.Windows.Forms.Label()
        Me.EtiquetteRecetteHortBudget = New System.Windows.Forms.Label()
        Me.EtiquetteReliquatHortBudget = New System.Windows.Forms.Label()
        Me.GroupeDetailsUtilisateur = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.EtiquetteEtiquetteAnneGestion = New System.Windows.Forms.Label()
        Me.EtiquetteEtiquetteNomUtilisateur = New System.Windows.Forms.Label()
        Me.EtiquetteEtiquettePrenomUtilisateur = New System.Windows.Forms.Label()
        Me.EtiquetteAnneGestion = New System.Windows.Forms.Label()
        Me.EtiquetteNomUtilisateur = New System.Windows.Forms.Label()
        Me.EtiquettePrenomUtilisateur = New System.Windows.Forms.Label()
        Me.EtiquetteEtiquetteId_Utilisateur = New System.Windows.Forms.Label()
        Me.EtiquetteId_Utilisateur = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.CahierGestionEtablissement = New System.Windows.Forms.TabControl()
        Me.PagePrincipale = New System.Windows.Forms.TabPage()
        Me.PageBudgets = New System.Windows.Forms.TabPage()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.GridBudgets = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.BoutonAjouterBudget = New System.Windows.Forms.Button()
        Me.BoutonModifierBudget = New System.Windows.Forms.Button()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.GridDetailsBudgets = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.PageTitresPercetionsEmis = New System.Windows.Forms.TabPage()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer6 = New System.Windows.Forms.SplitContainer()
        Me.GridTitresPerceptionsEmis = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.BoutonAjouterTitredePerceptionEmis = New System.Windows.Forms.Button()
        Me.BoutonModifierTitrePercetionEmis = New System.Windows.Forms.Button()
        Me.BoutonTitreAnnulation = New System.Windows.Forms.Button()
        Me.SplitContainer7 = New System.Windows.Forms.SplitContainer()
        Me.GridRecouvrementsTitrePerceptionEmis = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.BoutonModifierRecouvrementTitreAnnulation = New System.Windows.Forms.Button()
        Me.PageRecouvrements = New System.Windows.Forms.TabPage()
        Me.SplitContainer13 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer14 = New System.Windows.Forms.SplitContainer()
        Me.GridRecouvrements = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.BoutonAjouterRecouvrement = New System.Windows.Forms.Button()
        Me.pageMondats = New System.Windows.Forms.TabPage()
        Me.SplitContainer8 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer10 = New System.Windows.Forms.SplitContainer()
        Me.GridMondats = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.BoutonAjouterMondatBudgetaire = New System.Windows.Forms.Button()
        Me.SplitContainer9 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer11 = New System.Windows.Forms.SplitContainer()
        Me.GridDetailsMondat = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.SplitContainer12 = New System.Windows.Forms.SplitContainer()
        Me.GridComptesCreditesMondat = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.PageOperationsHortBudget = New System.Windows.Forms.TabPage()
        Me.PageRecettesHortBudget = New System.Windows.Forms.TabPage()
        Me.SplitContainer15 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer16 = New System.Windows.Forms.SplitContainer()
        Me.GridRecettesHortBudgetaires = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.BoutonModfierRecetteHortBudgetaire = New System.Windows.Forms.Button()
        Me.BoutonNouvelleRecetteHortBudgetaire = New System.Windows.Forms.Button()
        Me.PageDepenseHortBudget = New System.Windows.Forms.TabPage()
        Me.SplitContainer17 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer18 = New System.Windows.Forms.SplitContainer()
        Me.GridDepensesHortsBudgetaires = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.BoutonNouveauDepenseHortBudget = New System.Windows.Forms.Button()
        Me.BoutonModifierDepenseHortBudget = New System.Windows.Forms.Button()
        Me.GridTitrePerceptionsEmis = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.GroupeDetailsEtablissement.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupeDetailsUtilisateur.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.CahierGestionEtablissement.SuspendLayout()
        Me.PagePrincipale.SuspendLayout()
        Me.PageBudgets.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.GridBudgets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        CType(Me.GridDetailsBudgets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageTitresPercetionsEmis.SuspendLayout()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer6.Panel1.SuspendLayout()
        Me.SplitContainer6.Panel2.SuspendLayout()
        Me.SplitContainer6.SuspendLayout()
        CType(Me.GridTitresPerceptionsEmis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer7.Panel1.SuspendLayout()
        Me.SplitContainer7.Panel2.SuspendLayout()
        Me.SplitContainer7.SuspendLayout()
        CType(Me.GridRecouvrementsTitrePerceptionEmis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageRecouvrements.SuspendLayout()
        CType(Me.SplitContainer13, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer13.Panel1.SuspendLayout()
        Me.SplitContainer13.SuspendLayout()
        CType(Me.SplitContainer14, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer14.Panel1.SuspendLayout()
        Me.SplitContainer14.Panel2.SuspendLayout()
        Me.SplitContainer14.SuspendLayout()
        CType(Me.GridRecouvrements, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pageMondats.SuspendLayout()
        CType(Me.SplitContainer8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer8.Panel1.SuspendLayout()
        Me.SplitContainer8.Panel2.SuspendLayout()
        Me.SplitContainer8.SuspendLayout()
        CType(Me.SplitContainer10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer10.Panel1.SuspendLayout()
        Me.SplitContainer10.Panel2.SuspendLayout()
        Me.SplitContainer10.SuspendLayout()
        CType(Me.GridMondats, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer9.Panel1.SuspendLayout()
        Me.SplitContainer9.Panel2.SuspendLayout()
        Me.SplitContainer9.SuspendLayout()
        CType(Me.SplitContainer11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer11.Panel1.SuspendLayout()
        Me.SplitContainer11.Panel2.SuspendLayout()
        Me.SplitContainer11.SuspendLayout()
        CType(Me.GridDetailsMondat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer12.Panel1.SuspendLayout()
        Me.SplitContainer12.Panel2.SuspendLayout()
        Me.SplitContainer12.SuspendLayout()
        CType(Me.GridComptesCreditesMondat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageRecettesHortBudget.SuspendLayout()
        CType(Me.SplitContainer15, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer15.Panel1.SuspendLayout()
        Me.SplitContainer15.SuspendLayout()
        CType(Me.SplitContainer16, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer16.Panel1.SuspendLayout()
        Me.SplitContainer16.Panel2.SuspendLayout()
        Me.SplitContainer16.SuspendLayout()
        CType(Me.GridRecettesHortBudgetaires, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageDepenseHortBudget.SuspendLayout()
        CType(Me.SplitContainer17, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer17.Panel1.SuspendLayout()
        Me.SplitContainer17.SuspendLayout()
        CType(Me.SplitContainer18, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer18.Panel1.SuspendLayout()
        Me.SplitContainer18.Panel2.SuspendLayout()
        Me.SplitContainer18.SuspendLayout()
        CType(Me.GridDepensesHortsBudgetaires, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridTitrePerceptionsEmis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupeDetailsEtablissement
        '
        Me.GroupeDetailsEtablissement.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.GroupeDetailsEtablissement.Controls.Add(Me.BoutonChangerEtablissement)
        Me.GroupeDetailsEtablissement.Controls.Add(Me.EtiquetteEtiquetteCodification)
        Me.GroupeDetailsEtablissement.Controls.Add(Me.EtiquetteCodificationEtablissement)
        Me.GroupeDetailsEtablissement.Controls.Add(Me.EtiquetteEtiquetteCompteGeneral)
        Me.GroupeDetailsEtablissement.Controls.Add(Me.EtiquetteCompteGeneral)
        Me.GroupeDetailsEtablissement.Controls.Add(Me.EtiquetteEtiquetteID_Etablissement)
        Me.GroupeDetailsEtablissement.Controls.Add(Me.EtiquetteID_Etablissement)
        Me.GroupeDetailsEtablissement.Controls.Add(Me.EtiquetteEtiquetteId_Minister)
        Me.GroupeDetailsEtablissement.Controls.Add(Me.EtiquetteId_Minister)
        Me.GroupeDetailsEtablissement.Controls.Add(Me.EtiquetteAdresse)
        Me.GroupeDetailsEtablissement.Controls.Add(Me.EtiquetteEtiquetteAdresseEtablissement)
        Me.GroupeDetailsEtablissement.Controls.Add(Me.EtiquetteEtiquetteEtablissement)
        Me.GroupeDetailsEtablissement.Controls.Add(Me.EtiquetteEtiquetteMinister)
        Me.GroupeDetailsEtablissement.Controls.Add(Me.EtiquetteEtablissement)
        Me.GroupeDetailsEtablissement.Controls.Add(Me.EtiquetteMinister)
        Me.GroupeDetailsEtablissement.Location = New System.Drawing.Point(4, 21)
        Me.GroupeDetailsEtablissement.Name = "GroupeDetailsEtablissement"
        Me.GroupeDetailsEtablissement.Size = New System.Drawing.Size(680, 200)
        Me.GroupeDetailsEtablissement.TabIndex = 16
        Me.GroupeDetailsEtablissement.TabStop = False
        Me.GroupeDetailsEtablissement.Text = "Etablissement:"
        '
        'BoutonChangerEtablissement
        '
        Me.BoutonChangerEtablissement.BackColor = System.Drawing.Color.Cyan
        Me.BoutonChangerEtablissement.Font = New System.Drawing.Font("Consolas", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonChangerEtablissement.Location = New System.Drawing.Point(325, 134)
        Me.BoutonChangerEtablissement.Name = "BoutonChangerEtablissement"
        Me.BoutonChangerEtablissement.Size = New System.Drawing.Size(152, 46)
        Me.BoutonChangerEtablissement.TabIndex = 15
        Me.BoutonChangerEtablissement.Text = "Changer l'etablissement"
        Me.BoutonChangerEtablissement.UseVisualStyleBackColor = False
        '
        'EtiquetteEtiquetteCodification
        '
        Me.EtiquetteEtiquetteCodification.BackColor = System.Drawing.Color.White
        Me.EtiquetteEtiquetteCodification.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteEtiquetteCodification.ForeColor = System.Drawing.Color.Black
        Me.EtiquetteEtiquetteCodification.Location = New System.Drawing.Point(15, 160)
        Me.EtiquetteEtiquetteCodification.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.EtiquetteEtiquetteCodification.Name = "EtiquetteEtiquetteCodification"
        Me.EtiquetteEtiquetteCodification.Size = New System.Drawing.Size(131, 32)
        Me.EtiquetteEtiquetteCodification.TabIndex = 11
        Me.EtiquetteEtiquetteCodification.Text = "Code:"
        Me.EtiquetteEtiquetteCodification.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EtiquetteCodificationEtablissement
        '
        Me.EtiquetteCodificationEtablissement.BackColor = System.Drawing.Color.GreenYellow
        Me.EtiquetteCodificationEtablissement.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EtiquetteCodificationEtablissement.Font = New System.Drawing.Font("Consolas", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteCodificationEtablissement.ForeColor = System.Drawing.Color.Blue
        Me.EtiquetteCodificationEtablissement.Location = New System.Drawing.Point(147, 158)
        Me.EtiquetteCodificationEtablissement.Name = "EtiquetteCodificationEtablissement"
        Me.EtiquetteCodificationEtablissement.Size = New System.Drawing.Size(150, 32)
        Me.EtiquetteCodificationEtablissement.TabIndex = 12
        '
        'EtiquetteEtiquetteCompteGeneral
        '
        Me.EtiquetteEtiquetteCompteGeneral.BackColor = System.Drawing.Color.White
        Me.EtiquetteEtiquetteCompteGeneral.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteEtiquetteCompteGeneral.ForeColor = System.Drawing.Color.Black
        Me.EtiquetteEtiquetteCompteGeneral.Location = New System.Drawing.Point(15, 125)
        Me.EtiquetteEtiquetteCompteGeneral.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.EtiquetteEtiquetteCompteGeneral.Name = "EtiquetteEtiquetteCompteGeneral"
        Me.EtiquetteEtiquetteCompteGeneral.Size = New System.Drawing.Size(131, 32)
        Me.EtiquetteEtiquetteCompteGeneral.TabIndex = 13
        Me.EtiquetteEtiquetteCompteGeneral.Text = "Compte general:"
        Me.EtiquetteEtiquetteCompteGeneral.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EtiquetteCompteGeneral
        '
        Me.EtiquetteCompteGeneral.BackColor = System.Drawing.Color.GreenYellow
        Me.EtiquetteCompteGeneral.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EtiquetteCompteGeneral.Font = New System.Drawing.Font("Consolas", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteCompteGeneral.ForeColor = System.Drawing.Color.Blue
        Me.EtiquetteCompteGeneral.Location = New System.Drawing.Point(147, 123)
        Me.EtiquetteCompteGeneral.Name = "EtiquetteCompteGeneral"
        Me.EtiquetteCompteGeneral.Size = New System.Drawing.Size(150, 32)
        Me.EtiquetteCompteGeneral.TabIndex = 14
        '
        'EtiquetteEtiquetteID_Etablissement
        '
        Me.EtiquetteEtiquetteID_Etablissement.BackColor = System.Drawing.Color.White
        Me.EtiquetteEtiquetteID_Etablissement.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteEtiquetteID_Etablissement.ForeColor = System.Drawing.Color.Black
        Me.EtiquetteEtiquetteID_Etablissement.Location = New System.Drawing.Point(496, 125)
        Me.EtiquetteEtiquetteID_Etablissement.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.EtiquetteEtiquetteID_Etablissement.Name = "EtiquetteEtiquetteID_Etablissement"
        Me.EtiquetteEtiquetteID_Etablissement.Size = New System.Drawing.Size(48, 32)
        Me.EtiquetteEtiquetteID_Etablissement.TabIndex = 7
        Me.EtiquetteEtiquetteID_Etablissement.Text = "ID_E:"
        Me.EtiquetteEtiquetteID_Etablissement.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EtiquetteEtiquetteID_Etablissement.Visible = False
        '
        'EtiquetteID_Etablissement
        '
        Me.EtiquetteID_Etablissement.BackColor = System.Drawing.Color.White
        Me.EtiquetteID_Etablissement.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EtiquetteID_Etablissement.Font = New System.Drawing.Font("Eras Light ITC", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteID_Etablissement.ForeColor = System.Drawing.Color.Blue
        Me.EtiquetteID_Etablissement.Location = New System.Drawing.Point(544, 125)
        Me.EtiquetteID_Etablissement.Name = "EtiquetteID_Etablissement"
        Me.EtiquetteID_Etablissement.Size = New System.Drawing.Size(51, 32)
        Me.EtiquetteID_Etablissement.TabIndex = 8
        Me.EtiquetteID_Etablissement.Text = "."
        Me.EtiquetteID_Etablissement.Visible = False
        '
        'EtiquetteEtiquetteId_Minister
        '
        Me.EtiquetteEtiquetteId_Minister.BackColor = System.Drawing.Color.White
        Me.EtiquetteEtiquetteId_Minister.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteEtiquetteId_Minister.ForeColor = System.Drawing.Color.Black
        Me.EtiquetteEtiquetteId_Minister.Location = New System.Drawing.Point(496, 88)
        Me.EtiquetteEtiquetteId_Minister.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.EtiquetteEtiquetteId_Minister.Name = "EtiquetteEtiquetteId_Minister"
        Me.EtiquetteEtiquetteId_Minister.Size = New System.Drawing.Size(48, 32)
        Me.EtiquetteEtiquetteId_Minister.TabIndex = 7
        Me.EtiquetteEtiquetteId_Minister.Text = "ID_M:"
        Me.EtiquetteEtiquetteId_Minister.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EtiquetteEtiquetteId_Minister.Visible = False
        '
        'EtiquetteId_Minister
        '
        Me.EtiquetteId_Minister.BackColor = System.Drawing.Color.White
        Me.EtiquetteId_Minister.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EtiquetteId_Minister.Font = New System.Drawing.Font("Eras Light ITC", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteId_Minister.ForeColor = System.Drawing.Color.Blue
        Me.EtiquetteId_Minister.Location = New System.Drawing.Point(544, 88)
        Me.EtiquetteId_Minister.Name = "EtiquetteId_Minister"
        Me.EtiquetteId_Minister.Size = New System.Drawing.Size(51, 32)
        Me.EtiquetteId_Minister.TabIndex = 8
        Me.EtiquetteId_Minister.Text = "."
        Me.EtiquetteId_Minister.Visible = False
        '
        'EtiquetteAdresse
        '
        Me.EtiquetteAdresse.BackColor = System.Drawing.Color.GreenYellow
        Me.EtiquetteAdresse.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EtiquetteAdresse.Font = New System.Drawing.Font("Consolas", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteAdresse.ForeColor = System.Drawing.Color.Blue
        Me.EtiquetteAdresse.Location = New System.Drawing.Point(147, 88)
        Me.EtiquetteAdresse.Name = "EtiquetteAdresse"
        Me.EtiquetteAdresse.Size = New System.Drawing.Size(342, 32)
        Me.EtiquetteAdresse.TabIndex = 10
        '
        'EtiquetteEtiquetteAdresseEtablissement
        '
        Me.EtiquetteEtiquetteAdresseEtablissement.BackColor = System.Drawing.Color.White
        Me.EtiquetteEtiquetteAdresseEtablissement.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteEtiquetteAdresseEtablissement.ForeColor = System.Drawing.Color.Black
        Me.EtiquetteEtiquetteAdresseEtablissement.Location = New System.Drawing.Point(15, 90)
        Me.EtiquetteEtiquetteAdresseEtablissement.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.EtiquetteEtiquetteAdresseEtablissement.Name = "EtiquetteEtiquetteAdresseEtablissement"
        Me.EtiquetteEtiquetteAdresseEtablissement.Size = New System.Drawing.Size(131, 32)
        Me.EtiquetteEtiquetteAdresseEtablissement.TabIndex = 9
        Me.EtiquetteEtiquetteAdresseEtablissement.Text = "Adresse:"
        Me.EtiquetteEtiquetteAdresseEtablissement.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EtiquetteEtiquetteEtablissement
        '
        Me.EtiquetteEtiquetteEtablissement.BackColor = System.Drawing.Color.White
        Me.EtiquetteEtiquetteEtablissement.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteEtiquetteEtablissement.ForeColor = System.Drawing.Color.Black
        Me.EtiquetteEtiquetteEtablissement.Location = New System.Drawing.Point(15, 55)
        Me.EtiquetteEtiquetteEtablissement.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.EtiquetteEtiquetteEtablissement.Name = "EtiquetteEtiquetteEtablissement"
        Me.EtiquetteEtiquetteEtablissement.Size = New System.Drawing.Size(131, 32)
        Me.EtiquetteEtiquetteEtablissement.TabIndex = 9
        Me.EtiquetteEtiquetteEtablissement.Text = "Etablissement:"
        Me.EtiquetteEtiquetteEtablissement.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EtiquetteEtiquetteMinister
        '
        Me.EtiquetteEtiquetteMinister.BackColor = System.Drawing.Color.White
        Me.EtiquetteEtiquetteMinister.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteEtiquetteMinister.ForeColor = System.Drawing.Color.Black
        Me.EtiquetteEtiquetteMinister.Location = New System.Drawing.Point(15, 20)
        Me.EtiquetteEtiquetteMinister.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.EtiquetteEtiquetteMinister.Name = "EtiquetteEtiquetteMinister"
        Me.EtiquetteEtiquetteMinister.Size = New System.Drawing.Size(131, 32)
        Me.EtiquetteEtiquetteMinister.TabIndex = 9
        Me.EtiquetteEtiquetteMinister.Text = "Minister:"
        Me.EtiquetteEtiquetteMinister.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EtiquetteEtablissement
        '
        Me.EtiquetteEtablissement.BackColor = System.Drawing.Color.GreenYellow
        Me.EtiquetteEtablissement.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EtiquetteEtablissement.Font = New System.Drawing.Font("Consolas", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteEtablissement.ForeColor = System.Drawing.Color.Blue
        Me.EtiquetteEtablissement.Location = New System.Drawing.Point(147, 53)
        Me.EtiquetteEtablissement.Name = "EtiquetteEtablissement"
        Me.EtiquetteEtablissement.Size = New System.Drawing.Size(509, 32)
        Me.EtiquetteEtablissement.TabIndex = 10
        '
        'EtiquetteMinister
        '
        Me.EtiquetteMinister.BackColor = System.Drawing.Color.GreenYellow
        Me.EtiquetteMinister.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EtiquetteMinister.Font = New System.Drawing.Font("Consolas", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteMinister.ForeColor = System.Drawing.Color.Blue
        Me.EtiquetteMinister.Location = New System.Drawing.Point(147, 18)
        Me.EtiquetteMinister.Name = "EtiquetteMinister"
        Me.EtiquetteMinister.Size = New System.Drawing.Size(342, 32)
        Me.EtiquetteMinister.TabIndex = 10
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.GroupBox1.Controls.Add(Me.EtiquetteEtiquetteSolde)
        Me.GroupBox1.Controls.Add(Me.EtiquetteEtiquetteDepense)
        Me.GroupBox1.Controls.Add(Me.EtiquetteEtiquetteRecette)
        Me.GroupBox1.Controls.Add(Me.EtiquetteEtiquetteReliquat)
        Me.GroupBox1.Controls.Add(Me.EtiquetteSolde)
        Me.GroupBox1.Controls.Add(Me.EtiquetteDepense)
        Me.GroupBox1.Controls.Add(Me.EtiquetteRecette)
        Me.GroupBox1.Controls.Add(Me.EtiquetteReliquat)
        Me.GroupBox1.Font = New System.Drawing.Font("Consolas", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(18, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(509, 198)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Situation financiere budgetaire:"
        '
        'EtiquetteEtiquetteSolde
        '
        Me.EtiquetteEtiquetteSolde.BackColor = System.Drawing.Color.White
        Me.EtiquetteEtiquetteSolde.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteEtiquetteSolde.ForeColor = System.Drawing.Color.Black
        Me.EtiquetteEtiquetteSolde.Location = New System.Drawing.Point(26, 155)
        Me.EtiquetteEtiquetteSolde.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.EtiquetteEtiquetteSolde.Name = "EtiquetteEtiquetteSolde"
        Me.EtiquetteEtiquetteSolde.Size = New System.Drawing.Size(91, 32)
        Me.EtiquetteEtiquetteSolde.TabIndex = 13
        Me.EtiquetteEtiquetteSolde.Text = "Solde:"
        Me.EtiquetteEtiquetteSolde.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EtiquetteEtiquetteDepense
        '
        Me.EtiquetteEtiquetteDepense.BackColor = System.Drawing.Color.White
        Me.EtiquetteEtiquetteDepense.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteEtiquetteDepense.ForeColor = System.Drawing.Color.Black
        Me.EtiquetteEtiquetteDepense.Location = New System.Drawing.Point(26, 117)
        Me.EtiquetteEtiquetteDepense.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.EtiquetteEtiquetteDepense.Name = "EtiquetteEtiquetteDepense"
        Me.EtiquetteEtiquetteDepense.Size = New System.Drawing.Size(91, 32)
        Me.EtiquetteEtiquetteDepense.TabIndex = 13
        Me.EtiquetteEtiquetteDepense.Text = "Depenses:"
        Me.EtiquetteEtiquetteDepense.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EtiquetteEtiquetteRecette
        '
        Me.EtiquetteEtiquetteRecette.BackColor = System.Drawing.Color.White
        Me.EtiquetteEtiquetteRecette.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteEtiquetteRecette.ForeColor = System.Drawing.Color.Black
        Me.EtiquetteEtiquetteRecette.Location = New System.Drawing.Point(26, 78)
        Me.EtiquetteEtiquetteRecette.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.EtiquetteEtiquetteRecette.Name = "EtiquetteEtiquetteRecette"
        Me.EtiquetteEtiquetteRecette.Size = New System.Drawing.Size(91, 32)
        Me.EtiquetteEtiquetteRecette.TabIndex = 13
        Me.EtiquetteEtiquetteRecette.Text = "Recette:"
        Me.EtiquetteEtiquetteRecette.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EtiquetteEtiquetteReliquat
        '
        Me.EtiquetteEtiquetteReliquat.BackColor = System.Drawing.Color.White
        Me.EtiquetteEtiquetteReliquat.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteEtiquetteReliquat.ForeColor = System.Drawing.Color.Black
        Me.EtiquetteEtiquetteReliquat.Location = New System.Drawing.Point(26, 41)
        Me.EtiquetteEtiquetteReliquat.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.EtiquetteEtiquetteReliquat.Name = "EtiquetteEtiquetteReliquat"
        Me.EtiquetteEtiquetteReliquat.Size = New System.Drawing.Size(91, 32)
        Me.EtiquetteEtiquetteReliquat.TabIndex = 13
        Me.EtiquetteEtiquetteReliquat.Text = "Reliquat:"
        Me.EtiquetteEtiquetteReliquat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EtiquetteSolde
        '
        Me.EtiquetteSolde.BackColor = System.Drawing.Color.GreenYellow
        Me.EtiquetteSolde.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EtiquetteSolde.Font = New System.Drawing.Font("Consolas", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteSolde.ForeColor = System.Drawing.Color.Blue
        Me.EtiquetteSolde.Location = New System.Drawing.Point(118, 155)
        Me.EtiquetteSolde.Name = "EtiquetteSolde"
        Me.EtiquetteSolde.Size = New System.Drawing.Size(375, 32)
        Me.EtiquetteSolde.TabIndex = 14
        Me.EtiquetteSolde.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EtiquetteDepense
        '
        Me.EtiquetteDepense.BackColor = System.Drawing.Color.GreenYellow
        Me.EtiquetteDepense.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EtiquetteDepense.Font = New System.Drawing.Font("Consolas", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteDepense.ForeColor = System.Drawing.Color.Blue
        Me.EtiquetteDepense.Location = New System.Drawing.Point(118, 117)
        Me.EtiquetteDepense.Name = "EtiquetteDepense"
        Me.EtiquetteDepense.Size = New System.Drawing.Size(375, 32)
        Me.EtiquetteDepense.TabIndex = 14
        Me.EtiquetteDepense.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EtiquetteRecette
        '
        Me.EtiquetteRecette.BackColor = System.Drawing.Color.GreenYellow
        Me.EtiquetteRecette.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EtiquetteRecette.Font = New System.Drawing.Font("Consolas", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteRecette.ForeColor = System.Drawing.Color.Blue
        Me.EtiquetteRecette.Location = New System.Drawing.Point(118, 78)
        Me.EtiquetteRecette.Name = "EtiquetteRecette"
        Me.EtiquetteRecette.Size = New System.Drawing.Size(375, 32)
        Me.EtiquetteRecette.TabIndex = 14
        Me.EtiquetteRecette.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EtiquetteReliquat
        '
        Me.EtiquetteReliquat.BackColor = System.Drawing.Color.GreenYellow
        Me.EtiquetteReliquat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EtiquetteReliquat.Font = New System.Drawing.Font("Consolas", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteReliquat.ForeColor = System.Drawing.Color.Blue
        Me.EtiquetteReliquat.Location = New System.Drawing.Point(118, 41)
        Me.EtiquetteReliquat.Name = "EtiquetteReliquat"
        Me.EtiquetteReliquat.Size = New System.Drawing.Size(375, 32)
        Me.EtiquetteReliquat.TabIndex = 14
        Me.EtiquetteReliquat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.EtiquetteSoldeHortBudget)
        Me.GroupBox2.Controls.Add(Me.EtiquetteDepenseHortBudget)
        Me.GroupBox2.Controls.Add(Me.EtiquetteRecetteHortBudget)
        Me.GroupBox2.Controls.Add(Me.EtiquetteReliquatHortBudget)
        Me.GroupBox2.Font = New System.Drawing.Font("Consolas", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(533, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(482, 198)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Situation financiere hort Budget:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(26, 155)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 32)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Solde:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(26, 117)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 32)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Depenses:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(26, 78)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 32)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Recette:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(26, 41)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 32)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Reliquat:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EtiquetteSoldeHortBudget
        '
        Me.EtiquetteSoldeHortBudget.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.EtiquetteSoldeHortBudget.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EtiquetteSoldeHortBudget.Font = New System.Drawing.Font("Consolas", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteSoldeHortBudget.ForeColor = System.Drawing.Color.Navy
        Me.EtiquetteSoldeHortBudget.Location = New System.Drawing.Point(118, 155)
        Me.EtiquetteSoldeHortBudget.Name = "EtiquetteSoldeHortBudget"
        Me.EtiquetteSoldeHortBudget.Size = New System.Drawing.Size(358, 32)
        Me.EtiquetteSoldeHortBudget.TabIndex = 14
        Me.EtiquetteSoldeHortBudget.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EtiquetteDepenseHortBudget
        '
        Me.EtiquetteDepenseHortBudget.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.EtiquetteDepenseHortBudget.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EtiquetteDepenseHortBudget.Font = New System.Drawing.Font("Consolas", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteDepenseHortBudget.ForeColor = System.Drawing.Color.Navy
        Me.EtiquetteDepenseHortBudget.Location = New System.Drawing.Point(118, 117)
        Me.EtiquetteDepenseHortBudget.Name = "EtiquetteDepenseHortBudget"
        Me.EtiquetteDepenseHortBudget.Size = New System.Drawing.Size(358, 32)
        Me.EtiquetteDepenseHortBudget.TabIndex = 14
        Me.EtiquetteDepenseHortBudget.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EtiquetteRecetteHortBudget
        '
        Me.EtiquetteRecetteHortBudget.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.EtiquetteRecetteHortBudget.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EtiquetteRecetteHortBudget.Font = New System.Drawing.Font("Consolas", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteRecetteHortBudget.ForeColor = System.Drawing.Color.Navy
        Me.EtiquetteRecetteHortBudget.Location = New System.Drawing.Point(118, 78)
        Me.EtiquetteRecetteHortBudget.Name = "EtiquetteRecetteHortBudget"
        Me.EtiquetteRecetteHortBudget.Size = New System.Drawing.Size(358, 32)
        Me.EtiquetteRecetteHortBudget.TabIndex = 14
        Me.EtiquetteRecetteHortBudget.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EtiquetteReliquatHortBudget
        '
        Me.EtiquetteReliquatHortBudget.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.EtiquetteReliquatHortBudget.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EtiquetteReliquatHortBudget.Font = New System.Drawing.Font("Consolas", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteReliquatHortBudget.ForeColor = System.Drawing.Color.Navy
        Me.EtiquetteReliquatHortBudget.Location = New System.Drawing.Point(118, 41)
        Me.EtiquetteReliquatHortBudget.Name = "EtiquetteReliquatHortBudget"
        Me.EtiquetteReliquatHortBudget.Size = New System.Drawing.Size(358, 32)
        Me.EtiquetteReliquatHortBudget.TabIndex = 14
        Me.EtiquetteReliquatHortBudget.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupeDetailsUtilisateur
        '
        Me.GroupeDetailsUtilisateur.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.GroupeDetailsUtilisateur.Controls.Add(Me.Button1)
        Me.GroupeDetailsUtilisateur.Controls.Add(Me.EtiquetteEtiquetteAnneGestion)
        Me.GroupeDetailsUtilisateur.Controls.Add(Me.EtiquetteEtiquetteNomUtilisateur)
        Me.GroupeDetailsUtilisateur.Controls.Add(Me.EtiquetteEtiquettePrenomUtilisateur)
        Me.GroupeDetailsUtilisateur.Controls.Add(Me.EtiquetteAnneGestion)
        Me.GroupeDetailsUtilisateur.Controls.Add(Me.EtiquetteNomUtilisateur)
        Me.GroupeDetailsUtilisateur.Controls.Add(Me.EtiquettePrenomUtilisateur)
        Me.GroupeDetailsUtilisateur.Controls.Add(Me.EtiquetteEtiquetteId_Utilisateur)
        Me.GroupeDetailsUtilisateur.Controls.Add(Me.EtiquetteId_Utilisateur)
        Me.GroupeDetailsUtilisateur.Location = New System.Drawing.Point(690, 21)
        Me.GroupeDetailsUtilisateur.Name = "GroupeDetailsUtilisateur"
        Me.GroupeDetailsUtilisateur.Size = New System.Drawing.Size(438, 200)
        Me.GroupeDetailsUtilisateur.TabIndex = 17
        Me.GroupeDetailsUtilisateur.TabStop = False
        Me.GroupeDetailsUtilisateur.Text = "Utilisateur"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Cyan
        Me.Button1.Font = New System.Drawing.Font("Consolas", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(144, 144)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(152, 46)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Button5"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'EtiquetteEtiquetteAnneGestion
        '
        Me.EtiquetteEtiquetteAnneGestion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.EtiquetteEtiquetteAnneGestion.BackColor = System.Drawing.Color.White
        Me.EtiquetteEtiquetteAnneGestion.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteEtiquetteAnneGestion.ForeColor = System.Drawing.Color.Black
        Me.EtiquetteEtiquetteAnneGestion.Location = New System.Drawing.Point(7, 22)
        Me.EtiquetteEtiquetteAnneGestion.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.EtiquetteEtiquetteAnneGestion.Name = "EtiquetteEtiquetteAnneGestion"
        Me.EtiquetteEtiquetteAnneGestion.Size = New System.Drawing.Size(79, 32)
        Me.EtiquetteEtiquetteAnneGestion.TabIndex = 13
        Me.EtiquetteEtiquetteAnneGestion.Text = "Gestion:"
        Me.EtiquetteEtiquetteAnneGestion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EtiquetteEtiquetteNomUtilisateur
        '
        Me.EtiquetteEtiquetteNomUtilisateur.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.EtiquetteEtiquetteNomUtilisateur.BackColor = System.Drawing.Color.White
        Me.EtiquetteEtiquetteNomUtilisateur.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteEtiquetteNomUtilisateur.ForeColor = System.Drawing.Color.Black
        Me.EtiquetteEtiquetteNomUtilisateur.Location = New System.Drawing.Point(7, 57)
        Me.EtiquetteEtiquetteNomUtilisateur.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.EtiquetteEtiquetteNomUtilisateur.Name = "EtiquetteEtiquetteNomUtilisateur"
        Me.EtiquetteEtiquetteNomUtilisateur.Size = New System.Drawing.Size(79, 32)
        Me.EtiquetteEtiquetteNomUtilisateur.TabIndex = 13
        Me.EtiquetteEtiquetteNomUtilisateur.Text = "Nom:"
        Me.EtiquetteEtiquetteNomUtilisateur.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EtiquetteEtiquettePrenomUtilisateur
        '
        Me.EtiquetteEtiquettePrenomUtilisateur.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.EtiquetteEtiquettePrenomUtilisateur.BackColor = System.Drawing.Color.White
        Me.EtiquetteEtiquettePrenomUtilisateur.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteEtiquettePrenomUtilisateur.ForeColor = System.Drawing.Color.Black
        Me.EtiquetteEtiquettePrenomUtilisateur.Location = New System.Drawing.Point(7, 92)
        Me.EtiquetteEtiquettePrenomUtilisateur.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.EtiquetteEtiquettePrenomUtilisateur.Name = "EtiquetteEtiquettePrenomUtilisateur"
        Me.EtiquetteEtiquettePrenomUtilisateur.Size = New System.Drawing.Size(79, 32)
        Me.EtiquetteEtiquettePrenomUtilisateur.TabIndex = 11
        Me.EtiquetteEtiquettePrenomUtilisateur.Text = "Prenom:"
        Me.EtiquetteEtiquettePrenomUtilisateur.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EtiquetteAnneGestion
        '
        Me.EtiquetteAnneGestion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.EtiquetteAnneGestion.BackColor = System.Drawing.Color.GreenYellow
        Me.EtiquetteAnneGestion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EtiquetteAnneGestion.Font = New System.Drawing.Font("Consolas", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteAnneGestion.ForeColor = System.Drawing.Color.Blue
        Me.EtiquetteAnneGestion.Location = New System.Drawing.Point(93, 22)
        Me.EtiquetteAnneGestion.Name = "EtiquetteAnneGestion"
        Me.EtiquetteAnneGestion.Size = New System.Drawing.Size(260, 32)
        Me.EtiquetteAnneGestion.TabIndex = 14
        '
        'EtiquetteNomUtilisateur
        '
        Me.EtiquetteNomUtilisateur.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.EtiquetteNomUtilisateur.BackColor = System.Drawing.Color.GreenYellow
        Me.EtiquetteNomUtilisateur.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EtiquetteNomUtilisateur.Font = New System.Drawing.Font("Consolas", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteNomUtilisateur.ForeColor = System.Drawing.Color.Blue
        Me.EtiquetteNomUtilisateur.Location = New System.Drawing.Point(93, 57)
        Me.EtiquetteNomUtilisateur.Name = "EtiquetteNomUtilisateur"
        Me.EtiquetteNomUtilisateur.Size = New System.Drawing.Size(260, 32)
        Me.EtiquetteNomUtilisateur.TabIndex = 14
        '
        'EtiquettePrenomUtilisateur
        '
        Me.EtiquettePrenomUtilisateur.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.EtiquettePrenomUtilisateur.BackColor = System.Drawing.Color.GreenYellow
        Me.EtiquettePrenomUtilisateur.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EtiquettePrenomUtilisateur.Font = New System.Drawing.Font("Consolas", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquettePrenomUtilisateur.ForeColor = System.Drawing.Color.Blue
        Me.EtiquettePrenomUtilisateur.Location = New System.Drawing.Point(93, 92)
        Me.EtiquettePrenomUtilisateur.Name = "EtiquettePrenomUtilisateur"
        Me.EtiquettePrenomUtilisateur.Size = New System.Drawing.Size(260, 32)
        Me.EtiquettePrenomUtilisateur.TabIndex = 12
        '
        'EtiquetteEtiquetteId_Utilisateur
        '
        Me.EtiquetteEtiquetteId_Utilisateur.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.EtiquetteEtiquetteId_Utilisateur.BackColor = System.Drawing.Color.White
        Me.EtiquetteEtiquetteId_Utilisateur.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteEtiquetteId_Utilisateur.ForeColor = System.Drawing.Color.Black
        Me.EtiquetteEtiquetteId_Utilisateur.Location = New System.Drawing.Point(7, 134)
        Me.EtiquetteEtiquetteId_Utilisateur.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.EtiquetteEtiquetteId_Utilisateur.Name = "EtiquetteEtiquetteId_Utilisateur"
        Me.EtiquetteEtiquetteId_Utilisateur.Size = New System.Drawing.Size(48, 32)
        Me.EtiquetteEtiquetteId_Utilisateur.TabIndex = 7
        Me.EtiquetteEtiquetteId_Utilisateur.Text = "ID_U:"
        Me.EtiquetteEtiquetteId_Utilisateur.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EtiquetteEtiquetteId_Utilisateur.Visible = False
        '
        'EtiquetteId_Utilisateur
        '
        Me.EtiquetteId_Utilisateur.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.EtiquetteId_Utilisateur.BackColor = System.Drawing.Color.White
        Me.EtiquetteId_Utilisateur.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EtiquetteId_Utilisateur.Font = New System.Drawing.Font("Eras Light ITC", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EtiquetteId_Utilisateur.ForeColor = System.Drawing.Color.Blue
        Me.EtiquetteId_Utilisateur.Location = New System.Drawing.Point(55, 134)
        Me.EtiquetteId_Utilisateur.Name = "EtiquetteId_Utilisateur"
        Me.EtiquetteId_Utilisateur.Size = New System.Drawing.Size(51, 32)
        Me.EtiquetteId_Utilisateur.TabIndex = 8
        Me.EtiquetteId_Utilisateur.Text = "."
        Me.EtiquetteId_Utilisateur.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupeDetailsEtablissement)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupeDetailsUtilisateur)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.CahierGestionEtablissement)
        Me.SplitContainer1.Size = New System.Drawing.Size(1069, 542)
        Me.SplitContainer1.SplitterDistance = 281
        Me.SplitContainer1.TabIndex = 0
        '
        'CahierGestionEtablissement
        '
        Me.CahierGestionEtablissement.Controls.Add(Me.PagePrincipale)
        Me.CahierGestionEtablissement.Controls.Add(Me.PageBudgets)
        Me.CahierGestionEtablissement.Controls.Add(Me.PageTitresPercetionsEmis)
        Me.CahierGestionEtablissement.Controls.Add(Me.PageRecouvrements)
        Me.CahierGestionEtablissement.Controls.Add(Me.pageMondats)
        Me.CahierGestionEtablissement.Controls.Add(Me.PageOperationsHortBudget)
        Me.CahierGestionEtablissement.Controls.Add(Me.PageRecettesHortBudget)
        Me.CahierGestionEtablissement.Controls.Add(Me.PageDepenseHortBudget)
        Me.CahierGestionEtablissement.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CahierGestionEtablissement.Location = New System.Drawing.Point(0, 0)
        Me.CahierGestionEtablissement.Multiline = True
        Me.CahierGestionEtablissement.Name = "CahierGestionEtablissement"
        Me.CahierGestionEtablissement.SelectedIndex = 0
        Me.CahierGestionEtablissement.ShowToolTips = True
        Me.CahierGestionEtablissement.Size = New System.Drawing.Size(1069, 257)
        Me.CahierGestionEtablissement.TabIndex = 0
        '
        'PagePrincipale
        '
        Me.PagePrincipale.BackColor = System.Drawing.Color.White
        Me.PagePrincipale.Controls.Add(Me.GroupBox2)
        Me.PagePrincipale.Controls.Add(Me.GroupBox1)
        Me.PagePrincipale.ForeColor = System.Drawing.Color.Lime
        Me.PagePrincipale.Location = New System.Drawing.Point(4, 28)
        Me.PagePrincipale.Name = "PagePrincipale"
        Me.PagePrincipale.Padding = New System.Windows.Forms.Padding(3)
        Me.PagePrincipale.Size = New System.Drawing.Size(1061, 225)
        Me.PagePrincipale.TabIndex = 0
        Me.PagePrincipale.Text = "Situation recap"
        Me.PagePrincipale.UseVisualStyleBackColor = True
        '
        'PageBudgets
        '
        Me.PageBudgets.BackColor = System.Drawing.Color.White
        Me.PageBudgets.Controls.Add(Me.SplitContainer2)
        Me.PageBudgets.Location = New System.Drawing.Point(4, 28)
        Me.PageBudgets.Name = "PageBudgets"
        Me.PageBudgets.Padding = New System.Windows.Forms.Padding(3)
        Me.PageBudgets.Size = New System.Drawing.Size(1061, 225)
        Me.PageBudgets.TabIndex = 1
        Me.PageBudgets.Text = "Budgets"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer2.Size = New System.Drawing.Size(1055, 219)
        Me.SplitContainer2.SplitterDistance = 579
        Me.SplitContainer2.TabIndex = 0
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.GridBudgets)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.BoutonAjouterBudget)
        Me.SplitContainer3.Panel2.Controls.Add(Me.BoutonModifierBudget)
        Me.SplitContainer3.Size = New System.Drawing.Size(579, 219)
        Me.SplitContainer3.SplitterDistance = 135
        Me.SplitContainer3.TabIndex = 0
        '
        'GridBudgets
        '
        Me.GridBudgets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridBudgets.Location = New System.Drawing.Point(0, 0)
        Me.GridBudgets.Name = "GridBudgets"
        Me.GridBudgets.OcxState = CType(resources.GetObject("GridBudgets.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GridBudgets.Size = New System.Drawing.Size(579, 135)
        Me.GridBudgets.TabIndex = 0
        '
        'BoutonAjouterBudget
        '
        Me.BoutonAjouterBudget.Location = New System.Drawing.Point(160, 11)
        Me.BoutonAjouterBudget.Name = "BoutonAjouterBudget"
        Me.BoutonAjouterBudget.Size = New System.Drawing.Size(162, 52)
        Me.BoutonAjouterBudget.TabIndex = 2
        Me.BoutonAjouterBudget.Text = "Nouveau"
        Me.BoutonAjouterBudget.UseVisualStyleBackColor = True
        '
        'BoutonModifierBudget
        '
        Me.BoutonModifierBudget.Location = New System.Drawing.Point(12, 11)
        Me.BoutonModifierBudget.Name = "BoutonModifierBudget"
        Me.BoutonModifierBudget.Size = New System.Drawing.Size(142, 52)
        Me.BoutonModifierBudget.TabIndex = 1
        Me.BoutonModifierBudget.Text = "Modifer"
        Me.BoutonModifierBudget.UseVisualStyleBackColor = True
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.GridDetailsBudgets)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.Button9)
        Me.SplitContainer4.Size = New System.Drawing.Size(472, 219)
        Me.SplitContainer4.SplitterDistance = 136
        Me.SplitContainer4.TabIndex = 0
        '
        'GridDetailsBudgets
        '
        Me.GridDetailsBudgets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridDetailsBudgets.Location = New System.Drawing.Point(0, 0)
        Me.GridDetailsBudgets.Name = "GridDetailsBudgets"
        Me.GridDetailsBudgets.OcxState = CType(resources.GetObject("GridDetailsBudgets.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GridDetailsBudgets.Size = New System.Drawing.Size(472, 136)
        Me.GridDetailsBudgets.TabIndex = 0
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(150, 3)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(172, 72)
        Me.Button9.TabIndex = 5
        Me.Button9.Text = "Ajouter les details budgetaires"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'PageTitresPercetionsEmis
        '
        Me.PageTitresPercetionsEmis.BackColor = System.Drawing.Color.White
        Me.PageTitresPercetionsEmis.Controls.Add(Me.SplitContainer5)
        Me.PageTitresPercetionsEmis.Location = New System.Drawing.Point(4, 28)
        Me.PageTitresPercetionsEmis.Name = "PageTitresPercetionsEmis"
        Me.PageTitresPercetionsEmis.Size = New System.Drawing.Size(1061, 225)
        Me.PageTitresPercetionsEmis.TabIndex = 2
        Me.PageTitresPercetionsEmis.Text = "Titres de percetion emis"
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer5.Name = "SplitContainer5"
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.SplitContainer6)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.SplitContainer7)
        Me.SplitContainer5.Size = New System.Drawing.Size(1061, 225)
        Me.SplitContainer5.SplitterDistance = 595
        Me.SplitContainer5.TabIndex = 0
        '
        'SplitContainer6
        '
        Me.SplitContainer6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer6.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer6.Name = "SplitContainer6"
        Me.SplitContainer6.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer6.Panel1
        '
        Me.SplitContainer6.Panel1.Controls.Add(Me.GridTitresPerceptionsEmis)
        '
        'SplitContainer6.Panel2
        '
        Me.SplitContainer6.Panel2.Controls.Add(Me.BoutonAjouterTitredePerceptionEmis)
        Me.SplitContainer6.Panel2.Controls.Add(Me.BoutonModifierTitrePercetionEmis)
        Me.SplitContainer6.Panel2.Controls.Add(Me.BoutonTitreAnnulation)
        Me.SplitContainer6.Size = New System.Drawing.Size(595, 225)
        Me.SplitContainer6.SplitterDistance = 140
        Me.SplitContainer6.TabIndex = 0
        '
        'GridTitresPerceptionsEmis
        '
        Me.GridTitresPerceptionsEmis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridTitresPerceptionsEmis.Location = New System.Drawing.Point(0, 0)
        Me.GridTitresPerceptionsEmis.Name = "GridTitresPerceptionsEmis"
        Me.GridTitresPerceptionsEmis.OcxState = CType(resources.GetObject("GridTitresPerceptionsEmis.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GridTitresPerceptionsEmis.Size = New System.Drawing.Size(595, 140)
        Me.GridTitresPerceptionsEmis.TabIndex = 0
        '
        'BoutonAjouterTitredePerceptionEmis
        '
        Me.BoutonAjouterTitredePerceptionEmis.Location = New System.Drawing.Point(10, 4)
        Me.BoutonAjouterTitredePerceptionEmis.Name = "BoutonAjouterTitredePerceptionEmis"
        Me.BoutonAjouterTitredePerceptionEmis.Size = New System.Drawing.Size(136, 53)
        Me.BoutonAjouterTitredePerceptionEmis.TabIndex = 10
        Me.BoutonAjouterTitredePerceptionEmis.Text = "Ajouter un TPE"
        Me.BoutonAjouterTitredePerceptionEmis.UseVisualStyleBackColor = True
        '
        'BoutonModifierTitrePercetionEmis
        '
        Me.BoutonModifierTitrePercetionEmis.Location = New System.Drawing.Point(275, 4)
        Me.BoutonModifierTitrePercetionEmis.Name = "BoutonModifierTitrePercetionEmis"
        Me.BoutonModifierTitrePercetionEmis.Size = New System.Drawing.Size(178, 53)
        Me.BoutonModifierTitrePercetionEmis.TabIndex = 1
        Me.BoutonModifierTitrePercetionEmis.Text = "ModifierTittre"
        Me.BoutonModifierTitrePercetionEmis.UseVisualStyleBackColor = True
        '
        'BoutonTitreAnnulation
        '
        Me.BoutonTitreAnnulation.Location = New System.Drawing.Point(152, 4)
        Me.BoutonTitreAnnulation.Name = "BoutonTitreAnnulation"
        Me.BoutonTitreAnnulation.Size = New System.Drawing.Size(117, 53)
        Me.BoutonTitreAnnulation.TabIndex = 0
        Me.BoutonTitreAnnulation.Text = "Anulation"
        Me.BoutonTitreAnnulation.UseVisualStyleBackColor = True
        '
        'SplitContainer7
        '
        Me.SplitContainer7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer7.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer7.Name = "SplitContainer7"
        Me.SplitContainer7.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer7.Panel1
        '
        Me.SplitContainer7.Panel1.Controls.Add(Me.GridRecouvrementsTitrePerceptionEmis)
        '
        'SplitContainer7.Panel2
        '
        Me.SplitContainer7.Panel2.Controls.Add(Me.BoutonModifierRecouvrementTitreAnnulation)
        Me.SplitContainer7.Size = New System.Drawing.Size(462, 225)
        Me.SplitContainer7.SplitterDistance = 140
        Me.SplitContainer7.TabIndex = 0
        '
        'GridRecouvrementsTitrePerceptionEmis
        '
        Me.GridRecouvrementsTitrePerceptionEmis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridRecouvrementsTitrePerceptionEmis.Location = New System.Drawing.Point(0, 0)
        Me.GridRecouvrementsTitrePerceptionEmis.Name = "GridRecouvrementsTitrePerceptionEmis"
        Me.GridRecouvrementsTitrePerceptionEmis.OcxState = CType(resources.GetObject("GridRecouvrementsTitrePerceptionEmis.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GridRecouvrementsTitrePerceptionEmis.Size = New System.Drawing.Size(462, 140)
        Me.GridRecouvrementsTitrePerceptionEmis.TabIndex = 0
        '
        'BoutonModifierRecouvrementTitreAnnulation
        '
        Me.BoutonModifierRecouvrementTitreAnnulation.Location = New System.Drawing.Point(180, 26)
        Me.BoutonModifierRecouvrementTitreAnnulation.Name = "BoutonModifierRecouvrementTitreAnnulation"
        Me.BoutonModifierRecouvrementTitreAnnulation.Size = New System.Drawing.Size(122, 27)
        Me.BoutonModifierRecouvrementTitreAnnulation.TabIndex = 0
        Me.BoutonModifierRecouvrementTitreAnnulation.Text = "Modifer"
        Me.BoutonModifierRecouvrementTitreAnnulation.UseVisualStyleBackColor = True
        '
        'PageRecouvrements
        '
        Me.PageRecouvrements.BackColor = System.Drawing.Color.White
        Me.PageRecouvrements.Controls.Add(Me.SplitContainer13)
        Me.PageRecouvrements.Location = New System.Drawing.Point(4, 28)
        Me.PageRecouvrements.Name = "PageRecouvrements"
        Me.PageRecouvrements.Size = New System.Drawing.Size(1061, 225)
        Me.PageRecouvrements.TabIndex = 4
        Me.PageRecouvrements.Text = "Recouvrements"
        '
        'SplitContainer13
        '
        Me.SplitContainer13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer13.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer13.Name = "SplitContainer13"
        '
        'SplitContainer13.Panel1
        '
        Me.SplitContainer13.Panel1.Controls.Add(Me.SplitContainer14)
        Me.SplitContainer13.Size = New System.Drawing.Size(1061, 225)
        Me.SplitContainer13.SplitterDistance = 575
        Me.SplitContainer13.TabIndex = 0
        '
        'SplitContainer14
        '
        Me.SplitContainer14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer14.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer14.Name = "SplitContainer14"
        Me.SplitContainer14.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer14.Panel1
        '
        Me.SplitContainer14.Panel1.Controls.Add(Me.GridRecouvrements)
        '
        'SplitContainer14.Panel2
        '
        Me.SplitContainer14.Panel2.Controls.Add(Me.BoutonAjouterRecouvrement)
        Me.SplitContainer14.Size = New System.Drawing.Size(575, 225)
        Me.SplitContainer14.SplitterDistance = 149
        Me.SplitContainer14.TabIndex = 0
        '
        'GridRecouvrements
        '
        Me.GridRecouvrements.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridRecouvrements.Location = New System.Drawing.Point(0, 0)
        Me.GridRecouvrements.Name = "GridRecouvrements"
        Me.GridRecouvrements.OcxState = CType(resources.GetObject("GridRecouvrements.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GridRecouvrements.Size = New System.Drawing.Size(575, 149)
        Me.GridRecouvrements.TabIndex = 0
        '
        'BoutonAjouterRecouvrement
        '
        Me.BoutonAjouterRecouvrement.Location = New System.Drawing.Point(18, 15)
        Me.BoutonAjouterRecouvrement.Name = "BoutonAjouterRecouvrement"
        Me.BoutonAjouterRecouvrement.Size = New System.Drawing.Size(214, 49)
        Me.BoutonAjouterRecouvrement.TabIndex = 7
        Me.BoutonAjouterRecouvrement.Text = "Ajouter un recouvrement"
        Me.BoutonAjouterRecouvrement.UseVisualStyleBackColor = True
        '
        'pageMondats
        '
        Me.pageMondats.BackColor = System.Drawing.Color.White
        Me.pageMondats.Controls.Add(Me.SplitContainer8)
        Me.pageMondats.Location = New System.Drawing.Point(4, 28)
        Me.pageMondats.Name = "pageMondats"
        Me.pageMondats.Size = New System.Drawing.Size(1061, 225)
        Me.pageMondats.TabIndex = 3
        Me.pageMondats.Text = "Mondats"
        '
        'SplitContainer8
        '
        Me.SplitContainer8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer8.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer8.Name = "SplitContainer8"
        '
        'SplitContainer8.Panel1
        '
        Me.SplitContainer8.Panel1.Controls.Add(Me.SplitContainer10)
        '
        'SplitContainer8.Panel2
        '
        Me.SplitContainer8.Panel2.Controls.Add(Me.SplitContainer9)
        Me.SplitContainer8.Size = New System.Drawing.Size(1061, 225)
        Me.SplitContainer8.SplitterDistance = 391
        Me.SplitContainer8.TabIndex = 0
        '
        'SplitContainer10
        '
        Me.SplitContainer10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer10.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer10.Name = "SplitContainer10"
        Me.SplitContainer10.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer10.Panel1
        '
        Me.SplitContainer10.Panel1.Controls.Add(Me.GridMondats)
        '
        'SplitContainer10.Panel2
        '
        Me.SplitContainer10.Panel2.Controls.Add(Me.Button12)
        Me.SplitContainer10.Panel2.Controls.Add(Me.Button6)
        Me.SplitContainer10.Panel2.Controls.Add(Me.BoutonAjouterMondatBudgetaire)
        Me.SplitContainer10.Size = New System.Drawing.Size(391, 225)
        Me.SplitContainer10.SplitterDistance = 143
        Me.SplitContainer10.TabIndex = 0
        '
        'GridMondats
        '
        Me.GridMondats.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridMondats.Location = New System.Drawing.Point(0, 0)
        Me.GridMondats.Name = "GridMondats"
        Me.GridMondats.OcxState = CType(resources.GetObject("GridMondats.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GridMondats.Size = New System.Drawing.Size(391, 143)
        Me.GridMondats.TabIndex = 0
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(232, 3)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(91, 72)
        Me.Button12.TabIndex = 3
        Me.Button12.Text = "Annuler mondat"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(118, 3)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(108, 72)
        Me.Button6.TabIndex = 6
        Me.Button6.Text = "Modifier un mondat budgetaire"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'BoutonAjouterMondatBudgetaire
        '
        Me.BoutonAjouterMondatBudgetaire.Location = New System.Drawing.Point(3, 2)
        Me.BoutonAjouterMondatBudgetaire.Name = "BoutonAjouterMondatBudgetaire"
        Me.BoutonAjouterMondatBudgetaire.Size = New System.Drawing.Size(109, 73)
        Me.BoutonAjouterMondatBudgetaire.TabIndex = 5
        Me.BoutonAjouterMondatBudgetaire.Text = "Ajouter un mondat budgetaire"
        Me.BoutonAjouterMondatBudgetaire.UseVisualStyleBackColor = True
        '
        'SplitContainer9
        '
        Me.SplitContainer9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer9.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer9.Name = "SplitContainer9"
        '
        'SplitContainer9.Panel1
        '
        Me.SplitContainer9.Panel1.Controls.Add(Me.SplitContainer11)
        '
        'SplitContainer9.Panel2
        '
        Me.SplitContainer9.Panel2.Controls.Add(Me.SplitContainer12)
        Me.SplitContainer9.Size = New System.Drawing.Size(666, 225)
        Me.SplitContainer9.SplitterDistance = 386
        Me.SplitContainer9.TabIndex = 0
        '
        'SplitContainer11
        '
        Me.SplitContainer11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer11.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer11.Name = "SplitContainer11"
        Me.SplitContainer11.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer11.Panel1
        '
        Me.SplitContainer11.Panel1.Controls.Add(Me.GridDetailsMondat)
        '
        'SplitContainer11.Panel2
        '
        Me.SplitContainer11.Panel2.Controls.Add(Me.Button10)
        Me.SplitContainer11.Size = New System.Drawing.Size(386, 225)
        Me.SplitContainer11.SplitterDistance = 143
        Me.SplitContainer11.TabIndex = 0
        '
        'GridDetailsMondat
        '
        Me.GridDetailsMondat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridDetailsMondat.Location = New System.Drawing.Point(0, 0)
        Me.GridDetailsMondat.Name = "GridDetailsMondat"
        Me.GridDetailsMondat.OcxState = CType(resources.GetObject("GridDetailsMondat.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GridDetailsMondat.Size = New System.Drawing.Size(386, 143)
        Me.GridDetailsMondat.TabIndex = 0
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(5, 3)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(89, 72)
        Me.Button10.TabIndex = 2
        Me.Button10.Text = "Ajouter détails mondats"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'SplitContainer12
        '
        Me.SplitContainer12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer12.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer12.Name = "SplitContainer12"
        Me.SplitContainer12.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer12.Panel1
        '
        Me.SplitContainer12.Panel1.Controls.Add(Me.GridComptesCreditesMondat)
        '
        'SplitContainer12.Panel2
        '
        Me.SplitContainer12.Panel2.Controls.Add(Me.Button11)
        Me.SplitContainer12.Size = New System.Drawing.Size(276, 225)
        Me.SplitContainer12.SplitterDistance = 143
        Me.SplitContainer12.TabIndex = 0
        '
        'GridComptesCreditesMondat
        '
        Me.GridComptesCreditesMondat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridComptesCreditesMondat.Location = New System.Drawing.Point(0, 0)
        Me.GridComptesCreditesMondat.Name = "GridComptesCreditesMondat"
        Me.GridComptesCreditesMondat.OcxState = CType(resources.GetObject("GridComptesCreditesMondat.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GridComptesCreditesMondat.Size = New System.Drawing.Size(276, 143)
        Me.GridComptesCreditesMondat.TabIndex = 0
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(3, 3)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(142, 72)
        Me.Button11.TabIndex = 1
        Me.Button11.Text = "Ajouter compte a credites modats"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'PageOperationsHortBudget
        '
        Me.PageOperationsHortBudget.BackColor = System.Drawing.Color.White
        Me.PageOperationsHortBudget.Location = New System.Drawing.Point(4, 28)
        Me.PageOperationsHortBudget.Name = "PageOperationsHortBudget"
        Me.PageOperationsHortBudget.Size = New System.Drawing.Size(1061, 225)
        Me.PageOperationsHortBudget.TabIndex = 5
        Me.PageOperationsHortBudget.Text = "OHB"
        '
        'PageRecettesHortBudget
        '
        Me.PageRecettesHortBudget.BackColor = System.Drawing.Color.White
        Me.PageRecettesHortBudget.Controls.Add(Me.SplitContainer15)
        Me.PageRecettesHortBudget.Location = New System.Drawing.Point(4, 28)
        Me.PageRecettesHortBudget.Name = "PageRecettesHortBudget"
        Me.PageRecettesHortBudget.Size = New System.Drawing.Size(1061, 225)
        Me.PageRecettesHortBudget.TabIndex = 6
        Me.PageRecettesHortBudget.Text = "Recettes OHB:"
        '
        'SplitContainer15
        '
        Me.SplitContainer15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer15.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer15.Name = "SplitContainer15"
        '
        'SplitContainer15.Panel1
        '
        Me.SplitContainer15.Panel1.Controls.Add(Me.SplitContainer16)
        Me.SplitContainer15.Size = New System.Drawing.Size(1061, 225)
        Me.SplitContainer15.SplitterDistance = 664
        Me.SplitContainer15.TabIndex = 0
        '
        'SplitContainer16
        '
        Me.SplitContainer16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer16.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer16.Name = "SplitContainer16"
        Me.SplitContainer16.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer16.Panel1
        '
        Me.SplitContainer16.Panel1.Controls.Add(Me.GridRecettesHortBudgetaires)
        '
        'SplitContainer16.Panel2
        '
        Me.SplitContainer16.Panel2.Controls.Add(Me.BoutonModfierRecetteHortBudgetaire)
        Me.SplitContainer16.Panel2.Controls.Add(Me.BoutonNouvelleRecetteHortBudgetaire)
        Me.SplitContainer16.Size = New System.Drawing.Size(664, 225)
        Me.SplitContainer16.SplitterDistance = 156
        Me.SplitContainer16.TabIndex = 0
        '
        'GridRecettesHortBudgetaires
        '
        Me.GridRecettesHortBudgetaires.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridRecettesHortBudgetaires.Location = New System.Drawing.Point(0, 0)
        Me.GridRecettesHortBudgetaires.Name = "GridRecettesHortBudgetaires"
        Me.GridRecettesHortBudgetaires.OcxState = CType(resources.GetObject("GridRecettesHortBudgetaires.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GridRecettesHortBudgetaires.Size = New System.Drawing.Size(664, 156)
        Me.GridRecettesHortBudgetaires.TabIndex = 0
        '
        'BoutonModfierRecetteHortBudgetaire
        '
        Me.BoutonModfierRecetteHortBudgetaire.Location = New System.Drawing.Point(214, 3)
        Me.BoutonModfierRecetteHortBudgetaire.Name = "BoutonModfierRecetteHortBudgetaire"
        Me.BoutonModfierRecetteHortBudgetaire.Size = New System.Drawing.Size(203, 44)
        Me.BoutonModfierRecetteHortBudgetaire.TabIndex = 7
        Me.BoutonModfierRecetteHortBudgetaire.Text = "Modifier Recette OHB"
        Me.BoutonModfierRecetteHortBudgetaire.UseVisualStyleBackColor = True
        '
        'BoutonNouvelleRecetteHortBudgetaire
        '
        Me.BoutonNouvelleRecetteHortBudgetaire.Location = New System.Drawing.Point(3, 3)
        Me.BoutonNouvelleRecetteHortBudgetaire.Name = "BoutonNouvelleRecetteHortBudgetaire"
        Me.BoutonNouvelleRecetteHortBudgetaire.Size = New System.Drawing.Size(205, 44)
        Me.BoutonNouvelleRecetteHortBudgetaire.TabIndex = 9
        Me.BoutonNouvelleRecetteHortBudgetaire.Text = "Nouvelle Recette OHB"
        Me.BoutonNouvelleRecetteHortBudgetaire.UseVisualStyleBackColor = True
        '
        'PageDepenseHortBudget
        '
        Me.PageDepenseHortBudget.BackColor = System.Drawing.Color.White
        Me.PageDepenseHortBudget.Controls.Add(Me.SplitContainer17)
        Me.PageDepenseHortBudget.Location = New System.Drawing.Point(4, 28)
        Me.PageDepenseHortBudget.Name = "PageDepenseHortBudget"
        Me.PageDepenseHortBudget.Size = New System.Drawing.Size(1061, 225)
        Me.PageDepenseHortBudget.TabIndex = 7
        Me.PageDepenseHortBudget.Text = "Depense OHB"
        '
        'SplitContainer17
        '
        Me.SplitContainer17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer17.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer17.Name = "SplitContainer17"
        '
        'SplitContainer17.Panel1
        '
        Me.SplitContainer17.Panel1.Controls.Add(Me.SplitContainer18)
        Me.SplitContainer17.Size = New System.Drawing.Size(1061, 225)
        Me.SplitContainer17.SplitterDistance = 563
        Me.SplitContainer17.TabIndex = 0
        '
        'SplitContainer18
        '
        Me.SplitContainer18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer18.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer18.Name = "SplitContainer18"
        Me.SplitContainer18.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer18.Panel1
        '
        Me.SplitContainer18.Panel1.Controls.Add(Me.GridDepensesHortsBudgetaires)
        '
        'SplitContainer18.Panel2
        '
        Me.SplitContainer18.Panel2.Controls.Add(Me.BoutonNouveauDepenseHortBudget)
        Me.SplitContainer18.Panel2.Controls.Add(Me.BoutonModifierDepenseHortBudget)
        Me.SplitContainer18.Size = New System.Drawing.Size(563, 225)
        Me.SplitContainer18.SplitterDistance = 156
        Me.SplitContainer18.TabIndex = 0
        '
        'GridDepensesHortsBudgetaires
        '
        Me.GridDepensesHortsBudgetaires.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridDepensesHortsBudgetaires.Location = New System.Drawing.Point(0, 0)
        Me.GridDepensesHortsBudgetaires.Name = "GridDepensesHortsBudgetaires"
        Me.GridDepensesHortsBudgetaires.OcxState = CType(resources.GetObject("GridDepensesHortsBudgetaires.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GridDepensesHortsBudgetaires.Size = New System.Drawing.Size(563, 156)
        Me.GridDepensesHortsBudgetaires.TabIndex = 0
        '
        'BoutonNouveauDepenseHortBudget
        '
        Me.BoutonNouveauDepenseHortBudget.Location = New System.Drawing.Point(8, 10)
        Me.BoutonNouveauDepenseHortBudget.Name = "BoutonNouveauDepenseHortBudget"
        Me.BoutonNouveauDepenseHortBudget.Size = New System.Drawing.Size(195, 47)
        Me.BoutonNouveauDepenseHortBudget.TabIndex = 6
        Me.BoutonNouveauDepenseHortBudget.Text = "Nouveau depense hort budget"
        Me.BoutonNouveauDepenseHortBudget.UseVisualStyleBackColor = True
        '
        'BoutonModifierDepenseHortBudget
        '
        Me.BoutonModifierDepenseHortBudget.Location = New System.Drawing.Point(209, 10)
        Me.BoutonModifierDepenseHortBudget.Name = "BoutonModifierDepenseHortBudget"
        Me.BoutonModifierDepenseHortBudget.Size = New System.Drawing.Size(223, 47)
        Me.BoutonModifierDepenseHortBudget.TabIndex = 0
        Me.BoutonModifierDepenseHortBudget.Text = "Button1"
        Me.BoutonModifierDepenseHortBudget.UseVisualStyleBackColor = True
        '
        'GridTitrePerceptionsEmis
        '
        Me.GridTitrePerceptionsEmis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridTitrePerceptionsEmis.Location = New System.Drawing.Point(0, 0)
        Me.GridTitrePerceptionsEmis.Name = "GridTitrePerceptionsEmis"
        Me.GridTitrePerceptionsEmis.OcxState = CType(resources.GetObject("GridTitrePerceptionsEmis.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GridTitrePerceptionsEmis.Size = New System.Drawing.Size(592, 197)
        Me.GridTitrePerceptionsEmis.TabIndex = 0
        '
        'FenetreGestionBudgetEtablissementsPublics
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1069, 542)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Consolas", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FenetreGestionBudgetEtablissementsPublics"
        Me.Text = "Gestion Budget Etablissement public"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupeDetailsEtablissement.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupeDetailsUtilisateur.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.CahierGestionEtablissement.ResumeLayout(False)
        Me.PagePrincipale.ResumeLayout(False)
        Me.PageBudgets.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.GridBudgets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        CType(Me.GridDetailsBudgets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageTitresPercetionsEmis.ResumeLayout(False)
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.ResumeLayout(False)
        Me.SplitContainer6.Panel1.ResumeLayout(False)
        Me.SplitContainer6.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer6.ResumeLayout(False)
        CType(Me.GridTitresPerceptionsEmis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer7.Panel1.ResumeLayout(False)
        Me.SplitContainer7.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer7.ResumeLayout(False)
        CType(Me.GridRecouvrementsTitrePerceptionEmis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageRecouvrements.ResumeLayout(False)
        Me.SplitContainer13.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer13, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer13.ResumeLayout(False)
        Me.SplitContainer14.Panel1.ResumeLayout(False)
        Me.SplitContainer14.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer14.ResumeLayout(False)
        CType(Me.GridRecouvrements, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pageMondats.ResumeLayout(False)
        Me.SplitContainer8.Panel1.ResumeLayout(False)
        Me.SplitContainer8.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer8.ResumeLayout(False)
        Me.SplitContainer10.Panel1.ResumeLayout(False)
        Me.SplitContainer10.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer10.ResumeLayout(False)
        CType(Me.GridMondats, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer9.Panel1.ResumeLayout(False)
        Me.SplitContainer9.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer9.ResumeLayout(False)
        Me.SplitContainer11.Panel1.ResumeLayout(False)
        Me.SplitContainer11.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer11.ResumeLayout(False)
        CType(Me.GridDetailsMondat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer12.Panel1.ResumeLayout(False)
        Me.SplitContainer12.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer12.ResumeLayout(False)
        CType(Me.GridComptesCreditesMondat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageRecettesHortBudget.ResumeLayout(False)
        Me.SplitContainer15.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer15.ResumeLayout(False)
        Me.SplitContainer16.Panel1.ResumeLayout(False)
        Me.SplitContainer16.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer16, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer16.ResumeLayout(False)
        CType(Me.GridRecettesHortBudgetaires, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageDepenseHortBudget.ResumeLayout(False)
        Me.SplitContainer17.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer17, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer17.ResumeLayout(False)
        Me.SplitContainer18.Panel1.ResumeLayout(False)
        Me.SplitContainer18.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer18, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer18.ResumeLayout(False)
        CType(Me.GridDepensesHortsBudgetaires, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridTitrePerceptionsEmis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
