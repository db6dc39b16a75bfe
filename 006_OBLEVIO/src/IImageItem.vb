''' <summary>
''' A list entry that brings its own picture. fbCheckListBox draws the Image left of the check box
''' and makes TransparencyKey transparent in it; ObjImageItem and ImageItem(Of T) implement it.
''' </summary>
Public Interface IImageItem
    Property Image As Bitmap
    Property TransparencyKey As Color
End Interface
