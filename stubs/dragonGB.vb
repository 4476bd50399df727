' Stand-in for the outside control dragonGB: a button painted with a gradient, its text and image
' at their alignments. A mouse click raises Click, as on any control.
Namespace dragonGB

    Public Class dragonGB
        Inherits Control

        Public Enum States
            Normal = 0
        End Enum

        Private m_Font As Font = Control.DefaultFont
        Private m_Color1 As Color = Color.White
        Private m_Color2 As Color = Color.LightGray
        Private m_Image As Image
        Private m_ImageAlignment As ContentAlignment = ContentAlignment.MiddleCenter
        Private m_Text As String = String.Empty
        Private m_TextAlignment As ContentAlignment = ContentAlignment.MiddleCenter

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property ButtonState() As States

        Public Property ButtonStateLock() As Boolean

        Public Property ButtonFont() As Font
            Get
                Return m_Font
            End Get
            Set(ByVal value As Font)
                m_Font = value
                Invalidate()
            End Set
        End Property

        Public Property ButtonGradientColor1() As Color
            Get
                Return m_Color1
            End Get
            Set(ByVal value As Color)
                m_Color1 = value
                Invalidate()
            End Set
        End Property

        Public Property ButtonGradientColor2() As Color
            Get
                Return m_Color2
            End Get
            Set(ByVal value As Color)
                m_Color2 = value
                Invalidate()
            End Set
        End Property

        Public Property ButtonImage() As Image
            Get
                Return m_Image
            End Get
            Set(ByVal value As Image)
                m_Image = value
                Invalidate()
            End Set
        End Property

        Public Property ButtonImageAlignment() As ContentAlignment
            Get
                Return m_ImageAlignment
            End Get
            Set(ByVal value As ContentAlignment)
                m_ImageAlignment = value
                Invalidate()
            End Set
        End Property

        Public Property ButtonText() As String
            Get
                Return m_Text
            End Get
            Set(ByVal value As String)
                m_Text = value
                Invalidate()
            End Set
        End Property

        Public Property ButtonTextAlignment() As ContentAlignment
            Get
                Return m_TextAlignment
            End Get
            Set(ByVal value As ContentAlignment)
                m_TextAlignment = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            dragonGL.GradientPainter.Paint(e.Graphics, ClientRectangle, m_Color1, m_Color2, m_Text, m_Font, m_TextAlignment, If(Enabled, ForeColor, SystemColors.GrayText), m_Image, m_ImageAlignment)
        End Sub

    End Class

End Namespace
