Imports System.Data.SqlClient
Imports System.Xml

''' <summary>
''' The members that the web-service clients of JalreNix (Ws, RucConsulta) call: reading the
''' service's XML reply, logging each exchange, and storing the processed document in the header of
''' its movement. codtipomov names the movement: 1 a transfer (TRANFERENCIA), 2 a sale (VENTAS);
''' 6 and 7, the cancellations of a transfer and of a credit note, are only logged.
''' </summary>
Partial Public Class Funcion

    ''' <summary>
    ''' The text of the first element with that qualified name ("ns2:ok"), Nothing when the reply
    ''' has none.
    ''' </summary>
    Public Function GetValue(ByVal xml As XmlDocument, ByVal nombre As String) As String
        Dim nodos As XmlNodeList = xml.GetElementsByTagName(nombre)
        If nodos.Count = 0 Then Return Nothing
        Return nodos(0).InnerText
    End Function

    Public Function ExistNode(ByVal xml As XmlDocument, ByVal nombre As String) As Boolean
        Return xml.GetElementsByTagName(nombre).Count > 0
    End Function

    ''' <summary>
    ''' The text of the first element with that local name in any namespace ("dCarQR" of a signed
    ''' document), Nothing when there is none.
    ''' </summary>
    Public Function NodoQR(ByVal xml As XmlDocument, ByVal nombre As String) As String
        For Each nodo As XmlNode In xml.GetElementsByTagName("*")
            If nodo.LocalName = nombre Then Return nodo.InnerText
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' One row of LOGFACTURAELECTRONICA for the movement.
    ''' </summary>
    Public Sub InsertarLog(ByVal mensaje As String, ByVal codigo As Long, ByVal codtipomov As Short)
        InsertarLogEspecial(mensaje, Nothing, Nothing, codigo, codtipomov)
    End Sub

    ''' <summary>
    ''' Like InsertarLog, with the request sent and the reply received.
    ''' </summary>
    Public Sub InsertarLogEspecial(ByVal mensaje As String, ByVal enviado As String, ByVal respuesta As String, ByVal codigo As Long, ByVal codtipomov As Short)
        EjecutarConParametros("INSERT INTO LOGFACTURAELECTRONICA (CODIGO, CODTIPOMOV, MENSAJE, ENVIADO, RESPUESTA, FECGRA) " &
                 "VALUES (@CODIGO, @CODTIPOMOV, @MENSAJE, @ENVIADO, @RESPUESTA, GETDATE())",
                 "@CODIGO", codigo, "@CODTIPOMOV", codtipomov, "@MENSAJE", mensaje, "@ENVIADO", enviado, "@RESPUESTA", respuesta)
    End Sub

    ''' <summary>
    ''' One row of LOGRUC for a taxpayer lookup; tipo tells which lookup wrote it.
    ''' </summary>
    Public Sub InsertarLogRuc(ByVal mensaje As String, ByVal tipo As Integer, ByVal ruc As String)
        EjecutarConParametros("INSERT INTO LOGRUC (RUC, TIPO, MENSAJE, FECGRA) VALUES (@RUC, @TIPO, @MENSAJE, GETDATE())",
                 "@RUC", ruc, "@TIPO", tipo, "@MENSAJE", mensaje)
    End Sub

    ''' <summary>
    ''' The service's answer to a cancellation: True when its ok value is "true". Any other answer
    ''' is logged, shown to the user, and gives False.
    ''' </summary>
    Public Function Mensaje(ByVal ok As String, ByVal codigo As Long, ByVal codtipomov As Short) As Boolean
        If String.Equals(If(ok, "").Trim(), "true", StringComparison.OrdinalIgnoreCase) Then Return True
        InsertarLog("Anulación rechazada: " & ok, codigo, codtipomov)
        MessageBox.Show("La anulación no fue aceptada: " & ok, "Anulacion Electrónica", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Return False
    End Function

    ''' <summary>
    ''' Stores the processed document in the movement's header: KUDE, XML_FIRMADO, CDC (the id the
    ''' service gives the document) and ESTADOSET (its ok value). Each value comes as a SQL literal
    ''' ('text' or NULL), as Ws writes it, and is bound as a parameter.
    ''' </summary>
    Public Sub InsertarKuDE(ByVal kude As String, ByVal xmlFirmado As String, ByVal id As String, ByVal ok As String, ByVal codigo As Long, ByVal codtipomov As Short)
        Dim cabecera As String = TablaMovimiento(codtipomov)
        If cabecera Is Nothing Then Return
        EjecutarConParametros("UPDATE " & cabecera & " = @CODIGO",
                 "@KUDE", DesdeLiteral(kude), "@XML_FIRMADO", DesdeLiteral(xmlFirmado), "@CDC", DesdeLiteral(id), "@ESTADOSET", DesdeLiteral(ok), "@CODIGO", codigo)
    End Sub

    Private Shared Function TablaMovimiento(ByVal codtipomov As Short) As String
        Const columnas As String = " SET KUDE = @KUDE, XML_FIRMADO = @XML_FIRMADO, CDC = @CDC, ESTADOSET = @ESTADOSET WHERE "
        Select Case codtipomov
            Case 1 : Return "TRANFERENCIA" & columnas & "CODTRANSFERENCIA"
            Case 2 : Return "VENTAS" & columnas & "CODVENTA"
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' 'O''Hara' gives O'Hara; NULL gives DBNull.
    ''' </summary>
    Private Shared Function DesdeLiteral(ByVal literal As String) As Object
        If literal Is Nothing OrElse literal = "NULL" Then Return DBNull.Value
        If literal.Length >= 2 AndAlso literal.StartsWith("'") AndAlso literal.EndsWith("'") Then
            Return literal.Substring(1, literal.Length - 2).Replace("''", "'")
        End If
        Return literal
    End Function

    ''' <summary>Runs the statement on its own connection with the name and value pairs bound (Nothing as NULL).</summary>
    Public Sub EjecutarConParametros(ByVal consulta As String, ByVal ParamArray parametros() As Object)
        Dim aux As New BD.ABD
        Dim conn = aux.Abrir()
        Try
            Dim cmd As New SqlCommand(consulta, conn)
            For i As Integer = 0 To parametros.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(parametros(i)), If(parametros(i + 1), DBNull.Value))
            Next
            cmd.ExecuteNonQuery()
        Finally
            aux.Cerrar(conn)
        End Try
    End Sub

End Class
