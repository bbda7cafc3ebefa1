' A modal dialog for editing the encoder settings stored as an AVSForQuenc object in a job row's
' "AVS" column. OpenMe keeps the row and its settings object in fields, shows the form, and writes
' the object back into the row once the form closes. On load, InitialSettings copies each setting
' into a control while UserInitiated is false, so the change handlers ignore those assignments. It
' then applies the enable rules for the mux profile, the MPEG-2 section, auto max bitrate and the
' custom matrix. Save validates the numeric boxes, copies control values back into the object
' according to the mux profile, may store the arguments in XML config, and closes.
Option Strict On
Option Explicit On

Imports System.IO

Public Class frmQuencInTShedArgs

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Class Level Data"
    ''' <summary>
    ''' The row passed to OpenMe. It is held only while the dialog is open and cleared afterwards.
    ''' </summary>
    Private LocalRow As DataRow
    ''' <summary>
    ''' True when the last applied mux profile was "noaudio" or "novideo". HandlesMuxProfileChanges
    ''' uses it to know that the groups must be re-enabled when another profile is picked.
    ''' </summary>
    Private blnNoAudioNoVideoPrev As Boolean
    ''' <summary>
    ''' False while InitialSettings fills the controls. The change handlers test it, so programmatic
    ''' selections do not rebuild lists or rename the output file.
    ''' </summary>
    Private UserInitiated As Boolean
#End Region


#Region "Event Handlers - Form"
    ''' <summary>
    ''' The settings object taken from the row's "AVS" column. The Init routines read from it and
    ''' the Save routines write to it.
    ''' </summary>
    Private LocalAVS As AVSForQuenc

    Private Sub frmQuencInTShedArgs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitialSettings()

    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the form closes, so the write-back runs after Save or Cancel. On
    ''' Cancel the object is written back without the Save routines having touched it. The row's
    ''' "AVS" item must hold an AVSForQuenc, or the CType cast throws before the form opens.
    ''' </summary>
    Public Sub OpenMe(ByRef row As DataRow)
        LocalRow = row
        LocalAVS = CType(row.Item("AVS"), AVSForQuenc)
        Me.ShowDialog()
        row = LocalRow
        row.Item("AVS") = LocalAVS
        LocalRow = Nothing
        LocalAVS = Nothing
    End Sub

    ''' <summary>
    ''' Order matters here. The video codec list is loaded before CheckMuxProfile, which builds its
    ''' list from cbVideoCodec.Text. CheckMuxProfile runs before CheckMPEG2, which reads cbMux.Text.
    ''' The checkboxes are set before the Check routines read them.
    ''' </summary>
    Private Sub InitialSettings()
        UserInitiated = False
        LoadVideoCodec()
        InitAVSInput()
        InitVideoBitrate()
        InitVBR()
        InitHighQuality()
        InitTrellis()
        InitNumberOfPasses()
        InitExtreme()
        InitGOPSize()
        InitBFrames()
        InitInterlace()
        InitTFF()
        LoadDCPrecision()
        InitQLB()
        InitCustomMatrix()
        InitGOPClosed()
        InitSceneDetection()
        InitAutoMaxBitrate()
        InitMaxBitrate()
        LoadAspectRatio()
        LoadPriority()
        LoadAudioCodec()
        LoadAudioBitrate()
        InitSilent()
        InitDestFile()
        ' Passes the stored profile so it is reselected if it exists in the list for the current
        ' codec.
        CheckMuxProfile(LocalAVS.MuxProfile)
        CheckMPEG2()
        ' Passes the stored value because, at this point, the text box is what CheckAutoMaxBitrate
        ' would restore when auto is off.
        CheckAutoMaxBitrate(LocalAVS.MaxBitrate)
        CheckQLB(LocalAVS.CustMatrix)
        CheckGroupBoxStatus()
        ' Enabled last, so every earlier SelectedIndex or Checked assignment reached the handlers
        ' while they were still inert.
        UserInitiated = True
    End Sub
#End Region


#Region "Init Form"
    Private Sub InitAVSInput()
        txtAVSInput.Text = CStr(LocalRow.Item("PathAndFileName"))
    End Sub

    Private Sub InitVideoBitrate()
        txtBitRate.Text = LocalAVS.VideoBitrate
    End Sub

    Private Sub InitVBR()
        chkVBR.Checked = LocalAVS.VBR
    End Sub

    Private Sub InitHighQuality()
        chkHighQuality.Checked = LocalAVS.HQ
    End Sub

    Private Sub InitTrellis()
        chkTrellis.Checked = LocalAVS.Trellis
    End Sub

    Private Sub InitNumberOfPasses()
        chkNbrOfPasses.Checked = LocalAVS.Pass
    End Sub

    Private Sub InitExtreme()
        chkExtreme.Checked = LocalAVS.Extreme
    End Sub

    Private Sub InitGOPSize()
        txtGOPSize.Text = LocalAVS.GOPSize
    End Sub

    Private Sub InitBFrames()
        txtBFrames.Text = LocalAVS.MaxBFrames
    End Sub

    Private Sub InitInterlace()
        chkInterlace.Checked = LocalAVS.Interlaced
    End Sub

    Private Sub InitTFF()
        chkTff.Checked = LocalAVS.TFF
    End Sub

    Private Sub InitQLB()
        chkQLB.Checked = LocalAVS.QLB
    End Sub

    Private Sub InitCustomMatrix()
        txtCustMatrix.Text = LocalAVS.CustMatrix
    End Sub

    Private Sub InitGOPClosed()
        chkGOPClosed.Checked = LocalAVS.GopClosed
    End Sub

    Private Sub InitSceneDetection()
        chkSceneDetect.Checked = LocalAVS.SceneDetect
    End Sub

    Private Sub InitAutoMaxBitrate()
        chkAutoMaxBitRate.Checked = LocalAVS.AutoMaxBitrate
    End Sub

    Private Sub InitMaxBitrate()
        txtMaxBitrate.Text = LocalAVS.MaxBitrate
    End Sub

    Private Sub InitSilent()
        chkSilent.Checked = LocalAVS.Silent
    End Sub

    Private Sub InitDestFile()
        txtDestFile.Text = LocalAVS.DestFile
    End Sub
#End Region


#Region "Populate Combo Lists"
    ''' <summary>
    ''' Each Load routine fills its combo and selects the entry equal to the stored value, or a
    ''' fixed default when nothing matches. Here the default is index 1, "MPEG-2". For example, a
    ''' stored "MPEG-1" selects index 0.
    ''' </summary>
    Private Sub LoadVideoCodec()
        Dim i As Integer
        Dim arr(1) As String
        Dim defaultindex As Integer = 1
        arr(0) = "MPEG-1"
        arr(1) = "MPEG-2"

        cbVideoCodec.Items.Clear()
        For i = 0 To arr.Length - 1
            cbVideoCodec.Items.Add(arr(i))
            If LocalAVS.VideoCodec = arr(i) Then defaultindex = i
        Next i
        cbVideoCodec.SelectedIndex = defaultindex

    End Sub

    ''' <summary>
    ''' Default index 2 ("4:3"). It also covers the empty AspectRatio saved for a "novideo" profile.
    ''' </summary>
    Private Sub LoadAspectRatio()
        Dim i As Integer
        Dim arr(3) As String
        Dim defaultindex As Integer = 2
        arr(0) = "1:1"
        arr(1) = "2:21"
        arr(2) = "4:3"
        arr(3) = "16:9"

        cbAspect.Items.Clear()
        For i = 0 To arr.Length - 1
            cbAspect.Items.Add(arr(i))
            If LocalAVS.AspectRatio = arr(i) Then defaultindex = i
        Next i
        cbAspect.SelectedIndex = defaultindex

    End Sub

    ''' <summary>
    ''' Default index 2 ("normal") when the stored priority matches no entry.
    ''' </summary>
    Private Sub LoadPriority()
        Dim i As Integer
        Dim arr(5) As String
        Dim defaultindex As Integer = 2
        arr(0) = "low"
        arr(1) = "below normal"
        arr(2) = "normal"
        arr(3) = "above normal"
        arr(4) = "high"
        arr(5) = "realtime"

        cbPriority.Items.Clear()
        For i = 0 To arr.Length - 1
            cbPriority.Items.Add(arr(i))
            If LocalAVS.Priority = arr(i) Then defaultindex = i
        Next i
        cbPriority.SelectedIndex = defaultindex

    End Sub

    ''' <summary>
    ''' Default index 0 ("8"). The DCP saved as "" for MPEG-1 or "novideo" therefore reopens as "8".
    ''' </summary>
    Private Sub LoadDCPrecision()
        Dim i As Integer
        Dim arr(3) As String
        Dim defaultindex As Integer = 0
        arr(0) = "8"
        arr(1) = "9"
        arr(2) = "10"
        arr(3) = "11"

        cbDC.Items.Clear()
        For i = 0 To arr.Length - 1
            cbDC.Items.Add(arr(i))
            If LocalAVS.DCP = arr(i) Then defaultindex = i
        Next i
        cbDC.SelectedIndex = defaultindex

    End Sub

    ''' <summary>
    ''' Default index 0 ("ac3"). The empty codec saved for a "noaudio" profile reopens as "ac3".
    ''' </summary>
    Private Sub LoadAudioCodec()
        Dim i As Integer
        Dim arr(3) As String
        Dim defaultindex As Integer = 0
        arr(0) = "ac3"
        arr(1) = "aac"
        arr(2) = "mp2"
        arr(3) = "mp3"

        cbAudio.Items.Clear()
        For i = 0 To arr.Length - 1
            cbAudio.Items.Add(arr(i))
            If LocalAVS.AudioCodec = arr(i) Then defaultindex = i
        Next i
        cbAudio.SelectedIndex = defaultindex

    End Sub

    ''' <summary>
    ''' Default index 4 ("192"). For example, a stored "" from "noaudio" shows 192, and a stored
    ''' "384" selects index 6.
    ''' </summary>
    Private Sub LoadAudioBitrate()
        Dim i As Integer
        Dim arr(7) As String
        Dim defaultindex As Integer = 4
        arr(0) = "64"
        arr(1) = "96"
        arr(2) = "128"
        arr(3) = "160"
        arr(4) = "192"
        arr(5) = "256"
        arr(6) = "384"
        arr(7) = "448"

        cbAudioBitrate.Items.Clear()
        For i = 0 To arr.Length - 1
            cbAudioBitrate.Items.Add(arr(i))
            If LocalAVS.AudioBitrate = arr(i) Then defaultindex = i
        Next i
        cbAudioBitrate.SelectedIndex = defaultindex

    End Sub
#End Region

#Region "Check Group Box Status"
    ''' <summary>
    ''' Reads the stored profile rather than cbMux.Text. For "noaudio" and "novideo", one side's
    ''' groups are disabled. Any other profile leaves the group boxes as they are and clears the
    ''' flag.
    ''' </summary>
    Private Sub CheckGroupBoxStatus()
        Select Case LocalAVS.MuxProfile
            Case "noaudio"
                ChangeGroupStatus(False, True)
                blnNoAudioNoVideoPrev = True
            Case "novideo"
                ChangeGroupStatus(True, False)
                blnNoAudioNoVideoPrev = True
            Case Else
                blnNoAudioNoVideoPrev = False
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the mux list for the current codec. Both lists keep "novideo", "noaudio" and
    ''' "separate" at indexes 2 to 4, and "separate" (index 4) is the fallback. For example,
    ''' MuxProfile "dvd" under MPEG-1 is not found, so index 4 is selected. Setting SelectedIndex
    ''' fires cbMux_SelectedIndexChanged, which does work only once UserInitiated is true.
    ''' </summary>
    Private Sub CheckMuxProfile(ByVal MuxProfile As String)
        Dim i As Integer
        Dim defaultindex As Integer = 4
        Dim arr() As String = Nothing
        Dim currentvideo As String = cbVideoCodec.Text
        cbMux.Items.Clear()

        Select Case currentvideo
            Case "MPEG-1"
                arr = New String(4) {"vcd", "system", "novideo", "noaudio", "separate"}
            Case "MPEG-2"
                arr = New String(4) {"dvd", "svcd", "novideo", "noaudio", "separate"}
        End Select

        For i = 0 To arr.Length - 1
            cbMux.Items.Add(arr(i))
            If MuxProfile = arr(i) Then defaultindex = i
        Next i

        cbMux.SelectedIndex = defaultindex
    End Sub

    ''' <summary>
    ''' GB6 is enabled only when the codec is MPEG-2 and the profile is not "novideo". Inside that
    ''' branch, chkTff follows chkInterlace. For example, MPEG-2 with interlace off leaves GB6
    ''' enabled and chkTff disabled.
    ''' </summary>
    Private Sub CheckMPEG2()
        Dim currentvideo, currentmux As String
        currentvideo = cbVideoCodec.Text
        currentmux = cbMux.Text
        If currentmux <> "novideo" Then
            If currentvideo = "MPEG-2" Then
                'show
                GB6.Enabled = True
                If chkInterlace.Checked Then chkTff.Enabled = True Else chkTff.Enabled = False
            Else
                'hide
                GB6.Enabled = False
            End If
        Else
            'hide
            GB6.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' With auto checked, the box is emptied and disabled. With auto unchecked, it is re-enabled
    ''' and given the passed value. Handlers pass the box's own text, so a value cleared by checking
    ''' auto stays empty after unchecking.
    ''' </summary>
    Private Sub CheckAutoMaxBitrate(ByVal value As String)
        Dim blnAutoMaxBitrate As Boolean
        blnAutoMaxBitrate = chkAutoMaxBitRate.Checked
        If blnAutoMaxBitrate Then
            'disabled
            txtMaxBitrate.Text = ""
            txtMaxBitrate.Enabled = False
        Else
            'enabled
            txtMaxBitrate.Text = value
            txtMaxBitrate.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Mirrors CheckAutoMaxBitrate for the custom matrix path and its load button. Unchecking
    ''' clears the path, so re-checking shows an empty box.
    ''' </summary>
    Private Sub CheckQLB(ByVal value As String)
        Dim blnQLBEnabled As Boolean
        blnQLBEnabled = chkQLB.Checked
        If blnQLBEnabled Then
            'show
            txtCustMatrix.Enabled = True
            btnLoadCM.Enabled = True
            txtCustMatrix.Text = value

        Else
            'hide
            txtCustMatrix.Enabled = False
            btnLoadCM.Enabled = False
            txtCustMatrix.Text = ""
        End If
    End Sub


#End Region

#Region "Event Handlers - Form Buttons"
    ''' <summary>
    ''' Example: picking "noaudio" disables the audio group and sets the flag. Later picking "dvd"
    ''' finds the flag set and the profile not special, so everything is re-enabled and the flag
    ''' cleared. Moving directly between "noaudio" and "novideo" swaps the disabled side. Moving
    ''' between two ordinary profiles changes nothing.
    ''' </summary>
    Private Sub HandlesMuxProfileChanges()
        Dim currentmux As String = cbMux.Text
        Select Case currentmux
            Case "noaudio"
                MuxProfileNoAudio()
                blnNoAudioNoVideoPrev = True
            Case "novideo"
                MuxProfileNoVideo()
                blnNoAudioNoVideoPrev = True
        End Select

        If blnNoAudioNoVideoPrev = True And _
            currentmux <> "noaudio" And _
            currentmux <> "novideo" Then

            MuxProfileResetAll()
            blnNoAudioNoVideoPrev = False
        End If
    End Sub

    ''' <summary>
    ''' Re-enabling the video groups as whole groups is followed by the per-control checks. These
    ''' disable TFF, max bitrate and the matrix path again where their checkboxes require it.
    ''' </summary>
    Private Sub MuxProfileNoAudio()
        ChangeGroupStatus(False, True)
        CheckMPEG2()
        CheckAutoMaxBitrate(txtMaxBitrate.Text)
        CheckQLB(txtCustMatrix.Text)
    End Sub

    ''' <summary>
    ''' The video groups are disabled as a whole, so only GB6, which ChangeGroupStatus does not
    ''' touch, needs CheckMPEG2.
    ''' </summary>
    Private Sub MuxProfileNoVideo()
        ChangeGroupStatus(True, False)
        CheckMPEG2()
    End Sub

    ''' <summary>
    ''' Same follow-up checks as MuxProfileNoAudio, after enabling both sides.
    ''' </summary>
    Private Sub MuxProfileResetAll()
        ChangeGroupStatus(True, True)
        CheckMPEG2()
        CheckAutoMaxBitrate(txtMaxBitrate.Text)
        CheckQLB(txtCustMatrix.Text)
    End Sub

    ''' <summary>
    ''' The codec-specific profiles ("vcd", "system", "dvd", "svcd") exist in only one list, so they
    ''' are mapped to "separate" before rebuilding. The generic profiles survive a codec change. The
    ''' output file extension is then recomputed.
    ''' </summary>
    Private Sub cbVideoCodec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbVideoCodec.SelectedIndexChanged
        If UserInitiated Then
            Dim currentmux As String = cbMux.Text
            If currentmux <> "noaudio" And _
            currentmux <> "novideo" And _
            currentmux <> "separate" Then
                currentmux = "separate"
            End If

            CheckMuxProfile(currentmux)
            CheckMPEG2()
            ResetOutputFile()
        End If
    End Sub

    ''' <summary>
    ''' Only TFF depends on interlace, and CheckMPEG2 holds that rule.
    ''' </summary>
    Private Sub chkInterlace_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInterlace.CheckedChanged
        If UserInitiated Then CheckMPEG2()
    End Sub

    Private Sub chkAutoMaxBitRate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoMaxBitRate.CheckedChanged
        If UserInitiated Then CheckAutoMaxBitrate(txtMaxBitrate.Text)
    End Sub

    ''' <summary>
    ''' Runs the group enable rules first, then renames the output file for the new profile.
    ''' </summary>
    Private Sub cbMux_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMux.SelectedIndexChanged
        If UserInitiated Then
            HandlesMuxProfileChanges()
            ResetOutputFile()
        End If
    End Sub

    Private Sub chkQLB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkQLB.CheckedChanged
        If UserInitiated Then CheckQLB(txtCustMatrix.Text)
    End Sub

    ''' <summary>
    ''' The audio codec affects the output extension, so the destination is recomputed.
    ''' </summary>
    Private Sub cbAudio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAudio.SelectedIndexChanged
        If UserInitiated Then ResetOutputFile()
    End Sub

    Private Sub btnDest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDest.Click
        SetNewAVSDestination()
    End Sub

    ''' <summary>
    ''' The filter is chosen from the last three characters of the current destination. For example,
    ''' "out.m2v" gives "m2v". FilterIndex is 1-based, so 2 preselects the second filter. On OK, the
    ''' chosen folder is stored as "LastSaveLoc" for the next dialog. Any exception goes to
    ''' CriticalErrorHandler, which ends the program.
    ''' </summary>
    Private Sub SetNewAVSDestination()
        Dim sfd As New SaveFileDialog
        Try
            Dim lastpath As String = GetLastSaveLoc()
            Dim destnfile As String = txtDestFile.Text

            sfd.InitialDirectory = lastpath
            sfd.Filter = GetDialogFilter(Strings.Right(destnfile, 3))
            sfd.FilterIndex = 2
            sfd.RestoreDirectory = True

            Dim svarg As String
            If sfd.ShowDialog() = DialogResult.OK Then
                svarg = sfd.FileName
                SetXMLTShedConfig("LastSaveLoc", System.IO.Path.GetDirectoryName(svarg))
                txtDestFile.Text = svarg
            End If
        Catch ex As Exception
            CriticalErrorHandler(ex.Message)
        Finally
            sfd = Nothing
        End Try
    End Sub

    Private Sub btnLoadCM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadCM.Click
        SetCustMatrixFile()
    End Sub


    ''' <summary>
    ''' Only the selected path is stored in the text box. The file itself is not opened here.
    ''' </summary>
    Private Sub SetCustMatrixFile()
        Dim ofd As New OpenFileDialog
        Try
            Dim lastpath As String = GetLastSaveLoc()

            ofd.InitialDirectory = lastpath
            ofd.Filter = GetDialogFilter("multi1")
            ofd.FilterIndex = 2
            ofd.RestoreDirectory = True

            Dim svarg As String
            If ofd.ShowDialog() = DialogResult.OK Then
                svarg = ofd.FileName
                txtCustMatrix.Text = svarg
            End If
        Catch ex As Exception
            CriticalErrorHandler(ex.Message)
        Finally
            ofd = Nothing
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SaveData()
    End Sub

    ''' <summary>
    ''' Validation runs first, so nothing is copied into LocalAVS unless every check passes. On
    ''' failure the dialog stays open with the message. The copy steps rethrow with their own names
    ''' appended, and the catch here adds "SaveData" before ending the program through
    ''' CriticalErrorHandler. The XML step runs after the object has been filled.
    ''' </summary>
    Private Sub SaveData()
        Dim msg As String = ""
        Try
            If IsValid(msg) Then
                InitNonBindingData() 'ui data and audio
                InitAudioRowData()
                InitVideoRowData()
                InitMPEG2SectionVideoRowData()
                ReInitGblVariablesIfPreviousSettings()
                Me.Close()
            Else
                ShowUserMsg(msg)
            End If

        Catch ex As Exception
            CriticalErrorHandler(ex.Message & " - SaveData")
        End Try

    End Sub

#Region "Form Data Validation Routines"
    ''' <summary>
    ''' Stops at the first failing check, so the user sees one message and focus lands on that box.
    ''' The checks run in the order bitrate, GOP, max bitrate, B-frames.
    ''' </summary>
    Private Function IsValid(ByRef msg As String) As Boolean
        'if user checks automax field will return true, thus, skipping the valid field check for max
        If Not ValidateVideoBitRate(msg) Then Return False
        If Not ValidateGOPSize(msg) Then Return False
        If Not ValidateAutoMaxBitrate(msg) Then Return False
        If Not ValidateBFrames(msg) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' The CInt conversion is the test. Empty or non-numeric text, or a number too large for
    ''' Integer, throws and is turned into the message. The check is skipped for "novideo" because
    ''' video values are not saved then.
    ''' </summary>
    Private Function ValidateVideoBitRate(ByRef msg As String) As Boolean
        Dim currentmux As String
        Dim val As String
        Try
            currentmux = cbMux.Text
            If currentmux <> "novideo" Then
                val = CStr(CInt(txtBitRate.Text))
            End If
        Catch ex As Exception
            msg = "You muster enter a video bitrate and it must be numeric!"
            txtBitRate.Focus()
            txtBitRate.SelectAll()
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Same CInt test as the bitrate, applied to the GOP size box.
    ''' </summary>
    Private Function ValidateGOPSize(ByRef msg As String) As Boolean
        Dim currentmux As String
        Dim val As String
        Try
            currentmux = cbMux.Text
            If currentmux <> "novideo" Then
                val = CStr(CInt(txtGOPSize.Text))
            End If
        Catch ex As Exception
            msg = "You must enter a GOP Size and it must be numeric!"
            txtGOPSize.Focus()
            txtGOPSize.SelectAll()
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Skipped when auto max bitrate is checked, since the box is then empty and its value is saved
    ''' as "".
    ''' </summary>
    Private Function ValidateAutoMaxBitrate(ByRef msg As String) As Boolean
        Dim currentmux As String
        Dim val As String
        Try
            currentmux = cbMux.Text
            If currentmux <> "novideo" Then
                If chkAutoMaxBitRate.Checked = False Then
                    val = CStr(CInt(txtMaxBitrate.Text))
                End If
            End If
        Catch ex As Exception
            msg = "Auto Max Bitrate is not check, therefore, you enter a Max Bitrate and it must be numeric!"
            txtMaxBitrate.Focus()
            txtMaxBitrate.SelectAll()
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Same CInt test as the bitrate, applied to the max B-frames box.
    ''' </summary>
    Private Function ValidateBFrames(ByRef msg As String) As Boolean
        Dim currentmux As String
        Dim val As String
        Try
            currentmux = cbMux.Text
            If currentmux <> "novideo" Then
                val = CStr(CInt(txtBFrames.Text))
            End If
        Catch ex As Exception
            msg = "You must enter a Max B-Frame value and it must be numeric!"
            txtBFrames.Focus()
            txtBFrames.SelectAll()
            Return False
        End Try
        Return True
    End Function


#End Region

#Region "Save Data"
    ''' <summary>
    ''' These values are saved whatever the mux profile is. The rethrow appends the routine name so
    ''' the final message shows which step failed.
    ''' </summary>
    Private Sub InitNonBindingData()
        Try
            Dim MuxProfileType, MuxCodec, MuxPriority As String
            Dim MuxSilent As Boolean
            MuxProfileType = cbMux.Text
            MuxCodec = cbVideoCodec.Text
            MuxPriority = cbPriority.Text
            MuxSilent = chkSilent.Checked

            With LocalAVS
                .MuxProfile = MuxProfileType
                .VideoCodec = MuxCodec
                .Priority = MuxPriority
                .Silent = MuxSilent
                .DestFile = txtDestFile.Text
            End With
        Catch ex As Exception
            Throw New Exception(ex.Message & " - InitNonBindingData")
        End Try
    End Sub

    ''' <summary>
    ''' For "noaudio" the audio fields are blanked, and the Load defaults ("ac3", "192") reappear on
    ''' the next open.
    ''' </summary>
    Private Sub InitAudioRowData()
        Try
            Select Case cbMux.Text 'mux profile
                Case "noaudio" 'mux profile
                    LocalAVS.AudioCodec = ""
                    LocalAVS.AudioBitrate = ""
                Case Else
                    LocalAVS.AudioCodec = cbAudio.Text
                    LocalAVS.AudioBitrate = cbAudioBitrate.Text
            End Select
        Catch ex As Exception
            Throw New Exception(ex.Message & " - InitAudioRowData")
        End Try
    End Sub

    ''' <summary>
    ''' For "novideo" every video field is reset to empty or False. Otherwise the controls are
    ''' copied. Max bitrate and the matrix path are blanked when their checkbox disables them.
    ''' </summary>
    Private Sub InitVideoRowData()
        Try
            Select Case cbMux.Text 'mux profile
                Case "novideo" 'mux profile
                    'clear all data for has valued controls
                    LocalAVS.VideoBitrate = ""
                    LocalAVS.VBR = False
                    LocalAVS.HQ = False
                    LocalAVS.Trellis = False
                    LocalAVS.Pass = False
                    LocalAVS.Extreme = False
                    LocalAVS.GOPSize = ""
                    LocalAVS.MaxBFrames = ""
                    LocalAVS.AspectRatio = ""
                    LocalAVS.GopClosed = False
                    LocalAVS.SceneDetect = False
                    LocalAVS.AutoMaxBitrate = False
                    LocalAVS.MaxBitrate = ""
                    LocalAVS.QLB = False
                    LocalAVS.CustMatrix = ""
                Case Else 'everything else besides novideo
                    'get values from controls
                    LocalAVS.VideoBitrate = txtBitRate.Text
                    LocalAVS.VBR = chkVBR.Checked
                    LocalAVS.HQ = chkHighQuality.Checked
                    LocalAVS.Trellis = chkTrellis.Checked
                    LocalAVS.Pass = chkNbrOfPasses.Checked
                    LocalAVS.Extreme = chkExtreme.Checked
                    LocalAVS.GOPSize = txtGOPSize.Text
                    LocalAVS.MaxBFrames = txtBFrames.Text
                    LocalAVS.AspectRatio = cbAspect.Text
                    LocalAVS.GopClosed = chkGOPClosed.Checked
                    LocalAVS.SceneDetect = chkSceneDetect.Checked
                    LocalAVS.AutoMaxBitrate = chkAutoMaxBitRate.Checked
                    If chkAutoMaxBitRate.Checked Then
                        LocalAVS.MaxBitrate = ""
                    Else
                        LocalAVS.MaxBitrate = txtMaxBitrate.Text
                    End If
                    LocalAVS.QLB = chkQLB.Checked
                    If chkQLB.Checked Then
                        LocalAVS.CustMatrix = EncodeStringValue(txtCustMatrix.Text)
                    Else
                        LocalAVS.CustMatrix = ""
                    End If
            End Select
        Catch ex As Exception
            Throw New Exception(ex.Message & " - InitAudioRowData")
        End Try
    End Sub

    ''' <summary>
    ''' The MPEG-2-only values are kept only for MPEG-2 without "novideo". For example, MPEG-1 with
    ''' interlace checked saves Interlaced False, DCP "" and TFF False. TFF is saved only when
    ''' interlace is on.
    ''' </summary>
    Private Sub InitMPEG2SectionVideoRowData()
        Try
            Dim dcp As String
            Dim chkInterlaceValue As Boolean
            Dim chkTFFValue As Boolean

            Dim currentvideo As String = cbVideoCodec.Text
            Dim currentmux As String = cbMux.Text
            If currentmux <> "novideo" And currentvideo = "MPEG-2" Then
                dcp = cbDC.Text
                chkInterlaceValue = chkInterlace.Checked
                If chkInterlace.Checked Then
                    chkTFFValue = chkTff.Checked
                Else
                    chkTFFValue = False
                End If
            Else
                dcp = ""
                chkInterlaceValue = False
                chkTFFValue = False
            End If
            LocalAVS.Interlaced = chkInterlaceValue
            LocalAVS.DCP = dcp
            LocalAVS.TFF = chkTFFValue
        Catch ex As Exception
            Throw New Exception(ex.Message & " - InitMPEG2SectionVideoRowData")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the "Template" setting, with "1" as the default. A non-numeric value makes CInt throw,
    ''' which is wrapped here. When the value is 1, the row's arguments are written to XML and the
    ''' global arguments are reloaded from it.
    ''' </summary>
    Private Sub ReInitGblVariablesIfPreviousSettings()
        Try
            Dim KeyValue As Integer = CInt(GetXMLFrmQuencInTShedConfig("Template", "1"))
            If KeyValue = 1 Then 'key value has been set to one
                'puts quenc string in file and reloads string
                SetQuencArgsInXML(LocalRow)
                GetGlobalQuencArgsFromXML()
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message & " - ReInitGblVariablesIfPreviousSettings")
        End Try
    End Sub


    ''' <summary>
    ''' Returns the value unchanged for both empty and non-empty input.
    ''' </summary>
    Private Function EncodeStringValue(ByVal value As String) As String
        Dim retvalue As String
        If value = "" Then
            retvalue = ""
        Else
            retvalue = value
        End If
        Return retvalue
    End Function
#End Region

#End Region

    ''' <summary>
    ''' GB9 follows the audio flag and the other listed groups follow the video flag. GB6 is left to
    ''' CheckMPEG2.
    ''' </summary>
    Private Sub ChangeGroupStatus(ByVal AudioEnabled As Boolean, ByVal VideoEnabled As Boolean)
        GB3.Enabled = VideoEnabled
        GB4.Enabled = VideoEnabled
        GB5.Enabled = VideoEnabled
        GB7.Enabled = VideoEnabled
        GB8.Enabled = VideoEnabled
        GB9.Enabled = AudioEnabled
        GB10.Enabled = VideoEnabled
    End Sub

    ''' <summary>
    ''' Passes the codec, audio codec, profile and current path to GetCorrectOutputFileExtension,
    ''' and puts its result back in the destination box.
    ''' </summary>
    Private Sub ResetOutputFile()
        Dim selectedcodec As String = cbVideoCodec.Text
        Dim selectedAudio As String = cbAudio.Text
        Dim selectedmuxprofile As String = cbMux.Text
        Dim outfile As String = txtDestFile.Text
        txtDestFile.Text = GetCorrectOutputFileExtension(selectedcodec, selectedAudio, selectedmuxprofile, outfile)

    End Sub

    ''' <summary>
    ''' After the message, End terminates the whole application. OpenMe's write-back and any unsaved
    ''' edits are skipped.
    ''' </summary>
    Private Sub CriticalErrorHandler(ByVal msg As String)
        MsgBox(msg, MsgBoxStyle.Critical, Me.Text)
        End
    End Sub

    Private Sub ShowUserMsg(ByVal msg As String)
        MsgBox(msg, MsgBoxStyle.Information, Me.Text)
    End Sub


End Class
