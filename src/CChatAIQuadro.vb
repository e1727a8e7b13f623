' The message bubble that CChatAI stacks in its container: a box LarghezzaQuadro wide, on the left
' for the bot's replies and on the right for the user's, with a bar, the icon beside it when one
' is set, and the message wrapped inside. Its height follows the content.
Public Class CChatAIQuadro
    Inherits UserControl
    Implements IChatQuadro

    Private Const Bordo As Integer = 8, Barra As Integer = 6, Distanza As Integer = 10
    Private Testo As String = ""
    ' Where the content lies inside the box.
    Protected Area As Rectangle

    Public Property IconaPersona As Image Implements IChatQuadro.IconaPersona
    Public Property LarghezzaQuadro As Integer Implements IChatQuadro.LarghezzaQuadro
    Public Property PosizioneSinistra As Boolean Implements IChatQuadro.PosizioneSinistra
    Public Property ColoreQuadro As Color Implements IChatQuadro.ColoreQuadro
    Public Property ColoreTesto As Color Implements IChatQuadro.ColoreTesto
    Public Property ColoreBarra As Color Implements IChatQuadro.ColoreBarra
    Public Property Risposta As JObject Implements IChatQuadro.Risposta

    Public Property ColoreSfondo As Color Implements IChatQuadro.ColoreSfondo
        Get
            Return BackColor
        End Get
        Set(value As Color)
            BackColor = value
        End Set
    End Property

    Public Property Alto As Integer Implements IChatQuadro.Alto
        Get
            Return Top
        End Get
        Set(value As Integer)
            Top = value
        End Set
    End Property

    Public Property Larghezza As Integer Implements IChatQuadro.Larghezza
        Get
            Return Width
        End Get
        Set(value As Integer)
            Width = value
        End Set
    End Property

    ' Set last by CChatAI: lays the content out and fits the height to it.
    Public Property Messaggio As String Implements IChatQuadro.Messaggio
        Get
            Return Testo
        End Get
        Set(value As String)
            Testo = value
            Area = New Rectangle(If(PosizioneSinistra, 0, Width - LarghezzaQuadro) + Barra + Bordo, Bordo, LarghezzaQuadro - Barra - 2 * Bordo, 0)
            Area.Height = AltezzaContenuto()
            Height = Area.Bottom + Bordo + Distanza
            Invalidate()
        End Set
    End Property

    Protected Overridable Function AltezzaContenuto() As Integer
        Return TextRenderer.MeasureText(Testo, Font, New Size(Area.Width, 0), TextFormatFlags.WordBreak).Height
    End Function

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim Margine As Integer = Width - LarghezzaQuadro
        Dim Quadro As New Rectangle(Area.X - Barra - Bordo, 0, LarghezzaQuadro, Height - Distanza)
        Using Pennello As New SolidBrush(ColoreQuadro)
            e.Graphics.FillRectangle(Pennello, Quadro)
            Pennello.Color = ColoreBarra
            e.Graphics.FillRectangle(Pennello, Quadro.X, Quadro.Y, Barra, Quadro.Height)
        End Using
        If IconaPersona IsNot Nothing Then e.Graphics.DrawImage(IconaPersona, If(PosizioneSinistra, LarghezzaQuadro, 0), 0, Margine, Margine)
        TextRenderer.DrawText(e.Graphics, Testo, Font, Area, ColoreTesto, TextFormatFlags.WordBreak)
    End Sub
End Class
