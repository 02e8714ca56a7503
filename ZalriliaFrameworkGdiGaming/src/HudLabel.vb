' Places and draws a text label for a heads-up display. Each update computes the label rectangle,
' either from the measured text or from ProposedSize. The rectangle is then centred on the canvas
' with Position as an offset, or placed directly at Position. Drawing fills that rectangle with
' the back color and renders the text into it, and the same rectangle serves as the collision
' rectangle. A cached Font is rebuilt whenever name, size or style changes, so measuring and
' drawing use the same font.
Imports System.Drawing

''' <summary>
''' Renders a text string to the screen with optional background color
''' </summary>
Public Class HudLabel
    Inherits GameObject

#Region "Private Member Variables"
    ''' <summary>
    ''' Set only in OnUpdate; OnDraw, the Actual properties and the collider all read the latest
    ''' value, so they are empty until the first update.
    ''' </summary>
    Private _LabelBounds As Rectangle
#End Region

#Region "Public Properties"
    Public ReadOnly Property ActualBounds As Rectangle
        Get
            Return _LabelBounds
        End Get
    End Property

    Public ReadOnly Property ActualSize As Size
        Get
            Return _LabelBounds.Size
        End Get
    End Property

    Public ReadOnly Property ActualPosition As Point
        Get
            Return _LabelBounds.Location
        End Get
    End Property

    Public Property AutoSize As Boolean = True
    Public Property ProposedSize As Size
    Public Property BackColor As Color = Color.Transparent
    Public Property TextColor As Color = Color.White
    ''' <summary>
    ''' The constructor replaces this default with horizontal and vertical centering.
    ''' </summary>
    Public Property TextFormat As System.Windows.Forms.TextFormatFlags = TextFormatFlags.HorizontalCenter
    Public Property Text As String
    Public Property UseCenterPositioning As Boolean = True

    Private _FontName As String
    Public Property FontName As String
        Get
            Return _FontName
        End Get
        Set(value As String)
            ' Nothing or an empty name falls back to Segoe UI.
            If value Is Nothing OrElse value.Length = 0 Then
                value = "Segoe UI"
            End If

            ' The font is rebuilt only on a real change, avoiding a dispose and re-create on every
            ' assignment.
            If _FontName <> value Then
                _FontName = value
                ResetFont() 'Destroy and reload the font
            End If
        End Set
    End Property

    Private _FontSize As Integer = 10
    Public Property FontSize As Integer
        Get
            Return _FontSize
        End Get
        Set(value As Integer)
            ' Values outside 1 to 256 fall back to 10, so 0 or 300 both become 10.
            If value < 1 OrElse value > 256 Then value = 10
            If _FontSize <> value Then
                _FontSize = value
                ResetFont() 'Destroy and reload the font
            End If
        End Set
    End Property

    Private _FontStyle As FontStyle
    Public Property FontStyle As FontStyle
        Get
            Return _FontStyle
        End Get
        Set(value As FontStyle)
            If _FontStyle <> value Then
                _FontStyle = value
                ResetFont() 'Destroy and reload the font
            End If
        End Set
    End Property
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New

        _ZOrder = 1
        ' The backing name starts as Nothing, so this assignment triggers a font build; size 10
        ' and Regular style equal their field values and trigger none.
        FontName = "Segoe UI"
        FontSize = 10
        FontStyle = Drawing.FontStyle.Regular
        ' This builds the font from the final name, size and style, disposing the instance made by
        ' the FontName setter.
        ResetFont()
        _TextColor = Drawing.Color.White
        _TextFormat = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
        IsCollider = False
        ProcessInput = False
    End Sub
#End Region

#Region "Private Member Functions"
    Private _Font As Font
    Private Sub ResetFont()
        ' The label owns its font, so the old one is disposed before being replaced.
        If _Font IsNot Nothing Then _Font.Dispose()
        _Font = New Font(FontName, FontSize, FontStyle)
    End Sub
#End Region

    Public Overrides Function GetRectangleCollider() As System.Drawing.RectangleF
        Return _LabelBounds
    End Function

#Region "Events"
    Protected Friend Overrides Sub OnDraw(ByVal e As Zalrilia.Framework.GdiGaming.DrawEventArgs)
        MyBase.OnDraw(e)

        ' Empty text draws nothing at all, not even the back color.
        If _Text IsNot Nothing AndAlso _Text.Length > 0 Then
            Dim backColorBrush As New SolidBrush(_BackColor)
            e.PaintEventArgs.Graphics.FillRectangle(backColorBrush, _LabelBounds)
            ' Drawn with the same text engine and format flags that OnUpdate measures with.
            TextRenderer.DrawText(e.PaintEventArgs.Graphics, _Text, _Font, _LabelBounds, _TextColor, _TextFormat)
            backColorBrush.Dispose()
        End If
    End Sub

    Protected Friend Overrides Sub OnUpdate(ByVal e As Zalrilia.Framework.GdiGaming.GameEngineEventArgs)
        MyBase.OnUpdate(e)
        If _Text IsNot Nothing AndAlso _Text.Length > 0 Then
            Dim labelSize As Drawing.Size
            If _AutoSize Then
                ' Measured with the same font and format flags used when drawing, so the text fits
                ' the rectangle it is drawn into.
                labelSize = TextRenderer.MeasureText(_Text, _Font, Me.ProposedSize, Me.TextFormat)
            Else
                labelSize = Me.ProposedSize
            End If

            If UseCenterPositioning Then
                ' Example: on an 800x600 canvas, a 200x40 label with Position (0, -100) gets x =
                ' 400 - 100 + 0 = 300 and y = 300 - 20 - 100 = 180.
                _LabelBounds = New Drawing.Rectangle(e.Engine.Canvas.DisplayRectangle.Width / 2 - labelSize.Width / 2 + Position.X,
                                                     e.Engine.Canvas.DisplayRectangle.Height / 2 - labelSize.Height / 2 + Position.Y,
                                                     labelSize.Width,
                                                     labelSize.Height)
            Else
                _LabelBounds = New Drawing.Rectangle(Position, labelSize)
            End If
        Else
            ' Without text the rectangle has zero size at Position, which also makes the collider
            ' empty.
            _LabelBounds = New Drawing.Rectangle(Position, Size.Empty)
        End If
    End Sub
#End Region
End Class
