' Stand-in for the outside control dragonGL: a label painted with a gradient, its text
' at its alignment. GradientPainter also paints dragonGB.
Imports System.Drawing.Drawing2D

Namespace dragonGL

    Public Class dragonGL
        Inherits Control

        Private m_Font As Font = Control.DefaultFont
        Private m_Color1 As Color = Color.White
        Private m_Color2 As Color = Color.LightGray
        Private m_Text As String = String.Empty
        Private m_TextAlignment As ContentAlignment = ContentAlignment.MiddleCenter

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property LabelFont() As Font
            Get
                Return m_Font
            End Get
            Set(ByVal value As Font)
                m_Font = value
                Invalidate()
            End Set
        End Property

        Public Property LabelGradientColor1() As Color
            Get
                Return m_Color1
            End Get
            Set(ByVal value As Color)
                m_Color1 = value
                Invalidate()
            End Set
        End Property

        Public Property LabelGradientColor2() As Color
            Get
                Return m_Color2
            End Get
            Set(ByVal value As Color)
                m_Color2 = value
                Invalidate()
            End Set
        End Property

        Public Property LabelText() As String
            Get
                Return m_Text
            End Get
            Set(ByVal value As String)
                m_Text = value
                Invalidate()
            End Set
        End Property

        Public Property LabelTextAlignment() As ContentAlignment
            Get
                Return m_TextAlignment
            End Get
            Set(ByVal value As ContentAlignment)
                m_TextAlignment = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            GradientPainter.Paint(e.Graphics, ClientRectangle, m_Color1, m_Color2, m_Text, m_Font, m_TextAlignment, ForeColor, Nothing, ContentAlignment.MiddleCenter)
        End Sub

    End Class

    Friend Module GradientPainter

        ''' <summary>
        ''' Fills the rectangle with a gradient from color1 to color2, then draws the image and the
        ''' text at their alignments.
        ''' </summary>
        Public Sub Paint(ByVal g As Graphics, ByVal rect As Rectangle, ByVal color1 As Color, ByVal color2 As Color, _
                         ByVal text As String, ByVal font As Font, ByVal textAlignment As ContentAlignment, ByVal foreColor As Color, _
                         ByVal image As Image, ByVal imageAlignment As ContentAlignment)
            If rect.Width <= 0 OrElse rect.Height <= 0 Then Exit Sub
            Using brush As New LinearGradientBrush(rect, color1, color2, LinearGradientMode.Vertical)
                g.FillRectangle(brush, rect)
            End Using
            ' ContentAlignment is one bit: its column is the bit number Mod 4, its row the bit number \ 4.
            If image IsNot Nothing Then
                Dim bit As Integer = CInt(Math.Log(imageAlignment, 2))
                g.DrawImage(image, rect.X + (rect.Width - image.Width) * (bit Mod 4) \ 2, rect.Y + (rect.Height - image.Height) * (bit \ 4) \ 2)
            End If
            Using format As New StringFormat, textBrush As New SolidBrush(foreColor)
                Dim bit As Integer = CInt(Math.Log(textAlignment, 2))
                format.Alignment = CType(bit Mod 4, StringAlignment)
                format.LineAlignment = CType(bit \ 4, StringAlignment)
                g.DrawString(text, font, textBrush, rect, format)
            End Using
            g.DrawRectangle(Pens.Gray, rect.X, rect.Y, rect.Width - 1, rect.Height - 1)
        End Sub

    End Module

End Namespace
