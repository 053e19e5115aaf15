Imports System.Data.SqlClient
Imports System.Net.Http

Namespace APIShopping
''' <summary>
''' Tells the shop's web service (outside the program) of each electronic document the tax
''' authority approved or that was cancelled: FACT an invoice, AFACT its cancellation, NCR a credit
''' note, with the document's code and CDC. The service's address is the APIShopping key of
''' ElriVo.xml beside the program; without it nothing is sent. A service that does not answer
''' leaves the document as it is: the call gives False and the screen goes on.
''' </summary>
Public Class APIShopping
    Public Shared baseUrl As String = LeerDireccion()

    Private Shared ReadOnly cliente As New HttpClient With {.Timeout = TimeSpan.FromSeconds(30)}

    Public Async Function EnviarAPIShopping(ByVal codigo As String, ByVal tipo As String) As Task(Of Boolean)
        If String.IsNullOrEmpty(baseUrl) Then Return False
        Try
            Dim json As String = "{""tipo"":""" & Escapar(tipo) & """,""codigo"":""" & Escapar(codigo) & """,""cdc"":""" & Escapar(Cdc(codigo, tipo)) & """}"
            Using respuesta As HttpResponseMessage = Await cliente.PostAsync(baseUrl, New StringContent(json, System.Text.Encoding.UTF8, "application/json"))
                Return respuesta.IsSuccessStatusCode
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The document's CDC: a credit note's in DEVOLUCIONDE, a sale's in VENTASDE; empty without one.
    ''' </summary>
    Private Shared Function Cdc(ByVal codigo As String, ByVal tipo As String) As String
        Dim ser As New BD.ABD
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim cmd As New SqlCommand(If(tipo = "NCR", "SELECT CDC FROM DEVOLUCIONDE WHERE CODDEVOLUCION = @CODIGO", "SELECT CDC FROM VENTASDE WHERE CODVENTA = @CODIGO"), cnn)
            cmd.Parameters.AddWithValue("@CODIGO", CLng(Val(codigo)))
            Dim valor As Object = cmd.ExecuteScalar()
            If valor Is Nothing OrElse IsDBNull(valor) Then Return ""
            Return CStr(valor).Trim
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Private Shared Function Escapar(ByVal texto As String) As String
        Return If(texto, "").Replace("\", "\\").Replace("""", "\""")
    End Function

    Private Shared Function LeerDireccion() As String
        Try
            Dim archivo As String = IO.Path.Combine(IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "ElriVo.xml")
            Dim xml As New Xml.XmlDocument
            xml.Load(archivo)
            Dim nodo As Xml.XmlNode = xml.SelectSingleNode("configuration/Usuario/add[@key='APIShopping']/@value")
            If nodo IsNot Nothing Then Return nodo.Value.Trim
        Catch
        End Try
        Return ""
    End Function
End Class
End Namespace
