''' <summary>
''' Holds audio output options and filename-extension settings as plain read-write properties that
''' store and return their fields without validation or conversion, keeping values such as bitrate,
''' sampling frequency and channel count as text. Every string field starts as an empty string and
''' the Boolean as False, so reading a property that was never set yields "" rather than Nothing.
''' </summary>
Public Class AudioForFFMpeg

	Private sAudioSamplingFreq As String = ""
	Private sAudioBitrate As String = ""
	Private sAudioChannels As String = ""
	Private sAudioCodec As String = ""
	Private sDualAudioMap As String = ""
	Private sExtension As String = ""
	Private blnExtensionInName As Boolean = False

	Public Sub New()

	End Sub

	Public Property AudioSamplingFreq() As String
		Get
			Return sAudioSamplingFreq
		End Get
		Set(ByVal Value As String)
			sAudioSamplingFreq = Value
		End Set
	End Property

	Public Property AudioBitrate() As String
		Get
			Return sAudioBitrate
		End Get
		Set(ByVal Value As String)
			sAudioBitrate = Value
		End Set
	End Property

	Public Property AudioChannels() As String
		Get
			Return sAudioChannels
		End Get
		Set(ByVal Value As String)
			sAudioChannels = Value
		End Set
	End Property

	Public Property AudioCodec() As String
		Get
			Return sAudioCodec
		End Get
		Set(ByVal Value As String)
			sAudioCodec = Value
		End Set
	End Property

	Public Property DualAudioMap() As String
		Get
			Return sDualAudioMap
		End Get
		Set(ByVal Value As String)
			sDualAudioMap = Value
		End Set
	End Property

	Public Property Extension() As String
		Get
			Return sExtension
		End Get
		Set(ByVal Value As String)
			sExtension = Value
		End Set
	End Property

	Public Property ExtensionInName() As Boolean
		Get
			Return blnExtensionInName
		End Get
		Set(ByVal Value As Boolean)
			blnExtensionInName = Value
		End Set
	End Property

End Class
