''' <summary>
''' Mutable two-component Single vector for positions and directions, with conversions to and from
''' Point and PointF. Shared functions do the math, and the instance methods pass Me to them. Angles
''' are in radians, except for GetAngleTo and AngleTo, which convert the radian result to degrees
''' through Geometry. Arithmetic operators work component by component, and a Single operand is
''' applied to both parts. Ordering compares magnitude first, then X + Y, and this does not match
''' exact equality.
''' </summary>
Public Structure Vector2
    Implements IEquatable(Of Vector2), IComparable(Of Vector2), IComparable

#Region "Constants"

    ''' <summary>
    ''' The origin, (0, 0).
    ''' </summary>
    Public Shared ReadOnly Empty As New Vector2(0F)

#End Region

#Region "Fields"

    Public X As Single
    Public Y As Single

#End Region

#Region "Shared math methods"

    Public Shared Function AreVectorsCollinear(vectorA As Vector2, vectorB As Vector2, vectorC As Vector2, tolerance As Single) As Boolean
        ' Three points count as collinear when the GetArea value lies within plus or minus
        ' tolerance.
        Return Geometry.WithinRange(GetArea(vectorA, vectorB, vectorC), -tolerance, tolerance)
    End Function

    Public Shared Function GetAngleTo(source As Vector2, target As Vector2) As Single
        Return Geometry.RadiansToDegrees(GetRadiansTo(source, target))
    End Function

    ''' <summary>
    ''' Twice the signed triangle area, positive or negative by winding order. Example: (0,0),
    ''' (1,0), (0,1) gives 0*(0-1) + 1*(1-0) + 0*(0-0) = 1, which is twice the area 0.5.
    ''' </summary>
    Public Shared Function GetArea(vectorA As Vector2, vectorB As Vector2, vectorC As Vector2) As Single
        Return vectorA.X * (vectorB.Y - vectorC.Y) + vectorB.X * (vectorC.Y - vectorA.Y) + vectorC.X * (vectorA.Y - vectorB.Y)
    End Function

    Public Shared Function GetCrossProduct(source As Vector2, target As Vector2) As Single
        ' Z part of the 3D cross product: (1,0) with (0,1) gives 1, and the reverse order gives
        ' -1.
        Return source.X * target.Y - source.Y * target.X
    End Function

    Public Shared Function GetDistance(source As Vector2, target As Vector2) As Single
        ' Differences are squared in Double before the square root to keep precision; from (0,0)
        ' to (3,4) the result is 5.
        Dim deltaX As Double = target.X - source.X
        deltaX *= deltaX
        Dim deltaY As Double = target.Y - source.Y
        deltaY *= deltaY
        Return CSng(Math.Sqrt(deltaX + deltaY))
    End Function

    Public Shared Function GetDotProduct(source As Vector2, target As Vector2) As Single
        Return source.X * target.X + source.Y * target.Y
    End Function

    Public Shared Function GetMagnitude(source As Vector2) As Single
        Return Geometry.Sqrt(Geometry.Square(source.X) + Geometry.Square(source.Y))
    End Function

    Public Shared Function GetNormalized(source As Vector2) As Vector2
        Dim length As Single = GetMagnitude(source)
        ' A zero vector gives 0/0, so both parts become NaN.
        Return New Vector2(source.X / length, source.Y / length)
    End Function

    Public Shared Function GetRadiansTo(source As Vector2, target As Vector2) As Single
        ' Atan2 takes Y first: from (0,0) to (0,1) the raw angle is pi/2, which Geometry.WrapAngle
        ' then adjusts.
        Return Geometry.WrapAngle(Geometry.Atan2(target.Y - source.Y, target.X - source.X))
    End Function

    Public Shared Function GetVectorAtAngle(source As Vector2, angle As Single, distance As Single) As Vector2
        ' The angle is in radians; from (1,1) at angle 0 with distance 5, the result is (6,1).
        Return source + New Vector2(CSng(Math.Cos(angle) * distance), CSng(Math.Sin(angle) * distance))
    End Function

    Public Shared Function GetVectorToward(source As Vector2, target As Vector2, distance As Single) As Vector2
        Dim radians As Single = GetRadiansTo(source, target)
        ' Moves exactly distance along the line toward target and does not stop there, so a
        ' distance past the target overshoots it.
        Return source + New Vector2(Geometry.Cos(radians) * distance, Geometry.Sin(radians) * distance)
    End Function

#End Region

#Region "Properties"

    Public Property Horizontal() As Single
        Get
            Return X
        End Get
        Set(value As Single)
            X = value
        End Set
    End Property

    Public Property Vertical() As Single
        Get
            Return Y
        End Get
        Set(value As Single)
            Y = value
        End Set
    End Property

#End Region

#Region "Non-static constructor"

    Public Sub New(xValue As Single, yValue As Single)
        X = xValue
        Y = yValue
    End Sub

    Public Sub New(bothValues As Single)
        Me.New(bothValues, bothValues)
    End Sub

    Public Sub New(pointValue As PointF)
        Me.New(pointValue.X, pointValue.Y)
    End Sub

    Public Sub New(pointValue As Point)
        Me.New(pointValue.X, pointValue.Y)
    End Sub

#End Region

#Region "Member methods that wrap shared methods"

    Public Function DistanceTo(target As Vector2) As Single
        Return GetDistance(Me, target)
    End Function

    Public Function AngleTo(target As Vector2) As Single
        Return GetAngleTo(Me, target)
    End Function

    Public Function RadiansTo(target As Vector2) As Single
        Return GetRadiansTo(Me, target)
    End Function

    Public Function VectorToward(target As Vector2, distance As Single) As Vector2
        Return GetVectorToward(Me, target, distance)
    End Function

    Public Function Magnitude() As Single
        Return GetMagnitude(Me)
    End Function

    Public Function Normalize() As Vector2
        Return GetNormalized(Me)
    End Function

#End Region

#Region "Non-Math member methods"

    Public Function ToPoint() As Point
        ' CInt rounds to the nearest integer and sends halves to the even neighbour: 2.5 gives 2
        ' and 3.5 gives 4.
        Return New Point(CInt(X), CInt(Y))
    End Function

    Public Function ToPointF() As PointF
        Return New PointF(X, Y)
    End Function

    Public Overrides Function ToString() As String
        ' The n2 format gives two decimals and uses the current culture's group separators.
        Return String.Format("[X={0:n2}/Y={1:n2}]", X, Y)
    End Function

    Public Overloads Function ToString(format As String) As String
        ' X fills {0} and Y fills {1} in the format string.
        Return String.Format(format, X, Y)
    End Function

#End Region

#Region "Operator methods"

    Public Shared Operator =(source As Vector2, target As Vector2) As Boolean
        ' Exact Single comparison, with no tolerance.
        Return (source.X = target.X AndAlso source.Y = target.Y)
    End Operator

    Public Shared Operator <>(source As Vector2, target As Vector2) As Boolean
        Return (Not (source = target))
    End Operator

    Public Shared Operator +(source As Vector2, target As Vector2) As Vector2
        Return New Vector2(source.X + target.X, source.Y + target.Y)
    End Operator

    Public Shared Operator -(source As Vector2, target As Vector2) As Vector2
        Return New Vector2(source.X - target.X, source.Y - target.Y)
    End Operator

    ''' <summary>
    ''' Component-wise product, not the dot product: (2,3) * (4,5) gives (8,15).
    ''' </summary>
    Public Shared Operator *(source As Vector2, target As Vector2) As Vector2
        Return New Vector2(source.X * target.X, source.Y * target.Y)
    End Operator

    Public Shared Operator /(source As Vector2, target As Vector2) As Vector2
        ' Dividing by a zero component follows Single rules and gives infinity or NaN instead of
        ' throwing.
        Return New Vector2(source.X / target.X, source.Y / target.Y)
    End Operator

    Public Shared Operator +(source As Vector2, target As Single) As Vector2
        Return New Vector2(source.X + target, source.Y + target)
    End Operator

    Public Shared Operator -(source As Vector2, target As Single) As Vector2
        Return New Vector2(source.X - target, source.Y - target)
    End Operator

    Public Shared Operator *(source As Vector2, target As Single) As Vector2
        Return New Vector2(source.X * target, source.Y * target)
    End Operator

    Public Shared Operator /(source As Vector2, target As Single) As Vector2
        Return New Vector2(source.X / target, source.Y / target)
    End Operator

    Public Shared Operator >(source As Vector2, target As Vector2) As Boolean
        Return (source.CompareTo(target) > 0)
    End Operator

    Public Shared Operator <(source As Vector2, target As Vector2) As Boolean
        Return (source.CompareTo(target) < 0)
    End Operator

    Public Shared Operator >=(source As Vector2, target As Vector2) As Boolean
        Return (source.CompareTo(target) >= 0)
    End Operator

    Public Shared Operator <=(source As Vector2, target As Vector2) As Boolean
        Return (source.CompareTo(target) <= 0)
    End Operator

    Public Shared Narrowing Operator CType(source As Vector2) As PointF
        Return source.ToPointF()
    End Operator

    ''' <summary>
    ''' Narrowing because ToPoint drops the fractions by rounding.
    ''' </summary>
    Public Shared Narrowing Operator CType(source As Vector2) As Point
        Return source.ToPoint()
    End Operator

    Public Shared Widening Operator CType(source As PointF) As Vector2
        Return New Vector2(source.X, source.Y)
    End Operator

    Public Shared Widening Operator CType(source As Point) As Vector2
        Return New Vector2(source.X, source.Y)
    End Operator

#End Region

#Region "Equality/Sorting"

    Public Overloads Function Equals(other As Vector2) As Boolean Implements IEquatable(Of Vector2).Equals
        Return (Me = other)
    End Function

    Public Overloads Function CompareTo(other As Vector2) As Integer Implements IComparable(Of Vector2).CompareTo
        ' Orders by magnitude, then by X + Y. (1,0) and (0,1) have equal magnitude and an equal
        ' sum, so this returns 0 even though = returns False.
        Dim myMagnitude As Single = Magnitude()
        Dim otherMagnitude As Single = other.Magnitude()
        If myMagnitude = otherMagnitude Then
            Return (X + Y).CompareTo(other.X + other.Y)
        Else
            Return myMagnitude.CompareTo(otherMagnitude)
        End If
    End Function

    Public Overloads Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If TypeOf obj Is Vector2 Then
            Return CompareTo(CType(obj, Vector2))
        ElseIf TypeOf obj Is PointF Then
            Return CompareTo(New Vector2(CType(obj, PointF)))
        ElseIf TypeOf obj Is Point Then
            Return CompareTo(New Vector2(CType(obj, Point)))
        End If
        ' Nothing and any other type compare as less than this vector.
        Return -1
    End Function

#End Region

End Structure
