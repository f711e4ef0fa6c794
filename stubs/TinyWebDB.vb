' Stand-in for the TinyWebDB-style web service that FrmAdmin administers, which cannot be had here.
' It listens on 127.0.0.1, port 8082 unless another is given, and keeps tag -> value text in memory.
' GET /getall answers a JSON object of every tag and its value text. POST /storeavalue (form fields
' tag and value) stores the value text under the tag and answers ["STORED", tag, value]; the value
' "*delete*" (a JSON string) removes the tag and answers ["DELETED", tag], or ["NOT FOUND", tag].
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json

Public Class Service
    Implements IDisposable

    Public ReadOnly Data As New Dictionary(Of String, String)
    Private ReadOnly Listener As New HttpListener

    Public Shared Sub Main(Args As String())
        Dim Port As Integer = If(Args.Length > 0, CInt(Args(0)), 8082)
        Using New Service(Port)
            Console.WriteLine("TinyWebDB stand-in on http://127.0.0.1:" & Port & "/ (Ctrl+C ends it)")
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End Using
    End Sub

    Public Sub New(Optional Port As Integer = 8082)
        Listener.Prefixes.Add("http://127.0.0.1:" & Port & "/")
        Listener.Start()
        Listener.BeginGetContext(AddressOf Answer, Nothing)
    End Sub

    Private Sub Answer(Result As IAsyncResult)
        Dim Context As HttpListenerContext
        Try
            Context = Listener.EndGetContext(Result)
        Catch ex As Exception When Not Listener.IsListening
            Return
        End Try
        Listener.BeginGetContext(AddressOf Answer, Nothing)

        Dim RequestLine As String = Context.Request.HttpMethod & " " & Context.Request.Url.AbsolutePath
        Dim Reply As Object
        Dim Bytes As Byte()
        SyncLock Data
            If RequestLine = "GET /getall" Then
                Reply = Data
            ElseIf RequestLine = "POST /storeavalue" Then
                Dim Fields As New Dictionary(Of String, String)
                For Each Field In New StreamReader(Context.Request.InputStream, Encoding.UTF8).ReadToEnd().Split("&"c)
                    Dim NameAndValue = Field.Split({"="c}, 2)
                    Fields(WebUtility.UrlDecode(NameAndValue(0))) = WebUtility.UrlDecode(NameAndValue.Last)
                Next
                Dim Tag = Fields("tag"), Value = Fields("value")
                If Value <> """*delete*""" Then
                    Data(Tag) = Value
                    Reply = {"STORED", Tag, Value}
                Else
                    Reply = {If(Data.Remove(Tag), "DELETED", "NOT FOUND"), Tag}
                End If
            Else
                Context.Response.StatusCode = 404
                Reply = {"UNKNOWN CALL", RequestLine}
            End If
            Bytes = Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(Reply))
        End SyncLock
        Context.Response.ContentType = "application/json; charset=utf-8"
        Context.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
        Context.Response.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Listener.Close()
    End Sub

End Class
