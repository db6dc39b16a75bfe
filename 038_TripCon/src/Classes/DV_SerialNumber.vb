' Holds a license serial number with its option, version, distributor and module name, and turns
' the option into a display label. getOptionText maps the option to a product name. For the yearly
' and monthly Complete licenses it appends the expiry state, which it reads from the shared
' m_Tools.lic rather than from this structure. A non-empty Modulname replaces the whole label.
' ToString returns the raw serial number.
Imports OBLEVIO.DBConnector.def


Namespace Classes
Friend Structure DV_SerialNumber

    Private _Option As eOption
    Friend Property UnknownOption As String
    Friend Property [Option] As eOption
        Get
            Return _Option
        End Get
        Set(value As eOption)
            ' Assigning the value already held changes nothing. On a fresh structure, assigning
            ' the enum's zero value therefore leaves IsValidSerialNumber False.
            If value = [Option] Then Exit Property
            _Option = value
            ' Only a real change of option marks the number valid; no other member sets this flag.
            _IsValidNumber = True
        End Set
    End Property
    Friend Version As Decimal
    Friend SerialNumber As String
    Friend DistributorID As Integer
    Private _IsValidNumber As Boolean
    Friend ReadOnly Property IsValidSerialNumber As Boolean
        Get
            Return _IsValidNumber
        End Get
    End Property
    Public Overrides Function ToString() As String
        Return SerialNumber
    End Function

    Friend Modulname As String

    Public Function getOptionText() As String
        ' Options without a case below fall back to the enum member's name.
        Dim s = [Option].ToString
        Select Case [Option]
            Case eOption.TCPRO
                s = "TripCon Pro"
            Case eOption.TCCOMPLETE
                s = "TripCon Complete"
            Case eOption.TCCompleteJahreslizenz
                s = "TripCon Complete Jahreslizenz"
                ' The expiry comes from the global license object, so two instances with the same
                ' option always show the same date.
                If m_Tools.lic.Expired Then
                    s &= " (Abgelaufen)"
                Else
                    s &= " (bis " + m_Tools.lic.ExpirationDate.ToShortDateString + ")"
                End If
            Case eOption.TCCompleteMonatslizenz
                s = "TripCon Complete Monatslizenz"
                If m_Tools.lic.Expired Then
                    s &= " (Abgelaufen)"
                Else
                    s &= " (bis " + m_Tools.lic.ExpirationDate.ToShortDateString + ")"
                End If
            Case eOption.UpgradeComplete6x
                s = "Upgrade Complete"
            Case eOption.TCBasis
                ' The version is floored before display, so 6.5 is shown as "6".
                s = $"{m_Translation.TT.GetText(eLabelID._1007_x2D_TripCon_BASIS)} {Math.Floor(Version)}"
            Case eOption.Enterprise12, eOption.Enterprise24
                s = m_Translation.TT.GetText(eLabelID._37568_Enterprise)
            Case eOption.US_Basic
                s = "TripCon logbook BASIC"
            Case eOption.US_Pro
                s = "TripCon logbook PRO"
            Case eOption.US_Basic_MFD
                s = "TripCon logbook BASIC MFD"
            Case eOption.US_Pro_MFD
                s = "TripCon logbook PRO MFD"
        End Select
        ' This override also drops any expiry suffix built above.
        If Not String.IsNullOrEmpty(Modulname) Then
            s = Modulname
        End If
        Return s
    End Function

End Structure
End Namespace
