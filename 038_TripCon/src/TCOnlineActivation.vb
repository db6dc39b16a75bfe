Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Json
Imports System.Text

' The licence activation's request and answer, as OnlineActivationStuff builds and reads them. Post
' sends the request to the activation server at the address of the setting ActivationServer
' (TripCon.exe.config).

Namespace Global.TCOnlineActivation

    ''' <summary>
    ''' The activation request: e-mail, serial numbers, distributor code, system code, program
    ''' version and user language. ToString gives it as JSON.
    ''' </summary>
    <DataContract>
    Public Class TCJsonExportClass

        <DataMember(Order:=0)> Public Property Email As String = String.Empty
        <DataMember(Order:=1)> Public Property SerialNumbers As List(Of String) = New List(Of String)
        <DataMember(Order:=2)> Public Property HK As Integer
        <DataMember(Order:=3)> Public Property SystemCode As String = String.Empty
        <DataMember(Order:=4)> Public Property TCVersion As String = String.Empty
        <DataMember(Order:=5)> Public Property UserLanguage As Integer

        Public Overrides Function ToString() As String
            Using ms As New MemoryStream
                Dim ser As New DataContractJsonSerializer(GetType(TCJsonExportClass))
                ser.WriteObject(ms, Me)
                Return Encoding.UTF8.GetString(ms.ToArray)
            End Using
        End Function

        ''' <summary>
        ''' Sends the request ("tca=" plus the JSON) to the activation server and returns its answer
        ''' (JSON). An empty request is not sent and gets none.
        ''' </summary>
        Public Shared Function Post(ByVal data As String) As String
            If String.IsNullOrEmpty(data) Then Return String.Empty
            Using client As New Net.WebClient With {.Encoding = Encoding.UTF8}
                client.Headers(Net.HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
                Return client.UploadString(Global.TripCon.My.MySettings.Default.ActivationServer, data)
            End Using
        End Function

    End Class

    ''' <summary>
    ''' The answer of the activation: state 1 carries the licence file (tcr), state 0 an HTML page
    ''' to show (htm), state 2 a refusal with its reason (comment).
    ''' </summary>
    <DataContract>
    Public Class JsonAnswerClass

        <DataMember(Order:=0)> Public Property state As Integer = -1
        <DataMember(Order:=1)> Public Property comment As String = String.Empty
        <DataMember(Order:=2)> Public Property htm As String = String.Empty
        ''' <summary>
        ''' The licence file travels as Base64 text.
        ''' </summary>
        <DataMember(Name:="tcr", Order:=3)> Private Property tcrBase64 As String = String.Empty

        ''' <summary>
        ''' Reads an answer from its JSON text. Text that is no answer leaves state at -1, which
        ''' the caller treats as neither success nor refusal.
        ''' </summary>
        Public Sub New(ByVal json As String)
            Try
                Using ms As New MemoryStream(Encoding.UTF8.GetBytes(json))
                    Dim ser As New DataContractJsonSerializer(GetType(JsonAnswerClass))
                    Dim read As JsonAnswerClass = CType(ser.ReadObject(ms), JsonAnswerClass)
                    Me.state = read.state
                    Me.comment = If(read.comment, String.Empty)
                    Me.htm = If(read.htm, String.Empty)
                    Me.tcrBase64 = If(read.tcrBase64, String.Empty)
                End Using
            Catch ex As SerializationException
                Me.comment = ex.Message
            End Try
        End Sub

        Public ReadOnly Property tcr As Byte()
            Get
                If String.IsNullOrEmpty(tcrBase64) Then Return New Byte() {}
                Return Convert.FromBase64String(tcrBase64)
            End Get
        End Property

    End Class

End Namespace
