Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Json
Imports System.Text

' The licence activation's request and answer, as OnlineActivationStuff builds and reads them. The
' activation server can't be had: Post stands in for it and refuses every request (state 2 with
' its reason), so no licence is ever issued through it and the licence checks stay as they are.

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
        ''' Sends the request ("tca=" plus the JSON) and returns the answer as JSON. No activation
        ''' server is at hand, so the answer is always a refusal; an empty request gets none.
        ''' </summary>
        Public Shared Function Post(ByVal data As String) As String
            If String.IsNullOrEmpty(data) Then Return String.Empty
            Dim answer As New JsonAnswerClass With {
                .state = 2,
                .comment = "The activation server is not available; the licence was not activated."
            }
            Return answer.ToString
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

        Public Sub New()
        End Sub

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

        Public Property tcr As Byte()
            Get
                If String.IsNullOrEmpty(tcrBase64) Then Return New Byte() {}
                Return Convert.FromBase64String(tcrBase64)
            End Get
            Set(value As Byte())
                tcrBase64 = If(value Is Nothing, String.Empty, Convert.ToBase64String(value))
            End Set
        End Property

        Public Overrides Function ToString() As String
            Using ms As New MemoryStream
                Dim ser As New DataContractJsonSerializer(GetType(JsonAnswerClass))
                ser.WriteObject(ms, Me)
                Return Encoding.UTF8.GetString(ms.ToArray)
            End Using
        End Function

    End Class

End Namespace
