''' <summary>
''' Declares a class with an empty body, holding no state or behavior.
''' </summary>
Public Class FenetreAjouterModifierUneChapitre

End Class
