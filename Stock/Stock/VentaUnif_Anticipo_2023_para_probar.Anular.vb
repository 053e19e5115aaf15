' Cancels a sale from this form. The button handler first gets an authorized user and checks their
' access to the "Ventas" module, then awaits Anular. Anular refuses the cancellation if any
' product's last inventory date is later than the sale date, or if the sale already has related
' records (payments, ledger entries, cash, deliveries, distribution, preparation orders) or is
' already cancelled. For electronic voucher types it first cancels the document remotely and
' continues only on success. Then sentVentas.Anular updates the database and the form is cleared.
' Option Compare Text makes string comparisons in this file case-insensitive.
Option Compare Text

Imports BD.Funciones
Imports System.Data.SqlClient
Imports System.Deployment.Application
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel
Imports SentPC.detalleVenta
Imports Funcion.VarGlobales
Imports System.Web.UI.WebControls
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Activities.Expressions
Imports CrystalDecisions.ReportSource
Imports SentVentas.VentaUnif_Anticipo_2023_para_probar
Imports Funcion.ImprimirFactura
Imports System.Web.Configuration
Imports System.Data.OleDb
Imports System.Linq
Imports FacturacionElectronica
Imports CrystalDecisions.Shared
Imports System.Threading.Tasks

Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

#Region "Borrar"

    Private Async Function Anular() As Task
        ' An empty sale code means no sale is loaded, so nothing happens.
        If ((TxtCodventa.Text.Length > 0)) Then
            Dim longitudA As Integer = detVentas.Rows.Count
            ' The loop runs from 1 and reads row i - 1. An empty detail table skips the date check
            ' entirely.
            For i As Integer = 1 To longitudA
                ultimoinventario = ""
                ' An empty string means the product has no recorded inventory, so that product
                ' does not block the cancellation.
                ultimoinventario = sentfuncion.fechaUltimoInventario(detVentas.Rows(i - 1).Item("codproducto"), TxtSucursal.Tag)

                If ((ultimoinventario <> "")) Then
                    ' Both values are parsed with CDate. If the sale is dated one day before the
                    ' product's last inventory, the loop shows the product code and stops.
                    If CDate(TxtFechaVenta.Text) < CDate(ultimoinventario) Then
                        Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " + detVentas.Rows(i - 1).Item("codigo") + "...!")
                        Exit Function
                    End If
                End If
            Next
            Dim codigo As Long = TxtCodventa.Text
            ' Each check treats a maximum CODVENTA above zero in the filtered table as proof that
            ' a matching row exists. The checks run in this order, so the first matching table
            ' decides which message the user sees.
            If sentfuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codigo & " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
                Exit Function
            End If
            If sentfuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TxtCodventa.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
                Exit Function
            End If
            If sentfuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TxtCodventa.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya fue generado en el libro de ventas")
                Exit Function
            End If
            If sentfuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TxtCodventa.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya fue ingresado en Caja")
                Exit Function
            End If
            If sentfuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TxtCodventa.Text) & " And CODCONVENTAS Is Not NULL ") > 0 Then
                Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas")
                Exit Function
            End If
            If sentfuncion.Maximo("CODVENTA", "VENTASENTREGA WHERE CODVENTA = " & Val(TxtCodventa.Text) & " ") > 0 Then
                Mensaje("Primero debe eliminar la entrega de mercaderias de esta venta")
                Exit Function
            End If
            ' A return value of 1 is treated as "already cancelled".
            If sentfuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TxtCodventa.Text, EmpCodigo, True) = 1 Then
                Mensaje("Esta venta ya está anulada")
                Exit Function
            End If
            If sentfuncion.Maximo("CODVENTA", "REPARTODETALLE WHERE CODVENTA = " & Val(TxtCodventa.Text) & " ") > 0 Then
                Mensaje("Primero debe eliminar el reparto de mercaderias de esta venta")
                Exit Function
            End If
            If sentfuncion.Maximo("CODVENTA", "ORDENPREPARACION WHERE CODVENTA = " & Val(TxtCodventa.Text) & " ") > 0 Then
                Mensaje("Primero debe eliminar la orden de preparacion de esta venta")
                Exit Function
            End If
            ' Explicit confirmation is only asked for after every blocking check has passed.
            Dim frm As frmMensaje = New frmMensaje
            frm.lblMensaje.Text = "Desea anular el Comprobante"
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.Yes Then
                ' The sale's voucher type is looked up first, so that its ELECTRONICO flag can
                ' pick the path below.
                Dim nrotipocomprobantesbit As Integer = sentfuncion.Descripcion_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA =" & codigo & " -----", 1, 1, True)
                Dim electronico As Integer = sentfuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", nrotipocomprobantesbit, 1, True)
                ' Any nonzero flag sends the sale through remote electronic cancellation before
                ' the local one.
                If electronico <> 0 Then
                    ' The CDC stored for the sale identifies the electronic document to cancel.
                    Dim CDC As String = sentfuncion.Descripcion_Tabla("CDC", "VENTASDE", "CODVENTA =" & codigo & " -----", 1, 1, True)
                    Dim formMotivoAnulacion As New FacturacionElectronica.frmMotivoCancelacion(0)
                    formMotivoAnulacion.ShowDialog()

                    If formMotivoAnulacion.DialogResult = DialogResult.Yes Then
                        ' Passes the CDC, the chosen reason's text and value, the first three
                        ' characters of the sale number and VentaDE.getDatosTabla, and awaits a
                        ' Boolean result.
                        Dim anulacionExitosa = Await FacturacionElectronica.Cancelacion.AnularComprobante(CDC, formMotivoAnulacion.cbxMotivoSET.Text, formMotivoAnulacion.cbxMotivoSET.SelectedValue,
                                                 TxtNumVenta.Text.Trim().Substring(0, 3), FacturacionElectronica.VentaDE.getDatosTabla)
                        ' On success, control falls through to the local cancellation. On failure,
                        ' both dialogs are disposed and the local record is left untouched.
                        If anulacionExitosa Then
                        Else
                            formMotivoAnulacion.Dispose()
                            frm.Dispose()
                            Exit Function
                        End If
                    Else
                        ' If the reason dialog is not confirmed with Yes, nothing is cancelled
                        ' remotely or locally.
                        formMotivoAnulacion.Dispose()
                        frm.Dispose()
                        Exit Function
                    End If
                    formMotivoAnulacion.Dispose()

                End If
                ' The local cancellation gets the detail and payment tables along with currency,
                ' exchange rate, customer and total values, and returns whether it succeeded.
                If sentVentas.Anular(TxtCodventa.Text, TxtSucursal.Tag, detVentas, detCobranza, TxtTipoComprobante.Tag, EmpCodigo, TxtNumVenta.Text, TxtMonedaPrincipal.Tag, TxtCotizacion1.TxtMonedaBase, TxtCotizacion2.TxtMonedaBase, TxtFechaVenta.Text, TxtCliente.Tag, LblCliente.Text, TxtTotalFactura.TxtMonedaBase, UsuCodigo) Then
                    Mensaje("Comprobante anulado correctamente")
                    CargarDatos = True
                    ' After success the form and detail are cleared and the grid is rebound to
                    ' detVentas.
                    Limpiar()
                    LimpiarDetalle()
                    MakeDataStyleConColor()
                    DgDetalle.DataSource = detVentas
                Else
                    Mensaje("El registro no se ha anulado")
                End If
            End If
            frm.Dispose()
        End If

    End Function


#End Region


#Region "Borrar"

    Private Async Sub CmdAnular_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAnular.Click
        ' Reset first, so a failed or denied authorization cannot leave an earlier user recorded.
        UsuarioVenta = 0
        Dim frmAcceso As New AccesoAutorizado
        frmAcceso.ShowDialog()

        If frmAcceso.Tag = True Then
            ModuloCodigo = "Ventas"
            ' Permission is checked for the user identified in the authorization dialog
            ' (TextBox1.Tag), not the logged-in user.
            If sentfuncion.Entrar_OpciondeMenu(frmAcceso.TextBox1.Tag, ModuloCodigo, EmpCodigo, NumSistemas) = False Then
                MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", vbCritical + vbOKOnly, "Control de Acceso")
                Exit Sub
            End If

            UsuarioVenta = frmAcceso.TextBox1.Tag
            ' Disabled before the await, so further clicks cannot start a second cancellation
            ' while this one is running.
            CmdAnular.Enabled = False
            Await Anular()

        Else
            MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", vbCritical + vbOKOnly, "Control de Acceso")
        End If
    End Sub

#End Region


End Class
End Namespace
