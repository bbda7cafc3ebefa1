''' <summary>
''' Lets the user pick one of five external tools, view or change the executable path stored for it,
''' and choose a processor count, persisting both through GetXMLTShedConfig and SetXMLTShedConfig.
''' On load the tool list starts with nothing selected and the processor list preselects the stored
''' value. Choosing a tool loads its stored path into the single shared txtLocation box; browsing
''' overwrites that box, and saving writes the box back under the key of the currently selected
''' tool. Because one box serves every tool, a path must be saved before switching tools or it is
''' replaced by the next tool's stored value.
''' </summary>
Public Class frmTShedSettings

    Private UserInitiated As Boolean

#Region " Form Constructor "

    Private Sub frmTShedSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadApplications()
        LoadNbrOfProcessors()
    End Sub

#End Region

#Region " Private Methods "

    Private Sub LoadApplications()
        Dim Applications() As String = {"Quenc", "HCenc", "DGPulldown", "MKVExtract", "FFMpeg"}

        For i As Integer = 0 To Applications.Length - 1
            cbApplications.Items.Add(Applications(i))
        Next

        ' No tool starts selected, so a save made before picking one writes only the processor
        ' count, because SaveSettings matches none of the tool names.
        cbApplications.SelectedIndex = -1
    End Sub

    Private Sub LoadNbrOfProcessors()
        Dim i As Integer
        Dim NbrOfProcessors() As String = {"1", "2", "4"}
        Dim Value As String = GetXMLTShedConfig("Processors", "")
        For i = 0 To NbrOfProcessors.Length - 1
            cbNbrOfProcessors.Items.Add(NbrOfProcessors(i))
            ' Selection is by exact text match: a stored "4" gives index 2, while a missing or
            ' unlisted value leaves SelectedIndex at -1, so SaveProcessors later skips writing it.
            If NbrOfProcessors(i) = Value Then cbNbrOfProcessors.SelectedIndex = i
        Next
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        SetEXELocation()
    End Sub

    Private Sub SetEXELocation()
        ' displays an OpenFileDialog so the user can select an executable.
        Dim openFileDialog1 As New System.Windows.Forms.OpenFileDialog()
        Try
            openFileDialog1.InitialDirectory = "c:\"
            openFileDialog1.Filter = "txt files (*.exe)|*.exe"
            openFileDialog1.FilterIndex = 2
            openFileDialog1.RestoreDirectory = True

            ' Only an OK result changes anything; the chosen path is just shown in the shared box
            ' and is not persisted until Save is clicked.
            If openFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim path As String = openFileDialog1.FileName
                Dim app As String = cbApplications.Text
                ' If no tool is selected, no case matches and the chosen file name is discarded.
                Select Case app
                    Case "Quenc"
                        SetQuencLocation(path)
                    Case "DGPulldown"
                        SetDGPulldownLocation(path)
                    Case "HCenc"
                        SetHCencLocation(path)
                    Case "MKVExtract"
                        SetMKVExtractLocation(path)
                    Case "FFMpeg"
                        SetFFMpegLocation(path)
                End Select
            End If
        Catch ex As Exception
            ' Any exception here goes to CriticalErrorHandler, which shows the message and ends
            ' the application.
            CriticalErrorHandler(ex.Message)
        Finally
            openFileDialog1 = Nothing
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SaveSettings()
    End Sub

    Private Sub SaveSettings()
        Dim app As String = cbApplications.Text
        Select Case app
            Case "Quenc"
                SaveQuencLoc()
            Case "DGPulldown"
                SaveDGPulldownLoc()
            Case "HCenc"
                SaveHCencLoc()
            Case "MKVExtract"
                SaveMKVExtractLoc()
            Case "FFMpeg"
                SaveFFMpegLoc()
        End Select
        ' The processor count is saved whatever the tool selection, and the confirmation appears
        ' even when nothing was written.
        SaveProcessors()
        ShowUserMsg("Project settings have been saved!", False)
    End Sub

    Private Sub SaveQuencLoc()
        Dim EXELocation As String = txtLocation.Text
        ' An empty box is never written, so clearing the text cannot erase a stored path; the
        ' other Save*Loc methods follow the same rule.
        If EXELocation = "" Then Exit Sub
        SetXMLTShedConfig("Quenc", EXELocation)
    End Sub

    Private Sub SaveDGPulldownLoc()
        Dim EXELocation As String = txtLocation.Text
        If EXELocation = "" Then Exit Sub
        SetXMLTShedConfig("DGPulldown", EXELocation)
    End Sub

    Private Sub SaveHCencLoc()
        Dim EXELocation As String = txtLocation.Text
        If EXELocation = "" Then Exit Sub
        SetXMLTShedConfig("HCenc", EXELocation)
    End Sub

    Private Sub SaveMKVExtractLoc()
        Dim EXELocation As String = txtLocation.Text
        If EXELocation = "" Then Exit Sub
        SetXMLTShedConfig("MKVExtract", EXELocation)
    End Sub

    Private Sub SaveFFMpegLoc()
        Dim EXELocation As String = txtLocation.Text
        If EXELocation = "" Then Exit Sub
        SetXMLTShedConfig("FFMpeg", EXELocation)
    End Sub

    Private Sub SaveProcessors()
        ' Skips the write when nothing is selected, keeping any stored value.
        If cbNbrOfProcessors.SelectedIndex = -1 Then Exit Sub
        Dim value As String = cbNbrOfProcessors.Text
        SetXMLTShedConfig("Processors", value)
    End Sub

#End Region

#Region " "
    Private Sub cbApplications_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbApplications.SelectedIndexChanged
        LoadEXELocation()
    End Sub

    ''' <summary>
    ''' Reloads the shared box from the stored path of the newly selected tool, discarding any
    ''' unsaved edit made for the previous tool.
    ''' </summary>
    Private Sub LoadEXELocation()
        Dim app As String = cbApplications.Text
        Dim EXECommand As String
        Select Case app
            Case "Quenc"
                EXECommand = GetXMLTShedConfig("Quenc", "")
                SetQuencLocation(EXECommand)
            Case "HCenc"
                EXECommand = GetXMLTShedConfig("HCenc", "")
                SetHCencLocation(EXECommand)
            Case "DGPulldown"
                EXECommand = GetXMLTShedConfig("DGPulldown", "")
                SetDGPulldownLocation(EXECommand)
            Case "MKVExtract"
                EXECommand = GetXMLTShedConfig("MKVExtract", "")
                SetMKVExtractLocation(EXECommand)
            Case "FFMpeg"
                EXECommand = GetXMLTShedConfig("FFMpeg", "")
                SetFFMpegLocation(EXECommand)
        End Select
        ' This is the only place the shown code enables the location box and Browse button, so
        ' they follow a tool selection.
        EnableLocationControls(True)
    End Sub

#End Region

#Region " "
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
#End Region

#Region " Form Helper Methods "

    ''' <summary>
    ''' Each Set*Location helper writes the same txtLocation box; the tool name only decides which
    ''' helper is called, not where the text goes.
    ''' </summary>
    Private Sub SetQuencLocation(ByVal FileName As String)
        txtLocation.Text = FileName
    End Sub

    Private Sub SetDGPulldownLocation(ByVal FileName As String)
        txtLocation.Text = FileName
    End Sub

    Private Sub SetHCencLocation(ByVal FileName As String)
        txtLocation.Text = FileName
    End Sub

    Private Sub SetMKVExtractLocation(ByVal FileName As String)
        txtLocation.Text = FileName
    End Sub

    Private Sub SetFFMpegLocation(ByVal FileName As String)
        txtLocation.Text = FileName
    End Sub

    Private Sub EnableLocationControls(ByVal enabled As Boolean)
        txtLocation.Enabled = enabled
        btnBrowse.Enabled = enabled
    End Sub

    Private Sub CriticalErrorHandler(ByVal msg As String)
        ' After the critical message, End terminates the whole application rather than just
        ' closing this form.
        MsgBox(msg, MsgBoxStyle.Critical, Me.Text)
        End
    End Sub

    Private Sub ShowUserMsg(ByVal msg As String, ByVal close As Boolean)
        MsgBox(msg, MsgBoxStyle.Information, Me.Text)
        ' SaveSettings passes False, so the settings form stays open after saving.
        If close Then Me.Close()
    End Sub

#End Region

End Class
