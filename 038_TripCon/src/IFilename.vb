''' <summary>
''' An entry of the import file list (frm_ImportFiles) that names the file to import.
''' </summary>
Friend Interface IFilename
    ReadOnly Property Filename As String
End Interface
