' Runs an external program, at the path given by SetDGPulldownLoc, once for each row of a
' DataTable across worker threads. Once the Set properties are given, ProcessFiles clears the log,
' creates the "pulldown" output folder unless working in place, queues every row, then starts the
' threads and returns. Each worker takes rows from the shared queue and builds a command line from
' the row and the frame-rate, field-order and in-place settings. It logs that line, then runs the
' program and waits for it. Both events report from the worker threads, and KillThreads aborts the
' workers and kills their processes.
Imports System
Imports System.IO
Imports System.Collections
Imports System.Data
Imports System.Windows.Forms
Imports System.Threading
Imports System.Diagnostics
Imports System.Text

Public Class ProcessDGPulldownBatch

    ''' <summary>
    ''' Each row must have "PathAndFileName" and "FileNameOnly" columns, which GetCommandLine and
    ''' CheckInPlaceArgs read.
    ''' </summary>
    Private dt As DataTable
    Private iLower As Integer
    ''' <summary>
    ''' iLower and iUpper bound the indexes of threadList; StartThreads and KillThreads both loop
    ''' over this range.
    ''' </summary>
    Private iUpper As Integer
    Private CurrMedia As Integer
    Private iNbrOfThreads As Integer
    Private sDGPulldownLoc As String
    Private sSource As String
    Private sDest As String
    Private sErrorMsg As String
    Private dSourceFPS As Double
    Private dDestFPS As Double
    Private itemsQueue As New Queue
    ''' <summary>
    ''' Set by KillThreads before it aborts, so the workers' catch blocks neither record the abort
    ''' as an error nor raise ProcessFilesComplete.
    ''' </summary>
    Private ThreadAbortedByUser As Boolean
    Private blnTFF As Boolean
    Private blnInPlace As Boolean
    ''' <summary>
    ''' DecoyO is only a lock object. Holding it around the log write keeps lines from several
    ''' workers from mixing in the file.
    ''' </summary>
    Private DecoyO As New Object
    ''' <summary>
    ''' Every process a worker creates is added here so KillThreads can find it. Entries are not
    ''' removed when a process ends.
    ''' </summary>
    Private procList As New List(Of Process)
    Private threadList As New List(Of Thread)
    Public Event ProcessFilesComplete As EventHandler
    Public Event SingleFileComplete As EventHandler

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns once the threads are started, not when the files are done. Any failure here is
    ''' rethrown as a new Exception that carries only the message.
    ''' </summary>
    Public Sub ProcessFiles()
        Try
            Me.DeleteLogFile()
            Me.CreatePullDownDirectory()
            Me.InitQueue()
            Me.InitListCollection()
            Me.StartThreads()

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Sub DeleteLogFile()
        ' The log sits in the application's folder and is deleted for each batch, so it holds only
        ' the command lines of this run.
        Dim logFIle As String = Application.StartupPath & "\" & "DGPulldownInTShedLog.txt"

        If File.Exists(logFIle) Then
            File.Delete(logFIle)
        End If
    End Sub

    Private Sub CreatePullDownDirectory()
        If Not blnInPlace Then
            Dim sNewDir As String
            ' With sDest "D:\out" the folder is "D:\out\pulldown", the same path CheckInPlaceArgs
            ' writes each output into.
            sNewDir = sDest & "\pulldown"
            If Not Directory.Exists(sNewDir) Then
                Directory.CreateDirectory(sNewDir)
            End If
        End If
    End Sub

    Private Sub InitQueue()
        Dim rw As DataRow
        ' Rows are queued in the table's own order.
        For Each rw In dt.Rows

            'Queue up the files!
            itemsQueue.Enqueue(rw)

        Next
        rw = Nothing
    End Sub

    Private Sub InitListCollection()
        Dim i As Integer
        Dim thread As Thread

        Try

            iLower = 0
            ' For n threads the range is 0 to n-1, so 4 gives threads 0 to 3. A count of 0 gives 0
            ' to -1, an empty range, so no worker starts and no completion event is raised.
            If iNbrOfThreads = 1 Then
                iUpper = 0
            Else
                iUpper = iNbrOfThreads - 1
            End If

            ' The threads of an earlier batch are dropped, so a second batch starts new ones.
            threadList.Clear()
            For i = iLower To iUpper
                thread = New Thread(AddressOf Me.EncodeDGPulldownMedia)
                threadList.Add(thread)
            Next

        Catch ex As Exception
            Throw New Exception(ex.Message & "InitListCollection in ProcessDGPulldownBatch Class")
        End Try
    End Sub

    Private Sub StartThreads()

        Dim i As Integer

        Try
            For i = iLower To iUpper
                threadList(i).Start()
            Next
        Catch ex As Exception

            Throw New Exception(ex.Message & " - StartThreads in ProcessDGPulldownBatch Class")

        End Try

    End Sub

    Private Sub EncodeDGPulldownMedia()

        Dim currRow As DataRow

        Try

            Do While (True)
                ' Checking Count and dequeuing under the same lock keeps two workers from both
                ' taking the last row.
                SyncLock itemsQueue.SyncRoot
                    If itemsQueue.Count = 0 Then
                        ' Each worker raises this when it finds the queue empty. With 3 workers,
                        ' listeners get it 3 times, and other workers may still be running their
                        ' last file when the first one arrives.
                        OnProcessFilesComplete(EventArgs.Empty)
                        Exit Do
                    End If
                    currRow = itemsQueue.Dequeue
                End SyncLock

                ' Runs outside the lock so the other workers can take rows while this one waits on
                ' its process.
                Me.RunDGPulldown(currRow)
                OnSingleFileComplete(EventArgs.Empty)

            Loop

        Catch ex As Exception

            ' Abort raises an exception in the worker. Only when KillThreads did not set this flag
            ' is the error kept for GetErrorMsg, and this worker reports that it has stopped.
            If Not ThreadAbortedByUser Then
                ' All workers share sErrorMsg, so only the last error written is kept. An error
                ' ends only this worker; the rest keep going.
                sErrorMsg = ex.Message & " - EncodeQuencMedia in class"
                OnProcessFilesComplete(EventArgs.Empty)
            End If

        End Try

    End Sub

    Private Sub RunDGPulldown(ByVal CurrRow As DataRow)

        Dim args As StringBuilder
        Dim swPass As StreamWriter
        Dim myProcess As Process

        args = New StringBuilder

        Try

            'Get commandline
            args = GetCommandLine(CurrRow)

            'Track the progress of the DGPulldown run in a logfile.
            SyncLock DecoyO
                ' True opens the file for appending, adding to the lines written earlier in this
                ' batch.
                swPass = New StreamWriter(Application.StartupPath & "\" & "DGPulldownInTShedLog.txt", True)
                args = GetCommandLine(CurrRow)
                swPass.WriteLine(args.ToString)
                swPass.Close()
                swPass = Nothing
            End SyncLock


            ' Workers add to procList at the same time, so the add is locked, using the list
            ' itself as the lock.
            SyncLock procList
                'Run the process (DGPulldown)
                myProcess = New Process
                myProcess.StartInfo.FileName = sDGPulldownLoc
                myProcess.StartInfo.Arguments = args.ToString
                procList.Add(myProcess)

            End SyncLock
            ' Started outside the lock so one worker's launch does not hold up the others.
            ' WaitForExit blocks this worker until the program ends, so each worker runs at most
            ' one process at a time.
            myProcess.Start()
            myProcess.WaitForExit()
            myProcess = Nothing

        Catch ex As Exception

            Throw New Exception(ex.Message & " - RunDGPulldown in Class")

        Finally

            args = Nothing

        End Try

    End Sub

    Private Function GetCommandLine(ByVal CurrRow As DataRow) As StringBuilder
        Dim args As New StringBuilder

        ' The path is quoted because it may contain spaces. A typical line is "C:\v\a.m2v" -srcfps
        ' 23.976 -destfps 29.97 -bff -o "D:\out\pulldown\a.m2v". The numbers are written with a
        ' decimal point whatever the current culture.
        args.Append("""" & CurrRow("PathAndFileName") & """")
        args.Append(" -srcfps " & dSourceFPS.ToString(Globalization.CultureInfo.InvariantCulture))
        args.Append(" -destfps " & dDestFPS.ToString(Globalization.CultureInfo.InvariantCulture))

        Me.CheckTFFArgs(CurrRow, args)
        Me.CheckInPlaceArgs(CurrRow, args)

        Return args

    End Function

    Private Sub CheckTFFArgs(ByVal CurrRow As DataRow, ByRef args As StringBuilder)
        If Not blnTFF Then
            ' Without the TFF setting the command gets -bff; with SetTFF True, no field-order
            ' option is added.
            args.Append(" -bff")

        End If

    End Sub

    Private Sub CheckInPlaceArgs(ByVal CurrRow As DataRow, ByRef args As StringBuilder)
        Dim outfile As String
        Dim newFileName As String
        Dim sFileTypeExt As String

        ' All but the last four characters, plus the last four, rebuild FileNameOnly, so "a.m2v"
        ' comes out as "D:\out\pulldown\a.m2v". A name under four characters makes Left throw,
        ' which ends the worker with an error.
        sFileTypeExt = Right(CurrRow("FileNameOnly"), 4)
        newFileName = CurrRow("FileNameOnly")

        If blnInPlace Then
            outfile = CurrRow("PathAndFileName")
            ' In place, the program is told to change the source file, and no output path is
            ' passed.
            args.Append(" -inplace")
        Else
            outfile = sDest & "\pulldown" & "\" & Left(newFileName, newFileName.Length - 4) & sFileTypeExt
            args.Append(" -o """ & outfile & """")
        End If

    End Sub

    ''' <summary>
    ''' Aborts every worker, then kills each listed process that is still running. An exception from
    ''' the abort loop jumps to the outer Catch, past the process loop.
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
    ''' After this the queue and lists are gone, so the object cannot run another batch and
    ''' KillThreads can no longer reach the threads.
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

    Public WriteOnly Property SetDGPulldownLoc() As String
        Set(ByVal Value As String)
            sDGPulldownLoc = Value
        End Set
    End Property

    Public WriteOnly Property SetSource() As String
        Set(ByVal Value As String)
            sSource = Value
        End Set
    End Property

    Public WriteOnly Property SetDest() As String
        Set(ByVal Value As String)
            sDest = Value
        End Set
    End Property

    Public WriteOnly Property SetNbrOfThreads() As Integer
        Set(ByVal Value As Integer)
            ' Read only when ProcessFiles builds the threads, so a change during a run has no
            ' effect.
            iNbrOfThreads = Value
        End Set
    End Property

    Public WriteOnly Property SetSourceFPS() As Double
        Set(ByVal Value As Double)
            dSourceFPS = Value
        End Set
    End Property

    Public WriteOnly Property SetDestFPS() As Double
        Set(ByVal Value As Double)
            dDestFPS = Value
        End Set
    End Property

    Public WriteOnly Property SetTFF() As Boolean
        Set(ByVal Value As Boolean)
            blnTFF = Value
        End Set
    End Property

    Public WriteOnly Property SetInPlace() As Boolean
        Set(ByVal Value As Boolean)
            blnInPlace = Value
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
    ''' RaiseEvent runs the handlers on the calling worker thread, so a handler that touches a form
    ''' must marshal to the UI thread itself.
    ''' </summary>
    Protected Overridable Sub OnSingleFileComplete(ByVal e As EventArgs)
        RaiseEvent SingleFileComplete(Me, e)
    End Sub

    ''' <summary>
    ''' Raised once per worker, when that worker finds the queue empty or stops on an error.
    ''' </summary>
    Protected Overridable Sub OnProcessFilesComplete(ByVal e As EventArgs)
        RaiseEvent ProcessFilesComplete(Me, e)
    End Sub

End Class
