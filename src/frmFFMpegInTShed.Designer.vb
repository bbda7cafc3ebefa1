<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFFMpegInTShed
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFFMpegInTShed))
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtDest = New System.Windows.Forms.TextBox
        Me.btnDest = New System.Windows.Forms.Button
        Me.msMain = New System.Windows.Forms.MenuStrip
        Me.msItemFile = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemOpenProject = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemOpenFile = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.msItemSaveProject = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.msItemExit = New System.Windows.Forms.ToolStripMenuItem
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnStart = New System.Windows.Forms.Button
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.lstVwFiles = New TShed.ListViewCustomReorder.ListViewEx
        Me.chFile = New System.Windows.Forms.ColumnHeader
        Me.chLocation = New System.Windows.Forms.ColumnHeader
        Me.msMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Destination Folder"
        '
        'txtDest
        '
        Me.txtDest.Location = New System.Drawing.Point(117, 35)
        Me.txtDest.Name = "txtDest"
        Me.txtDest.Size = New System.Drawing.Size(396, 20)
        Me.txtDest.TabIndex = 0
        '
        'btnDest
        '
        Me.btnDest.Location = New System.Drawing.Point(553, 31)
        Me.btnDest.Name = "btnDest"
        Me.btnDest.Size = New System.Drawing.Size(35, 24)
        Me.btnDest.TabIndex = 9
        Me.btnDest.Text = "...."
        Me.btnDest.UseVisualStyleBackColor = True
        '
        'msMain
        '
        Me.msMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msItemFile})
        Me.msMain.Location = New System.Drawing.Point(0, 0)
        Me.msMain.Name = "msMain"
        Me.msMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.msMain.Size = New System.Drawing.Size(595, 24)
        Me.msMain.TabIndex = 11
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
        Me.msItemOpen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msItemOpenProject, Me.msItemOpenFile})
        Me.msItemOpen.Name = "msItemOpen"
        Me.msItemOpen.Size = New System.Drawing.Size(146, 22)
        Me.msItemOpen.Text = "Open"
        '
        'msItemOpenProject
        '
        Me.msItemOpenProject.Name = "msItemOpenProject"
        Me.msItemOpenProject.Size = New System.Drawing.Size(119, 22)
        Me.msItemOpenProject.Text = "Project"
        '
        'msItemOpenFile
        '
        Me.msItemOpenFile.Name = "msItemOpenFile"
        Me.msItemOpenFile.Size = New System.Drawing.Size(119, 22)
        Me.msItemOpenFile.Text = "File"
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
        'btnCancel
        '
        Me.btnCancel.Enabled = False
        Me.btnCancel.Location = New System.Drawing.Point(508, 347)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 25)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(422, 348)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(80, 25)
        Me.btnStart.TabIndex = 1
        Me.btnStart.Text = "Start"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(14, 325)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(574, 16)
        Me.ProgressBar.TabIndex = 12
        '
        'lstVwFiles
        '
        Me.lstVwFiles.AllowDrop = True
        Me.lstVwFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chFile, Me.chLocation})
        Me.lstVwFiles.FullRowSelect = True
        Me.lstVwFiles.LineAfter = -1
        Me.lstVwFiles.LineBefore = -1
        Me.lstVwFiles.Location = New System.Drawing.Point(11, 84)
        Me.lstVwFiles.MultiSelect = False
        Me.lstVwFiles.Name = "lstVwFiles"
        Me.lstVwFiles.Size = New System.Drawing.Size(573, 235)
        Me.lstVwFiles.TabIndex = 2
        Me.lstVwFiles.UseCompatibleStateImageBehavior = False
        Me.lstVwFiles.View = System.Windows.Forms.View.Details
        '
        'chFile
        '
        Me.chFile.Text = "File"
        Me.chFile.Width = 200
        '
        'chLocation
        '
        Me.chLocation.Text = "Location"
        Me.chLocation.Width = 300
        '
        'frmFFMpegInTShed
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(595, 380)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDest)
        Me.Controls.Add(Me.btnDest)
        Me.Controls.Add(Me.lstVwFiles)
        Me.Controls.Add(Me.msMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.msMain
        Me.Name = "frmFFMpegInTShed"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmFFMpegInTShed"
        Me.msMain.ResumeLayout(False)
        Me.msMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstVwFiles As TShed.ListViewCustomReorder.ListViewEx
    Friend WithEvents chFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents chLocation As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDest As System.Windows.Forms.TextBox
    Friend WithEvents btnDest As System.Windows.Forms.Button
    Friend WithEvents msMain As System.Windows.Forms.MenuStrip
    Friend WithEvents msItemFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemOpenProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemOpenFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents msItemSaveProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents msItemExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
End Class
