' Stand-in for the ActiveX MSFlexGrid (AxMSFlexGridLib.AxMSFlexGrid), which needs COM and is not
' available here: a plain Windows Forms control that keeps and draws a grid of text cells, with only
' the members the program calls. Row 0 is the header row. Widths are in twips (15 a pixel).
Imports System.Collections.Generic
Imports System.ComponentModel

Namespace MSFlexGridLib
    Public Enum AlignmentSettings
        flexAlignRightCenter = 7
    End Enum
End Namespace

Namespace AxMSFlexGridLib
    Public Class AxMSFlexGrid
        Inherits ScrollableControl
        Implements ISupportInitialize

        Private Const TwipsParPixel As Integer = 15
        Private Const HauteurLigne As Integer = 20
        Private Cellules(,) As String = New String(1, 1) {}
        Private LargeursColonnes As New List(Of Integer)
        Private AlignementsColonnes As New Dictionary(Of Integer, Integer)
        Private AlignementsCellules As New Dictionary(Of Point, Integer)
        Private LigneCourante As Integer = 1
        Private ColonneCourante As Integer = 0

        Public Event ClickEvent As EventHandler
        Public Event RowColChange As EventHandler

        Public Sub New()
            DoubleBuffered = True
            AutoScroll = True
            BackColor = Color.White
            SetStyle(ControlStyles.Selectable, True)
            For c As Integer = 0 To 1
                LargeursColonnes.Add(960)
            Next
            Cellules(0, 0) = "" : Cellules(0, 1) = "" : Cellules(1, 0) = "" : Cellules(1, 1) = ""
        End Sub

        ' The designer hands in the saved ActiveX state; this control needs nothing from it.
        Public Property OcxState As AxHost.State

        ''' <summary>
        ''' Both are empty here, while AxHost uses BeginInit and EndInit around the designer's setup
        ''' to create the underlying ActiveX control.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Property Rows As Integer
            Get
                Return Cellules.GetLength(0)
            End Get
            Set(value As Integer)
                Redimensionner(value, Cols)
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return Cellules.GetLength(1)
            End Get
            Set(value As Integer)
                Redimensionner(Rows, value)
            End Set
        End Property

        ' Setting the current cell from code raises no event, as with the real grid.
        Public Property Row As Integer
            Get
                Return LigneCourante
            End Get
            Set(value As Integer)
                Verifier(value, 0)
                LigneCourante = value
                Invalidate()
            End Set
        End Property

        Public Property Col As Integer
            Get
                Return ColonneCourante
            End Get
            Set(value As Integer)
                Verifier(0, value)
                ColonneCourante = value
                Invalidate()
            End Set
        End Property

        Public Property TextMatrix(ligne As Integer, colonne As Integer) As String
            Get
                Verifier(ligne, colonne)
                Return Cellules(ligne, colonne)
            End Get
            Set(value As String)
                Verifier(ligne, colonne)
                Cellules(ligne, colonne) = value
                Invalidate()
            End Set
        End Property

        Public Property ColWidth(colonne As Integer) As Integer
            Get
                Verifier(0, colonne)
                Return LargeursColonnes(colonne)
            End Get
            Set(value As Integer)
                Verifier(0, colonne)
                LargeursColonnes(colonne) = value
                MettreAJourDefilement()
            End Set
        End Property

        Public Property ColAlignment(colonne As Integer) As Integer
            Get
                Verifier(0, colonne)
                Dim a As Integer
                Return If(AlignementsColonnes.TryGetValue(colonne, a), a, 0)
            End Get
            Set(value As Integer)
                Verifier(0, colonne)
                AlignementsColonnes(colonne) = value
                Invalidate()
            End Set
        End Property

        ' Acts on the current Row and Col.
        Public WriteOnly Property CellAlignment As Integer
            Set(value As Integer)
                AlignementsCellules(New Point(ColonneCourante, LigneCourante)) = value
                Invalidate()
            End Set
        End Property

        Private Sub Verifier(ligne As Integer, colonne As Integer)
            If ligne < 0 OrElse ligne >= Rows OrElse colonne < 0 OrElse colonne >= Cols Then
                Throw New ArgumentOutOfRangeException("Subscript out of range (" & ligne & ", " & colonne & ")")
            End If
        End Sub

        Private Sub Redimensionner(lignes As Integer, colonnes As Integer)
            If lignes < 0 OrElse colonnes < 0 Then Throw New ArgumentOutOfRangeException("Invalid Row/Col value")
            Dim nouvelles(lignes - 1, colonnes - 1) As String
            For r As Integer = 0 To lignes - 1
                For c As Integer = 0 To colonnes - 1
                    nouvelles(r, c) = If(r < Rows AndAlso c < Cols, Cellules(r, c), "")
                Next
            Next
            Cellules = nouvelles
            While LargeursColonnes.Count < colonnes
                LargeursColonnes.Add(960)
            End While
            LigneCourante = Math.Max(0, Math.Min(Math.Max(LigneCourante, 1), lignes - 1))
            ColonneCourante = Math.Max(0, Math.Min(ColonneCourante, colonnes - 1))
            MettreAJourDefilement()
        End Sub

        Private Function LargeurPixels(colonne As Integer) As Integer
            Return LargeursColonnes(colonne) \ TwipsParPixel
        End Function

        Private Sub MettreAJourDefilement()
            Dim largeur As Integer = 0
            For c As Integer = 0 To Cols - 1
                largeur += LargeurPixels(c)
            Next
            AutoScrollMinSize = New Size(largeur, Rows * HauteurLigne)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            g.TranslateTransform(AutoScrollPosition.X, AutoScrollPosition.Y)
            Dim y As Integer = 0
            For r As Integer = 0 To Rows - 1
                Dim x As Integer = 0
                For c As Integer = 0 To Cols - 1
                    Dim w As Integer = LargeurPixels(c)
                    If w > 0 Then
                        Dim zone As New Rectangle(x, y, w, HauteurLigne)
                        If r = 0 Then
                            g.FillRectangle(SystemBrushes.Control, zone)
                        ElseIf r = LigneCourante Then
                            g.FillRectangle(SystemBrushes.Highlight, zone)
                        End If
                        g.DrawRectangle(Pens.Gray, zone)
                        TextRenderer.DrawText(g, Cellules(r, c), Font, Rectangle.Inflate(zone, -2, 0), If(r > 0 AndAlso r = LigneCourante, SystemColors.HighlightText, ForeColor), Format(r, c))
                    End If
                    x += w
                Next
                y += HauteurLigne
            Next
        End Sub

        Private Function Format(ligne As Integer, colonne As Integer) As TextFormatFlags
            Dim a As Integer = 0
            If Not AlignementsCellules.TryGetValue(New Point(colonne, ligne), a) Then AlignementsColonnes.TryGetValue(colonne, a)
            Dim f As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine
            ' Alignments 0 to 8 map to left, centre or right by a \ 3, so flexAlignRightCenter (7)
            ' gives 2 and draws right-aligned. Anything above 8 falls back to left here, including
            ' flexAlignGeneral (9), under which the real grid right-aligns numbers and left-aligns
            ' text.
            Select Case If(a > 8, 0, a \ 3)
                Case 1 : f = f Or TextFormatFlags.HorizontalCenter
                Case 2 : f = f Or TextFormatFlags.Right
            End Select
            Return f
        End Function

        ' A click on a data cell makes it current: RowColChange when it moved, then ClickEvent.
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            Dim ligne As Integer = (e.Y - AutoScrollPosition.Y) \ HauteurLigne
            Dim x As Integer = e.X - AutoScrollPosition.X
            Dim colonne As Integer = 0
            While colonne < Cols - 1 AndAlso x >= LargeurPixels(colonne)
                x -= LargeurPixels(colonne)
                colonne += 1
            End While
            If ligne >= 1 AndAlso ligne < Rows Then Deplacer(ligne, colonne)
            RaiseEvent ClickEvent(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right : Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Select Case e.KeyCode
                Case Keys.Up : Deplacer(Math.Max(1, LigneCourante - 1), ColonneCourante)
                Case Keys.Down : Deplacer(Math.Min(Rows - 1, LigneCourante + 1), ColonneCourante)
                Case Keys.Left : Deplacer(LigneCourante, Math.Max(0, ColonneCourante - 1))
                Case Keys.Right : Deplacer(LigneCourante, Math.Min(Cols - 1, ColonneCourante + 1))
            End Select
        End Sub

        Private Sub Deplacer(ligne As Integer, colonne As Integer)
            If ligne < 1 OrElse (ligne = LigneCourante AndAlso colonne = ColonneCourante) Then Return
            LigneCourante = ligne
            ColonneCourante = colonne
            Invalidate()
            RaiseEvent RowColChange(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace

' The files also call the property accessors by name; VB cannot declare them beside the
' properties, so they are extension methods here, in the global namespace.
Public Module AccesseursAxMSFlexGrid
    <Runtime.CompilerServices.Extension>
    Public Sub set_TextMatrix(grille As AxMSFlexGridLib.AxMSFlexGrid, ligne As Integer, colonne As Integer, valeur As String)
        grille.TextMatrix(ligne, colonne) = valeur
    End Sub

    <Runtime.CompilerServices.Extension>
    Public Function get_TextMatrix(grille As AxMSFlexGridLib.AxMSFlexGrid, ligne As Integer, colonne As Integer) As String
        Return grille.TextMatrix(ligne, colonne)
    End Function

    <Runtime.CompilerServices.Extension>
    Public Sub set_ColWidth(grille As AxMSFlexGridLib.AxMSFlexGrid, colonne As Integer, valeur As Integer)
        grille.ColWidth(colonne) = valeur
    End Sub

    <Runtime.CompilerServices.Extension>
    Public Sub set_ColAlignment(grille As AxMSFlexGridLib.AxMSFlexGrid, colonne As Integer, valeur As Integer)
        grille.ColAlignment(colonne) = valeur
    End Sub
End Module
