Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml

''' <summary>
''' The program's start, the Settings store and the Quenc template, each through TShedXML and
''' TShedConfig.xml beside the exe.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' Changes the main window's FormText in the config, then lets the application create its main
    ''' form and reads that form from the non-public MainForm property.
    ''' </summary>
    <Fact>
    Public Sub StartOpensTheMainWindowTitledFromTheConfig()
        Using New ConfigBackup()
            Dim xml As New XmlDocument
            xml.Load(ConfigBackup.ConfigFile)
            xml.SelectSingleNode("/TShed/Forms-Config/FrmMain/FormText").InnerText = "TShed under test"
            xml.Save(ConfigBackup.ConfigFile)

            Dim app As New My.MyApplication
            CallPrivate(app, "OnCreateMainForm")
            Dim main As Form = CType(GetType(Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase).GetProperty("MainForm", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(app), Form)

            Assert.IsType(Of frmMain)(main)
            ' Show raises Load before the title is compared.
            main.Show()
            Assert.Equal("TShed under test", main.Text)
            main.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub SettingsSavesAToolPathAndReadsItBack()
        Using New ConfigBackup()
            SetXMLTShedConfig("FFMpeg", "/opt/tools/ffmpeg.exe")

            Assert.Equal("/opt/tools/ffmpeg.exe", GetXMLTShedConfig("FFMpeg", ""))
            ' The value is stored as the text of the element named by the key in TShedConfig.xml.
            Assert.Contains("<FFMpeg>/opt/tools/ffmpeg.exe</FFMpeg>", File.ReadAllText(ConfigBackup.ConfigFile))
        End Using
    End Sub

    <Fact>
    Public Sub ANameNotInTheConfigGivesTheDefaultAndCanNotBeSet()
        Using New ConfigBackup()
            ' Each getter gives back the caller's default for a name the config lacks.
            Assert.Equal("default", GetXMLFormText("FrmNoSuchForm", "default"))
            Assert.Equal("default", GetXMLTShedConfig("NoSuchTool", "default"))
            Assert.Equal("2", GetXMLFrmQuencInTShedConfig("NoSuchKey", "2"))
            Assert.Equal("none", GetXMLFrmQuencInTShedArgs("NoSuchArg", "none"))
            ' An Integer default comes back as its text, and a Boolean default as a Boolean.
            Assert.Equal("7", GetXMLFrmQuencInTShedArgs("NoSuchArg", 7))
            Assert.True(GetXMLFrmQuencInTShedArgs("NoSuchArg", True))
            ' An empty number or switch gives its default too, while empty text stays empty.
            SetXMLFrmQuencInTShedArgs("VBR", "")
            SetXMLFrmQuencInTShedArgs("GOP", "")
            Assert.True(GetXMLFrmQuencInTShedArgs("VBR", True))
            Assert.Equal("12", GetXMLFrmQuencInTShedArgs("GOP", 12))
            ' With a String default, the empty value comes back as it is.
            Assert.Equal("", GetXMLFrmQuencInTShedArgs("GOP", "12"))

            ' Setting a name the config lacks throws a plain Exception whose message ends with the
            ' setter's name.
            Dim ex As Exception = Assert.Throws(Of Exception)(Sub() SetXMLTShedConfig("NoSuchTool", "x"))
            Assert.EndsWith(" - SetXMLTShedConfigValue", ex.Message)
        End Using
    End Sub

    <Fact>
    Public Sub TheQuencTemplateIsReadIntoTheGlobals()
        ' Nothing is written here, so no backup is needed; the values are those of the config
        ' beside the test run.
        GetGlobalQuencArgsFromXML()

        Assert.Equal("MPEG-2", GblApp1VideoCodec)
        Assert.Equal("3000", GblApp1VideoBitrate)
        Assert.Equal("4:3", GblApp1Aspect)
        Assert.Equal("12", GblApp1GOP)
        Assert.True(GblApp1Scene)
        Assert.False(GblApp1Trellis)
        Assert.Equal("normal", GblApp1Priority)
    End Sub

    <Fact>
    Public Sub PreviousQuencSettingsAreWrittenUnderTheKeysTheyAreReadFrom()
        Using New ConfigBackup()
            Dim dt As New DataTable
            dt.Columns.Add("AVS", GetType(AVSForQuenc))
            Dim row As DataRow = dt.NewRow
            ' The row is never added to dt; NewRow gives it the AVS column it needs.
            row("AVS") = New AVSForQuenc With {.AspectRatio = "16:9", .SceneDetect = False, .GOPSize = "15", .HQ = False, .MaxBFrames = "0"}

            SetQuencArgsInXML(row)
            GetGlobalQuencArgsFromXML()

            ' Each value read back matches the one written, which shows that writing and reading
            ' use the same keys.
            Assert.Equal("16:9", GblApp1Aspect)
            Assert.False(GblApp1Scene)
            Assert.Equal("15", GblApp1GOP)
            Assert.False(GblApp1HQ)
            Assert.Equal("0", GblApp1MaxBFrames)
        End Using
    End Sub

End Class
