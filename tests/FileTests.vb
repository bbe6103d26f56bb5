''' <summary>New configuration, save and open, language menus: through FrmMain and Common as the menus run them.</summary>
Public Class FileTests
    Private Shared Sub NewConfig()
        MainForm().NewContr(Enum_ContrName.HAT9420LT, "HAT9420LT", False)
    End Sub

    <Fact>
    Public Sub New_GivesFactoryDefaults_AndClearsFileDescriptionsPicture()
        OnUi(Sub()
                 Open("电力监控1")
                 IndataConfig(37) = 999 : IndataConfig(206) = 999
                 ' The description, picture list, picture flag and file name box are all changed
                 ' first, so each assertion below shows that New clears that piece.
                 Config_string.控制器描述1 = "x" : PicDefine.ListPicDataStr.Add(1) : isLoadPicture = True
                 MainForm().ToolStripTextBox4.Text = "a.hgm"
                 NewConfig()
                 Assert.Equal(InitConfig, IndataConfig)
                 Assert.Equal(1234US, IndataConfig(206))
                 ' Joining the two strings checks both at once: the result is empty only when the
                 ' description and the file name box are both empty.
                 Assert.Equal("", Config_string.控制器描述1 & MainForm().ToolStripTextBox4.Text)
                 Assert.Empty(PicDefine.ListPicDataStr)
                 Assert.False(isLoadPicture)
             End Sub)
    End Sub

    <Fact>
    Public Sub New_DiscardsTheOpenPagesEdits()
        OnUi(Sub()
                 NewConfig()
                 Dim p As Frm_StartStop = Open("定时开停机设置")
                 ' Changing the combo touches only the open page. The check that word 96 still
                 ' equals its default after the second New means the page's pending edit must be
                 ' dropped, not written back into IndataConfig.
                 p.ComboBox3.SelectedIndex = 9
                 NewConfig()
                 Assert.Equal(InitConfig(96), IndataConfig(96))
             End Sub)
    End Sub

    <Fact>
    Public Sub SaveThenOpen_GivesSectionsDescriptionsAndPictureBack()
        OnUi(Sub()
                 NewConfig()
                 ' Every word gets a distinct value i * 7 + 1 (1, 8, 15, ...), never zero, so a
                 ' section saved or loaded at the wrong offset fails the comparison.
                 For i As Integer = 0 To PY_Total - 1 : IndataConfig(i) = i * 7 + 1 : Next
                 Config_string.控制器描述1 = "电AB" : Config_string.控制器描述2 = "x y" : Config_string.控制器描述3 = ""
                 PicDefine.ListPicDataStr.Clear()
                 ' The 1056 picture bytes follow the pattern i * 37 mod 256. The check on
                 ' PicData(1, 5) below reads them as rows of 132 bytes, so row 1, column 5 is list
                 ' item 137, and 137 * 37 mod 256 = 205.
                 For i As Integer = 0 To 1055 : PicDefine.ListPicDataStr.Add(CUInt(i * 37 Mod 256)) : Next
                 Dim name As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".hgm")
                 ' A name that does not end in .hgm is expected to be refused before the real
                 ' save.
                 Assert.False(SaveFile(Path.ChangeExtension(name, ".txt")))
                 Assert.True(SaveFile(name))
                 ' Copies are taken before NewConfig resets the configuration and the picture, so
                 ' the reloaded data is compared with what was saved.
                 Dim saved() As UShort = IndataConfig.ToArray(), pic() As UInteger = PicDefine.ListPicDataStr.ToArray()
                 NewConfig()
                 Dim loaded As Boolean = LoadConfigs(name)
                 File.Delete(name)
                 Assert.True(loaded)
                 Assert.Equal(saved, IndataConfig)
                 Assert.Equal({"电AB", "x y", ""}, {Config_string.控制器描述1, Config_string.控制器描述2, Config_string.控制器描述3})
                 Assert.Equal(pic, PicDefine.ListPicDataStr.ToArray())
                 Assert.Equal(CByte(pic(132 + 5)), PicDefine.PicData(1, 5))
                 Assert.True(isLoadPicture)
                 '读回的描述字为 0: 描述为空, 照样保存并打开
                 For i As Integer = 229 To 258 : IndataConfig(i) = 0 : Next
                 ZK.StrWord = "电" : Config_string_Conversion_B()
                 Assert.True(SaveFile(name))
                 Assert.True(LoadConfigs(name))
                 File.Delete(name)
                 Assert.Equal({"", "", ""}, {Config_string.控制器描述1, Config_string.控制器描述2, Config_string.控制器描述3})
             End Sub)
    End Sub

    <Fact>
    Public Sub LanguageMenus_RelabelMenusAndTree_KeysStay()
        OnUi(Sub()
                 Dim f As FrmMain = MainForm()
                 NewConfig()
                 f.英文EnglishToolStripMenuItem.PerformClick()
                 Assert.Equal("&File", f.FileMenu.Text)
                 ' Nodes are looked up by their key, which stays the Chinese name in both
                 ' languages; only the shown Text follows the chosen language.
                 Assert.Equal("Switch", f.TreeView1.Nodes.Find("开关", True)(0).Text)
                 f.简体中文CHSToolStripMenuItem.PerformClick()
                 Assert.Equal("文件(&F)", f.FileMenu.Text)
                 Assert.Equal("开关", f.TreeView1.Nodes.Find("开关", True)(0).Text)
             End Sub)
    End Sub
End Class
