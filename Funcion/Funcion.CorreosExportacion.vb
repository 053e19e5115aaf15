Partial Public Class Funcion

    ''' <summary>
    ''' The lowest value of the column over the table (which may carry its WHERE), as a date dd/MM/yyyy;
    ''' empty where there is none. A caller may name more than one column: the one the query names
    ''' DESCRIPCION is read (so "0), MAX(FECHACIERRE" reads the latest date).
    ''' </summary>
    Public Function MinimoFecha(ByVal nombre_campo As String, ByVal nombre_tabla As String) As String
        Dim valor As Object = Consultar("SELECT MIN(" & nombre_campo & ") AS DESCRIPCION FROM " & nombre_tabla, Nothing)
        If IsDBNull(valor) OrElse valor Is Nothing Then Return ""
        Return CDate(valor).ToString("dd/MM/yyyy")
    End Function

    ''' <summary>The mail addresses (EMAIL, EMAILSET, EMAIL2) of every customer, for the flyer's mailing.</summary>
    Public Function ObtenerCorreostodos() As DataTable
        Return Tabla_Parametros("SELECT ISNULL(EMAIL, '') AS EMAIL, ISNULL(EMAILSET, '') AS EMAILSET, ISNULL(EMAIL2, '') AS EMAIL2 FROM CLIENTES ORDER BY CODCLIENTE")
    End Function

    ''' <summary>The mail addresses (EMAIL, EMAILSET, EMAIL2) of the seller's customers (CODVENDEDOR).</summary>
    Public Function ObtenerCorreos(ByVal codigo_vendedor As Object) As DataTable
        Return Tabla_Parametros("SELECT ISNULL(EMAIL, '') AS EMAIL, ISNULL(EMAILSET, '') AS EMAILSET, ISNULL(EMAIL2, '') AS EMAIL2 FROM CLIENTES WHERE CODVENDEDOR = @VENDEDOR ORDER BY CODCLIENTE",
                                "@VENDEDOR", Val(codigo_vendedor))
    End Function

    ''' <summary>Exports the report as a PDF of that name into the folder; returns the file's path.</summary>
    Public Function ExportToPDF(ByVal reporte As CrystalDecisions.CrystalReports.Engine.ReportDocument, ByVal nombreArchivo As String, ByVal carpeta As String) As String
        Dim ruta As String = IO.Path.Combine(carpeta, nombreArchivo)
        reporte.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, ruta)
        Return ruta
    End Function

    ''' <summary>Writes the XML text as a file of that name into the folder; returns the file's path.</summary>
    Public Function ExportXMLToFile(ByVal contenido As String, ByVal nombreArchivo As String, ByVal carpeta As String) As String
        Dim ruta As String = IO.Path.Combine(carpeta, nombreArchivo)
        IO.File.WriteAllText(ruta, contenido)
        Return ruta
    End Function

    ''' <summary>A column of the row with that value in the searched column, of any company (for tables without one); empty when none.</summary>
    Public Function Descripcion_Tabla2(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String) As String
        Dim valor As Object = Consultar("SELECT " & nombre_campo & " AS DESCRIPCION FROM " & nombre_tabla & " WHERE " & campo_buscado & " = @VALOR", If(variable_ingresada, ""))
        If IsDBNull(valor) OrElse valor Is Nothing Then Return ""
        Return CStr(valor).Trim
    End Function

    ''' <summary>The reasons of issue of the electronic documents (MOTIVOEMISION), as a combo lists them: Codigo and Nombre.</summary>
    Public Function MotivoEmision() As DataTable
        Return Tabla_Parametros("SELECT CODMOTIVOEMISION AS Codigo, RTRIM(DESMOTIVOEMISION) AS Nombre FROM MOTIVOEMISION ORDER BY NUMMOTIVOEMISION")
    End Function

End Class
