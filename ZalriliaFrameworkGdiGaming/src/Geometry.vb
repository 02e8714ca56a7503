''' <summary>
''' Single precision math used by Vector2.
''' </summary>
Public NotInheritable Class Geometry

    Private Const TWO_PI As Single = CSng(Math.PI * 2)

    Public Shared Function WithinRange(value As Single, min As Single, max As Single) As Boolean
        Return value >= min AndAlso value <= max
    End Function

    Public Shared Function RadiansToDegrees(radians As Single) As Single
        Return CSng(radians * 180 / Math.PI)
    End Function

    Public Shared Function Sqrt(value As Single) As Single
        Return CSng(Math.Sqrt(value))
    End Function

    Public Shared Function Square(value As Single) As Single
        Return value * value
    End Function

    Public Shared Function Atan2(y As Single, x As Single) As Single
        Return CSng(Math.Atan2(y, x))
    End Function

    ''' <summary>
    ''' Brings an angle in radians into [0, 2π). Example: -π/2 gives 3π/2.
    ''' </summary>
    Public Shared Function WrapAngle(radians As Single) As Single
        Dim result As Single = radians Mod TWO_PI
        If result < 0 Then result += TWO_PI
        ' Adding 2π to a tiny negative value can round up to 2π itself.
        If result >= TWO_PI Then result = 0
        Return result
    End Function

    Public Shared Function Cos(radians As Single) As Single
        Return CSng(Math.Cos(radians))
    End Function

    Public Shared Function Sin(radians As Single) As Single
        Return CSng(Math.Sin(radians))
    End Function
End Class
