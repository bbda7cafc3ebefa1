''' <summary>
''' Holds a set of video and audio encoding options as plain fields behind read-write properties,
''' with no logic of its own. Every property simply stores and returns its backing field without
''' validation or conversion, so numeric settings such as bitrates, GOP size and maximum B-frames
''' are kept as text and whoever reads them must parse or format them. The string fields have no
''' initializers and so start as Nothing, while the Boolean switches start as False, meaning a
''' freshly constructed instance carries no settings until each property is assigned. The empty
''' constructor adds nothing to this default state, and because no property depends on another, they
''' can be set in any order.
''' </summary>
Public Class AVSForQuenc

	Private sVideoCodec As String
	Private sAspectRatio As String
	Private sCustMatrix As String
	Private sMuxProfile As String
	Private sAudioCodec As String
	Private sPriority As String
	Private sMaxBFrames As String
	Private sDCP As String
	Private sAudioBitrate As String
	Private sVideoBitrate As String
	Private sMaxBitrate As String
	Private sGOPSize As String
	Private sDestFile As String
	Private blnPass As Boolean
	Private blnVBR As Boolean
	Private blnHQ As Boolean
	Private blnTrellis As Boolean
	Private blnExtreme As Boolean
	Private blnInterlaced As Boolean
	Private blnGopClosed As Boolean
	Private blnTFF As Boolean
	Private blnSceneDetect As Boolean
	Private blnAutoMaxBitrate As Boolean
	Private blnQLB As Boolean
	Private blnSilent As Boolean

	Public Sub New()

	End Sub

	Public Property VideoCodec() As String
		Get
			Return sVideoCodec
		End Get
		Set(ByVal Value As String)
			sVideoCodec = Value
		End Set
	End Property

	Public Property AspectRatio() As String
		Get
			Return sAspectRatio
		End Get
		Set(ByVal Value As String)
			sAspectRatio = Value
		End Set
	End Property

	Public Property CustMatrix() As String
		Get
			Return sCustMatrix
		End Get
		Set(ByVal Value As String)
			sCustMatrix = Value
		End Set
	End Property

	Public Property MuxProfile() As String
		Get
			Return sMuxProfile
		End Get
		Set(ByVal Value As String)
			sMuxProfile = Value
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

	Public Property Priority() As String
		Get
			Return sPriority
		End Get
		Set(ByVal Value As String)
			sPriority = Value
		End Set
	End Property

	Public Property MaxBFrames() As String
		Get
			Return sMaxBFrames
		End Get
		Set(ByVal Value As String)
			sMaxBFrames = Value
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

	Public Property DCP() As String
		Get
			Return sDCP
		End Get
		Set(ByVal Value As String)
			sDCP = Value
		End Set
	End Property

	Public Property VideoBitrate() As String
		Get
			Return sVideoBitrate
		End Get
		Set(ByVal Value As String)
			sVideoBitrate = Value
		End Set
	End Property

	Public Property MaxBitrate() As String
		Get
			Return sMaxBitrate
		End Get
		Set(ByVal Value As String)
			sMaxBitrate = Value
		End Set
	End Property

	Public Property GOPSize() As String
		Get
			Return sGOPSize
		End Get
		Set(ByVal Value As String)
			sGOPSize = Value
		End Set
	End Property

	Public Property DestFile() As String
		Get
			Return sDestFile
		End Get
		Set(ByVal Value As String)
			sDestFile = Value
		End Set
	End Property

	Public Property Pass() As Boolean
		Get
			Return blnPass
		End Get
		Set(ByVal Value As Boolean)
			blnPass = Value
		End Set
	End Property

	Public Property VBR() As Boolean
		Get
			Return blnVBR
		End Get
		Set(ByVal Value As Boolean)
			blnVBR = Value
		End Set
	End Property

	Public Property HQ() As Boolean
		Get
			Return blnHQ
		End Get
		Set(ByVal Value As Boolean)
			blnHQ = Value
		End Set
	End Property

	Public Property Trellis() As Boolean
		Get
			Return blnTrellis
		End Get
		Set(ByVal Value As Boolean)
			blnTrellis = Value
		End Set
	End Property

	Public Property Extreme() As Boolean
		Get
			Return blnExtreme
		End Get
		Set(ByVal Value As Boolean)
			blnExtreme = Value
		End Set
	End Property

	Public Property Interlaced() As Boolean
		Get
			Return blnInterlaced
		End Get
		Set(ByVal Value As Boolean)
			blnInterlaced = Value
		End Set
	End Property

	Public Property GopClosed() As Boolean
		Get
			Return blnGopClosed
		End Get
		Set(ByVal Value As Boolean)
			blnGopClosed = Value
		End Set
	End Property

	Public Property TFF() As Boolean
		Get
			Return blnTFF
		End Get
		Set(ByVal Value As Boolean)
			blnTFF = Value
		End Set
	End Property

	Public Property SceneDetect() As Boolean
		Get
			Return blnSceneDetect
		End Get
		Set(ByVal Value As Boolean)
			blnSceneDetect = Value
		End Set
	End Property

	Public Property AutoMaxBitrate() As Boolean
		Get
			Return blnAutoMaxBitrate
		End Get
		Set(ByVal Value As Boolean)
			blnAutoMaxBitrate = Value
		End Set
	End Property

	Public Property QLB() As Boolean
		Get
			Return blnQLB
		End Get
		Set(ByVal Value As Boolean)
			blnQLB = Value
		End Set
	End Property

	Public Property Silent() As Boolean
		Get
			Return blnSilent
		End Get
		Set(ByVal Value As Boolean)
			blnSilent = Value
		End Set
	End Property

End Class
