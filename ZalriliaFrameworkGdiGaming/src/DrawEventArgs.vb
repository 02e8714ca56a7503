' Event data for drawing, carrying the Windows Forms paint arguments along with the engine and the
' game time.
Imports System.Windows.Forms

Public Class DrawEventArgs
    Inherits GameEngineEventArgs

    Public ReadOnly PaintEventArgs As PaintEventArgs
    Public Sub New(source As GameEngine, timeOfEvent As GameTime, paintArgs As System.Windows.Forms.PaintEventArgs)
        MyBase.New(source, timeOfEvent)
        PaintEventArgs = paintArgs
    End Sub

End Class
