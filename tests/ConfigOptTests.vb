' ConfigOpt holds one shared table, so no two tests may run at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets a fresh instance and therefore its own random folder, which keeps the files of
''' different tests apart.
''' </summary>
Public Class ConfigOptTests

    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    <Fact>
    Public Sub StoredOptionComesBackAfterInitialize()
        Dim file As String = Path.Combine(Folder, "Color-Clicker.xml")
        ConfigOpt.Initialize(file)
        ConfigOpt.Store()
        ConfigOpt.Initialize(file)
        Assert.Equal("", ConfigOpt.GetOption("CheckDelay_textbox"))

        ConfigOpt.SetOption("CheckDelay_textbox", "250")
        ConfigOpt.Store()
        ConfigOpt.Initialize(file)

        Assert.Equal("250", ConfigOpt.GetOption("CheckDelay_textbox"))
    End Sub

    <Fact>
    Public Sub LookupsFollowTheStoreRules()
        Dim first As String = Path.Combine(Folder, "first.xml")
        Dim second As String = Path.Combine(Folder, "second.xml")
        ConfigOpt.Initialize(first)

        ' Setting the same name twice overwrites the one row, so the later "True" is read as -1.
        ConfigOpt.SetOption("AutoLoad", "False")
        ConfigOpt.SetOption("AutoLoad", "True")
        Assert.Equal(-1, ConfigOpt.GetOptionBoolean("AutoLoad"))
        Assert.Equal(0, ConfigOpt.GetOptionBoolean("AutoArm"))

        ConfigOpt.SetOption("DetectDelay_textbox", "soon")
        Assert.Equal(0, ConfigOpt.GetOptionInt("DetectDelay_textbox"))

        ' Store(second) changes the default path, so the next Store() writes second and first
        ' never appears.
        ConfigOpt.Store(second)
        ConfigOpt.SetOption("CheckDelay_textbox", "40")
        ConfigOpt.Store()
        ConfigOpt.Initialize(second)
        Assert.False(File.Exists(first))
        Assert.Equal("40", ConfigOpt.GetOption("CheckDelay_textbox"))
    End Sub

End Class
