Imports System.Drawing.Drawing2D

''' <summary>
''' A panel painted with a gradient from Color1 to Color2 in the direction of Mode.
''' </summary>
Public Class PanelDegradado
    Inherits Panel

    ''' <summary>
    ''' Custom paints Color1 to Color2 as they are set.
    ''' </summary>
    Public Enum eStyles
        Custom
    End Enum

    ''' <summary>
    ''' Both colors start white, so a new panel paints plain white until Color1 or Color2 is set.
    ''' </summary>
    Private mColor1 As Color = Color.White
    Private mColor2 As Color = Color.White
    Private mMode As LinearGradientMode = LinearGradientMode.Vertical

    Public Sub New()
        Me.DoubleBuffered = True
        ' ResizeRedraw repaints the whole panel on a resize, so the gradient stretches across the
        ' new size rather than only over the newly exposed strip.
        Me.ResizeRedraw = True
    End Sub

    Public Property Color1() As Color
        Get
            Return mColor1
        End Get
        Set(ByVal value As Color)
            mColor1 = value
            ' Each setter invalidates, so a changed color or direction shows at the next paint
            ' without any other call.
            Invalidate()
        End Set
    End Property

    Public Property Color2() As Color
        Get
            Return mColor2
        End Get
        Set(ByVal value As Color)
            mColor2 = value
            Invalidate()
        End Set
    End Property

    Public Property Mode() As LinearGradientMode
        Get
            Return mMode
        End Get
        Set(ByVal value As LinearGradientMode)
            mMode = value
            Invalidate()
        End Set
    End Property

    Public Property Style() As eStyles = eStyles.Custom

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' LinearGradientBrush rejects a rectangle with zero width or height, so a panel collapsed
        ' to, say, 0 pixels high paints nothing instead of throwing.
        If ClientRectangle.Width = 0 OrElse ClientRectangle.Height = 0 Then Exit Sub
        Using oBrush As New LinearGradientBrush(ClientRectangle, mColor1, mColor2, mMode)
            e.Graphics.FillRectangle(oBrush, ClientRectangle)
        End Using
    End Sub
End Class
