' Sets the main window's title on load and opens a set of tool dialogs from its menu. Each menu
' handler creates a new form, shows it modally and then disposes it, so no dialog instance or
' state is kept between openings.
Option Strict On
Option Explicit On
Option Infer Off

Public Class frmMain

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The Load event fires before the form is first shown, so the title is in place when the
        ' window appears.
        SetFrmMainText()
    End Sub

    Private Sub SetFrmMainText()
        Dim strFormText As String

        ' Whatever GetXMLFormText returns for the "FrmMain" key replaces the title set in the
        ' designer.
        strFormText = GetXMLFormText("FrmMain", "")
        Me.Text = strFormText
    End Sub

    Private Sub msItemSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemSettings.Click
        Dim TheSettings As New frmTShedSettings

        ' ShowDialog blocks until the dialog closes. A form shown modally is not disposed when it
        ' closes, so the Dispose call that follows releases it.
        TheSettings.ShowDialog()
        TheSettings.Dispose()
    End Sub

    Private Sub msItemDGPulldown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemDGPulldown.Click
        Dim TheDGPulldown As New frmDGPulldownInTShed

        TheDGPulldown.ShowDialog()
        TheDGPulldown.Dispose()
    End Sub

    Private Sub msItemHCenc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemHCenc.Click
        Dim TheHCenc As New frmHCencInTShed

        TheHCenc.ShowDialog()
        TheHCenc.Dispose()
    End Sub

    Private Sub msItemQuenc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemQuenc.Click
        Dim TheQuenc As New frmQuencInTShed

        TheQuenc.ShowDialog()
        TheQuenc.Dispose()
    End Sub

    Private Sub msItemMKVExtract_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemMKVExtract.Click
        Dim TheMKVExtract As New frmMKVExtractInTShed

        TheMKVExtract.ShowDialog()
        TheMKVExtract.Dispose()
    End Sub

    Private Sub msItemTools_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemTools.Click
        Dim TheTools As New frmURLs

        TheTools.ShowDialog()
        TheTools.Dispose()
    End Sub

    Private Sub msItemFFMpeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemFFMpeg.Click
        Dim TheFFMpeg As New frmFFMpegInTShed

        TheFFMpeg.ShowDialog()
        TheFFMpeg.Dispose()
    End Sub
End Class
