' Keeps a cache of named game assets of several kinds in one DictionaryBank, and every lookup
' passes the asset's type as well as its name. LoadInitialAssets registers audio files as file
' URIs and parses an optional .cfg file of typed string, integer, single and flag values. Images
' and .gdf definition files are read from disk the first time they are requested, then cached.
' Every file search runs under the folder set by AssetFolderName, so that folder and GameDataFile
' must be set before LoadInitialAssets runs. The audio, flag, number and string getters only read
' the cache and throw ArgumentException when the name is missing.
Imports System.Drawing
Imports System.IO

Public Class AssetManager

#Region "Constants"

    ''' <summary>
    ''' Used when AssetFolderName is given Nothing or an empty string; the folder is then resolved
    ''' under the application directory.
    ''' </summary>
    Private Const DEFAULT_ASSET_FOLDER_NAME As String = "Assets"
    ''' <summary>
    ''' An extension matches when it stands whole in these upper-case lists, between two dots, so
    ''' each entry must keep its leading dot.
    ''' </summary>
    Private Const VALID_AUDIO_EXTENSIONS As String = ".WAV.MP3.MID"
    Private Const VALID_IMAGE_EXTENSIONS As String = ".BMP.PNG.JPG.TIF.TIFF"

#End Region

#Region "Fields"

    ''' <summary>
    ''' Holds every cached asset; each access passes the type (Uri, Bitmap, String(), Boolean,
    ''' Integer, Single, String or a caller's type) along with the key.
    ''' </summary>
    Protected Friend _CachedResources As New DictionaryBank(Of String)()

    ''' <summary>
    ''' Full path searched by every file lookup; it is recomputed only in the AssetFolderName
    ''' setter.
    ''' </summary>
    Private _AssetPath As String
    Private _AssetFolderName As String
    ''' <summary>
    ''' Base name of the config file, without the .cfg extension; an empty value means
    ''' LoadInitialAssets loads no config.
    ''' </summary>
    Private _GameDataFile As String = String.Empty

#End Region

#Region "Public Properties"

    Public Property AssetFolderName() As String
        Get
            Return _AssetFolderName
        End Get
        Set(value As String)
            If value Is Nothing OrElse value.Length = 0 Then
                value = DEFAULT_ASSET_FOLDER_NAME
            End If
            _AssetFolderName = value
            ' Path.Combine returns the second argument alone when it is rooted, so an absolute
            ' folder name is used as given rather than under the application directory.
            _AssetPath = Path.Combine(My.Application.Info.DirectoryPath, _AssetFolderName)
        End Set
    End Property

    Public Property GameDataFile() As String
        Get
            Return _GameDataFile
        End Get
        Set(value As String)
            ' Nothing is stored as an empty string so LoadInitialAssets can test Length without a
            ' null check.
            If value Is Nothing Then
                value = String.Empty
            End If
            _GameDataFile = value
        End Set
    End Property

#End Region

#Region "Public Methods"

#Region "GetAsset Methods"

    Public Function GetAudioAsset(assetName As String) As Uri
        ' Audio assets exist only after LoadInitialAssets or SetAudioAsset has stored them;
        ' nothing is read from disk here.
        If _CachedResources.ContainsKey(Of Uri)(assetName) Then
            Return _CachedResources.GetValue(Of Uri)(assetName)
        End If
        Throw New ArgumentException("An asset with the specified name could not be found.")
    End Function

    Public Sub ClearDefinitionFileCache()
        ' Removes every String() entry, including any stored with SetAsset(Of String()), so the
        ' next GetDefinitionFile call rereads the file from disk.
        _CachedResources.Clear(Of String())()
    End Sub

    Public Function GetDefinitionFile(assetName As String) As String()
        If _CachedResources.ContainsKey(Of String())(assetName) Then
            Return _CachedResources.GetValue(Of String())(assetName)
        End If
        ' Searches every subfolder for name.gdf; when several files match, only the first path
        ' returned is read, and its lines are cached under the asset name.
        Dim files() As String = Directory.GetFiles(_AssetPath, assetName & ".gdf", SearchOption.AllDirectories)
        If files.Length > 0 Then
            Dim defFilePath As String = files(0)
            Dim results() As String = IO.File.ReadAllLines(defFilePath)
            SetDefinitionFile(assetName, results)
            Return results
        End If

        Throw New ArgumentException("An asset with the specified name could not be found.")
    End Function

    Public Function GetImageAsset(assetName As String) As System.Drawing.Bitmap
        If _CachedResources.ContainsKey(Of Bitmap)(assetName) Then
            Return _CachedResources.GetValue(Of Bitmap)(assetName)
        End If

        ' Matches any extension, but only the first file found is checked, so a non-image file
        ' with the same base name can hide an image and lead to the type error below.
        Dim files() As String = Directory.GetFiles(_AssetPath, assetName & ".*", SearchOption.AllDirectories)
        If files.Length > 0 Then
            Dim assetPath As String = files(0)
            Dim ext As String = Path.GetExtension(assetPath).ToUpper()
            ' Appending a dot to both sides makes only whole entries match: ".TIF" becomes ".TIF."
            ' and is found in ".BMP.PNG.JPG.TIF.TIFF.", while ".IF" becomes ".IF." and is not
            ' found.
            If ext.Length > 0 AndAlso (VALID_IMAGE_EXTENSIONS & ".").Contains(ext & ".") Then
                ' The bitmap is loaded once here; later calls take it from the cache.
                Dim newImageAsset As Bitmap = CType(Bitmap.FromFile(assetPath), Bitmap)
                SetImageAsset(assetName, newImageAsset)
                Return newImageAsset
            Else
                Throw New ArgumentException("An asset with the specified name was found, but is not of the desired type.")
            End If

        Else
            Throw New ArgumentException("An asset with the specified name could not be found.")
        End If
    End Function

    Public Function GetFlagAsset(assetName As String) As Boolean
        If _CachedResources.ContainsKey(Of Boolean)(assetName) Then
            Return _CachedResources.GetValue(Of Boolean)(assetName)
        End If
        Throw New ArgumentException("An asset with the specified name could not be found.")
    End Function

    Public Function GetIntegerAsset(assetName As String) As Integer
        If _CachedResources.ContainsKey(Of Integer)(assetName) Then
            Return _CachedResources.GetValue(Of Integer)(assetName)
        End If
        Throw New ArgumentException("An asset with the specified name could not be found.")
    End Function

    Public Function GetSingleAsset(assetName As String) As Single
        If _CachedResources.ContainsKey(Of Single)(assetName) Then
            Return _CachedResources.GetValue(Of Single)(assetName)
        End If
        Throw New ArgumentException("An asset with the specified name could not be found.")
    End Function

    Public Function GetStringAsset(assetName As String) As String
        If _CachedResources.ContainsKey(Of String)(assetName) Then
            Return _CachedResources.GetValue(Of String)(assetName)
        End If
        Throw New ArgumentException("An asset with the specified name could not be found.")
    End Function

    ''' <summary>
    ''' Generic form for types that have no dedicated getter; like the typed getters, it reads only
    ''' the cache.
    ''' </summary>
    Public Function GetAsset(Of TValue)(assetName As String) As TValue
        If _CachedResources.ContainsKey(Of TValue)(assetName) Then
            Return _CachedResources.GetValue(Of TValue)(assetName)
        End If
        Throw New ArgumentException("An asset with the specified name could not be found.")
    End Function

#End Region

#Region "Modify methods"

    ''' <summary>
    ''' Reads, adds and writes back. A missing name throws from GetIntegerAsset before anything is
    ''' stored, and a negative amount lowers the value: 10 with -3 stores 7.
    ''' </summary>
    Public Sub ModifyIntegerAsset(assetName As String, amount As Integer)
        Dim value As Integer = GetIntegerAsset(assetName)
        value += amount
        SetIntegerAsset(assetName, value)
    End Sub


#End Region

#Region "SetAsset Methods and AddCommands"

    Public Sub SetAudioAsset(assetName As String, assetValue As Uri)
        _CachedResources.SetValue(Of Uri)(assetName, assetValue)
    End Sub

    Public Sub SetDefinitionFile(assetName As String, assetValue() As String)
        _CachedResources.SetValue(Of String())(assetName, assetValue)
    End Sub

    Public Sub SetImageAsset(assetName As String, assetValue As Bitmap)
        _CachedResources.SetValue(Of Bitmap)(assetName, assetValue)
    End Sub

    Public Sub SetFlagAsset(assetName As String, assetValue As Boolean)
        _CachedResources.SetValue(Of Boolean)(assetName, assetValue)
    End Sub

    Public Sub SetIntegerAsset(assetName As String, assetValue As Integer)
        _CachedResources.SetValue(Of Integer)(assetName, assetValue)
    End Sub

    Public Sub SetSingleAsset(assetName As String, assetValue As Single)
        _CachedResources.SetValue(Of Single)(assetName, assetValue)
    End Sub

    Public Sub SetStringAsset(assetName As String, assetValue As String)
        _CachedResources.SetValue(Of String)(assetName, assetValue)
    End Sub

    Public Sub SetAsset(Of TValue)(assetName As String, assetValue As TValue)
        _CachedResources.SetValue(Of TValue)(assetName, assetValue)
    End Sub

#End Region

#End Region

#Region "Non-Public methods"

    Public Sub New()
        ' Assigning through the property rather than the field also fills _AssetPath, which every
        ' file lookup needs.
        AssetFolderName = DEFAULT_ASSET_FOLDER_NAME

    End Sub

    ''' <summary>
    ''' Must run after AssetFolderName and GameDataFile are set; Directory.GetFiles throws
    ''' DirectoryNotFoundException when the asset folder does not exist. Images and definition files
    ''' are not preloaded here.
    ''' </summary>
    Protected Friend Sub LoadInitialAssets()

        'Load all assets.
        Dim allFiles() As String = Directory.GetFiles(_AssetPath, "*.*", SearchOption.AllDirectories)
        ' Each file with a .WAV, .MP3 or .MID extension is registered under its base name as a
        ' file URI, so files with the same base name in different subfolders share one name.
        For Each filePath As String In allFiles
            Dim ext As String = Path.GetExtension(filePath).ToUpper()
            If ext.Length > 0 AndAlso (VALID_AUDIO_EXTENSIONS & ".").Contains(ext & ".") Then
                Dim assetName As String = Path.GetFileNameWithoutExtension(filePath)
                SetAudioAsset(assetName, New Uri(filePath))
            End If
        Next

        'Load our preset config file, if any.
        If _GameDataFile.Length > 0 Then
            ' The config is parsed only when exactly one name.cfg exists anywhere under the
            ' folder; if there are none or several, it is skipped without error.
            allFiles = Directory.GetFiles(_AssetPath, _GameDataFile & ".cfg", SearchOption.AllDirectories)
            If allFiles.Length = 1 Then
                Dim filePath As String = allFiles(0)
                Dim fileContents As String = File.ReadAllText(filePath)
                ParseConfigFile(fileContents)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Lines are parsed into a separate container first, so a bad line throws before any value
    ''' reaches the cache. Each line starts with a type token: @ for string, # for integer, $ for
    ''' single, % for flag and ! for a comment. Any other token throws. Line numbers in the messages
    ''' count from zero.
    ''' </summary>
    Protected Sub ParseConfigFile(fileContents As String)

        'Parse & populate.
        Dim startingContainer = New DictionaryBank(Of String)()
        ' CRLF, CR and LF each end a line.
        Dim fileLines() As String = fileContents.Split({ControlChars.CrLf, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.None)
        For i As Integer = 0 To fileLines.Count - 1
            Dim line As String = fileLines(i).Trim()
            If line.Length = 0 Then
                'Empty line, do nothing with it.
                Continue For
            End If

            ' Example: "#Lives = 3" gives the token '#' and the text "Lives = 3", which
            ' ValidateParseLine stores as the integer 3 under "Lives".
            Dim operatorToken As Char = line(0)
            line = line.Substring(1)

            If operatorToken = "@"c Then
                ValidateParseLine(Of String)(line, i, startingContainer)
            ElseIf operatorToken = "#"c Then
                ValidateParseLine(Of Integer)(line, i, startingContainer)
            ElseIf operatorToken = "$"c Then
                ValidateParseLine(Of Single)(line, i, startingContainer)
            ElseIf operatorToken = "%"c Then
                ValidateParseLine(Of Boolean)(line, i, startingContainer)
            ElseIf operatorToken = "!"c Then
                'Comment, do nothing with it.
                Continue For
            Else
                'error! invalid line.
                Throw New ArgumentException("File does not appear to be a valid game configuration file. Invalid line token found at line " & i)
            End If
        Next

        'Dump our parsed file into the active store.
        For Each key As String In startingContainer.GetKeys(Of String)()
            SetStringAsset(key, startingContainer.GetValue(Of String)(key))
        Next
        For Each key As String In startingContainer.GetKeys(Of Integer)()
            SetIntegerAsset(key, startingContainer.GetValue(Of Integer)(key))
        Next
        For Each key As String In startingContainer.GetKeys(Of Single)()
            SetSingleAsset(key, startingContainer.GetValue(Of Single)(key))
        Next
        For Each key As String In startingContainer.GetKeys(Of Boolean)()
            SetFlagAsset(key, startingContainer.GetValue(Of Boolean)(key))
        Next

    End Sub

    ''' <summary>
    ''' Splits on '=' and needs exactly two parts, so a value that itself contains '=' is rejected
    ''' with the missing-operator message. The name and value are trimmed and must not be empty.
    ''' </summary>
    Protected Sub ValidateParseLine(Of T)(line As String, lineNumber As Integer, results As DictionaryBank(Of String))

        Dim details As String() = line.Split("="c)
        If details.Length = 2 Then
            details(0) = details(0).Trim()
            If details(0).Length < 1 Then
                Throw New ArgumentException("File appears to be a valid game configuration file, however, it contains an error. Missing asset name on line " & lineNumber)
            End If

            ' The duplicate check looks only under type T, among names already parsed from this
            ' file.
            If results.ContainsKey(Of T)(details(0)) Then
                Throw New ArgumentException("File appears to be a valid game configuration file, however, it contains an error. Asset name already exists on line " & lineNumber)
            End If

            details(1) = details(1).Trim()
            If details(1).Length < 1 Then
                Throw New ArgumentException("File appears to be a valid game configuration file, however, it contains an error. Missing asset value on line " & lineNumber)
            End If

            ' TryParse uses the current culture, so a $ value such as "1.5" parses only where '.'
            ' is the decimal separator; flags accept "true" or "false" in any letter case.
            Dim parsedAssetValue As T
            If GetType(T) Is GetType(Integer) Then
                Dim value As Integer
                If Integer.TryParse(details(1), value) Then
                    ' Boxing to Object lets the concrete value convert to the generic T, which the
                    ' compiler does not allow directly.
                    parsedAssetValue = CType(DirectCast(value, Object), T)
                Else
                    Throw New ArgumentException("File appears to be a valid game configuration file, however, it contains an error. Invalid integer asset value on line " & lineNumber)
                End If
            ElseIf GetType(T) Is GetType(Single) Then
                Dim value As Single
                If Single.TryParse(details(1), value) Then
                    parsedAssetValue = CType(DirectCast(value, Object), T)
                Else
                    Throw New ArgumentException("File appears to be a valid game configuration file, however, it contains an error. Invalid single asset value on line " & lineNumber)
                End If
            ElseIf GetType(T) Is GetType(Boolean) Then
                Dim value As Boolean
                If Boolean.TryParse(details(1), value) Then
                    parsedAssetValue = CType(DirectCast(value, Object), T)
                Else
                    Throw New ArgumentException("File appears to be a valid game configuration file, however, it contains an error. Invalid flag asset value on line " & lineNumber)
                End If
            ElseIf GetType(T) Is GetType(String) Then
                parsedAssetValue = CType(DirectCast(details(1), Object), T)
            Else
                ' Reached only when a caller passes a type other than the four that the tokens map
                ' to.
                Throw New ArgumentException("The type T was not recognized. Valid types are String, Integer, Single, and Boolean.")
            End If

            results.SetValue(Of T)(details(0), parsedAssetValue)

        Else
            Throw New ArgumentException("File appears to be a valid game configuration file, however, it contains an error. Missing operator token on line " & lineNumber)
        End If

    End Sub

#End Region

End Class
