' Posts sale and confirmation requests as JSON to a POS service whose base address is passed in on
' each call, using one HttpClient shared by every instance. Both methods serialize an anonymous
' object and read the reply body before checking the status. They turn failures into an Exception
' prefixed "POS: ". The bin and nsu of a sale reply are the same fields that ConfirmarVenta sends.
Imports Newtonsoft.Json
Imports System.Text
Imports System.Net.Http

Public Class EnviarVentaAUX
    ''' <summary>
    ''' Shared so all calls reuse one connection pool; the Shared Sub New sets its timeout once,
    ''' before the first request, since HttpClient rejects timeout changes after it has started
    ''' sending.
    ''' </summary>
    Private Shared client As New HttpClient

    Shared Sub New()
        client.Timeout = JalvoTec.FromSeconds(500)
    End Sub

    ''' <summary>
    ''' ip is used as a prefix with no separator, so it must end with "/" for the path to join
    ''' correctly.
    ''' </summary>
    Public Async Function EnviarVentaUX_INTENT(ip As String, factura As Long, monto As Integer, cuotas As Integer, tarjetaqr As Boolean) As Task(Of VentaUXResponse)
        Dim posUrl As String
        If tarjetaqr Then
            posUrl = $"{ip}pos/venta-ux"
        Else
            posUrl = $"{ip}pos/venta-qr"
        End If
        Dim requestObject As Object
        ' Only more than one instalment sends a plan: cuotas 3 gives cuotas 3 and plan 1, while 1,
        ' 0 or a negative value gives cuotas 0 and plan 0.
        If cuotas > 1 Then
            requestObject = New With {
                Key .facturaNro = factura,
                Key .monto = monto,
                Key .cuotas = cuotas,
                Key .plan = 1
            }
        Else
            requestObject = New With {
                Key .facturaNro = factura,
                Key .monto = monto,
                Key .cuotas = 0,
                Key .plan = 0
            }
        End If

        Dim safetyJson As String = JsonConvert.SerializeObject(requestObject)

        Dim content As New StringContent(safetyJson, Encoding.UTF8, "application/json")

        Dim response = Await client.PostAsync(posUrl, content)

        Dim responseJson = Await response.Content.ReadAsStringAsync()
        ' A failing status is read as PosErrorResponse, and its message becomes the text of the
        ' exception. A body that cannot be read gives the status code and reason instead.
        If Not response.IsSuccessStatusCode Then
            Dim errorResponse As PosErrorResponse = Nothing
            Try
                errorResponse = JsonConvert.DeserializeObject(Of PosErrorResponse)(responseJson)
            Catch ex As JsonException
            End Try
            If errorResponse Is Nothing Then
                Throw New Exception("POS: " & CInt(response.StatusCode).ToString() & " " & response.ReasonPhrase)
            End If
            Throw New Exception("POS: " & errorResponse.message)
        End If
        Dim responseObject = JsonConvert.DeserializeObject(Of VentaUXResponse)(responseJson)
        Return responseObject
    End Function

    Public Async Function ConfirmarVenta(ip As String, bin As String, nsu As String, monto As Integer) As Task(Of ConfirmacionResponse)
        Dim posUrl = $"{ip}pos/descuento"

        Dim requestObject = New With {
            Key .bin = bin,
            Key .nsu = nsu,
            Key .monto = monto
        }

        Dim safetyJson As String = JsonConvert.SerializeObject(requestObject)

        Dim content As New StringContent(safetyJson, Encoding.UTF8, "application/json")

        Dim response = Await client.PostAsync(posUrl, content)

        Dim responseJson = Await response.Content.ReadAsStringAsync()
        ' Same error translation as the sale request; a readable error body with no message yields
        ' just "POS: ".
        If Not response.IsSuccessStatusCode Then
            Dim errorResponse As PosErrorResponse = Nothing
            Try
                errorResponse = JsonConvert.DeserializeObject(Of PosErrorResponse)(responseJson)
            Catch ex As JsonException
            End Try
            If errorResponse Is Nothing Then
                Throw New Exception("POS: " & CInt(response.StatusCode).ToString() & " " & response.ReasonPhrase)
            End If
            Throw New Exception("POS: " & errorResponse.message)
        End If
        ' Unlike the sale reply, the result carries no bin or nsu.
        Dim confirmacionObject = JsonConvert.DeserializeObject(Of ConfirmacionResponse)(responseJson)
        Return confirmacionObject
    End Function
End Class
