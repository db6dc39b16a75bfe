''' <summary>
''' Looks up display text for the installer's labels in a translation XML file. Each call goes
''' through Settings.GetConfig, which takes the table named after the current language as the
''' section and the column named after the label as the parameter. It then reads that column from
''' the table's first row.
''' </summary>
Module m_Translation

    Friend Class TextLookup
        ''' <summary>
        ''' A new Settings object is created on every call, so the file is read again on each
        ''' lookup.
        ''' </summary>
        Friend Shared Function GetText(ByVal LabelID As TextLookup.eLabelID) As String
            Dim LabelText As String = String.Empty
            Dim cN As New Settings(IO.Path.Combine(Tools.AppPath(False), "ExInstApp-Translation.xml"))
            ' The Boolean result is ignored. If the file, the language table or the label column
            ' is missing, GetText returns String.Empty.
            cN.GetConfig(Tools.Language.ToString, LabelID.ToString, LabelText)
            Return LabelText
        End Function

        ''' <summary>
        ''' GetText uses only the member names, such as Installer_0001, as column names. Renaming a
        ''' member changes which column is read, but changing its number does not.
        ''' </summary>
        Friend Enum eLabelID

#Region " Installer "

            [Installer_0001] = 1
            [Installer_0002] = 2
            [Installer_0003] = 3
            [Installer_0004] = 4
            [Installer_0005] = 5
            [Installer_0006] = 6
            [Installer_0007] = 7
            [Installer_0008] = 8
            [Installer_0009] = 9
            [Installer_0010] = 10
            [Installer_0011] = 11
            [Installer_0012] = 12
            [Installer_0013] = 13
            [Installer_0014] = 14
            [Installer_0015] = 15
            [Installer_0016] = 16
            [Installer_0017] = 17
            [Installer_0018] = 18
            [Installer_0020] = 20
            [Installer_0021] = 21
            [Installer_0022] = 22
            [Installer_0023] = 23
            [Installer_0024] = 24
            [Installer_0025] = 25
            [Installer_0026] = 26
            [Installer_0027] = 27
            [Installer_0028] = 28
            [Installer_0029] = 29
            [Installer_0030] = 30
            [Installer_0031] = 31
            [Installer_0032] = 32
            [Installer_0033] = 33
            [Installer_0034] = 34
            [Installer_0035] = 35
            [Installer_0036] = 36
            [Installer_0037] = 37
            [Installer_0038] = 38
            [Installer_0039] = 39
            [Installer_0040] = 40
            [Installer_0041] = 41
            [Installer_0042] = 42
            [Installer_0044] = 44
            [Installer_0045] = 45
            [Installer_0046] = 46
            [Installer_0047] = 47
            [Installer_0050] = 50
            [Installer_0052] = 52
            [Installer_0054] = 54
            [Installer_0055] = 55
            [Installer_0056] = 56

#End Region

        End Enum
    End Class

End Module
