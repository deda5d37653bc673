' Stand-in for the TD.Eyefinder control library. It is a small stand-in written for this
' module: it holds only the types and members the module's code calls, and is not vendor code.

Namespace TD.Eyefinder

    ''' <summary>
    ''' The background a <see cref="HeaderControl"/> paints.
    ''' </summary>
    Public Enum HeaderStyle
        ''' <summary>A white-to-silver gradient.</summary>
        Silver = 0
    End Enum

    ''' <summary>
    ''' A strip that shows its <see cref="Control.Text"/> as a header over a gradient background.
    ''' </summary>
    Public Class HeaderControl
        Inherits Control

        Private Const TextIndent As Integer = 4

        Private _headerFont As Font
        Private _headerStyle As HeaderStyle = HeaderStyle.Silver

        ''' <summary>
        ''' Creates a header with the silver style.
        ''' </summary>
        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        ''' <summary>
        ''' The font of the header text; when not set, the control's <see cref="Control.Font"/>.
        ''' </summary>
        Public Property HeaderFont As Font
            Get
                Return If(_headerFont, Me.Font)
            End Get
            Set(value As Font)
                _headerFont = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The background style.
        ''' </summary>
        Public Property HeaderStyle As HeaderStyle
            Get
                Return _headerStyle
            End Get
            Set(value As HeaderStyle)
                _headerStyle = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Fills the background for <see cref="HeaderStyle"/> and draws the text, left-aligned
        ''' and vertically centred, with <see cref="HeaderFont"/>.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim bounds As Rectangle = Me.ClientRectangle
            If bounds.Width > 0 AndAlso bounds.Height > 0 Then
                Using brush As New LinearGradientBrush(bounds, Me.BackColor, Color.Silver, LinearGradientMode.Vertical)
                    e.Graphics.FillRectangle(brush, bounds)
                End Using
                Dim textBounds As New Rectangle(bounds.X + TextIndent, bounds.Y, bounds.Width - TextIndent, bounds.Height)
                TextRenderer.DrawText(e.Graphics, Me.Text, HeaderFont, textBounds, Me.ForeColor,
                                      TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or
                                      TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine)
            End If
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>
        ''' Repaints so the new text shows.
        ''' </summary>
        Protected Overrides Sub OnTextChanged(e As EventArgs)
            Invalidate()
            MyBase.OnTextChanged(e)
        End Sub

    End Class

End Namespace
