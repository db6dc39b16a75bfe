''' <summary>
''' A focusable label that works as a keyboard-driven number entry field, holding a nullable Double
''' kept within MinValue..MaxValue and snapped to multiples of SmallChange. Typed keys build a
''' pending text in _TempValue while KeyInput is on, which also swaps ForeColor to FokusColor. The
''' TempValue setter checks that text and shows a live preview, and AcceptNewValue commits it
''' through the Value setter on Enter or when focus leaves. Arrow, Page, Home and End keys change
''' Value directly instead. In Latitude and Longitude modes the digits are read as degrees, minutes
''' and thousandths of a minute and stored as total minutes, with Unit "S" or "W" negating the
''' displayed number.
''' </summary>
<System.ComponentModel.DefaultEvent("ValueChanged")> _
Public Class InputLabel
    Inherits Label

    ''' <summary>
    ''' Optional formatters that replace the built-in text for each mode; when set, SetText shows
    ''' their result instead of the default formatting.
    ''' </summary>
    Public CustomFormatDefault As FormatValueDelegate
    Public CustomFormatLatitude As FormatValueDelegate
    Public CustomFormatLongitude As FormatValueDelegate

    ''' <summary>
    ''' Carries the pending typed text after every accepted keystroke, so a listener can follow the
    ''' input before it is committed.
    ''' </summary>
    Public Class TempValueChangedEventArgs
        Inherits EventArgs
        Public NewValue As String
        Public Sub New(value As String)
            NewValue = value
        End Sub
    End Class

    Public Event Increased(ByVal Sender As Object, ByVal e As EventArgs)
    Public Event Decreased(ByVal Sender As Object, ByVal e As EventArgs)
    Public Event ValueChanged(ByVal Sender As Object, ByVal e As EventArgs)
    Public Event UnitChanged(ByVal Sender As Object, ByVal e As EventArgs)
    Public Event TempValueChanged(ByVal sender As Object, ByVal e As TempValueChangedEventArgs)
    ''' <summary>
    ''' Tone (Hz) and length (ms) of the beep played when CheckTempValue clamps a typed degree or
    ''' minute field.
    ''' </summary>
    Private PiepFreq As Integer = 1000
    Private PiepDuration As Integer = 150

    ''' <summary>
    ''' The Latitude and Longitude numbers are the digit counts of a full entry (DDMMmmm and
    ''' DDDMMmmm); AcceptNewValue casts them to an Integer to slice the typed text.
    ''' </summary>
    Public Enum TTempValueArt
        [Default] = 0
        Latitude = 7
        Longitude = 8
        ' A plain number (litres, hours), as TripCon's refuelling form sets it.
        tva_Litre = [Default]
    End Enum

    Public Sub New()
        MyBase.New()

        ' A Label is not selectable by default; turning on Selectable and TabStop lets it take
        ' focus and receive key events.
        SetStyle(ControlStyles.Selectable, True)
        Me.TabStop = True
        Font = New System.Drawing.Font("Arial", 12)
        Cursor = Windows.Forms.Cursors.Hand

        InitializeComponent()
    End Sub

    Private _SmallChange As Decimal = Decimal.One
    Private _LargeChange As Decimal = 10D
    Private _ExtraLargeChange As Decimal = 50D
    ''' <summary>
    ''' The value range; the Value setter clamps into it, and Home/End jump to its ends.
    ''' </summary>
    Private _MinValue As Double = 0.0
    Private _MaxValue As Double = 100.0
    ''' <summary>
    ''' Nothing means "no value" and is shown as _NoValue.
    ''' </summary>
    Private _Value As Nullable(Of Double)
    Private _Focused As Boolean = False
    Private _Increased As Boolean = False
    Private _Decreased As Boolean = False
    Private _Unit As String
    Private _DecimalCount As Byte
    Private _CanEdit As Boolean = True
    Private _NoValue As String = "---"
    ''' <summary>
    ''' Digits typed since editing began; it is cleared whenever Value is assigned, so any step key
    ''' throws away half-typed input.
    ''' </summary>
    Private _TempValue As String
    ''' <summary>
    ''' Edit-mode flag behind the KeyInput property; while True the text shows the pending input
    ''' rather than the committed Value.
    ''' </summary>
    Private _KeyInput As Boolean = False
    ''' <summary>
    ''' ForeColor saved on entering edit mode, restored when KeyInput turns off.
    ''' </summary>
    Private _TempForeColor As Drawing.Color
    ''' <summary>
    ''' Upper limit on how many decimal separators OnKeyPress lets into the typed text.
    ''' </summary>
    Public _KommaCount As Integer = 1
    Private _FokusColor As Drawing.Color = Drawing.Color.Red
    Private _TempValueArt As TTempValueArt = TTempValueArt.Default
    Private _InputPos As Integer = 1


    Protected Overrides Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Mit diesen Tasten wird OnKeyDown ausgelöst
        ' Ansonsten gehen diese Tasten nach oben zur Elternform
        Select Case keyData
            Case Keys.Left, Keys.Up, Keys.Right, Keys.Down
                Return True
            Case Else
                Return MyBase.IsInputKey(keyData)
        End Select
    End Function

    ''' <summary>
    ''' Focusing an editable control turns on edit mode, and with it the focus colour; a read-only
    ''' one passes focus to the next control at once.
    ''' </summary>
    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        ' Funktion wegelassen, um unschönes Füllen im Color Dialon OBLEVIO zu verhindern
        If Me.CanEdit Then
            MyBase.OnGotFocus(e)
            _Focused = True
            KeyInput = True
        Else
            SelectNextControl()
        End If
    End Sub

    ''' <summary>
    ''' Focuses the control when it can be focused and edited, and otherwise moves on to the next
    ''' tab stop, so a click never leaves focus on a read-only field.
    ''' </summary>
    Public Sub SetFocus()
        If Me.CanFocus And Me.CanEdit Then
            Me.Focus()
        Else
            SelectNextControl()
        End If
    End Sub

    ''' <summary>
    ''' The built-in FormatValue text is computed first and then replaced by CustomFormatDefault
    ''' when one is set.
    ''' </summary>
    Private Function FormatDefault(value As Double) As String
        Dim str As String = FormatValue(value)
        If Not CustomFormatDefault Is Nothing Then str = CustomFormatDefault(value)
        Return str
    End Function

    ''' <summary>
    ''' Value holds total minutes; a case-insensitive "S" unit flips the sign before formatting.
    ''' Unlike FormatDefault, no unit text is added here.
    ''' </summary>
    Private Function FormatLatitude(value As Double) As String
        If String.Compare("S", _Unit, True) = 0 Then value = -value
        Dim str As String = value.ToString()
        If Not CustomFormatLatitude Is Nothing Then str = CustomFormatLatitude(value)
        Return str
    End Function

    Private Function FormatLongitude(value As Double) As String
        ' Same as FormatLatitude, with a case-insensitive "W" unit giving a negative sign.
        If String.Compare("W", _Unit, True) = 0 Then value = -value
        Dim str As String = value.ToString()
        If Not CustomFormatLongitude Is Nothing Then str = CustomFormatLongitude(value)
        Return str
    End Function

    ''' <summary>
    ''' Leaving the control commits any pending typed text; _Focused is cleared first, so CanEdit no
    ''' longer tries to move focus away.
    ''' </summary>
    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        _Focused = False
        AcceptNewValue()
        MyBase.OnLeave(e)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Both flags are reset on every key so that only a step key raises Increased or Decreased
        ' after the base handler has run.
        _Increased = False
        _Decreased = False
        Select Case e.KeyCode
            Case Keys.PageUp
                _Increased = True
                _Decreased = False
                If e.Shift Then
                    ' Shift+PageUp steps by ExtraLargeChange and plain PageUp by LargeChange. If
                    ' Value is Nothing, nullable arithmetic keeps it Nothing, so step keys leave
                    ' an empty field empty.
                    Value += _ExtraLargeChange
                Else
                    Value += _LargeChange
                End If
            Case Keys.PageDown
                _Increased = False
                _Decreased = True
                If e.Shift Then
                    Value -= _ExtraLargeChange
                Else
                    Value -= _LargeChange
                End If
            Case Keys.Up
                _Increased = True
                _Decreased = False
                Value += _SmallChange
            Case Keys.Down
                _Increased = False
                _Decreased = True
                Value -= _SmallChange
            Case Keys.Right
                _Increased = True
                _Decreased = False
                Value += _SmallChange
            Case Keys.Left
                _Increased = False
                _Decreased = True
                Value -= _SmallChange
            Case Keys.End
                _Increased = True
                _Decreased = False
                ' End and Home jump straight to the range limits; they count as an increase or a
                ' decrease for the events raised below.
                Value = _MaxValue
            Case Keys.Home
                _Increased = False
                _Decreased = True
                Value = _MinValue
            Case Keys.Enter
                ' Enter commits the typed text and then sends a Tab keystroke so focus moves on,
                ' like a dialog field.
                AcceptNewValue()
                SendKeys.Send("{TAB}")
            Case Keys.Escape
                ' Escape leaves edit mode before emptying the pending text, so the AcceptNewValue
                ' run by OnLeave after the Tab finds KeyInput off and commits nothing; the
                ' committed Value stays as it was.
                KeyInput = False
                _TempValue = ""
                RaiseEvent ValueChanged(Me, New EventArgs)
                SendKeys.Send("{TAB}")
        End Select

        MyBase.OnKeyDown(e)

        ' Select Case True runs only the first matching branch; a step key also turns edit mode
        ' back on, so the colour shows the field is active.
        Select Case True
            Case _Increased
                KeyInput = True
                RaiseEvent Increased(Me, New EventArgs)
            Case _Decreased
                KeyInput = True
                RaiseEvent Decreased(Me, New EventArgs)
        End Select

    End Sub

    ''' <summary>
    ''' Commits the pending text only in edit mode. Empty text just raises ValueChanged, "-" clears
    ''' Value, lat/long digits become minutes, and other text is parsed as a number. Assigning Value
    ''' raises ValueChanged itself, apart from the case of clearing an already empty value.
    ''' </summary>
    Private Sub AcceptNewValue()
        If KeyInput Then
            KeyInput = False
            If TempValue <> String.Empty Then
                Dim dblTmp As Double = 0
                If TempValue = "-" Then
                    Value = Nothing
                    RaiseEvent ValueChanged(Me, New EventArgs)
                Else
                    If TempValueArt = TTempValueArt.Latitude Or TempValueArt = TTempValueArt.Longitude Then
                        If TempValue <> String.Empty Then

                            ' i_max is 7 for latitude and 8 for longitude; the degree field is
                            ' i_max-5 digits long, followed by 2 minute digits and 3 thousandth
                            ' digits.
                            Dim i_max As Integer = CType(TempValueArt, Integer)
                            TempValue.PadRight(i_max, "0"c)

                            Dim str1 = Mid(TempValue, 1, i_max - 5)
                            If str1 <> String.Empty Then
                                str1 = str1.PadRight(i_max - 5, "0"c)
                            Else : str1 = "000" : End If

                            Dim str2 = Mid(TempValue, (i_max - 5) + 1, 2)
                            If str2 <> String.Empty Then
                                str2 = str2.PadRight(2, "0"c)
                            Else : str2 = "00" : End If

                            Dim str3 = Mid(TempValue, (i_max - 3) + 1, 3)
                            If str3 <> String.Empty Then
                                str3 = str3.PadRight(3, "0"c)
                            Else : str3 = "000" : End If

                            Dim i1 As Integer = 0
                            Dim i2 As Integer = 0
                            Dim i3 As Integer = 0
                            Integer.TryParse(str1, i1)
                            Integer.TryParse(str2, i2)
                            Integer.TryParse(str3, i3)

                            ' Result is in minutes. For example, latitude "4830500" gives 48*60 +
                            ' 30 + 500/1000 = 2910.5, and a short entry "48" pads to 48*60 + 0 + 0
                            ' = 2880.
                            dblTmp = (i1 * 60 + i2) + i3 / 1000
                        End If
                        Value = dblTmp
                    Else
                        If (Not Double.IsNaN(getTempvalueAsDouble)) Then
                            Value = getTempvalueAsDouble
                        Else
                            RaiseEvent ValueChanged(Me, New EventArgs)
                        End If
                    End If
                End If
            Else
                RaiseEvent ValueChanged(Me, New EventArgs)
            End If
        End If
    End Sub

    Public ReadOnly Property GetTempValue As String
        Get
            Return _TempValue
        End Get
    End Property

    ''' <summary>
    ''' Nimmt eine beliebige Farbe an, zB. Black, Blue, Brown, ... 
    ''' </summary>
    Public Property FokusColor As Drawing.Color
        Get
            Return _FokusColor
        End Get
        Set(value As Drawing.Color)
            ' When the control is being edited the new colour is applied at once; otherwise it
            ' shows the next time edit mode starts.
            If value <> FokusColor Then
                _FokusColor = value
                If KeyInput Then ForeColor = FokusColor
            End If
        End Set
    End Property

    ''' <summary>
    ''' Switching edit mode also swaps colours: turning it on stores the current ForeColor and shows
    ''' FokusColor, and turning it off puts the stored colour back. Setting the same state again
    ''' does nothing, so the stored colour is not overwritten.
    ''' </summary>
    Private Property KeyInput As Boolean
        Get
            Return _KeyInput
        End Get
        Set(value As Boolean)
            If value <> KeyInput Then
                If value Then
                    If KeyInput = False Then _TempForeColor = ForeColor
                    _KeyInput = True
                    ForeColor = FokusColor
                Else
                    _KeyInput = False
                    ForeColor = _TempForeColor
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Swaps the culture's decimal separator for "." and parses with the invariant culture, so
    ''' "12,5" on a comma culture reads as 12.5. NaN comes back only for empty or Nothing text,
    ''' because TryParse sets its output to 0 when the text does not parse.
    ''' </summary>
    Private Function getTempvalueAsDouble() As Double
        Dim tmpD As Double = Double.NaN
        If Not String.IsNullOrEmpty(TempValue) Then
            Double.TryParse(TempValue.Replace(DecSep, "."c), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, tmpD)
        End If
        Return tmpD
    End Function

    ''' <summary>
    ''' Ignored unless in edit mode. Each assignment passes the text through CheckTempValue,
    ''' previews it in the label (NoValue for "-"), and raises TempValueChanged with the stored
    ''' text.
    ''' </summary>
    Private Property TempValue As String
        Get
            Return _TempValue
        End Get
        Set(value As String)
            If KeyInput Then
                If value = "-" Then
                    SetText(Nothing)
                    _TempValue = "-"
                Else
                    _TempValue = CheckTempValue(value)

                    Select Case TempValueArt
                        Case TTempValueArt.Latitude
                            ' The preview converts the partial digits to minutes and then formats
                            ' them as the committed value would be, e.g. "48" previews as 2880.
                            SetText(DblTempValue(TempValue, 7))
                        Case TTempValueArt.Longitude
                            SetText(DblTempValue(TempValue, 8))
                        Case Else
                            Dim dblTmp As Double = getTempvalueAsDouble
                            SetText(dblTmp)
                    End Select
                End If
                RaiseEvent TempValueChanged(Me, New TempValueChangedEventArgs(_TempValue))
            End If
        End Set
    End Property

    Public Property TempValueArt As TTempValueArt
        Get
            Return _TempValueArt
        End Get
        Set(value As TTempValueArt)
            ' Changing the mode redraws the current Value in the new format; the stored number
            ' itself is unchanged.
            If TempValueArt <> value Then
                _TempValueArt = value
                SetText(Me.Value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Übergabe eines Text und Anzahl Stellen, umwandlung in Double
    ''' </summary>
    ''' <param name="TempValue">65005350</param>
    ''' <param name="l">Stellen: gesamt, Anzahl 7/8</param>
    ''' <returns>Double</returns>
    Private Function DblTempValue(TempValue As String, l As Integer) As Double
        ' Splits the digit string into (l-5) degree digits, 2 minute digits and 3 thousandth
        ' digits, right-pads short fields with zeros, and returns degrees*60 + minutes +
        ' thousandths/1000. Longitude "01230250" with l = 8 gives 12*60 + 30 + 0.25 = 750.25.
        ' Empty text gives 0.
        Dim dblTmp As Double = 0
        If TempValue <> String.Empty Then
            TempValue.PadRight(l, "0"c)

            Dim str1 = Mid(TempValue, 1, l - 5)
            If str1 <> String.Empty Then
                str1 = str1.PadRight(l - 5, "0"c)
            Else : str1 = "000" : End If

            Dim str2 = Mid(TempValue, (l - 5) + 1, 2)
            If str2 <> String.Empty Then
                str2 = str2.PadRight(2, "0"c)
            Else : str2 = "00" : End If

            Dim str3 = Mid(TempValue, (l - 3) + 1, 3)
            If str3 <> String.Empty Then
                str3 = str3.PadRight(3, "0"c)
            Else : str3 = "000" : End If

            Dim i1 As Integer = 0
            Dim i2 As Integer = 0
            Dim i3 As Integer = 0
            Integer.TryParse(str1, i1)
            Integer.TryParse(str2, i2)
            Integer.TryParse(str3, i3)

            dblTmp = (i1 * 60 + i2) + i3 / 1000
        End If
        Return dblTmp
    End Function

    ''' <summary>
    ''' The single place where the label's text is written; it goes through MyBase.Text because this
    ''' class shadows Text with a setter that feeds the typed input.
    ''' </summary>
    Private Sub SetText(ByVal value As Nullable(Of Double))
        If value IsNot Nothing Then
            Select Case TempValueArt
                Case TTempValueArt.Latitude
                    MyBase.Text = FormatLatitude(value.Value)
                Case TTempValueArt.Longitude
                    MyBase.Text = FormatLongitude(value.Value)
                Case Else
                    MyBase.Text = FormatDefault(value.Value)
            End Select
        Else
            MyBase.Text = NoValue
        End If

    End Sub

    ''' <summary>
    ''' For lat/long, clamps the typed digits field by field: degrees to 90 (180 for longitude),
    ''' minutes to 59, and at the maximum degree the minutes and thousandths to 0, beeping for each
    ''' correction. It then cuts the rebuilt string back to the typed length, so "95" becomes "90"
    ''' and "4875" becomes "4859". Other modes return the text unchanged.
    ''' </summary>
    Private Function CheckTempValue(ByVal TmpValue As String) As String

        Select Case TempValueArt
            Case TTempValueArt.Latitude
                Dim TempString As String = String.Empty
                If TmpValue <> String.Empty Then

                    Dim i1 = Mid(TmpValue, 1, 2)
                    Dim i2 = Mid(TmpValue, 3, 2)
                    Dim i3 = Mid(TmpValue, 5, 3)

                    If i1 <> String.Empty Then
                        i1 = i1.PadRight(2, "0"c)
                    Else : i1 = "00" : End If

                    If i2 <> String.Empty Then
                        i2 = i2.PadRight(2, "0"c)
                    Else : i2 = "00" : End If

                    If i3 <> String.Empty Then
                        i3 = i3.PadRight(3, "0"c)
                    Else : i3 = "000" : End If

                    Dim a1 As Integer = 0
                    Dim a2 As Integer = 0
                    Dim a3 As Integer = 0
                    Integer.TryParse(i1, a1)
                    Integer.TryParse(i2, a2)
                    Integer.TryParse(i3, a3)

                    If a1 > 90 Then : a1 = 90 : Piep()
                    End If
                    If a2 > 59 Then : a2 = 59 : Piep()
                    End If

                    If a1 = 90 Then
                        If a2 <> 0 Then : a2 = 0 : Piep()
                        End If
                        If a3 <> 0 Then : a3 = 0 : Piep()
                        End If
                    End If

                    ' Rebuilding from the clamped integers with left zero padding keeps each field
                    ' at its fixed width before the string is cut to the typed length.
                    Dim tmp As String = a1.ToString().PadLeft(2, "0"c) & a2.ToString().PadLeft(2, "0"c) & a3.ToString().PadLeft(3, "0"c)

                    For i As Integer = 1 To TmpValue.Length
                        TempString += tmp.Chars(i - 1)
                    Next i
                End If
                Return TempString
            Case TTempValueArt.Longitude
                Dim TempString As String = String.Empty
                If TmpValue <> String.Empty Then

                    Dim i1 = Mid(TmpValue, 1, 3)
                    Dim i2 = Mid(TmpValue, 4, 2)
                    Dim i3 = Mid(TmpValue, 6, 3)

                    If i1 <> String.Empty Then
                        i1 = i1.PadRight(3, "0"c)
                    Else : i1 = "000" : End If

                    If i2 <> String.Empty Then
                        i2 = i2.PadRight(2, "0"c)
                    Else : i2 = "00" : End If

                    If i3 <> String.Empty Then
                        i3 = i3.PadRight(3, "0"c)
                    Else : i3 = "000" : End If

                    Dim a1 As Integer = 0
                    Dim a2 As Integer = 0
                    Dim a3 As Integer = 0
                    Integer.TryParse(i1, a1)
                    Integer.TryParse(i2, a2)
                    Integer.TryParse(i3, a3)

                    If a1 > 180 Then : a1 = 180 : Piep()
                    End If
                    If a2 > 59 Then : a2 = 59 : Piep()
                    End If

                    If a1 = 180 Then
                        If a2 <> 0 Then : a2 = 0 : Piep()
                        End If
                        If a3 <> 0 Then : a3 = 0 : Piep()
                        End If
                    End If

                    Dim tmp As String = a1.ToString().PadLeft(3, "0"c) & a2.ToString().PadLeft(2, "0"c) & a3.ToString().PadLeft(3, "0"c)

                    For i As Integer = 1 To TmpValue.Length
                        TempString += tmp.Chars(i - 1)
                    Next i
                End If
                Return TempString
            Case Else
                ' Non-geographic input is not checked here; range limits are applied when the
                ' Value setter commits it.
                Return TmpValue
        End Select
    End Function

    Private Sub Piep()
        ' Console.Beep plays synchronously, so the UI thread waits the full PiepDuration for each
        ' clamp.
        Console.Beep(PiepFreq, PiepDuration)
    End Sub
    ''' <summary>
    ''' Prüfung ob Tastendruck gültig für Latitude und Longitude
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As Windows.Forms.KeyPressEventArgs)

        ' Asc codes: 48-57 are digits, 46/44 are '.' and ',', 45 is '-', 8 is Backspace.
        Select Case Asc(e.KeyChar)
            Case 48 To 57
                KeyInput = True
                Select Case TempValueArt
                    Case TTempValueArt.Latitude
                        If Not IsNothing(TempValue) Then
                            If TempValue.Length < 7 Then
                                Dim tmpDec As Integer = InStr(TempValue, CStr(DecSep))
                                ' If the text already holds _DecimalCount digits after a
                                ' separator, the last digit is replaced instead of adding one
                                ' more; e.g. with 1 decimal, "2.5" plus '7' becomes "2.7".
                                If tmpDec > 0 And TempValue.Length - tmpDec >= _DecimalCount Then
                                    TempValue = DelRight(TempValue, 1)
                                End If
                                TempValue += e.KeyChar
                            Else
                                ' A full 7-digit latitude keeps taking keys by overwriting its
                                ' last digit; longitude does the same at 8 digits below. A
                                ' default-mode entry simply ignores digits once it reaches 7
                                ' characters.
                                TempValue = Mid(TempValue, 1, 6) & CStr(e.KeyChar)
                            End If
                        Else
                            TempValue += e.KeyChar
                        End If
                    Case TTempValueArt.Longitude
                        If Not IsNothing(TempValue) Then
                            If TempValue.Length < 8 Then
                                Dim tmpDec As Integer = InStr(TempValue, CStr(DecSep))
                                If tmpDec > 0 And TempValue.Length - tmpDec >= _DecimalCount Then
                                    TempValue = DelRight(TempValue, 1)
                                End If
                                TempValue += e.KeyChar
                            Else
                                TempValue = Mid(TempValue, 1, 7) & CStr(e.KeyChar)
                            End If
                        Else
                            TempValue += e.KeyChar
                        End If
                    Case Else
                        If Not IsNothing(TempValue) Then
                            If TempValue.Length < 7 Then
                                Dim tmpDec As Integer = InStr(TempValue, CStr(DecSep))
                                If tmpDec > 0 And TempValue.Length - tmpDec >= _DecimalCount Then
                                    TempValue = DelRight(TempValue, 1)
                                End If
                                TempValue += e.KeyChar
                            End If
                        Else
                            TempValue += e.KeyChar
                        End If
                End Select

            Case 46, 44
                Dim tmpSep As String = DecSep
                ' Typing a separator first seeds the text with the whole part of MinValue, e.g.
                ' MinValue 3.7 gives "3" before the separator is added.
                If String.IsNullOrEmpty(TempValue) Then TempValue = Math.Floor(MinValue).ToString
                ' A separator is added only when the text holds fewer than _KommaCount of them, is
                ' under 7 characters, and decimals or several separators are allowed. Either '.'
                ' or ',' always inserts the culture's separator.
                If TempValue.Length > 0 And GetStrCount(DecSep, TempValue) < _KommaCount And TempValue.Length < 7 And (_DecimalCount > 0 Or _KommaCount > 1) Then
                    KeyInput = True
                    TempValue += tmpSep
                End If

            Case 45 'Minus
                ' Minus is not a sign; it marks the entry as "no value", and committing it sets
                ' Value to Nothing.
                TempValue = "-"
            Case 8 ' Back
                KeyInput = True
                ' Backspace removes one character; removing the last one leaves Nothing rather
                ' than an empty string, because DelRight returns Nothing in that case.
                TempValue = DelRight(TempValue, 1)
        End Select
        MyBase.OnKeyPress(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        SetFocus()
    End Sub

    Friend ReadOnly Property DecSep As Char
        Get
            ' The first character of the current culture's currency decimal separator, used both
            ' when building typed text and when parsing it.
            Return Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator.Chars(0)
        End Get
    End Property

    Private Function GetStrCount(ByVal SearchFor As String, ByVal SearchIn As String) As Integer
        ' Splitting on the separator yields one more piece than there are matches, so the upper
        ' bound is the count, e.g. "1,2,3" on "," gives 2.
        Dim arr As String() = Split(SearchIn, SearchFor)
        Dim c As Integer = 0
        If Not IsNothing(arr) Then
            c = arr.GetUpperBound(0)
            arr = New String() {}
        End If
        Return c
    End Function

    ''' <summary>
    ''' Removes i characters from the right, e.g. ("4830", 1) gives "483". Returns Nothing when s is
    ''' empty or not longer than i.
    ''' </summary>
    Private Function DelRight(ByVal s As String, ByVal i As Integer) As String
        If s <> String.Empty Then
            If i < s.Length Then Return LSet(s, Len(s) - i)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns how many decimals a step value has. With RoundCount &gt; 0, a run of that many 9s in
    ''' its text is first rounded away twice; e.g. with '.' as separator, 0.1999 with RoundCount 3
    ''' rounds to 0.200 and gives a count of 1.
    ''' </summary>
    Friend Function GetDecCount(ByRef dStep As Decimal, Optional ByVal RoundCount As Integer = 0) As Byte

        If RoundCount > 0 Then
            Dim s1 As String = ""
            Dim s2 As String = ""
            Dim pos As Integer
            For i As Integer = 1 To RoundCount
                s1 += "9"
                s2 += "0"
            Next
            pos = InStr(dStep.ToString, s1)
            If pos > 0 Then dStep = Math.Round(dStep, Mid(dStep.ToString, pos).Length)
            pos = InStr(dStep.ToString, s1)
            If pos > 0 Then dStep = Math.Round(dStep, Mid(dStep.ToString, pos).Length)
        End If
        ' Counts the characters after the first decimal separator in the step's string form. dStep
        ' is ByRef, so the rounding above changes the caller's variable.
        Return Mid(Convert.ToDouble(dStep).ToString, InStr(dStep.ToString, CStr(DecSep)) + 1).Length

    End Function

    Public Delegate Function FormatValueDelegate(value As Double) As String

    Public Property MinValue() As Double
        Get
            Return _MinValue
        End Get
        Set(ByVal value As Double)
            ' Lowering the range clamps the stored value directly, without redrawing the text or
            ' raising ValueChanged. A Nothing value stays Nothing, because a nullable comparison
            ' with Nothing is not True.
            _MinValue = value
            If _Value < _MinValue Then _Value = _MinValue
        End Set

    End Property

    Public Property MaxValue() As Double
        Get
            Return _MaxValue
        End Get
        Set(ByVal value As Double)
            _MaxValue = value
            If _Value > _MaxValue Then _Value = _MaxValue
        End Set
    End Property

    Public Property Value() As Nullable(Of Double)
        Get
            Return _Value
        End Get
        Set(ByVal value As Nullable(Of Double))
            ' Assigning Value always drops the pending typed text, so the next keystroke starts a
            ' fresh entry.
            _TempValue = ""
            If value.HasValue Then
                Dim newValue As Double = value.Value

                ' Snaps to the nearest multiple of SmallChange, e.g. 3.3 with step 0.5 gives
                ' round(6.6)*0.5 = 3.5. Math.Round rounds exact halves to even, so 1.25 gives
                ' round(2.5)*0.5 = 1.0. Lat/long minute values are snapped the same way.
                If newValue Mod SmallChange <> 0 Then
                    newValue = Math.Round(newValue / SmallChange) * SmallChange
                End If

                ' Out-of-range values are clamped instead of rejected, and ValueChanged is raised
                ' in every branch, even when the value ends up the same.
                If newValue >= _MinValue And newValue <= _MaxValue Then
                    _Value = newValue
                    SetText(_Value)
                    RaiseEvent ValueChanged(Me, New EventArgs)
                ElseIf newValue < _MinValue Then
                    _Value = _MinValue
                    SetText(_Value)
                    RaiseEvent ValueChanged(Me, New EventArgs)
                ElseIf newValue > _MaxValue Then
                    _Value = _MaxValue
                    SetText(_Value)
                    RaiseEvent ValueChanged(Me, New EventArgs)
                End If
            Else
                ' Clearing raises ValueChanged only when there was a value before; clearing an
                ' empty value only redraws.
                If _Value.HasValue Then
                    _Value = value
                    SetText(_Value)
                    RaiseEvent ValueChanged(Me, New EventArgs)
                Else
                    _Value = value
                    SetText(_Value)
                End If
            End If
        End Set
    End Property

    Public Property SmallChange() As Decimal
        Get
            Return _SmallChange
        End Get

        Set(ByVal Value As Decimal)
            ' Zero and negative steps are ignored; this also keeps the Value setter from dividing
            ' by zero.
            If Value > 0 Then
                _SmallChange = Value
            End If
        End Set

    End Property

    Public Property LargeChange() As Decimal
        Get
            Return _LargeChange
        End Get

        Set(ByVal Value As Decimal)
            If Value > 0 Then
                _LargeChange = Value
            End If
        End Set

    End Property

    Public Property ExtraLargeChange() As Decimal
        Get
            Return _ExtraLargeChange
        End Get

        Set(ByVal Value As Decimal)
            If Value > 0 Then
                _ExtraLargeChange = Value
            End If
        End Set

    End Property

    Public Property Unit() As String
        Get
            Return _Unit
        End Get
        Set(ByVal value As String)
            ' The comparison is case-sensitive, so "s" to "S" counts as a change. The redraw
            ' matters for lat/long, where "S" and "W" flip the displayed sign.
            If String.Compare(Unit, value, False) <> 0 Then
                _Unit = value
                SetText(Me.Value)
                RaiseEvent UnitChanged(Me, New EventArgs)
            End If
        End Set

    End Property

    ''' <summary>
    ''' Hidden from the designer. Reading gives the formatted committed value plus unit; writing
    ''' goes to TempValue, so it only has an effect while in edit mode.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property Text() As String
        Get
            If Value.HasValue Then
                Return FormatValue(Value.Value)
            Else
                Return NoValue
            End If
        End Get
        Set(ByVal value As String)
            TempValue = value
        End Set
    End Property

    ''' <summary>
    ''' In edit mode this formats the parsed pending text (or the given value when nothing is
    ''' typed), showing NoValue for "-" or NaN. Otherwise lat/long go to their own formatters and
    ''' other values use GetFormatString. The unit is added after a space unless it is empty or
    ''' Nothing, or the text is NoValue.
    ''' </summary>
    Private Function FormatValue(ByVal value As Double) As String
        Dim dbl As Double = value
        Dim s As String = ""
        If KeyInput Then
            If TempValue = "-" Then
                s = NoValue
            End If
            If TempValue <> String.Empty And s <> NoValue Then
                If Double.IsNaN(getTempvalueAsDouble) Then
                    s = NoValue
                Else
                    dbl = getTempvalueAsDouble
                End If
            Else
                If Double.IsNaN(value) Then
                    s = NoValue
                Else
                    dbl = value
                End If
            End If

            If s <> NoValue Then
                s += Format(dbl, GetFormatString)
            End If
        Else
            If TempValueArt = TTempValueArt.Latitude Then
                s = FormatLatitude(value)
            ElseIf TempValueArt = TTempValueArt.Longitude Then
                s = FormatLongitude(value)
            Else
                s += Format(dbl, GetFormatString)
            End If
        End If

        If _Unit = "" Or s = NoValue Then Return s
        Return s + " " + _Unit

    End Function

    ''' <summary>
    ''' Builds a grouped pattern with a fixed number of decimals, e.g. DecimalCount 2 gives
    ''' "#,0.00", so 1234.5 is shown as "1,234.50" in a culture that uses ',' for grouping.
    ''' </summary>
    Private Function GetFormatString() As String
        Dim FormatString = "#,0"
        If _DecimalCount > 0 Then
            FormatString += "."
            For i As Integer = 1 To _DecimalCount
                FormatString += "0"
            Next
        End If
        Return FormatString

    End Function

    Public Property DecimalCount() As Byte
        Get
            Return _DecimalCount
        End Get
        Set(ByVal value As Byte)
            ' Changing the decimal count does not redraw; the new format shows at the next
            ' SetText.
            _DecimalCount = value
        End Set
    End Property

    Public Property CanEdit() As Boolean
        Get
            Return _CanEdit
        End Get
        Set(ByVal value As Boolean)
            ' Making the control read-only also removes it from selection and gives it the normal
            ' cursor, and if it currently has focus, focus moves to the next control.
            _CanEdit = value
            If Not CanEdit Then
                SetStyle(ControlStyles.Selectable, False)
                Cursor = Windows.Forms.Cursors.Default
                If _Focused Then SelectNextControl()
            Else
                SetStyle(ControlStyles.Selectable, True)
                Cursor = Windows.Forms.Cursors.Hand
            End If
        End Set
    End Property

    Public Property NoValue() As String
        Get
            Return _NoValue
        End Get
        Set(ByVal value As String)
            ' Changing the placeholder does not redraw an empty field at once; it shows at the
            ' next SetText.
            If NoValue <> value Then
                _NoValue = value
            End If
        End Set
    End Property

    Private Sub SelectNextControl()
        ' Moves forward through tab stops, including nested controls, and wraps around at the end;
        ' this needs the control to have a Parent.
        Parent.SelectNextControl(Me, True, True, True, True)
    End Sub

End Class
