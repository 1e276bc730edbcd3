' Stand-in for the media player control, which cannot be had here. It plays nothing: it keeps
' the file name that URL is given and shows it in its area, so that a person sees which file
' would play.
Public Class MediaPlayer
	Inherits Label

	Private _url As String

	Public Sub New()
		BorderStyle = BorderStyle.FixedSingle
	End Sub

	Public Property URL() As String
		Get
			Return _url
		End Get
		Set(ByVal value As String)
			_url = value
			Text = value
		End Set
	End Property
End Class
