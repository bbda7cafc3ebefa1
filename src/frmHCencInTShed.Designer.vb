<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHCencInTShed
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHCencInTShed))
        Me.msMain = New System.Windows.Forms.MenuStrip
        Me.msItemFile = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemOpenProject = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemOpenFile = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.msItemSaveProject = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.msItemExit = New System.Windows.Forms.ToolStripMenuItem
        Me.btnINI = New System.Windows.Forms.Button
        Me.txtINI = New System.Windows.Forms.TextBox
        Me.txtDest = New System.Windows.Forms.TextBox
        Me.btnDest = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.btnStart = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lstVwFiles = New TShed.ListViewCustomReorder.ListViewEx
        Me.chFile = New System.Windows.Forms.ColumnHeader
        Me.chLocation = New System.Windows.Forms.ColumnHeader
        Me.Label3 = New System.Windows.Forms.Label
        Me.msMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'msMain
        '
        Me.msMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msItemFile})
        Me.msMain.Location = New System.Drawing.Point(0, 0)
        Me.msMain.Name = "msMain"
        Me.msMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.msMain.Size = New System.Drawing.Size(597, 24)
        Me.msMain.TabIndex = 0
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
        'btnINI
        '
        Me.btnINI.Location = New System.Drawing.Point(550, 33)
        Me.btnINI.Name = "btnINI"
        Me.btnINI.Size = New System.Drawing.Size(35, 24)
        Me.btnINI.TabIndex = 2
        Me.btnINI.Text = "...."
        Me.btnINI.UseVisualStyleBackColor = True
        '
        'txtINI
        '
        Me.txtINI.Location = New System.Drawing.Point(114, 37)
        Me.txtINI.Name = "txtINI"
        Me.txtINI.Size = New System.Drawing.Size(396, 20)
        Me.txtINI.TabIndex = 0
        '
        'txtDest
        '
        Me.txtDest.Location = New System.Drawing.Point(114, 63)
        Me.txtDest.Name = "txtDest"
        Me.txtDest.Size = New System.Drawing.Size(396, 20)
        Me.txtDest.TabIndex = 1
        '
        'btnDest
        '
        Me.btnDest.Location = New System.Drawing.Point(550, 59)
        Me.btnDest.Name = "btnDest"
        Me.btnDest.Size = New System.Drawing.Size(35, 24)
        Me.btnDest.TabIndex = 4
        Me.btnDest.Text = "...."
        Me.btnDest.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "HC INI"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Destination Folder"
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(12, 339)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(573, 20)
        Me.ProgressBar.TabIndex = 8
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(425, 368)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(77, 24)
        Me.btnStart.TabIndex = 2
        Me.btnStart.Text = "Start"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Enabled = False
        Me.btnCancel.Location = New System.Drawing.Point(508, 368)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(77, 24)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lstVwFiles
        '
        Me.lstVwFiles.AllowDrop = True
        Me.lstVwFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chFile, Me.chLocation})
        Me.lstVwFiles.FullRowSelect = True
        Me.lstVwFiles.LineAfter = -1
        Me.lstVwFiles.LineBefore = -1
        Me.lstVwFiles.Location = New System.Drawing.Point(12, 98)
        Me.lstVwFiles.MultiSelect = False
        Me.lstVwFiles.Name = "lstVwFiles"
        Me.lstVwFiles.Size = New System.Drawing.Size(573, 235)
        Me.lstVwFiles.TabIndex = 1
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
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(9, 379)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(394, 16)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "*See HCencInTShed Guide before using this application"
        '
        'frmHCencInTShed
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(597, 404)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDest)
        Me.Controls.Add(Me.btnDest)
        Me.Controls.Add(Me.txtINI)
        Me.Controls.Add(Me.btnINI)
        Me.Controls.Add(Me.lstVwFiles)
        Me.Controls.Add(Me.msMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.msMain
        Me.MaximizeBox = False
        Me.Name = "frmHCencInTShed"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmHCencInTShed"
        Me.msMain.ResumeLayout(False)
        Me.msMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents msMain As System.Windows.Forms.MenuStrip
    Friend WithEvents lstVwFiles As TShed.ListViewCustomReorder.ListViewEx
    Friend WithEvents btnINI As System.Windows.Forms.Button
    Friend WithEvents txtINI As System.Windows.Forms.TextBox
    Friend WithEvents txtDest As System.Windows.Forms.TextBox
    Friend WithEvents btnDest As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents chLocation As System.Windows.Forms.ColumnHeader
    Friend WithEvents msItemFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemOpenProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemOpenFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents msItemSaveProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents msItemExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
