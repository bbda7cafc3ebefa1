''' <summary>
''' Runs one external encoder process per queued row on several worker threads. Set SetDataTable,
''' SetNbrOfThreads and SetQuencLoc before calling ProcessFiles.
''' </summary>
Public Class ProcessQuencBatch

#Region "Class Variables"

    Private dt As DataTable
    Private iLower As Integer
    Private iUpper As Integer
    Private CurrMedia As Integer
    Private iNbrOfThreads As Integer
    Private sQuencLoc As String
    Private sErrorMsg As String
    ''' <summary>
    ''' Shared by all worker threads. Every Enqueue and Dequeue happens under SyncLock on SyncRoot.
    ''' </summary>
    Private itemsQueue As New Queue()
    Private ThreadAbortedByUser As Boolean
    ''' <summary>
    ''' Lock object for the log file, so that lines written by different threads never interleave.
    ''' </summary>
    Private DecoyO As New Object
    ''' <summary>
    ''' Every started process is added here and never removed, so KillThreads can reach any still
    ''' running.
    ''' </summary>
    Private procList As New List(Of System.Diagnostics.Process)()
    Private threadList As New List(Of System.Threading.Thread)()
    'Events
    Public Event ProcessFilesComplete As EventHandler
    ''' <summary>
    ''' Both events are raised on worker threads, not the UI thread, so handlers that touch controls
    ''' must marshal to the UI thread.
    ''' </summary>
    Public Event SingleFileComplete As EventHandler

#End Region

#Region "Class Methods"

#Region "Public Methods"
    ''' <summary>
    ''' The big kahuna as it starts the process of encoding the AVIs
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ProcessFiles()

        ' Returns as soon as the threads are started, not when encoding ends. Exceptions are
        ' rethrown with the message only.
        Try
            ' Cleared first so the log holds only the command lines of this batch.
            DeleteLogFile()

            InitQueue()

            InitListCollection()

            StartThreads()

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Delete the log file created prior to the previous thread starts and any logged messages.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DeleteLogFile()

        ' Path must match the one RunQuenc appends to.
        Dim logSB As String = Application.StartupPath & "\QuencInTShedLog.txt"

        If System.IO.File.Exists(logSB) Then
            System.IO.File.Delete(logSB)
        End If

    End Sub

    ''' <summary>
    ''' Initialize the queue that as the threads run take an item off the queue get it processed and move on
    ''' until the queue is empty
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitQueue()
        Dim drv As DataRowView
        Dim dtvSort As New DataView
        dtvSort = dt.DefaultView
        ' The queue order is the order files are started. With several threads, they may finish in
        ' a different order.
        dtvSort.Sort = "Position ASC"
        For Each drv In dtvSort
            itemsQueue.Enqueue(drv)
        Next
        ' The queue holds DataRowView items from dt's DefaultView, so dt must stay alive until the
        ' queue is drained.
        drv = Nothing
        dtvSort = Nothing
    End Sub
    ''' <summary>
    ''' Create a list of threads and process objects which will be used to manage the processes kills
    ''' when and if they need to be
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitListCollection()
        Dim xThread As Threading.Thread
        Try
            iLower = 0

            ' Both branches give the same result. For example, 4 threads gives indices 0 to 3.
            ' With 0 threads, iUpper is -1, so no thread is created and nothing is encoded.
            ' The threads of an earlier batch are dropped, so a second batch starts new ones.
            threadList.Clear()
            If iNbrOfThreads = 1 Then
                iUpper = 0
            Else
                iUpper = iNbrOfThreads - 1
            End If

            For i As Integer = iLower To iUpper

                ' Every thread runs the same loop and competes for items from the shared queue.
                xThread = New Threading.Thread(AddressOf Me.EncodeQuencMedia)
                threadList.Add(xThread)

            Next

        Catch ex As Exception

            Throw New Exception(ex.Message + "InitListCollection in EncodeQuencBatch Class")

        End Try
    End Sub

    ''' <summary>
    ''' Crank up the dream machine and GO GO !!
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub StartThreads()
        Try
            For i As Integer = iLower To iUpper
                ' StartThreads and KillThreads must use the same iLower..iUpper range as
                ' InitListCollection.
                threadList(i).Start()
            Next
        Catch ex As Exception
            Throw New Exception(ex.Message + " - StartThreads in ProcessQuencBatch Class")
        End Try
    End Sub

    ''' <summary>
    ''' This is a thread process which is called by the thread method. It gets items from the queue pops it off then
    ''' sends it to the Quenc method. If the queue is empty it lets anyone listening know and then returns.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EncodeQuencMedia()
        Dim CurrItem As DataRowView

        Try
            While True
                ' The empty check and the Dequeue are done under one lock, so two threads can
                ' never take the same item.
                SyncLock itemsQueue.SyncRoot
                    If itemsQueue.Count = 0 Then
                        ' Each thread raises this when it finds the queue empty. With N threads,
                        ' ProcessFilesComplete fires N times per batch.
                        OnProcessFilesComplete(EventArgs.Empty)
                        Return
                    End If
                    CurrItem = DirectCast(itemsQueue.Dequeue(), DataRowView)
                End SyncLock
                ' Runs outside the lock, so the other threads can take their next items while this
                ' encode runs.
                RunQuenc(CurrItem)
                OnSingleFileComplete(EventArgs.Empty)
            End While
        Catch ex As Exception
            ' After KillThreads the abort exception ends the thread quietly. Any other exception
            ' is kept for GetErrorMsg, and this worker reports that it has stopped.
            If ThreadAbortedByUser = False Then
                sErrorMsg = ex.Message + " - EncodeQuencMedia in class"
                OnProcessFilesComplete(EventArgs.Empty)
            Else
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' This is where the processes are run and the QuencInTShed parameters are built.
    ''' </summary>
    ''' <param name="CurrRow"></param>
    ''' <remarks></remarks>
    Private Sub RunQuenc(ByVal CurrRow As DataRowView)

        Dim args As New System.Text.StringBuilder
        Dim sw As IO.StreamWriter

        Try

            'Process object will hold the QuencInTShed - this is performed in its own method.
            Dim proc As Diagnostics.Process

            args = GetCommandLine(CurrRow)

            ' Opens the file in append mode and closes it for each line, so every thread writes
            ' through the same file.
            SyncLock DecoyO
                sw = New IO.StreamWriter(Application.StartupPath & "\QuencInTShedLog.txt", True)
                args = GetCommandLine(CurrRow)
                sw.WriteLine(args.ToString)
                sw.Close()
            End SyncLock

            'This handles the starting of the QuencInTShed since the collection is a sync object no other thread can start another process.
            SyncLock procList
                'Initialize the QuencInTShed object
                proc = New System.Diagnostics.Process
                proc.StartInfo.FileName = sQuencLoc
                proc.StartInfo.Arguments = args.ToString
                procList.Add(proc)
            End SyncLock

            proc.Start()
            ' Blocks this worker until the encoder exits, so each thread runs one encoder at a
            ' time.
            proc.WaitForExit()
            proc = Nothing

        Catch ex As Exception
            Throw New Exception(ex.Message + " - RunQuenc in Class")
        Finally
            sw = Nothing
            args = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' This method built the QuencInTShed command line base on the choices set by the user. If the user
    ''' chose Novideo - no video commandlines will be appended to the StringBuilder. If the user chose
    ''' noaudio - no audio parameters will be appended to the String Builder.
    ''' </summary>
    ''' <param name="CurrRow">DataRowView. Gets the AVS object which holds QuencInTShed
    ''' MuxProfile - which holds 'putAVSToDo' 'novideo' or 'noaudio'</param>
    ''' <returns>A StringBuilder object which will contain all of the QuencInTShed parameters.</returns>
    ''' <remarks></remarks>
    Private Function GetCommandLine(ByVal CurrRow As DataRowView) As System.Text.StringBuilder

        'Going to build the commandline which get passed to PUTAvs with Strings
        Dim args As New System.Text.StringBuilder
        'AVs Object is a bear just attach the pointer - will only generate empty strings
        Dim avs As AVSForQuenc
        Dim MuxProfile As String
        Dim VideoCodec As String
        'Just get the pointer to the AVSForQuenc class.
        avs = DirectCast(CurrRow("AVS"), AVSForQuenc)
        'Mux Profile because not handled on first tab eventhough it affects the video tab.
        MuxProfile = avs.MuxProfile
        'Get the video codec so I can see if I need to handle nero.
        VideoCodec = avs.VideoCodec
        'Input File Args - These args will be laying right on top of what is already on the CurrRow(0)
        args.Append("-i " & Chr(34) & CurrRow("PathAndFileName") & Chr(34))
        'Build the Video Args
        BuildVideoArgs(args, CurrRow, VideoCodec, MuxProfile, avs)
        'Build Audio Args
        BuildAudioArgs(args, CurrRow, MuxProfile, avs)
        'Build the Priority args
        PriorityArgs(args, avs.Priority)
        'Build the MuxProfile Args
        MuxProfileArgs(args, VideoCodec, MuxProfile)
        'Build the automatic start of PUTAvS
        args.Append(" -auto")
        'Build the automatic close of PUTAVS
        args.Append(" -close")
        'Build Silent ARg
        If avs.Silent Then
            args.Append(" -silent")
        End If
        'Output file args
        args.Append(" -o " & Chr(34) & avs.DestFile & Chr(34))

        'Release the pointer reference
        avs = Nothing

        ' Example result: -i "a.avi" -b 5000 -maxbitrate 0 -2 -hq ... -audiocodec mp2
        ' -audiobitrate 224 -priority 3 -mpeg2mux dvd -auto -close -o "a.mpg".
        Return args
    End Function

    ''' <summary>
    ''' Build the Video Args ByRef the StringBuilder (args) object
    ''' </summary>
    ''' <param name="args">ByRef object to add the QuencInTShed parameters to.</param>
    ''' <param name="currRow">DataRowView - pointer to the data which relates to the file Quenc is currently working on.</param>
    ''' <param name="VideoCodec">Video Codec being used by the VideoCodec</param>
    ''' <param name="avs">Pointer to the AVSForQuenc Object</param>
    ''' <remarks></remarks>
    Private Sub BuildVideoArgs(ByRef args As System.Text.StringBuilder, ByVal CurrRow As DataRowView, ByVal VideoCodec As String, ByVal MuxProfile As String, ByVal avs As AVSForQuenc)

        ' The check is case-sensitive, so only the exact text "novideo" suppresses the video
        ' arguments.
        If MuxProfile <> "novideo" Then

            args.Append(" -b " & avs.VideoBitrate)

            If avs.AutoMaxBitrate Then
                ' With AutoMaxBitrate set, 0 is sent instead of the MaxBitrate value.
                args.Append(" -maxbitrate 0")
            Else
                args.Append(" -maxbitrate " & avs.MaxBitrate)
            End If

            ' The Pass flag chooses between two-pass (-2) and one-pass (-1).
            ArgsOnOff(args, avs.Pass, " -2", " -1")
            ArgsOnOff(args, avs.HQ, " -hq", " -nohq")
            ArgsOnOff(args, avs.VBR, " -vbr", " -novbr")
            ArgsOnOff(args, avs.SceneDetect, " -scene", " -noscene")
            ArgsOnOff(args, avs.Trellis, " -trell", " -notrell")
            ArgsOnOff(args, avs.GopClosed, " -cgop", " -nocgop")
            ArgsOnOff(args, avs.Extreme, " -extreme", " -noextreme")
            args.Append(" -gopsize " & avs.GOPSize)
            args.Append(" -maxbframes " & avs.MaxBFrames)
            ArgsOnOff(args, avs.QLB, " -qlb", " -noqlb")

            ' A matrix argument is emitted only when QLB is on. An empty CustMatrix then sends
            ' -nocmatrix.
            If avs.QLB = True Then
                If avs.CustMatrix <> "" Then
                    args.Append(" -cmatrix " & Chr(34) & avs.CustMatrix & Chr(34))
                Else
                    args.Append(" -nocmatrix")
                End If
            End If

            args.Append(" -aspectratio " & avs.AspectRatio)

            ' DC precision and interlace flags are sent only for MPEG-2. TFF or BFF is sent only
            ' when Interlaced is set.
            If VideoCodec = "MPEG-2" Then
                args.Append(" -dc " & avs.DCP)
                If avs.Interlaced Then
                    args.Append(" -interlaced")
                    If avs.TFF Then
                        args.Append(" -tff")
                    Else
                        args.Append(" -bff")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Build the Audio Args ByRef the StringBuilder (args) object
    ''' </summary>
    ''' <param name="args">ByRef object to add the QuencInTShed parameters to.</param>
    ''' <param name="currRow">DataRowView - pointer to the data which relates to the file Quenc is currently working on.</param>
    ''' <param name="MuxProfile">MuxProfile being used by quencing</param>
    ''' <param name="avs">Pointer to the AVSForQuenc Object</param>
    ''' <remarks></remarks>
    Private Sub BuildAudioArgs(ByRef args As System.Text.StringBuilder, ByVal CurrRow As DataRowView, ByVal MuxProfile As String, ByVal avs As AVSForQuenc)

        ' Only the exact text "noaudio" suppresses the audio arguments.
        If MuxProfile <> "noaudio" Then

            args.Append(" -audiocodec " & avs.AudioCodec)
            args.Append(" -audiobitrate " & avs.AudioBitrate)

        End If
    End Sub

    ''' <summary>
    ''' Turn the args on or off based on the the value of the Avs.object
    ''' </summary>
    ''' <param name="args">ByRef object to add the QuencInTShed parameters to.</param>
    ''' <param name="value">Current state of the avs.object</param>
    ''' <param name="OnArgs">Tags to add to the StringBuilder object if the value is true --- turn it on.</param>
    ''' <param name="OffArgs">Tags to add to the StringBuilder object if the value is false --- turn it off.</param>
    ''' <remarks></remarks>
    Private Sub ArgsOnOff(ByRef args As System.Text.StringBuilder, ByVal value As Boolean, ByVal OnArgs As String, ByVal OffArgs As String)

        If value Then
            args.Append(OnArgs)
        Else
            args.Append(OffArgs)
        End If

    End Sub

    ''' <summary>
    ''' Build the Mux Profile ByRef the StringBuilder (args) object
    ''' </summary>
    ''' <param name="args">ByRef object to add the QuencInTShed parameters to.</param>
    ''' <param name="VideoCodec">Video Codec being used by the VideoCodec</param>
    ''' <param name="MuxProfile">MuxProfile being used by quencing</param>
    ''' <remarks></remarks>
    Private Sub MuxProfileArgs(ByRef args As System.Text.StringBuilder, ByVal VideoCodec As String, ByVal MuxProfile As String)

        ' Only MPEG-1 and MPEG-2 add a mux argument, and MuxProfile is passed as given, including
        ' "novideo" or "noaudio". Other codecs add nothing.
        Select Case VideoCodec
            Case "MPEG-1"
                args.Append(" -mpeg1mux " & MuxProfile)

            Case "MPEG-2"
                args.Append(" -mpeg2mux " & MuxProfile)
        End Select

    End Sub

    ''' <summary>
    ''' Build the Priorities ByRef the StringBuilder (args) object
    ''' </summary>
    ''' <param name="args">ByRef object to add the QuencInTShed parameters to.</param>
    ''' <param name="Priority">The priority chosen by the user, from low to realtime.</param>
    ''' <remarks></remarks>
    Private Sub PriorityArgs(ByRef args As System.Text.StringBuilder, ByVal Priority As String)

        ' Maps the priority text to a number, from 5 for low down to 0 for realtime. Any text not
        ' listed, including a different case, adds no -priority argument.
        Select Case Priority
            Case "low"
                args.Append(" -priority 5")
            Case "below normal"
                args.Append(" -priority 4")
            Case "normal"
                args.Append(" -priority 3")
            Case "above normal"
                args.Append(" -priority 2")
            Case "high"
                args.Append(" -priority 1")
            Case "realtime"
                args.Append(" -priority 0")
        End Select

    End Sub

#End Region

#Region "Public Methods - Cleanup Methods"
    ''' <summary>
    ''' If user wants to break the cycle - process can be terminated
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub KillThreads()
        Dim proc As Process
        Try

            ' Set before aborting so the abort exceptions in EncodeQuencMedia are swallowed rather
            ' than rethrown.
            ThreadAbortedByUser = True

            'Abort all active threads
            For i As Integer = iLower To iUpper
                threadList(i).Abort()
            Next

            'Make sure all processes have stopped - I doubt this ever comes into play but its good to check
            For i As Integer = 0 To procList.Count - 1
                proc = procList(i)
                ' A process that has not started or has just exited must not keep the others running.
                Try
                    If proc IsNot Nothing Then
                        If proc.HasExited = False Then
                            proc.Kill()
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Clean up internal objects so there is no memory leaks
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DestroyInternalObjects()
        ' After this the object cannot run another batch. Call it only once all threads have
        ' ended, because they still use the queue, lists and lock object.
        If dt IsNot Nothing Then
            dt = Nothing
        End If

        If itemsQueue IsNot Nothing Then
            itemsQueue = Nothing
        End If

        If threadList IsNot Nothing Then
            threadList = Nothing
        End If

        If procList IsNot Nothing Then
            procList = Nothing
        End If

        If DecoyO IsNot Nothing Then
            DecoyO = Nothing
        End If

    End Sub
#End Region

#Region "Properties"

    Public WriteOnly Property SetDataTable() As DataTable
        Set(ByVal value As DataTable)
            dt = value
        End Set
    End Property

    ''' <summary>
    ''' Values below 1 start no threads.
    ''' </summary>
    Public WriteOnly Property SetNbrOfThreads() As Integer
        Set(ByVal value As Integer)
            iNbrOfThreads = value
        End Set
    End Property

    ''' <summary>
    ''' Full path of the encoder executable handed to Process.StartInfo.FileName.
    ''' </summary>
    Public WriteOnly Property SetQuencLoc() As String
        Set(ByVal value As String)
            sQuencLoc = value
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

#Region "Event Methods"

    Protected Overridable Sub OnSingleFileComplete(ByVal e As EventArgs)
        RaiseEvent SingleFileComplete(Me, e)
    End Sub

    Protected Overridable Sub OnProcessFilesComplete(ByVal e As EventArgs)
        RaiseEvent ProcessFilesComplete(Me, e)
    End Sub
#End Region

#End Region


End Class
