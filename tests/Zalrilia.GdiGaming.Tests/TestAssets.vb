Imports System.IO

''' <summary>
''' Writes the files a test needs into the asset folder of the framework, beside the test assembly.
''' </summary>
Friend Module TestAssets

    ''' <summary>
    ''' The path comes from the application domain's base directory, so files land beside the test
    ''' assembly wherever the runner puts it.
    ''' </summary>
    Friend ReadOnly Folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Assets")

    Friend Sub WriteText(ByVal fileName As String, ByVal contents As String)
        ' Creating a directory that already exists does no harm, so each writer can run first in
        ' any test, and the file itself is overwritten.
        Directory.CreateDirectory(Folder)
        File.WriteAllText(Path.Combine(Folder, fileName), contents)
    End Sub

    Friend Sub WriteImage(ByVal name As String, ByVal width As Integer, ByVal height As Integer, ByVal fill As Color)
        Directory.CreateDirectory(Folder)
        Using image As New Bitmap(width, height)
            Using g As Graphics = Graphics.FromImage(image)
                g.Clear(fill)
            End Using
            image.Save(Path.Combine(Folder, name & ".png"), Imaging.ImageFormat.Png)
        End Using
    End Sub

    ''' <summary>
    ''' A silent 8 kHz, 8 bit, mono WAV file of the given length.
    ''' </summary>
    Friend Sub WriteWave(ByVal name As String, ByVal seconds As Double)
        Directory.CreateDirectory(Folder)
        ' There is one byte per sample at 8000 samples per second, so 0.5 seconds gives 4000 data
        ' bytes.
        Dim dataLength As Integer = CInt(8000 * seconds)
        Using writer As New BinaryWriter(File.Create(Path.Combine(Folder, name & ".wav")))
            writer.Write(Text.Encoding.ASCII.GetBytes("RIFF"))
            ' The RIFF size counts everything after this field: 4 bytes of WAVE, 24 of fmt chunk
            ' and 8 of data header, plus the samples, for example 4036 for 4000 bytes.
            writer.Write(36 + dataLength)
            writer.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            writer.Write(16)
            writer.Write(CShort(1))
            writer.Write(CShort(1))
            writer.Write(8000)
            ' The byte rate is 8000 again because each sample is one byte on one channel.
            writer.Write(8000)
            writer.Write(CShort(1))
            writer.Write(CShort(8))
            writer.Write(Text.Encoding.ASCII.GetBytes("data"))
            writer.Write(dataLength)
            ' Unsigned 8-bit PCM centres on 128, so this value is silence.
            writer.Write(Enumerable.Repeat(CByte(128), dataLength).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' A scene that fills its layers with the given loader.
    ''' </summary>
    Friend Class TestScene
        Inherits GameScene

        Private ReadOnly _Loader As Action(Of TestScene)

        Public Sub New(Optional ByVal loader As Action(Of TestScene) = Nothing)
            _Loader = loader
        End Sub

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Test"
            End Get
        End Property

        Protected Overrides Sub OnLoad(ByVal e As GameEngineEventArgs)
            MyBase.OnLoad(e)
            ' The loader runs after the base load, and without a loader the scene stays as the
            ' base load leaves it.
            If _Loader IsNot Nothing Then _Loader(Me)
        End Sub
    End Class
End Module
