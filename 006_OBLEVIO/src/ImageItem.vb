' Wraps any list entry together with an optional bitmap and a transparency color, exposed through
' IImageItem so a list control can draw a picture beside the entry's text. ToString forwards to
' the wrapped value, or gives an empty string when there is none. The generic subclass keeps its
' own typed value in a separate private field and passes Nothing to the base, so its Item and
' ToString use the typed copy, while Item read through a base reference yields Nothing.
Imports System.Runtime.InteropServices

Public Class ObjImageItem
    Implements OBLEVIO.IImageItem

    Protected _Image As Bitmap
    Protected _TransparencyKey As Color

    Public Sub New(ByVal Item As Object, Optional ByVal Image As Bitmap = Nothing)
        _Item = Item
        _Image = Image
    End Sub
    Private _Item As Object
    Property Item As Object
        Get
            Return _Item
        End Get
        Set(value As Object)
            _Item = value
        End Set
    End Property
    Public Overrides Function ToString() As String
        If Not IsNothing(_Item) Then
            Return _Item.ToString
        Else
            Return String.Empty
        End If
    End Function
    Property Image As Bitmap Implements OBLEVIO.IImageItem.Image
        Get
            Return _Image
        End Get
        Set(value As Bitmap)
            _Image = value
        End Set
    End Property
    Property TransparencyKey As System.Drawing.Color Implements OBLEVIO.IImageItem.TransparencyKey
        Get
            Return _TransparencyKey
        End Get
        Set(value As System.Drawing.Color)
            _TransparencyKey = value
        End Set
    End Property
End Class
Public Class ImageItem(Of T)
    Inherits ObjImageItem
    Public Sub New(ByVal Item As T, Optional ByVal Image As Bitmap = Nothing)
        MyBase.New(Nothing, Image)
        _Item = Item
    End Sub
    Private _Item As T
    Shadows Property Item As T
        Get
            Return _Item
        End Get
        Set(value As T)
            _Item = value
        End Set
    End Property
    Public Overrides Function ToString() As String
        If Not IsNothing(_Item) Then
            Return _Item.ToString
        Else
            Return String.Empty
        End If
    End Function
End Class
