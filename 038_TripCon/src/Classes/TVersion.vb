Imports OBLEVIO.Tools
Namespace Classes
''' <summary>
''' Implements a version
''' </summary>
Friend Class TVersion

#Region "private propertys"
    Private _Major As Integer
    Private _Minor As Integer
    Private _Build As Integer
    Private _Revision As Integer
#End Region

#Region "properties"
    ''' <summary>
    ''' Gets the major version
    ''' </summary>
    ''' <value>The major version.</value>
    Friend ReadOnly Property Major As Integer
        Get
            Return _Major
        End Get
    End Property

    ''' <summary>
    ''' Gets the minor version
    ''' </summary>
    ''' <value>The minor version.</value>
    Friend ReadOnly Property Minor As Integer
        Get
            Return _Minor
        End Get
    End Property

    ''' <summary>
    ''' Gets the build number.
    ''' </summary>
    ''' <value>The build number.</value>
    Friend ReadOnly Property Build As Integer
        Get
            Return _Build
        End Get
    End Property

    ''' <summary>
    ''' Gets the revision number.
    ''' </summary>
    ''' <value>The revision number, if set, otherwise 0.</value>
    Friend ReadOnly Property Revision As Integer
        Get
            Return _Revision
        End Get
    End Property
#End Region

#Region "construktor"
    ''' <summary>
    ''' initializes the instance of the <see cref="TVersion" /> class with all parts set to 0.0.0.0.
    ''' </summary>
    Public Sub New()
        Init("0.0.0.0")
    End Sub

    ''' <summary>
    ''' initializes the instance of the <see cref="TVersion" /> class using specified <see cref="Decimal" />, containing major and minor
    ''' elements, that can be converted to <see cref="Int32" /> elements.
    ''' </summary>
    ''' <param name="Version">The <see cref="Decimal" /> value, containing parts of the version.
    ''' </param>
    Public Sub New(Version As Decimal)
        Dim tmp As String = DblToStr(Version)
        ' Appends ".0" until GetStrCount reports three dots, so Init always receives four parts.
        While (GetStrCount(".", tmp) < 3)
            tmp = tmp & ".0"
        End While
        Init(tmp)
    End Sub

    ''' <summary>
    ''' initializes the instance of the <see cref="TVersion" /> class using specified <see cref="String" />, containing
    ''' elements separated by a dot, that can be converted to <see cref="Int32" /> elements.
    ''' </summary>
    ''' <param name="Version">The <see cref="String" /> value, containing parts of the version.
    ''' </param>
    Public Sub New(Version As String)
        Init(Version)
    End Sub

    ''' <summary>
    ''' initializes the instance of the <see cref="TVersion" /> class, with the specified version string.
    ''' </summary>
    ''' <param name="Version">A string, containing the parts of the version separated by dots.</param>
    Private Sub Init(Version As String)
        ' Null or empty text leaves all parts at 0. Parts after the fourth are ignored.
        If (Not String.IsNullOrEmpty(Version)) Then
            Dim Ver() As String = Version.Split("."c)
            ' Convert.ToInt32 throws FormatException for a part that is empty or not numeric, and
            ' OverflowException above Int32.MaxValue. An input like "1..2" therefore fails.
            If (Ver.Length > 0) Then _Major = Convert.ToInt32(Ver(0))
            If (Ver.Length > 1) Then _Minor = Convert.ToInt32(Ver(1))
            If (Ver.Length > 2) Then _Build = Convert.ToInt32(Ver(2))
            If (Ver.Length > 3) Then _Revision = Convert.ToInt32(Ver(3))
        End If
    End Sub
#End Region

#Region "Funktions"
    Public Overrides Function ToString() As String
        Return String.Format("{0}.{1}.{2}.{3}", Major, Minor, Build, Revision)
    End Function
#End Region

End Class
End Namespace
