Namespace Stock
''' <summary>
''' The concepts of the stock adjustments (Archivos > Tablas > Concepto de Ajuste), on
''' SentConcepto.SentConcepto. The concept with Prioridad is the one the adjustments propose;
''' saving another with it takes it from the one that had it. A concept is changed by its number.
''' </summary>
Partial Public Class Concepto

    Private ReadOnly datosConcepto As New SentConcepto.SentConcepto

    Public Sub New()
        InitializeComponent()
        busqueda = {"CONCEPTO", "DESCONCEPTO", "CODCONCEPTO", "NUMCONCEPTO", "Buscar Concepto"}
    End Sub

    Protected Overrides Function Codigos() As DataTable
        Return datosConcepto.DsRecorrerCodigo(EmpCodigo).Tables(0)
    End Function

    Protected Overrides Function Descripcion(ByVal cod As Long) As DataTable
        Return datosConcepto.DsRecorrerDescripcion(cod, EmpCodigo).Tables(0)
    End Function

    Protected Overrides Sub Mostrar(ByVal fila As DataRow)
        MyBase.Mostrar(fila)
        CheckBox1.Checked = Val(fila("PRIORIDAD").ToString) = 1
    End Sub

    Protected Overrides Sub Limpiar()
        MyBase.Limpiar()
        CheckBox1.Checked = False
    End Sub

    Protected Overrides Function Insertar() As Boolean
        Return datosConcepto.Insertar(TextBox1.Text.Trim, TextBox2.Text.Trim, If(CheckBox1.Checked, "1", "0"), UsuCodigo, EmpCodigo) <> 0
    End Function

    Protected Overrides Function Modificar() As Boolean
        Return datosConcepto.Modificar(TextBox1.Text.Trim, TextBox2.Text.Trim, If(CheckBox1.Checked, "1", "0"), UsuCodigo, EmpCodigo) <> 0
    End Function

    Protected Overrides Function Eliminar() As Boolean
        Return datosConcepto.Eliminar(codigo)
    End Function
End Class
End Namespace
