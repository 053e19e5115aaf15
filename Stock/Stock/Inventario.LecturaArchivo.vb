' Loads a comma-separated stock count from a text file into the form's inventory grid. A link
' click first checks the header fields, then opens a file dialog whose path goes into the shared
' field directorio. LeerArchivo reads that file, merges repeated codes in dtArchivo, and sorts
' them into priced rows of detInventario or unmatched rows of dtNo. The grid dgDetalle is then
' bound to detInventario, and a second link lists what landed in dtNo. LeerArchivo must run only
' after directorio holds a path, and it empties directorio when done.
Imports System.IO
Imports System.Collections
Imports System.Data

Namespace stock
Partial Public Class Inventario
    Inherits System.Windows.Forms.Form

    Private Sub LeerArchivo()
        Dim linea As String
        Dim sr As StreamReader
        sr = File.OpenText(directorio) 'Abrimos el archivo
        Dim myArr As New ArrayList

        ' Each load replaces the previous one, so the detail rows, the merged file rows and the
        ' unmatched codes all start empty.
        detInventario.Rows.Clear()
        dtArchivo.Rows.Clear()
        dtNo.Rows.Clear()

        ' The whole file is buffered as lines first; ReadLine returns Nothing at end of file,
        ' which ends the loop and is never stored.
        Do
            linea = sr.ReadLine
            If Not linea Is Nothing Then
                myArr.Add(linea)
            End If
        Loop Until linea Is Nothing
        sr.Close()
        Dim encontrado As Integer = 0
        Dim i As Integer

        For i = 0 To myArr.Count - 1
            ' Each line must hold a code and a quantity separated by a comma. A line with no comma
            ' has no partes(1) and is skipped. CDec parses using the current culture.
            Dim partes() As String = Split(myArr.Item(i), ",") ' Partes contiene cada elemento de la linea de texto..
            If partes.Length < 2 Then Continue For
            ' Repeated codes are merged by exact string match, so lines "A,2" and "A,3" end as one
            ' row for A with quantity 5.
            For j = 0 To dtArchivo.Rows.Count - 1
                If partes(0) = dtArchivo.Rows(j).Item("CODIGO") Then
                    dtArchivo.Rows(j).Item("CANTIDAD") = CDec(dtArchivo.Rows(j).Item("CANTIDAD")) + CDec(partes(1))
                    encontrado = 1
                    Exit For
                End If
            Next

            ' A match sets encontrado to 1 and it is reset here, so each line starts unmatched. A
            ' new code gets LIN one past the current count, and its fields are then filled through
            ' that index, which is the row just appended.
            If encontrado = 0 Then
                Dim n As Integer = dtArchivo.Rows.Count + 1
                Dim nfila As DataRow
                nfila = dtArchivo.NewRow
                nfila("LIN") = n
                dtArchivo.Rows.Add(nfila)
                dtArchivo.Rows(n - 1).Item("CODIGO") = partes(0)
                dtArchivo.Rows(n - 1).Item("CANTIDAD") = partes(1)

            Else
                encontrado = 0
            End If

        Next
        Dim id_producto As Long = 0
        Dim costoproducto As Decimal = 0
        Dim dtProductos As New DataTable
        Dim costo As Decimal
        For i = 0 To dtArchivo.Rows.Count - 1
            ' A result above zero is taken as the key of an active product whose CODIGOBARRA
            ' equals the code; anything else sends the code and its merged quantity to dtNo.
            id_producto = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", dtArchivo.Rows(i).Item("CODIGO"), Principal.EmpCodigo & " AND PRODUCTOACTIVO = 1")
            If id_producto > 0 Then
                dtProductos.Rows.Clear()
                dtProductos = sentInventario.Productos_Datos(id_producto, Principal.EmpCodigo, TextBox2.Tag, tipocliente, TextBox6.Tag).Tables(0)
                CotizacionMonedaProducto()

                costoproducto = CDec(dtProductos.Rows(0).Item("ULTIMOCOSTO"))
                ' A zero last cost is raised to 1, so the row never carries a zero cost.
                If costoproducto = 0 Then costoproducto = 1
                ' When the Tag of TextBox10 differs from that of TextBox6, the cost is multiplied
                ' by the rate in TxtMoneda15 and divided by the one in TxtMoneda1, so a cost of 10
                ' with rates 5 and 2 gives 25. CDec needs both boxes to hold numbers in the
                ' current culture.
                If TextBox10.Tag <> TextBox6.Tag Then
                    Dim cotprov As Decimal = CDec(TxtMoneda15.Text)
                    Dim cotcosprom As Decimal = CDec(TxtMoneda1.Text)
                    costo = 0
                    costo = costoproducto * cotprov
                    costo = costo / cotcosprom
                Else
                    costo = costoproducto
                End If

                ' The table is added to myDataSet only once, since DataSet.Tables.Add raises an
                ' exception for a table that already belongs to a DataSet.
                If myDataSet.Tables.Contains("detInventario") = False Then
                    myDataSet.Tables.Add(detInventario)
                End If
                ' Lin numbers run from 1 because the table was cleared at the start; the new row
                ' is appended and then filled through index l - 1. UltimoCosto and Costo both
                ' receive the converted cost, while Costopromedio and Eliminado start at 0.
                Dim l As Integer = detInventario.Rows.Count + 1
                Dim nfila As DataRow
                nfila = detInventario.NewRow
                nfila("Lin") = l
                detInventario.Rows.Add(nfila)
                detInventario.Rows(l - 1).Item("CodProducto") = id_producto
                detInventario.Rows(l - 1).Item("Codigo") = dtArchivo.Rows(i).Item("CODIGO")
                detInventario.Rows(l - 1).Item("Descripcion") = dtProductos.Rows(0).Item("DESPRODUCTO")
                detInventario.Rows(l - 1).Item("Cantidad") = dtArchivo.Rows(i).Item("CANTIDAD")
                detInventario.Rows(l - 1).Item("UltimoCosto") = costo
                detInventario.Rows(l - 1).Item("Costopromedio") = 0
                detInventario.Rows(l - 1).Item("Costo") = costo
                detInventario.Rows(l - 1).Item("Eliminado") = 0
            Else
                Dim n As Integer = dtNo.Rows.Count + 1
                Dim nfila As DataRow
                nfila = dtNo.NewRow
                nfila("LIN") = n
                dtNo.Rows.Add(nfila)
                dtNo.Rows(n - 1).Item("CODIGO") = dtArchivo.Rows(i).Item("CODIGO")
                dtNo.Rows(n - 1).Item("CANTIDAD") = dtArchivo.Rows(i).Item("CANTIDAD")
            End If
        Next i
        MakeDataStyle()
        Try
            ' With rows, the grid is bound and the cursor is placed on the first cell; with none,
            ' its styles and source are cleared so no earlier rows remain shown. Any exception
            ' here is shown in full in a message box.
            If detInventario.Rows.Count <> 0 Then
                dgDetalle.DataSource() = myDataSet.tables("detInventario")
                Dim l As Integer = detInventario.Rows.Count - 1
                Dim cell As DataGridCell = New DataGridCell(0, 0)
                dgDetalle.CurrentCell = cell
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        ' Emptying the path means a later cancelled dialog leaves directorio empty, so
        ' LinkLabel1_LinkClicked shows its prompt instead of reading the same file again.
        directorio = ""
        TextBox9.Focus()
    End Sub

    ''' <summary>The caption stays empty: the getter gives an empty text, which Mono's windows need in place of Nothing.</summary>
    Public Overrides Property Text() As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    ''' <summary>
    ''' Only an OK result stores the chosen path and disposes the dialog; on cancel directorio keeps
    ''' its value, and the caller tests directorio rather than the Boolean returned here.
    ''' </summary>
    Private Function SeleccionarDirectorio() As Boolean
        Archivos = New OpenFileDialog

        Archivos.Title = "Seleccione el Archivo de origen...."
        Archivos.Filter = "Todos los Archivos de texto(*.txt)|*.txt|(*.txt)|*.txt"

        If Archivos.ShowDialog = DialogResult.OK Then
            directorio = Archivos.FileName  'ARCHIVO NUEVO
            Archivos.Dispose()
            Me.Refresh()
            SeleccionarDirectorio = True
        Else
            SeleccionarDirectorio = False
            Exit Function
        End If
    End Function
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Header fields are checked before any file is chosen, so no file is read while the header
        ' is incomplete.
        If ValidarCampos() Then
            SeleccionarDirectorio()
            If directorio <> "" Then
                Label6.Text = "Ubicación Archivo: " & directorio
                LeerArchivo()
            Else
                Label6.Text = ""
                Mensaje("Seleccione la Ubicación del archivo ...")
                LinkLabel1.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fields are checked in the order Sucursal, comprobante type, number and date. The first empty
    ''' one gets a message and the focus, and the rest are not checked.
    ''' </summary>
    Private Function ValidarCampos() As Boolean
        If TextBox2.Text = "" Then
            Mensaje("Ingrese una Sucursal")
            TextBox2.Focus()
            Return False
        End If
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Tipo de Comprobante")
            TextBox3.Focus()
            Return False
        End If
        If TextBox4.Text = "" Then
            Mensaje("Ingrese un número")
            TextBox4.Focus()
            Return False
        End If
        If TextBox5.Text = "" Then
            Mensaje("Ingrese la Fecha del Inventario")
            TextBox5.Focus()
            Return False
        End If
        Return True
    End Function
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' dtNo is filled only by LeerArchivo, so before any load, or when every code matched, a
        ' message is shown instead of the list.
        If dtNo.Rows.Count > 0 Then
            ProductosNoIngresados()
        Else
            Mensaje("No existen Códigos no ingresados por Archivo...")
        End If
    End Sub
    ''' <summary>The codes of the file that no active product has, with their quantities.</summary>
    Private Sub ProductosNoIngresados()
        Dim texto As String = "Códigos no ingresados:"
        For Each fila As DataRow In dtNo.Rows
            ' Each line shows a code and its merged quantity, separated by two spaces.
            texto &= vbNewLine & fila("CODIGO") & "  " & fila("CANTIDAD")
        Next
        MsgBox(texto, MsgBoxStyle.Information, "Inventario")
    End Sub


    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
End Class
End Namespace
