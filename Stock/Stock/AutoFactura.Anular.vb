' Voids the purchase whose code is typed in TextBox1, after checks and confirmation. The purchase
' is refused if any payment row exists for it in FACTURAPAGAR, or if its ESTADO is already 1. For
' electronic receipt types, the remote cancellation must succeed before the local void runs. A
' failed or declined remote step stops the whole operation. On success the form is cleared and the
' detail grid is rebuilt.
Imports System.Runtime.CompilerServices
Imports CrystalDecisions.CrystalReports.Engine
Imports FacturacionElectronica
Imports FacturacionElectronica.Ws
Imports Funcion
Imports Stock.BD

Namespace Stock
Partial Public Class AutoFactura
    Inherits System.Windows.Forms.Form

    Private Async Sub ANULAR()
        ' An empty box exits quietly; non-numeric text would still make CLng on the next line
        ' throw.
        If Not (TextBox1.Text.Length > 0) Then
            Exit Sub

        End If

        Dim num As Long = CLng(TextBox1.Text)
        ' A positive result from Maximo over FACTURAPAGAR rows for this purchase means payments
        ' were applied, so the void is blocked.
        If Not sentFuncion.Maximo("CODCOMPRA", "FACTURAPAGAR WHERE CODCOMPRA = " & num & " ") > 0 Then

            If sentFuncion.Validar_Tabla("ESTADO", "COMPRAS", "CODCOMPRA", CStr(num), EmpCodigo) = 1 Then
                Mensaje("Esta venta ya está anulada")
            Else
                Dim msg1 As frmMensaje = New frmMensaje
                msg1.lblMensaje.Text = "Desea anular el Comprobante"
                msg1.ShowDialog()

                If msg1.DialogResult = DialogResult.Yes Then
                    ' Keeps only the first three characters of NUMCOMPRA; for example,
                    ' "001-002-0000123" becomes "001".
                    Dim nroFactura As String = Mid(sentFuncion.Descripcion_Tabla("NUMCOMPRA", "COMPRAS", "CODCOMPRA", num, EmpCodigo), 1, 3)
                    Dim codigoTipoComprobante As Integer = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "COMPRAS", "CODCOMPRA =" & num & " -----", 1, 1)
                    Dim textoComprobante As Integer = sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigoTipoComprobante, EmpCodigo)

                    ' ELECTRONICO is held as an Integer, so any nonzero value takes the electronic
                    ' path.
                    If textoComprobante Then
                        Dim cdc As String = sentFuncion.Descripcion_Tabla("CDC", "COMPRASDE", "CODCOMPRA =" & num & " -----", 1, 1)
                        Dim frmCancelacion As frmMotivoCancelacion = New frmMotivoCancelacion(0)
                        frmCancelacion.ShowDialog()
                        If frmCancelacion.DialogResult = DialogResult.Yes Then
                            Dim eliminacionExitosaLocal As Boolean = False
                            eliminacionExitosaLocal = Await Cancelacion.AnularComprobante(cdc, frmCancelacion.cbxMotivoSET.Text, CInt(frmCancelacion.cbxMotivoSET.SelectedValue), nroFactura, AutoFacturaDE.getDatosTabla())
                            ' A failed remote cancellation returns before sentCompras.anular, so
                            ' the local record stays active.
                            If eliminacionExitosaLocal = False Then
                                frmCancelacion.Dispose()
                                msg1.Dispose()
                                Exit Sub
                            Else
                                frmCancelacion.Dispose()
                            End If
                        Else
                            frmCancelacion.Dispose()
                            msg1.Dispose()
                            Exit Sub
                        End If
                    End If

                    ' The electronic flag is passed as text, for example "1" or "0".
                    If sentCompras.anular(CLng(TextBox1.Text), SucCodigo, detCompra, detPaganza, CStr(textoComprobante)) Then
                        Mensaje("Comprobante anulado correctamente")
                        CargarDatos = True
                        limpiar()
                        limpiarDetalle()
                        cmdNuevo.Select()

                        ' Rebuilds the detail table structure and binds the grid to an empty
                        ' dataset.
                        Call MakeTable()
                        Call MakeDataStyle()
                        myDataSet = New DataSet("detVentas")
                        dgDetalle.DataSource = myDataSet.Tables("detVentas")

                    Else
                        Mensaje("El registro no se ha anulado")
                    End If
                End If
                msg1.Dispose()
            End If
        Else
            Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
        End If
    End Sub
End Class
End Namespace
