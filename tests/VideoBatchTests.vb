Imports System.Windows.Forms

''' <summary>
''' The video batch jobs, each run by its Process*Batch class on rows built by its own window, with a
''' stand-in from stubs/ as the tool.
''' </summary>
Public Class VideoBatchTests

    ''' <summary>
    ''' The test sets no encoder option of its own, so every switch in the expected line is what the
    ''' row carries after GetGlobalQuencArgsFromXML and LoadAVSFile have run.
    ''' </summary>
    <Fact>
    Public Sub QuencRunsTheEncoderWithTheDefaultSettingsCommandLine()
        Using work As New WorkFolder, form As New frmQuencInTShed
            File.WriteAllText(work.Item("clip.avs"), "BlankClip()")
            GetGlobalQuencArgsFromXML()
            CallPrivate(form, "InitDataTable")
            CallPrivate(form, "LoadAVSFile", work.Item("clip.avs"))

            Dim batch As New ProcessQuencBatch
            ' The batch reads the window's own table, fetched by the field name "dt", so it works
            ' on exactly the rows LoadAVSFile added.
            batch.SetDataTable = CType(GetPrivate(form, "dt"), DataTable)
            batch.SetNbrOfThreads = 1
            batch.SetQuencLoc = Stub("QuEnc.exe")
            RunBatch(batch)

            ' The output is named after the input with .avs replaced by .m2v in the same folder,
            ' e.g. "-i "<work>\clip.avs"" gives "-o "<work>\clip.m2v"".
            Assert.Equal({"-i """ & work.Item("clip.avs") & """ -b 3000 -maxbitrate 9000 -2 -hq -vbr -scene -notrell -nocgop -noextreme" &
                          " -gopsize 12 -maxbframes 2 -noqlb -aspectratio 4:3 -dc 10 -audiocodec ac3 -audiobitrate 192 -priority 3" &
                          " -mpeg2mux separate -auto -close -o """ & work.Item("clip.m2v") & """"}, LogLines("QuencInTShedLog.txt"))
            Assert.True(File.Exists(work.Item("clip.m2v")))

            ' The same batch runs once more.
            File.Delete(work.Item("clip.m2v"))
            ' The same batch object runs a second time after a finished run. The output was
            ' deleted first, so its return shows the second run really started the tool again.
            RunBatch(batch)
            Assert.True(File.Exists(work.Item("clip.m2v")))
        End Using
    End Sub

    <Fact>
    Public Sub HCencEncodesEachFileIntoTheOutputFolder()
        ' HCenc takes its settings from the file passed with -ini, so the command line carries
        ' only the input, the output and the ini path. The output goes into SetDest under the
        ' input's name with .m2v, e.g. out\clip.m2v.
        Using work As New WorkFolder, form As New frmHCencInTShed
            File.WriteAllText(work.Item("clip.avs"), "BlankClip()")
            File.WriteAllText(work.Item("hc.ini"), "*BITRATE 5000")
            Directory.CreateDirectory(work.Item("out"))
            CallPrivate(form, "InitDataTable")
            CallPrivate(form, "LoadAVSFile", work.Item("clip.avs"))

            Dim batch As New ProcessHCencBatch
            batch.SetDataTable = CType(GetPrivate(form, "dt"), DataTable)
            batch.SetNbrOfThreads = 1
            batch.SetHCencLoc = Stub("HCenc.exe")
            batch.SetDest = work.Item("out")
            batch.SetINIFile = work.Item("hc.ini")
            RunBatch(batch)

            Assert.Equal({"-i """ & work.Item("clip.avs") & """ -o """ & work.Item("out") & "\clip.m2v"" -ini """ & work.Item("hc.ini") & """"},
                         LogLines("HCencInTShedLog.txt"))
            Assert.True(File.Exists(Path.Combine(work.Item("out"), "clip.m2v")))
        End Using
    End Sub

    <Fact>
    Public Sub HCencRefusesIniLinesThatSetOneFileAndRemovesThem()
        Using work As New WorkFolder, form As New frmHCencInTShed
            Dim ini As String = work.Item("hc.ini")
            ' Two ordinary settings sit between *INFILE and *outfile. The lower-case *outfile is
            ' removed as well, so the match on these keys does not depend on case.
            File.WriteAllLines(ini, {"*BITRATE 5000", "*INFILE c:\a.avs", "*outfile c:\a.m2v", "*MAXBITRATE 8000"})

            ' Validation fails while the per-file lines are present. RemoveLines rewrites the file
            ' with the other lines kept in their order, and after that the same check passes.
            Assert.False(CBool(CallPrivate(form, "ValidateINIFile", ini)))
            CallPrivate(form, "RemoveLines", ini)
            Assert.Equal({"*BITRATE 5000", "*MAXBITRATE 8000"}, File.ReadAllLines(ini))
            Assert.True(CBool(CallPrivate(form, "ValidateINIFile", ini)))
        End Using
    End Sub

    ''' <summary>
    ''' The source folder as the window reads it: the files with the chosen extension.
    ''' </summary>
    Private Function DGPulldownRows(ByVal form As frmDGPulldownInTShed, ByVal Source As String) As DataTable
        ' This runs before SelectedIndex is set to 0, which would throw on an empty list.
        ' InitDataTable runs before GetMediaFiles, which then adds the folder's matching files as
        ' rows.
        CallPrivate(form, "LoadExtensions")
        CallPrivate(form, "InitDataTable")
        form.txtSource.Text = Source
        form.cbExtensions.SelectedIndex = 0
        CallPrivate(form, "GetMediaFiles")
        Return CType(GetPrivate(form, "dt"), DataTable)
    End Function

    <Fact>
    Public Sub DGPulldownChangesTheFrameRateIntoPulldownOrInPlace()
        Using work As New WorkFolder, form As New frmDGPulldownInTShed
            Dim src As String = Directory.CreateDirectory(work.Item("src")).FullName
            ' Half a second of MPEG-2 at 24000/1001 gives a real stream whose frame rate can be
            ' read back after each run. The notes.txt beside it must not become a row, and the
            ' single log line confirms that.
            Run("ffmpeg", "-v error -f lavfi -i testsrc=size=64x48:rate=24000/1001 -t 0.5 -c:v mpeg2video -f mpeg2video """ & Path.Combine(src, "clip.m2v") & """")
            File.WriteAllText(Path.Combine(src, "notes.txt"), "not a stream")

            Dim batch As New ProcessDGPulldownBatch
            batch.SetDataTable = DGPulldownRows(form, src)
            batch.SetNbrOfThreads = 1
            batch.SetDGPulldownLoc = Stub("DGPulldown.exe")
            batch.SetDest = work.Dir
            batch.SetSourceFPS = 23.976
            batch.SetDestFPS = 29.97
            ' With TFF set, the command line below has no field-order switch. The second batch
            ' leaves TFF unset and gets -bff.
            batch.SetTFF = True
            RunBatch(batch)

            ' Without InPlace the output goes into a pulldown subfolder of SetDest and keeps the
            ' source's name, e.g. <work>\pulldown\clip.m2v. The source keeps its 24000/1001 rate.
            Assert.Equal({"""" & Path.Combine(src, "clip.m2v") & """ -srcfps 23.976 -destfps 29.97 -o """ & work.Dir & "\pulldown\clip.m2v"""},
                         LogLines("DGPulldownInTShedLog.txt"))
            ' 30000/1001 is the exact rate written as 29.97 on the command line.
            Assert.Equal("30000/1001", FrameRate(Path.Combine(work.Dir, "pulldown", "clip.m2v")))
            Assert.Equal("24000/1001", FrameRate(Path.Combine(src, "clip.m2v")))

            ' A new batch is built rather than reusing the first. With InPlace set the command
            ' line has no -o and ends with -inplace, and the source file itself is rewritten to
            ' 25/1.
            batch = New ProcessDGPulldownBatch
            batch.SetDataTable = DGPulldownRows(form, src)
            batch.SetNbrOfThreads = 1
            batch.SetDGPulldownLoc = Stub("DGPulldown.exe")
            batch.SetSourceFPS = 23.976
            batch.SetDestFPS = 25
            batch.SetInPlace = True
            RunBatch(batch)

            Assert.Equal({"""" & Path.Combine(src, "clip.m2v") & """ -srcfps 23.976 -destfps 25 -bff -inplace"}, LogLines("DGPulldownInTShedLog.txt"))
            Assert.Equal("25/1", FrameRate(Path.Combine(src, "clip.m2v")))

            ' The rates keep their decimal point where the culture writes a comma.
            Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            ' Under de-DE, 29.97 would normally be formatted as "29,97". The assert shows
            ' GetCommandLine still writes a point, so the rates do not follow the thread culture.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Try
                batch.SetDestFPS = 29.97
                Assert.Contains(" -srcfps 23.976 -destfps 29.97 ", CallPrivate(batch, "GetCommandLine", DGPulldownRows(form, src).Rows(0)).ToString)
            Finally
                ' This restores the thread's culture even if the assert fails, so later tests on
                ' this thread are unaffected.
                Threading.Thread.CurrentThread.CurrentCulture = culture
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub DGPulldownTakesOnlyTheListedDestinationFrameRates()
        Using form As New frmDGPulldownInTShed
            Dim msg As String = Nothing
            ' Reflection's Invoke writes a ByRef argument back into the array it was given. The
            ' message ValidateDestFPS sets therefore comes back in args(0), not in msg.
            Dim args As Object() = {msg}
            Dim check As Func(Of String, Boolean) =
                Function(fps)
                    form.txtDestFPS.Text = fps
                    Return CBool(form.GetType.GetMethod("ValidateDestFPS", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(form, args))
                End Function

            Assert.True(check("29.97"))
            ' 26 is numeric but not in the list, so the list message comes back. "fast" is not
            ' numeric, so the other message does.
            Assert.False(check("26"))
            Assert.Equal("Destination FPS must be 23.976, 24, 25, 29.97, 30, 50, 59.94 or 60", args(0))
            Assert.False(check("fast"))
            Assert.Equal("You must enter the Destination FPS and it must be numeric", args(0))
        End Using
    End Sub

    <Fact>
    Public Sub MKVExtractWritesEachChosenTrackIntoTheOutputFolder()
        Using work As New WorkFolder, form As New frmMKVExtractInTShed
            Dim mkv As String = work.Item("movie.mkv")
            Run("ffmpeg", "-v error -f lavfi -i testsrc=size=64x48:rate=25 -f lavfi -i sine=duration=0.5 -t 0.5 -c:v mpeg2video -c:a ac3 """ & mkv & """")
            Directory.CreateDirectory(work.Item("out"))
            CallPrivate(form, "InitDataTable")
            ' LoadMKVFile returns the row it added to dt. Replacing that row's MKV object chooses
            ' track 1 as video with .mpg and track 2 as audio with .ac3 for the batch.
            Dim row As DataRow = CType(CallPrivate(form, "LoadMKVFile", mkv), DataRow)
            row("MKV") = New MKVForMKVExtract With {.ExtractVideo = True, .VideoExt = ".mpg", .VideoTrackID = "1",
                                                    .ExtractAudio1 = True, .Audio1Ext = ".ac3", .Audio1TrackID = "2"}

            Dim batch As New ProcessMKVExtractBatch
            batch.SetDataTable = CType(GetPrivate(form, "dt"), DataTable)
            batch.SetNbrOfThreads = 1
            batch.SetDest = work.Item("out")
            batch.SetMKVExtractLoc = Stub("mkvextract.exe")
            RunBatch(batch)

            ' Each output is named <name>_Track<ID><ext> in SetDest, e.g. movie_Track1.mpg and
            ' movie_Track2.ac3. Both tracks go through one tracks call.
            Dim outName As String = work.Item("out") & "\movie_Track"
            Assert.Equal({"tracks """ & mkv & """ 1:""" & outName & "1.mpg"" 2:""" & outName & "2.ac3"""}, LogLines("MKVExtractInTShedLog.txt"))
            ' Probing the outputs shows the real tracks were written: the video at the source's
            ' 25/1 and the audio as ac3.
            Assert.Equal("25/1", FrameRate(Path.Combine(work.Item("out"), "movie_Track1.mpg")))
            Assert.Equal("ac3", Run("ffprobe", "-v error -show_entries stream=codec_name -of csv=p=0 """ & Path.Combine(work.Item("out"), "movie_Track2.ac3") & """"))
        End Using
    End Sub

    <Fact>
    Public Sub EveryBatchReportsAToolThatDoesNotStartAndFinishes()
        Using work As New WorkFolder
            Dim dt As New DataTable
            dt.Columns.Add("PathAndFileName", GetType(String))
            dt.Columns.Add("FileNameOnly", GetType(String))
            dt.Columns.Add("Position", GetType(Integer))
            dt.Columns.Add("AVS", GetType(AVSForQuenc))
            dt.Columns.Add("MKV", GetType(MKVForMKVExtract))
            dt.Columns.Add("Audio", GetType(AudioForFFMpeg))
            ' One row carries the columns and objects of all five kinds of batch, so each batch
            ' can be given this table. The file clip.avs is never created.
            dt.Rows.Add(work.Item("clip.avs"), "clip.avs", 0, New AVSForQuenc, New MKVForMKVExtract, New AudioForFFMpeg)
            Dim missing As String = work.Item("no-such-tool.exe")

            ' Each batch gets a tool path that does not exist. The loop variable is Object, so
            ' SetDataTable, SetNbrOfThreads and GetErrorMsg are bound late by name on each class.
            For Each batch As Object In New Object() {New ProcessQuencBatch With {.SetQuencLoc = missing},
                                                      New ProcessHCencBatch With {.SetHCencLoc = missing, .SetDest = work.Dir},
                                                      New ProcessDGPulldownBatch With {.SetDGPulldownLoc = missing, .SetDest = work.Dir},
                                                      New ProcessMKVExtractBatch With {.SetMKVExtractLoc = missing, .SetDest = work.Dir},
                                                      New ProcessFFMpegBatch With {.SetFFMpegLoc = missing, .SetDest = work.Dir}}
                batch.SetDataTable = dt
                batch.SetNbrOfThreads = 1
                RunBatch(batch)
                ' A batch whose tool cannot start must still finish and leave a message in
                ' GetErrorMsg.
                Assert.NotNull(batch.GetErrorMsg)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The encoder's command line for one row, as ProcessQuencBatch builds it.
    ''' </summary>
    Private Function QuencCommandLine(ByVal avs As AVSForQuenc) As String
        Dim dt As New DataTable
        dt.Columns.Add("PathAndFileName", GetType(String))
        dt.Columns.Add("AVS", GetType(AVSForQuenc))
        dt.Rows.Add("a.avs", avs)
        ' The row reaches GetCommandLine as a DataRowView from DefaultView, with only the path and
        ' AVS columns present.
        Return CallPrivate(New ProcessQuencBatch, "GetCommandLine", dt.DefaultView(0)).ToString
    End Function

    <Fact>
    Public Sub QuencLeavesOutTheStreamTheMuxProfileDrops()
        ' The novideo profile drops the video bitrate but keeps the audio switches and writes
        ' -mpeg2mux for MPEG-2.
        Dim noVideo As String = QuencCommandLine(New AVSForQuenc With {.VideoCodec = "MPEG-2", .MuxProfile = "novideo", .AudioCodec = "mp2", .AudioBitrate = "224"})
        Assert.DoesNotContain(" -b ", noVideo)
        Assert.Contains(" -audiocodec mp2 -audiobitrate 224", noVideo)
        Assert.Contains(" -mpeg2mux novideo", noVideo)

        ' MPEG-1 with noaudio drops every audio switch and -dc, and the mux switch becomes
        ' -mpeg1mux. AutoMaxBitrate gives -maxbitrate 0 right after the bitrate.
        Dim noAudio As String = QuencCommandLine(New AVSForQuenc With {.VideoCodec = "MPEG-1", .MuxProfile = "noaudio", .VideoBitrate = "1150", .AutoMaxBitrate = True})
        Assert.Contains(" -b 1150 -maxbitrate 0", noAudio)
        Assert.DoesNotContain("-audiocodec", noAudio)
        Assert.DoesNotContain(" -dc ", noAudio)
        Assert.Contains(" -mpeg1mux noaudio", noAudio)

        ' Interlaced with TFF False gives -interlaced -bff, and QLB True gives -qlb followed by
        ' -nocmatrix.
        Dim interlaced As String = QuencCommandLine(New AVSForQuenc With {.VideoCodec = "MPEG-2", .MuxProfile = "dvd", .Interlaced = True, .TFF = False, .QLB = True})
        Assert.Contains(" -qlb -nocmatrix", interlaced)
        Assert.Contains(" -interlaced -bff", interlaced)
    End Sub

End Class
