' Stand-in for the outside control dragonGL: a label painted with a gradient, its text at its
' alignment. dragonGB builds on it.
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

        ''' <summary>Set by dragonGB, which paints an image too.</summary>
        Protected m_Image As Image
        Protected m_ImageAlignment As ContentAlignment = ContentAlignment.MiddleCenter

        ''' <summary>
        ''' A gradient from color 1 to color 2, then the image and the text at their alignments.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim rect As Rectangle = ClientRectangle
            If rect.Width <= 0 OrElse rect.Height <= 0 Then Exit Sub
            Using brush As New LinearGradientBrush(rect, m_Color1, m_Color2, LinearGradientMode.Vertical)
                e.Graphics.FillRectangle(brush, rect)
            End Using
            ' ContentAlignment is one bit: its column is the bit number Mod 4, its row the bit number \ 4.
            If m_Image IsNot Nothing Then
                Dim bit As Integer = CInt(Math.Log(m_ImageAlignment, 2))
                e.Graphics.DrawImage(m_Image, (rect.Width - m_Image.Width) * (bit Mod 4) \ 2, (rect.Height - m_Image.Height) * (bit \ 4) \ 2)
            End If
            Using format As New StringFormat, textBrush As New SolidBrush(If(Enabled, ForeColor, SystemColors.GrayText))
                Dim bit As Integer = CInt(Math.Log(m_TextAlignment, 2))
                format.Alignment = CType(bit Mod 4, StringAlignment)
                format.LineAlignment = CType(bit \ 4, StringAlignment)
                e.Graphics.DrawString(m_Text, m_Font, textBrush, rect, format)
            End Using
            e.Graphics.DrawRectangle(Pens.Gray, 0, 0, rect.Width - 1, rect.Height - 1)
        End Sub

    End Class

End Namespace
