<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmURLs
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmURLs))
        Me.llQuenc = New System.Windows.Forms.LinkLabel
        Me.llHCenc = New System.Windows.Forms.LinkLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.llMplayer = New System.Windows.Forms.LinkLabel
        Me.llMKVExtractGui = New System.Windows.Forms.LinkLabel
        Me.llMKVExtract = New System.Windows.Forms.LinkLabel
        Me.llDGPulldown = New System.Windows.Forms.LinkLabel
        Me.btnClose = New System.Windows.Forms.Button
        Me.llFFMpeg = New System.Windows.Forms.LinkLabel
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'llQuenc
        '
        Me.llQuenc.AutoSize = True
        Me.llQuenc.Location = New System.Drawing.Point(6, 26)
        Me.llQuenc.Name = "llQuenc"
        Me.llQuenc.Size = New System.Drawing.Size(90, 13)
        Me.llQuenc.TabIndex = 0
        Me.llQuenc.TabStop = True
        Me.llQuenc.Text = "Quenc Download"
        '
        'llHCenc
        '
        Me.llHCenc.AutoSize = True
        Me.llHCenc.Location = New System.Drawing.Point(6, 54)
        Me.llHCenc.Name = "llHCenc"
        Me.llHCenc.Size = New System.Drawing.Size(91, 13)
        Me.llHCenc.TabIndex = 1
        Me.llHCenc.TabStop = True
        Me.llHCenc.Text = "HCenc Download"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.llFFMpeg)
        Me.GroupBox1.Controls.Add(Me.llMplayer)
        Me.GroupBox1.Controls.Add(Me.llMKVExtractGui)
        Me.GroupBox1.Controls.Add(Me.llMKVExtract)
        Me.GroupBox1.Controls.Add(Me.llDGPulldown)
        Me.GroupBox1.Controls.Add(Me.llQuenc)
        Me.GroupBox1.Controls.Add(Me.llHCenc)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(410, 121)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tools"
        '
        'llMplayer
        '
        Me.llMplayer.AutoSize = True
        Me.llMplayer.Location = New System.Drawing.Point(152, 79)
        Me.llMplayer.Name = "llMplayer"
        Me.llMplayer.Size = New System.Drawing.Size(95, 13)
        Me.llMplayer.TabIndex = 6
        Me.llMplayer.TabStop = True
        Me.llMplayer.Text = "Mplayer Download"
        '
        'llMKVExtractGui
        '
        Me.llMKVExtractGui.AutoSize = True
        Me.llMKVExtractGui.Location = New System.Drawing.Point(152, 54)
        Me.llMKVExtractGui.Name = "llMKVExtractGui"
        Me.llMKVExtractGui.Size = New System.Drawing.Size(130, 13)
        Me.llMKVExtractGui.TabIndex = 5
        Me.llMKVExtractGui.TabStop = True
        Me.llMKVExtractGui.Text = "MKVExtractGui Download"
        '
        'llMKVExtract
        '
        Me.llMKVExtract.AutoSize = True
        Me.llMKVExtract.Location = New System.Drawing.Point(152, 26)
        Me.llMKVExtract.Name = "llMKVExtract"
        Me.llMKVExtract.Size = New System.Drawing.Size(114, 13)
        Me.llMKVExtract.TabIndex = 4
        Me.llMKVExtract.TabStop = True
        Me.llMKVExtract.Text = "MKVExtract Download"
        '
        'llDGPulldown
        '
        Me.llDGPulldown.AutoSize = True
        Me.llDGPulldown.Location = New System.Drawing.Point(6, 79)
        Me.llDGPulldown.Name = "llDGPulldown"
        Me.llDGPulldown.Size = New System.Drawing.Size(117, 13)
        Me.llDGPulldown.TabIndex = 3
        Me.llDGPulldown.TabStop = True
        Me.llDGPulldown.Text = "DGPulldown Download"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(151, 139)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(127, 23)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'llFFMpeg
        '
        Me.llFFMpeg.AutoSize = True
        Me.llFFMpeg.Location = New System.Drawing.Point(290, 26)
        Me.llFFMpeg.Name = "llFFMpeg"
        Me.llFFMpeg.Size = New System.Drawing.Size(97, 13)
        Me.llFFMpeg.TabIndex = 7
        Me.llFFMpeg.TabStop = True
        Me.llFFMpeg.Text = "FFMpeg Download"
        '
        'frmURLs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(432, 171)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmURLs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tool locations"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents llQuenc As System.Windows.Forms.LinkLabel
    Friend WithEvents llHCenc As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents llDGPulldown As System.Windows.Forms.LinkLabel
    Friend WithEvents llMKVExtract As System.Windows.Forms.LinkLabel
    Friend WithEvents llMKVExtractGui As System.Windows.Forms.LinkLabel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents llMplayer As System.Windows.Forms.LinkLabel
    Friend WithEvents llFFMpeg As System.Windows.Forms.LinkLabel
End Class
