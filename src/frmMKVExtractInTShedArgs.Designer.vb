<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMKVExtractInTShedArgs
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMKVExtractInTShedArgs))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cbVideoTrackID = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbVideoExt = New System.Windows.Forms.ComboBox
        Me.chkVideoExtract = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cbAudio1TrackID = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbAudio1Ext = New System.Windows.Forms.ComboBox
        Me.chkAudio1Extract = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cbAudio2TrackID = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cbAudio2Ext = New System.Windows.Forms.ComboBox
        Me.chkAudio2Extract = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.cbSub1TrackID = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cbSub1Ext = New System.Windows.Forms.ComboBox
        Me.chkSub1Extract = New System.Windows.Forms.CheckBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.cbSub2TrackID = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.cbSub2Ext = New System.Windows.Forms.ComboBox
        Me.chkSub2Extract = New System.Windows.Forms.CheckBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.cbSub3TrackID = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.cbSub3Ext = New System.Windows.Forms.ComboBox
        Me.chkSub3Extract = New System.Windows.Forms.CheckBox
        Me.cbPerformTask = New System.Windows.Forms.ComboBox
        Me.btnPerformTask = New System.Windows.Forms.Button
        Me.lblFile = New System.Windows.Forms.Label
        Me.lblCurrFile = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbVideoTrackID)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cbVideoExt)
        Me.GroupBox1.Controls.Add(Me.chkVideoExtract)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 35)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(450, 55)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Video"
        '
        'cbVideoTrackID
        '
        Me.cbVideoTrackID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbVideoTrackID.Location = New System.Drawing.Point(328, 26)
        Me.cbVideoTrackID.Name = "cbVideoTrackID"
        Me.cbVideoTrackID.Size = New System.Drawing.Size(96, 21)
        Me.cbVideoTrackID.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(325, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Track ID"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(154, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "Extension"
        '
        'cbVideoExt
        '
        Me.cbVideoExt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbVideoExt.Location = New System.Drawing.Point(157, 26)
        Me.cbVideoExt.Name = "cbVideoExt"
        Me.cbVideoExt.Size = New System.Drawing.Size(96, 21)
        Me.cbVideoExt.TabIndex = 1
        '
        'chkVideoExtract
        '
        Me.chkVideoExtract.AutoSize = True
        Me.chkVideoExtract.Location = New System.Drawing.Point(19, 30)
        Me.chkVideoExtract.Name = "chkVideoExtract"
        Me.chkVideoExtract.Size = New System.Drawing.Size(59, 17)
        Me.chkVideoExtract.TabIndex = 0
        Me.chkVideoExtract.Text = "Extract"
        Me.chkVideoExtract.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbAudio1TrackID)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.cbAudio1Ext)
        Me.GroupBox2.Controls.Add(Me.chkAudio1Extract)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 96)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(450, 53)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Audio 1"
        '
        'cbAudio1TrackID
        '
        Me.cbAudio1TrackID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAudio1TrackID.Location = New System.Drawing.Point(328, 25)
        Me.cbAudio1TrackID.Name = "cbAudio1TrackID"
        Me.cbAudio1TrackID.Size = New System.Drawing.Size(96, 21)
        Me.cbAudio1TrackID.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(325, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Track ID"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(154, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 39
        Me.Label4.Text = "Extension"
        '
        'cbAudio1Ext
        '
        Me.cbAudio1Ext.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAudio1Ext.Location = New System.Drawing.Point(157, 25)
        Me.cbAudio1Ext.Name = "cbAudio1Ext"
        Me.cbAudio1Ext.Size = New System.Drawing.Size(96, 21)
        Me.cbAudio1Ext.TabIndex = 4
        '
        'chkAudio1Extract
        '
        Me.chkAudio1Extract.AutoSize = True
        Me.chkAudio1Extract.Location = New System.Drawing.Point(19, 29)
        Me.chkAudio1Extract.Name = "chkAudio1Extract"
        Me.chkAudio1Extract.Size = New System.Drawing.Size(59, 17)
        Me.chkAudio1Extract.TabIndex = 3
        Me.chkAudio1Extract.Text = "Extract"
        Me.chkAudio1Extract.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cbAudio2TrackID)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.cbAudio2Ext)
        Me.GroupBox3.Controls.Add(Me.chkAudio2Extract)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 155)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(450, 56)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Audio 2"
        '
        'cbAudio2TrackID
        '
        Me.cbAudio2TrackID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAudio2TrackID.Location = New System.Drawing.Point(328, 26)
        Me.cbAudio2TrackID.Name = "cbAudio2TrackID"
        Me.cbAudio2TrackID.Size = New System.Drawing.Size(96, 21)
        Me.cbAudio2TrackID.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(325, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "Track ID"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(154, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 39
        Me.Label6.Text = "Extension"
        '
        'cbAudio2Ext
        '
        Me.cbAudio2Ext.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAudio2Ext.Location = New System.Drawing.Point(157, 26)
        Me.cbAudio2Ext.Name = "cbAudio2Ext"
        Me.cbAudio2Ext.Size = New System.Drawing.Size(96, 21)
        Me.cbAudio2Ext.TabIndex = 7
        '
        'chkAudio2Extract
        '
        Me.chkAudio2Extract.AutoSize = True
        Me.chkAudio2Extract.Location = New System.Drawing.Point(19, 30)
        Me.chkAudio2Extract.Name = "chkAudio2Extract"
        Me.chkAudio2Extract.Size = New System.Drawing.Size(59, 17)
        Me.chkAudio2Extract.TabIndex = 6
        Me.chkAudio2Extract.Text = "Extract"
        Me.chkAudio2Extract.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cbSub1TrackID)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.cbSub1Ext)
        Me.GroupBox4.Controls.Add(Me.chkSub1Extract)
        Me.GroupBox4.Location = New System.Drawing.Point(13, 217)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(450, 57)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Subtitle 1"
        '
        'cbSub1TrackID
        '
        Me.cbSub1TrackID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSub1TrackID.Location = New System.Drawing.Point(328, 27)
        Me.cbSub1TrackID.Name = "cbSub1TrackID"
        Me.cbSub1TrackID.Size = New System.Drawing.Size(96, 21)
        Me.cbSub1TrackID.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(325, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 13)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "Track ID"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(154, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 13)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = "Extension"
        '
        'cbSub1Ext
        '
        Me.cbSub1Ext.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSub1Ext.Location = New System.Drawing.Point(157, 27)
        Me.cbSub1Ext.Name = "cbSub1Ext"
        Me.cbSub1Ext.Size = New System.Drawing.Size(96, 21)
        Me.cbSub1Ext.TabIndex = 10
        '
        'chkSub1Extract
        '
        Me.chkSub1Extract.AutoSize = True
        Me.chkSub1Extract.Location = New System.Drawing.Point(19, 31)
        Me.chkSub1Extract.Name = "chkSub1Extract"
        Me.chkSub1Extract.Size = New System.Drawing.Size(59, 17)
        Me.chkSub1Extract.TabIndex = 9
        Me.chkSub1Extract.Text = "Extract"
        Me.chkSub1Extract.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cbSub2TrackID)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Controls.Add(Me.cbSub2Ext)
        Me.GroupBox5.Controls.Add(Me.chkSub2Extract)
        Me.GroupBox5.Location = New System.Drawing.Point(13, 280)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(450, 56)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Subtitle 2"
        '
        'cbSub2TrackID
        '
        Me.cbSub2TrackID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSub2TrackID.Location = New System.Drawing.Point(328, 26)
        Me.cbSub2TrackID.Name = "cbSub2TrackID"
        Me.cbSub2TrackID.Size = New System.Drawing.Size(96, 21)
        Me.cbSub2TrackID.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(325, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "Track ID"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(154, 10)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 13)
        Me.Label10.TabIndex = 39
        Me.Label10.Text = "Extension"
        '
        'cbSub2Ext
        '
        Me.cbSub2Ext.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSub2Ext.Location = New System.Drawing.Point(157, 26)
        Me.cbSub2Ext.Name = "cbSub2Ext"
        Me.cbSub2Ext.Size = New System.Drawing.Size(96, 21)
        Me.cbSub2Ext.TabIndex = 13
        '
        'chkSub2Extract
        '
        Me.chkSub2Extract.AutoSize = True
        Me.chkSub2Extract.Location = New System.Drawing.Point(19, 30)
        Me.chkSub2Extract.Name = "chkSub2Extract"
        Me.chkSub2Extract.Size = New System.Drawing.Size(59, 17)
        Me.chkSub2Extract.TabIndex = 12
        Me.chkSub2Extract.Text = "Extract"
        Me.chkSub2Extract.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.cbSub3TrackID)
        Me.GroupBox6.Controls.Add(Me.Label11)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Controls.Add(Me.cbSub3Ext)
        Me.GroupBox6.Controls.Add(Me.chkSub3Extract)
        Me.GroupBox6.Location = New System.Drawing.Point(13, 342)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(450, 55)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Subtitle 3"
        '
        'cbSub3TrackID
        '
        Me.cbSub3TrackID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSub3TrackID.Location = New System.Drawing.Point(328, 26)
        Me.cbSub3TrackID.Name = "cbSub3TrackID"
        Me.cbSub3TrackID.Size = New System.Drawing.Size(96, 21)
        Me.cbSub3TrackID.TabIndex = 17
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(325, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 13)
        Me.Label11.TabIndex = 40
        Me.Label11.Text = "Track ID"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(154, 10)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 13)
        Me.Label12.TabIndex = 39
        Me.Label12.Text = "Extension"
        '
        'cbSub3Ext
        '
        Me.cbSub3Ext.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSub3Ext.Location = New System.Drawing.Point(157, 26)
        Me.cbSub3Ext.Name = "cbSub3Ext"
        Me.cbSub3Ext.Size = New System.Drawing.Size(96, 21)
        Me.cbSub3Ext.TabIndex = 16
        '
        'chkSub3Extract
        '
        Me.chkSub3Extract.AutoSize = True
        Me.chkSub3Extract.Location = New System.Drawing.Point(19, 30)
        Me.chkSub3Extract.Name = "chkSub3Extract"
        Me.chkSub3Extract.Size = New System.Drawing.Size(59, 17)
        Me.chkSub3Extract.TabIndex = 15
        Me.chkSub3Extract.Text = "Extract"
        Me.chkSub3Extract.UseVisualStyleBackColor = True
        '
        'cbPerformTask
        '
        Me.cbPerformTask.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPerformTask.Location = New System.Drawing.Point(268, 402)
        Me.cbPerformTask.Name = "cbPerformTask"
        Me.cbPerformTask.Size = New System.Drawing.Size(96, 21)
        Me.cbPerformTask.TabIndex = 18
        '
        'btnPerformTask
        '
        Me.btnPerformTask.Location = New System.Drawing.Point(370, 402)
        Me.btnPerformTask.Name = "btnPerformTask"
        Me.btnPerformTask.Size = New System.Drawing.Size(93, 21)
        Me.btnPerformTask.TabIndex = 19
        Me.btnPerformTask.Text = "Perform Task"
        Me.btnPerformTask.UseVisualStyleBackColor = True
        '
        'lblFile
        '
        Me.lblFile.AutoSize = True
        Me.lblFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFile.Location = New System.Drawing.Point(12, 8)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(31, 13)
        Me.lblFile.TabIndex = 20
        Me.lblFile.Text = "File:"
        '
        'lblCurrFile
        '
        Me.lblCurrFile.AutoSize = True
        Me.lblCurrFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCurrFile.Location = New System.Drawing.Point(39, 8)
        Me.lblCurrFile.Name = "lblCurrFile"
        Me.lblCurrFile.Size = New System.Drawing.Size(23, 13)
        Me.lblCurrFile.TabIndex = 21
        Me.lblCurrFile.Text = "File"
        '
        'frmMKVExtractInTShedArgs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(473, 435)
        Me.Controls.Add(Me.lblCurrFile)
        Me.Controls.Add(Me.lblFile)
        Me.Controls.Add(Me.btnPerformTask)
        Me.Controls.Add(Me.cbPerformTask)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMKVExtractInTShedArgs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MKVExtract Arguments"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkVideoExtract As CheckBox
    Friend WithEvents cbVideoTrackID As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbVideoExt As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cbAudio1TrackID As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbAudio1Ext As System.Windows.Forms.ComboBox
    Friend WithEvents chkAudio1Extract As CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cbAudio2TrackID As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbAudio2Ext As System.Windows.Forms.ComboBox
    Friend WithEvents chkAudio2Extract As CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cbSub1TrackID As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbSub1Ext As System.Windows.Forms.ComboBox
    Friend WithEvents chkSub1Extract As CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cbSub2TrackID As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbSub2Ext As System.Windows.Forms.ComboBox
    Friend WithEvents chkSub2Extract As CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents cbSub3TrackID As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cbSub3Ext As System.Windows.Forms.ComboBox
    Friend WithEvents chkSub3Extract As CheckBox
    Friend WithEvents cbPerformTask As System.Windows.Forms.ComboBox
    Friend WithEvents btnPerformTask As System.Windows.Forms.Button
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents lblCurrFile As System.Windows.Forms.Label
End Class
