Option Strict On
Option Explicit On

Partial Class frmQuencInTShedArgs
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtAVSInput As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDestFile As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GB2 As System.Windows.Forms.GroupBox
    Friend WithEvents cbVideoCodec As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents GB3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkHighQuality As System.Windows.Forms.CheckBox
    Friend WithEvents chkVBR As System.Windows.Forms.CheckBox
    Friend WithEvents txtBitRate As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GB4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkNbrOfPasses As System.Windows.Forms.CheckBox
    Friend WithEvents chkTrellis As System.Windows.Forms.CheckBox
    Friend WithEvents GB5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtGOPSize As System.Windows.Forms.TextBox
    Friend WithEvents chkExtreme As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtBFrames As System.Windows.Forms.TextBox
    Friend WithEvents GB6 As System.Windows.Forms.GroupBox
    Friend WithEvents chkTff As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbDC As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkInterlace As System.Windows.Forms.CheckBox
    Friend WithEvents GB7 As System.Windows.Forms.GroupBox
    Friend WithEvents chkSceneDetect As System.Windows.Forms.CheckBox
    Friend WithEvents chkGOPClosed As System.Windows.Forms.CheckBox
    Friend WithEvents GB8 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAutoMaxBitRate As System.Windows.Forms.CheckBox
    Friend WithEvents txtMaxBitrate As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GB9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbPriority As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cbAspect As System.Windows.Forms.ComboBox
    Friend WithEvents GB10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCustMatrix As System.Windows.Forms.TextBox
    Friend WithEvents chkQLB As System.Windows.Forms.CheckBox
    Friend WithEvents btnLoadCM As System.Windows.Forms.Button
    Friend WithEvents GB11 As System.Windows.Forms.GroupBox
    Friend WithEvents cbAudioBitrate As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cbAudio As System.Windows.Forms.ComboBox
    Friend WithEvents cbMux As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GB12 As System.Windows.Forms.GroupBox
    Friend WithEvents chkSilent As System.Windows.Forms.CheckBox
    Friend WithEvents GB1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDest As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQuencInTShedArgs))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.txtAVSInput = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDestFile = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GB2 = New System.Windows.Forms.GroupBox
        Me.cbVideoCodec = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.GB3 = New System.Windows.Forms.GroupBox
        Me.chkHighQuality = New System.Windows.Forms.CheckBox
        Me.chkVBR = New System.Windows.Forms.CheckBox
        Me.txtBitRate = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GB4 = New System.Windows.Forms.GroupBox
        Me.chkNbrOfPasses = New System.Windows.Forms.CheckBox
        Me.chkTrellis = New System.Windows.Forms.CheckBox
        Me.chkExtreme = New System.Windows.Forms.CheckBox
        Me.GB5 = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtGOPSize = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.cbAspect = New System.Windows.Forms.ComboBox
        Me.txtBFrames = New System.Windows.Forms.TextBox
        Me.GB6 = New System.Windows.Forms.GroupBox
        Me.chkTff = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cbDC = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.chkInterlace = New System.Windows.Forms.CheckBox
        Me.GB7 = New System.Windows.Forms.GroupBox
        Me.chkSceneDetect = New System.Windows.Forms.CheckBox
        Me.chkGOPClosed = New System.Windows.Forms.CheckBox
        Me.GB8 = New System.Windows.Forms.GroupBox
        Me.chkAutoMaxBitRate = New System.Windows.Forms.CheckBox
        Me.txtMaxBitrate = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.GB9 = New System.Windows.Forms.GroupBox
        Me.cbAudioBitrate = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cbAudio = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cbPriority = New System.Windows.Forms.ComboBox
        Me.GB10 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtCustMatrix = New System.Windows.Forms.TextBox
        Me.chkQLB = New System.Windows.Forms.CheckBox
        Me.btnLoadCM = New System.Windows.Forms.Button
        Me.GB11 = New System.Windows.Forms.GroupBox
        Me.cbMux = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.GB12 = New System.Windows.Forms.GroupBox
        Me.chkSilent = New System.Windows.Forms.CheckBox
        Me.GB1 = New System.Windows.Forms.GroupBox
        Me.btnDest = New System.Windows.Forms.Button
        Me.GB2.SuspendLayout()
        Me.GB3.SuspendLayout()
        Me.GB4.SuspendLayout()
        Me.GB5.SuspendLayout()
        Me.GB6.SuspendLayout()
        Me.GB7.SuspendLayout()
        Me.GB8.SuspendLayout()
        Me.GB9.SuspendLayout()
        Me.GB10.SuspendLayout()
        Me.GB11.SuspendLayout()
        Me.GB12.SuspendLayout()
        Me.GB1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(409, 540)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.TabIndex = 35
        Me.btnCancel.Text = "Cancel"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(515, 540)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(88, 24)
        Me.btnSave.TabIndex = 36
        Me.btnSave.Text = "Save"
        '
        'txtAVSInput
        '
        Me.txtAVSInput.Location = New System.Drawing.Point(120, 9)
        Me.txtAVSInput.Name = "txtAVSInput"
        Me.txtAVSInput.ReadOnly = True
        Me.txtAVSInput.Size = New System.Drawing.Size(404, 20)
        Me.txtAVSInput.TabIndex = 101
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(14, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Source AVS File"
        '
        'txtDestFile
        '
        Me.txtDestFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDestFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDestFile.Location = New System.Drawing.Point(120, 35)
        Me.txtDestFile.Name = "txtDestFile"
        Me.txtDestFile.ReadOnly = True
        Me.txtDestFile.Size = New System.Drawing.Size(404, 20)
        Me.txtDestFile.TabIndex = 102
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(14, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Destination File"
        '
        'GB2
        '
        Me.GB2.Controls.Add(Me.cbVideoCodec)
        Me.GB2.Controls.Add(Me.Label20)
        Me.GB2.Location = New System.Drawing.Point(12, 73)
        Me.GB2.Name = "GB2"
        Me.GB2.Size = New System.Drawing.Size(144, 95)
        Me.GB2.TabIndex = 0
        Me.GB2.TabStop = False
        '
        'cbVideoCodec
        '
        Me.cbVideoCodec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbVideoCodec.Location = New System.Drawing.Point(16, 39)
        Me.cbVideoCodec.Name = "cbVideoCodec"
        Me.cbVideoCodec.Size = New System.Drawing.Size(96, 21)
        Me.cbVideoCodec.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(16, 18)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(96, 16)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "Codec"
        '
        'GB3
        '
        Me.GB3.Controls.Add(Me.chkHighQuality)
        Me.GB3.Controls.Add(Me.chkVBR)
        Me.GB3.Controls.Add(Me.txtBitRate)
        Me.GB3.Controls.Add(Me.Label3)
        Me.GB3.Location = New System.Drawing.Point(180, 73)
        Me.GB3.Name = "GB3"
        Me.GB3.Size = New System.Drawing.Size(192, 95)
        Me.GB3.TabIndex = 2
        Me.GB3.TabStop = False
        '
        'chkHighQuality
        '
        Me.chkHighQuality.Location = New System.Drawing.Point(8, 63)
        Me.chkHighQuality.Name = "chkHighQuality"
        Me.chkHighQuality.Size = New System.Drawing.Size(115, 26)
        Me.chkHighQuality.TabIndex = 5
        Me.chkHighQuality.Text = "Use High Quality"
        '
        'chkVBR
        '
        Me.chkVBR.Location = New System.Drawing.Point(8, 39)
        Me.chkVBR.Name = "chkVBR"
        Me.chkVBR.Size = New System.Drawing.Size(80, 32)
        Me.chkVBR.TabIndex = 4
        Me.chkVBR.Text = "Use VBR"
        '
        'txtBitRate
        '
        Me.txtBitRate.Location = New System.Drawing.Point(8, 16)
        Me.txtBitRate.Name = "txtBitRate"
        Me.txtBitRate.Size = New System.Drawing.Size(72, 20)
        Me.txtBitRate.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(88, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 24)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Bitrate (kbps)"
        '
        'GB4
        '
        Me.GB4.Controls.Add(Me.chkNbrOfPasses)
        Me.GB4.Controls.Add(Me.chkTrellis)
        Me.GB4.Controls.Add(Me.chkExtreme)
        Me.GB4.Location = New System.Drawing.Point(400, 73)
        Me.GB4.Name = "GB4"
        Me.GB4.Size = New System.Drawing.Size(202, 95)
        Me.GB4.TabIndex = 6
        Me.GB4.TabStop = False
        '
        'chkNbrOfPasses
        '
        Me.chkNbrOfPasses.Location = New System.Drawing.Point(9, 33)
        Me.chkNbrOfPasses.Name = "chkNbrOfPasses"
        Me.chkNbrOfPasses.Size = New System.Drawing.Size(113, 32)
        Me.chkNbrOfPasses.TabIndex = 8
        Me.chkNbrOfPasses.Text = "2 Pass Encoding"
        '
        'chkTrellis
        '
        Me.chkTrellis.Location = New System.Drawing.Point(9, 10)
        Me.chkTrellis.Name = "chkTrellis"
        Me.chkTrellis.Size = New System.Drawing.Size(97, 32)
        Me.chkTrellis.TabIndex = 7
        Me.chkTrellis.Text = "Use Trellis"
        '
        'chkExtreme
        '
        Me.chkExtreme.Location = New System.Drawing.Point(10, 57)
        Me.chkExtreme.Name = "chkExtreme"
        Me.chkExtreme.Size = New System.Drawing.Size(163, 32)
        Me.chkExtreme.TabIndex = 9
        Me.chkExtreme.Text = """Extreme && Slow"" Settings"
        '
        'GB5
        '
        Me.GB5.Controls.Add(Me.Label7)
        Me.GB5.Controls.Add(Me.txtGOPSize)
        Me.GB5.Controls.Add(Me.Label17)
        Me.GB5.Controls.Add(Me.Label14)
        Me.GB5.Controls.Add(Me.cbAspect)
        Me.GB5.Controls.Add(Me.txtBFrames)
        Me.GB5.Location = New System.Drawing.Point(12, 174)
        Me.GB5.Name = "GB5"
        Me.GB5.Size = New System.Drawing.Size(224, 93)
        Me.GB5.TabIndex = 10
        Me.GB5.TabStop = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(94, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 48
        Me.Label7.Text = "GOP Size"
        '
        'txtGOPSize
        '
        Me.txtGOPSize.Location = New System.Drawing.Point(16, 10)
        Me.txtGOPSize.Name = "txtGOPSize"
        Me.txtGOPSize.Size = New System.Drawing.Size(54, 20)
        Me.txtGOPSize.TabIndex = 11
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(125, 67)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(96, 16)
        Me.Label17.TabIndex = 36
        Me.Label17.Text = "Aspect Ratio"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(94, 39)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 16)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "Max B-Frames"
        '
        'cbAspect
        '
        Me.cbAspect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAspect.Location = New System.Drawing.Point(16, 62)
        Me.cbAspect.Name = "cbAspect"
        Me.cbAspect.Size = New System.Drawing.Size(96, 21)
        Me.cbAspect.TabIndex = 13
        '
        'txtBFrames
        '
        Me.txtBFrames.Location = New System.Drawing.Point(16, 36)
        Me.txtBFrames.Name = "txtBFrames"
        Me.txtBFrames.Size = New System.Drawing.Size(41, 20)
        Me.txtBFrames.TabIndex = 12
        '
        'GB6
        '
        Me.GB6.Controls.Add(Me.chkTff)
        Me.GB6.Controls.Add(Me.Label8)
        Me.GB6.Controls.Add(Me.cbDC)
        Me.GB6.Controls.Add(Me.Label5)
        Me.GB6.Controls.Add(Me.chkInterlace)
        Me.GB6.Location = New System.Drawing.Point(242, 174)
        Me.GB6.Name = "GB6"
        Me.GB6.Size = New System.Drawing.Size(360, 93)
        Me.GB6.TabIndex = 14
        Me.GB6.TabStop = False
        '
        'chkTff
        '
        Me.chkTff.Location = New System.Drawing.Point(6, 49)
        Me.chkTff.Name = "chkTff"
        Me.chkTff.Size = New System.Drawing.Size(128, 25)
        Me.chkTff.TabIndex = 17
        Me.chkTff.Text = "Top Field First"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(6, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(192, 16)
        Me.Label8.TabIndex = 50
        Me.Label8.Text = "MPEG-2 Only Settings"
        '
        'cbDC
        '
        Me.cbDC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDC.Location = New System.Drawing.Point(140, 25)
        Me.cbDC.Name = "cbDC"
        Me.cbDC.Size = New System.Drawing.Size(64, 21)
        Me.cbDC.TabIndex = 16
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(220, 33)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 16)
        Me.Label5.TabIndex = 48
        Me.Label5.Text = "DC Precision"
        '
        'chkInterlace
        '
        Me.chkInterlace.Location = New System.Drawing.Point(6, 19)
        Me.chkInterlace.Name = "chkInterlace"
        Me.chkInterlace.Size = New System.Drawing.Size(128, 30)
        Me.chkInterlace.TabIndex = 15
        Me.chkInterlace.Text = "Interlaced Encoding"
        '
        'GB7
        '
        Me.GB7.Controls.Add(Me.chkSceneDetect)
        Me.GB7.Controls.Add(Me.chkGOPClosed)
        Me.GB7.Location = New System.Drawing.Point(12, 273)
        Me.GB7.Name = "GB7"
        Me.GB7.Size = New System.Drawing.Size(264, 56)
        Me.GB7.TabIndex = 18
        Me.GB7.TabStop = False
        '
        'chkSceneDetect
        '
        Me.chkSceneDetect.Location = New System.Drawing.Point(120, 16)
        Me.chkSceneDetect.Name = "chkSceneDetect"
        Me.chkSceneDetect.Size = New System.Drawing.Size(120, 32)
        Me.chkSceneDetect.TabIndex = 20
        Me.chkSceneDetect.Text = "Scene Detection"
        '
        'chkGOPClosed
        '
        Me.chkGOPClosed.Location = New System.Drawing.Point(8, 16)
        Me.chkGOPClosed.Name = "chkGOPClosed"
        Me.chkGOPClosed.Size = New System.Drawing.Size(88, 32)
        Me.chkGOPClosed.TabIndex = 19
        Me.chkGOPClosed.Text = "GOP Closed"
        '
        'GB8
        '
        Me.GB8.Controls.Add(Me.chkAutoMaxBitRate)
        Me.GB8.Controls.Add(Me.txtMaxBitrate)
        Me.GB8.Controls.Add(Me.Label9)
        Me.GB8.Location = New System.Drawing.Point(282, 273)
        Me.GB8.Name = "GB8"
        Me.GB8.Size = New System.Drawing.Size(320, 56)
        Me.GB8.TabIndex = 21
        Me.GB8.TabStop = False
        '
        'chkAutoMaxBitRate
        '
        Me.chkAutoMaxBitRate.Location = New System.Drawing.Point(8, 16)
        Me.chkAutoMaxBitRate.Name = "chkAutoMaxBitRate"
        Me.chkAutoMaxBitRate.Size = New System.Drawing.Size(112, 32)
        Me.chkAutoMaxBitRate.TabIndex = 22
        Me.chkAutoMaxBitRate.Text = "Auto Max Bitrate"
        '
        'txtMaxBitrate
        '
        Me.txtMaxBitrate.Location = New System.Drawing.Point(128, 20)
        Me.txtMaxBitrate.Name = "txtMaxBitrate"
        Me.txtMaxBitrate.Size = New System.Drawing.Size(72, 20)
        Me.txtMaxBitrate.TabIndex = 23
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(208, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 16)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Max Bitrate (kbps)"
        '
        'GB9
        '
        Me.GB9.Controls.Add(Me.cbAudioBitrate)
        Me.GB9.Controls.Add(Me.Label12)
        Me.GB9.Controls.Add(Me.cbAudio)
        Me.GB9.Controls.Add(Me.Label10)
        Me.GB9.Location = New System.Drawing.Point(12, 335)
        Me.GB9.Name = "GB9"
        Me.GB9.Size = New System.Drawing.Size(264, 96)
        Me.GB9.TabIndex = 24
        Me.GB9.TabStop = False
        '
        'cbAudioBitrate
        '
        Me.cbAudioBitrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAudioBitrate.Location = New System.Drawing.Point(8, 49)
        Me.cbAudioBitrate.Name = "cbAudioBitrate"
        Me.cbAudioBitrate.Size = New System.Drawing.Size(128, 21)
        Me.cbAudioBitrate.TabIndex = 26
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(152, 57)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(104, 16)
        Me.Label12.TabIndex = 41
        Me.Label12.Text = "Audio Bitrate (kbps)"
        '
        'cbAudio
        '
        Me.cbAudio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAudio.Location = New System.Drawing.Point(8, 16)
        Me.cbAudio.Name = "cbAudio"
        Me.cbAudio.Size = New System.Drawing.Size(128, 21)
        Me.cbAudio.TabIndex = 25
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(152, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(92, 16)
        Me.Label10.TabIndex = 37
        Me.Label10.Text = "Audio Codec"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(150, 55)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 16)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Priority"
        '
        'cbPriority
        '
        Me.cbPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPriority.Location = New System.Drawing.Point(6, 50)
        Me.cbPriority.Name = "cbPriority"
        Me.cbPriority.Size = New System.Drawing.Size(136, 21)
        Me.cbPriority.TabIndex = 32
        '
        'GB10
        '
        Me.GB10.Controls.Add(Me.Label4)
        Me.GB10.Controls.Add(Me.txtCustMatrix)
        Me.GB10.Controls.Add(Me.chkQLB)
        Me.GB10.Controls.Add(Me.btnLoadCM)
        Me.GB10.Location = New System.Drawing.Point(282, 335)
        Me.GB10.Name = "GB10"
        Me.GB10.Size = New System.Drawing.Size(320, 96)
        Me.GB10.TabIndex = 27
        Me.GB10.TabStop = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(192, 16)
        Me.Label4.TabIndex = 57
        Me.Label4.Text = "Load Custom Matrix (XVID Type)"
        '
        'txtCustMatrix
        '
        Me.txtCustMatrix.Location = New System.Drawing.Point(8, 62)
        Me.txtCustMatrix.Name = "txtCustMatrix"
        Me.txtCustMatrix.ReadOnly = True
        Me.txtCustMatrix.Size = New System.Drawing.Size(216, 20)
        Me.txtCustMatrix.TabIndex = 45
        '
        'chkQLB
        '
        Me.chkQLB.Location = New System.Drawing.Point(11, 13)
        Me.chkQLB.Name = "chkQLB"
        Me.chkQLB.Size = New System.Drawing.Size(125, 24)
        Me.chkQLB.TabIndex = 28
        Me.chkQLB.Text = "Use QLB Matrix"
        '
        'btnLoadCM
        '
        Me.btnLoadCM.Location = New System.Drawing.Point(240, 60)
        Me.btnLoadCM.Name = "btnLoadCM"
        Me.btnLoadCM.Size = New System.Drawing.Size(32, 24)
        Me.btnLoadCM.TabIndex = 29
        Me.btnLoadCM.Text = "...."
        '
        'GB11
        '
        Me.GB11.Controls.Add(Me.Label6)
        Me.GB11.Controls.Add(Me.cbMux)
        Me.GB11.Controls.Add(Me.Label11)
        Me.GB11.Controls.Add(Me.cbPriority)
        Me.GB11.Location = New System.Drawing.Point(12, 437)
        Me.GB11.Name = "GB11"
        Me.GB11.Size = New System.Drawing.Size(280, 88)
        Me.GB11.TabIndex = 30
        Me.GB11.TabStop = False
        '
        'cbMux
        '
        Me.cbMux.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMux.Location = New System.Drawing.Point(6, 19)
        Me.cbMux.Name = "cbMux"
        Me.cbMux.Size = New System.Drawing.Size(128, 21)
        Me.cbMux.TabIndex = 31
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(150, 27)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 16)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "Mux Profile"
        '
        'GB12
        '
        Me.GB12.Controls.Add(Me.chkSilent)
        Me.GB12.Location = New System.Drawing.Point(298, 437)
        Me.GB12.Name = "GB12"
        Me.GB12.Size = New System.Drawing.Size(304, 88)
        Me.GB12.TabIndex = 33
        Me.GB12.TabStop = False
        '
        'chkSilent
        '
        Me.chkSilent.Location = New System.Drawing.Point(22, 38)
        Me.chkSilent.Name = "chkSilent"
        Me.chkSilent.Size = New System.Drawing.Size(120, 16)
        Me.chkSilent.TabIndex = 34
        Me.chkSilent.Text = "Silent mode"
        '
        'GB1
        '
        Me.GB1.Controls.Add(Me.btnDest)
        Me.GB1.Controls.Add(Me.Label1)
        Me.GB1.Controls.Add(Me.Label2)
        Me.GB1.Controls.Add(Me.txtAVSInput)
        Me.GB1.Controls.Add(Me.txtDestFile)
        Me.GB1.Location = New System.Drawing.Point(12, 3)
        Me.GB1.Name = "GB1"
        Me.GB1.Size = New System.Drawing.Size(590, 64)
        Me.GB1.TabIndex = 100
        Me.GB1.TabStop = False
        '
        'btnDest
        '
        Me.btnDest.Location = New System.Drawing.Point(542, 31)
        Me.btnDest.Name = "btnDest"
        Me.btnDest.Size = New System.Drawing.Size(32, 24)
        Me.btnDest.TabIndex = 103
        Me.btnDest.Text = "...."
        '
        'frmQuencInTShedArgs
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(614, 573)
        Me.Controls.Add(Me.GB1)
        Me.Controls.Add(Me.GB11)
        Me.Controls.Add(Me.GB12)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.GB9)
        Me.Controls.Add(Me.GB10)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GB7)
        Me.Controls.Add(Me.GB8)
        Me.Controls.Add(Me.GB5)
        Me.Controls.Add(Me.GB6)
        Me.Controls.Add(Me.GB4)
        Me.Controls.Add(Me.GB2)
        Me.Controls.Add(Me.GB3)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmQuencInTShedArgs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Quenc Arguments"
        Me.GB2.ResumeLayout(False)
        Me.GB3.ResumeLayout(False)
        Me.GB3.PerformLayout()
        Me.GB4.ResumeLayout(False)
        Me.GB5.ResumeLayout(False)
        Me.GB5.PerformLayout()
        Me.GB6.ResumeLayout(False)
        Me.GB7.ResumeLayout(False)
        Me.GB8.ResumeLayout(False)
        Me.GB8.PerformLayout()
        Me.GB9.ResumeLayout(False)
        Me.GB10.ResumeLayout(False)
        Me.GB10.PerformLayout()
        Me.GB11.ResumeLayout(False)
        Me.GB12.ResumeLayout(False)
        Me.GB1.ResumeLayout(False)
        Me.GB1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
