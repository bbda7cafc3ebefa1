''' <summary>
''' A small dialog of link labels in which each click handler passes one fixed tool web page address
''' to Process.Start so the page opens outside the application, while the close button dismisses the
''' form. The handlers share no state and can run in any order.
''' </summary>
Public Class frmURLs

    Private Sub llQuenc_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llQuenc.LinkClicked
        ' Process.Start returns without waiting for the opened page, and a failure to launch
        ' surfaces as an exception raised inside this handler.
        Process.Start("http://www.videohelp.com/tools/QuEnc")
    End Sub

    Private Sub llHCenc_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llHCenc.LinkClicked
        Process.Start("http://www.videohelp.com/tools/HC")
    End Sub

    Private Sub llHCencBatchGui_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Process.Start("http://www.videohelp.com/tools/HCbatchGUI")
    End Sub

    Private Sub llDGPulldown_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llDGPulldown.LinkClicked
        Process.Start("http://www.videohelp.com/tools/DGPulldown")
    End Sub

    Private Sub llMKVExtract_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llMKVExtract.LinkClicked
        Process.Start("http://www.videohelp.com/tools/MKVtoolnix")
    End Sub

    Private Sub llMKVExtractGui_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llMKVExtractGui.LinkClicked
        Process.Start("http://www.videohelp.com/tools/MKVExtractGUI")
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Close ends a ShowDialog call with DialogResult Cancel, or disposes the form if it was
        ' shown with Show, so the caller then needs a new instance to display it again.
        Me.Close()
    End Sub

    Private Sub llMplayer_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llMplayer.LinkClicked
        Process.Start("http://www.videohelp.com/tools/MPlayer")
    End Sub

    Private Sub llFFMpeg_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llFFMpeg.LinkClicked
        Process.Start("http://www.videohelp.com/tools/ffmpeg")
    End Sub

End Class
