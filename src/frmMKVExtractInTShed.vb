Imports TShed.GlobalAttributes
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports TShed.GlobalMembers

Public Class frmMKVExtractInTShed

    ''' <summary>
    ''' Holds one row per queued MKV file, keyed by FileNameOnly; the list view, the Start button,
    ''' project save/load and the extraction batch all read or replace this table.
    ''' </summary>
    Private dt As DataTable
    ''' <summary>
    ''' Set by Cleanup(True) just before Me.Close, so that the FormClosing handler lets this close
    ''' through without asking the cancel question again.
    ''' </summary>
    Private CloseMe As Boolean
    ''' <summary>
    ''' Count of files finished by the batch, raised with Interlocked from SingleFileComplete and
    ''' turned into a percentage by ProgressBarIncrement.
    ''' </summary>
    Private ThreadCurrMedia As Integer
    ''' <summary>
    ''' Set to 1 in StartProject and passed to the batch as its thread count; each
    ''' ProcessFilesComplete decrements it, and only the decrement that reaches 0 restores the GUI.
    ''' </summary>
    Private ThreadCount As Integer
    Private WithEvents MKVExtractBatch As ProcessMKVExtractBatch

    Private Sub frmMKVExtractInTShed_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFrmMainText()
        InitDataTable()
        UpdateMenuStatus()
    End Sub

    Private Sub SetFrmMainText()
        Dim r As String = GetXMLFormText("FrmMKVExtractInTShed", "")
        Me.Text = r
    End Sub

    Private Sub InitDataTable()

        ' The primary key on FileNameOnly makes Rows.Find work for duplicate checks, selection and
        ' deletion, so two files with the same name from different folders cannot both be queued.
        dt = New DataTable("MKV")

        With dt
            With .Columns
                .Add(New DataColumn("PathAndFileName", GetType(String)))
                .Add(New DataColumn("FileNameOnly", GetType(String)))
                .Add(New DataColumn("Position", GetType(Integer)))
                .Add(New DataColumn("MKV", GetType(MKVForMKVExtract)))
            End With

            .PrimaryKey = New DataColumn() {.Columns("FileNameOnly")}

        End With
    End Sub

    Private Sub lstVwFiles_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstVwFiles.DragEnter
        ' Only file-list drops get the Copy effect; other data keeps the default None effect, so
        ' DragDrop does not fire for it.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub lstVwFiles_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstVwFiles.DragDrop

        Dim FileForDirectory As String = Nothing

        Try

            Dim NumberOfFilesDragged As Integer = DirectCast(e.Data.GetData(DataFormats.FileDrop), Array).Length 'count of files dragged onto listbox
            Dim Position As Integer = 0
            Dim OpenFrom As Integer = 1
            Dim PerformOptions As Integer

            ' The options code given to the argument dialog depends only on how many items were
            ' dropped: 3 for one, 1 for several, counting non-MKV items too.
            If NumberOfFilesDragged = 1 Then
                PerformOptions = 3
            Else
                PerformOptions = 1
            End If

            For Each file As String In (DirectCast(e.Data.GetData(DataFormats.FileDrop), Array))
                ' The extension test is case sensitive, so ".mkv" and ".MKV" pass but a mixed-case
                ' extension such as ".Mkv" is skipped without notice.
                If file.EndsWith(".mkv") = True Or file.EndsWith(".MKV") = True Then
                    ' CheckForDupes returns True when the name is not yet in the table, so a name
                    ' already queued is skipped and Position is not advanced.
                    If CheckForDupes(Path.GetFileName(file)) = True Then
                        AddListViewItems(file, Path.GetFileName(file), Position)
                        Dim row As DataRow = AddNewDataRow(file, Path.GetFileName(file), Position)
                        ' OpenFrom is fixed at 1 above, so each accepted file opens the argument
                        ' dialog for its new row.
                        If OpenFrom = 2 Then
                            InitMKVFFileWithGlobalData(row)
                        Else
                            Dim f As New frmMKVExtractInTShedArgs
                            f.OpenMe(row, OpenFrom, PerformOptions)
                            f = Nothing
                        End If

                        row = Nothing
                        FileForDirectory = file
                        ' Position restarts at 0 on every drop, so dropping two files twice gives
                        ' positions 0, 1, 0, 1; Sort renumbers them from the list order before a
                        ' save.
                        Position += 1
                    End If
                End If
            Next

            ' The menus and the saved folder are only touched when at least one file was accepted;
            ' FileForDirectory then holds the last accepted file.
            If Not Position = 0 Then
                UpdateMenuStatus()
                SetXMLTShedConfig("LastSaveLoc", Path.GetDirectoryName(FileForDirectory))
            End If

        Catch ex As Exception
            CriticalErrorHandler(ex.Message)
        End Try
    End Sub

    Private Sub InitMKVFFileWithGlobalData(ByRef row As DataRow)
        ' Fills the row's extraction settings from the application-wide defaults: the flags for
        ' which tracks to extract, their output extensions and their track IDs.
        Dim MKV As MKVForMKVExtract = CType(row("MKV"), MKVForMKVExtract)

        MKV.ExtractVideo = GblApp4ExtractVideo
        MKV.ExtractAudio1 = GblApp4ExtractAudio1
        MKV.ExtractAudio2 = GblApp4ExtractAudio2
        MKV.ExtractSub1 = GblApp4ExtractSub1
        MKV.ExtractSub2 = GblApp4ExtractSub2
        MKV.ExtractSub3 = GblApp4ExtractSub3

        MKV.VideoExt = GblApp4VideoExt
        MKV.Audio1Ext = GblApp4Audio1Ext
        MKV.Audio2Ext = GblApp4Audio2Ext
        MKV.Sub1Ext = GblApp4Sub1Ext
        MKV.Sub2Ext = GblApp4Sub2Ext
        MKV.Sub3Ext = GblApp4Sub3Ext

        MKV.VideoTrackID = GblApp4VideoTrackID
        MKV.Audio1TrackID = GblApp4Audio1TrackID
        MKV.Audio2TrackID = GblApp4Audio2TrackID
        MKV.Sub1TrackID = GblApp4Sub1TrackID
        MKV.Sub2TrackID = GblApp4Sub2TrackID
        MKV.Sub3TrackID = GblApp4Sub3TrackID

        row("MKV") = MKV
        MKV = Nothing
    End Sub

    Private Sub btnDest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDest.Click
        SetLocation()
    End Sub

    Private Sub SetLocation()

        Dim DirName As String
        Dim f As New FolderBrowserDialog

        Try
            Dim LastLoc As String = GetLastSaveLoc()

            ' An empty saved location leaves the dialog at its default start folder.
            If LastLoc <> "" Then
                f.SelectedPath = LastLoc
            End If

            If (f.ShowDialog = Windows.Forms.DialogResult.OK) Then
                DirName = f.SelectedPath
                SetDestLocation(DirName)
                SetXMLTShedConfig("LastSaveLoc", DirName)
            End If

        Catch ex As Exception
            CriticalErrorHandler(ex.Message)

        Finally
            f = Nothing
        End Try
    End Sub

    Private Sub SetDestLocation(ByVal DirName As String)
        txtDest.Text = DirName
    End Sub

    Private Sub msItemSaveProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemSaveProject.Click
        SaveProject()
    End Sub

    Private Sub SaveProject()

        Dim f As New SaveFileDialog

        Try
            Dim FullSavePath As String
            Dim LastLoc As String = GetLastSaveLoc()

            f.InitialDirectory = LastLoc
            f.Filter = GetDialogFilter("ts3")
            f.FilterIndex = 2
            f.RestoreDirectory = True

            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FullSavePath = f.FileName()
                ' Renumbers Position to match the list order before the table is written, so a
                ' later load rebuilds the list in the same order.
                Sort()
                WriteBinaryProjectData(FullSavePath)
                ' The destination folder is not a table column, so it goes into a separate sidecar
                ' file next to the project file.
                WriteBinaryNonDataTableData(FullSavePath)
                SetXMLTShedConfig("LastSaveLoc", Path.GetDirectoryName(FullSavePath))
                ShowUserMsg("The project has been saved!")
            End If

        Catch ex As Exception
            ShowUserMsg(ex.Message)

        Finally
            f = Nothing
        End Try
    End Sub

    Private Sub WriteBinaryProjectData(ByVal FileName As String)

        Try
            Dim bf As New BinaryFormatter
            Dim ms As New MemoryStream

            ' The whole DataTable, including the MKV objects in its MKV column, is serialized and
            ' stored as Base64 text rather than raw bytes.
            bf.Serialize(ms, dt)
            My.Computer.FileSystem.WriteAllText(FileName, Convert.ToBase64String(ms.ToArray), False)

            bf = Nothing
            ms = Nothing
        Catch ex As Exception
            Throw New Exception(ex.Message & " - WriteBinaryProjectData")
        End Try
    End Sub

    Private Sub WriteBinaryNonDataTableData(ByVal FileName As String)
        Try
            ' With no destination set, no sidecar is written; a sidecar left from an earlier save
            ' of the same path stays and is read back on load.
            If txtDest.Text <> "" Then
                ' The sidecar name drops the last four characters and adds "_NDT.dat", so
                ' "job.ts3" becomes "job_NDT.dat"; this assumes a three-letter extension with its
                ' dot.
                FileName = Microsoft.VisualBasic.Left(FileName, FileName.Length - 4) & "_NDT.dat"

                Dim Dest As String = txtDest.Text

                ' Stored as a one-element string array; LoadBinaryNonDataTableData reads element 0
                ' back into txtDest.
                Dim Data() As String = {Dest}

                Dim bf As New BinaryFormatter
                Dim ms As New MemoryStream

                bf.Serialize(ms, Data)
                My.Computer.FileSystem.WriteAllText(FileName, Convert.ToBase64String(ms.ToArray), False)

                bf = Nothing
                ms = Nothing
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message & " - WriteBinaryProjectData")
        End Try
    End Sub

    Private Sub msItemOpenProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemOpenProject.Click
        LoadProject()
    End Sub

    Private Sub LoadProject()
        Dim f As New OpenFileDialog

        Try
            Dim FullLoadPath As String
            Dim LastLoc As String = GetLastSaveLoc()

            f.InitialDirectory = LastLoc
            f.Filter = GetDialogFilter("ts3")
            f.FilterIndex = 2
            f.RestoreDirectory = True

            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Old rows and items are cleared only after the user confirms a file; if the load
                ' then fails, the form is left empty.
                dt.Rows.Clear()
                lstVwFiles.Items.Clear()

                FullLoadPath = f.FileName()
                LoadBinaryProjectData(FullLoadPath)
                LoadBinaryNonDataTableData(FullLoadPath)
                SetXMLTShedConfig("LastSaveLoc", Path.GetDirectoryName(FullLoadPath))
            End If

        Catch ex As Exception
            ShowUserMsg(ex.Message)

        Finally
            f = Nothing
        End Try

        UpdateMenuStatus()
    End Sub

    Private Sub LoadBinaryProjectData(ByVal FileName As String)
        Try
            Dim dv As New DataView
            Dim row As DataRowView
            Dim MkvFullName As String
            Dim MkvNameOnly As String
            Dim Position As Integer

            Dim Streams As String = My.Computer.FileSystem.ReadAllText(FileName)
            Dim bf As New BinaryFormatter
            ' The custom binder is given to BinaryFormatter to control how type names in the
            ' stream are resolved during deserialization.
            bf.Binder = New ProjectFileBinder
            Dim ms As New MemoryStream(Convert.FromBase64String(Streams))

            ' dt is replaced by the loaded table rather than filled, so its primary key and
            ' columns come from the saved file.
            dt = DirectCast(bf.Deserialize(ms), DataTable)
            dv = dt.DefaultView
            ' The list view is rebuilt in saved Position order, which Sort set to the on-screen
            ' order at save time.
            dv.Sort = "Position ASC"

            For Each row In dv
                MkvFullName = row.Item("PathAndFileName").ToString
                MkvNameOnly = row.Item("FileNameOnly").ToString
                Position = CInt(row.Item("Position").ToString)
                AddListViewItems(MkvFullName, MkvNameOnly, Position)
            Next

            bf = Nothing
            ms = Nothing
            dv = Nothing
            row = Nothing
        Catch ex As Exception
            Throw New Exception(ex.Message & " - LoadBinaryProjectData")
        End Try
    End Sub

    Private Sub LoadBinaryNonDataTableData(ByVal FileName As String)
        Try
            FileName = Microsoft.VisualBasic.Left(FileName, FileName.Length - 4) & "_NDT.dat"

            ' A missing sidecar is not an error; txtDest then keeps whatever it held before the
            ' load.
            If System.IO.File.Exists(FileName) = True Then
                Dim Data() As String
                Dim Streams As String = My.Computer.FileSystem.ReadAllText(FileName)
                Dim bf As New BinaryFormatter
                bf.Binder = New ProjectFileBinder
                Dim ms As New MemoryStream(Convert.FromBase64String(Streams))
                Data = DirectCast(bf.Deserialize(ms), String())
                txtDest.Text = Data(0)
                bf = Nothing
                ms = Nothing
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message & " - LoadBinaryProjectData")
        End Try
    End Sub

    Private Sub lstVwFiles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstVwFiles.DoubleClick

        With lstVwFiles

            ' Editing through the argument dialog needs exactly one selection, because GetDataRow
            ' reads only the first selected index.
            If lstVwFiles.SelectedIndices.Count = 1 Then
                OpenFrmMKVExtractArgs(1, 2)
            End If
        End With
    End Sub

    Private Sub OpenFrmMKVExtractArgs(ByVal Task As Integer, ByVal PerformOptions As Integer)
        Dim f As New frmMKVExtractInTShedArgs
        ' The row is found by the selected item's text, which is the file name and also the
        ' table's primary key.
        Dim row As DataRow = GetDataRow()
        f.OpenMe(row, Task, PerformOptions)
        row = Nothing
    End Sub
    Private Sub msItemOpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemOpenFile.Click
        LoadFile()
    End Sub

    Private Sub LoadFile()

        Dim f As New OpenFileDialog

        Try
            Dim FullLoadPath As String
            Dim LastLoc As String = GetLastSaveLoc()

            f.InitialDirectory = LastLoc
            f.Filter = GetDialogFilter("mkv")
            f.FilterIndex = 2
            f.RestoreDirectory = True

            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FullLoadPath = f.FileName()

                If CheckForDupes(Path.GetFileName(FullLoadPath)) = True Then
                    Dim row As DataRow = LoadMKVFile(FullLoadPath)
                    Dim frm As New frmMKVExtractInTShedArgs
                    ' A file opened from the menu always uses task 1 and options code 3, the same
                    ' pair a single dropped file gets.
                    frm.OpenMe(row, 1, 3)
                    SetXMLTShedConfig("LastSaveLoc", Path.GetDirectoryName(FullLoadPath))
                    frm = Nothing
                    row = Nothing
                End If
            End If

        Catch ex As Exception
            CriticalErrorHandler(ex.Message)

        Finally
            f = Nothing
        End Try

        UpdateMenuStatus()
    End Sub

    Private Function LoadMKVFile(ByVal FileName As String) As DataRow
        ' The new file is placed after the rows already in the table, so its Position is the
        ' current row count.
        Dim Position As Integer = dt.Rows.Count
        Dim NameOnly As String = Path.GetFileName(FileName)
        AddListViewItems(FileName, NameOnly, Position)
        Dim row As DataRow = AddNewDataRow(FileName, NameOnly, Position)
        Return row
    End Function
    Private Sub msItemExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemExit.Click
        Cleanup(True)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Dim i As Integer = CInt(MsgBox("Cancel the current project?", MsgBoxStyle.YesNo, Me.Text))

        ' Cleanup(False) stops and releases the running batch but keeps the form and its data, so
        ' the GUI can be enabled again for another run.
        If i = MsgBoxResult.Yes Then
            Cleanup(False)
            EnableGUI(True)
        End If
    End Sub

    Private Sub lstVwFiles_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstVwFiles.KeyDown
        If e.KeyCode = Keys.Delete Then
            DeleteListBoxItems()
        End If
    End Sub

    Private Sub DeleteListBoxItems()
        Try
            WaitCursor(Me)

            Dim idx As Integer
            Dim mkv As String

            With Me.lstVwFiles
                If .SelectedIndices.Count > 0 Then
                    ' Selected indices are walked from last to first so removing an item does not
                    ' shift the indices still to be processed.
                    For idx = .SelectedIndices.Count - 1 To 0 Step -1
                        ' The item text is the file name, which is the key DeleteDataRow looks up;
                        ' any failure goes to the Catch below, which only resets the cursor.
                        mkv = lstVwFiles.Items(.SelectedIndices(idx)).Text
                        DeleteDataRow(mkv)
                        .Items.RemoveAt(.SelectedIndices(idx))
                    Next
                End If
            End With

            UpdateMenuStatus()
            NormalCursor(Me)
        Catch ex As Exception
            NormalCursor(Me)
        End Try
    End Sub

    Private Sub DeleteDataRow(ByVal mkv As String)
        Dim PKey As String = mkv
        ' Rows.Find returns Nothing when no row has this name, in which case the Delete call below
        ' throws.
        Dim row As DataRow = dt.Rows.Find(PKey)
        Try
            row.Delete()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Sub frmMKVExtractInTShed_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A close started by Cleanup passes straight through; Cleanup has already stopped the
        ' batch.
        If CloseMe = True Then

        Else
            ' The Cancel button is enabled only while a batch runs (see EnableGUI), so only then
            ' is the user asked to confirm; answering No cancels the close.
            If Me.btnCancel.Enabled = True Then
                Dim i As Integer = CInt(MsgBox("Cancel the current project?", MsgBoxStyle.YesNo, Me.Text))

                If i = MsgBoxResult.Yes Then
                    Cleanup(True)
                Else
                    e.Cancel = True
                End If
            Else
                Cleanup(True)
            End If
        End If
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Dim MkvExtractLoc As String = GetXMLTShedConfig("MKVExtract", "")
        Dim msg As String = Nothing

        ' The destination is checked before the MKVExtract location, so with both missing only the
        ' destination message appears.
        If DestIsValid(msg) Then
            If MkvExtractLoc <> "" Then
                Dim i As Integer = CInt(MsgBox("Start processing files?", MsgBoxStyle.YesNo, Me.Text))
                If i = MsgBoxResult.Yes Then
                    StartProject()
                End If
            Else
                ShowUserMsg("You must go into TShed Settings and set the MKVExtract exe Location")
            End If
        Else
            ShowUserMsg(msg)
        End If
    End Sub

    Private Function DestIsValid(ByRef msg As String) As Boolean

        Try
            ' Each failed check throws so that the Catch below puts its text into msg and the
            ' function returns False.
            If txtDest.Text = "" Then
                Throw New Exception("You must specify an output directory")
            End If

            If Not System.IO.Directory.Exists(txtDest.Text) Then
                Throw New Exception("The destination folder you specified is invalid")
            End If

        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try

        Return True

    End Function

    Private Sub StartProject()

        Try
            EnableGUI(False)
            ' Progress is reset before the batch starts, because ProgressBarIncrement computes the
            ' value from ThreadCurrMedia.
            ThreadCurrMedia = 0
            ProgressBar.Value = 0
            Dim NbrOfThreads As String = GetXMLTShedConfig("Processors", "1")
            ThreadCount = 1
            MKVExtractBatch = New ProcessMKVExtractBatch
            InitMKVExtractBatchProperties()
            ' When processing is complete the batch raises ProcessFilesComplete, handled below,
            ' which restores the GUI; until then only Cancel stays usable.
            MKVExtractBatch.ProcessFiles()

        Catch ex As Exception
            CriticalErrorHandler(ex.Message & " - StartProject")
        End Try
    End Sub

    Private Sub InitMKVExtractBatchProperties()
        ' The batch gets the form's own table object, so row changes made by the batch are visible
        ' in dt.
        MKVExtractBatch.SetDataTable = dt
        MKVExtractBatch.SetNbrOfThreads = ThreadCount
        MKVExtractBatch.SetDest = Me.txtDest.Text
        MKVExtractBatch.SetMKVExtractLoc = GetXMLTShedConfig("MKVExtract", "")
    End Sub

    Private Sub HandlesProcessFilesComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles MKVExtractBatch.ProcessFilesComplete
        ' Interlocked keeps the count correct if completions come from several threads; Invoke
        ' then runs both calls on the form's thread, one after the other.
        If Threading.Interlocked.Decrement(ThreadCount) = 0 Then
            Me.Invoke(New MethodInvoker(AddressOf EnableGUIDlg))
            Me.Invoke(New MethodInvoker(AddressOf ShowUserMsgDlg))
        End If
    End Sub

    Private Sub EnableGUIDlg()
        EnableGUI(True)
        ProgressBar.Value = 0
        ' This runs before ShowUserMsgDlg, so the batch's internal objects are already released
        ' when its error message is read.
        MKVExtractBatch.DestroyInternalObjects()
    End Sub

    Private Sub ShowUserMsgDlg()
        ' A non-Nothing error message from the batch is shown in place of the success message.
        If MKVExtractBatch.GetErrorMsg IsNot Nothing Then
            ShowUserMsg(MKVExtractBatch.GetErrorMsg)
        Else
            ShowUserMsg("MKVExtractInTShed has finished processing all files!")
        End If
    End Sub

    Private Sub HandlesSingleFileComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles MKVExtractBatch.SingleFileComplete
        ' Interlocked makes the counter safe if several workers finish at once; the bar itself is
        ' updated through Invoke on its owning thread.
        Threading.Interlocked.Increment(ThreadCurrMedia)
        ProgressBar.Invoke(New MethodInvoker(AddressOf ProgressBarIncrementDlg))
    End Sub

    Private Sub ProgressBarIncrementDlg()
        ProgressBarIncrement()
    End Sub

    Private Sub AddListViewItems(ByVal mkvFullPath As String, ByVal mkv As String, ByVal Position As Integer)
        ' The item text is the name only, which is the table key used by selection and deletion;
        ' the full path goes in the first subitem.
        Dim ListViewItem As New ListViewItem(mkv)
        ListViewItem.SubItems.Add(mkvFullPath)
        lstVwFiles.Items.Add(ListViewItem)
    End Sub

    Private Function AddNewDataRow(ByVal PathAndFileName As String, ByVal FileNameOnly As String, ByVal Position As Integer) As DataRow
        ' Each new row starts with a fresh MKVForMKVExtract, which the argument dialog or the
        ' global defaults then fill in.
        Dim MKV As New MKVForMKVExtract
        Dim row As DataRow = dt.NewRow

        row("PathAndFileName") = PathAndFileName
        row("FileNameOnly") = FileNameOnly
        row("Position") = Position
        row("MKV") = MKV

        ' Rows.Add enforces the FileNameOnly key, so adding a name already present throws instead
        ' of adding a second row.
        dt.Rows.Add(row)
        Return row
    End Function

    ''' <summary>
    ''' Matches each list item to its row by column 1 (FileNameOnly) and writes the item's index
    ''' into column 2 (Position); with the list showing B then A, row B gets 0 and row A gets 1.
    ''' </summary>
    Private Sub Sort()

        For x As Integer = 0 To lstVwFiles.Items.Count - 1
            For y As Integer = 0 To dt.Rows.Count - 1
                If lstVwFiles.Items(x).Text = dt.Rows(y).Item(1) Then
                    dt.Rows(y).Item(2) = x
                    Exit For
                End If
            Next
        Next
    End Sub

    Private Sub UpdateMenuStatus()
        SaveProjectEnabled()
        StartProjectEnabled()
    End Sub

    Private Sub SaveProjectEnabled()
        ' Save depends on the list count and Start on the row count; every add and delete updates
        ' both, so the two stay in step.
        If Me.lstVwFiles.Items.Count = 0 Then
            Me.msItemSaveProject.Enabled = False
        Else
            Me.msItemSaveProject.Enabled = True
        End If
    End Sub

    Private Sub StartProjectEnabled()
        If Me.dt.Rows.Count = 0 Then
            Me.btnStart.Enabled = False
        Else
            Me.btnStart.Enabled = True
        End If
    End Sub

    Private Sub EnableGUI(ByVal enabled As Boolean)
        Me.msItemFile.Enabled = enabled
        Me.btnStart.Enabled = enabled
        Me.lstVwFiles.Enabled = enabled
        Me.btnDest.Enabled = enabled
        Me.txtDest.Enabled = enabled

        ' Cancel is always the opposite of the other controls: enabled only while the rest are
        ' disabled during a run.
        If enabled Then
            Me.btnCancel.Enabled = False
        Else
            Me.btnCancel.Enabled = True
        End If
    End Sub

    Private Function GetDataRow() As DataRow
        Dim PKey As String = lstVwFiles.Items(lstVwFiles.SelectedIndices(0)).Text
        Dim row As DataRow = dt.Rows.Find(PKey)
        Return row
    End Function

    Private Sub ProgressBarIncrement()
        ' The percentage is finished files over queued rows; 3 of 4 gives 75, and CInt rounds 1 of
        ' 3 (33.3) to 33.
        ProgressBar.Value = CInt(ThreadCurrMedia / dt.Rows.Count * 100)
    End Sub

    ''' <summary>
    ''' Returns True when the key is free, meaning the file can be added; False marks a duplicate.
    ''' </summary>
    Private Function CheckForDupes(ByVal Key As String) As Boolean
        Dim row As DataRow = dt.Rows.Find(Key)
        If row Is Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub CriticalErrorHandler(ByVal msg As String)
        ' End stops the whole application right after the message, so callers never continue past
        ' a critical error.
        MsgBox(msg, MsgBoxStyle.Critical, Me.Text)
        End
    End Sub

    Private Sub ShowUserMsg(ByVal msg As String)
        MsgBox(msg, MsgBoxStyle.Information, Me.Text)
    End Sub

    Private Sub Cleanup(ByVal CloseApp As Boolean)
        ' The batch is stopped and released only if one has been created; before the first Start
        ' there is nothing to stop.
        If Not MKVExtractBatch Is Nothing Then
            MKVExtractBatch.KillThreads()
            MKVExtractBatch.DestroyInternalObjects()
            ProgressBar.Value = 0
        End If

        If CloseApp = True Then
            MKVExtractBatch = Nothing
            dt = Nothing
            ' Set before Me.Close so that the FormClosing event raised by that call skips its
            ' prompt and does not call Cleanup again.
            CloseMe = True
            Me.Close()
        End If
    End Sub
End Class
