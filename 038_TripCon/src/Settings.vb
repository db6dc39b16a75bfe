''' <summary>
''' Stores settings in one XML file. Each section is a DataTable, each parameter a column, and
''' the values sit in the table's first row.
''' </summary>
Friend Class Settings

#Region "class constructors"
   Public Sub New()
   End Sub
   Public Sub New(ConfigFilename As String)
      _ConfigFile = ConfigFilename
   End Sub
#End Region

#Region "class properties"
   ''' <summary>
   ''' By default the path is the executable's path plus ".Settings", so Foo.exe uses
   ''' Foo.exe.Settings in the same folder. The constructor with a filename replaces this path.
   ''' </summary>
   Private _ConfigFile As String = System.Windows.Forms.Application.ExecutablePath & ".Settings"
   Public ReadOnly Property ConfigFile As String
      Get
         Return (_ConfigFile)
      End Get
   End Property

   ''' <summary>
   ''' Liefert TRUE, wenn die Konfigurationsdatei verfügbar ist, ansonsten FALSE.
   ''' </summary>
   ReadOnly Property FileExists As Boolean
      Get
         Return (System.IO.File.Exists(ConfigFile))
      End Get
   End Property

#End Region

#Region "Class variables & constants"
   ''' <summary>
   ''' Character code used to join list values on write and split them on read. An item that
   ''' itself contains this character comes back as separate pieces.
   ''' </summary>
   Private _Trenner As Integer = &H7C
#End Region

#Region "Class methods"
   ''' <summary>
   ''' Parameter -Wert in die Konfigurationsdatei schreiben.
   ''' </summary>
   ''' <param name="Sektion">Die Sektion, in die der Parameter geschrieben werden soll. Wenn die Sektion noch nicht existiert, wird sie automatisch angelegt.</param>
   ''' <param name="Parameter">Name des Parameters, einen evtl. vorhandenen Wert dieses Parameters überschreibend.</param>
   ''' <param name="Value">Wert des Parameters.</param>
   Friend Function SetConfig(Sektion As eSettingsSections, Parameter As eSettingsParameter, Value As String) As Boolean
      ' Every call reads the whole file and writes it back, so all other sections and
      ' parameters are kept.
      Dim ConfigData As New System.Data.DataSet
      Dim Table As System.Data.DataTable
      Dim Col As System.Data.DataColumn
      Dim Row As DataRow
      Dim RetVal As Boolean = False

      ' Names the root element when the file is created from scratch.
      ConfigData.DataSetName = "Config"
      Try
         If System.IO.File.Exists(ConfigFile) Then
            ConfigData.ReadXml(ConfigFile)
            Table = ConfigData.Tables(Sektion.ToString)
            If Not IsNothing(Table) Then
               Col = Table.Columns(Parameter.ToString)
               If IsNothing(Col) Then
                  Col = Table.Columns.Add(Parameter.ToString)
               End If
               ' Only the first row of a section table is used for values.
               Row = Table.Rows(0)
               If Not IsNothing(Row) Then
                  Row(Col) = Value
               Else
                  Row = Table.NewRow
                  Row(Parameter.ToString) = Value
               End If
            Else
               Table = New System.Data.DataTable(Sektion.ToString)
               Row = Table.NewRow
               Table.Columns.Add(Parameter.ToString)
               Row(Parameter.ToString) = Value
               Table.Rows.Add(Row)
               ConfigData.Tables.Add(Table)
            End If
         Else
            Table = New System.Data.DataTable(Sektion.ToString)
            Row = Table.NewRow
            Table.Columns.Add(Parameter.ToString)
            Row(Parameter.ToString) = Value
            Table.Rows.Add(Row)
            ConfigData.Tables.Add(Table)
         End If
         ' Rewrites the complete file, including sections this call did not touch.
         ConfigData.WriteXml(ConfigFile)
         RetVal = True
      Catch ex As Exception
         Throw ex
      End Try
      Return (RetVal)
   End Function

   ''' <summary>
   ''' Stores a list as one separator-joined string. An empty list stores an empty string.
   ''' </summary>
   Friend Function SetConfig(Sektion As eSettingsSections, Parameter As eSettingsParameter, Value As List(Of String)) As Boolean
      Dim ValueStr As String = String.Empty

      For Each Item As String In Value
         ValueStr &= Chr(_Trenner) & Item
      Next
      ' For items a and b the loop builds a separator before each item, and Mid from position 2
      ' drops the leading one, leaving a, separator, b.
      Return (SetConfig(Sektion, Parameter, Mid(ValueStr, 2)))
   End Function

   ''' <summary>
   ''' Parameter aus Konfigurationsdatei lesen.
   ''' </summary>
   ''' <param name="Sektion">Die Sektion, aus der der Parameter gelesen werden soll.</param>
   ''' <param name="Parameter">Name des zu lesenden Paramters.</param>
   ''' <param name="Value">Nimmt den Wert des Parameters auf (wenn er denn in der Sektion enthalten ist).</param>
   Friend Sub GetConfig(Sektion As eSettingsSections, Parameter As eSettingsParameter, ByRef Value As String)
      ' Value is left unchanged if the file, the section or the parameter does not exist, so
      ' callers should preset a default.
      Dim ConfigData As System.Data.DataSet
      Dim Table As System.Data.DataTable
      Dim Col As System.Data.DataColumn
      Dim Row As DataRow

      If System.IO.File.Exists(ConfigFile) Then
         ConfigData = New System.Data.DataSet
         Try
            ConfigData.ReadXml(ConfigFile)
            If ConfigData.Tables.Contains(Sektion.ToString) Then
               Table = ConfigData.Tables(Sektion.ToString)
               If Not IsNothing(Table) Then
                  If Table.Columns.Contains(Parameter.ToString) Then
                     Col = Table.Columns(Parameter.ToString)
                     Row = Table.Rows(0)
                     If Not IsNothing(Row) And Not IsNothing(Col) Then
                        Value = Row(Col)
                        ' A joined list value is returned whole, separators included, so the
                        ' list overload can split it into its items.
                     End If
                  End If
               End If
            End If
         Catch ex As Exception
            Throw ex
         End Try
      End If
   End Sub

   Friend Sub GetConfig(Sektion As eSettingsSections, Parameter As eSettingsParameter, ByRef Value As List(Of String))
      Dim CfgValue As String = String.Empty

      GetConfig(Sektion, Parameter, CfgValue)
      ' An empty or missing value leaves the caller's list as it was, including Nothing.
      ' Otherwise the list is created or cleared before being filled.
      If CfgValue <> String.Empty Then
         If IsNothing(Value) Then
            Value = New List(Of String)
         Else
            Value.Clear()
         End If
         Dim Parts() As String = Split(CfgValue, Chr(_Trenner))
         For Each Item As String In Parts
            Value.Add(Item)
         Next
      End If
   End Sub
#End Region

End Class
