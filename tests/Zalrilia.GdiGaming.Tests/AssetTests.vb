''' <summary>
''' Checks AssetManager against files written at test time. A .cfg file is read when
''' LoadInitialAssets runs with GameDataFile set to its name. Its lines fill string, integer, single
''' and flag assets by their one-character prefix, and a "!" line is skipped. Reading a name through
''' the wrong type's getter throws ArgumentException. Lines may end in CRLF or LF alone. An unknown
''' prefix or a name given twice makes the load fail. A .gdf file comes back as its lines, and an
''' unknown image throws. ModifyIntegerAsset adds to an existing value and refuses a missing name.
''' </summary>
Public Class AssetTests

    Private Shared Function LoadConfig(ByVal name As String, ByVal ParamArray lines() As String) As AssetManager
        TestAssets.WriteText(name & ".cfg", String.Join(vbCrLf, lines))
        Dim assets As New AssetManager With {.GameDataFile = name}
        assets.LoadInitialAssets()
        Return assets
    End Function

    <Fact>
    Public Sub ConfigFileFillsStringIntegerSingleAndFlagAssets()
        Dim assets As AssetManager = LoadConfig("zal_good", "!A comment", "@Title=Zalrilia", "#Lives=3", "$Speed=2.5", "%Sound=true")

        Assert.Equal("Zalrilia", assets.GetStringAsset("Title"))
        Assert.Equal(3, assets.GetIntegerAsset("Lives"))
        Assert.Equal(2.5F, assets.GetSingleAsset("Speed"))
        Assert.True(assets.GetFlagAsset("Sound"))
        Assert.Throws(Of ArgumentException)(Function() assets.GetIntegerAsset("Title"))

        Dim lineFeedOnly As AssetManager = LoadConfig("zal_lf", "#Lives=4" & vbLf & "@Title=Zalrilia")
        Assert.Equal(4, lineFeedOnly.GetIntegerAsset("Lives"))
    End Sub

    <Fact>
    Public Sub ConfigFileWithAnUnknownTokenOrARepeatedNameIsRefused()
        Assert.Throws(Of ArgumentException)(Function() LoadConfig("zal_token", "#Lives=3", "?Lives=4"))
        Assert.Throws(Of ArgumentException)(Function() LoadConfig("zal_repeat", "#Lives=3", "#Lives=4"))
    End Sub

    <Fact>
    Public Sub DefinitionFileIsReadAndAnUnknownImageIsRefused()
        TestAssets.WriteText("zal_map.gdf", "row one" & vbLf & "row two")
        Dim assets As New AssetManager

        Assert.Equal(New String() {"row one", "row two"}, assets.GetDefinitionFile("zal_map"))
        Assert.Throws(Of ArgumentException)(Function() assets.GetImageAsset("zal_missing"))
    End Sub

    <Fact>
    Public Sub ModifyIntegerAssetAddsTheAmountToAnExistingValue()
        Dim assets As New AssetManager
        assets.SetIntegerAsset("Gold", 10)

        assets.ModifyIntegerAsset("Gold", -3)

        Assert.Equal(7, assets.GetIntegerAsset("Gold"))
        Assert.Throws(Of ArgumentException)(Sub() assets.ModifyIntegerAsset("Silver", 1))
    End Sub
End Class
