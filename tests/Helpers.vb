Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

' The tests share TShedConfig.xml and the log files beside the exe, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Keeps TShedConfig.xml as it was and puts it back when disposed.
''' </summary>
Friend Class ConfigBackup
    Implements IDisposable

    Public Shared ReadOnly ConfigFile As String = Path.Combine(Application.StartupPath, "TShedConfig.xml")
    Private ReadOnly Saved As String = File.ReadAllText(ConfigFile)

    Public Sub Dispose() Implements IDisposable.Dispose
        File.WriteAllText(ConfigFile, Saved)
    End Sub
End Class

''' <summary>
''' A new empty folder, removed when disposed.
''' </summary>
Friend Class WorkFolder
    Implements IDisposable

    Public ReadOnly Dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "TShedTests", Guid.NewGuid.ToString("N"))).FullName

    Public Function Item(ByVal Name As String) As String
        Return Path.Combine(Dir, Name)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Dir, True)
    End Sub
End Class

Friend Module Helpers

    ''' <summary>
    ''' The path of a stand-in in the repository's stubs folder.
    ''' </summary>
    Public Function Stub(ByVal Name As String) As String
        Dim d As New DirectoryInfo(Application.StartupPath)
        Do Until Directory.Exists(Path.Combine(d.FullName, "stubs"))
            d = d.Parent
        Loop
        Return Path.Combine(d.FullName, "stubs", Name)
    End Function

    Public Function LogLines(ByVal LogName As String) As String()
        Return File.ReadAllLines(Path.Combine(Application.StartupPath, LogName))
    End Function

    ''' <summary>
    ''' Starts a Process*Batch and waits until its ProcessFilesComplete event comes.
    ''' </summary>
    Public Sub RunBatch(ByVal Batch As Object)
        Dim done As New ManualResetEvent(False)
        Batch.GetType.GetEvent("ProcessFilesComplete").AddEventHandler(Batch, New EventHandler(Sub(s, e) done.Set()))
        Batch.ProcessFiles()
        Assert.True(done.WaitOne(TimeSpan.FromMinutes(2)), "the batch did not finish")
    End Sub

    ''' <summary>
    ''' Calls a private method of one of the program's classes.
    ''' </summary>
    Public Function CallPrivate(ByVal Target As Object, ByVal Name As String, ByVal ParamArray Args As Object()) As Object
        Return Target.GetType.GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, Array.ConvertAll(Args, Function(a) a.GetType), Nothing).Invoke(Target, Args)
    End Function

    Public Function GetPrivate(ByVal Target As Object, ByVal Name As String) As Object
        Return Target.GetType.GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Target)
    End Function

    ''' <summary>
    ''' Runs a program here (ffmpeg, ffprobe) and returns what it printed.
    ''' </summary>
    Public Function Run(ByVal Program As String, ByVal Arguments As String) As String
        Dim p As New Process
        p.StartInfo = New ProcessStartInfo(Program, Arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        p.Start()
        Dim output As String = p.StandardOutput.ReadToEnd
        p.WaitForExit()
        Assert.Equal(0, p.ExitCode)
        Return output.Trim
    End Function

    Public Function FrameRate(ByVal Video As String) As String
        Return Run("ffprobe", "-v error -select_streams v:0 -show_entries stream=r_frame_rate -of csv=p=0 """ & Video & """").TrimEnd(","c)
    End Function

End Module
