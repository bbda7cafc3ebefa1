<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFFMpegInTShedArgs
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFFMpegInTShedArgs))
        Me.GB2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbSampleRate = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbAudioBitrate = New System.Windows.Forms.ComboBox()
        Me.GB1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbAudioCodecs = New System.Windows.Forms.ComboBox()
        Me.GB3 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbAudioChannels = New System.Windows.Forms.ComboBox()
        Me.GB4 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbAudioMap = New System.Windows.Forms.ComboBox()
        Me.btnPerformTask = New System.Windows.Forms.Button()
        Me.cbPerformTask = New System.Windows.Forms.ComboBox()
        Me.GB5 = New System.Windows.Forms.GroupBox()
        Me.chkKeepExtension = New System.Windows.Forms.CheckBox()
        Me.lblCurrFile = New System.Windows.Forms.Label()
        Me.lblFile = New System.Windows.Forms.Label()
        Me.GB2.SuspendLayout()
        Me.GB1.SuspendLayout()
        Me.GB3.SuspendLayout()
        Me.GB4.SuspendLayout()
        Me.GB5.SuspendLayout()
        Me.SuspendLayout()
        '
        'GB2
        '
        Me.GB2.Controls.Add(Me.Label1)
        Me.GB2.Controls.Add(Me.cbSampleRate)
        Me.GB2.Controls.Add(Me.Label2)
        Me.GB2.Controls.Add(Me.cbAudioBitrate)
        Me.GB2.Location = New System.Drawing.Point(192, 35)
        Me.GB2.Name = "GB2"
        Me.GB2.Size = New System.Drawing.Size(244, 74)
        Me.GB2.TabIndex = 2
        Me.GB2.TabStop = False
        Me.GB2.Text = "Audio Bitrate"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(120, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Sample Rate"
        '
        'cbSampleRate
        '
        Me.cbSampleRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSampleRate.Location = New System.Drawing.Point(123, 34)
        Me.cbSampleRate.Name = "cbSampleRate"
        Me.cbSampleRate.Size = New System.Drawing.Size(96, 21)
        Me.cbSampleRate.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "Bitrate"
        '
        'cbAudioBitrate
        '
        Me.cbAudioBitrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAudioBitrate.Location = New System.Drawing.Point(18, 34)
        Me.cbAudioBitrate.Name = "cbAudioBitrate"
        Me.cbAudioBitrate.Size = New System.Drawing.Size(96, 21)
        Me.cbAudioBitrate.TabIndex = 3
        '
        'GB1
        '
        Me.GB1.Controls.Add(Me.Label4)
        Me.GB1.Controls.Add(Me.cbAudioCodecs)
        Me.GB1.Location = New System.Drawing.Point(12, 35)
        Me.GB1.Name = "GB1"
        Me.GB1.Size = New System.Drawing.Size(174, 74)
        Me.GB1.TabIndex = 0
        Me.GB1.TabStop = False
        Me.GB1.Text = "Audio Codecs"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 40
        Me.Label4.Text = "Codecs"
        '
        'cbAudioCodecs
        '
        Me.cbAudioCodecs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAudioCodecs.Location = New System.Drawing.Point(18, 34)
        Me.cbAudioCodecs.Name = "cbAudioCodecs"
        Me.cbAudioCodecs.Size = New System.Drawing.Size(96, 21)
        Me.cbAudioCodecs.TabIndex = 1
        '
        'GB3
        '
        Me.GB3.Controls.Add(Me.Label3)
        Me.GB3.Controls.Add(Me.cbAudioChannels)
        Me.GB3.Location = New System.Drawing.Point(12, 115)
        Me.GB3.Name = "GB3"
        Me.GB3.Size = New System.Drawing.Size(174, 74)
        Me.GB3.TabIndex = 5
        Me.GB3.TabStop = False
        Me.GB3.Text = "Audio Channels"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Channels"
        '
        'cbAudioChannels
        '
        Me.cbAudioChannels.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAudioChannels.Location = New System.Drawing.Point(18, 34)
        Me.cbAudioChannels.Name = "cbAudioChannels"
        Me.cbAudioChannels.Size = New System.Drawing.Size(96, 21)
        Me.cbAudioChannels.TabIndex = 6
        '
        'GB4
        '
        Me.GB4.Controls.Add(Me.Label5)
        Me.GB4.Controls.Add(Me.cbAudioMap)
        Me.GB4.Location = New System.Drawing.Point(206, 115)
        Me.GB4.Name = "GB4"
        Me.GB4.Size = New System.Drawing.Size(230, 74)
        Me.GB4.TabIndex = 7
        Me.GB4.TabStop = False
        Me.GB4.Text = "Audio Mappings"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "Map"
        '
        'cbAudioMap
        '
        Me.cbAudioMap.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAudioMap.Location = New System.Drawing.Point(18, 34)
        Me.cbAudioMap.Name = "cbAudioMap"
        Me.cbAudioMap.Size = New System.Drawing.Size(96, 21)
        Me.cbAudioMap.TabIndex = 8
        '
        'btnPerformTask
        '
        Me.btnPerformTask.Location = New System.Drawing.Point(344, 223)
        Me.btnPerformTask.Name = "btnPerformTask"
        Me.btnPerformTask.Size = New System.Drawing.Size(93, 21)
        Me.btnPerformTask.TabIndex = 12
        Me.btnPerformTask.Text = "Perform Task"
        Me.btnPerformTask.UseVisualStyleBackColor = True
        '
        'cbPerformTask
        '
        Me.cbPerformTask.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPerformTask.Location = New System.Drawing.Point(242, 223)
        Me.cbPerformTask.Name = "cbPerformTask"
        Me.cbPerformTask.Size = New System.Drawing.Size(96, 21)
        Me.cbPerformTask.TabIndex = 11
        '
        'GB5
        '
        Me.GB5.Controls.Add(Me.chkKeepExtension)
        Me.GB5.Location = New System.Drawing.Point(12, 195)
        Me.GB5.Name = "GB5"
        Me.GB5.Size = New System.Drawing.Size(204, 49)
        Me.GB5.TabIndex = 9
        Me.GB5.TabStop = False
        '
        'chkKeepExtension
        '
        Me.chkKeepExtension.AutoSize = True
        Me.chkKeepExtension.Location = New System.Drawing.Point(6, 19)
        Me.chkKeepExtension.Name = "chkKeepExtension"
        Me.chkKeepExtension.Size = New System.Drawing.Size(172, 17)
        Me.chkKeepExtension.TabIndex = 10
        Me.chkKeepExtension.Text = "Keep extension in output name"
        Me.chkKeepExtension.UseVisualStyleBackColor = True
        '
        'lblCurrFile
        '
        Me.lblCurrFile.AutoSize = True
        Me.lblCurrFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCurrFile.Location = New System.Drawing.Point(42, 9)
        Me.lblCurrFile.Name = "lblCurrFile"
        Me.lblCurrFile.Size = New System.Drawing.Size(23, 13)
        Me.lblCurrFile.TabIndex = 23
        Me.lblCurrFile.Text = "File"
        '
        'lblFile
        '
        Me.lblFile.AutoSize = True
        Me.lblFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFile.Location = New System.Drawing.Point(15, 9)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(31, 13)
        Me.lblFile.TabIndex = 22
        Me.lblFile.Text = "File:"
        '
        'frmFFMpegInTShedArgs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(461, 275)
        Me.Controls.Add(Me.lblCurrFile)
        Me.Controls.Add(Me.lblFile)
        Me.Controls.Add(Me.GB5)
        Me.Controls.Add(Me.btnPerformTask)
        Me.Controls.Add(Me.cbPerformTask)
        Me.Controls.Add(Me.GB4)
        Me.Controls.Add(Me.GB3)
        Me.Controls.Add(Me.GB1)
        Me.Controls.Add(Me.GB2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmFFMpegInTShedArgs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FFMpeg Arguments"
        Me.GB2.ResumeLayout(False)
        Me.GB2.PerformLayout()
        Me.GB1.ResumeLayout(False)
        Me.GB1.PerformLayout()
        Me.GB3.ResumeLayout(False)
        Me.GB3.PerformLayout()
        Me.GB4.ResumeLayout(False)
        Me.GB4.PerformLayout()
        Me.GB5.ResumeLayout(False)
        Me.GB5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GB2 As System.Windows.Forms.GroupBox
    Friend WithEvents cbAudioBitrate As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbSampleRate As System.Windows.Forms.ComboBox
    Friend WithEvents GB1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbAudioCodecs As System.Windows.Forms.ComboBox
    Friend WithEvents GB3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbAudioChannels As System.Windows.Forms.ComboBox
    Friend WithEvents GB4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbAudioMap As System.Windows.Forms.ComboBox
    Friend WithEvents btnPerformTask As System.Windows.Forms.Button
    Friend WithEvents cbPerformTask As System.Windows.Forms.ComboBox
    Friend WithEvents GB5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkKeepExtension As System.Windows.Forms.CheckBox
    Friend WithEvents lblCurrFile As System.Windows.Forms.Label
    Friend WithEvents lblFile As System.Windows.Forms.Label
End Class
