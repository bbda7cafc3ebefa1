Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public Class frmHCencInTShed
    ''' <summary>
    ''' Backs the file list: one row per queued script, keyed on FileNameOnly, with Position holding
    ''' the row's list order for saving and loading. The same table is handed to the batch runner.
    ''' </summary>
    Private dt As DataTable
    ''' <summary>
    ''' Number of files the batch has reported finished. ProgressBarIncrement turns it into a
    ''' percentage.
    ''' </summary>
    Private ThreadCurrMedia As Integer
    ''' <summary>
    ''' Number of ProcessFilesComplete events still expected. The handler re-enables the form when
    ''' it counts down to zero.
    ''' </summary>
    Private ThreadCount As Integer
    ''' <summary>
    ''' Set by Cleanup(True) just before it closes the form, so FormClosing does not prompt or clean
    ''' up a second time.
    ''' </summary>
    Private CloseMe As Boolean
    ''' <summary>
    ''' WithEvents lets the two Handles methods below react to the runner's completion events.
    ''' </summary>
    Private WithEvents HCencBatch As ProcessHCencBatch

#Region "Form Events"
    Private Sub frmHCencInTShed_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        SetFrmMainText()
        ' The table must exist before UpdateMenuStatus, because StartProjectEnabled reads dt.Rows.
        InitDataTable()
        UpdateMenuStatus()
    End Sub

    Private Sub SetFrmMainText()
        Dim frmText As String

        frmText = GetXMLFormText("FrmHCencInTShed", "")

        Me.Text = frmText
    End Sub

    Private Sub InitDataTable()
        Dim dc As DataColumn
        Dim dcAvs As DataColumn
        Dim dcPos As DataColumn

        dt = New DataTable("Media")
        dc = New DataColumn("PathAndFileName", GetType(System.String))
        dcAvs = New DataColumn("FileNameOnly", GetType(System.String))
        dcPos = New DataColumn("Position", GetType(System.Int32))
        dt.Columns.Add(dc)
        dt.Columns.Add(dcAvs)
        dt.Columns.Add(dcPos)
        ' Making the bare file name the key means two scripts with the same name in different
        ' folders cannot both be queued. Rows.Add would throw on the second, which is why every
        ' add path calls CheckForDupes first.
        dt.PrimaryKey = New DataColumn() {dt.Columns("FileNameOnly")}
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Dim HCencLoc As String
        Dim Result As Integer

        ' An empty string from the settings means no encoder path has been configured.
        HCencLoc = GetXMLTShedConfig("HCenc", "")

        'check to see if hcenc is set
        If HCencLoc <> "" Then
            Result = MsgBox("Start processing files?", MsgBoxStyle.YesNo, Me.Text)
            If Result = MsgBoxResult.Yes Then
                StartProject()
            End If
        Else
            ShowUserMsg("You must go into TShed Settings and set the HCenc exe Location")
        End If
    End Sub

    Private Sub StartProject()
        Try
            Dim msg As String = ""

            ' The form fields are validated before EvaluateINIFile runs, so the ini file is known
            ' to exist before it is read. msg carries the reason back from whichever check fails
            ' first.
            If IsValid(msg) Then
                If EvaluateINIFile(msg) Then StartHCenc() Else ShowUserMsg(msg)
            Else
                ShowUserMsg(msg)
            End If
        Catch ex As Exception
            ' CriticalErrorHandler ends the application. Any exception re-thrown from the INI
            ' helpers therefore stops the program rather than returning to the form.
            CriticalErrorHandler(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The checks run in order and stop at the first failure, so msg holds a single message: the
    ''' ini message before the destination message.
    ''' </summary>
    Private Function IsValid(ByRef msg As String) As Boolean
        If Not ValidateINIEntry(msg) Then Return False
        If Not ValidateDestEntry(msg) Then Return False
        Return True
    End Function

    Private Function ValidateINIEntry(ByRef msg As String) As Boolean
        If txtINI.Text = "" Then
            msg = "You must select a valid HCenc ini file"
            Return False
        End If

        If Not File.Exists(txtINI.Text) Then
            msg = "The ini file you specified does not exist"
            Return False
        End If

        Return True
    End Function

    Private Function ValidateDestEntry(ByRef msg As String) As Boolean
        If txtDest.Text = "" Then
            msg = "You must select a folder for the output"
            Return False
        End If

        If Not Directory.Exists(txtDest.Text) Then
            msg = "The output folder you specified does not exist"
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns True when the batch may start. It rejects an empty file and accepts a file with no
    ''' per-file keys. Otherwise it asks the user, and may rewrite the ini in place via RemoveLines
    ''' before accepting it.
    ''' </summary>
    Private Function EvaluateINIFile(ByRef msg As String) As Boolean
        Dim fileName As String
        Dim output As String
        Dim result As Integer

        Try
            fileName = txtINI.Text

            'Indicates an error somewhere
            output = File.ReadAllText(fileName)
            If output = "" Then
                msg = "You have submitted an invalid INI file.  Please check the file and re-submit."
                Return False
            End If

            If ValidateINIFile(fileName) Then Return True

            result = MsgBox("There were global arguments found in the HC Ini file. " & _
                                    " HCencInTShed is a batch program, therefore global values are not permitted. " & _
                                    " Please see the TShed documentation for a list of prohibited INI values." & _
                                    " Would you like HCencInTShed to remove the entries from the INI file?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, Me.Text)

            ' MsgBox returns a MsgBoxResult, and vbYes compares equal to MsgBoxResult.Yes.
            If result = vbYes Then
                RemoveLines(fileName)
                Return True
            Else
                msg = "You have chosen to not allow HCencInTShed to modify the INI file.  " & _
                                    "Please submit another HCenc ini file or modify the current one yourself."
                Return False
            End If
        Catch ex As Exception
            ' The message is rewrapped with the method name appended. StartProject catches it and
            ' ends the application.
            Throw New Exception(ex.Message & " - EvaluateINIFile")
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when none of the five key strings occurs anywhere in the text. Split
    ''' yields one piece when no separator matches. For example, "INFILE=a.avs" splits into two
    ''' pieces, so the result is False. The matching is case-sensitive.
    ''' </summary>
    Private Function ValidateINIFile(ByVal FileName As String) As Boolean
        Using reader As StreamReader = New StreamReader(FileName)
            Dim splitter() As String = {"OUTFILE", "LOGFILE", "LLPATH", "INFILE", "FRAMES"}
            Dim input As String = reader.ReadToEnd

            reader.Close()

            Return input.Split(splitter, StringSplitOptions.None).Length = 1
        End Using
    End Function

    ''' <summary>
    ''' Rewrites the ini file in place, keeping only the lines that contain none of the key strings.
    ''' Each line is upper-cased before the test, so "infile=x" is dropped too. A token anywhere in
    ''' the line removes it, not only at the start.
    ''' </summary>
    Private Sub RemoveLines(ByVal fileName As String)
        Dim splitter() As String
        Dim input() As String
        Dim line As String

        Try
            splitter = {"OUTFILE", "LOGFILE", "LLPATH", "INFILE", "FRAMES"}
            ' The whole file is read into memory first, because the StreamWriter opened next
            ' truncates the same file.
            input = File.ReadAllLines(fileName)

            Using writer As StreamWriter = New StreamWriter(fileName)
                For Each line In input
                    If line.ToUpper.Split(splitter, StringSplitOptions.None).Length = 1 Then
                        writer.WriteLine(line)
                    End If
                Next
            End Using
        Catch ex As Exception
            Throw New Exception(ex.Message & " - RemoveLines")
        End Try
    End Sub

    Private Sub StartHCenc()
        Try
            ' The controls are disabled and Cancel is enabled while the batch runs. FormClosing
            ' later uses btnCancel.Enabled to tell that a run is in progress.
            EnableGUI(False)

            ThreadCurrMedia = 0
            ProgressBar.Value = 0
            Dim Processors As String = GetXMLTShedConfig("Processors", "1")
            ' One completion event is expected. HandlesProcessFilesComplete therefore finishes the
            ' run on the first ProcessFilesComplete.
            ThreadCount = 1

            HCencBatch = New ProcessHCencBatch
            ' The properties must be set before ProcessFiles, because they supply the table, the
            ' encoder path, the output folder and the ini file for the run.
            InitHCencBatchProperties()

            HCencBatch.ProcessFiles()
        Catch ex As Exception
            CriticalErrorHandler(ex.Message & " - StartHCenc")
        End Try
    End Sub

    Private Sub InitHCencBatchProperties()
        HCencBatch.SetDataTable = dt
        HCencBatch.SetNbrOfThreads = ThreadCount
        HCencBatch.SetHCencLoc = GetXMLTShedConfig("HCenc", "")
        HCencBatch.SetDest = txtDest.Text
        HCencBatch.SetINIFile = txtINI.Text
    End Sub

    Private Sub HandlesProcessFilesComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles HCencBatch.ProcessFilesComplete
        ' The event may arrive off the UI thread, hence the Interlocked decrement. The controls
        ' are touched only through Invoke, which runs each delegate on the form's thread and waits
        ' for it. The form is re-enabled before the closing message appears.
        If Threading.Interlocked.Decrement(ThreadCount) = 0 Then
            Me.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf EnableGUIDlg))
            Me.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf ShowUserMsgDlg))
        End If
    End Sub

    Private Sub EnableGUIDlg()
        EnableGUI(True)
        ProgressBar.Value = 0
        ' DestroyInternalObjects runs before ShowUserMsgDlg, because Invoke finishes EnableGUIDlg
        ' first.
        HCencBatch.DestroyInternalObjects()
    End Sub

    Private Sub ShowUserMsgDlg()
        If HCencBatch.GetErrorMsg IsNot Nothing Then
            ShowUserMsg(HCencBatch.GetErrorMsg)
        Else
            ShowUserMsg("HCencInTShed has finished processing all files!")
        End If
    End Sub

    Private Sub HandlesSingleFileComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles HCencBatch.SingleFileComplete
        ' The counter is bumped atomically, since completions may come from worker threads. The
        ' bar is then updated on its own thread through Invoke.
        Threading.Interlocked.Increment(ThreadCurrMedia)
        ProgressBar.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf ProgressBarIncrementDlg))
    End Sub

    Private Sub ProgressBarIncrementDlg()
        ProgressBarIncrement()
    End Sub


    Private Sub lstVwFiles_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstVwFiles.DragDrop
        Dim PathAndFileName As String
        ' Counts the files accepted from this drop. It is also their Position value, and it shows
        ' whether anything was added at all.
        Dim Position As Integer = 0
        Dim strFile As String

        For Each strFile In CType(e.Data.GetData(DataFormats.FileDrop), Array)
            ' EndsWith is case-sensitive here, so names ending in ".avs" or "AVS" are accepted and
            ' other casings are skipped. Dropped files already in the table are skipped silently.
            If (strFile.EndsWith(".avs") Or strFile.EndsWith("AVS")) _
                   AndAlso CheckForDupes(Path.GetFileName(strFile)) Then

                AddListViewItems(strFile, Path.GetFileName(strFile), Position)
                AddNewDataRow(strFile, Path.GetFileName(strFile), Position)
                ' Only the last accepted file's folder is remembered as LastSaveLoc.
                PathAndFileName = strFile
                Position += 1
            End If
        Next

        ' When nothing was accepted, the menus and the saved location are left untouched.
        If Position > 0 Then
            UpdateMenuStatus()
            SetXMLTShedConfig("LastSaveLoc", Path.GetDirectoryName(PathAndFileName))
        End If
    End Sub

    Private Sub lstVwFiles_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstVwFiles.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub lstVwFiles_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstVwFiles.KeyDown
        If e.KeyCode = Keys.Delete Then DeleteListBoxItems()
    End Sub

    Private Sub DeleteListBoxItems()
        Dim i As Integer
        Dim avs As String

        Try
            WaitCursor(Me)

            With lstVwFiles
                If .SelectedIndices.Count > 0 Then
                    ' Indices are walked from last to first, so each removal does not shift the
                    ' indices of the items still to be removed. The matching row, keyed by the
                    ' item text, is deleted before the item.
                    For i = .SelectedIndices.Count - 1 To 0 Step -1
                        avs = lstVwFiles.Items(.SelectedIndices(i)).Text
                        DeleteDataRow(avs)
                        .Items.RemoveAt(.SelectedIndices(i))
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
        Dim key As String

        key = avs
        ' Rows.Find uses the FileNameOnly primary key. It returns Nothing when no row matches.
        Dim row As DataRow = dt.Rows.Find(key)

        Try
            row.Delete()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Sub msItemSaveProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemSaveProject.Click
        SaveProject()
    End Sub


    Private Sub SaveProject()
        Dim SaveFile As String
        Dim dlgSave As New SaveFileDialog
        Dim SaveLoc As String

        Try
            SaveLoc = GetLastSaveLoc()
            dlgSave.InitialDirectory = SaveLoc
            dlgSave.Filter = GetDialogFilter("ts1")
            dlgSave.FilterIndex = 2
            dlgSave.RestoreDirectory = True

            If dlgSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
                SaveFile = dlgSave.FileName
                ' Sort runs first so each row's Position matches its current list order. Deletions
                ' leave gaps, and a reload rebuilds the list by sorting on Position.
                Sort()
                WriteBinaryProjectData(SaveFile)
                ' The table and the text-box values go to two files: the chosen file and an
                ' "_NDT.dat" file derived from its name.
                WriteBinaryNonDataTableData(SaveFile)
                SetXMLTShedConfig("LastSaveLoc", Path.GetDirectoryName(SaveFile))
                ShowUserMsg("The project has been saved!")
            End If
        Catch ex As Exception
            ShowUserMsg(ex.Message)
        Finally
            dlgSave = Nothing
        End Try
    End Sub

    Private Sub WriteBinaryProjectData(ByVal FileName As String)
        Dim BinaryMedia As BinaryFormatter
        Dim binStream As IO.MemoryStream

        Try
            BinaryMedia = New BinaryFormatter
            binStream = New IO.MemoryStream
            BinaryMedia.Serialize(binStream, dt)
            ' The formatter's bytes are stored as Base64 text, overwriting any existing file
            ' (append is False). LoadBinaryProjectData reverses exactly this: it reads the text,
            ' decodes the Base64 and deserializes.
            My.Computer.FileSystem.WriteAllText(FileName, Convert.ToBase64String(binStream.ToArray()), False)
            BinaryMedia = Nothing
            binStream = Nothing
        Catch ex As Exception
            Throw New Exception(ex.Message & " - WriteBinaryProjectData")
        End Try
    End Sub

    Private Sub WriteBinaryNonDataTableData(ByVal FileName As String)
        Dim INIFile As String
        Dim DestFolder As String
        Dim bf As BinaryFormatter
        Dim binStream As IO.MemoryStream
        Dim strNonDataItems() As String

        Try
            ' The extra file is written only when at least one of the two boxes has text.
            If txtINI.Text <> "" Or txtDest.Text <> "" Then
                ' Drops the last four characters (a dot plus a three-letter extension) and adds
                ' the suffix. For example, "C:\p\job.ts1" becomes "C:\p\job_NDT.dat".
                FileName = Strings.Left(FileName, FileName.Length - 4) & "_NDT.dat"
                INIFile = txtINI.Text
                DestFolder = txtDest.Text
                ' The order matters: LoadBinaryNonDataTableData reads the ini file from index 0
                ' and the destination from index 1.
                strNonDataItems = {INIFile, DestFolder}
                bf = New BinaryFormatter
                binStream = New IO.MemoryStream
                bf.Serialize(binStream, strNonDataItems)
                My.Computer.FileSystem.WriteAllText(FileName, Convert.ToBase64String(binStream.ToArray()), False)

                bf = Nothing
                binStream = Nothing
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message & " - WriteBinaryProjectData")
        End Try
    End Sub

    Private Sub msItemOpenProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemOpenProject.Click
        LoadProject()
    End Sub

    Private Sub LoadProject()
        Dim SaveFile As String
        Dim dlgOpen As New OpenFileDialog
        Dim SaveLoc As String

        Try
            SaveLoc = GetLastSaveLoc()
            dlgOpen.InitialDirectory = SaveLoc
            dlgOpen.Filter = GetDialogFilter("ts1")
            dlgOpen.FilterIndex = 2
            dlgOpen.RestoreDirectory = True

            If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Both views are emptied before loading. LoadBinaryProjectData then replaces dt
                ' with the deserialized table and refills the list from it.
                dt.Rows.Clear()
                lstVwFiles.Items.Clear()
                SaveFile = dlgOpen.FileName
                LoadBinaryProjectData(SaveFile)
                LoadBinaryNonDataTableData(SaveFile)
                SetXMLTShedConfig("LastSaveLoc", Path.GetDirectoryName(SaveFile))
            End If
        Catch ex As Exception
            ShowUserMsg(ex.Message)
        Finally
            dlgOpen = Nothing
        End Try

        ' This runs even after a cancelled or failed load, so the menu state always matches
        ' whatever the list and table now hold.
        UpdateMenuStatus()
    End Sub

    Private Sub LoadBinaryProjectData(ByVal FileName As String)
        Dim PathAndFileName As String
        Dim FileNameOnly As String
        Dim Position As Integer
        Dim drv As DataRowView
        Dim dv As New DataView
        Dim bf As BinaryFormatter
        Dim stream As IO.MemoryStream
        Dim str As String

        Try
            str = My.Computer.FileSystem.ReadAllText(FileName)
            bf = New BinaryFormatter
            bf.Binder = New ProjectFileBinder
            stream = New IO.MemoryStream(Convert.FromBase64String(str))
            ' dt now refers to a new table object. Any batch runner created earlier still holds
            ' the table it was given.
            dt = DirectCast(bf.Deserialize(stream), DataTable)
            dv = dt.DefaultView
            ' Rows are re-added to the list in saved Position order. Sort wrote those positions
            ' from the list order at save time.
            dv.Sort = "Position ASC"

            For Each drv In dv
                PathAndFileName = drv("PathAndFileName").ToString
                FileNameOnly = drv("FileNameOnly").ToString
                Position = CInt(drv("Position").ToString)
                AddListViewItems(PathAndFileName, FileNameOnly, Position)
            Next

            bf = Nothing
            stream = Nothing
            dv = Nothing
            drv = Nothing
        Catch ex As Exception
            Throw New Exception(ex.Message & " - LoadBinaryProjectData")
        End Try
    End Sub

    Private Sub LoadBinaryNonDataTableData(ByVal FileName As String)
        Dim str As String
        Dim bf As BinaryFormatter
        Dim stream As IO.MemoryStream
        Dim strNonDataItems() As String

        Try
            ' Derives the companion name the same way as WriteBinaryNonDataTableData. If that file
            ' does not exist, the text boxes keep their current values.
            FileName = Strings.Left(FileName, FileName.Length - 4) & "_NDT.dat"
            If File.Exists(FileName) Then
                str = My.Computer.FileSystem.ReadAllText(FileName)
                bf = New BinaryFormatter
                bf.Binder = New ProjectFileBinder
                stream = New IO.MemoryStream(Convert.FromBase64String(str))
                strNonDataItems = DirectCast(bf.Deserialize(stream), String())

                txtINI.Text = strNonDataItems(0)
                txtDest.Text = strNonDataItems(1)

                bf = Nothing
                stream = Nothing
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message & " - LoadBinaryProjectData")
        End Try
    End Sub

    Private Sub msItemOpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemOpenFile.Click
        LoadFile()
    End Sub

    Private Sub LoadFile()
        Dim FileToLoad As String
        Dim dlgOpen As New OpenFileDialog
        Dim LoadLoc As String

        Try
            LoadLoc = GetLastSaveLoc()
            dlgOpen.InitialDirectory = LoadLoc
            dlgOpen.Filter = GetDialogFilter("avs")
            dlgOpen.FilterIndex = 2
            dlgOpen.RestoreDirectory = True

            If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FileToLoad = dlgOpen.FileName
                ' CheckForDupes returns True when the name is not yet in the table. A duplicate is
                ' ignored without a message.
                If CheckForDupes(Path.GetFileName(FileToLoad)) Then
                    LoadAVSFile(FileToLoad)
                    SetXMLTShedConfig("LastSaveLoc", Path.GetDirectoryName(FileToLoad))
                End If
            End If
        Catch ex As Exception
            CriticalErrorHandler(ex.Message)
        Finally
            dlgOpen = Nothing
        End Try

        UpdateMenuStatus()
    End Sub

    Private Sub LoadAVSFile(ByVal FileName As String)
        Dim Position As Integer
        Dim avs As String

        ' Using the row count as the Position appends the new file after the rows already present.
        Position = dt.Rows.Count
        avs = Path.GetFileName(FileName)
        AddListViewItems(FileName, avs, Position)
        AddNewDataRow(FileName, avs, Position)
    End Sub

    Private Sub btnINI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINI.Click
        SetINIFile()
    End Sub

    Private Sub SetINIFile()
        Dim INI As String
        Dim dlgOpen As New OpenFileDialog
        Dim INILoc As String

        Try
            INILoc = GetLastSaveLoc()
            dlgOpen.InitialDirectory = INILoc
            dlgOpen.Filter = GetDialogFilter("ini")
            dlgOpen.FilterIndex = 2
            dlgOpen.RestoreDirectory = True

            If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
                INI = dlgOpen.FileName
                txtINI.Text = INI
                SetXMLTShedConfig("LastSaveLoc", Path.GetDirectoryName(INI))
            End If
        Catch ex As Exception
            CriticalErrorHandler(ex.Message)
        Finally
            dlgOpen = Nothing
        End Try
    End Sub

    Private Sub btnDest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDest.Click
        SetDestination()
    End Sub

    Private Sub SetDestination()
        Dim dest As String
        Dim dlgOpen As New FolderBrowserDialog
        Dim SaveLoc As String

        Try
            ' This reads the setting directly, while the file dialogs go through GetLastSaveLoc.
            ' All dialogs write the same LastSaveLoc key.
            SaveLoc = GetXMLTShedConfig("LastSaveLoc", "")

            If SaveLoc <> "" Then dlgOpen.SelectedPath = SaveLoc

            If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
                dest = dlgOpen.SelectedPath
                txtDest.Text = dest
                SetXMLTShedConfig("LastSaveLoc", dest)
            End If
        Catch ex As Exception
            CriticalErrorHandler(ex.Message)
        Finally
            dlgOpen = Nothing
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Dim Result As Integer

        Result = MsgBox("Cancel the current project?", MsgBoxStyle.YesNo, Me.Text)
        If Result = MsgBoxResult.Yes Then
            ' Cleanup(False) stops the run but keeps the table and the runner reference, so the
            ' user can start again.
            Cleanup(False)
            EnableGUI(True)
        End If
    End Sub

    Private Sub frmHCencInTShed_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Result As Integer

        ' CloseMe is True when Cleanup(True) itself called Close, so that second pass goes
        ' straight through.
        If Not CloseMe Then
            If btnCancel.Enabled Then
                Result = MsgBox("Cancel the current project?", MsgBoxStyle.YesNo, Me.Text)
                ' Declining sets e.Cancel, which keeps the form open and the batch running.
                If Result = MsgBoxResult.Yes Then Cleanup(True) Else e.Cancel = True
            Else
                Cleanup(True)
            End If
        End If
    End Sub

    Private Sub msItemExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msItemExit.Click
        Cleanup(True)
    End Sub
#End Region

#Region "User Defined Functions"
    Private Sub AddListViewItems(ByVal avsFullPath As String, ByVal avs As String, ByVal Position As Integer)
        Dim lstItem As ListViewItem

        lstItem = New ListViewItem(avs)
        ' The sub-item stores the full path next to the displayed file name. The Position
        ' parameter is not used here.
        lstItem.SubItems.Add(avsFullPath)
        lstVwFiles.Items.Add(lstItem)
    End Sub

    Private Sub UpdateMenuStatus()
        SaveProjectEnabled()
        StartProjectEnabled()
    End Sub

    ''' <summary>
    ''' This menu item depends on the list view, while the Start button below depends on the table's
    ''' row count.
    ''' </summary>
    Private Sub SaveProjectEnabled()
        If lstVwFiles.Items.Count() = 0 Then
            msItemSaveProject.Enabled = False
        Else
            msItemSaveProject.Enabled = True
        End If
    End Sub

    Private Sub StartProjectEnabled()
        If dt.Rows.Count() = 0 Then
            btnStart.Enabled = False
        Else
            btnStart.Enabled = True
        End If
    End Sub

    Private Sub AddNewDataRow(ByVal PathAndFileName As String, ByVal FileNameOnly As String, ByVal Position As Integer)
        Dim dr As DataRow

        dr = dt.NewRow()
        dr("PathAndFileName") = PathAndFileName
        dr("FileNameOnly") = FileNameOnly
        dr("Position") = Position
        dt.Rows.Add(dr)
    End Sub

    Private Sub Sort()
        Dim i As Integer
        Dim j As Integer

        For i = 0 To lstVwFiles.Items.Count() - 1
            For j = 0 To dt.Rows.Count() - 1
                ' Column 1 is FileNameOnly and column 2 is Position. Each row gets the index of
                ' the list item that shows its name. The search is a nested scan over list items
                ' times rows.
                If lstVwFiles.Items(i).Text = dt.Rows(j).Item(1) Then
                    dt.Rows(j).Item(2) = i
                    Exit For
                End If
            Next
        Next
    End Sub

    Private Sub EnableGUI(ByVal enabled As Boolean)
        msItemFile.Enabled = enabled
        btnStart.Enabled = enabled
        lstVwFiles.Enabled = enabled
        txtINI.Enabled = enabled
        txtDest.Enabled = enabled
        btnINI.Enabled = enabled
        btnDest.Enabled = enabled

        ' Cancel is always the opposite of every other control: enabled only while the GUI is
        ' locked for a run.
        If enabled Then btnCancel.Enabled = False Else btnCancel.Enabled = True
    End Sub

    Private Sub ProgressBarIncrement()
        ' VB's "/" divides in floating point before CInt rounds. For example, 2 of 3 files gives
        ' 66.67, which becomes 67, and 3 of 4 gives 75.
        ProgressBar.Value = CInt(ThreadCurrMedia / dt.Rows.Count * 100)
    End Sub

    ''' <summary>
    ''' Returns True when the name is not yet a key in the table, meaning it is fine to add.
    ''' </summary>
    Private Function CheckForDupes(ByVal Key As String) As Boolean
        Dim row As DataRow

        row = dt.Rows.Find(Key)

        If row Is Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub CriticalErrorHandler(ByVal msg As String)
        ' The VB End statement that follows terminates the whole application immediately after the
        ' message box closes.
        MsgBox(msg, MsgBoxStyle.Critical, Me.Text)
        End
    End Sub

    Private Sub ShowUserMsg(ByVal msg As String)
        MsgBox(msg, MsgBoxStyle.Information, Me.Text)
    End Sub

    Private Sub Cleanup(ByVal CloseApp As Boolean)
        If HCencBatch IsNot Nothing Then
            ' The runner's threads are stopped first, then its internal objects are released.
            HCencBatch.KillThreads()
            HCencBatch.DestroyInternalObjects()
            ProgressBar.Value = 0
        End If

        If CloseApp Then
            HCencBatch = Nothing
            dt = Nothing
            ' CloseMe must be set before Close, or FormClosing would prompt and clean up again.
            CloseMe = True
            Me.Close()
        End If

    End Sub
#End Region
End Class
