''' <summary>
''' Holds program-wide settings as public module fields, grouped into three sets of options. Every
''' field is shared by all code and threads in the program with no locking. No field has an
''' initializer, so until it is assigned each String is Nothing and each Boolean is False. Nothing
''' in the module reads or writes the fields, so whatever fills a group must do so before any code
''' reads it.
''' </summary>
Module GlobalAttributes

#Region "AVS4You Generated Quenc File in TSHED"

    Public GblApp1VideoCodec As String
    Public GblApp1Aspect As String
    Public GblApp1CustMatrix As String
    Public GblApp1MuxProfile As String
    Public GblApp1AudioCodec As String
    Public GblApp1Priority As String
    Public GblApp1MaxBFrames As String
    Public GblApp1DCP As String
    Public GblApp1AudioBitrate As String
    Public GblApp1VideoBitrate As String
    Public GblApp1MaxBitrate As String
    Public GblApp1GOP As String
    Public GblApp1Pass As Boolean
    Public GblApp1VBR As Boolean
    Public GblApp1HQ As Boolean
    Public GblApp1Trellis As Boolean
    Public GblApp1Extreme As Boolean
    Public GblApp1Interlaced As Boolean
    Public GblApp1GopClosed As Boolean
    Public GblApp1TFF As Boolean
    Public GblApp1Scene As Boolean
    Public GblApp1AutoMaxBitrate As Boolean
    Public GblApp1QLB As Boolean
    Public GblApp1Silent As Boolean

#End Region

#Region "App 4 TRex GLOBAL VARIABLES"
    ''' <summary>
    ''' Each track here has three parallel fields sharing a name stem such as Audio1: an extract
    ''' flag, an extension and a track ID. Keep all three in step when adding or removing a track.
    ''' </summary>
    Public GblApp4ExtractVideo As Boolean
    Public GblApp4ExtractAudio1 As Boolean
    Public GblApp4ExtractAudio2 As Boolean
    Public GblApp4ExtractSub1 As Boolean
    Public GblApp4ExtractSub2 As Boolean
    Public GblApp4ExtractSub3 As Boolean

    Public GblApp4VideoExt As String
    Public GblApp4Audio1Ext As String
    Public GblApp4Audio2Ext As String
    Public GblApp4Sub1Ext As String
    Public GblApp4Sub2Ext As String
    Public GblApp4Sub3Ext As String

    Public GblApp4VideoTrackID As String
    Public GblApp4Audio1TrackID As String
    Public GblApp4Audio2TrackID As String
    Public GblApp4Sub1TrackID As String
    Public GblApp4Sub2TrackID As String
    Public GblApp4Sub3TrackID As String
#End Region

#Region "App5 APP_Defaults audio defaults"

    Public GblApp5AudioSamplingFreq As String
    Public GblApp5AudioBitrate As String
    Public GblApp5AudioChannels As String
    Public GblApp5AudioCodec As String
    Public GblApp5DualAudioMap As String
    Public GblApp5Extension As String
    Public GblApp5ExtensionInName As Boolean

#End Region

End Module
