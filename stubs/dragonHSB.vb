' Stand-in for the outside control dragonHSB: a horizontal slider with Double values. Dragging the
' thumb raises Scroll at each change and EndScroll on release; a click on the track beside the
' thumb steps by LargeChange, an arrow key by SmallChange, each raising Scroll, then EndScroll.
' Setting a property from code raises no event.
Namespace dragonHSB

    Public Class dragonHSB
        Inherits Control

        Private Const ThumbWidth As Integer = 10

        Private m_Minimum As Double = 0
        Private m_Maximum As Double = 1
        Private m_Value As Double = 0
        Private dragOffset As Integer = -1     ' pointer x within the thumb while dragging, else -1

        Public Event Scroll()
        Public Event EndScroll()

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property SmallChange() As Double

        Public Property LargeChange() As Double

        Public Property Minimum() As Double
            Get
                Return m_Minimum
            End Get
            Set(ByVal value As Double)
                m_Minimum = value
                Me.Value = m_Value
            End Set
        End Property

        Public Property Maximum() As Double
            Get
                Return m_Maximum
            End Get
            Set(ByVal value As Double)
                m_Maximum = value
                Me.Value = m_Value
            End Set
        End Property

        ''' <summary>Held within Minimum and Maximum.</summary>
        Public Property Value() As Double
            Get
                Return m_Value
            End Get
            Set(ByVal value As Double)
                m_Value = Math.Max(m_Minimum, Math.Min(m_Maximum, value))
                Invalidate()
            End Set
        End Property

        ''' <summary>The thumb's place on the track, 0 to 1.</summary>
        Public Property CursorValue() As Double
            Get
                If m_Maximum <= m_Minimum Then Return 0
                Return (m_Value - m_Minimum) / (m_Maximum - m_Minimum)
            End Get
            Set(ByVal value As Double)
                Me.Value = m_Minimum + value * (m_Maximum - m_Minimum)
            End Set
        End Property

        ''' <summary>The thumb's x in pixels.</summary>
        Public Property CursorPosition() As Integer
            Get
                Return CInt(CursorValue * TrackLength)
            End Get
            Set(ByVal value As Integer)
                CursorValue = value / TrackLength
            End Set
        End Property

        Private ReadOnly Property TrackLength() As Integer
            Get
                Return Math.Max(1, Width - ThumbWidth)
            End Get
        End Property

        Private Sub StepBy(ByVal change As Double)
            Value = m_Value + change
            RaiseEvent Scroll()
            RaiseEvent EndScroll()
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            Dim x As Integer = CursorPosition
            If e.X < x Then
                StepBy(-LargeChange)
            ElseIf e.X >= x + ThumbWidth Then
                StepBy(LargeChange)
            Else
                dragOffset = e.X - x
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If dragOffset < 0 Then Exit Sub
            Dim before As Double = m_Value
            CursorPosition = e.X - dragOffset
            If m_Value <> before Then RaiseEvent Scroll()
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If dragOffset < 0 Then Exit Sub
            dragOffset = -1
            RaiseEvent EndScroll()
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Return keyData = Keys.Left OrElse keyData = Keys.Right OrElse MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Left Then StepBy(-SmallChange)
            If e.KeyCode = Keys.Right Then StepBy(SmallChange)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(Color.WhiteSmoke)
            e.Graphics.DrawLine(Pens.Gray, 0, Height \ 2, Width, Height \ 2)
            Dim thumb As New Rectangle(CursorPosition, 0, ThumbWidth - 1, Height - 1)
            e.Graphics.FillRectangle(If(Enabled, Brushes.SteelBlue, Brushes.Silver), thumb)
            e.Graphics.DrawRectangle(Pens.DimGray, thumb)
        End Sub

    End Class

End Namespace
