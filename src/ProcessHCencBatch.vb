Imports System.Text
Imports System.Diagnostics
Imports System.IO
Imports System.Threading

''' <summary>
''' Encodes each table row with the external encoder. Each worker runs one encoder at a time, so
''' SetNbrOfThreads caps how many encoders run at once. Nothing is reset between runs, so an
''' instance serves one batch.
''' </summary>
Public Class ProcessHCencBatch
    Private dt As DataTable
    'Implement Producer/Consumer Pattern
    Private iLower As Integer
    Private iUpper As Integer
    Private CurrMedia As Integer
    Private iNbrOfThreads As Integer
    Private sHCencLoc As String
    Private sINIFile As String
    Private sDest As String
    Private sErrorMsg As String
    Private itemsQueue As New Queue
    Private ThreadAbortedByUser As Boolean
    Private DecoyO As New Object()
    Private procList As New List(Of Process)
    Private threadList As New List(Of Thread)

    Public Event ProcessFilesComplete As EventHandler
    Public Event SingleFileComplete As EventHandler

#Region " Multi-threaded Actions "
    Public Sub ProcessFiles()
        Try
            'Create a log file - but only do once per entire run of multiple files
            DeleteLogFile()
            'Init my queue object
            InitQueue()
            'Init my array list object for the threads
            InitListCollection()
            'Start all of the threads
            StartThreads()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the log at the start of every batch, so it holds only this run's command lines.
    ''' </summary>
    Private Sub DeleteLogFile()
        'This will delete the HCencInTShedLog.txt
        'Will happen once per encoding job
        Dim sLogFile As String = Application.StartupPath & "\" & "HCencInTShedLog.txt"
        If File.Exists(sLogFile) Then
            File.Delete(sLogFile)
        End If
    End Sub
    Private Sub InitQueue()
        Dim currRow As DataRowView

        Dim dvToQueue As DataView = New DataView()
        ' Sorting DefaultView also reorders any control bound to dt. dt must be set first and must
        ' have a Position column.
        dvToQueue = dt.DefaultView

        'Sort the dataview
        dvToQueue.Sort = "Position ASC"

        For Each currRow In dvToQueue
            itemsQueue.Enqueue(currRow)
        Next currRow

        'Minor housekeeping
        currRow = Nothing

        dvToQueue = Nothing

    End Sub
    ''' <summary>
    ''' One thread gives index 0 only; four give 0 to 3. Zero or less leaves iUpper negative, so no
    ''' worker starts and no event ever fires. New threads are foreground and keep the application
    ''' alive until they end.
    ''' </summary>
    Private Sub InitListCollection()
        Dim k As Integer
        Dim thread1 As Thread
        Try
            'Init my 2 variables for the loop
            iLower = 0
            If iNbrOfThreads = 1 Then
                iUpper = 0
            Else
                iUpper = iNbrOfThreads - 1
            End If
            'Create iThreads and create iList objects and put the equal # of iThreads and iLists in List Array
            For k = iLower To iUpper
                thread1 = New Thread(AddressOf EncodeHCencMedia)
                'Add the thread and List objects to their collection
                threadList.Add(thread1)
            Next
        Catch ex As Exception
            Throw New Exception(ex.Message & "InitArrayList in ProcessHCencBatch Class")
        End Try
    End Sub
    Private Sub StartThreads()
        Dim iter As Integer
        Try
            For iter = iLower To iUpper
                threadList.Item(iter).Start()
            Next
        Catch ex As Exception
            Throw New Exception(ex.Message & " - StartThreads in ProcessHCencBatch Class")
        End Try
    End Sub

#End Region

#Region " HCenc Specific Actions "
    ''' <summary>
    ''' The count check and Dequeue share one lock, so no two workers take the same row. Each worker
    ''' raises ProcessFilesComplete when it finds the queue empty, so it fires once per thread while
    ''' others may still be encoding. Both events run on the worker thread, not the UI thread.
    ''' </summary>
    Private Sub EncodeHCencMedia()
        'Declare local variables
        Dim CurrRow As DataRowView
        Try
            Do
                SyncLock itemsQueue.SyncRoot
                    If itemsQueue.Count = 0 Then
                        OnProcessFilesComplete(EventArgs.Empty)
                        Exit Do
                    End If
                    CurrRow = CType(itemsQueue.Dequeue(), DataRowView)
                End SyncLock

                'Perform batch process
                'RUN HCenc.Exe here
                RunHCenc(CurrRow)

                'The above performs the job so now we raise an event saying we completed a file
                OnSingleFileComplete(EventArgs.Empty)
            Loop
        Catch ex As Exception
            ' After KillThreads the abort lands here and is not wrapped. Any other error is kept
            ' for GetErrorMsg, and this worker reports that it has stopped.
            If ThreadAbortedByUser = False Then
                sErrorMsg = ex.Message & " - EncodeHCencMedia in class"
                OnProcessFilesComplete(EventArgs.Empty)
            End If
        End Try
    End Sub
    Private Sub RunHCenc(ByVal CurrRow As DataRowView)

        'Delcare local variables
        Dim sArgs As New StringBuilder
        Dim myProcess As Process
        Dim sw As StreamWriter

        ' DecoyO serializes the appends, so workers never open the shared log at the same time.
        Try   'To run HCenc.exe
            'Get cmdline for this run w/info from CurrRow
            sArgs = GetCommandLine(CurrRow)

            'Write out command line for logging purposes
            SyncLock DecoyO
                'As a reminder, when the app closes the log file will get deleted
                'This 1 log file will log everything written to it
                sw = New StreamWriter(Application.StartupPath & "\" & "HCencInTShedLog.txt", True)

                sArgs = GetCommandLine(CurrRow)
                sw.WriteLine(sArgs.ToString)
                sw.Close()
            End SyncLock

            ' Several workers add to this list at once, and List(Of T) is not thread-safe.
            SyncLock procList
                'Create a new Process object for the specific file info - assign to one of the multiple threads
                myProcess = New Process
                myProcess.StartInfo.FileName = sHCencLoc
                myProcess.StartInfo.Arguments = sArgs.ToString
                procList.Add(myProcess)
            End SyncLock

            'Start the process
            myProcess.Start()
            'Tell process to wait for exit b4 re-setting it - this tells the function to wait on HCenc being done!
            'By putting the WaitForExit before the "myProcess = Nothing" is the key!!
            myProcess.WaitForExit()
            'Now when encode is done, tie up remaining objects
            myProcess = Nothing
        Catch ex As Exception
            Throw New Exception(ex.Message & " - RunHCenc in Class")
        Finally
            sw = Nothing
            sArgs = Nothing
        End Try
    End Sub
    Private Function GetCommandLine(ByVal CurrRow As DataRowView) As StringBuilder
        'Declare local variables
        Dim sbCmdLine As New StringBuilder
        Dim OutPutFileName As String
        Dim fnOnly As String
        fnOnly = CType(CurrRow.Item("FileNameOnly"), String)
        ' Drops the last four characters: "clip.avi" becomes sDest\clip.m2v, "clip.mpeg" becomes
        ' clip..m2v, and a name shorter than four characters throws.
        OutPutFileName = sDest & "\" & Microsoft.VisualBasic.Left(fnOnly, fnOnly.Length - 4) & ".m2v"
        sbCmdLine.Append("-i " & Chr(34) & CurrRow.Item("PathAndFileName") & Chr(34))
        sbCmdLine.Append(" -o " & Chr(34) & OutPutFileName & Chr(34))
        sbCmdLine.Append(" -ini " & Chr(34) & sINIFile & Chr(34))
        Return sbCmdLine
    End Function
#End Region

#Region " Can be Used w/Various Functions "
    ''' <summary>
    ''' The flag is set before aborting so the worker Catch blocks stay quiet. Workers stop first so
    ''' no new encoder starts, then encoders still running are killed. Errors are swallowed.
    ''' </summary>
    Public Sub KillThreads()
        Dim iter As Integer
        Dim myProcess As Process

        Try
            ThreadAbortedByUser = True
            'Stop all threads for this demuxer
            For iter = iLower To iUpper
                threadList.Item(iter).Abort()
            Next
            'Kill this set of processes. Be careful when I use THIS one
            For iter = 0 To procList.Count - 1
                myProcess = procList.Item(iter)
                ' A process that has not started or has just exited must not keep the others running.
                Try
                    If Not myProcess Is Nothing Then
                        If myProcess.HasExited = False Then
                            myProcess.Kill()
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
            'Don't throw an exception - should throw ThreadAbortException for successful aborts
        End Try
    End Sub
    ''' <summary>
    ''' Call only once work has ended, because running workers still use these fields.
    ''' </summary>
    Public Sub DestroyInternalObjects()
        'Clean up my stuff
        If dt Is Nothing = False Then
            dt = Nothing
        End If
        If itemsQueue Is Nothing = False Then
            itemsQueue = Nothing
        End If
        If Not threadList Is Nothing Then
            threadList = Nothing
        End If
        If Not procList Is Nothing Then
            procList = Nothing
        End If
        If Not DecoyO Is Nothing Then
            DecoyO = Nothing
        End If
    End Sub
#End Region

#Region " Set Properties "
    Public WriteOnly Property SetDataTable() As DataTable
        Set(ByVal Value As DataTable)
            dt = Value
        End Set
    End Property
    Public WriteOnly Property SetNbrOfThreads() As Integer
        Set(ByVal Value As Integer)
            iNbrOfThreads = Value
        End Set
    End Property
    Public WriteOnly Property SetHCencLoc() As String
        Set(ByVal Value As String)
            sHCencLoc = Value
        End Set
    End Property
    Public WriteOnly Property SetINIFile() As String
        Set(ByVal Value As String)
            sINIFile = Value
        End Set
    End Property
    Public WriteOnly Property SetDest() As String
        Set(ByVal Value As String)
            sDest = Value
        End Set
    End Property
    ''' <summary>
    ''' The error that stopped a worker, or Nothing when every worker ran to the end. Read it once
    ''' ProcessFilesComplete has come from every worker.
    ''' </summary>
    Public ReadOnly Property GetErrorMsg() As String
        Get
            Return sErrorMsg
        End Get
    End Property
#End Region

#Region " Raise Events "
    Protected Overridable Sub OnSingleFileComplete(ByVal e As EventArgs)
        RaiseEvent SingleFileComplete(Me, e)
    End Sub
    Protected Overridable Sub OnProcessFilesComplete(ByVal e As EventArgs)
        RaiseEvent ProcessFilesComplete(Me, e)
    End Sub
#End Region
End Class
