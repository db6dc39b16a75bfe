''' <summary>
''' File jobs of the program with their messages to the user.
''' </summary>
Friend Class FileOperationAPIWrapper

    ''' <summary>
    ''' Copies Source over Destination. Unless Silent, a failure is shown to the user. Returns True
    ''' when the copy was made.
    ''' </summary>
    Friend Shared Function fCopy(ByVal Source As String, ByVal Destination As String, ByVal Silent As Boolean) As Boolean
        Try
            Dim Folder As String = IO.Path.GetDirectoryName(Destination)
            If Not String.IsNullOrEmpty(Folder) AndAlso Not IO.Directory.Exists(Folder) Then IO.Directory.CreateDirectory(Folder)
            IO.File.Copy(Source, Destination, True)
            Return True
        Catch ex As Exception
            m_Tools.LogInfo(ex.Message, m_Tools.eLogInfoType.[Error], 0)
            If Not Silent Then
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return False
        End Try
    End Function

End Class
