Namespace Stock
''' <summary>
''' The families of products (Archivos > Tablas > Grupos > Familia, the first grouping, PRODUCTO1),
''' on SentFamilia.frmFamilia. A family is changed by its internal code.
''' </summary>
Public Class Familia
    Inherits MantenimientoTabla

    Private ReadOnly datosFamilia As New SentFamilia.frmFamilia

    Public Sub New()
        Name = "Familia"
        Text = "Familia"
        busqueda = {"FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia"}
    End Sub

    Protected Overrides Function Codigos() As DataTable
        Return datosFamilia.DsRecorrerCodigo(EmpCodigo).Tables(0)
    End Function

    Protected Overrides Function Descripcion(ByVal cod As Long) As DataTable
        Return datosFamilia.DsRecorrerDescripcion(cod, EmpCodigo).Tables(0)
    End Function

    Protected Overrides Function Insertar() As Boolean
        Return datosFamilia.Insertar(TextBox1.Text.Trim, TextBox2.Text.Trim, UsuCodigo, EmpCodigo)
    End Function

    Protected Overrides Function Modificar() As Boolean
        Return datosFamilia.Modificar(CStr(codigo), TextBox2.Text.Trim, UsuCodigo, EmpCodigo)
    End Function

    Protected Overrides Function Eliminar() As Boolean
        Return datosFamilia.Eliminar(codigo)
    End Function
End Class
End Namespace
