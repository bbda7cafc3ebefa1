<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.msMain = New System.Windows.Forms.MenuStrip
        Me.msItemTShed = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemVideo = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemQuenc = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemHCenc = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemDGPulldown = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemMKVExtract = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemLinks = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemTools = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemAudio = New System.Windows.Forms.ToolStripMenuItem
        Me.msItemFFMpeg = New System.Windows.Forms.ToolStripMenuItem
        Me.msMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'msMain
        '
        Me.msMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msItemTShed, Me.msItemVideo, Me.msItemAudio, Me.msItemLinks})
        Me.msMain.Location = New System.Drawing.Point(0, 0)
        Me.msMain.Name = "msMain"
        Me.msMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.msMain.Size = New System.Drawing.Size(431, 24)
        Me.msMain.TabIndex = 0
        Me.msMain.Text = "MenuStrip1"
        '
        'msItemTShed
        '
        Me.msItemTShed.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msItemSettings})
        Me.msItemTShed.Name = "msItemTShed"
        Me.msItemTShed.Size = New System.Drawing.Size(49, 20)
        Me.msItemTShed.Text = "TShed"
        '
        'msItemSettings
        '
        Me.msItemSettings.Name = "msItemSettings"
        Me.msItemSettings.Size = New System.Drawing.Size(124, 22)
        Me.msItemSettings.Text = "Settings"
        '
        'msItemVideo
        '
        Me.msItemVideo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msItemQuenc, Me.msItemHCenc, Me.msItemDGPulldown, Me.msItemMKVExtract})
        Me.msItemVideo.Name = "msItemVideo"
        Me.msItemVideo.Size = New System.Drawing.Size(45, 20)
        Me.msItemVideo.Text = "Video"
        '
        'msItemQuenc
        '
        Me.msItemQuenc.Name = "msItemQuenc"
        Me.msItemQuenc.Size = New System.Drawing.Size(141, 22)
        Me.msItemQuenc.Text = "Quenc"
        '
        'msItemHCenc
        '
        Me.msItemHCenc.Name = "msItemHCenc"
        Me.msItemHCenc.Size = New System.Drawing.Size(141, 22)
        Me.msItemHCenc.Text = "HCenc"
        '
        'msItemDGPulldown
        '
        Me.msItemDGPulldown.Name = "msItemDGPulldown"
        Me.msItemDGPulldown.Size = New System.Drawing.Size(141, 22)
        Me.msItemDGPulldown.Text = "DGPulldown"
        '
        'msItemMKVExtract
        '
        Me.msItemMKVExtract.Name = "msItemMKVExtract"
        Me.msItemMKVExtract.Size = New System.Drawing.Size(141, 22)
        Me.msItemMKVExtract.Text = "MKVExtract"
        '
        'msItemLinks
        '
        Me.msItemLinks.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msItemTools})
        Me.msItemLinks.Name = "msItemLinks"
        Me.msItemLinks.Size = New System.Drawing.Size(42, 20)
        Me.msItemLinks.Text = "Links"
        '
        'msItemTools
        '
        Me.msItemTools.Name = "msItemTools"
        Me.msItemTools.Size = New System.Drawing.Size(110, 22)
        Me.msItemTools.Text = "Tools"
        '
        'msItemAudio
        '
        Me.msItemAudio.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msItemFFMpeg})
        Me.msItemAudio.Name = "msItemAudio"
        Me.msItemAudio.Size = New System.Drawing.Size(46, 20)
        Me.msItemAudio.Text = "Audio"
        '
        'msItemFFMpeg
        '
        Me.msItemFFMpeg.Name = "msItemFFMpeg"
        Me.msItemFFMpeg.Size = New System.Drawing.Size(152, 22)
        Me.msItemFFMpeg.Text = "FFMpeg"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(431, 50)
        Me.Controls.Add(Me.msMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.msMain
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmMain"
        Me.msMain.ResumeLayout(False)
        Me.msMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents msMain As System.Windows.Forms.MenuStrip
    Friend WithEvents msItemTShed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemVideo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemQuenc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemDGPulldown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemHCenc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemMKVExtract As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemLinks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemAudio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msItemFFMpeg As System.Windows.Forms.ToolStripMenuItem

End Class
