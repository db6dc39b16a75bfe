' Label that joins the tab order as a focusable control and takes focus itself whenever its text
' changes, if it can.
Imports System.Windows.Forms
Namespace Classes
Public Class FocusLabel
    Inherits Label

    Public Sub New()
        MyBase.New()
        MyBase.SetStyle(ControlStyles.Selectable, True)
        MyBase.TabStop = True
    End Sub

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        If (Me.CanFocus) Then Focus()
    End Sub

End Class
End Namespace
