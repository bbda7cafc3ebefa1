''' <summary>
''' Collects a source folder, a destination folder, source and destination frame rates, a file
''' extension and two flags, then hands a table of matching files to a ProcessDGPulldownBatch object
''' for processing. The Pulldown button runs IsValid, and then StartProject, which fills dt through
''' GetMediaFiles and AddNewRow, sets the worker count, passes every setting through
''' InitDGPulldownBatchProperties and calls ProcessFiles. Completion events from the batch are
''' marshalled onto the form with Invoke, where they advance the progress bar and, once the last
''' worker finishes, restore the controls. Cancel and closing both go through Cleanup, and CloseMe
''' lets the form's own Close call pass through FormClosing without asking again.
''' </summary>
Public Class frmDGPulldownInTShed
    ''' <summary>
    ''' Holds one row per matching file in two string columns. The table goes to the batch object
    ''' through SetDataTable, and it is cleared at each start and in Cleanup.
    ''' </summary>
    Dim dt As DataTable
    Private WithEvents DGPulldownBatch As ProcessDGPulldownBatch
    ''' <summary>
    ''' Counts finished files. StartProject resets it to 0, each SingleFileComplete event increments
    ''' it, and it drives the progress percentage.
    ''' </summary>
    Private ThreadCurrMedia As Integer
    ''' <summary>
    ''' Number of workers still running. HandlesProcessFilesComplete counts it down, and the finish
    ''' steps run only when it reaches zero.
    ''' </summary>
    Private ThreadCount As Integer
    ''' <summary>
    ''' Set by Cleanup(True) just before it calls Me.Close, so the FormClosing that call raises
    ''' skips the prompt.
    ''' </summary>
    Private CloseMe As Boolean

    ''' <summary>
    ''' Tells SetLocation which text box receives the chosen folder.
    ''' </summary>
    Private Enum enumWhatLoc
        Source
        Dest
    End Enum

#Region " Frm Load "

    Private Sub frmDGPulldownInTShed_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFrmMainText()
        LoadExtensions()
        InitDataTable()
    End Sub

    Private Sub SetFrmMainText()
        Dim s As String

        s = GetXMLFormText("FrmDGPulldownInTShed", "")
        Me.Text = s

    End Sub

    Private Sub LoadExtensions()
        Dim i As Integer
        Dim exts() As String = {".m2v", ".mpv"}

        For i = 0 To exts.Length - 1
            Me.cbExtensions.Items.Add(exts(i))
        Next
        ' Starting with no selection forces the user to pick an extension, because
        ' ValidateExtension rejects index -1.
        Me.cbExtensions.SelectedIndex = -1
    End Sub

    Private Sub InitDataTable()
        Dim dc01 As DataColumn
        Dim dc02 As DataColumn

        ' The column names must match the names AddNewRow writes to.
        dt = New DataTable("Media")
        dc01 = New DataColumn("PathAndFileName", GetType(System.String))
        dc02 = New DataColumn("FileNameOnly", GetType(System.String))
        dt.Columns.Add(dc01)
        dt.Columns.Add(dc02)
    End Sub

#End Region

#Region " Msg and Event Handlers "

    Private Sub btnSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSource.Click
        SetLocation(enumWhatLoc.Source)
    End Sub

    Private Sub btnDest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDest.Click
        SetLocation(enumWhatLoc.Dest)
    End Sub

    ''' <summary>
    ''' Cancel being enabled means a run is in progress, because EnableGui(False) turns it on.
    ''' Answering No sets e.Cancel to keep the form open. Cleanup(True) calls Me.Close again from
    ''' inside this handler, and CloseMe is already True by then, so that nested call goes straight
    ''' through.
    ''' </summary>
    Private Sub frmDGPulldownInTShed_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Not CloseMe Then
            If Me.btnCancel.Enabled Then
                Dim iResult As Integer

                iResult = MsgBox("Cancel the current project?", MsgBoxStyle.YesNo, Me.Text)
                If iResult = MsgBoxResult.Yes Then
                    Cleanup(True)
                Else
                    e.Cancel = True
                End If
            Else
                Cleanup(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cleanup(False) stops the batch and clears the table but keeps the form open. EnableGui(True)
    ''' then unlocks the inputs and disables Cancel again.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Dim iResult As Integer

        iResult = MsgBox("Cancel the current project?", MsgBoxStyle.YesNo, Me.Text)
        If iResult = MsgBoxResult.Yes Then
            Cleanup(False)
            EnableGui(True)
        End If

    End Sub

#End Region

#Region " Startup Stuff "

    ''' <summary>
    ''' Opens the dialog at the last folder saved, which both buttons share, and writes the chosen
    ''' path to the matching text box. A cancelled dialog changes nothing, and any exception ends
    ''' the application through CriticalErrorHandler.
    ''' </summary>
    Private Sub SetLocation(ByVal AppID As enumWhatLoc)
        Dim FolderBrowserDlg As New FolderBrowserDialog

        Try
            Dim Result As DialogResult
            Dim dirname As String
            Dim LastSaveLoc As String

            LastSaveLoc = GetLastSaveLoc()
            If LastSaveLoc <> "" Then
                FolderBrowserDlg.SelectedPath = LastSaveLoc
            End If

            Result = FolderBrowserDlg.ShowDialog()
            If Result = DialogResult.OK Then
                dirname = FolderBrowserDlg.SelectedPath

                Select Case AppID
                    Case enumWhatLoc.Source
                        SetSourceLocation(dirname)
                    Case enumWhatLoc.Dest
                        SetDestLocation(dirname)
                End Select

                SetXMLTShedConfig("LastSaveLoc", dirname)
            End If

        Catch ex As Exception
            CriticalErrorHandler(ex.Message)
        Finally
            FolderBrowserDlg = Nothing
        End Try

    End Sub


#End Region

#Region " DGPulldown functions "

    Private Sub btnPulldown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPulldown.Click
        Dim sTemp As String

        ' The path to the DGPulldown executable must be set before any check runs. Only an empty
        ' value is rejected here; the path is not checked for existence.
        sTemp = GetXMLTShedConfig("DGPulldown", "")
        If sTemp <> "" Then
            Try
                Dim msg As String = ""

                Dim IsGuiValid As Boolean = IsValid(msg)
                If IsGuiValid Then
                    StartProject()
                Else
                    ShowUserMsg(msg)
                End If
            Catch ex As Exception
                CriticalErrorHandler(ex.Message)
            End Try
        Else
            ShowUserMsg("You must go into TShed Settings and set the DGPulldown exe Location")
        End If
    End Sub

    ''' <summary>
    ''' Runs the checks in a fixed order and stops at the first failure. The failing validator fills
    ''' msg, and focus moves to that field so the user can correct it.
    ''' </summary>
    Private Function IsValid(ByRef msg As String) As Boolean

        If Not ValidateSource(msg) Then
            txtSource.SelectAll()
            txtSource.Focus()
            Return False
        End If

        If Not ValidateDest(msg) Then
            txtDest.SelectAll()
            txtDest.Focus()
            Return False
        End If

        If Not ValidateSourceFPS(msg) Then
            txtSourceFPS.SelectAll()
            txtSourceFPS.Focus()
            Return False
        End If

        If Not ValidateDestFPS(msg) Then
            txtDestFPS.SelectAll()
            txtDestFPS.Focus()
            Return False
        End If

        If Not ValidateExtension(msg) Then
            cbExtensions.Focus()
            Return False
        End If

        Return True

    End Function


    Private Function ValidateSource(ByRef msg As String) As Boolean
        Dim s As String
        Dim bret As Boolean

        s = txtSource.Text
        If s = "" Then
            msg = "You must specify the location where your files to process reside"
            Return False
        End If

        ' Directory.Exists also returns False when the text names a file rather than a folder.
        bret = System.IO.Directory.Exists(s)
        If Not bret Then
            msg = "The source location you specifed does not exist"
            Return False
        End If

        Return True
    End Function

    Private Function ValidateDest(ByRef msg As String) As Boolean
        Dim s As String
        Dim bret As Boolean

        s = txtDest.Text
        If s = "" Then
            msg = "You must specify the location where you want place the output files"
            Return False
        End If

        bret = System.IO.Directory.Exists(s)
        If Not bret Then
            msg = "The destination location you specifed does not exist"
            Return False
        End If

        Return True
    End Function

    Private Function ValidateSourceFPS(ByRef msg As String) As Boolean
        Dim d As Double

        Try
            ' This only checks that the text converts. The result is thrown away, and decimal text
            ' such as 23.976 passes. InitDGPulldownBatchProperties later reads the field with
            ' CDbl.
            d = CInt(Me.txtSourceFPS.Text)
        Catch ex As Exception
            msg = "You must enter the Source FPS and it must be numeric"
            Return False
        End Try

        Return True
    End Function

    Private Function ValidateDestFPS(ByRef msg As String) As Boolean
        Dim d As Double
        ' Marks the case where the text parsed as a number but is not one of the allowed rates.
        ' The thrown exception sends both kinds of failure into the single Catch, which then picks
        ' the message.
        Dim validnbr As Boolean = False

        Try
            d = CDbl(Me.txtDestFPS.Text)
            ' Compares for exact equality. For example, "29.97" parses to the same Double as the
            ' literal and passes, "48" parses but sets validnbr and gets the list message, and
            ' "abc" fails in CDbl before the flag is set and gets the numeric message.
            If d <> 23.976 And d <> 24 And d <> 25 And d <> 29.97 And d <> 30 And _
              d <> 50 And d <> 59.94 And d <> 60 Then
                validnbr = True
                Throw New Exception
            End If
        Catch ex As Exception
            If validnbr Then
                msg = "Destination FPS must be 23.976, 24, 25, 29.97, 30, 50, 59.94 or 60"
            Else
                msg = "You must enter the Destination FPS and it must be numeric"
            End If
            Return False
        End Try

        Return True
    End Function

    Private Function ValidateExtension(ByRef msg As String) As Boolean
        Try
            If Me.cbExtensions.SelectedIndex = -1 Then
                Throw New Exception
            End If
        Catch ex As Exception
            msg = "You choose a file extension, which is used to search the source folder"
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' The steps run in order: reset the counters, lock the GUI (which enables Cancel), clear the
    ''' table and refill it. An empty result restores the GUI and returns before any batch object is
    ''' created.
    ''' </summary>
    Private Sub StartProject()
        Dim NbrOfThreads As String

        Try
            Me.ThreadCurrMedia = 0
            Me.ProgressBar.Value = 0
            EnableGui(False)
            dt.Rows.Clear()
            GetMediaFiles()

            'Cant start if no files to process
            If Not IsRows() Then
                ShowUserMsg("Could not find any files with the extension: " & Me.cbExtensions.Text)
                EnableGui(True)
                Exit Sub
            End If

            NbrOfThreads = GetXMLTShedConfig("Processors", "1")
            ' Any Processors value other than "1" gives two workers, and a single file always
            ' gives one. StartProject sets this before InitDGPulldownBatchProperties passes it on,
            ' and the completion handler counts down from it.
            If NbrOfThreads = "1" Or dt.Rows.Count = 1 Then
                Me.ThreadCount = 1
            Else
                Me.ThreadCount = 2
            End If

            ' A fresh batch object is created for each run. Assigning it to the WithEvents field
            ' connects the two completion handlers to the new instance.
            DGPulldownBatch = New ProcessDGPulldownBatch
            InitDGPulldownBatchProperties()
            DGPulldownBatch.ProcessFiles()
        Catch ex As Exception
            CriticalErrorHandler(ex.Message & "- StartProject")
        End Try

    End Sub

    ''' <summary>
    ''' Lists only the files directly inside the source folder. Each path is wrapped in
    ''' DirectoryInfo only to read Extension, which includes the leading dot like the list items,
    ''' and Name. For example, "CLIP.M2V" matches ".m2v". An empty folder raises an exception, and
    ''' CriticalErrorHandler then ends the application.
    ''' </summary>
    Private Sub GetMediaFiles()
        Dim dir As System.IO.DirectoryInfo
        Dim i As Integer
        Dim files() As String
        Dim sTempFullFileName As String
        Dim sTempFileNameOnly As String
        Dim sLoc As String
        Dim sExt As String

        Try

            sLoc = Me.txtSource.Text
            files = System.IO.Directory.GetFiles(sLoc)
            sExt = cbExtensions.Text

            If UBound(files) = -1 Then
                Throw New Exception("There are no files in the source folder")
            End If

            For i = 0 To UBound(files)
                dir = New System.IO.DirectoryInfo(files(i))
                If dir.Extension.ToLower = sExt.ToLower Then  'Case insensitive comparison

                    'build media file list 
                    sTempFullFileName = files(i)
                    sTempFileNameOnly = dir.Name
                    AddNewRow(sTempFullFileName, sTempFileNameOnly)
                End If
            Next

        Catch ex As Exception
            CriticalErrorHandler(ex.Message & "- GetMediaFiles")
        Finally
            dir = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Reports whether GetMediaFiles found at least one matching file.
    ''' </summary>
    Private Function IsRows() As Boolean
        Dim bRows As Boolean = True

        If dt.Rows.Count = 0 Then
            bRows = False
        End If

        Return bRows
    End Function

    ''' <summary>
    ''' Reads the form fields again at start time. It must run after ThreadCount is set, because it
    ''' passes that count to the batch.
    ''' </summary>
    Private Sub InitDGPulldownBatchProperties()
        Me.DGPulldownBatch.SetDataTable = Me.dt
        Me.DGPulldownBatch.SetNbrOfThreads = Me.ThreadCount
        Me.DGPulldownBatch.SetDGPulldownLoc = GetXMLTShedConfig("DGPulldown", "")
        Me.DGPulldownBatch.SetDest = Me.txtDest.Text
        Me.DGPulldownBatch.SetDestFPS = CDbl(Me.txtDestFPS.Text)
        Me.DGPulldownBatch.SetSource = Me.txtSource.Text
        Me.DGPulldownBatch.SetSourceFPS = CDbl(Me.txtSourceFPS.Text)
        Me.DGPulldownBatch.SetTFF = Me.chkTFF.Checked
        Me.DGPulldownBatch.SetInPlace = Me.chkInPlace.Checked
    End Sub

#End Region

#Region " Sub Class Events "

    ''' <summary>
    ''' Interlocked.Decrement returns the new value, so only the call that reaches zero runs the
    ''' finish steps. With two workers, the first completion goes from 2 to 1 and does nothing, and
    ''' the second goes from 1 to 0. Invoke runs both steps on the form's thread, and the GUI is
    ''' restored before the message box appears.
    ''' </summary>
    Private Sub HandlesProcessFilesComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGPulldownBatch.ProcessFilesComplete
        If Threading.Interlocked.Decrement(Me.ThreadCount) = 0 Then
            Me.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf EnableGUIDlg))
            Me.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf ShowUserMsgDlg))
        End If
    End Sub

    Private Sub EnableGUIDlg()
        EnableGui(True)
        Me.ProgressBar.Value = 0
        ' Releases the batch's internal objects once all workers have reported.
        Me.DGPulldownBatch.DestroyInternalObjects()
    End Sub

    Private Sub ShowUserMsgDlg()
        ' An error text from the batch replaces the success message.
        If Me.DGPulldownBatch.GetErrorMsg IsNot Nothing Then
            ShowUserMsg(Me.DGPulldownBatch.GetErrorMsg)
        Else
            ShowUserMsg("DGPulldownInTShed has finished processing all files!")
        End If
    End Sub

    Private Sub HandlesSingleFileComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGPulldownBatch.SingleFileComplete
        ' The increment is atomic because with two workers this handler can run for both at once.
        ' The bar update is then marshalled onto the control's thread.
        Threading.Interlocked.Increment(Me.ThreadCurrMedia)
        Me.ProgressBar.Invoke(New MethodInvoker(AddressOf ProgressBarIncrementDlg))
    End Sub

    Private Sub ProgressBarIncrementDlg()
        ProgressBarIncrement()
    End Sub

#End Region

#Region " Progress Bar Stuff "

    Private Sub ProgressBarIncrement()
        Dim i As Double

        ' Computes the share of finished files as a percentage; assigning it to Value converts it
        ' to an Integer. For example, 3 of 8 files gives 37.5, which shows as 38. A run with no
        ' rows never reaches this line, because StartProject stops first.
        i = (Me.ThreadCurrMedia / dt.Rows.Count) * 100
        Me.ProgressBar.Value = i
    End Sub

#End Region

#Region " DGPulldown DataTable Stuff "

    Private Sub AddNewRow(ByVal FullFileName As String, ByVal FileName As String)
        Dim dr01 As DataRow

        dr01 = dt.NewRow()
        dr01("PathAndFileName") = FullFileName
        dr01("FileNameOnly") = FileName
        dt.Rows.Add(dr01)

    End Sub

#End Region

#Region " Utility Procedures "

    Private Sub SetSourceLocation(ByVal DirName As String)
        txtSource.Text = DirName
    End Sub

    Private Sub SetDestLocation(ByVal DirName As String)
        txtDest.Text = DirName
    End Sub

    ''' <summary>
    ''' Cancel is always set to the opposite of every other control, and FormClosing relies on that
    ''' to tell whether a run is active.
    ''' </summary>
    Private Sub EnableGui(ByVal enabled As Boolean)
        txtSource.Enabled = enabled
        txtDest.Enabled = enabled
        txtSourceFPS.Enabled = enabled
        txtDestFPS.Enabled = enabled
        Me.btnPulldown.Enabled = enabled
        Me.btnSource.Enabled = enabled
        Me.btnDest.Enabled = enabled
        Me.cbExtensions.Enabled = enabled
        Me.chkInPlace.Enabled = enabled
        Me.chkTFF.Enabled = enabled
        If enabled Then
            Me.btnCancel.Enabled = False
        Else
            Me.btnCancel.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' End stops the whole application right after the message, so no code after the call in the
    ''' caller ever runs.
    ''' </summary>
    Private Sub CriticalErrorHandler(ByVal msg As String)
        MsgBox(msg, MsgBoxStyle.Critical, Me.Text)
        End
    End Sub

    Private Sub ShowUserMsg(ByVal msg As String)
        MsgBox(msg, MsgBoxStyle.Information, Me.Text)
    End Sub

    Private Sub Cleanup(ByVal CloseApp As Boolean)
        ' The batch steps run only if a run has been started at least once. On close, the
        ' references are dropped and CloseMe is set before Close so the prompt is not shown again.
        If Not Me.DGPulldownBatch Is Nothing Then
            Me.DGPulldownBatch.KillThreads()
            Me.DGPulldownBatch.DestroyInternalObjects()
            dt.Rows.Clear()
            Me.ProgressBar.Value = 0
        End If
        If CloseApp Then
            dt = Nothing
            DGPulldownBatch = Nothing
            Me.CloseMe = True
            Me.Close()
        End If
    End Sub

#End Region


End Class
