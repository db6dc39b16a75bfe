' Builds and shows a modal message box with a row of captioned buttons, optional side images and
' an optional text or numeric input, and returns the 1-based index of the pressed button. The
' shared Show, ShowTextEdit and ShowNumEdit methods choose captions, construct an instance, push
' it on a shared stack and block in ShowDialog. Each constructor sizes the buttons first, then the
' label, input and images, then fixes the client size, renders the background and positions the
' buttons. A click stores the button index in the shared Result and closes the top dialog, and the
' caller then reads Result plus the shared Result_Text or Result_Num.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports OBLEVIO
Imports OBLEVIO.Common
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.Tools
Namespace Classes
''' <summary>
''' Outcomes travel through shared fields, read by the Show methods right after ShowDialog returns.
''' </summary>
Public Class DialogBox
    Inherits Form

#Region "variables"
    ''' <summary>
    ''' Caption sets for the Show overloads; the return value is the 1-based button index, so
    ''' dbs_JaNein gives 1 for Yes and 2 for No, and dbs_JaNeinAbbruch adds 3 for Cancel.
    ''' </summary>
    Public Enum eDialogButtonStyle
        dbs_OK
        dbs_JaNein
        dbs_JaNeinAbbruch
    End Enum

    ''' <summary>
    ''' Horizontal placement of the button row, applied in InsertButtons.
    ''' </summary>
    Public Enum eButtonPosition
        middle
        right
        left
    End Enum

    ''' <summary>
    ''' Buttons in caption order, filled by FillButtons and positioned later by InsertButtons.
    ''' </summary>
    Private lst As New List(Of Button)

    ''' <summary>
    ''' Index of the pressed button, shared by all instances; 0 means none pressed yet, which
    ''' FormClosing uses to refuse closing.
    ''' </summary>
    Private Shared Result As Integer = 0
    ''' <summary>
    ''' Current text of the input field, seeded with the caller's value and updated on every
    ''' TextChanged.
    ''' </summary>
    Private Shared Result_Text As String
    ''' <summary>
    ''' Current numeric input, updated through the UnitEdit ValueChanged handler.
    ''' </summary>
    Private Shared Result_Num As Double

    ''' <summary>
    ''' Each Show method pushes its new dialog here, and btn_Click pops the top entry to close it.
    ''' </summary>
    Private Shared frm As New Stack(Of DialogBox)

    ''' <summary>
    ''' Margin in pixels around content and between controls.
    ''' </summary>
    Private Rand As Integer = 10
    ''' <summary>
    ''' Minimum label width; with both margins the form starts 440 px wide.
    ''' </summary>
    Private MinTextWidth As Integer = 420
    ''' <summary>
    ''' Minimum button height and the height reserved for the button row; FillButtons receives it
    ''' ByRef and raises it to the tallest button.
    ''' </summary>
    Private btn_h As Integer = 35

    ''' <summary>
    ''' Public so ShowTextEdit can set MaxLength after construction.
    ''' </summary>
    Public Textfeld As TextBox

    ''' <summary>
    ''' Pre-rendered background sized to the client area, drawn by OnPaint.
    ''' </summary>
    Private bmp As Bitmap
#End Region

#Region "construktor"
    ''' <summary>
    ''' Plain message dialog. Width above 0 replaces the 440 px default width and Heigth above 0
    ''' replaces the computed client height; the form still widens if the button row needs more
    ''' room.
    ''' </summary>
    Public Sub New(Text As String, Title As String, Buttons() As String, ButtonPos As eButtonPosition,
                   ImgList As ImageList, LeftImage As Bitmap, RightImage As Bitmap,
                   Width As Integer, Heigth As Integer)
        Me.Icon = m_Tools.MainForm.Icon
        Init(Title)
        Dim min_width As Integer = Rand + MinTextWidth + Rand
        Dim min_height As Integer = Rand
        ' min_height is passed as the MinWidth argument, so afterwards it holds the button row
        ' width: 10 plus each button width plus 10. Two 140 px buttons give 10 + 150 + 150 = 310.
        FillButtons(min_height, btn_h, Buttons, ImgList)
        If (Heigth > 0) Then
            'dont use the dynamic height, if given
            Dim min = Height
        End If
        If (Width > 0) Then
            min_width = Width
        End If
        ' Widen the form when the buttons do not fit; three 200 px buttons make a 640 px row,
        ' which exceeds 440.
        If (min_height > min_width) Then min_width = min_height
        ' Provisional height of 200; InitLabel reads Me.Width from this, and the real height is
        ' set once content is measured.
        Size = New Size(min_width, 200)

        Dim lbl As Label = InitLabel(Text)
        Controls.Add(lbl)

        ' Returns the tallest of label and images, and images widen the form here. A 55 px label
        ' with no images gives a client height of 10 + 55 + 10 + 35 + 10 = 120.
        Dim iHeight As Integer = AddSideImages(LeftImage, RightImage, lbl)

        ' Client height is the given height, else margin + content + margin + button row + margin. This must run before
        ' DrawBackImage and InsertButtons, because both depend on the final client size.
        ClientSize = New Size(Me.Width, If(Heigth > 0, Heigth, Rand + iHeight + Rand + btn_h + Rand))
        DrawBackImage()
        ' min_height, now the button row width, is what centers or right-aligns the buttons.
        InsertButtons(min_height, ButtonPos)

        Me.Activate()
    End Sub

    ''' <summary>
    ''' Text input dialog; Value seeds the text box, and the edited text reaches the caller through
    ''' Result_Text, not through this ByRef parameter.
    ''' </summary>
    Public Sub New(Text As String, Title As String, Buttons() As String, ButtonPos As eButtonPosition,
                   ByRef Value As String, ImgList As ImageList, LeftImage As Bitmap, RightImage As Bitmap)
        Me.Icon = m_Tools.MainForm.Icon
        Init(Title)
        Dim min_width As Integer = Rand + MinTextWidth + Rand
        Dim min_height As Integer = Rand
        FillButtons(min_height, btn_h, Buttons, ImgList)
        If (min_height > min_width) Then min_width = min_height
        Size = New Size(min_width, 200)

        Dim lbl As Label = InitLabel(Text)
        Controls.Add(lbl)
        Textfeld = InitTextEdit(Value)
        ' The text box is centered in the client width, 40 px (4 * Rand) below the label.
        Textfeld.Location = New Point((ClientSize.Width - Textfeld.Width) \ 2, lbl.Bottom + 4 * Rand)
        Controls.Add(Textfeld)

        ' Content height is the label or image height plus the text box and its 40 px gap.
        Dim iHeight As Integer = AddSideImages(LeftImage, RightImage, lbl) + Textfeld.Height + 4 * Rand

        ClientSize = New Size(Me.Width, Rand + iHeight + Rand + btn_h + Rand)
        DrawBackImage()
        InsertButtons(min_height, ButtonPos)

        ' Selecting the seeded text makes typing replace it. Focus is requested only when CanFocus
        ' allows it; TabIndex 0 already puts the box first in tab order.
        Textfeld.SelectAll()
        Me.Activate()
        If (Textfeld.CanFocus) Then Textfeld.Focus()
    End Sub

    ''' <summary>
    ''' Numeric input dialog; AllowSubZero False sets a minimum of 0, DecimalCount and Unit go to
    ''' the UnitEdit, and the result comes back through Result_Num.
    ''' </summary>
    Public Sub New(Text As String, Title As String, Buttons() As String, ButtonPos As eButtonPosition, ByRef Value As Double,
                   AllowSubZero As Boolean, DecimalCount As Integer, Unit As String, ImgList As ImageList,
                   LeftImage As Bitmap, RightImage As Bitmap)
        Me.Icon = m_Tools.MainForm.Icon
        Init(Title)
        Dim min_width As Integer = Rand + MinTextWidth + Rand
        Dim min_height As Integer = Rand
        FillButtons(min_height, btn_h, Buttons, ImgList)
        If (min_height > min_width) Then min_width = min_height
        Size = New Size(min_width, 200)

        Dim lbl As Label = InitLabel(Text)
        Controls.Add(lbl)
        Dim pnl As UnitEdit = InitNumEdit(Value, Unit, AllowSubZero, DecimalCount)
        ' Centered under the label with the same 40 px gap as the text dialog.
        pnl.Location = New Point((ClientSize.Width - pnl.Width) \ 2, lbl.Bottom + 4 * Rand)
        Controls.Add(pnl)

        Dim iHeight As Integer = AddSideImages(LeftImage, RightImage, lbl) + pnl.Height + 4 * Rand

        ClientSize = New Size(Me.Width, Rand + iHeight + Rand + btn_h + Rand)
        DrawBackImage()
        InsertButtons(min_height, ButtonPos)

        pnl.SelectAll()
        Me.Activate()
        If (pnl.CanFocus) Then pnl.Focus()
    End Sub
#End Region

#Region "Init"
    ''' <summary>
    ''' Creates one button per caption, adds it to the form and lst, and accumulates the row layout:
    ''' MinWidth grows by each width plus 10, and MinHeight rises to the tallest button. A null or
    ''' empty caption array yields a single button with the Str_OK text.
    ''' </summary>
    Private Sub FillButtons(ByRef MinWidth As Integer, ByRef MinHeight As Integer, Buttons() As String, ImgList As ImageList)
        If (IsNothing(Buttons) OrElse Buttons.Length = 0) Then Buttons = {TT.GetText(eLabelID.Str_OK)}
        For intI = 0 To Buttons.Length - 1
            Dim btn As New Button
            AddHandler btn.Click, AddressOf btn_Click
            Dim m As SizeF
            ' The caption is measured in the button's own font, so width follows the actual text.
            Using g As Graphics = btn.CreateGraphics()
                m = g.MeasureString(Buttons(intI), btn.Font)
            End Using
            ' The minimum size is 4 * btn_h by btn_h, 140 x 35 by default. A wider caption sets
            ' the width to text + 20 and the height to text + 10, and the minimum keeps that
            ' height at 35 or more.
            btn.MinimumSize = New Size(btn_h * 4, btn_h)
            If (m.Width > btn.MinimumSize.Width) Then
                btn.Size = New Size(CInt(m.Width + 2 * Rand), CInt(m.Height) + Rand)
            End If
            ' Tag is the 1-based index that btn_Click copies to Result, leaving 0 to mean not
            ' closed yet.
            btn.Tag = CInt(intI + 1)
            btn.Text = Buttons(intI)
            ' Images are assigned by position; buttons beyond the image count stay text-only.
            If (Not IsNothing(ImgList)) Then
                If (intI < ImgList.Images.Count) Then
                    btn.ImageList = ImgList
                    btn.ImageIndex = intI
                    ' An image alone is centered; with text it goes left, and the button widens if
                    ' both do not fit. A 140 px button with a 16 px image leaves 104 px, so a 120
                    ' px caption widens it to 120 + 16 + 20 = 156.
                    If (btn.Text = String.Empty) Then
                        btn.ImageAlign = ContentAlignment.MiddleCenter
                    Else
                        btn.ImageAlign = ContentAlignment.MiddleLeft
                        Dim I_W As Integer = ImgList.Images(intI).Width
                        Dim I_S As Integer = btn.Width - I_W - 2 * Rand
                        If (m.Width > I_S) Then btn.Width = CInt(m.Width) + I_W + 2 * Rand
                    End If
                End If
            End If
            Controls.Add(btn)
            If (btn.Height > MinHeight) Then MinHeight = btn.Height
            MinWidth += btn.Width + 10
            lst.Add(btn)
            ' Tab order follows caption order, after the input field at 0.
            btn.TabIndex = intI + 1
        Next
    End Sub

    ''' <summary>
    ''' Resets the shared Result so FormClosing blocks closing until a button sets it; turning
    ''' ControlBox off removes the title-bar close button.
    ''' </summary>
    Private Sub Init(Title As String)
        Result = 0
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.Text = Title
        Me.ControlBox = False
    End Sub

    ''' <summary>
    ''' Builds the centered message label, spanning the form width minus 20, with a height from its
    ''' wrapped line count and at least three lines. With a 15 px font, two lines give 3 * 15 + 10 =
    ''' 55 px.
    ''' </summary>
    Private Function InitLabel(Text As String) As Label
        Dim lbl As New Label
        ' Pressing on the label drags the form, because the label takes its own mouse events and
        ' covers much of the form.
        AddHandler lbl.MouseDown, AddressOf HandleMouseDown
        lbl.BackColor = Color.Transparent
        lbl.Location = New Point(10, 10)
        lbl.AutoSize = False
        lbl.Width = Me.Width - 20
        lbl.TextAlign = ContentAlignment.MiddleCenter
        lbl.Text = Text
        Dim Lines() As String = GetLines(lbl)
        Dim L As Integer = 1
        If (Not IsNothing(Lines)) Then L = Lines.Length
        L = Math.Max(L, 3)
        lbl.Height = L * lbl.Font.Height + 10
        Return lbl
    End Function

    ''' <summary>
    ''' Places lst left to right, 10 px apart, on a row 10 px above the client bottom. MinWidth is
    ''' the row width from FillButtons. With form width 440 and MinWidth 310, right starts at 130,
    ''' left at 10, and middle at (440 - 300) \ 2 = 70.
    ''' </summary>
    Private Sub InsertButtons(MinWidth As Integer, ButtonPos As eButtonPosition)
        Dim start As Integer
        Select Case ButtonPos
            Case eButtonPosition.right : start = Me.Width - MinWidth
            Case eButtonPosition.left : start = 10
            Case Else : start = (Me.Width - (MinWidth - 10)) \ 2
        End Select

        For intI = 0 To lst.Count - 1
            lst(intI).Location = New Point(start, (ClientSize.Height - lst(intI).Height - 10))
            start += lst(intI).Width + 10
        Next
    End Sub

    ''' <summary>
    ''' Adds optional picture boxes beside the label, each as tall as the tallest of label and
    ''' images with its image centered, and widens the form by image width + 10 per image. A left
    ''' image shifts the label right by image width + 10. The right image is placed after the
    ''' label's new position, so the left one must be handled first. Returns the common height.
    ''' </summary>
    Private Function AddSideImages(LeftImage As Bitmap,
                                   RightImage As Bitmap, lbl As Label) As Integer
        Dim H As Integer = lbl.Height
        If (Not IsNothing(LeftImage)) Then H = Math.Max(H, LeftImage.Height)
        If (Not IsNothing(RightImage)) Then H = Math.Max(H, RightImage.Height)

        If (Not IsNothing(LeftImage)) Then
            Width += LeftImage.Width + Rand
            lbl.Location = New Point(Rand + LeftImage.Width + Rand, Rand)
            Dim pict As New PictureBox
            AddHandler pict.MouseDown, AddressOf HandleMouseDown
            pict.Location = New Point(Rand, Rand)
            pict.Size = New Size(LeftImage.Width, H)
            pict.BackColor = Color.Transparent
            pict.SizeMode = PictureBoxSizeMode.CenterImage
            pict.Image = LeftImage
            Controls.Add(pict)
        End If
        If (Not IsNothing(RightImage)) Then
            Width += RightImage.Width + Rand
            Dim pict As New PictureBox
            AddHandler pict.MouseDown, AddressOf HandleMouseDown
            pict.Location = New Point(lbl.Left + lbl.Width + Rand, Rand)
            pict.Size = New Size(RightImage.Width, H)
            pict.BackColor = Color.Transparent
            pict.SizeMode = PictureBoxSizeMode.CenterImage
            pict.Image = RightImage
            Controls.Add(pict)
        End If

        Return H
    End Function

    ''' <summary>
    ''' Text box 50 px narrower than the form, with centered text and first in tab order. The
    ''' handler is attached before Text is set, so a non-empty seed already passes through
    ''' TextEdit_Change.
    ''' </summary>
    Private Function InitTextEdit(Value As String) As TextBox
        Dim T As New TextBox
        AddHandler T.TextChanged, AddressOf TextEdit_Change
        T.Text = Value
        T.Width = Me.Width - 50
        T.TextAlign = HorizontalAlignment.Center
        T.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        T.TabIndex = 0
        Return T
    End Function

    ''' <summary>
    ''' ValueChanged is hooked before Value is assigned, so any change event raised during setup
    ''' already updates Result_Num. MinValue is set only when negatives are disallowed.
    ''' </summary>
    Private Function InitNumEdit(Value As Double, UnitText As String, AllowSubZero As Boolean, DecimalCount As Integer) As UnitEdit
        Dim U As New UnitEdit
        AddHandler U.ValueChanged, AddressOf NumEdit_Change
        U.Width = 100
        U.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        U.TabIndex = 0
        If (Not AllowSubZero) Then U.MinValue = 0
        U.DecimalCount = DecimalCount
        U.UnitText = UnitText
        U.Value = Value
        Return U
    End Function

    ''' <summary>
    ''' Counts how the label text wraps at the label width. It loads the text into a temporary
    ''' multiline text box of the same width, reads the text between the two messages, drops
    ''' carriage returns and splits at line feeds. A null label gives an empty array, which
    ''' InitLabel raises to its three-line minimum.
    ''' </summary>
    Private Function GetLines(lbl As Label) As String()
        If (IsNothing(lbl)) Then Return {}
        Dim T As New TextBox With {.Multiline = True, .Width = lbl.Width, .Text = lbl.Text}
        API.SendMessageA(T.Handle, 200, 1, 0) 'start multiline
        Dim S As String = T.Text
        API.SendMessageA(T.Handle, 200, 0, 0) 'end multiline
        S = S.Replace(vbCr, "")
        T.Dispose()
        Return S.Split(vbLf.ToCharArray()(0))
    End Function

#End Region

#Region "Funktions"

    ''' <summary>
    ''' Style-based overload: a null style is replaced by New DialogStyle(Nothing), the text is
    ''' logged when LogMessage is set, and Width and Heigth pass through to the constructor. Without
    ''' an owner the dialog is made TopMost; with one it stays above that owner.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Shared Function Show(Text As String, pDialogStyle As DialogStyle,
                                Optional Width As Integer = 0, Optional Heigth As Integer = 0) As Integer
        If (IsNothing(pDialogStyle)) Then pDialogStyle = New DialogStyle(Nothing)
        With pDialogStyle
            If (.LogMessage) Then LogInfo(Text, eLogInfoType.info, 0)
            frm.Push(New DialogBox(Text, .Title, .Buttons, .ButtonPosition, .ButtonImages, .LeftImage, .RightImage, Width, Heigth))
            If (.Owner Is Nothing) Then
                frm.Peek.TopMost = True
            Else
                frm.Peek.Owner = .Owner
            End If
        End With
        frm.Peek.StartPosition = FormStartPosition.CenterParent
        ' Blocks until a button click closes the dialog; Result then holds that button's 1-based
        ' index.
        frm.Peek.ShowDialog(pDialogStyle.Owner)
        Return Result
    End Function

    ''' <summary>
    ''' Enum-based overload: captions are chosen by ButtonStyle, and any other value falls back to a
    ''' single OK caption.
    ''' </summary>
    Public Shared Function Show(Owner As Form, Text As String, Title As String,
                                Optional ButtonStyle As eDialogButtonStyle = eDialogButtonStyle.dbs_OK,
                                Optional ButtonPos As eButtonPosition = eButtonPosition.middle,
                                Optional ImgList As ImageList = Nothing, Optional LeftImage As Bitmap = Nothing,
                                Optional RightImage As Bitmap = Nothing) As Integer
        Dim Buttons() As String
        Select Case ButtonStyle
            Case eDialogButtonStyle.dbs_OK
                Buttons = {TT.GetText(eLabelID.Str_OK)}
            Case eDialogButtonStyle.dbs_JaNein
                Buttons = {TT.GetText(eLabelID.Str_Yes), TT.GetText(eLabelID.Str_no)}
            Case eDialogButtonStyle.dbs_JaNeinAbbruch
                Buttons = {TT.GetText(eLabelID.Str_Yes), TT.GetText(eLabelID.Str_no), TT.GetText(eLabelID.Str_Cancel)}
            Case Else
                Buttons = {TT.GetText(eLabelID.Str_OK)}
        End Select

        frm.Push(New DialogBox(Text, Title, Buttons, ButtonPos, ImgList, LeftImage, RightImage, 0, 0))
        If (Owner Is Nothing) Then
            frm.Peek.TopMost = True
        Else
            frm.Peek.Owner = Owner
        End If
        frm.Peek.StartPosition = FormStartPosition.CenterParent
        frm.Peek.ShowDialog(Owner)
        Return Result
    End Function

    ''' <summary>
    ''' Caller-supplied captions; the return value is the index into Buttons plus 1, and a null or
    ''' empty array becomes one OK button in FillButtons.
    ''' </summary>
    Public Shared Function Show(Owner As Form, Text As String, Title As String,
                                Buttons() As String, Optional ButtonPos As eButtonPosition = eButtonPosition.middle,
                                Optional ImgList As ImageList = Nothing, Optional LeftImage As Bitmap = Nothing,
                                Optional RightImage As Bitmap = Nothing) As Integer

        frm.Push(New DialogBox(Text, Title, Buttons, ButtonPos, ImgList, LeftImage, RightImage, 0, 0))
        If (Owner Is Nothing) Then
            frm.Peek.TopMost = True
        Else
            frm.Peek.Owner = Owner
        End If
        frm.Peek.StartPosition = FormStartPosition.CenterParent
        frm.Peek.ShowDialog(Owner)
        Return Result
    End Function

    ''' <summary>
    ''' Result_Text is seeded before construction, so Value comes back unchanged if the text is
    ''' never edited. Value receives the final text whichever button closed the dialog, so callers
    ''' use the return code to tell confirm from cancel. MaxLen is applied after the seed text is
    ''' already in the box.
    ''' </summary>
    Public Shared Function ShowTextEdit(Text As String, pDialogStyle As DialogStyle,
                                        ByRef Value As String, Optional MaxLen As Integer = 32767) As Integer
        Result_Text = Value
        If (IsNothing(pDialogStyle)) Then pDialogStyle = New DialogStyle(Nothing)
        With pDialogStyle
            If (.LogMessage) Then LogInfo(Text, eLogInfoType.info, 0)
            frm.Push(New DialogBox(Text, .Title, .Buttons, .ButtonPosition, Value, .ButtonImages, .LeftImage, .RightImage))
            If (.Owner Is Nothing) Then
                frm.Peek.TopMost = True
            Else
                frm.Peek.Owner = .Owner
            End If
        End With
        frm.Peek.Textfeld.MaxLength = MaxLen
        frm.Peek.StartPosition = FormStartPosition.CenterParent
        frm.Peek.ShowDialog(pDialogStyle.Owner)
        Value = Result_Text
        Return Result
    End Function

    ''' <summary>
    ''' Same flow with ButtonStyle captions; no MaxLength is set, so the text box keeps its default.
    ''' </summary>
    Public Shared Function ShowTextEdit(Owner As Form, Text As String, Title As String, ByRef Value As String,
                                        Optional ButtonStyle As eDialogButtonStyle = eDialogButtonStyle.dbs_OK,
                                        Optional ButtonPos As eButtonPosition = eButtonPosition.middle,
                                        Optional ImgList As ImageList = Nothing, Optional LeftImage As Bitmap = Nothing,
                                        Optional RightImage As Bitmap = Nothing) As Integer
        Result_Text = Value
        Dim Buttons() As String
        Select Case ButtonStyle
            Case eDialogButtonStyle.dbs_OK
                Buttons = {TT.GetText(eLabelID.Str_OK)}
            Case eDialogButtonStyle.dbs_JaNein
                Buttons = {TT.GetText(eLabelID.Str_Yes), TT.GetText(eLabelID.Str_no)}
            Case eDialogButtonStyle.dbs_JaNeinAbbruch
                Buttons = {TT.GetText(eLabelID.Str_Yes), TT.GetText(eLabelID.Str_no), TT.GetText(eLabelID.Str_Cancel)}
            Case Else
                Buttons = {TT.GetText(eLabelID.Str_OK)}
        End Select

        frm.Push(New DialogBox(Text, Title, Buttons, ButtonPos, Value, ImgList, LeftImage, RightImage))
        If (Owner Is Nothing) Then
            frm.Peek.TopMost = True
        Else
            frm.Peek.Owner = Owner
        End If
        frm.Peek.StartPosition = FormStartPosition.CenterParent
        frm.Peek.ShowDialog(Owner)
        Value = Result_Text
        Return Result
    End Function

    Public Shared Function ShowTextEdit(Owner As Form, Text As String, Title As String, ByRef Value As String,
                                        Buttons() As String, Optional ButtonPos As eButtonPosition = eButtonPosition.middle,
                                        Optional ImgList As ImageList = Nothing, Optional LeftImage As Bitmap = Nothing,
                                        Optional RightImage As Bitmap = Nothing) As Integer
        Result_Text = Value
        frm.Push(New DialogBox(Text, Title, Buttons, ButtonPos, Value, ImgList, LeftImage, RightImage))
        If (Owner Is Nothing) Then
            frm.Peek.TopMost = True
        Else
            frm.Peek.Owner = Owner
        End If
        frm.Peek.StartPosition = FormStartPosition.CenterParent
        frm.Peek.ShowDialog(Owner)
        Value = Result_Text
        Return Result
    End Function

    ''' <summary>
    ''' Value is taken from Result_Num, whatever NumEdit_Change last stored, regardless of the
    ''' button pressed.
    ''' </summary>
    Public Shared Function ShowNumEdit(Text As String, pDialogStyle As DialogStyle,
                                       ByRef Value As Double, Optional AllowSubZero As Boolean = True,
                                       Optional DecimalCount As Integer = 2, Optional Unit As String = "") As Integer
        If (IsNothing(pDialogStyle)) Then pDialogStyle = New DialogStyle(Nothing)
        With pDialogStyle
            If (.LogMessage) Then LogInfo(Text, eLogInfoType.info, 0)
            frm.Push(New DialogBox(Text, .Title, .Buttons, .ButtonPosition, Value, AllowSubZero, DecimalCount, Unit, .ButtonImages, .LeftImage, .RightImage))
            If (.Owner Is Nothing) Then
                frm.Peek.TopMost = True
            Else
                frm.Peek.Owner = .Owner
            End If
        End With
        frm.Peek.StartPosition = FormStartPosition.CenterParent
        frm.Peek.ShowDialog(pDialogStyle.Owner)
        Value = Result_Num
        Return Result
    End Function

    Public Shared Function ShowNumEdit(Owner As Form, Text As String, Title As String, ByRef Value As Double,
                                       AllowSubZero As Boolean, DecimalCount As Integer, Optional Unit As String = "",
                                       Optional ButtonStyle As eDialogButtonStyle = eDialogButtonStyle.dbs_OK,
                                       Optional ButtonPos As eButtonPosition = eButtonPosition.middle,
                                       Optional ImgList As ImageList = Nothing, Optional LeftImage As Bitmap = Nothing,
                                       Optional RightImage As Bitmap = Nothing) As Integer
        Dim Buttons() As String
        Select Case ButtonStyle
            Case eDialogButtonStyle.dbs_OK
                Buttons = {TT.GetText(eLabelID.Str_OK)}
            Case eDialogButtonStyle.dbs_JaNein
                Buttons = {TT.GetText(eLabelID.Str_Yes), TT.GetText(eLabelID.Str_no)}
            Case eDialogButtonStyle.dbs_JaNeinAbbruch
                Buttons = {TT.GetText(eLabelID.Str_Yes), TT.GetText(eLabelID.Str_no), TT.GetText(eLabelID.Str_Cancel)}
            Case Else
                Buttons = {TT.GetText(eLabelID.Str_OK)}
        End Select

        frm.Push(New DialogBox(Text, Title, Buttons, ButtonPos, Value, AllowSubZero, DecimalCount,
                               Unit, ImgList, LeftImage, RightImage))
        If (Owner Is Nothing) Then
            frm.Peek.TopMost = True
        Else
            frm.Peek.Owner = Owner
        End If
        frm.Peek.StartPosition = FormStartPosition.CenterParent
        frm.Peek.ShowDialog(Owner)
        Value = Result_Num
        Return Result
    End Function

    Public Shared Function ShowNumEdit(Owner As Form, Text As String, Title As String, ByRef Value As Double,
                                       AllowSubZero As Boolean, DecimalCount As Integer, Buttons() As String,
                                       Optional Unit As String = "", Optional ButtonPos As eButtonPosition = eButtonPosition.middle,
                                       Optional ImgList As ImageList = Nothing, Optional LeftImage As Bitmap = Nothing,
                                       Optional RightImage As Bitmap = Nothing) As Integer

        frm.Push(New DialogBox(Text, Title, Buttons, ButtonPos, Value, AllowSubZero, DecimalCount,
                               Unit, ImgList, LeftImage, RightImage))
        If (Owner Is Nothing) Then
            frm.Peek.TopMost = True
        Else
            frm.Peek.Owner = Owner
        End If

        frm.Peek.StartPosition = FormStartPosition.CenterParent
        frm.Peek.ShowDialog(Owner)
        Value = Result_Num
        Return Result
    End Function
#End Region

#Region "Events"

    ''' <summary>
    ''' Keeps Result_Text current on every edit, because btn_Click disposes the text box before the
    ''' Show method reads the value.
    ''' </summary>
    Private Sub TextEdit_Change(sender As Object, e As EventArgs)
        Result_Text = CType(sender, TextBox).Text
    End Sub

    ''' <summary>
    ''' Keeps Result_Num current for the same reason: the UnitEdit is disposed with the dialog
    ''' before ShowNumEdit reads it.
    ''' </summary>
    Private Sub NumEdit_Change(sender As Object, e As EventArgs)
        Result_Num = CType(sender, UnitEdit).Value
    End Sub

    ''' <summary>
    ''' Stores the button index in Result before closing, so FormClosing lets the close through. It
    ''' then pops the top dialog from the stack, closes and disposes it, and ShowDialog returns in
    ''' the waiting Show method.
    ''' </summary>
    Private Sub btn_Click(sender As Object, e As EventArgs)
        If (Not IsNothing(sender)) Then
            Dim btn As Button = CType(sender, Button)
            If (Not IsNothing(btn.Tag)) Then
                Result = CInt(btn.Tag)
                If (Not IsNothing(frm)) Then
                    Dim f As DialogBox = frm.Pop()
                    f.Close()
                    f.Dispose()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Paints only the cached bitmap; each constructor builds it through DrawBackImage before the
    ''' dialog is shown.
    ''' </summary>
    <DebuggerStepThrough()>
    Protected Overloads Overrides Sub OnPaint(e As PaintEventArgs)
        DrawBackGround(e.Graphics, ClientRectangle)
    End Sub

    <DebuggerStepThrough()>
    Private Sub DrawBackImage()
        Dim r As Rectangle = ClientRectangle
        If (Not IsNothing(bmp)) Then bmp.Dispose()
        bmp = New Bitmap(r.Width, r.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        Dim b As New LinearGradientBrush(r, ProfessionalColors.ImageMarginGradientBegin,
                                         ProfessionalColors.ImageMarginGradientEnd, LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(b, r)
        r = New Rectangle(0, 0, Me.Width - 7, Me.Height - 7)
        g.DrawRectangle(Pens.Red, r)
        b.Dispose()
        g.Dispose()
    End Sub

    <DebuggerStepThrough()>
    Private Sub DrawBackGround(g As Graphics, rect As Rectangle)
        g.DrawImage(bmp, 0, 0)
    End Sub

    ''' <summary>
    ''' Refuses every close while Result is 0, so Alt+F4 cannot end the dialog before a button is
    ''' pressed.
    ''' </summary>
    Private Sub DialogBox_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If (DialogBox.Result = 0) Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' A press anywhere on the form body starts a window drag.
    ''' </summary>
    Protected Overloads Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        MoveForm()
    End Sub

    ''' <summary>
    ''' Attached to the label and picture boxes, so presses on them also drag the form.
    ''' </summary>
    Private Sub HandleMouseDown(sender As Object, e As MouseEventArgs)
        MoveForm()
    End Sub

    ''' <summary>
    ''' Releases the mouse capture and sends the window a non-client left-button press on the
    ''' caption, so Windows runs its standard title-bar drag. SendMessage returns only when the drag
    ''' ends, and the cursor is reset after that.
    ''' </summary>
    Private Sub MoveForm()
        Cursor = Cursors.Hand
        Try
            ReleaseCapture()
            SendMessage(Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Declare Function ReleaseCapture Lib "user32" () As Integer

    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer
    Const HTCAPTION As Integer = 2
    Const WM_NCLBUTTONDOWN As Integer = &HA1
#End Region

End Class
End Namespace
