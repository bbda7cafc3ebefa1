Imports System.Threading
Imports System.IO
Imports System.ComponentModel

''' <summary>
''' Form that holds a list of .avs files, each paired with a row in a DataTable that carries its
''' encode settings. It saves and reloads that list as a project file, and hands the table to a
''' ProcessQuencBatch to encode while it tracks progress through the batch's events.
''' </summary>
Public Class frmQuencInTShed

#Region "Class Variables"
    ''' <summary>
    ''' Backing store for the list view: one row per file, keyed by FileNameOnly, with an
    ''' AVSForQuenc settings object in the AVS column. Most methods read it without a Nothing check,
    ''' so InitDataTable must run before anything uses it. Cleanup(True) sets it to Nothing only
    ''' when closing.
    ''' </summary>
    Private dt As DataTable
    ''' <summary>
    ''' Count of files the batch has reported finished in the current run; StartProject resets it to
    ''' 0 and ProgressBarIncrement uses it as the numerator.
    ''' </summary>
    Private ThreadCurrMedia As Integer
    ''' <summary>
    ''' Number of batch completions still awaited; HandlesProcessFilesComplete counts it down and
    ''' restores the GUI when it reaches 0.
    ''' </summary>
    Private ThreadCount As Integer
    ''' <summary>
    ''' Becomes True only in Cleanup(True), just before the form closes; the Closing handler then
    ''' does nothing more.
    ''' </summary>
    Private CloseMe As Boolean
#End Region

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below attach to whichever instance is assigned;
    ''' StartProject assigns a fresh one per run, which moves the handlers to it.
    ''' </summary>
    Private WithEvents QuencBatch As ProcessQuencBatch

#Region "Data Imported From GUI Class"
    ' The functions and subs below were imported directly from the GUI class.

#Region "GUI Form Loading"
    ''' <summary>
    ''' InitDataTable runs before UpdateMenuStatus because StartProjectEnabled reads dt.Rows.Count.
    ''' The global settings loaded last are what AddNewDataRow and the parameterless format
    ''' functions copy for files added later.
    ''' </summary>
    Private Sub frmQuencInTShed_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        SetFrmMainText()
        InitDataTable()
        SetMenuItemTemplates()
        UpdateMenuStatus()
        GetGlobalQuencArgsFromXML()
    End Sub

    Private Sub SetFrmMainText()
        Dim FormText As String
        FormText = GetXMLFormText("FrmQuencInTShed", "")
        Me.Text = FormText
    End Sub
    'this will set a datatable as the datasource so that we can take advantage of row.find() when searching
    'for a row instance
    Private Sub InitDataTable()
        dt = New DataTable("Media")

        Dim PathAndFileName As DataColumn = New DataColumn("PathAndFileName", GetType(System.String))
        Dim FileNameOnly As DataColumn = New DataColumn("FileNameOnly", GetType(System.String))
        Dim Position As DataColumn = New DataColumn("Position", GetType(System.Int32))
        ' The AVS column holds AVSForQuenc objects, which BinaryFormatter writes out along with
        ' the rest of the table in WriteBinaryProjectData.
        Dim AVS As DataColumn = New DataColumn("AVS", GetType(AVSForQuenc))

        dt.Columns.Add(PathAndFileName)
        dt.Columns.Add(FileNameOnly)
        dt.Columns.Add(Position)
        dt.Columns.Add(AVS)

        ' Keying on the bare file name also means two files with the same name in different
        ' folders count as duplicates and only the first is accepted.
        dt.PrimaryKey = New DataColumn() {dt.Columns("FileNameOnly")}
    End Sub
    'show which templates are in use at app start
    Private Sub SetMenuItemTemplates()
        Dim strTemplate As String
        Try
            ' "1" checks Previous settings and "2" checks Default settings; any other non-empty
            ' value leaves both unchecked. An empty value is raised as an exception, so
            ' CriticalErrorHandler shows it and ends the program.
            strTemplate = GetXMLFrmQuencInTShedConfig("Template", "2")
            If strTemplate <> "" Then
                Select Case strTemplate
                    Case "1"
                        msItemPreviousSettings.Checked = True
                    Case "2"
                        msItemDefaultSettings.Checked = True
                End Select
            Else
                Throw New Exception("The INI for QuencBatchGui does not exist.")
            End If
        Catch ex As Exception
            CriticalErrorHandler(ex.Message)
        End Try
    End Sub
#End Region

#Region "Drag And Drop Avs To GUI"
    Private Sub lstVwFiles_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles lstVwFiles.DragEnter
        ' Only file-list drags get the Copy effect; anything else keeps the default effect, so the
        ' drop is refused and DragDrop does not fire.
        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub lstVwFiles_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles lstVwFiles.DragDrop
        Dim FileName As String
        Dim Position As Integer
        ' Position counts only the files accepted in this drop and starts at 0 even when the table
        ' already has rows; Sort renumbers all rows from list order before a save.
        Position = 0
        Dim LastSaveLoc As String
        For Each FileName In CType(e.Data.GetData(DataFormats.FileDrop), Array)
            ' The test matches only these two exact spellings, so a name ending in ".Avs" is
            ' skipped silently.
            If FileName.EndsWith(".avs") Or FileName.EndsWith(".AVS") Then
                ' CheckForDupes returns True when the name is not yet in the table, so
                ' already-listed names are skipped. The list item and the table row are added
                ' together so list and table stay matched.
                If CheckForDupes(Path.GetFileName(FileName)) Then
                    AddListViewItems(FileName, Path.GetFileName(FileName), Position)
                    AddNewDataRow(FileName, Path.GetFileName(FileName), Position)
                    LastSaveLoc = FileName
                    Position = Position + 1
                End If
            End If
        Next
        ' Menus and config are updated only when at least one file was accepted; the folder of the
        ' last accepted file becomes the start folder for later dialogs.
        If Position > 0 Then
            UpdateMenuStatus()
            SetXMLTShedConfig("LastSaveLoc", Path.GetDirectoryName(LastSaveLoc))
        End If
    End Sub
#End Region

    'common menu options for configuring global a/v output settings

#Region "Menu Options For Configuring AVS Output Settings"
    ''' <summary>
    ''' Only records the choice as "1"; the global settings already loaded stay as they are.
    ''' </summary>
    Private Sub msItemPreviousSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemPreviousSettings.Click
        msItemDefaultSettings.Checked = False
        msItemPreviousSettings.Checked = True
        ChangeXMLTemplateValue()
    End Sub
    'creates an AVSForQuenc with default values and stores it in the xml config for
    'use later when processing files
    Private Sub msItemDefaultSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemDefaultSettings.Click
        msItemPreviousSettings.Checked = False
        msItemDefaultSettings.Checked = True
        ChangeXMLTemplateValue()
        Dim DefaultRow As DataRow
        ' The row comes from dt.NewRow but is never added to dt; it only carries the default AVS
        ' object to SetQuencArgsInXML. Reading the XML back then refreshes the global settings
        ' used for files added afterwards, while files already listed keep their own AVS objects.
        DefaultRow = GetRowWithDefaultArgs()
        SetQuencArgsInXML(DefaultRow)
        GetGlobalQuencArgsFromXML()
        DefaultRow = Nothing
    End Sub

    ''' <summary>
    ''' Builds a detached row whose AVS column holds a fixed default set, e.g. MPEG-2 video at 3000
    ''' kbps with a 9000 kbps maximum and ac3 audio at 192 kbps. No file columns are filled.
    ''' </summary>
    Private Function GetRowWithDefaultArgs() As DataRow
        Dim AVS As AVSForQuenc = New AVSForQuenc
        Dim row As DataRow = dt.NewRow

        AVS.VideoCodec = "MPEG-2"
        AVS.VideoBitrate = "3000"
        AVS.MaxBitrate = "9000"
        AVS.AspectRatio = "4:3"
        AVS.CustMatrix = ""
        AVS.MuxProfile = "separate"
        AVS.AudioCodec = "ac3"
        AVS.VBR = True
        AVS.HQ = True
        AVS.Trellis = False
        AVS.Extreme = False
        AVS.Interlaced = False
        AVS.GopClosed = False
        AVS.TFF = False
        AVS.SceneDetect = True
        AVS.AutoMaxBitrate = False
        AVS.QLB = False
        AVS.Silent = False
        AVS.Pass = True
        AVS.GOPSize = "12"
        AVS.MaxBFrames = "2"
        AVS.DCP = "10"
        AVS.Priority = "normal"
        AVS.AudioBitrate = "192"

        row.Item("AVS") = AVS
        AVS = Nothing
        Return row
    End Function

    ''' <summary>
    ''' Persists which template item is checked as "1" or "2", the values SetMenuItemTemplates reads
    ''' at start; if neither is checked an empty string is written. Callers set the check marks
    ''' first.
    ''' </summary>
    Private Sub ChangeXMLTemplateValue()
        Dim Template As String
        Template = "Template"

        Dim Value As String
        Value = ""
        If msItemPreviousSettings.Checked = True Then
            Value = "1"
        ElseIf msItemDefaultSettings.Checked = True Then
            Value = "2"
        End If

        SetXMLFrmQuencInTShedConfig(Template, Value)
    End Sub
#End Region

#Region "Open AVS Output Settings And Preview GUI"
    Private Sub lstVwFiles_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstVwFiles.DoubleClick
        With lstVwFiles
            ' Only a single selection opens the settings form, since GetDataRow reads
            ' SelectedIndices(0).
            If .SelectedIndices.Count = 1 Then
                OpenFrmQuencArgs()
            End If
        End With
    End Sub

    Private Sub OpenFrmQuencArgs()
        Dim SelectedItem As Integer
        Dim frmQi As New frmQuencInTShedArgs
        Dim row As DataRow
        ' The index is captured before the form opens so the same list item is refreshed
        ' afterwards.
        SelectedItem = lstVwFiles.SelectedIndices(0)
        'GetDataRow() is overloaded. Passing a string as an arg finds the data row by index
        '0 for AVS, passing no args finds the selected row based on the text for the first
        'column
        row = GetDataRow()
        frmQi.OpenMe(row)
        ' After OpenMe returns, the item's video and audio columns are rebuilt from the row's AVS
        ' object so the list shows any changed settings.
        ReInitListViewItem(row, SelectedItem)
        row = Nothing

    End Sub

    Private Sub ReInitListViewItem(ByVal row As DataRow, ByVal SelectedItem As Integer)
        Dim AVS As AVSForQuenc = CType(row("AVS"), AVSForQuenc)
        ' SubItems(1) and SubItems(2) are the video and audio columns in the order
        ' AddListViewItems adds them; SubItems(3), the full path, is left alone.
        lstVwFiles.Items(SelectedItem).SubItems(1).Text = FormatVideoSettings(AVS.MuxProfile, _
                                                                              AVS.VBR, _
                                                                              AVS.VideoBitrate, _
                                                                              AVS.MaxBitrate, _
                                                                              AVS.AutoMaxBitrate)
        lstVwFiles.Items(SelectedItem).SubItems(2).Text = FormatAudioSettings(AVS.MuxProfile, _
                                                                              AVS.AudioCodec, _
                                                                              AVS.AudioBitrate)
        AVS = Nothing
    End Sub
#End Region

#Region "Remove Items From ListView"
    Private Sub lstVwFiles_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lstVwFiles.KeyDown
        If e.KeyCode = Keys.Delete Then
            DeleteListBoxItems()
        End If
    End Sub

    Private Sub DeleteListBoxItems()
        Try
            WaitCursor(Me)
            Dim i As Integer
            Dim AVS As String

            With lstVwFiles
                If .SelectedIndices.Count > 0 Then
                    ' Walks the selection from the last index down, so each removal does not shift
                    ' the positions of the selected items still to be removed.
                    For i = .SelectedIndices.Count - 1 To 0 Step -1
                        AVS = lstVwFiles.Items(.SelectedIndices.Item(i)).Text
                        ' The table row is removed first, found by the item text, then the item
                        ' itself, keeping list and table matched.
                        DeleteDataRow(AVS)
                        .Items.RemoveAt(.SelectedIndices.Item(i))
                    Next
                End If
            End With

            UpdateMenuStatus()
            NormalCursor(Me)

        Catch ex As Exception
            NormalCursor(Me)
        End Try
    End Sub

    Private Sub DeleteDataRow(ByVal avs As String)
        Dim Key As String
        Key = avs
        ' Rows.Find returns Nothing when the name is not in the table, and row.Delete then throws;
        ' the catch rethrows a new exception carrying only the message.
        Dim row As DataRow = dt.Rows.Find(Key)
        Try
            row.Delete()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

#End Region

#Region "Loading And Saving Projects"
    Private Sub msItemSaveProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemSaveProject.Click
        SaveProject()
    End Sub

    Private Sub SaveProject()
        Dim SaveFileDialog As New SaveFileDialog
        Dim FileName As String
        Dim LastSaveLoc As String

        Try
            LastSaveLoc = GetLastSaveLoc()
            SaveFileDialog.InitialDirectory = LastSaveLoc
            SaveFileDialog.Filter = GetDialogFilter("ts0")
            ' FilterIndex is 1-based, so 2 selects the second filter in the string GetDialogFilter
            ' returns.
            SaveFileDialog.FilterIndex = 2
            SaveFileDialog.RestoreDirectory = True
            'we want to go ahead and save what the user wanted to process/encode
            If SaveFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                FileName = SaveFileDialog.FileName
                ' Sort rewrites each row's Position from the current list order, so the saved
                ' project reloads in the order shown.
                Sort()
                WriteBinaryProjectData(FileName)
                SetXMLTShedConfig("LastSaveLoc", Path.GetDirectoryName(FileName))
                ShowUserMsg("The project has been saved!")
            End If
        Catch ex As Exception
            ShowUserMsg(ex.Message)
        Finally
            SaveFileDialog = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Serializes the whole table, AVS objects included, with BinaryFormatter into memory, then
    ''' writes it as a Base64 text file that overwrites any existing file. LoadBinaryProjectData
    ''' reverses these steps. Errors are rethrown with the method name appended, and SaveProject
    ''' shows them.
    ''' </summary>
    Private Sub WriteBinaryProjectData(ByVal FileName As String)
        Dim BinaryDataFormat As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim MemoryStrem As System.IO.MemoryStream
        Dim SerializedString As String
        Try
            'create the binary formatter
            BinaryDataFormat = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            'and memory stream to hold the serialized data
            MemoryStrem = New System.IO.MemoryStream
            'serialize the datatable
            BinaryDataFormat.Serialize(MemoryStrem, dt)
            ' Base64 turns the binary stream into plain text so WriteAllText can store it.
            SerializedString = Convert.ToBase64String(MemoryStrem.ToArray)
            My.Computer.FileSystem.WriteAllText(FileName, SerializedString, False)
            BinaryDataFormat = Nothing
            MemoryStrem = Nothing
        Catch ex As Exception
            Throw New Exception(ex.Message + " - WriteBinaryProjectData")
        End Try
    End Sub


    Private Sub msItemLoadProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemLoadProject.Click
        LoadProject()
    End Sub

    Private Sub LoadProject()
        Dim FileName As String
        Dim OpenFileDialog As New OpenFileDialog()
        Dim LastSaveLoc As String

        Try
            LastSaveLoc = GetLastSaveLoc()
            OpenFileDialog.InitialDirectory = LastSaveLoc
            OpenFileDialog.Filter = GetDialogFilter("ts0")
            OpenFileDialog.FilterIndex = 2
            OpenFileDialog.RestoreDirectory = True
            If OpenFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' Existing rows and items are cleared before reading, so if the file fails to load
                ' the form is left empty and the error is shown.
                dt.Rows.Clear()
                lstVwFiles.Items.Clear()
                FileName = OpenFileDialog.FileName
                LoadBinaryProjectData(FileName)
                SetXMLTShedConfig("LastSaveLoc", Path.GetDirectoryName(FileName))
            End If
        Catch ex As Exception
            ShowUserMsg(ex.Message)
        Finally
            OpenFileDialog = Nothing
        End Try

        ' Runs whether or not a project loaded, so Save and Start match whatever the list now
        ' holds.
        UpdateMenuStatus()

    End Sub

    ''' <summary>
    ''' Replaces dt with the table deserialized from the Base64 text, discarding the one
    ''' InitDataTable built. It then refills the list view in saved order from each row's own AVS
    ''' settings.
    ''' </summary>
    Private Sub LoadBinaryProjectData(ByVal FileName As String)
        'this function sets the source to another object that has all of the same binary
        'serialized data
        Dim AVS As AVSForQuenc
        Dim FileNameOnly As String
        Dim PathAndFileName As String
        Dim Position As Integer
        Dim drv As DataRowView
        Dim dv As New DataView
        Dim BinaryDataFormat As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim Base64ToDSStream As System.IO.MemoryStream
        Dim Base64String As String

        Try
            Base64String = My.Computer.FileSystem.ReadAllText(FileName)
            'create the binary formatter
            BinaryDataFormat = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            ' The binder is set before Deserialize, so type resolution while reading goes through
            ' ProjectFileBinder.
            BinaryDataFormat.Binder = New ProjectFileBinder

            Base64ToDSStream = New System.IO.MemoryStream(Convert.FromBase64String(Base64String))
            dt = CType(BinaryDataFormat.Deserialize(Base64ToDSStream), DataTable)

            dv = dt.DefaultView
            ' Sorting the default view by Position restores the order Sort wrote before saving;
            ' e.g. rows saved with positions 2, 0, 1 come back as list items 0, 1, 2.
            dv.Sort = "Position ASC"

            For Each drv In dv
                PathAndFileName = drv.Item("PathAndFileName").ToString
                FileNameOnly = drv.Item("FileNameOnly").ToString
                ' The item comes back as Object, so it goes through ToString before CInt.
                Position = CInt(drv.Item("Position").ToString)
                AVS = CType(drv.Item("AVS"), AVSForQuenc)
                AddListViewItems(PathAndFileName, FileNameOnly, Position, _
                    AVS.MuxProfile, AVS.VBR, AVS.VideoBitrate, AVS.MaxBitrate, _
                    AVS.AutoMaxBitrate, AVS.AudioCodec, AVS.AudioBitrate)
                'the above sub adds items in the listview
            Next
            BinaryDataFormat = Nothing
            Base64ToDSStream = Nothing
            dv = Nothing
            drv = Nothing
            AVS = Nothing
        Catch ex As Exception
            ' Rethrown with the method name appended; LoadProject shows the message.
            Throw New Exception(ex.Message + " - LoadBinaryProjectData")
        End Try

    End Sub
#End Region

#Region "Menu Entry For Closing The App"
    Private Sub msItemExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemExit.Click
        ' Cleanup(True) stops any running batch, then closes the form through Me.Close.
        Cleanup(True)
    End Sub
#End Region

#Region "Menu Entry For Loading A File"
    Private Sub frmQuencInTShed_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        ' CloseMe being True means Cleanup already ran and is closing the form itself, so the
        ' prompt and cleanup are skipped.
        If CloseMe = False Then
            ' EnableGUI enables Cancel only while a run is in progress, so it serves here as the
            ' is-processing test.
            If btnCancel.Enabled = True Then
                Dim UserQuery As Integer
                UserQuery = MsgBox("Cancel the current project?", _
                                   MsgBoxStyle.YesNo, Me.Text)
                If UserQuery = MsgBoxResult.Yes Then
                    Cleanup(True)
                Else
                    ' Setting e.Cancel keeps the form open and the batch running.
                    e.Cancel = True
                End If
            Else
                Cleanup(True)
            End If
        End If

    End Sub

    Private Sub msItemLoadFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemLoadFile.Click
        LoadFile()
    End Sub

    Private Sub LoadFile()
        Dim FileName As String
        Dim OpenFileDialog As New OpenFileDialog
        Dim LastSaveLoc As String

        Try
            LastSaveLoc = GetLastSaveLoc()
            OpenFileDialog.InitialDirectory = LastSaveLoc
            OpenFileDialog.Filter = GetDialogFilter("avs")
            OpenFileDialog.FilterIndex = 2
            OpenFileDialog.RestoreDirectory = True
            If OpenFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                FileName = OpenFileDialog.FileName
                ' A file whose name is already in the table is ignored without a message.
                If CheckForDupes(Path.GetFileName(FileName)) Then
                    LoadAVSFile(FileName)
                    SetXMLTShedConfig("LastSaveLoc", Path.GetDirectoryName(FileName))
                End If
            End If

        Catch ex As Exception
            ' Any error here ends the program through CriticalErrorHandler.
            CriticalErrorHandler(ex.Message)
        Finally
            OpenFileDialog = Nothing
        End Try
        UpdateMenuStatus()
    End Sub

    Private Sub LoadAVSFile(ByVal FileName As String)
        Dim Position As Integer
        Dim PathAndFileName As String

        ' The new file goes after the existing rows, e.g. with three rows it gets Position 3.
        Position = dt.Rows.Count
        ' Only the file name is stored here despite the variable's name; it is the item text and
        ' the primary key.
        PathAndFileName = Path.GetFileName(FileName)

        AddListViewItems(FileName, PathAndFileName, Position)
        AddNewDataRow(FileName, PathAndFileName, Position)
    End Sub
#End Region

#Region "Start And Cancel The Project"
    'verify that quenc exe loc is valid before msgbox asks user to start
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Dim UserQuery As Integer
        Dim QuencLoc As String
        QuencLoc = GetXMLTShedConfig("Quenc", "")
        ' An empty Quenc location stops the run before the user is asked, since the batch is given
        ' this path.
        If QuencLoc <> "" Then
            UserQuery = MsgBox("Start processing files?", _
                               MsgBoxStyle.YesNo, Me.Text)
            If UserQuery = MsgBoxResult.Yes Then
                StartProject()
            End If
        Else
            ShowUserMsg("You must go into TShed Settings and set the Quenc exe Location")
        End If
    End Sub

#Region "Start The Project"
    Private Sub StartProject()
        Try
            ' Disabling the GUI also enables Cancel, which the Closing handler reads as a run in
            ' progress.
            EnableGUI(False)
            ThreadCurrMedia = 0
            ProgressBar.Value = 0
            Dim ProcessorsStr As String
            ProcessorsStr = GetXMLTShedConfig("Processors", "1")
            ' ThreadCount is set to 1 here, so a single ProcessFilesComplete event ends the run.
            ThreadCount = 1

            ' A new batch is created per run, and WithEvents moves the Handles clauses onto it.
            QuencBatch = New ProcessQuencBatch
            ' Properties must be set before ProcessFiles is called.
            InitQuencBatchProperties()
            QuencBatch.ProcessFiles()

        Catch ex As Exception
            CriticalErrorHandler(ex.Message + " - StartProject")
        End Try
    End Sub

    Private Sub InitQuencBatchProperties()
        ' The batch receives the form's table, with each file's path, Position and AVS settings,
        ' plus the thread count the completion countdown expects.
        QuencBatch.SetDataTable = dt
        QuencBatch.SetNbrOfThreads = ThreadCount
        QuencBatch.SetQuencLoc = GetXMLTShedConfig("Quenc", "")
    End Sub

#Region "Event Handling From QuencBatch"
    Private Sub HandlesProcessFilesComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuencBatch.ProcessFilesComplete
        ' Each completion counts down; only at 0 is the GUI restored and the final message shown.
        ThreadCount = ThreadCount - 1
        If ThreadCount = 0 Then
            ' Invoke runs these on the form's thread, which owns the controls they touch;
            ' EnableGUIDlg runs before ShowUserMsgDlg.
            Invoke(New MethodInvoker(AddressOf EnableGUIDlg))
            Invoke(New MethodInvoker(AddressOf ShowUserMsgDlg))
        End If
    End Sub
    Private Sub EnableGUIDlg()
        EnableGUI(True)
        ProgressBar.Value = 0
        QuencBatch.DestroyInternalObjects()
    End Sub
    Private Sub ShowUserMsgDlg()
        ' A non-Nothing error message from the batch replaces the success message.
        If QuencBatch.GetErrorMsg IsNot Nothing Then
            ShowUserMsg(QuencBatch.GetErrorMsg)
        Else
            ShowUserMsg("QuencInTShed has finished processing all files!")
        End If
    End Sub

    Private Sub HandlesSingleFileComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuencBatch.SingleFileComplete
        ' Counted before the invoke so ProgressBarIncrement sees the new total.
        ThreadCurrMedia = ThreadCurrMedia + 1
        ' ProgressBar.Invoke marshals the update onto the thread that owns the control.
        ProgressBar.Invoke(New MethodInvoker(AddressOf ProgressBarIncrementDlg))
    End Sub
    Private Sub ProgressBarIncrementDlg()
        ProgressBarIncrement()
    End Sub
#End Region 'Processing Thread Event Handling

#End Region 'Start The Project

#Region "Cancel The Project"
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Dim UserQuery As Integer
        UserQuery = MsgBox("Cancel the current project?", _
                           MsgBoxStyle.YesNo, Me.Text)
        If UserQuery = MsgBoxResult.Yes Then
            ' Cleanup(False) stops the batch and resets the progress bar but keeps the table and
            ' the form, so the list can be run again; EnableGUI then turns the controls back on.
            Cleanup(False)
            EnableGUI(True)
        End If
    End Sub
#End Region 'Cancel The Project

#End Region 'Start And Cancel The Project

#Region "Add Items To DataStore And ListView"
    ''' <summary>
    ''' Builds an item from the global settings, matching the AVS object AddNewDataRow creates for a
    ''' new file; the columns are name, video, audio and full path.
    ''' </summary>
    Private Sub AddListViewItems(ByVal avsFullPath As String, ByVal avs As String, ByVal Position As Integer)
        Dim itm As ListViewItem = New ListViewItem(avs)
        Dim Video As String = FormatVideoSettings()
        Dim Audio As String = FormatAudioSettings()

        ' Load subitems:
        itm.SubItems.Add(Video)
        itm.SubItems.Add(Audio)
        itm.SubItems.Add(avsFullPath)

        'add the items
        lstVwFiles.Items.Add(itm)
    End Sub

    ''' <summary>
    ''' Overload used when reloading a project: the video and audio text come from the saved AVS
    ''' values rather than the globals.
    ''' </summary>
    Private Sub AddListViewItems(ByVal avsFullPath As String, ByVal avs As String, ByVal Position As Integer, _
                                 ByVal MuxProfile As String, ByVal VBR As Boolean, ByVal VideoBitrate As String, _
                                 ByVal MaxBitrate As String, ByVal AutoMaxBitrate As Boolean, _
                                 ByVal AudioCodec As String, ByVal AudioBitrate As String)
        Dim itm As ListViewItem = New ListViewItem(avs)
        Dim Video As String = FormatVideoSettings(MuxProfile, VBR, _
                                                   VideoBitrate, _
                                                   MaxBitrate, _
                                                   AutoMaxBitrate)
        Dim Audio As String = FormatAudioSettings(MuxProfile, AudioCodec, _
                                                  AudioBitrate)

        ' Load subitems:
        itm.SubItems.Add(Video)
        itm.SubItems.Add(Audio)
        itm.SubItems.Add(avsFullPath)

        'add the items
        lstVwFiles.Items.Add(itm)
    End Sub


    ''' <summary>
    ''' Builds the row's AVS object by copying each global setting as it stands at the moment the
    ''' file is added.
    ''' </summary>
    Private Sub AddNewDataRow(ByVal PathAndFileName As String, _
                              ByVal FileNameOnly As String, _
                              ByVal Position As Integer)
        Dim AVS As AVSForQuenc = New AVSForQuenc
        Dim row As DataRow = dt.NewRow

        row.Item("PathAndFileName") = PathAndFileName
        row.Item("FileNameOnly") = FileNameOnly
        row.Item("Position") = Position
        'get the destination file extension
        AVS.DestFile = GetCorrectOutputFileExtension( _
            GblApp1VideoCodec, GblApp1AudioCodec, GblApp1MuxProfile, PathAndFileName)

        AVS.VideoCodec = GblApp1VideoCodec
        AVS.VideoBitrate = GblApp1VideoBitrate
        AVS.MaxBitrate = GblApp1MaxBitrate
        AVS.AspectRatio = GblApp1Aspect
        AVS.CustMatrix = GblApp1CustMatrix
        AVS.MuxProfile = GblApp1MuxProfile
        AVS.AudioCodec = GblApp1AudioCodec
        AVS.VBR = GblApp1VBR
        AVS.HQ = GblApp1HQ
        AVS.Trellis = GblApp1Trellis
        AVS.Extreme = GblApp1Extreme
        AVS.Interlaced = GblApp1Interlaced
        AVS.GopClosed = GblApp1GopClosed
        AVS.TFF = GblApp1TFF
        AVS.SceneDetect = GblApp1Scene
        AVS.AutoMaxBitrate = GblApp1AutoMaxBitrate
        AVS.QLB = GblApp1QLB
        AVS.Silent = GblApp1Silent
        AVS.Pass = GblApp1Pass
        AVS.GOPSize = GblApp1GOP
        AVS.MaxBFrames = GblApp1MaxBFrames
        AVS.DCP = GblApp1DCP
        AVS.Priority = GblApp1Priority
        AVS.AudioBitrate = GblApp1AudioBitrate

        row.Item("AVS") = AVS
        ' Rows.Add throws if FileNameOnly repeats an existing key, so callers check CheckForDupes
        ' first.
        dt.Rows.Add(row)

        AVS = Nothing
        row = Nothing

    End Sub

#End Region

#Region "Menu Status Checks"
    Private Sub UpdateMenuStatus()
        ' Save depends on list items and Start on table rows; both are refreshed together after
        ' each add, delete or load.
        SaveProjectEnabled()
        StartProjectEnabled()
    End Sub

    Private Sub SaveProjectEnabled()
        If lstVwFiles.Items.Count = 0 Then
            msItemSaveProject.Enabled = False
        Else
            msItemSaveProject.Enabled = True
        End If
    End Sub


#End Region

#Region "Prepare Items For Action"

    ''' <summary>
    ''' Matches each list item to its row by comparing the item text with column 1 (FileNameOnly)
    ''' and writes the item's index into column 2 (Position). For example, if the list shows b.avs
    ''' then a.avs, b.avs gets 0 and a.avs gets 1. The column numbers rely on the order
    ''' InitDataTable adds the columns.
    ''' </summary>
    Private Sub Sort()
        Dim i As Integer
        Dim j As Integer
        'traverse the listview collection and change the position value for each
        'item to match the items position as displayed in the listview
        For i = 0 To lstVwFiles.Items.Count - 1
            For j = 0 To dt.Rows.Count - 1
                If lstVwFiles.Items.Item(i).Text = dt.Rows(j).Item(1) Then
                    dt.Rows(j).Item(2) = i
                    Exit For
                End If
            Next j
        Next i
    End Sub
#End Region 'Configure Items Before Processing

#Region "Method To Enable/Disable GUI Items When Processing"
    ''' <summary>
    ''' Cancel is set opposite to the other controls, so it is enabled exactly while they are
    ''' disabled.
    ''' </summary>
    Private Sub EnableGUI(ByVal enabled As Boolean)
        msItemFile.Enabled = enabled
        msItemTemplate.Enabled = enabled
        btnStart.Enabled = enabled
        lstVwFiles.Enabled = enabled
        If enabled = True Then
            btnCancel.Enabled = False
        Else
            btnCancel.Enabled = True
        End If
    End Sub
#End Region

#Region "Method To Update Progress Bar While Processing"
    ''' <summary>
    ''' Percentage of table rows finished; e.g. 3 of 8 gives 37.5, which CInt rounds to the even 38,
    ''' and 1 of 3 gives 33.
    ''' </summary>
    Private Sub ProgressBarIncrement()
        ProgressBar.Value = _
        CInt((CDbl(ThreadCurrMedia) / dt.Rows.Count) * 100)
    End Sub
#End Region 'Progress Bar Value Increment

#Region "Retr A Row From The DataStore Based On A Unique Column Identifier = PK"
    ''' <summary>
    ''' Reads the first selected index, so callers make sure an item is selected; returns Nothing
    ''' when the item text is not a key in the table.
    ''' </summary>
    Private Function GetDataRow() As DataRow
        Dim Key As String
        Key = lstVwFiles.Items(lstVwFiles.SelectedIndices(0)).Text
        Dim row As DataRow = dt.Rows.Find(Key)
        Return row
    End Function

    ''' <summary>
    ''' Looks the row up directly by its file name key.
    ''' </summary>
    Private Function GetDataRow(ByVal Key As String) As DataRow
        Dim row As DataRow = dt.Rows.Find(Key)
        Return row
    End Function
#End Region

#Region "Method Check For Dupes"
    ''' <summary>
    ''' Returns True when the name is absent, meaning the file may be added; False means a
    ''' duplicate.
    ''' </summary>
    Private Function CheckForDupes(ByVal Key As String) As Boolean
        Dim itm As DataRow = dt.Rows.Find(Key)
        If itm Is Nothing Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "Function To Provide General User Settings For Params"
    'for the img sequence options menu
    Private Function FormatVideoSettings() As String
        Dim VBRstr As String
        ' Stays "Disabled" when the global mux profile is "novideo"; otherwise e.g. VBR on with
        ' 3000 and 9000 gives "vbr:(3000-9000 kbps)", and with auto max bitrate "vbr:(3000-AutoMax
        ' kbps)".
        Dim VidFmt As String = "Disabled"
        If GblApp1MuxProfile <> "novideo" Then
            If GblApp1VBR Then
                VBRstr = "vbr"
            Else
                VBRstr = "Novbr"
            End If
            If GblApp1AutoMaxBitrate = False Then
                VidFmt = VBRstr & ":(" & GblApp1VideoBitrate & "-" & GblApp1MaxBitrate & " kbps)"
            Else
                VidFmt = VBRstr & ":(" & GblApp1VideoBitrate & "-AutoMax kbps)"
            End If
        End If
        Return VidFmt
    End Function
    'for the media mux options menu
    Private Function FormatVideoSettings(ByVal MuxProfile As String, ByVal VBR As Boolean, _
                                         ByVal VideoBitrate As String, ByVal MaxBitrate As String, _
                                         ByVal AutoMaxBitrate As Boolean) As String
        Dim VBRstr As String
        ' Same text as the parameterless version but built from the values passed in, used for
        ' reloaded rows and after a row's settings are edited.
        Dim VidFmt As String = "Disabled"
        If MuxProfile <> "novideo" Then
            If VBR Then
                VBRstr = "vbr"
            Else
                VBRstr = "Novbr"
            End If
            If AutoMaxBitrate = False Then
                VidFmt = VBRstr & ":(" & VideoBitrate & "-" & MaxBitrate & " kbps)"
            Else
                VidFmt = VBRstr & ":(" & VideoBitrate & "-AutoMax kbps)"
            End If
        End If
        Return VidFmt
    End Function

    Private Sub StartProjectEnabled()
        ' Start depends on table rows rather than list items, unlike SaveProjectEnabled.
        If dt.Rows.Count = 0 Then
            btnStart.Enabled = False
        Else
            btnStart.Enabled = True
        End If
    End Sub
    'for the img sequence options menu
    Private Function FormatAudioSettings() As String
        ' Gives e.g. "ac3:(192) kbps" from the globals, or "Disabled" when the mux profile is
        ' "noaudio".
        Dim AudFmt As String = "Disabled"
        If GblApp1MuxProfile <> "noaudio" Then
            AudFmt = GblApp1AudioCodec & ":(" & GblApp1AudioBitrate & ") kbps"
        End If
        Return AudFmt
    End Function
    'for the media media mux options menu
    Private Function FormatAudioSettings(ByVal MuxProfile As String, ByVal AudioCodec As String, _
                                         ByVal AudioBitrate As String) As String
        Dim AudFmt As String = "Disabled"
        ' Only "noaudio" disables the audio text; "novideo" still shows the codec and bitrate.
        If MuxProfile <> "noaudio" Then
            AudFmt = AudioCodec & ":(" & AudioBitrate & ") kbps"
        End If
        Return AudFmt
    End Function
#End Region

#Region "Error Handler"
    'general error handler called by other subs/functions
    Private Sub CriticalErrorHandler(ByVal msg As String)
        ' After the message, Cleanup(True) stops any batch and closes the form, and the End
        ' statement then terminates the program.
        MsgBox(msg, MsgBoxStyle.Critical, Me.Text)
        Cleanup(True)
        End
    End Sub
#End Region

#Region "Show An Standard Notification To User"
    Private Sub ShowUserMsg(ByVal msg As String)
        MsgBox(msg, MsgBoxStyle.Information, Me.Text)
    End Sub
#End Region

#Region "Cleanup"
    Private Sub Cleanup(ByVal CloseApp As Boolean)
        ' The batch steps run only if a run has been started; the progress bar is reset with them.
        If Not QuencBatch Is Nothing Then
            QuencBatch.KillThreads()
            QuencBatch.DestroyInternalObjects()
            ProgressBar.Value = 0
        End If
        If CloseApp = True Then
            ' The batch and the table are dropped only on close; a cancel keeps both so the list
            ' stays usable.
            QuencBatch = Nothing
            dt = Nothing
            ' CloseMe is set before Me.Close so the Closing event that call raises does not prompt
            ' or clean up again.
            CloseMe = True
            Me.Close()
        End If
    End Sub
#End Region

#End Region

End Class
