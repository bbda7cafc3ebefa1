''' <summary>
''' A plain settings holder with no behaviour of its own. For each of six slots, named video, audio
''' 1 and 2, and subtitle 1 to 3, it keeps an on/off flag, an extension string and a track ID
''' string. Each value sits behind a property that reads or writes its field directly. Nothing ties
''' the three values of a slot together, so setting one never changes another.
''' </summary>
Public Class MKVForMKVExtract
    ''' <summary>
    ''' Every flag starts False, so a fresh instance selects no slot.
    ''' </summary>
    Private blnExtractVideo As Boolean = False
    Private blnExtractAudio1 As Boolean = False
    Private blnExtractAudio2 As Boolean = False
    Private blnExtractSub1 As Boolean = False
    Private blnExtractSub2 As Boolean = False
    Private blnExtractSub3 As Boolean = False
    ''' <summary>
    ''' Extensions start as empty strings rather than Nothing. The setters store whatever they are
    ''' given, with or without a dot, without any check.
    ''' </summary>
    Private sVideoExt As String = ""
    Private sAudio1Ext As String = ""
    Private sAudio2Ext As String = ""
    Private sSub1Ext As String = ""
    Private sSub2Ext As String = ""
    Private sSub3Ext As String = ""
    ''' <summary>
    ''' Track IDs are kept as strings and are not parsed in this class, so any text is accepted, and
    ''' "3" and " 3" count as different values.
    ''' </summary>
    Private sVideoTrackID As String = ""
    Private sAudio1TrackID As String = ""
    Private sAudio2TrackID As String = ""
    Private sSub1TrackID As String = ""
    Private sSub2TrackID As String = ""
    Private sSub3TrackID As String = ""

    ''' <summary>
    ''' Nothing to set up here, since every field gets its starting value from its initializer.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' This property and each of the others has no checks and raises no change notice: the getter
    ''' returns the field and the setter overwrites it.
    ''' </summary>
    Public Property ExtractVideo() As Boolean
        Get
            Return blnExtractVideo
        End Get
        Set(ByVal Value As Boolean)
            blnExtractVideo = Value
        End Set
    End Property

    Public Property ExtractAudio1() As Boolean
        Get
            Return blnExtractAudio1
        End Get
        Set(ByVal Value As Boolean)
            blnExtractAudio1 = Value
        End Set
    End Property

    Public Property ExtractAudio2() As Boolean
        Get
            Return blnExtractAudio2
        End Get
        Set(ByVal Value As Boolean)
            blnExtractAudio2 = Value
        End Set
    End Property

    Public Property ExtractSub1() As Boolean
        Get
            Return blnExtractSub1
        End Get
        Set(ByVal Value As Boolean)
            blnExtractSub1 = Value
        End Set
    End Property

    Public Property ExtractSub2() As Boolean
        Get
            Return blnExtractSub2
        End Get
        Set(ByVal Value As Boolean)
            blnExtractSub2 = Value
        End Set
    End Property

    Public Property ExtractSub3() As Boolean
        Get
            Return blnExtractSub3
        End Get
        Set(ByVal Value As Boolean)
            blnExtractSub3 = Value
        End Set
    End Property

    ''' <summary>
    ''' An extension is returned exactly as stored, with no dot added or removed.
    ''' </summary>
    Public Property VideoExt() As String
        Get
            Return sVideoExt
        End Get
        Set(ByVal Value As String)
            sVideoExt = Value
        End Set
    End Property

    Public Property Audio1Ext() As String
        Get
            Return sAudio1Ext
        End Get
        Set(ByVal Value As String)
            sAudio1Ext = Value
        End Set
    End Property

    Public Property Audio2Ext() As String
        Get
            Return sAudio2Ext
        End Get
        Set(ByVal Value As String)
            sAudio2Ext = Value
        End Set
    End Property

    Public Property Sub1Ext() As String
        Get
            Return sSub1Ext
        End Get
        Set(ByVal Value As String)
            sSub1Ext = Value
        End Set
    End Property

    Public Property Sub2Ext() As String
        Get
            Return sSub2Ext
        End Get
        Set(ByVal Value As String)
            sSub2Ext = Value
        End Set
    End Property

    Public Property Sub3Ext() As String
        Get
            Return sSub3Ext
        End Get
        Set(ByVal Value As String)
            sSub3Ext = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting an ID does not turn on ExtractVideo, and turning the flag on does not require an ID.
    ''' </summary>
    Public Property VideoTrackID() As String
        Get
            Return sVideoTrackID
        End Get
        Set(ByVal Value As String)
            sVideoTrackID = Value
        End Set
    End Property

    Public Property Audio1TrackID() As String
        Get
            Return sAudio1TrackID
        End Get
        Set(ByVal Value As String)
            sAudio1TrackID = Value
        End Set
    End Property

    Public Property Audio2TrackID() As String
        Get
            Return sAudio2TrackID
        End Get
        Set(ByVal Value As String)
            sAudio2TrackID = Value
        End Set
    End Property

    Public Property Sub1TrackID() As String
        Get
            Return sSub1TrackID
        End Get
        Set(ByVal Value As String)
            sSub1TrackID = Value
        End Set
    End Property

    Public Property Sub2TrackID() As String
        Get
            Return sSub2TrackID
        End Get
        Set(ByVal Value As String)
            sSub2TrackID = Value
        End Set
    End Property

    Public Property Sub3TrackID() As String
        Get
            Return sSub3TrackID
        End Get
        Set(ByVal Value As String)
            sSub3TrackID = Value
        End Set
    End Property
End Class
