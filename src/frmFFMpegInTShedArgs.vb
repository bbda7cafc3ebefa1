''' <summary>
''' A modal dialog that edits the audio settings held in one DataRow's "Audio" object (codec,
''' bitrate, sample rate, channels, stream map and a keep-extension flag) and tells the caller which
''' task to run next. OpenMe must store the row, the option set and the file extension before
''' showing the form, because Load reads them to fill the combo boxes and preselect the stored
''' values. The perform button validates the choices, copies them into the audio object, and also
''' copies them into GlobalAttributes when "all" is chosen. FormClosing blocks every close unless
''' AllowClose is set, which the option set decides and a valid save forces on.
''' </summary>
Public Class frmFFMpegInTShedArgs
    Private LocalRow As DataRow
    Private LocalTask As Integer
    Private LocalOptions As Integer
    Private LocalExt As String
    Private LocalAudio As AudioForFFMpeg
    ''' <summary>
    ''' False while Load fills the controls and True once they hold their initial values.
    ''' </summary>
    Private UserInitiated As Boolean
    ''' <summary>
    ''' Read by FormClosing: while False, every close is cancelled, including the title-bar button.
    ''' InitAllowClose sets it from LocalOptions, and a valid save sets it True.
    ''' </summary>
    Private AllowClose As Boolean

#Region "Form Events"
    ''' <summary>
    ''' Each Load step reads LocalAudio, so OpenMe must have set it. CheckMap runs last so that the
    ''' map box is enabled only for the extensions that use it.
    ''' </summary>
    Private Sub frmFFMpegInTShedArgs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UserInitiated = False

        InitAllowClose()

        LoadFile()
        LoadCodecs()
        LoadBitrate()
        LoadSampleRate()
        LoadChannels()
        LoadMappings()
        InitKeepExtension()
        LoadPerformTask()

        CheckMap()

        UserInitiated = True
    End Sub
#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Call this, not ShowDialog, so the row, audio settings, options and extension are set before
    ''' Load runs. The dialog is modal, so the write-back below runs only after it closes. Task
    ''' comes back as 1 single, 2 all, or 3 cancel, also when the window closed without a save.
    ''' </summary>
    Public Sub OpenMe(ByRef row As DataRow, ByRef Task As Integer, ByRef PerformOptions As Integer, ByVal ext As String)
        LocalRow = row
        LocalTask = Task
        LocalOptions = PerformOptions
        ' CType throws InvalidCastException if the "Audio" cell does not hold an AudioForFFMpeg.
        LocalAudio = CType(row.Item("Audio"), AudioForFFMpeg)
        LocalExt = ext
        ShowDialog()
        ' The row and the audio object are written back whether the user saved or not. Without a
        ' save, LocalAudio still holds the values it came in with.
        row = LocalRow
        row.Item("Audio") = LocalAudio
        ' Only a save sets DialogResult to OK. Closing without one, by "cancel" or the title bar,
        ' gives 3.
        Task = If(DialogResult = Windows.Forms.DialogResult.OK, ConvertTaskToInteger(), 3)
        LocalRow = Nothing
        LocalAudio = Nothing
    End Sub
#End Region

#Region "Load Form Options and Default Data"
    Private Sub LoadFile()
        lblCurrFile.Text = CStr(LocalRow.Item("FileNameOnly"))
    End Sub

    Private Sub LoadCodecs()
        Dim i, j As Integer
        ' If the stored codec matches neither entry, j stays 0 and "ac3" is preselected.
        Dim Codecs As String() = {"ac3", "mp2"}
        j = 0
        cbAudioCodecs.Items.Clear()
        For i = 0 To Codecs.Length - 1
            cbAudioCodecs.Items.Add(Codecs(i))
            If LocalAudio.AudioCodec = Codecs(i) Then
                j = i
            End If
        Next
        cbAudioCodecs.SelectedIndex = j
    End Sub

    Private Sub LoadBitrate()
        Dim i, j As Integer
        Dim Bitrates As String() = {"32K", "40K", "48K", "56K", "64K", "80K", "96K", "112K", "128K", "160K", _
                                    "192K", "224K", "256K", "320K"}
        ' The default index 8 is "128K". A stored value such as "100K" matches nothing, so the box
        ' shows 128K, and that is what a save writes back.
        j = 8
        cbAudioBitrate.Items.Clear()
        For i = 0 To Bitrates.Length - 1
            cbAudioBitrate.Items.Add(Bitrates(i))
            If LocalAudio.AudioBitrate = Bitrates(i) Then
                j = i
            End If
        Next
        cbAudioBitrate.SelectedIndex = j
    End Sub

    Private Sub LoadSampleRate()
        Dim i, j As Integer
        Dim SF As String() = {"22050", "32000", "44100", "48000"}
        ' The default index 3 preselects "48000" when the stored frequency is not in the list.
        j = 3
        cbSampleRate.Items.Clear()
        For i = 0 To SF.Length - 1
            cbSampleRate.Items.Add(SF(i))
            If LocalAudio.AudioSamplingFreq = SF(i) Then
                j = i
            End If
        Next
        cbSampleRate.SelectedIndex = j
    End Sub

    Private Sub LoadChannels()
        Dim i, j As Integer
        Dim AC As String() = {"1", "2", "5"}
        ' The default index 1 preselects "2" when the stored channel count is not in the list.
        j = 1
        cbAudioChannels.Items.Clear()
        For i = 0 To AC.Length - 1
            cbAudioChannels.Items.Add(AC(i))
            If LocalAudio.AudioChannels = AC(i) Then
                j = i
            End If
        Next
        cbAudioChannels.SelectedIndex = j
    End Sub

    Private Sub LoadMappings()
        Dim i, j As Integer
        Dim AM As String() = {"0:1", "0:2", "0:3", "0:4", "0:5", "0:6"}
        ' Starting at -1 leaves nothing selected on a miss. For .mkv or .ogm, MapIsValid then
        ' rejects the save until the user picks a map.
        j = -1
        cbAudioMap.Items.Clear()
        For i = 0 To AM.Length - 1
            cbAudioMap.Items.Add(AM(i))
            If LocalAudio.DualAudioMap = AM(i) Then
                j = i
            End If
        Next
        cbAudioMap.SelectedIndex = j
    End Sub

    Private Sub InitKeepExtension()
        chkKeepExtension.Checked = LocalAudio.ExtensionInName
    End Sub

    Private Sub LoadPerformTask()
        Dim i As Integer
        Dim Data As String() = Nothing
        ' Option sets: 1 offers single or all, 2 offers single or cancel, and 3 offers single
        ' only.
        Select Case LocalOptions
            Case 1
                Data = {"single", "all"}
            Case 2
                Data = {"single", "cancel"}
            Case 3
                Data = {"single"}
        End Select
        For i = 0 To Data.Length - 1
            cbPerformTask.Items.Add(Data(i))
        Next
        ' No task is preselected, so the user has to choose one before PerformTaskIsValid passes.
        cbPerformTask.SelectedIndex = -1
    End Sub

    Private Sub CheckMap()
        Select Case LocalExt
            Case ".ogm", ".mkv"
                cbAudioMap.Enabled = True
            Case Else
                cbAudioMap.Enabled = False
        End Select
    End Sub
#End Region

#Region "Save Data"
    Private Sub btnPerformTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPerformTask.Click
        ' "cancel" exists only under option set 2, where AllowClose is True. Close therefore
        ' succeeds without setting DialogResult to OK, and OpenMe reports 3.
        If cbPerformTask.Text = "cancel" Then
            Cancel()
        Else
            SaveData()
        End If
    End Sub

    Private Sub SaveData()
        Dim msg As String = Nothing
        Try
            If IsValid(msg) Then
                SaveAudioData()
                ' This must come before Close, or FormClosing would cancel the close.
                AllowClose = True
                DialogResult = Windows.Forms.DialogResult.OK
                Close()
            Else
                ShowUserMsg(msg)
                ' Restores the per-option close rule after a failed validation. Under option set
                ' 2, for example, the window stays closable.
                InitAllowClose()
            End If
        Catch ex As Exception
            ' Any exception while saving ends the whole application through CriticalErrorHandler.
            CriticalErrorHandler(ex.Message + " - SaveData")
        End Try
    End Sub

#Region "Verify Ranges"
    Private Function IsValid(ByRef msg As String) As Boolean
        ' The task is checked before the map, so only the first failure sets msg and takes the
        ' focus.
        If Not PerformTaskIsValid(msg) Then Return False
        If Not MapIsValid(msg) Then Return False
        Return True
    End Function

    Private Function PerformTaskIsValid(ByRef msg As String) As Boolean
        If cbPerformTask.SelectedIndex = -1 Then
            msg = "You must choose a task to perform"
            cbPerformTask.Focus()
            Return False
        Else
            Return True
        End If
    End Function

    Private Function MapIsValid(ByRef msg As String) As Boolean
        Select Case LocalExt
            Case ".mkv", ".ogm"
                If cbAudioMap.SelectedIndex = -1 Then
                    msg = "You must choose an audio map"
                    cbAudioMap.Focus()
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return True
        End Select
    End Function
#End Region

#Region "Save Data"
    ''' <summary>
    ''' SaveExtension runs before InitGlobalArgs so that the copied Extension is the current one.
    ''' </summary>
    Private Sub SaveAudioData()
        SaveAudioCodec()
        SaveAudioBitrate()
        SaveAudioSamplingRate()
        SaveChannels()
        SaveMap()
        SaveKeepExtension()
        SaveExtension()
        InitGlobalArgs()
    End Sub

    Private Sub SaveAudioCodec()
        LocalAudio.AudioCodec = cbAudioCodecs.Text
    End Sub

    Private Sub SaveAudioBitrate()
        LocalAudio.AudioBitrate = cbAudioBitrate.Text
    End Sub

    Private Sub SaveAudioSamplingRate()
        LocalAudio.AudioSamplingFreq = cbSampleRate.Text
    End Sub

    Private Sub SaveChannels()
        LocalAudio.AudioChannels = cbAudioChannels.Text
    End Sub

    Private Sub SaveMap()
        Select Case LocalExt
            Case ".ogm", ".mkv"
                ' For other extensions DualAudioMap keeps whatever value it had on entry.
                LocalAudio.DualAudioMap = cbAudioMap.Text
        End Select
    End Sub

    Private Sub SaveKeepExtension()
        LocalAudio.ExtensionInName = chkKeepExtension.Checked
    End Sub

    Private Sub SaveExtension()
        LocalAudio.Extension = LocalExt
    End Sub

    Private Sub InitGlobalArgs()
        Dim task As Integer
        task = ConvertTaskToInteger()
        ' Task 2 is "all". Only then are this row's settings copied into the GlobalAttributes
        ' GblApp5 fields.
        If task = 2 Then
            GlobalAttributes.GblApp5AudioSamplingFreq = LocalAudio.AudioSamplingFreq
            GlobalAttributes.GblApp5AudioBitrate = LocalAudio.AudioBitrate
            GlobalAttributes.GblApp5AudioChannels = LocalAudio.AudioChannels
            GlobalAttributes.GblApp5AudioCodec = LocalAudio.AudioCodec
            GlobalAttributes.GblApp5DualAudioMap = LocalAudio.DualAudioMap
            GlobalAttributes.GblApp5Extension = LocalAudio.Extension
            GlobalAttributes.GblApp5ExtensionInName = LocalAudio.ExtensionInName
        End If

    End Sub
#End Region
#End Region

#Region "Verify Close"
    Private Sub frmFFMpegInTShedArgs_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cancelling here leaves the dialog open, and ShowDialog in OpenMe keeps waiting.
        If Not AllowClose Then e.Cancel = True
    End Sub

    Private Sub InitAllowClose()
        ' For any other LocalOptions value, AllowClose keeps its current value.
        Select Case LocalOptions
            Case 1
                AllowClose = False
            Case 2
                AllowClose = True
            Case 3
                AllowClose = False
        End Select
    End Sub

    Private Sub Cancel()
        Close()
    End Sub

    ''' <summary>
    ''' Maps the chosen task text to 1, 2 or 3. Any other text, such as an empty selection, gives 0.
    ''' </summary>
    Private Function ConvertTaskToInteger() As Integer
        Select Case cbPerformTask.Text
            Case "single"
                Return 1
            Case "all"
                Return 2
            Case "cancel"
                Return 3
        End Select
        Return 0
    End Function
#End Region

#Region "Common Error Handlers"
    Private Sub CriticalErrorHandler(ByVal msg As String)
        ' After the message box, End stops the process at once, so no later code in the caller
        ' runs.
        MsgBox(msg, MsgBoxStyle.Critical, Text)
        End
    End Sub

    Private Sub ShowUserMsg(ByVal msg As String)
        MsgBox(msg, MsgBoxStyle.Information, Text)
    End Sub
#End Region

End Class
