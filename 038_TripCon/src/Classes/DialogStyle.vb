' Holds the settings for one dialog: owner form, title, button captions and their position, an
' image list, left and right bitmaps and a logging flag. Captions change in one of two ways.
' ButtonStyle swaps in one of three fixed translated sets, and Buttons accepts any caller array;
' whichever is assigned last wins. The Buttons getter hands out the stored array itself.
Namespace Classes
Public Class DialogStyle
		Private _Owner As Form

		Private _Title As String = String.Empty
		''' <summary>
		''' Captions are fetched through m_Translation.TT at construction, so a new style starts
		''' with one button captioned by text 10000.
		''' </summary>
		Private _Buttons() As String = {m_Translation.TT.GetText(10000)}
		Private _ButtonPos As DialogBox.eButtonPosition = DialogBox.eButtonPosition.middle
		Private _ImgList As ImageList = Nothing
		Private _LeftImage As System.Drawing.Bitmap = Nothing
		Private _RightImage As System.Drawing.Bitmap = Nothing
		Private _LogMessage As Boolean = False

		Public Property LogMessage As Boolean
			Get
				Return _LogMessage
			End Get
			Set(Value As Boolean)
				_LogMessage = Value
			End Set
		End Property

		Public Sub New(Owner As Form)
			_Owner = Owner
		End Sub

		Public Property Owner() As Form
			Get
				Return _Owner
			End Get
			Set(Value As Form)
				_Owner = Value
			End Set
		End Property

		Public Property Title() As String
			Get
				Return _Title
			End Get
			Set(Value As String)
				_Title = Value
			End Set
		End Property

		''' <summary>
		''' Write-only: only the resulting captions are kept. dbs_JaNein yields texts 10001 and
		''' 10002, dbs_JaNeinAbbruch adds 10003, and any other value falls back to 10000 alone.
		''' </summary>
		Public WriteOnly Property ButtonStyle() As DialogBox.eDialogButtonStyle
			Set(Value As DialogBox.eDialogButtonStyle)
				Select Case Value
					Case DialogBox.eDialogButtonStyle.dbs_JaNein
						_Buttons = {m_Translation.TT.GetText(10001), m_Translation.TT.GetText(10002)}

					Case DialogBox.eDialogButtonStyle.dbs_JaNeinAbbruch
						_Buttons = {m_Translation.TT.GetText(10001), m_Translation.TT.GetText(10002), m_Translation.TT.GetText(10003)}

					Case Else
						_Buttons = {m_Translation.TT.GetText(10000)}
				End Select
			End Set
		End Property

		Public Property ButtonPosition() As DialogBox.eButtonPosition
		Get
			Return _ButtonPos
		End Get
		Set(Value As DialogBox.eButtonPosition)
			_ButtonPos = Value
		End Set
	End Property

		Public Property ButtonImages() As ImageList
			Get
				Return _ImgList
			End Get
			Set(Value As ImageList)
				_ImgList = Value
			End Set
		End Property

		Public Property LeftImage() As System.Drawing.Bitmap
			Get
				Return _LeftImage
			End Get
			Set(Value As System.Drawing.Bitmap)
				_LeftImage = Value
			End Set
		End Property

		Public Property RightImage() As System.Drawing.Bitmap
			Get
				Return _RightImage
			End Get
			Set(Value As System.Drawing.Bitmap)
				_RightImage = Value
			End Set
		End Property

		Public Property Buttons() As String()
			Get
				Return _Buttons
			End Get
			Set(Value As String())
				' Nothing or an empty array is ignored and the previous captions stay, so Buttons
				' never holds an empty list.
				If Not IsNothing(Value) AndAlso Value.Length > 0 Then
					_Buttons = Value
				End If
			End Set
		End Property

	End Class

End Namespace
