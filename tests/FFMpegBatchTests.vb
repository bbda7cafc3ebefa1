''' <summary>
''' The audio batch job: rows as frmFFMpegInTShed builds them, run by ProcessFFMpegBatch with the
''' ffmpeg stand-in.
''' </summary>
Public Class FFMpegBatchTests

    ''' <summary>
    ''' Makes a 0.5 s .wav and a 2 s .mkv whose streams are video, a 0.5 s tone and a 2 s tone. It
    ''' queues both through the form's own InitDataTable and AddNewDataRow, then runs one worker
    ''' into out.
    ''' </summary>
    <Fact>
    Public Sub FFMpegWritesEachFilesAudioIntoTheOutputFolder()
        Using work As New WorkFolder, form As New frmFFMpegInTShed
            Dim wav As String = work.Item("voice.wav")
            Dim mkv As String = work.Item("movie.mkv")
            Run("ffmpeg", "-v error -f lavfi -i sine=duration=0.5 """ & wav & """")
            Run("ffmpeg", "-v error -f lavfi -i testsrc=size=64x48:rate=25 -f lavfi -i sine=duration=0.5 -f lavfi -i sine=duration=2 -t 2 " &
                "-map 0 -map 1 -map 2 -c:v mpeg2video -c:a mp2 """ & mkv & """")
            Directory.CreateDirectory(work.Item("out"))
            CallPrivate(form, "InitDataTable")
            Dim media As String() = {wav, mkv}
            For position As Integer = 0 To media.Length - 1
                Dim row As DataRow = CType(CallPrivate(form, "AddNewDataRow", media(position), Path.GetFileName(media(position)), position), DataRow)
                ' Both rows get the same settings, the map included; the expected command lines
                ' carry -map 0:2 only for the .mkv, decided by the row's Extension.
                row("Audio") = New AudioForFFMpeg With {.AudioCodec = "ac3", .AudioBitrate = "128K", .AudioSamplingFreq = "48000",
                                                        .AudioChannels = "2", .DualAudioMap = "0:2", .Extension = Path.GetExtension(media(position))}
            Next

            Dim batch As New ProcessFFMpegBatch
            batch.SetDataTable = CType(GetPrivate(form, "dt"), DataTable)
            batch.SetNbrOfThreads = 1
            batch.SetDest = work.Item("out")
            batch.SetFFMpegLoc = Stub("ffmpeg.exe")
            RunBatch(batch)

            ' Each output keeps the input's base name with .ac3 and lands in out. The log holds
            ' one command line per file, in queue order.
            Assert.Equal({"-i """ & wav & """ -acodec ac3 -ab 128K -ar 48000 -ac 2 -y """ & work.Item("out") & "\voice.ac3""",
                          "-i """ & mkv & """ -acodec ac3 -ab 128K -ar 48000 -ac 2 -map 0:2 -y """ & work.Item("out") & "\movie.ac3"""},
                         LogLines("FFMpegInTShedLog.txt"))
            Dim probe As String = "-v error -show_entries stream=codec_name,sample_rate:format=duration -of csv=p=0 """
            ' The probe prints the codec and sample rate, then the duration on its own line.
            Assert.StartsWith("ac3,48000" & vbLf & "0.5", Run("ffprobe", probe & Path.Combine(work.Item("out"), "voice.ac3") & """"))
            ' The second audio track of the .mkv is the one two seconds long.
            Assert.StartsWith("ac3,48000" & vbLf & "2.0", Run("ffprobe", probe & Path.Combine(work.Item("out"), "movie.ac3") & """"))
        End Using
    End Sub

End Class
