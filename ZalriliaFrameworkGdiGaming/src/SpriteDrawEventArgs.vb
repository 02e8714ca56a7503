''' <summary>
''' Draw event arguments that carry the game object being drawn along with the engine, time and
''' paint arguments; one constructor copies these from an existing DrawEventArgs.
''' </summary>
Public Class SpriteDrawEventArgs
    Inherits DrawEventArgs

    Sub New(ByVal owner As GameObject, ByVal args As DrawEventArgs)
        MyBase.New(args.Engine, args.Time, args.PaintEventArgs)
        Me.Object = owner
    End Sub

    Sub New(ByVal owner As GameObject, ByVal source As GameEngine, ByVal timeOfEvent As GameTime, ByVal paintArgs As System.Windows.Forms.PaintEventArgs)
        MyBase.New(source, timeOfEvent, paintArgs)
        Me.Object = owner
    End Sub

    Public ReadOnly [Object] As GameObject
End Class
