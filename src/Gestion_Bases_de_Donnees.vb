''' <summary>
''' Keeps one shared ADODB connection to an Access database in the Bases folder under the
''' application's startup directory. Ouvrir_La_Connexion must run before other code uses
''' ChaineDeConnexion.
''' </summary>
Module Gestion_Bases_de_Donnees

    Public ChaineDeConnexion As ADODB.Connection
    
    Public Sub Ouvrir_La_Connexion()

        ' Each call assigns a new connection object to the shared variable.
        ChaineDeConnexion = New ADODB.Connection
        ChaineDeConnexion.Provider = "Microsoft.ACE.OLEDB.12.0;Jet OLEDB:Database Password= YOUR_DATABASE_PASSWORD"
        ChaineDeConnexion.ConnectionString = Application.StartupPath + "\Bases\Service_Base_de_Donnees.Accdb"
        ChaineDeConnexion.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ChaineDeConnexion.Mode = CType(ADODB.ConnectModeEnum.adModeReadWrite, ADODB.ConnectModeEnum)
        ChaineDeConnexion.Open()

    End Sub


End Module
