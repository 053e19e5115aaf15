Namespace Stock
''' <summary>
''' The types of expense of the accounts (Archivos > Tablas > Gasto Contable), on
''' sentTipoGasto.TipoGasto: each with its lines (TIPOGASTODET, code and description), which the
''' grid edits and Grabar saves with the type; a line is matched by its code. The type with
''' Prioridad is the one proposed; saving another with it takes it from the one that had it.
''' </summary>
Partial Public Class TipoGasto

    Private ReadOnly datosTipoGasto As New sentTipoGasto.TipoGasto

    Public Sub New()
        InitializeComponent()
        busqueda = {"TIPOGASTO", "DESTIPOGASTO", "CODTIPOGASTO", "NUMTIPOGASTO", "Buscar Gasto Contable"}
        DataGridView1.Columns.Add("Codigo", "Codigo")
        DataGridView1.Columns.Add("Descripcion", "Descripcion")
    End Sub

    Protected Overrides Function Codigos() As DataTable
        Return datosTipoGasto.DsRecorrerCodigo(EmpCodigo).Tables(0)
    End Function

    Protected Overrides Function Descripcion(ByVal cod As Long) As DataTable
        Return datosTipoGasto.DsRecorrerDescripcion(cod, EmpCodigo).Tables(0)
    End Function

    Protected Overrides Sub Mostrar(ByVal fila As DataRow)
        MyBase.Mostrar(fila)
        CheckBox1.Checked = Val(fila("PRIORIDAD").ToString) = 1
        For Each linea As DataRow In datosTipoGasto.DsRecorrerCodigoDet(EmpCodigo, codigo).Tables(0).Rows
            Dim det As DataTable = datosTipoGasto.DsRecorrerDescripcionDet(CLng(linea(0)), EmpCodigo).Tables(0)
            If det.Rows.Count > 0 Then DataGridView1.Rows.Add(det.Rows(0)("NUMTIPOGASTODET"), det.Rows(0)("DESTIPOGASTODET"))
        Next
    End Sub

    Protected Overrides Sub Limpiar()
        MyBase.Limpiar()
        CheckBox1.Checked = False
        DataGridView1.Rows.Clear()
    End Sub

    Protected Overrides Function Insertar() As Boolean
        Dim nuevo As Long = datosTipoGasto.Insertar(TextBox1.Text.Trim, TextBox2.Text.Trim, If(CheckBox1.Checked, 1, 0), UsuCodigo, EmpCodigo)
        Return nuevo <> 0 AndAlso GrabarDetalle(nuevo)
    End Function

    Protected Overrides Function Modificar() As Boolean
        Return datosTipoGasto.Modificar(TextBox1.Text.Trim, TextBox2.Text.Trim, If(CheckBox1.Checked, 1, 0), UsuCodigo, EmpCodigo) AndAlso GrabarDetalle(codigo)
    End Function

    ''' <summary>The lines with a code; one left without it is not saved.</summary>
    Private Function GrabarDetalle(ByVal cod As Long) As Boolean
        DataGridView1.EndEdit()
        Dim lineas As New DataTable("Detalle")
        lineas.Columns.Add("Codigo", GetType(String))
        lineas.Columns.Add("Descripcion", GetType(String))
        For Each linea As DataGridViewRow In DataGridView1.Rows
            If Not linea.IsNewRow AndAlso Convert.ToString(linea.Cells(0).Value).Trim <> "" Then lineas.Rows.Add(Convert.ToString(linea.Cells(0).Value).Trim.ToUpper, Convert.ToString(linea.Cells(1).Value).Trim.ToUpper)
        Next
        Return datosTipoGasto.GrabarColumnas(CInt(cod), UsuCodigo, EmpCodigo, lineas)
    End Function

    Protected Overrides Function Eliminar() As Boolean
        Return datosTipoGasto.Eliminar(codigo)
    End Function
End Class
End Namespace
