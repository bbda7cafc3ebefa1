<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDGPulldownInTShed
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDGPulldownInTShed))
        Me.GB1 = New System.Windows.Forms.GroupBox
        Me.chkInPlace = New System.Windows.Forms.CheckBox
        Me.chkTFF = New System.Windows.Forms.CheckBox
        Me.cbExtensions = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnDest = New System.Windows.Forms.Button
        Me.txtDest = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDestFPS = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtSourceFPS = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnSource = New System.Windows.Forms.Button
        Me.txtSource = New System.Windows.Forms.TextBox
        Me.lblSourceFolder = New System.Windows.Forms.Label
        Me.btnPulldown = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.GB1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GB1
        '
        Me.GB1.Controls.Add(Me.chkInPlace)
        Me.GB1.Controls.Add(Me.chkTFF)
        Me.GB1.Controls.Add(Me.cbExtensions)
        Me.GB1.Controls.Add(Me.Label4)
        Me.GB1.Controls.Add(Me.btnDest)
        Me.GB1.Controls.Add(Me.txtDest)
        Me.GB1.Controls.Add(Me.Label3)
        Me.GB1.Controls.Add(Me.txtDestFPS)
        Me.GB1.Controls.Add(Me.Label2)
        Me.GB1.Controls.Add(Me.txtSourceFPS)
        Me.GB1.Controls.Add(Me.Label1)
        Me.GB1.Controls.Add(Me.btnSource)
        Me.GB1.Controls.Add(Me.txtSource)
        Me.GB1.Controls.Add(Me.lblSourceFolder)
        Me.GB1.Location = New System.Drawing.Point(12, 12)
        Me.GB1.Name = "GB1"
        Me.GB1.Size = New System.Drawing.Size(500, 218)
        Me.GB1.TabIndex = 0
        Me.GB1.TabStop = False
        '
        'chkInPlace
        '
        Me.chkInPlace.AutoSize = True
        Me.chkInPlace.Location = New System.Drawing.Point(245, 150)
        Me.chkInPlace.Name = "chkInPlace"
        Me.chkInPlace.Size = New System.Drawing.Size(205, 17)
        Me.chkInPlace.TabIndex = 5
        Me.chkInPlace.Text = "Modify file in place (see TShed Guide)"
        Me.chkInPlace.UseVisualStyleBackColor = True
        '
        'chkTFF
        '
        Me.chkTFF.AutoSize = True
        Me.chkTFF.Checked = True
        Me.chkTFF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTFF.Location = New System.Drawing.Point(18, 150)
        Me.chkTFF.Name = "chkTFF"
        Me.chkTFF.Size = New System.Drawing.Size(86, 17)
        Me.chkTFF.TabIndex = 4
        Me.chkTFF.Text = "Top field first"
        Me.chkTFF.UseVisualStyleBackColor = True
        '
        'cbExtensions
        '
        Me.cbExtensions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbExtensions.FormattingEnabled = True
        Me.cbExtensions.Location = New System.Drawing.Point(91, 188)
        Me.cbExtensions.Name = "cbExtensions"
        Me.cbExtensions.Size = New System.Drawing.Size(128, 21)
        Me.cbExtensions.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 196)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 101
        Me.Label4.Text = "Extension"
        '
        'btnDest
        '
        Me.btnDest.Location = New System.Drawing.Point(446, 74)
        Me.btnDest.Name = "btnDest"
        Me.btnDest.Size = New System.Drawing.Size(37, 19)
        Me.btnDest.TabIndex = 100
        Me.btnDest.Text = "..."
        Me.btnDest.UseVisualStyleBackColor = True
        '
        'txtDest
        '
        Me.txtDest.Location = New System.Drawing.Point(89, 74)
        Me.txtDest.Name = "txtDest"
        Me.txtDest.Size = New System.Drawing.Size(339, 20)
        Me.txtDest.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Output folder"
        '
        'txtDestFPS
        '
        Me.txtDestFPS.Location = New System.Drawing.Point(331, 104)
        Me.txtDestFPS.Name = "txtDestFPS"
        Me.txtDestFPS.Size = New System.Drawing.Size(60, 20)
        Me.txtDestFPS.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(242, 111)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Destination FPS"
        '
        'txtSourceFPS
        '
        Me.txtSourceFPS.Location = New System.Drawing.Point(89, 108)
        Me.txtSourceFPS.Name = "txtSourceFPS"
        Me.txtSourceFPS.Size = New System.Drawing.Size(60, 20)
        Me.txtSourceFPS.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 115)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Source FPS"
        '
        'btnSource
        '
        Me.btnSource.Location = New System.Drawing.Point(446, 43)
        Me.btnSource.Name = "btnSource"
        Me.btnSource.Size = New System.Drawing.Size(37, 19)
        Me.btnSource.TabIndex = 100
        Me.btnSource.Text = "..."
        Me.btnSource.UseVisualStyleBackColor = True
        '
        'txtSource
        '
        Me.txtSource.Location = New System.Drawing.Point(89, 43)
        Me.txtSource.Name = "txtSource"
        Me.txtSource.Size = New System.Drawing.Size(339, 20)
        Me.txtSource.TabIndex = 0
        '
        'lblSourceFolder
        '
        Me.lblSourceFolder.AutoSize = True
        Me.lblSourceFolder.Location = New System.Drawing.Point(15, 50)
        Me.lblSourceFolder.Name = "lblSourceFolder"
        Me.lblSourceFolder.Size = New System.Drawing.Size(70, 13)
        Me.lblSourceFolder.TabIndex = 0
        Me.lblSourceFolder.Text = "Source folder"
        '
        'btnPulldown
        '
        Me.btnPulldown.Location = New System.Drawing.Point(299, 264)
        Me.btnPulldown.Name = "btnPulldown"
        Me.btnPulldown.Size = New System.Drawing.Size(104, 31)
        Me.btnPulldown.TabIndex = 7
        Me.btnPulldown.Text = "Pulldown"
        Me.btnPulldown.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Enabled = False
        Me.btnCancel.Location = New System.Drawing.Point(409, 264)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(104, 31)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(12, 236)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(499, 17)
        Me.ProgressBar.TabIndex = 8
        '
        'frmDGPulldownInTShed
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(524, 307)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnPulldown)
        Me.Controls.Add(Me.GB1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmDGPulldownInTShed"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmDGPulldownBatchGui"
        Me.GB1.ResumeLayout(False)
        Me.GB1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GB1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSource As System.Windows.Forms.TextBox
    Friend WithEvents lblSourceFolder As System.Windows.Forms.Label
    Friend WithEvents btnDest As System.Windows.Forms.Button
    Friend WithEvents txtDest As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDestFPS As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSourceFPS As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSource As System.Windows.Forms.Button
    Friend WithEvents btnPulldown As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbExtensions As System.Windows.Forms.ComboBox
    Friend WithEvents chkInPlace As System.Windows.Forms.CheckBox
    Friend WithEvents chkTFF As System.Windows.Forms.CheckBox
End Class
