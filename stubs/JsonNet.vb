' Stand-in for the Json.Net library that FrmAdmin imports: no package of that name is served, so
' JsonNet.Deserialize hands on to Newtonsoft.Json.
Namespace Global.Json.Net

    Public Class JsonNet

        Public Shared Function Deserialize(Of T)(Json As String) As T
            Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of T)(Json)
        End Function

    End Class

End Namespace
