Imports TShed.TShedXML

Module GlobalMembers

    ''' <summary>
    ''' Sets the busy cursor on both the current cursor and the form. Cursor.Current alone resets
    ''' when messages are next processed, while the form's Cursor stays set until NormalCursor is
    ''' called.
    ''' </summary>
    Public Sub WaitCursor(ByVal winForm As Windows.Forms.Form)

        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        winForm.Cursor = Cursors.WaitCursor
        ' DoEvents lets the cursor change paint before long work starts. It also runs any queued
        ' clicks or keys, so handlers can re-enter while the caller is busy.
        Application.DoEvents()
        ' for UI responsiveness, 
        ' but use in moderation

    End Sub

    ''' <summary>
    ''' Pairs with WaitCursor and must be called with the same form, or that form keeps the busy
    ''' cursor.
    ''' </summary>
    Public Sub NormalCursor(ByVal winForm As Windows.Forms.Form)

        Windows.Forms.Cursor.Current = Cursors.Arrow
        winForm.Cursor = Cursors.Arrow
        Application.DoEvents()
        ' for UI responsiveness

    End Sub

    ''' <summary>
    ''' FileName must end in a four character extension such as ".avs". The last four characters are
    ''' replaced, so "movie.avs" with MPEG-2 and "separate" gives "movie.m2v". A name shorter than
    ''' four characters makes Left throw. Any codec or profile not listed returns Nothing.
    ''' </summary>
    Public Function GetCorrectOutputFileExtension(ByVal VideoCodec As String, ByVal AudioCodec As String, ByVal MuxProfile As String, ByVal FileName As String) As String

        If VideoCodec = "MPEG-1" Then
            Select Case MuxProfile
                Case "separate", "noaudio"
                    Return Left(FileName, FileName.Length - 4) & ".m1v"
                Case "novideo"
                    ' AudioCodec is used directly as the extension, so "mp2" gives "movie.mp2".
                    Return Left(FileName, FileName.Length - 4) & "." & AudioCodec
                Case "system", "vcd"
                    Return Left(FileName, FileName.Length - 4) & ".mpg"
            End Select
        ElseIf VideoCodec = "MPEG-2" Then
            Select Case MuxProfile
                Case "separate", "noaudio"
                    Return Left(FileName, FileName.Length - 4) & ".m2v"
                Case "novideo"
                    Return Left(FileName, FileName.Length - 4) & "." & AudioCodec
                Case "svcd", "dvd"
                    Return Left(FileName, FileName.Length - 4) & ".mpg"
            End Select
        End If

    End Function

    Public Function GetDialogFilter(ByVal ext As String) As String

        ' Matching ignores case. A Nothing ext throws and an unknown ext returns Nothing.
        Select Case ext.ToLower
            Case "avs"
                Return "Avisynth files (*.avs)|*.avs"
            Case "ts0"
                Return "QuencInTShed project (*.ts0)|*.ts0"
            Case "m2v"
                Return "m2v files (*.m2v)|*.m2v"
            Case "m1v"
                Return "m1v files (*.m1v)|*.m1v"
            Case "ac3"
                Return "ac3 files (*.ac3)|*.ac3"
            Case "mp2"
                Return "mp2 files (*.mp2)|*.mp2"
            Case "mp3"
                Return "mp3 files (*.mp3)|*.mp3"
            Case "mpg"
                Return "mpg files (*.mpg)|*.mpg"
            Case "aac"
                Return "aac files (*.aac)|*.aac"
            Case "multi1"
                ' Each description|pattern pair is a separate choice in the dialog's file type
                ' list.
                Return "txt files (*.txt)|*.txt|xcm files (*.xcm)|*.xcm"
            Case "ts1"
                Return "HCencInTShed project (*.ts1)|*.ts1"
            Case "ini"
                Return "ini files (*.ini)|*.ini"
            Case "ts3"
                Return "MKVExtractInTShed project (*.ts3)|*.ts3"
            Case "mkv"
                Return "mkv files (*.mkv)|*.mkv"
            Case "ts2"
                Return "FFMpegInTShed project (*.ts2)|*.ts2"
            Case "multi2"
                ' One choice whose patterns are separated by semicolons, so all these types show
                ' together.
                Return "FFMpegInTShed Media Files|*.avi;*.mpg;*.mp4;*.ogm;*.mkv;*.ogg;*.mp3;*.mpa;*.ac3;*.wav"
        End Select

    End Function

    'Transforms a VB Dotnet Integer of value 1 or 0 into a boolean
    Public Function ConvertIntegerToBool(ByVal value As Integer) As Boolean
        ' Only exactly 1 gives True. Other values such as -1 or 2 give False.
        If value = 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    'Transforms a Boolean into a VB Dotnet Integer of value 1 or 0
    Public Function ConvertBoolToInteger(ByVal value As Boolean) As Integer
        If value = True Then
            Return 1
        Else
            Return 0
        End If
    End Function

    'Returns the last save location for FrmQuencInTShed, which is in the ApplicationSettings.XML files.
    'If nothing is found then c:\ is returned.
    Public Function GetLastSaveLoc() As String
        ' A missing key and a stored empty string both end up as "c:\".
        Dim FoundLoc As String = GetXMLTShedConfig("LastSaveLoc", "")
        'get from xml and check if blank
        'if blank return c:\
        If FoundLoc = "" Then
            FoundLoc = "c:\"
        End If
        Return FoundLoc
    End Function

    '---------------------------------------------------------------------------- TShed ApplicationSetting XML Functions START -----------------------------------------------------------------------------------

    'You send FormName and DefaultValue. If AppSettings file has no value for the FormName it returns the string DefaultValue.
    'If found will return the correct value.
    Public Function GetXMLFormText(ByVal FormName As String, ByVal DefaultValue As String) As String
        ' Every wrapper here makes its own TShedXML instance, so no settings object is kept
        ' between calls.
        Dim objXML As New TShedXML
        Dim ThisValue As String = objXML.GetXMLFormTextValue(FormName, DefaultValue)
        objXML = Nothing
        Return ThisValue
    End Function

    'You send ConfigName and DefaultValue. If AppSettings file has no value for the ConfigName it returns the string DefaultValue.
    'If found will return the correct value.
    Public Function GetXMLTShedConfig(ByVal ConfigName As String, ByVal DefaultValue As String) As String
        Dim objXML As New TShedXML
        Dim ThisValue As String = objXML.GetXMLTShedConfigValue(ConfigName, DefaultValue)
        objXML = Nothing
        Return ThisValue
    End Function

    'You send ConfigName and the String value to be used to save the config into the AppSettings.XML file.
    Public Sub SetXMLTShedConfig(ByVal ConfigName As String, ByVal NewValue As String)
        Dim objXML As New TShedXML
        objXML.SetXMLTShedConfigValue(ConfigName, NewValue)
        objXML = Nothing
    End Sub


    'TShed ApplicationSettings XML Functions FOR FRMQUENCINTSHED

    'You send ConfigName and DefaultValue. If AppSettings file has no value for the ConfigName it returns the string DefaultValue.
    'If found will return the correct value.
    Public Function GetXMLFrmQuencInTShedConfig(ByVal ConfigName As String, ByVal DefaultValue As String) As String
        Dim objXML As New TShedXML
        Dim ThisValue As String = objXML.GetXMLFrmQuencInTShedConfigValue(ConfigName, DefaultValue)
        objXML = Nothing
        Return ThisValue
    End Function

    Public Sub SetXMLFrmQuencInTShedConfig(ByVal ConfigName As String, ByVal NewValue As String)
        Dim objXML As New TShedXML
        objXML.SetXMLFrmQuencInTShedConfigValue(ConfigName, NewValue)
        objXML = Nothing
    End Sub

    'TShed ApplicationSettings XML Functions FOR FRMQUENCINTSHED ARGUMENTS

    Public Sub SetQuencArgsInXML(ByVal Row As DataRow)
        ' The row's "AVS" column must hold an AVSForQuenc, or the conversion fails here.
        Dim thisAvs As AVSForQuenc = Row.Item("AVS")

        ' The overload called is picked from each property's type. The key names must stay equal
        ' to those read in GetGlobalQuencArgsFromXML, including "Aspect", "Scene" and "GOP", which
        ' differ from the property names.
        SetXMLFrmQuencInTShedArgs("VideoCodec", thisAvs.VideoCodec)
        SetXMLFrmQuencInTShedArgs("VideoBitrate", thisAvs.VideoBitrate)
        SetXMLFrmQuencInTShedArgs("MaxBitrate", thisAvs.MaxBitrate)
        SetXMLFrmQuencInTShedArgs("Aspect", thisAvs.AspectRatio)
        SetXMLFrmQuencInTShedArgs("CustMatrix", thisAvs.CustMatrix)
        SetXMLFrmQuencInTShedArgs("MuxProfile", thisAvs.MuxProfile)
        SetXMLFrmQuencInTShedArgs("AudioCodec", thisAvs.AudioCodec)
        SetXMLFrmQuencInTShedArgs("VBR", thisAvs.VBR)
        SetXMLFrmQuencInTShedArgs("HQ", thisAvs.HQ)
        SetXMLFrmQuencInTShedArgs("Trellis", thisAvs.Trellis)
        SetXMLFrmQuencInTShedArgs("Extreme", thisAvs.Extreme)
        SetXMLFrmQuencInTShedArgs("Interlaced", thisAvs.Interlaced)
        SetXMLFrmQuencInTShedArgs("GopClosed", thisAvs.GopClosed)
        SetXMLFrmQuencInTShedArgs("TFF", thisAvs.TFF)
        SetXMLFrmQuencInTShedArgs("Scene", thisAvs.SceneDetect)
        SetXMLFrmQuencInTShedArgs("AutoMaxBitrate", thisAvs.AutoMaxBitrate)
        SetXMLFrmQuencInTShedArgs("QLB", thisAvs.QLB)
        SetXMLFrmQuencInTShedArgs("Silent", thisAvs.Silent)
        SetXMLFrmQuencInTShedArgs("Pass", thisAvs.Pass)
        SetXMLFrmQuencInTShedArgs("GOP", thisAvs.GOPSize)
        SetXMLFrmQuencInTShedArgs("MaxBFrames", thisAvs.MaxBFrames)
        SetXMLFrmQuencInTShedArgs("DCP", thisAvs.DCP)
        SetXMLFrmQuencInTShedArgs("Priority", thisAvs.Priority)
        SetXMLFrmQuencInTShedArgs("AudioBitrate", thisAvs.AudioBitrate)
        thisAvs = Nothing

    End Sub

    Public Sub SetXMLFrmQuencInTShedArgs(ByVal ConfigName As String, ByVal NewValue As String)
        Dim objXML As New TShedXML
        objXML.SetXMLFrmQuencInTShedArgsValue(ConfigName, NewValue)
        objXML = Nothing
    End Sub

    Public Sub SetXMLFrmQuencInTShedArgs(ByVal ConfigName As String, ByVal NewValue As Integer)
        Dim objXML As New TShedXML
        objXML.SetXMLFrmQuencInTShedArgsValue(ConfigName, NewValue)
        objXML = Nothing
    End Sub

    Public Sub SetXMLFrmQuencInTShedArgs(ByVal ConfigName As String, ByVal NewValue As Boolean)
        Dim objXML As New TShedXML
        objXML.SetXMLFrmQuencInTShedArgsValue(ConfigName, NewValue)
        objXML = Nothing
    End Sub

    Public Sub GetGlobalQuencArgsFromXML()
        ' The defaults "MPEG-2" and "separate" are values that GetCorrectOutputFileExtension
        ' handles, so with no saved settings output names end in ".m2v".
        GblApp1VideoCodec = GetXMLFrmQuencInTShedArgs("VideoCodec", "MPEG-2")
        GblApp1VideoBitrate = GetXMLFrmQuencInTShedArgs("VideoBitrate", "")
        GblApp1MaxBitrate = GetXMLFrmQuencInTShedArgs("MaxBitrate", "")
        GblApp1Aspect = GetXMLFrmQuencInTShedArgs("Aspect", "")
        GblApp1CustMatrix = GetXMLFrmQuencInTShedArgs("CustMatrix", "")
        GblApp1MuxProfile = GetXMLFrmQuencInTShedArgs("MuxProfile", "separate")
        GblApp1AudioCodec = GetXMLFrmQuencInTShedArgs("AudioCodec", "")
        ' A Boolean default selects the Boolean overload, so these globals get Boolean values and
        ' not strings.
        GblApp1VBR = GetXMLFrmQuencInTShedArgs("VBR", True)
        GblApp1HQ = GetXMLFrmQuencInTShedArgs("HQ", True)
        GblApp1Trellis = GetXMLFrmQuencInTShedArgs("Trellis", False)
        GblApp1Extreme = GetXMLFrmQuencInTShedArgs("Extreme", False)
        GblApp1Interlaced = GetXMLFrmQuencInTShedArgs("Interlaced", False)
        GblApp1GopClosed = GetXMLFrmQuencInTShedArgs("GopClosed", False)
        GblApp1TFF = GetXMLFrmQuencInTShedArgs("TFF", False)
        GblApp1Scene = GetXMLFrmQuencInTShedArgs("Scene", False)
        GblApp1AutoMaxBitrate = GetXMLFrmQuencInTShedArgs("AutoMaxBitrate", False)
        GblApp1QLB = GetXMLFrmQuencInTShedArgs("QLB", False)
        GblApp1Silent = GetXMLFrmQuencInTShedArgs("Silent", False)
        GblApp1Pass = GetXMLFrmQuencInTShedArgs("Pass", True)
        GblApp1GOP = GetXMLFrmQuencInTShedArgs("GOP", "")
        GblApp1MaxBFrames = GetXMLFrmQuencInTShedArgs("MaxBFrames", "")
        GblApp1DCP = GetXMLFrmQuencInTShedArgs("DCP", "")
        GblApp1Priority = GetXMLFrmQuencInTShedArgs("Priority", "")
        GblApp1AudioBitrate = GetXMLFrmQuencInTShedArgs("AudioBitrate", "")
    End Sub

    'Overloaded Function. You send ConfigName and DefaultValue. If AppSettings file has no value for the ConfigName it returns the string DefaultValue.
    'If found will return the correct value.
    Public Function GetXMLFrmQuencInTShedArgs(ByVal ConfigName As String, ByVal DefaultValue As String) As String
        Dim objXML As New TShedXML
        Dim ThisValue As String = objXML.GetXMLFrmQuencInTShedArgsValue(ConfigName, DefaultValue)
        objXML = Nothing
        Return ThisValue
    End Function

    'Overloaded Function. You send ConfigName and DefaultValue. If AppSettings file has no value for the ConfigName it returns DefaultValue as a string.
    'If found will return the correct value.
    Public Function GetXMLFrmQuencInTShedArgs(ByVal ConfigName As String, ByVal DefaultValue As Integer) As String
        Dim objXML As New TShedXML
        Dim ThisValue As Integer = objXML.GetXMLFrmQuencInTShedArgsValue(ConfigName, DefaultValue)
        objXML = Nothing
        Return ThisValue
    End Function

    'Overloaded Function. You send ConfigName and DefaultValue. If AppSettings file has no value for the ConfigName it returns the boolean DefaultValue.
    'If found will return the correct value.
    Public Function GetXMLFrmQuencInTShedArgs(ByVal ConfigName As String, ByVal DefaultValue As Boolean) As Boolean
        Dim objXML As New TShedXML
        Dim ThisValue As Boolean = objXML.GetXMLFrmQuencInTShedArgsValue(ConfigName, DefaultValue)
        objXML = Nothing
        Return ThisValue
    End Function
    '---------------------------------------------------------------------------- TShed ApplicationSetting XML Functions END -----------------------------------------------------------------------------------

End Module
