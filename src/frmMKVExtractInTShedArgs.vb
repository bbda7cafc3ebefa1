''' <summary>
''' Modal dialog where the user picks which video, audio and subtitle tracks of one file to extract,
''' with an output extension and track ID for each, and the task to perform. OpenMe puts the row's
''' "MKV" object into LocalMKV and shows the form. Load fills the checkboxes and combo boxes from
''' that object, then clears and disables the combos of unticked items. The perform button either
''' closes the form ("cancel") or runs SaveData, which validates, copies the control values into
''' LocalMKV, copies them into GlobalAttributes when "all" was chosen, and closes with OK. OpenMe
''' then writes LocalMKV back into the row, and LocalOptions decides both the task list and whether
''' the form may close without a save.
''' </summary>
Public Class frmMKVExtractInTShedArgs
    Private LocalRow As DataRow
    Private LocalTask As Integer  ' 1 = single, 2 = all
    ''' <summary>
    ''' Set from OpenMe's Options argument. It picks the task list in LoadPerformTask (1 gives
    ''' single/all, 2 gives single/cancel, 3 gives single only) and the close rule in
    ''' InitAllowClose.
    ''' </summary>
    Private LocalOptions As Integer
    Private LocalMKV As MKVForMKVExtract
    ''' <summary>
    ''' False while Load sets the controls, so the CheckedChanged handlers do nothing while
    ''' LoadCheckBoxes ticks boxes. It becomes True once the form is ready for user clicks.
    ''' </summary>
    Private UserInitiated As Boolean
    ''' <summary>
    ''' Read by FormClosing: while this is False every close is cancelled, so with options 1 and 3
    ''' only a valid save can close the form.
    ''' </summary>
    Private AllowClose As Boolean

#Region "Form Subs"

    Private Sub frmMKVExtractInTShedArgs_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        UserInitiated = False
        InitAllowClose()
        LoadFile()
        LoadInitialTrackSettings()
        ' The Check routines run only after every combo has been filled. If they ran during
        ' LoadCheckBoxes, the later combo loads would re-select stored extensions and IDs for
        ' unticked items.
        CheckVideo()
        CheckAudio1()
        CheckAudio2()
        CheckSub1()
        CheckSub2()
        CheckSub3()
        UserInitiated = True
    End Sub

    ''' <summary>
    ''' Shows the dialog modally and writes the choices back into row("MKV"). Task comes back as 1
    ''' for single, 2 for all, or 3 for cancel, also when the form closed without a save. Options
    ''' must be 1, 2 or 3, because LoadPerformTask and InitAllowClose only handle those values.
    ''' </summary>
    Public Overloads Sub OpenMe(ByRef row As DataRow, ByRef Task As Integer, _
    ByVal Options As Integer)
        ' First init our local variables
        LocalRow = row
        ' LocalOptions and LocalMKV must be set before ShowDialog, because the Load handler reads
        ' both.
        LocalMKV = row("MKV")
        LocalOptions = Options
        ' then show the form
        Me.ShowDialog()

        ' now on return, send back row containing video data and task
        row = LocalRow
        ' A form closed from ShowDialog is hidden, not disposed, so cbPerformTask still holds the
        ' user's choice at this point. Only a save sets DialogResult to OK. Closing without one, by
        ' "cancel" or the title bar, gives 3.
        Task = If(Me.DialogResult = Windows.Forms.DialogResult.OK, ConvertTaskToInteger(), 3)
        ' When no save happened, SaveMKVData never ran, so the values written back are the ones
        ' read at entry.
        row("MKV") = LocalMKV

        '  now clean up locals
        LocalMKV = Nothing
        LocalRow = Nothing
    End Sub

#End Region

#Region "Global Subs"

    Private Sub LoadFile()
        lblCurrFile.text = LocalRow("FileNameOnly")
    End Sub

    ''' <summary>
    ''' Each loader rebuilds its list and selects the entry equal to the stored value; if no entry
    ''' matches, the index stays at -1 and the box shows no choice.
    ''' </summary>
    Private Sub LoadInitialTrackSettings()
        LoadCheckBoxes()
        LoadVideoCombobox()
        LoadAudioComboBoxes()
        LoadSubComboboxes()
        LoadTrackComboboxes()
        LoadPerformTask()
    End Sub

#End Region

#Region "Load Initial Track Settings"

    Private Sub LoadCheckBoxes()
        chkVideoExtract.checked = LocalMKV.ExtractVideo
        chkAudio1Extract.checked = LocalMKV.ExtractAudio1
        chkAudio2Extract.checked = LocalMKV.ExtractAudio2
        chkSub1Extract.checked = LocalMKV.ExtractSub1
        chkSub2Extract.checked = LocalMKV.ExtractSub2
        chkSub3Extract.checked = LocalMKV.ExtractSub3
    End Sub

    ''' <summary>
    ''' Selects by exact string match against the four extensions. For example, ".mp4" selects index
    ''' 2, while "" or any unlisted value leaves the box unselected.
    ''' </summary>
    Private Sub LoadVideoCombobox()
        Dim i As Int32
        Dim items() As String = { _
        ".avi", ".mpg", ".mp4", ".h264"}
        Dim indexselected As Int32 = -1

        cbvideoExt.items.clear()
        for i = 0 to items.length - 1
            cbvideoext.items.add(items(i))
            if localMKV.videoExt = items(i) then
                indexselected = i
            end if
        Next
        cbvideoExt.selectedindex = indexselected
    End Sub

    Private Sub LoadAudioComboBoxes()
        LoadSingleAudioComboBox(cbAudio1Ext, LocalMKV.Audio1Ext)
        LoadSingleAudioComboBox(cbAudio2Ext, LocalMKV.Audio2Ext)
    End Sub

    ''' <summary>
    ''' Shared by both audio slots. A stored value outside the five extensions leaves the box
    ''' unselected, which the audio validators reject if that slot is ticked.
    ''' </summary>
    Private Sub LoadSingleAudioComboBox(ByRef Combobox As ComboBox, ByVal Value As String)
        Dim i As Int32
        Dim items() As String = {".mp3", ".ogg", ".wav", ".aac", ".ac3"}
        Dim indexselected As Int32 = -1

        Combobox.items.clear()
        for i = 0 to items.length - 1
            Combobox.items.add(items(i))
            if value = items(i) then
                indexselected = i
            end if
        Next
        Combobox.selectedindex = indexselected
    End Sub

    Private Sub LoadSubComboboxes()
        LoadSingleSubComboBox(cbSub1Ext, LocalMKV.Sub1Ext)
        LoadSingleSubComboBox(cbSub2Ext, LocalMKV.Sub2Ext)
        LoadSingleSubComboBox(cbSub3Ext, LocalMKV.Sub3Ext)
    End Sub

    ''' <summary>
    ''' Same matching as the audio loader, used for all three subtitle slots.
    ''' </summary>
    Private Sub LoadSingleSubComboBox(ByRef Combobox As ComboBox, ByVal Value As String)
        Dim i As Int32
        Dim items() As String = {".srt", ".ass", ".ssa", ".idx", ".sub"}
        Dim indexselected As Int32 = -1

        Combobox.items.clear()
        for i = 0 to items.length - 1
            Combobox.items.add(items(i))
            if value = items(i) then
                indexselected = i
            end if
        Next
        Combobox.selectedindex = indexselected
    End Sub

    Private Sub LoadTrackComboboxes()
        LoadSingleTrackComboBox(cbVideoTrackID, LocalMKV.VideoTrackID)
        LoadSingleTrackComboBox(cbAudio1TrackID, LocalMKV.Audio1TrackID)
        LoadSingleTrackComboBox(cbAudio2TrackID, LocalMKV.Audio2TrackID)
        LoadSingleTrackComboBox(cbSub1TrackID, LocalMKV.Sub1TrackID)
        LoadSingleTrackComboBox(cbSub2TrackID, LocalMKV.Sub2TrackID)
        LoadSingleTrackComboBox(cbSub3TrackID, LocalMKV.Sub3TrackID)
    End Sub


    ''' <summary>
    ''' Track IDs are offered as the strings "1" to "6". A stored ID of "2" selects index 1, and "7"
    ''' or "" selects nothing. IsTrackIDDupes compares these indexes, not the texts.
    ''' </summary>
    Private Sub LoadSingleTrackComboBox(ByRef Combobox As ComboBox, ByVal Value As String)
        Dim i As Int32
        Dim items() As String = {"1", "2", "3", "4", "5", "6"}
        Dim indexselected As Int32 = -1

        Combobox.items.clear()
        for i = 0 to items.length - 1
            Combobox.items.add(items(i))
            if value = items(i) then
                indexselected = i
            end if
        Next
        Combobox.selectedindex = indexselected
    End Sub

    ''' <summary>
    ''' Builds the task choices from LocalOptions. Only "cancel" and "all" change behaviour later,
    ''' in btnPerformTask_Click and InitGlobalArgs.
    ''' </summary>
    Private Sub LoadPerformTask()
        Dim i As Int32
        Dim items() As String

        Select case LocalOptions
            Case 1
                items = {"single", "all"}
            Case 2
                items = {"single", "cancel"}
            Case 3
                items = {"single"}
        End Select

        for i = 0 to items.length - 1
            cbPerformTask.items.add(items(i))
        Next
        ' No default task is chosen, so the user must pick one; PerformTaskIsValid rejects index
        ' -1.
        cbPerformTask.selectedindex = -1
    End Sub

#End Region

#Region "Control Subs"

    ''' <summary>
    ''' Each of the six handlers reruns its Check routine only for user clicks. Ticking enables the
    ''' extension and track combos, and unticking clears and disables them.
    ''' </summary>
    Private Sub chkVideoExtract_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVideoExtract.CheckedChanged
        If UserInitiated = True Then
            CheckVideo()
        End If
    End Sub

    Private Sub chkAudio1Extract_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAudio1Extract.CheckedChanged
        If UserInitiated = True Then
            CheckAudio1()
        End If
    End Sub

    Private Sub chkAudio2Extract_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAudio2Extract.CheckedChanged
        If UserInitiated = True Then
            CheckAudio2()
        End If
    End Sub

    Private Sub chkSub1Extract_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSub1Extract.CheckedChanged
        If UserInitiated = True Then
            CheckSub1()
        End If
    End Sub

    Private Sub chkSub2Extract_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSub2Extract.CheckedChanged
        If UserInitiated = True Then
            CheckSub2()
        End If
    End Sub

    Private Sub chkSub3Extract_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSub3Extract.CheckedChanged
        If UserInitiated = True Then
            CheckSub3()
        End If
    End Sub


    ''' <summary>
    ''' Blocks every close while AllowClose is False, including the title bar and SaveData's own
    ''' Close call.
    ''' </summary>
    Private Sub frmMKVExtractInTShedArgs_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If AllowClose = False Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The "cancel" entry exists only with options 2, where InitAllowClose has set AllowClose True.
    ''' Cancel's Close therefore goes through, and OpenMe returns task 3.
    ''' </summary>
    Private Sub btnPerformTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPerformTask.Click
        If cbPerformTask.text = "cancel" Then
            Cancel()
        Else
            SaveData()
        End If
    End Sub

#End Region

#Region "Save & Validate MKV Data Subs"

    ''' <summary>
    ''' Closes with DialogResult OK only after validation passes and LocalMKV has been updated. On a
    ''' failed check it shows the message and keeps the form open for correction.
    ''' </summary>
    Private Sub SaveData()
        Dim Msg As String

        Try
            If IsValid(msg) Then
                SaveMKVData()
                ' Must come before Close, since FormClosing cancels the close while AllowClose is
                ' False.
                AllowClose = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                ShowUserMsg(msg)
                ' Restores the per-option close rule so the form stays open under the same
                ' conditions as before.
                InitAllowClose()
            End If
        Catch ex As Exception
            ' Any exception from saving, including those rethrown by SaveMKVData, ends the whole
            ' application through CriticalErrorHandler.
            CriticalErrorHandler(ex.Message & " - SaveData")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the checks in a fixed order and stops at the first failure, so msg carries a single
    ''' message. Most failing checks also move focus to the offending control.
    ''' </summary>
    Private Function IsValid(ByRef msg As String) As Boolean
        If PerformTaskIsValid(msg) = False Then Return False
        If IsOneItemChecked(msg) = False Then Return False
        If IsTrackIDDupes(msg) = False Then Return False
        If VideoIsValid(msg) = False Then Return False
        If Audio1IsValid(msg) = False Then Return False
        If Audio2IsValid(msg) = False Then Return False
        If Sub1IsValid(msg) = False Then Return False
        If Sub2IsValid(msg) = False Then Return False
        If Sub3IsValid(msg) = False Then Return False
        Return True
    End Function

    Private Function PerformTaskIsValid(ByRef msg As String) As Boolean
        If cbPerformTask.selectedIndex = -1 Then
            msg = "You must choose a task to perform"
            cbPerformTask.focus()
            Return False
        Else
            Return True
        End If
    End Function

    Private Function IsOneItemChecked(ByRef msg As String) As Boolean
        ' Fails only when all six extract boxes are unticked.
        If chkVideoExtract.Checked = True Or chkAudio1Extract.Checked = True Or _
        chkAudio2Extract.Checked = True Or chkSub1Extract.Checked = True Or _
        chkSub2Extract.Checked = True Or chkSub3Extract.Checked = True Then
            Return True
        Else
            msg = "You must choose at least one item to extract"
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True when no two selected track combos share an index and False on a duplicate.
    ''' Boxes at -1 are skipped, and unticking an item clears its track box, so unticked items never
    ''' clash. Example: video at index 0 and Sub1 at index 0 both mean track "1", so i=0 and j=3
    ''' match and the check fails.
    ''' </summary>
    Private Function IsTrackIDDupes(ByRef msg As String) As Boolean
        Dim MyList As New ArrayList
        Dim i As Integer
        Dim j As Integer

        MyList.Add(cbVideoTrackID.selectedIndex)
        MyList.Add(cbAudio1TrackID.selectedIndex)
        MyList.Add(cbAudio2TrackID.selectedIndex)
        MyList.Add(cbSub1TrackID.selectedIndex)
        MyList.Add(cbSub2TrackID.selectedIndex)
        MyList.Add(cbsub3TrackID.selectedIndex)
        For i = 0 to MyList.count - 1
            if MyList(i) <> -1 then
                For j = 0 to MyList.count - 1
                    If j <> i Then
                        if MyList(i) = MyList(j) then
                            msg = "Duplicate TrackIDs found.  Each item must have a unique TrackID"
                            return False
                        end if
                    end if
                NExt
            end if
        Next

        MyList = Nothing
        Return True

    End Function

    ''' <summary>
    ''' Only a ticked item needs both an extension and a track ID; an unticked item passes whatever
    ''' its combos hold. The extension is checked before the ID, so a missing extension is reported
    ''' first.
    ''' </summary>
    Private Function VideoIsValid(ByRef msg As String) As Boolean
        If chkVideoExtract.Checked = True Then
            If cbVideoExt.selectedIndex = -1 Then
                msg = "You must select a Video Extension"
                cbVideoExt.Focus()
                Return False
            End If
            If cbVideoTrackID.selectedIndex = -1 Then
                msg = "You must select a Video TrackID"
                cbVideoTrackID.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Same rule and order as VideoIsValid, applied to the first audio slot; the next four
    ''' validators repeat it for Audio 2 and Subs 1 to 3.
    ''' </summary>
    Private Function Audio1IsValid(ByRef msg As String) As Boolean
        If chkAudio1Extract.Checked = True Then
            If cbAudio1Ext.selectedIndex = -1 Then
                msg = "You must select a Audio Extension for Audio 1"
                cbAudio1Ext.Focus()
                Return False
            End If
            If cbAudio1TrackID.selectedIndex = -1 Then
                msg = "You must select a TrackID for Audio 1"
                cbAudio1TrackID.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    Private Function Audio2IsValid(ByRef msg As String) As Boolean
        If chkAudio2Extract.Checked = True Then
            If cbAudio2Ext.selectedIndex = -1 Then
                msg = "You must select a Audio Extension for Audio 2"
                cbAudio2Ext.Focus()
                Return False
            End If
            If cbAudio2TrackID.selectedIndex = -1 Then
                msg = "You must select a TrackID for Audio 2"
                cbAudio2TrackID.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    Private Function Sub1IsValid(ByRef msg As String) As Boolean
        If chkSub1Extract.Checked = True Then
            If cbSub1Ext.selectedIndex = -1 Then
                msg = "You must select a Sub Extension for Sub 1"
                cbSub1Ext.Focus()
                Return False
            End If
            If cbSub1TrackID.selectedIndex = -1 Then
                msg = "You must select a TrackID for Sub 1"
                cbSub1TrackID.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    Private Function Sub2IsValid(ByRef msg As String) As Boolean
        If chkSub2Extract.Checked = True Then
            If cbSub2Ext.selectedIndex = -1 Then
                msg = "You must select a Sub Extension for Sub 2"
                cbSub2Ext.Focus()
                Return False
            End If
            If cbSub2TrackID.selectedIndex = -1 Then
                msg = "You must select a TrackID for Sub 2"
                cbSub2TrackID.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    Private Function Sub3IsValid(ByRef msg As String) As Boolean
        If chkSub3Extract.Checked = True Then
            If cbSub3Ext.selectedIndex = -1 Then
                msg = "You must select a Sub Extension for Sub 3"
                cbSub3Ext.Focus()
                Return False
            End If
            If cbSub3TrackID.selectedIndex = -1 Then
                msg = "You must select a TrackID for Sub 3"
                cbSub3TrackID.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes every slot into LocalMKV before InitGlobalArgs reads them back. A failure is rethrown
    ''' with this routine's name appended and reaches SaveData's handler.
    ''' </summary>
    Private Sub SaveMKVData()
        Try
            SaveVideoData()
            SaveAudio1Data()
            SaveAudio2Data()
            SaveSub1Data()
            SaveSub2Data()
            SaveSub3Data()
            InitGlobalArgs()
        Catch ex As Exception
            Throw New Exception(ex.Message & " - SaveMKVData")
        End Try
    End Sub

    ''' <summary>
    ''' When ticked, copies the combo texts. When unticked, stores False and empty strings for both
    ''' the extension and the ID.
    ''' </summary>
    Private Sub SaveVideoData()
        If chkVideoExtract.Checked = True Then
            LocalMKV.ExtractVideo = True
            LocalMKV.VideoExt = cbVideoExt.text
            LocalMKV.VideoTrackID = cbVideoTrackID.text
        Else
            LocalMKV.ExtractVideo = False
            LocalMKV.VideoExt = ""
            LocalMKV.VideoTrackID = ""
        End If
    End Sub

    Private Sub SaveAudio1Data()
        If chkAudio1Extract.Checked = True Then
            LocalMKV.ExtractAudio1 = True
            LocalMKV.Audio1Ext = cbAudio1Ext.text
            LocalMKV.Audio1TrackID = cbAudio1TrackID.text
        Else
            LocalMKV.ExtractAudio1 = False
            LocalMKV.Audio1Ext = ""
            LocalMKV.Audio1TrackID = ""
        End If
    End Sub

    Private Sub SaveAudio2Data()
        If chkAudio2Extract.Checked = True Then
            LocalMKV.ExtractAudio2 = True
            LocalMKV.Audio2Ext = cbAudio2Ext.text
            LocalMKV.Audio2TrackID = cbAudio2TrackID.text
        Else
            LocalMKV.ExtractAudio2 = False
            LocalMKV.Audio2Ext = ""
            LocalMKV.Audio2TrackID = ""
        End If
    End Sub

    ''' <summary>
    ''' When unticked, the combo texts are stored as they stand; CheckSub1 has already set both
    ''' boxes to no selection by then. The Sub2 and Sub3 savers do the same.
    ''' </summary>
    Private Sub SaveSub1Data()
        If chkSub1Extract.Checked = True Then
            LocalMKV.ExtractSub1 = True
            LocalMKV.Sub1Ext = cbSub1Ext.text
            LocalMKV.Sub1TrackID = cbSub1TrackID.text
        Else
            LocalMKV.ExtractSub1 = False
            LocalMKV.Sub1Ext = cbSub1Ext.text
            LocalMKV.Sub1TrackID = cbSub1TrackID.text
        End If
    End Sub

    Private Sub SaveSub2Data()
        If chkSub2Extract.Checked = True Then
            LocalMKV.ExtractSub2 = True
            LocalMKV.Sub2Ext = cbSub2Ext.text
            LocalMKV.Sub2TrackID = cbSub2TrackID.text
        Else
            LocalMKV.ExtractSub2 = False
            LocalMKV.Sub2Ext = cbSub2Ext.text
            LocalMKV.Sub2TrackID = cbSub2TrackID.text
        End If
    End Sub

    Private Sub SaveSub3Data()
        If chkSub3Extract.Checked = True Then
            LocalMKV.ExtractSub3 = True
            LocalMKV.Sub3Ext = cbSub3Ext.text
            LocalMKV.Sub3TrackID = cbSub3TrackID.text
        Else
            LocalMKV.ExtractSub3 = False
            LocalMKV.Sub3Ext = cbSub3Ext.text
            LocalMKV.Sub3TrackID = cbSub3TrackID.text
        End If
    End Sub

    ''' <summary>
    ''' Only task 2 ("all") copies the saved settings into the shared GlobalAttributes fields;
    ''' "single" leaves them untouched. It reads cbPerformTask again, so it must run while the form
    ''' still holds the user's choice.
    ''' </summary>
    Private Sub InitGlobalArgs()
        Dim task As Integer

        task = ConvertTaskToInteger()

        '  only update global variables if we are to perform all tasks
        If task = 2 Then
            GlobalAttributes.GblApp4ExtractVideo = LocalMKV.ExtractVideo
            GlobalAttributes.GblApp4ExtractAudio1 = LocalMKV.ExtractAudio1
            GlobalAttributes.GblApp4ExtractAudio2 = LocalMKV.ExtractAudio2
            GlobalAttributes.GblApp4ExtractSub1 = LocalMKV.ExtractSub1
            GlobalAttributes.GblApp4ExtractSub2 = LocalMKV.ExtractSub2
            GlobalAttributes.GblApp4ExtractSub3 = LocalMKV.ExtractSub3

            GlobalAttributes.GblApp4VideoExt = LocalMKV.VideoExt
            GlobalAttributes.GblApp4Audio1Ext = LocalMKV.Audio1Ext
            GlobalAttributes.GblApp4Audio2Ext = LocalMKV.Audio2Ext
            GlobalAttributes.GblApp4Sub1Ext = LocalMKV.Sub1Ext
            GlobalAttributes.GblApp4Sub2Ext = LocalMKV.Sub2Ext
            GlobalAttributes.GblApp4Sub3Ext = LocalMKV.Sub3Ext

            GlobalAttributes.GblApp4VideoTrackID = LocalMKV.VideoTrackID
            GlobalAttributes.GblApp4Audio1TrackID = LocalMKV.Audio1TrackID
            GlobalAttributes.GblApp4Audio2TrackID = LocalMKV.Audio2TrackID
            GlobalAttributes.GblApp4Sub1TrackID = LocalMKV.Sub1TrackID
            GlobalAttributes.GblApp4Sub2TrackID = LocalMKV.Sub2TrackID
            GlobalAttributes.GblApp4Sub3TrackID = LocalMKV.Sub3TrackID
        end if
    End Sub

#End Region

#Region "Other MKV Data Subs"

    ''' <summary>
    ''' Unticking resets both combos to no selection before disabling them. Validation and
    ''' IsTrackIDDupes then ignore them, and a re-ticked item starts blank. The five routines below
    ''' repeat this for their own slots.
    ''' </summary>
    Private Sub CheckVideo()
        Dim enabled as boolean

        if chkVideoExtract.Checked = True then
            enabled = True
        else
            cbVideoExt.selectedindex = -1
            cbVideoTrackID.selectedindex = -1
            enabled = False
        end if
        cbVideoExt.enabled = enabled
        cbVideoTrackID.enabled = enabled
    End Sub

    Private Sub CheckAudio1()
        Dim enabled as boolean

        if chkAudio1Extract.Checked = True then
            enabled = True
        else
            cbAudio1Ext.selectedindex = -1
            cbAudio1TrackID.selectedindex = -1
            enabled = False
        end if
        cbAudio1Ext.enabled = enabled
        cbAudio1TrackID.enabled = enabled
    End Sub

    Private Sub CheckAudio2()
        Dim enabled as boolean

        if chkAudio2Extract.Checked = True then
            enabled = True
        else
            cbAudio2Ext.selectedindex = -1
            cbAudio2TrackID.selectedindex = -1
            enabled = False
        end if
        cbAudio2Ext.enabled = enabled
        cbAudio2TrackID.enabled = enabled
    End Sub

    Private Sub CheckSub1()
        Dim enabled as boolean

        if chkSub1Extract.Checked = True then
            enabled = True
        else
            cbSub1Ext.selectedindex = -1
            cbSub1TrackID.selectedindex = -1
            enabled = False
        end if
        cbSub1Ext.enabled = enabled
        cbSub1TrackID.enabled = enabled
    End Sub

    Private Sub CheckSub2()
        Dim enabled as boolean

        if chkSub2Extract.Checked = True then
            enabled = True
        else
            cbSub2Ext.selectedindex = -1
            cbSub2TrackID.selectedindex = -1
            enabled = False
        end if
        cbSub2Ext.enabled = enabled
        cbSub2TrackID.enabled = enabled
    End Sub

    Private Sub CheckSub3()
        Dim enabled as boolean

        if chkSub3Extract.Checked = True then
            enabled = True
        else
            cbSub3Ext.selectedindex = -1
            cbSub3TrackID.selectedindex = -1
            enabled = False
        end if
        cbSub3Ext.enabled = enabled
        cbSub3TrackID.enabled = enabled
    End Sub

#End Region

#Region "Other General Subs"

    ''' <summary>
    ''' Options 2 lets the form close freely, by title bar or by "cancel". Options 1 and 3 block
    ''' closing until a valid save. Any other value leaves AllowClose unchanged.
    ''' </summary>
    Private Sub InitAllowClose()
        Select case LocalOptions
            Case 1
                AllowClose = False
            Case 2
                AllowClose = True
            Case 3
                AllowClose = False
        end Select
    End Sub

    Private Sub Cancel()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Maps the task text to 1, 2 or 3. Text that matches none of these returns 0, the function's
    ''' default value. It is called only after a validated selection or, from OpenMe, after an OK
    ''' result.
    ''' </summary>
    Private Function ConvertTaskToInteger() As Integer
        Dim tasktext As String = cbPerformTask.text

        Select case tasktext
            Case "single"
                ConvertTaskToInteger = 1
            Case "all"
                ConvertTaskToInteger = 2
            Case "cancel"
                ConvertTaskToInteger = 3
        end select
    End Function

    ''' <summary>
    ''' Shows the message, then End stops the whole application at once, so no caller continues
    ''' after this call.
    ''' </summary>
    Private Sub CriticalErrorHandler(ByVal msg As String)   '   Use for True Err
        MsgBox(msg, MsgBoxStyle.Critical, Me.Text)
        End
    End Sub

    Private Sub ShowUserMsg(ByVal msg As String)
        MsgBox(msg, MsgBoxStyle.Information, Me.Text)
    End Sub
#End Region

End Class
