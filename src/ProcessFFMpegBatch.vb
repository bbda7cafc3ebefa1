' Runs an external program, at the path given by SetFFMpegLoc, once for each row of a DataTable
' across worker threads. ProcessFiles clears the log, queues the rows sorted by their "Position"
' column, then starts the threads and returns. Each worker takes rows from the shared queue and
' reads the AudioForFFMpeg object in the row's "Audio" column. From it the worker builds the
' codec, bitrate, sampling, channel, stream-map and output options, logs the command line, then
' runs the program and waits for it. KillThreads stops workers and processes as in the other batch
' class.
Imports System
Imports System.IO
Imports System.Data
Imports System.Windows.Forms
Imports System.Threading
Imports System.Diagnostics
Imports System.Text

Public Class ProcessFFMpegBatch

    ''' <summary>
    ''' Each row needs "PathAndFileName", "FileNameOnly", "Position" and "Audio" columns.
    ''' </summary>
    Private dt As DataTable
    Private iLower As Integer
    Private iUpper As Integer
    Private CurrMedia As Integer
    Private iNbrOfThreads As Integer
    Private sFFMpegLoc As String
    Private sDest As String
    Private sErrorMsg As String
    Private itemsQueue As New Queue
    ''' <summary>
    ''' Set by KillThreads before it aborts, so the abort is not recorded as an error.
    ''' </summary>
    Private ThreadAbortedByUser As Boolean
    ''' <summary>
    ''' A lock object that keeps log lines from several workers apart.
    ''' </summary>
    Private DecoyO As New Object
    Private procList As New List(Of Process)
    Private threadList As New List(Of Thread)
    Public Event ProcessFilesComplete As EventHandler
    Public Event SingleFileComplete As EventHandler

    Public Sub New()
    End Sub

    Public Sub ProcessFiles()
        Try

            Me.DeleteLogFile()
            Me.InitQueue()
            Me.InitListCollection()
            Me.StartThreads()

        Catch ex As Exception
            Throw New Exception(ex.Message)

        End Try

    End Sub

    Private Sub DeleteLogFile()
        Dim logFIle As String = Application.StartupPath & "\" & "FFMpegInTShedLog.txt"

        If File.Exists(logFIle) Then
            File.Delete(logFIle)

        End If

    End Sub

    Private Sub InitQueue()
        Dim rw As DataRowView
        Dim dvFFMpeg As New DataView

        ' This sorts the table's own DefaultView, not a copy, so anything else using that view
        ' sees the new sort order.
        dvFFMpeg = dt.DefaultView
        dvFFMpeg.Sort = "Position ASC"

        ' The queue holds DataRowViews in ascending Position order. With one thread the files run
        ' in that order; with several, they start in order but may finish out of it.
        For Each rw In dvFFMpeg

            'Queue up the files!
            itemsQueue.Enqueue(rw)

        Next
        rw = Nothing
        dvFFMpeg = Nothing
    End Sub

    Private Sub InitListCollection()
        Dim i As Integer
        Dim thread As Thread

        Try

            iLower = 0
            ' For n threads the range is 0 to n-1; a count of 0 leaves it empty, and nothing runs.
            If iNbrOfThreads = 1 Then
                iUpper = 0
            Else
                iUpper = iNbrOfThreads - 1
            End If

            ' The threads of an earlier batch are dropped, so a second batch starts new ones.
            threadList.Clear()
            For i = iLower To iUpper
                thread = New Thread(AddressOf Me.EncodeFFMpegMedia)
                threadList.Add(thread)
            Next

        Catch ex As Exception
            Throw New Exception(ex.Message & "InitListCollection in EncodeFFMpegMedia Class")
        End Try
    End Sub

    Private Sub StartThreads()

        Dim i As Integer

        Try
            For i = iLower To iUpper
                threadList(i).Start()
            Next
        Catch ex As Exception

            Throw New Exception(ex.Message & " - StartThreads in ProcessFFMpegBatch Class")

        End Try

    End Sub

    Private Sub EncodeFFMpegMedia()

        Dim currRow As DataRowView

        Try

            Do While (True)
                ' Count and Dequeue happen under one lock, so the last row cannot be taken twice.
                SyncLock itemsQueue.SyncRoot
                    If itemsQueue.Count = 0 Then
                        ' Each worker raises this on finding the queue empty, so listeners get one
                        ' per worker, possibly while others are still encoding.
                        OnProcessFilesComplete(EventArgs.Empty)
                        Exit Do
                    End If
                    currRow = itemsQueue.Dequeue
                End SyncLock

                ' Runs outside the lock so other workers can take rows while this one waits.
                Me.RunFFMpeg(currRow)
                OnSingleFileComplete(EventArgs.Empty)

            Loop

        Catch ex As Exception

            ' Any error but the abort of KillThreads is kept for GetErrorMsg, and this worker
            ' reports that it has stopped.
            If Not ThreadAbortedByUser Then
                ' Shared by all workers, so the last error written is the one kept; only this
                ' worker stops.
                sErrorMsg = ex.Message & " - EncodeFFMpegMedia in class"
                OnProcessFilesComplete(EventArgs.Empty)
            End If

        End Try

    End Sub

    Private Sub RunFFMpeg(ByVal CurrRow As DataRowView)

        Dim args As StringBuilder
        Dim swPass As StreamWriter
        Dim myProcess As Process

        args = New StringBuilder

        Try

            'Get commandline
            args = GetCommandLine(CurrRow)

            'Track the progress of the FFMpeg run in a logfile.
            SyncLock DecoyO
                ' Appends to the log that was cleared at the start of the batch.
                swPass = New StreamWriter(Application.StartupPath & "\" & "FFMpegInTShedLog.txt", True)
                args = GetCommandLine(CurrRow)
                swPass.WriteLine(args.ToString)
                swPass.Close()
            End SyncLock

            ' Workers add at the same time, so the list itself is locked for the add.
            SyncLock procList
                'Run the process (FFMpeg)
                myProcess = New Process
                myProcess.StartInfo.FileName = sFFMpegLoc
                myProcess.StartInfo.Arguments = args.ToString
                procList.Add(myProcess)

            End SyncLock
            myProcess.Start()
            ' Blocks this worker until the program ends, so each worker runs one process at a
            ' time.
            myProcess.WaitForExit()
            myProcess = Nothing

        Catch ex As Exception

            Throw New Exception(ex.Message & " - RunFFMpeg in Class")

        Finally

            swPass = Nothing
            args = Nothing

        End Try

    End Sub

    Private Function GetCommandLine(ByVal CurrRow As DataRowView) As StringBuilder
        Dim args As New StringBuilder
        ' The "Audio" column must hold an AudioForFFMpeg; any other value makes the conversion
        ' throw and ends this worker with an error.
        Dim audio As AudioForFFMpeg = CurrRow("Audio")

        ' A built line starts like -i "C:\v\a.mkv" -acodec ac3 -ab 192k -ar 48000 -ac 2, with each
        ' value copied as the object gives it.
        args.Append("-i """ & CurrRow("PathAndFileName") & """")
        args.Append(" -acodec " & audio.AudioCodec)
        args.Append(" -ab " & audio.AudioBitrate)
        args.Append(" -ar " & audio.AudioSamplingFreq)
        args.Append(" -ac " & audio.AudioChannels)

        Me.BuildMapArgs(args, audio)
        Me.BuildOutputArgs(args, CurrRow, audio)

        Return args

    End Function

    Private Sub BuildMapArgs(ByRef args As StringBuilder, ByVal audio As AudioForFFMpeg)
        Dim exten As String = audio.Extension

        ' Only .ogm and .mkv inputs get a -map option from DualAudioMap; other inputs get none.
        If exten = ".ogm" OrElse exten = ".mkv" Then
            args.Append(" -map " & audio.DualAudioMap)
        End If
    End Sub

    Private Sub BuildOutputArgs(ByRef args As StringBuilder, ByVal CurrRow As DataRowView, ByVal audio As AudioForFFMpeg)
        Dim newExten As String
        Dim sFFMpegRegularNameLong As String
        Dim sFFMpegRegularNameShort As String
        Dim audioCodec As String = audio.AudioCodec
        ' Only "ac3" and "mp2" set newExten. For any other codec it stays Nothing, which & treats
        ' as empty, so no extension is added to the output name.
        Select Case audioCodec
            Case "ac3"
                newExten = ".ac3"
            Case "mp2"
                newExten = ".mp2"
        End Select
        sFFMpegRegularNameLong = sDest & "\" & CurrRow("FileNameOnly")

        ' When ExtensionInName is True, "a.mkv" becomes "a.mkv.ac3". Otherwise the extension is
        ' dropped, so "a.mkv" becomes "a.ac3" and "a.flac" becomes "a.ac3".
        If audio.ExtensionInName Then
            sFFMpegRegularNameShort = sFFMpegRegularNameLong & newExten
        Else
            sFFMpegRegularNameShort = sDest & "\" & Path.GetFileNameWithoutExtension(CurrRow("FileNameOnly")) & newExten
        End If

        ' -y makes ffmpeg overwrite an existing output without asking. Outputs go straight into
        ' sDest, with no subfolder.
        args.Append(" -y """ & sFFMpegRegularNameShort & """")

    End Sub

    ''' <summary>
    ''' Aborts every worker, then kills each listed process still running, with the same error
    ''' handling as the other batch class.
    ''' </summary>
    Public Sub KillThreads()
        Dim i As Integer
        Dim myProcess As Process
        Try
            'Set this to true to trap the error that correctly occurs when we abort a thread.
            ThreadAbortedByUser = True
            'Kill all still-used threads
            For i = iLower To iUpper
                threadList(i).Abort()
            Next

            'Kill all attached processes
            For i = 0 To procList.Count - 1
                myProcess = procList(i)
                ' A process that has not started or has just exited must not keep the others running.
                Try
                    If myProcess IsNot Nothing AndAlso Not myProcess.HasExited Then
                        myProcess.Kill()
                    End If
                Catch ex As Exception
                End Try
            Next

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' After this the object cannot run another batch, and KillThreads can no longer reach the
    ''' threads.
    ''' </summary>
    Public Sub DestroyInternalObjects()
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

    Public WriteOnly Property SetDataTable() As DataTable
        Set(ByVal Value As DataTable)
            dt = Value
        End Set
    End Property

    Public WriteOnly Property SetNbrOfThreads() As Integer
        Set(ByVal Value As Integer)
            ' Read only when ProcessFiles builds the threads.
            iNbrOfThreads = Value
        End Set
    End Property

    Public WriteOnly Property SetFFMpegLoc() As String
        Set(ByVal Value As String)
            sFFMpegLoc = Value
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

    ''' <summary>
    ''' Handlers run on the worker thread that raises the event, so UI code must marshal itself.
    ''' </summary>
    Protected Overridable Sub OnSingleFileComplete(ByVal e As EventArgs)
        RaiseEvent SingleFileComplete(Me, e)
    End Sub

    ''' <summary>
    ''' Raised once per worker, on an empty queue or an error.
    ''' </summary>
    Protected Overridable Sub OnProcessFilesComplete(ByVal e As EventArgs)
        RaiseEvent ProcessFilesComplete(Me, e)
    End Sub

End Class
