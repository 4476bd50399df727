' Stand-in for the outside control dragonGB: a button painted like dragonGL, a gradient with its
' text and image at their alignments. A mouse click raises Click, as on any control.
Namespace dragonGB

    Public Class dragonGB
        Inherits dragonGL.dragonGL

        Public Enum States
            Normal = 0
        End Enum

        Public Property ButtonState() As States

        Public Property ButtonStateLock() As Boolean

        Public Property ButtonFont() As Font
            Get
                Return LabelFont
            End Get
            Set(ByVal value As Font)
                LabelFont = value
            End Set
        End Property

        Public Property ButtonGradientColor1() As Color
            Get
                Return LabelGradientColor1
            End Get
            Set(ByVal value As Color)
                LabelGradientColor1 = value
            End Set
        End Property

        Public Property ButtonGradientColor2() As Color
            Get
                Return LabelGradientColor2
            End Get
            Set(ByVal value As Color)
                LabelGradientColor2 = value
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
                Return LabelText
            End Get
            Set(ByVal value As String)
                LabelText = value
            End Set
        End Property

        Public Property ButtonTextAlignment() As ContentAlignment
            Get
                Return LabelTextAlignment
            End Get
            Set(ByVal value As ContentAlignment)
                LabelTextAlignment = value
            End Set
        End Property

    End Class

End Namespace
