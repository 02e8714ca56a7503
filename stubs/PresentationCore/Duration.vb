' Stand-in for WPF's System.Windows.Duration (WindowsBase), which Mono does not have: only the
' members that GdiGaming's audio calls.
Namespace System.Windows

    ''' <summary>
    ''' The length of a medium, when it is known.
    ''' </summary>
    Public Structure Duration

#Region "Fields"
        Private _HasTimeSpan As Boolean
        Private _TimeSpan As TimeSpan
#End Region

#Region "Constructors"
        Public Sub New(ByVal timeSpan As TimeSpan)
            _HasTimeSpan = True
            _TimeSpan = timeSpan
        End Sub
#End Region

#Region "Public Properties"
        ''' <summary>
        ''' False for the default value, which stands for a length that is not known.
        ''' </summary>
        Public ReadOnly Property HasTimeSpan As Boolean
            Get
                Return _HasTimeSpan
            End Get
        End Property

        Public ReadOnly Property TimeSpan As TimeSpan
            Get
                Return _TimeSpan
            End Get
        End Property
#End Region

    End Structure

End Namespace
