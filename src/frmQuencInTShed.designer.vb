<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuencInTShed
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQuencInTShed))
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.msMain = New System.Windows.Forms.MenuStrip
        Me.msItemFile = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemLoadProject = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemLoadFile = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.msItemSaveProject = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.msItemExit = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemTemplate = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemPreviousSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemDefaultSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.btnStart = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lstVwFiles = New TShed.ListViewCustomReorder.ListViewEx
        Me.chFile = New System.Windows.Forms.ColumnHeader
        Me.chVideo = New System.Windows.Forms.ColumnHeader
        Me.chAudio = New System.Windows.Forms.ColumnHeader
        Me.chLocation = New System.Windows.Forms.ColumnHeader
        Me.msMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(13, 335)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(574, 16)
        Me.ProgressBar.TabIndex = 1
        '
        'msMain
        '
        Me.msMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msItemFile, Me.msItemTemplate})
        Me.msMain.Location = New System.Drawing.Point(0, 0)
        Me.msMain.Name = "msMain"
        Me.msMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.msMain.Size = New System.Drawing.Size(599, 24)
        Me.msMain.TabIndex = 2
        Me.msMain.Text = "MenuStrip1"
        '
        'msItemFile
        '
        Me.msItemFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msItemOpen, Me.ToolStripMenuItem1, Me.msItemSaveProject, Me.ToolStripMenuItem2, Me.msItemExit})
        Me.msItemFile.Name = "msItemFile"
        Me.msItemFile.Size = New System.Drawing.Size(35, 20)
        Me.msItemFile.Text = "File"
        '
        'msItemOpen
        '
        Me.msItemOpen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msItemLoadProject, Me.msItemLoadFile})
        Me.msItemOpen.Name = "msItemOpen"
        Me.msItemOpen.Size = New System.Drawing.Size(146, 22)
        Me.msItemOpen.Text = "Open"
        '
        'msItemLoadProject
        '
        Me.msItemLoadProject.Name = "msItemLoadProject"
        Me.msItemLoadProject.Size = New System.Drawing.Size(119, 22)
        Me.msItemLoadProject.Text = "Project"
        '
        'msItemLoadFile
        '
        Me.msItemLoadFile.Name = "msItemLoadFile"
        Me.msItemLoadFile.Size = New System.Drawing.Size(119, 22)
        Me.msItemLoadFile.Text = "File"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(143, 6)
        '
        'msItemSaveProject
        '
        Me.msItemSaveProject.Name = "msItemSaveProject"
        Me.msItemSaveProject.Size = New System.Drawing.Size(146, 22)
        Me.msItemSaveProject.Text = "Save Project"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(143, 6)
        '
        'msItemExit
        '
        Me.msItemExit.Name = "msItemExit"
        Me.msItemExit.Size = New System.Drawing.Size(146, 22)
        Me.msItemExit.Text = "Exit"
        '
        'msItemTemplate
        '
        Me.msItemTemplate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msItemPreviousSettings, Me.msItemDefaultSettings})
        Me.msItemTemplate.Name = "msItemTemplate"
        Me.msItemTemplate.Size = New System.Drawing.Size(63, 20)
        Me.msItemTemplate.Text = "Template"
        '
        'msItemPreviousSettings
        '
        Me.msItemPreviousSettings.Name = "msItemPreviousSettings"
        Me.msItemPreviousSettings.Size = New System.Drawing.Size(168, 22)
        Me.msItemPreviousSettings.Text = "Previous Settings"
        '
        'msItemDefaultSettings
        '
        Me.msItemDefaultSettings.Name = "msItemDefaultSettings"
        Me.msItemDefaultSettings.Size = New System.Drawing.Size(168, 22)
        Me.msItemDefaultSettings.Text = "Default Settings"
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(421, 358)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(80, 25)
        Me.btnStart.TabIndex = 3
        Me.btnStart.Text = "Start"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Enabled = False
        Me.btnCancel.Location = New System.Drawing.Point(507, 357)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 25)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lstVwFiles
        '
        Me.lstVwFiles.AllowDrop = True
        Me.lstVwFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chFile, Me.chVideo, Me.chAudio, Me.chLocation})
        Me.lstVwFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstVwFiles.FullRowSelect = True
        Me.lstVwFiles.LineAfter = -1
        Me.lstVwFiles.LineBefore = -1
        Me.lstVwFiles.Location = New System.Drawing.Point(12, 27)
        Me.lstVwFiles.MultiSelect = False
        Me.lstVwFiles.Name = "lstVwFiles"
        Me.lstVwFiles.Size = New System.Drawing.Size(575, 298)
        Me.lstVwFiles.TabIndex = 0
        Me.lstVwFiles.UseCompatibleStateImageBehavior = False
        Me.lstVwFiles.View = System.Windows.Forms.View.Details
        '
        'chFile
        '
        Me.chFile.Text = "File"
        Me.chFile.Width = 250
        '
        'chVideo
        '
        Me.chVideo.Text = "Video"
        Me.chVideo.Width = 175
        '
        'chAudio
        '
        Me.chAudio.Text = "Audio"
        Me.chAudio.Width = 175
        '
        'chLocation
        '
        Me.chLocation.Text = "Location"
        Me.chLocation.Width = 300
        '
        'frmQuencInTShed
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(599, 391)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.lstVwFiles)
        Me.Controls.Add(Me.msMain)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.msMain
        Me.MaximizeBox = False
        Me.Name = "frmQuencInTShed"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "QuencBatchGui"
        Me.msMain.ResumeLayout(False)
        Me.msMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstVwFiles As TShed.ListViewCustomReorder.ListViewEx
    Friend WithEvents chFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents chVideo As System.Windows.Forms.ColumnHeader
    Friend WithEvents chAudio As System.Windows.Forms.ColumnHeader
    Friend WithEvents chLocation As System.Windows.Forms.ColumnHeader
    Friend WithEvents msMain As System.Windows.Forms.MenuStrip
    Friend WithEvents msItemFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemLoadProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemLoadFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents msItemSaveProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents msItemExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemTemplate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemPreviousSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemDefaultSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar

End Class
