Imports System.Text
Imports System.Diagnostics
Imports System.IO
Imports System.Threading

''' <summary>
''' Extracts the chosen tracks from each Matroska row with the external extractor. Each worker runs
''' one extractor at a time, so SetNbrOfThreads caps how many run at once. Nothing is reset between
''' runs, so an instance serves one batch.
''' </summary>
Public Class ProcessMKVExtractBatch
    Private dt As DataTable
    'Implement Producer/Consumer Pattern
    Private iLower As Integer
    Private iUpper As Integer
    Private CurrMedia As Integer
    Private iNbrOfThreads As Integer
    Private sMKVExtractLoc As String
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
    ''' Clears the log at the start of every batch.
    ''' </summary>
    Private Sub DeleteLogFile()
        'This will delete the MKVExtractInTShedLog.txt
        'Will happen once per encoding job
        Dim sLogFile As String = Application.StartupPath & "\" & "MKVExtractInTShedLog.txt"
        If File.Exists(sLogFile) Then
            File.Delete(sLogFile)
        End If
    End Sub
    Private Sub InitQueue()
        Dim currRow As DataRowView

        Dim dvToQueue As DataView = New DataView()
        ' Sorting DefaultView also reorders any control bound to dt. dt needs a Position column.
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
    ''' One thread gives index 0, three give 0 to 2. Zero or less starts no worker, so no event
    ''' fires. New threads are foreground.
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
                thread1 = New Thread(AddressOf ExtractMKVMedia)
                'Add the thread and List objects to their collection
                threadList.Add(thread1)
            Next
        Catch ex As Exception
            Throw New Exception(ex.Message & "InitListCollection in ExtractMKVMedia Class")
        End Try
    End Sub
    Private Sub StartThreads()
        Dim iter As Integer
        Try
            For iter = iLower To iUpper
                threadList.Item(iter).Start()
            Next
        Catch ex As Exception
            Throw New Exception(ex.Message & " - StartThreads in ProcessMKVExtractBatch Class")
        End Try
    End Sub

#End Region
#Region " MKVExtract Specific Actions "
    ''' <summary>
    ''' The count check and Dequeue share one lock, so no row is taken twice. ProcessFilesComplete
    ''' fires once per worker as each finds the queue empty, possibly while others still extract.
    ''' Both events run on worker threads.
    ''' </summary>
    Private Sub ExtractMKVMedia()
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
                'RUN MKVExtract.Exe here
                RunMKVExtract(CurrRow)

                'The above performs the job so now we raise an event saying we completed a file
                OnSingleFileComplete(EventArgs.Empty)
            Loop
        Catch ex As Exception
            ' An abort after KillThreads is not wrapped. Other errors are kept for GetErrorMsg,
            ' and this worker reports that it has stopped.
            If ThreadAbortedByUser = False Then
                sErrorMsg = ex.Message & " - EncodeQuencMedia in class"
                OnProcessFilesComplete(EventArgs.Empty)
            End If
        End Try
    End Sub
    Private Sub RunMKVExtract(ByVal CurrRow As DataRowView)

        'Delcare local variables
        Dim sArgs As New StringBuilder
        Dim myProcess As Process
        Dim sw As StreamWriter

        ' DecoyO serializes log appends across workers.
        Try   'To run MKVExtract.exe
            'Get cmdline for this run w/info from CurrRow
            sArgs = GetCommandLine(CurrRow)

            'Write out command line for logging purposes
            SyncLock DecoyO
                'As a reminder, when the app closes the log file will get deleted
                'This 1 log file will log everything written to it
                sw = New StreamWriter(Application.StartupPath & "\" & "MKVExtractInTShedLog.txt", True)

                sArgs = GetCommandLine(CurrRow)
                sw.WriteLine(sArgs.ToString)
                sw.Close()
            End SyncLock

            ' Workers add to this list concurrently, and List(Of T) is not thread-safe.
            SyncLock procList
                'Create a new Process object for the specific file info - assign to one of the multiple threads
                myProcess = New Process
                myProcess.StartInfo.FileName = sMKVExtractLoc
                myProcess.StartInfo.Arguments = sArgs.ToString
                procList.Add(myProcess)
            End SyncLock

            'Start the process
            myProcess.Start()
            'Tell process to wait for exit b4 re-setting it - this tells the function to wait on MKVExtract being done!
            'By putting the WaitForExit before the "myProcess = Nothing" is the key!!
            myProcess.WaitForExit()

            'Now when encode is done, tie up remaining objects
            myProcess = Nothing
        Catch ex As Exception
            Throw New Exception(ex.Message & " - RunMKVExtract in Class")
        Finally
            sw = Nothing
            sArgs = Nothing
        End Try
    End Sub
    Private Function GetCommandLine(ByVal CurrRow As DataRowView) As StringBuilder
        'Declare local variables
        Dim sbCmdLine As New StringBuilder
        ' The MKV cell must hold a MKVForMKVExtract. Its flags decide which tracks are named.
        Dim MKV As MKVForMKVExtract = CType(CurrRow.Item("MKV"), MKVForMKVExtract)
        ' The result has the form tracks "in.mkv" id:"out" id:"out" and so on. With no flag set,
        ' only the input file follows "tracks".
        sbCmdLine.Append("tracks" & " " & Chr(34) & CurrRow.Item("PathAndFileName") & Chr(34))
        'We need to call the build args n times only if a bool says yes we have to add the arg in question
        BuildVideoArgs(sbCmdLine, CurrRow, MKV)
        BuildAudio1Args(sbCmdLine, CurrRow, MKV)
        BuildAudio2Args(sbCmdLine, CurrRow, MKV)
        BuildSub1Args(sbCmdLine, CurrRow, MKV)
        BuildSub2Args(sbCmdLine, CurrRow, MKV)
        BuildSub3Args(sbCmdLine, CurrRow, MKV)
        Return sbCmdLine
    End Function
    ''' <summary>
    ''' For FileNameOnly "movie.mkv", sDest "C:\Out" and VideoTrackID 0, the spec is
    ''' 0:"C:\Out\movie_Track0" followed by VideoExt. The last four characters are cut from the full
    ''' path, so only a four-character extension like ".mkv" is removed cleanly.
    ''' </summary>
    Private Sub BuildVideoArgs(ByRef args As StringBuilder, ByVal CurrRow As DataRowView, ByVal MKV As MKVForMKVExtract)
        'Declare local variables
        'extract video args here if needed
        Dim fileName As String
        'tracks #:"C:\Output\SomeFileName#.mkv" <--pattern to follow
        If MKV.ExtractVideo Then
            fileName = sDest & "\" & CurrRow.Item("FileNameOnly")
            args.Append(" " & MKV.VideoTrackID)
            args.Append(":" & Chr(34) & Microsoft.VisualBasic.Left(fileName, fileName.Length - 4) & "_Track" & MKV.VideoTrackID & MKV.VideoExt & Chr(34))
        End If
    End Sub
    ''' <summary>
    ''' Same pattern with Audio1TrackID and Audio1Ext. Track IDs name the outputs, so if Audio1 and
    ''' Audio2 share an ID and extension, both specs point to one file.
    ''' </summary>
    Private Sub BuildAudio1Args(ByRef args As StringBuilder, ByVal CurrRow As DataRowView, ByVal MKV As MKVForMKVExtract)
        'Declare local variables
        'extract audio1 args here if needed
        Dim fileName As String
        'tracks #:"C:\Output\SomeFileName#.mkv" <--pattern to follow
        If MKV.ExtractAudio1 Then
            fileName = sDest & "\" & CurrRow.Item("FileNameOnly")
            args.Append(" " & MKV.Audio1TrackID)
            args.Append(":" & Chr(34) & Microsoft.VisualBasic.Left(fileName, fileName.Length - 4) & "_Track" & MKV.Audio1TrackID & MKV.Audio1Ext & Chr(34))
        End If
    End Sub
    ''' <summary>
    ''' Same pattern with Audio2TrackID and Audio2Ext.
    ''' </summary>
    Private Sub BuildAudio2Args(ByRef args As StringBuilder, ByVal CurrRow As DataRowView, ByVal MKV As MKVForMKVExtract)
        'Declare local variables
        'extract audio2 args here if needed
        Dim fileName As String
        'tracks #:"C:\Output\SomeFileName#.mkv" <--pattern to follow
        If MKV.ExtractAudio2 Then
            fileName = sDest & "\" & CurrRow.Item("FileNameOnly")
            args.Append(" " & MKV.Audio2TrackID)
            args.Append(":" & Chr(34) & Microsoft.VisualBasic.Left(fileName, fileName.Length - 4) & "_Track" & MKV.Audio2TrackID & MKV.Audio2Ext & Chr(34))
        End If
    End Sub
    ''' <summary>
    ''' Same pattern with Sub1TrackID and Sub1Ext.
    ''' </summary>
    Private Sub BuildSub1Args(ByRef args As StringBuilder, ByVal CurrRow As DataRowView, ByVal MKV As MKVForMKVExtract)
        'Declare local variables
        'extract sub1 args here if needed
        Dim fileName As String
        'tracks #:"C:\Output\SomeFileName#.mkv" <--pattern to follow
        If MKV.ExtractSub1 Then
            fileName = sDest & "\" & CurrRow.Item("FileNameOnly")
            args.Append(" " & MKV.Sub1TrackID)
            args.Append(":" & Chr(34) & Microsoft.VisualBasic.Left(fileName, fileName.Length - 4) & "_Track" & MKV.Sub1TrackID & MKV.Sub1Ext & Chr(34))
        End If
    End Sub
    ''' <summary>
    ''' Same pattern with Sub2TrackID and Sub2Ext.
    ''' </summary>
    Private Sub BuildSub2Args(ByRef args As StringBuilder, ByVal CurrRow As DataRowView, ByVal MKV As MKVForMKVExtract)
        'Declare local variables
        'extract sub2 args here if needed
        Dim fileName As String
        'tracks #:"C:\Output\SomeFileName#.mkv" <--pattern to follow
        If MKV.ExtractSub2 Then
            fileName = sDest & "\" & CurrRow.Item("FileNameOnly")
            args.Append(" " & MKV.Sub2TrackID)
            args.Append(":" & Chr(34) & Microsoft.VisualBasic.Left(fileName, fileName.Length - 4) & "_Track" & MKV.Sub2TrackID & MKV.Sub2Ext & Chr(34))
        End If
    End Sub
    ''' <summary>
    ''' Same pattern with Sub3TrackID and Sub3Ext.
    ''' </summary>
    Private Sub BuildSub3Args(ByRef args As StringBuilder, ByVal CurrRow As DataRowView, ByVal MKV As MKVForMKVExtract)
        'Declare local variables
        'extract sub3 args here if needed
        Dim fileName As String
        'tracks #:"C:\Output\SomeFileName#.mkv" <--pattern to follow
        If MKV.ExtractSub3 Then
            fileName = sDest & "\" & CurrRow.Item("FileNameOnly")
            args.Append(" " & MKV.Sub3TrackID)
            args.Append(":" & Chr(34) & Microsoft.VisualBasic.Left(fileName, fileName.Length - 4) & "_Track" & MKV.Sub3TrackID & MKV.Sub3Ext & Chr(34))
        End If
    End Sub
#End Region

#Region " Can be Used w/Various Functions "
    ''' <summary>
    ''' The flag is set first so the worker Catch blocks stay quiet. Workers are aborted before
    ''' processes are killed, so no new extractor starts. Exited processes are skipped, and errors
    ''' are swallowed.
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
    Public WriteOnly Property SetMKVExtractLoc() As String
        Set(ByVal Value As String)
            sMKVExtractLoc = Value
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
