Imports TShed.GlobalAttributes
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports TShed.GlobalMembers

''' <summary>
''' Audio batch window. Each media file keeps its own AudioForFFMpeg settings, and
''' ProcessFFMpegBatch runs ffmpeg once per file into the output folder.
''' </summary>
Public Class frmFFMpegInTShed

    ''' <summary>
    ''' Table of queued media, keyed by FileNameOnly. Each row carries the full path, the list order
    ''' in Position and the file's own AudioForFFMpeg settings. LoadBinaryProjectData replaces it
    ''' with the table read from a project, and Cleanup(True) sets it to Nothing.
    ''' </summary>
    Private dt As DataTable
    ''' <summary>
    ''' Cleanup(True) sets this just before Me.Close, so FormClosing lets that close through without
    ''' asking again or calling Cleanup a second time.
    ''' </summary>
    Private CloseMe As Boolean
    ''' <summary>
    ''' Counts the files finished so far. The SingleFileComplete handler raises it with Interlocked,
    ''' ProgressBarIncrement reads it, and StartProject resets it to 0.
    ''' </summary>
    Private ThreadCurrMedia As Integer
    ''' <summary>
    ''' Counts the workers still running. StartProject sets it to 1 and passes the same number to
    ''' SetNbrOfThreads, and each ProcessFilesComplete takes one off. The window is given back when
    ''' it reaches 0.
    ''' </summary>
    Private ThreadCount As Integer
    ''' <summary>
    ''' WithEvents wires SingleFileComplete and ProcessFilesComplete to the handlers below.
    ''' StartProject makes a new instance for each run.
    ''' </summary>
    Private WithEvents FFMpegBatch As ProcessFFMpegBatch

    ''' <summary>
    ''' InitDataTable must run before UpdateMenuStatus, which reads dt.Rows.Count.
    ''' </summary>
    Private Sub frmFFMpegInTShed_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFrmMainText()
        InitDataTable()
        UpdateMenuStatus()
    End Sub

    Private Sub SetFrmMainText()
        ' The empty default leaves the title blank when the config has no text for this form.
        Dim r As String = GetXMLFormText("FrmFFMpegInTShed", "")
        Me.Text = r
    End Sub

    Private Sub InitDataTable()

        dt = New DataTable("Audio")

        With dt
            With .Columns
                .Add(New DataColumn("PathAndFileName", GetType(String)))
                .Add(New DataColumn("FileNameOnly", GetType(String)))
                .Add(New DataColumn("Position", GetType(Integer)))
                .Add(New DataColumn("Audio", GetType(AudioForFFMpeg)))
            End With

            ' The key is the bare file name, not the path, so two files with the same name in
            ' different folders can not both be queued. Every row lookup (CheckForDupes, Sort,
            ' GetDataRow, DeleteListBoxItems) finds the row by the list item's Text, which is that
            ' name.
            .PrimaryKey = New DataColumn() {.Columns("FileNameOnly")}

        End With
    End Sub

    Private Sub lstVwFiles_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstVwFiles.DragEnter
        ' Anything other than dropped files keeps the effect at None, so no drop follows.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub lstVwFiles_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstVwFiles.DragDrop

        Dim FileForDirectory As String = Nothing

        Try

            Dim NumberOfFilesDragged As Integer = DirectCast(e.Data.GetData(DataFormats.FileDrop), Array).Length 'count of files dragged onto listbox
            ' Position restarts at 0 on each drop, even when rows are already queued. Sort
            ' renumbers every row from the list order before a save.
            Dim Position As Integer = 0
            ' OpenFrom stays 1 here, so each accepted file goes through
            ' frmFFMpegInTShedArgs.OpenMe rather than InitAudioFileWithGlobalData.
            Dim OpenFrom As Integer = 1
            Dim PerformOptions As Integer
            Dim Ext As String
            ' The media types are the patterns of the "multi2" dialog filter.
            Dim MediaTypes() As String = GetDialogFilter("multi2").Split("|"c)(1).Split(";"c)

            ' A single dropped file passes 3 to OpenMe, and a drop of several files passes 1. Each
            ' file of that drop gets the same value.
            If NumberOfFilesDragged = 1 Then
                PerformOptions = 3
            Else
                PerformOptions = 1
            End If

            For Each file As String In (DirectCast(e.Data.GetData(DataFormats.FileDrop), Array))
                ' The extension is lowercased and matched exactly against the patterns, so
                ' "Clip.WAV" becomes ".wav" and is looked up as "*.wav".
                Ext = Path.GetExtension(file).ToLower
                If Array.IndexOf(MediaTypes, "*" & Ext) >= 0 Then
                    ' A name already in dt is skipped without a message and does not advance
                    ' Position.
                    If CheckForDupes(Path.GetFileName(file)) = True Then
                        AddListViewItems(file, Path.GetFileName(file), Position)
                        Dim row As DataRow = AddNewDataRow(file, Path.GetFileName(file), Position)
                        If OpenFrom = 2 Then
                            InitAudioFileWithGlobalData(row, Ext)
                        Else
                            Dim f As New frmFFMpegInTShedArgs
                            f.OpenMe(row, OpenFrom, PerformOptions, Ext)
                            f = Nothing
                        End If

                        row = Nothing
                        ' Only the folder of the last accepted file is kept, and it becomes
                        ' LastSaveLoc below.
                        FileForDirectory = file
                        Position += 1
                    End If
                End If
            Next

            ' When nothing was accepted, FileForDirectory is still Nothing, so the menus and
            ' LastSaveLoc are left alone.
            If Not Position = 0 Then
                UpdateMenuStatus()
                SetXMLTShedConfig("LastSaveLoc", Path.GetDirectoryName(FileForDirectory))
            End If

        Catch ex As Exception
            ' CriticalErrorHandler ends the whole program after showing the message.
            CriticalErrorHandler(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Gives a file the settings chosen with "all". The file keeps its own extension, because
    ''' ProcessFFMpegBatch adds the track map by it.
    ''' </summary>
    Private Sub InitAudioFileWithGlobalData(ByRef row As DataRow, ByVal ext As String)
        ' Reads the settings object out of the row, overwrites its fields from the GblApp5 globals
        ' and stores it back in the row at the end.
        Dim Audio As AudioForFFMpeg = CType(row("Audio"), AudioForFFMpeg)

        Audio.AudioSamplingFreq = GblApp5AudioSamplingFreq
        Audio.AudioBitrate = GblApp5AudioBitrate
        Audio.AudioChannels = GblApp5AudioChannels
        Audio.AudioCodec = GblApp5AudioCodec
        Audio.DualAudioMap = GblApp5DualAudioMap
        Audio.ExtensionInName = GblApp5ExtensionInName
        Audio.Extension = ext

        row("Audio") = Audio
        Audio = Nothing
    End Sub

    Private Sub btnDest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDest.Click
        SetLocation()
    End Sub

    Private Sub SetLocation()

        Dim DirName As String
        Dim f As New FolderBrowserDialog

        Try
            ' An empty LastLoc leaves the dialog at its own starting folder.
            Dim LastLoc As String = GetLastSaveLoc()

            If LastLoc <> "" Then
                f.SelectedPath = LastLoc
            End If

            If (f.ShowDialog = Windows.Forms.DialogResult.OK) Then
                DirName = f.SelectedPath
                txtDest.Text = DirName
                ' The chosen folder also becomes LastSaveLoc, where the open and save dialogs
                ' start next time.
                SetXMLTShedConfig("LastSaveLoc", DirName)
            End If

        Catch ex As Exception
            CriticalErrorHandler(ex.Message)

        Finally
            f = Nothing
        End Try
    End Sub

    Private Sub msItemSaveProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemSaveProject.Click
        SaveProject()
    End Sub

    ''' <summary>
    ''' A save writes two text files: the project itself, holding the whole table, and beside it the
    ''' _NDT.dat, holding the output folder.
    ''' </summary>
    Private Sub SaveProject()

        Dim f As New SaveFileDialog

        Try
            Dim FullSavePath As String
            Dim LastLoc As String = GetLastSaveLoc()

            f.InitialDirectory = LastLoc
            f.Filter = GetDialogFilter("ts2")
            ' FilterIndex is 1-based, so the dialog starts on the second filter of the "ts2" list.
            f.FilterIndex = 2
            f.RestoreDirectory = True

            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FullSavePath = f.FileName()
                ' Renumbering first makes each saved Position match the list order, which
                ' LoadBinaryProjectData uses to rebuild the list.
                Sort()
                WriteBinaryProjectData(FullSavePath)
                ' If the project write throws, the _NDT.dat is not written, and the message shown
                ' in the catch carries the failing method's name.
                WriteBinaryNonDataTableData(FullSavePath)
                SetXMLTShedConfig("LastSaveLoc", Path.GetDirectoryName(FullSavePath))
                ShowUserMsg("The project has been saved!")
            End If

        Catch ex As Exception
            ' Errors here are shown as plain messages and the window stays open, unlike with
            ' CriticalErrorHandler.
            ShowUserMsg(ex.Message)

        Finally
            f = Nothing
        End Try
    End Sub

    Private Sub WriteBinaryProjectData(ByVal FileName As String)

        Try
            Dim bf As New BinaryFormatter
            Dim ms As New MemoryStream

            ' The table is serialized together with every row's AudioForFFMpeg object, then stored
            ' as Base64 text, overwriting any existing file.
            bf.Serialize(ms, dt)
            My.Computer.FileSystem.WriteAllText(FileName, Convert.ToBase64String(ms.ToArray), False)

            bf = Nothing
            ms = Nothing
        Catch ex As Exception
            ' Only the message survives, with the method name appended; the original exception
            ' type and stack are not kept.
            Throw New Exception(ex.Message & " - WriteBinaryProjectData")
        End Try
    End Sub

    Private Sub WriteBinaryNonDataTableData(ByVal FileName As String)
        Try
            ' With no output folder nothing is written, and an _NDT.dat already beside a project
            ' of that name stays as it was.
            If txtDest.Text <> "" Then
                ' Drops the last four characters, a dot and a three-letter extension, and appends
                ' "_NDT.dat", so "movies.ts3" gives "movies_NDT.dat".
                FileName = Microsoft.VisualBasic.Left(FileName, FileName.Length - 4) & "_NDT.dat"

                ' A one-element array; LoadBinaryNonDataTableData reads element 0 back into
                ' txtDest.
                Dim Data() As String = {txtDest.Text}

                Dim bf As New BinaryFormatter
                Dim ms As New MemoryStream

                bf.Serialize(ms, Data)
                My.Computer.FileSystem.WriteAllText(FileName, Convert.ToBase64String(ms.ToArray), False)

                bf = Nothing
                ms = Nothing
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message & " - WriteBinaryNonDataTableData")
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
            f.Filter = GetDialogFilter("ts2")
            f.FilterIndex = 2
            f.RestoreDirectory = True

            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The list must be cleared because AddListViewItems only appends. The rows are
                ' replaced anyway once the loaded table is assigned to dt.
                dt.Rows.Clear()
                lstVwFiles.Items.Clear()

                FullLoadPath = f.FileName()
                LoadBinaryProjectData(FullLoadPath)
                ' Without an _NDT.dat, the current txtDest text is kept.
                LoadBinaryNonDataTableData(FullLoadPath)
                SetXMLTShedConfig("LastSaveLoc", Path.GetDirectoryName(FullLoadPath))
            End If

        Catch ex As Exception
            ShowUserMsg(ex.Message)

        Finally
            f = Nothing
        End Try

        ' This runs after the Try, so Save and Start match whatever the window holds, even when
        ' the load stopped part-way.
        UpdateMenuStatus()
    End Sub

    Private Sub LoadBinaryProjectData(ByVal FileName As String)
        Try
            Dim dv As DataView
            Dim row As DataRowView

            Dim Streams As String = My.Computer.FileSystem.ReadAllText(FileName)
            Dim bf As New BinaryFormatter
            ' The binder has to be set before Deserialize. A file naming any other type then fails
            ' there and reaches the user through the rethrow below.
            bf.Binder = New ProjectFileBinder
            Dim ms As New MemoryStream(Convert.FromBase64String(Streams))

            ' The loaded table replaces the one from InitDataTable, its columns and primary key
            ' included.
            dt = DirectCast(bf.Deserialize(ms), DataTable)
            dv = dt.DefaultView
            ' Sorting the default view orders the list by the saved Position without reordering
            ' the table's own rows.
            dv.Sort = "Position ASC"

            For Each row In dv
                AddListViewItems(row.Item("PathAndFileName").ToString, row.Item("FileNameOnly").ToString, CInt(row.Item("Position")))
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

            If System.IO.File.Exists(FileName) = True Then
                Dim Data() As String
                Dim Streams As String = My.Computer.FileSystem.ReadAllText(FileName)
                Dim bf As New BinaryFormatter
                bf.Binder = New ProjectFileBinder
                Dim ms As New MemoryStream(Convert.FromBase64String(Streams))
                ' The file must hold a String array, whose element 0 is the output folder.
                Data = DirectCast(bf.Deserialize(ms), String())
                txtDest.Text = Data(0)
                bf = Nothing
                ms = Nothing
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message & " - LoadBinaryNonDataTableData")
        End Try
    End Sub

    Private Sub lstVwFiles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstVwFiles.DoubleClick
        ' Settings are edited one file at a time, so a double-click with several items or none
        ' selected does nothing.
        If lstVwFiles.SelectedIndices.Count = 1 Then
            Dim f As New frmFFMpegInTShedArgs
            Dim row As DataRow = GetDataRow()
            ' A double-click passes 2 to OpenMe, where adding files passes 3 or 1.
            f.OpenMe(row, 1, 2, Path.GetExtension(row("FileNameOnly").ToString).ToLower)
            row = Nothing
        End If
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
            f.Filter = GetDialogFilter("multi2")
            f.FilterIndex = 2
            f.RestoreDirectory = True

            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FullLoadPath = f.FileName()

                If CheckForDupes(Path.GetFileName(FullLoadPath)) = True Then
                    ' The new file goes after the queued rows: with three rows already present, it
                    ' gets Position 3.
                    Dim Position As Integer = dt.Rows.Count
                    AddListViewItems(FullLoadPath, Path.GetFileName(FullLoadPath), Position)
                    Dim row As DataRow = AddNewDataRow(FullLoadPath, Path.GetFileName(FullLoadPath), Position)
                    Dim frm As New frmFFMpegInTShedArgs
                    frm.OpenMe(row, 1, 3, Path.GetExtension(FullLoadPath).ToLower)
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

    Private Sub msItemExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemExit.Click
        Cleanup(True)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Dim i As Integer = CInt(MsgBox("Cancel the current project?", MsgBoxStyle.YesNo, Me.Text))

        If i = MsgBoxResult.Yes Then
            ' Cleanup(False) stops any running batch but keeps the window and its queue, and
            ' EnableGUI(True) hands the inputs back.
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

            With Me.lstVwFiles
                ' Walks the selection from its last entry down. Removing the item at the highest
                ' selected index leaves the lower selected indices unchanged, so with items 1 and
                ' 4 selected, item 4 goes first, then item 1.
                For idx As Integer = .SelectedIndices.Count - 1 To 0 Step -1
                    ' The row is found before the item is removed, because the item's Text is the
                    ' row's key.
                    dt.Rows.Find(.Items(.SelectedIndices(idx)).Text).Delete()
                    .Items.RemoveAt(.SelectedIndices(idx))
                Next
            End With

            UpdateMenuStatus()
            NormalCursor(Me)
        Catch ex As Exception
            ' A failure only restores the cursor; nothing is reported, and the deletion stops at
            ' that item.
            NormalCursor(Me)
        End Try
    End Sub

    Private Sub frmFFMpegInTShed_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' CloseMe is true when Cleanup started this close, so no question is asked.
        If Not CloseMe Then
            ' Cancel is enabled only while a batch runs. Answering No then keeps the window open.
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
        Dim FFMpegLoc As String = GetXMLTShedConfig("FFMpeg", "")

        ' The checks run in this order and stop at the first one that fails. The start question is
        ' asked only when all of them pass.
        If FFMpegLoc = "" Then
            ShowUserMsg("You must go into TShed Settings and set the FFMpeg exe Location")
        ElseIf txtDest.Text = "" Then
            ShowUserMsg("You must specify an output directory")
        ElseIf Not System.IO.Directory.Exists(txtDest.Text) Then
            ShowUserMsg("The destination folder you specified is invalid")
        ElseIf CInt(MsgBox("Start processing files?", MsgBoxStyle.YesNo, Me.Text)) = MsgBoxResult.Yes Then
            StartProject()
        End If
    End Sub

    Private Sub StartProject()

        Try
            EnableGUI(False)
            ThreadCurrMedia = 0
            ProgressBar.Value = 0
            ThreadCount = 1
            FFMpegBatch = New ProcessFFMpegBatch
            FFMpegBatch.SetDataTable = dt
            FFMpegBatch.SetNbrOfThreads = ThreadCount
            FFMpegBatch.SetDest = Me.txtDest.Text
            FFMpegBatch.SetFFMpegLoc = GetXMLTShedConfig("FFMpeg", "")
            ' The run's end arrives later as ProcessFilesComplete, not as the return of this call.
            FFMpegBatch.ProcessFiles()

        Catch ex As Exception
            CriticalErrorHandler(ex.Message & " - StartProject")
        End Try
    End Sub

    Private Sub HandlesProcessFilesComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles FFMpegBatch.ProcessFilesComplete
        ' Decrement returns the new count, so only the completion that takes it to 0 gives the
        ' window back.
        If Threading.Interlocked.Decrement(ThreadCount) = 0 Then
            ' Invoke runs each delegate on the window's thread and waits for it, so the GUI is
            ' restored before the message box shows.
            Me.Invoke(New MethodInvoker(AddressOf EnableGUIDlg))
            Me.Invoke(New MethodInvoker(AddressOf ShowUserMsgDlg))
        End If
    End Sub

    Private Sub EnableGUIDlg()
        EnableGUI(True)
        ProgressBar.Value = 0
        FFMpegBatch.DestroyInternalObjects()
    End Sub

    Private Sub ShowUserMsgDlg()
        ' GetErrorMsg being Nothing is read as a run with no error.
        If FFMpegBatch.GetErrorMsg IsNot Nothing Then
            ShowUserMsg(FFMpegBatch.GetErrorMsg)
        Else
            ShowUserMsg("FFMpegInTShed has finished processing all files!")
        End If
    End Sub

    Private Sub HandlesSingleFileComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles FFMpegBatch.SingleFileComplete
        ' The count goes up with Interlocked before the bar is updated on its own thread through
        ' Invoke.
        Threading.Interlocked.Increment(ThreadCurrMedia)
        ProgressBar.Invoke(New MethodInvoker(AddressOf ProgressBarIncrement))
    End Sub

    Private Sub AddListViewItems(ByVal FullPath As String, ByVal NameOnly As String, ByVal Position As Integer)
        ' The item's Text is the file name, the key every row lookup uses; the full path goes in
        ' the second column.
        Dim ListViewItem As New ListViewItem(NameOnly)
        ListViewItem.SubItems.Add(FullPath)
        lstVwFiles.Items.Add(ListViewItem)
    End Sub

    ''' <summary>
    ''' Each new row gets a fresh AudioForFFMpeg. Rows.Add throws a ConstraintException for a
    ''' FileNameOnly already in the table, which is why callers check CheckForDupes first.
    ''' </summary>
    Private Function AddNewDataRow(ByVal PathAndFileName As String, ByVal FileNameOnly As String, ByVal Position As Integer) As DataRow
        Dim row As DataRow = dt.NewRow

        row("PathAndFileName") = PathAndFileName
        row("FileNameOnly") = FileNameOnly
        row("Position") = Position
        row("Audio") = New AudioForFFMpeg

        dt.Rows.Add(row)
        Return row
    End Function

    Private Sub Sort()

        For x As Integer = 0 To lstVwFiles.Items.Count - 1
            ' Gives each row its list index, from 0 to Count - 1. Every list item must have a row
            ' under its Text.
            dt.Rows.Find(lstVwFiles.Items(x).Text).Item("Position") = x
        Next
    End Sub

    Private Sub UpdateMenuStatus()
        Me.msItemSaveProject.Enabled = (Me.lstVwFiles.Items.Count > 0)
        Me.btnStart.Enabled = (Me.dt.Rows.Count > 0)
    End Sub

    Private Sub EnableGUI(ByVal enabled As Boolean)
        Me.msItemFile.Enabled = enabled
        Me.btnStart.Enabled = enabled
        Me.lstVwFiles.Enabled = enabled
        Me.btnDest.Enabled = enabled
        Me.txtDest.Enabled = enabled
        Me.btnCancel.Enabled = Not enabled
    End Sub

    Private Function GetDataRow() As DataRow
        ' Uses the first selected item; callers check that exactly one is selected.
        Return dt.Rows.Find(lstVwFiles.Items(lstVwFiles.SelectedIndices(0)).Text)
    End Function

    Private Sub ProgressBarIncrement()
        ' / gives a Double: 1 of 3 files is 33.3, shown as 33, and 2 of 3 is 66.7, shown as 67.
        ProgressBar.Value = CInt(ThreadCurrMedia / dt.Rows.Count * 100)
    End Sub

    Private Function CheckForDupes(ByVal Key As String) As Boolean
        ' True when no row has that name, meaning the file may be added.
        Return dt.Rows.Find(Key) Is Nothing
    End Function

    Private Sub CriticalErrorHandler(ByVal msg As String)
        MsgBox(msg, MsgBoxStyle.Critical, Me.Text)
        End
    End Sub

    Private Sub ShowUserMsg(ByVal msg As String)
        MsgBox(msg, MsgBoxStyle.Information, Me.Text)
    End Sub

    Private Sub Cleanup(ByVal CloseApp As Boolean)
        ' The batch is stopped only if a run was ever started.
        If Not FFMpegBatch Is Nothing Then
            FFMpegBatch.KillThreads()
            FFMpegBatch.DestroyInternalObjects()
            ProgressBar.Value = 0
        End If

        If CloseApp = True Then
            FFMpegBatch = Nothing
            dt = Nothing
            CloseMe = True
            Me.Close()
        End If
    End Sub
End Class
