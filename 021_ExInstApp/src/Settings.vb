''' <summary>
''' Each section is a DataTable named after it, each parameter a column of that table, and the value
''' sits in the first row, so a section holds one value per parameter.
''' </summary>
Class Settings

    'Class Settings

    Private _ConfigFile As String = Application.ExecutablePath & ".Settings"

#Region " Constructors "

    ''' <summary>
    ''' Class constructor using default parameters
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Class constructor with changed config filename
    ''' </summary>
    Sub New(ByVal ConfigFilename As String)
        _ConfigFile = ConfigFilename
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Filename of the config file
    ''' </summary>
    ReadOnly Property ConfigFile() As String
        Get
            Return _ConfigFile
        End Get
    End Property

    ''' <summary>
    ''' File exists
    ''' </summary>
    ReadOnly Property FileExists() As Boolean
        Get
            Return IO.File.Exists(ConfigFile)
        End Get
    End Property

#End Region

#Region " Functions "

    ''' <summary>
    ''' Write a parameter/value pair to a sektion of the config file defined in the property 'ConfigFile'
    ''' </summary>
    ''' <param name="Sektion">Name of the sektion</param>
    ''' <param name="Parameter">Name of the parameter</param>
    ''' <param name="Value">Value of the parameter</param>
    ''' <returns>Returns TRUE if successfull</returns>
    Friend Function SetConfig(ByVal Sektion As String, ByVal Parameter As String, ByVal Value As String) As Boolean
        Dim dsX As New DataSet
        ' This becomes the root element name when a new file is written.
        dsX.DataSetName = "Config"
        Dim dtX As DataTable
        Dim dcX As DataColumn
        Dim drX As DataRow

        Dim bStatus As Boolean = False
        ' Any failure is rethrown, so a call either returns True or throws. It never returns
        ' False.
        Try
            If IO.File.Exists(ConfigFile) = True Then
                dsX.ReadXml(ConfigFile)
                dtX = dsX.Tables(Sektion)
                If Not IsNothing(dtX) Then
                    dcX = dtX.Columns(Parameter)
                    If IsNothing(dcX) Then
                        dcX = dtX.Columns.Add(Parameter)
                    End If
                    drX = dtX.Rows(0)
                    If Not IsNothing(drX) Then
                        drX.Item(dcX) = Value
                    Else
                        drX = dtX.NewRow
                        drX.Item(Parameter) = Value
                    End If
                Else
                    dtX = New DataTable(Sektion)
                    drX = dtX.NewRow
                    dtX.Columns.Add(Parameter)
                    drX.Item(Parameter) = Value
                    dtX.Rows.Add(drX)
                    dsX.Tables.Add(dtX)
                End If
            Else
                ' With no file yet, the new file holds only this one section and parameter.
                dtX = New DataTable(Sektion)
                drX = dtX.NewRow
                dtX.Columns.Add(Parameter)
                drX.Item(Parameter) = Value
                dtX.Rows.Add(drX)
                dsX.Tables.Add(dtX)
            End If
            ' The whole DataSet is written back and replaces the file. Other sections survive only
            ' because the file was loaded into it first.
            dsX.WriteXml(ConfigFile)
            bStatus = True
        Catch ex As Exception
            Throw ex
        End Try
        Return bStatus
    End Function

    ''' <summary>
    ''' Get a value from a sektion of the config file
    ''' </summary>
    ''' <param name="Sektion">Name of the sektion</param>
    ''' <param name="Parameter">Name of the parameter</param>
    ''' <param name="Value">Returnvalue of the config file</param>
    ''' <returns>Returns TRUE if successfull</returns>
    Friend Function GetConfig(ByVal Sektion As String, ByVal Parameter As String, ByRef Value As String) As Boolean
        Dim bStatus As Boolean = False

        ' A missing file, section or column returns False and leaves Value as the caller passed
        ' it.
        If IO.File.Exists(ConfigFile) = True Then
            Dim dsX As New DataSet
            Try
                ' The whole file is read again on every call, and nothing is cached.
                dsX.ReadXml(ConfigFile)
                Dim dtX As DataTable = dsX.Tables(Sektion)
                If Not IsNothing(dtX) Then
                    Dim dcX As DataColumn = dtX.Columns(Parameter)
                    Dim drX As DataRow = dtX.Rows(0)
                    If (Not IsNothing(drX) And Not IsNothing(dcX)) Then
                        Value = CStr(drX.Item(dcX))
                        bStatus = True
                    End If
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End If

        Return bStatus
    End Function

#End Region

End Class
