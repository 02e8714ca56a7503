''' <summary>
''' Provides a current game mouse information set to the game.
''' </summary>
''' <remarks>
''' This type is NOT immutable and can be updated as needed by a game engine.
''' This type is optimized for use with the Windows.Forms.MouseButtons enum.
''' </remarks>
Public Structure MouseStateInfo
    ''' <summary>
    ''' These field names must match the MouseButtons member names, because the indexer finds the
    ''' field by enum name.
    ''' </summary>
    Private None As Boolean
    Private Left As Boolean
    Private Right As Boolean
    Private Middle As Boolean
    Private XButton1 As Boolean
    Private XButton2 As Boolean

    Public Default ReadOnly Property Item(ByVal button As Windows.Forms.MouseButtons) As Boolean
        Get
            ' Reads the private field named after the button's enum member.
            Dim info As Reflection.FieldInfo = Me.GetType.GetField(System.Enum.GetName(GetType(Windows.Forms.MouseButtons), button),
                System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Return CBool(info.GetValue(Me))
        End Get
    End Property

    Private _MouseLocation As Point
    Public ReadOnly Property MouseLocation As Point
        Get
            Return _MouseLocation
        End Get
    End Property

    ''' <summary>
    ''' Buttons that are not a single listed member are ignored. Being a structure, only the
    ''' instance this is called on changes.
    ''' </summary>
    Friend Sub SetButton(ByVal button As Windows.Forms.MouseButtons, ByVal value As Boolean)
        Select Case button
            Case Windows.Forms.MouseButtons.Left
                Me.Left = value
            Case Windows.Forms.MouseButtons.Middle
                Me.Middle = value
            Case Windows.Forms.MouseButtons.None
                Me.None = value
            Case Windows.Forms.MouseButtons.Right
                Me.Right = value
            Case Windows.Forms.MouseButtons.XButton1
                Me.XButton1 = value
            Case Windows.Forms.MouseButtons.XButton2
                Me.XButton2 = value
        End Select
    End Sub

    Friend Sub SetLocation(ByVal toValue As Point)
        _MouseLocation = toValue
    End Sub
End Structure
