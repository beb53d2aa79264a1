''' <summary>
''' Keeps a shared date range, DateGestionEtablissement, which Initialisaion_Date_Gestion fills: for
''' the current year it runs from 1 January to today, and for any other year both bounds are 31
''' December of that year, built as day-first strings and parsed by CDate. MontantGestion groups
''' four Double amounts.
''' </summary>
Module Gestion_Types_des_Donnees

    Public Structure DateGestion
        Dim Minimal As Date
        Dim Maximal As Date
    End Structure
    Public DateGestionEtablissement As DateGestion

    Sub Initialisaion_Date_Gestion(ByVal AnneGestion As Integer)

        Select Case AnneGestion

            Case Year(Date.Today)

                DateGestionEtablissement.Minimal = CDate("01/01/" & AnneGestion)
                DateGestionEtablissement.Maximal = Date.Today

            Case Else

                DateGestionEtablissement.Minimal = CDate("31/12/" & AnneGestion)
                DateGestionEtablissement.Maximal = CDate("31/12/" & AnneGestion)

        End Select

    End Sub


    Structure MontantGestion
        Dim Gestion As Double
        Dim Reliquat As Double
        Dim Instanse As Double
        Dim Total As Double
    End Structure
End Module
