' Handles the transport part of a customer remision form: the vehicle and destination city boxes,
' the confirmation of the remision data panel, printing, and the record buttons. Both text boxes
' use the same key filter, where an asterisk opens a table lookup. The lookup leaves the chosen
' key in Campo_clave_tablas, and sentFuncion then turns that key into the code and description
' shown. Enter moves focus along vehicle, then city, then Fecha1. The record buttons only forward
' to the form's Grabar, Cancelar, Nuevo, Eliminar and Buscar procedures.
Namespace Stock
Partial Public Class RemisionCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves a column from a table by key column, key value and EmpCodigo; it fills the visible
    ''' code and description after a lookup.
    ''' </summary>
    Private sentFuncion As Funcion.Funcion
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents txtVehiculo As System.Windows.Forms.TextBox
    Friend WithEvents lblVehiculo As System.Windows.Forms.Label
    Friend WithEvents PanelFE As System.Windows.Forms.Panel
    Friend WithEvents TxtResponsableremision As System.Windows.Forms.TextBox
    Friend WithEvents TxtResponsablecosto As System.Windows.Forms.TextBox
    Friend WithEvents TxtCondicionnegociacion As System.Windows.Forms.TextBox

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub TextBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
    End Sub
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
    End Sub
    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged
    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub TextBox12_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
    End Sub
    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
    End Sub

    Private Sub txtVehiculo_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Filters vehicle keystrokes: any character outside CadenaTemp, and the asterisk itself, ends
    ''' with IdTexto at 0 and is swallowed. For example, '%' is not in the set, so InStr returns 0
    ''' and the key is discarded.
    ''' </summary>
    Private Sub txtVehiculo_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtVehiculo.KeyPress
        Dim IdTexto As Short
        IdTexto = Asc(e.KeyChar)

        ' Allowed input is letters including Spanish accented ones, digits, the symbols / & # @,
        ' backspace, Enter, space and asterisk; space and asterisk come after vbCr in the set.
        Dim CadenaTemp As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"
        If InStr(CadenaTemp, Chr(IdTexto)) = 0 Then   'Si no encuentra (instr) el caracter(que toco el usuario lo rechaza
            IdTexto = 0
        Else
            ' Enter (13) stays in the set and is not swallowed; it only moves focus to the
            ' destination city.
            If IdTexto = 13 Then
                txtCiudadDestino.Focus()
            End If
            ' Asterisk (42) is zeroed first, so it never reaches the text, and then opens the
            ' vehicle search.
            If IdTexto = 42 Then
                IdTexto = 0
                Buscar_Tabla("VEHICULOS", "DESVEHICULO", "CODVEHICULO", "NUMVEHICULO", "Buscar VEHICULO", "", "", "", "", "", "", "", "", "", "", "", "")

                ' Campo_clave_tablas is read right after the search; 0 counts as no choice and
                ' leaves Tag, text and label as they were.
                If Campo_clave_tablas <> 0 Then
                    ' Tag keeps the key; the box shows NUMVEHICULO and the label shows
                    ' DESVEHICULO, both fetched by that key for EmpCodigo.
                    txtVehiculo.Tag = Campo_clave_tablas
                    txtVehiculo.Text = sentFuncion.Descripcion_Tabla("NUMVEHICULO", "VEHICULOS", "CODVEHICULO", txtVehiculo.Tag, EmpCodigo)
                    lblVehiculo.Text = sentFuncion.Descripcion_Tabla("DESVEHICULO", "VEHICULOS", "CODVEHICULO", txtVehiculo.Tag, EmpCodigo)
                End If
            End If
        End If
        If IdTexto = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub BtnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles BtnAceptar.Click
        ' All three Tags must be non-zero; Or evaluates every comparison. If any is zero, the
        ' panel stays on top and visible, and focus goes to the cost box.
        If TxtResponsableremision.Tag = 0 Or TxtResponsablecosto.Tag = 0 Or TxtCondicionnegociacion.Tag = 0 Then
            Mensaje("Verifique los datos de la remision", Nothing)
            PanelFE.BringToFront()
            PanelFE.Visible = True
            TxtResponsablecosto.Focus()
            Exit Sub
        End If
        ' Once the data is complete, the panel is hidden and focus moves to cmdGrabar, so saving
        ' is the next step.
        PanelFE.SendToBack()
        PanelFE.Visible = False
        Me.cmdGrabar.Focus()
    End Sub

    Private Sub cmdImprimir_Click(sender As System.Object, e As System.EventArgs) Handles cmdImprimir.Click
        Dim EEE1 As System.EventArgs

        ' An empty TextBox1 is taken as an unsaved comprobante, so printing stops here.
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        ' Runs the TextBox3_Validated handler directly before TextBox5 is tested. EEE1 is never
        ' assigned, so it is passed as Nothing.
        TextBox3_Validated(Me, EEE1)
        ' Only the exact text "0" in TextBox5 allows printing; any other value shows the annulled
        ' message.
        If TextBox5.Text = "0" Then
            Imprimir()
        Else
            Mensaje("Este comprobante no se puede imprimir porque se encuentra anulado", WinPopup1)
        End If
    End Sub

    ''' <summary>
    ''' This handler and the four below have no Handles clause here; each one only calls the
    ''' matching form procedure.
    ''' </summary>
    Private Sub cmdGrabar_Click_1(sender As System.Object, e As System.EventArgs)
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click_1(sender As System.Object, e As System.EventArgs)
        Cancelar()
    End Sub

    Private Sub cmdNuevo_Click_1(sender As System.Object, e As System.EventArgs)
        Nuevo()
    End Sub

    Private Sub cmdEliminar_Click_1(sender As System.Object, e As System.EventArgs)
        Eliminar()
    End Sub

    Private Sub cmdBuscar_Click_1(sender As System.Object, e As System.EventArgs)
        Buscar()
    End Sub

    Private Sub txtCiudadDestino_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCiudadDestino.TextChanged

    End Sub

    ''' <summary>
    ''' Same filter as the vehicle box. Enter moves focus to Fecha1, and asterisk searches the
    ''' ciudadfe table instead.
    ''' </summary>
    Private Sub txtCiudadDestino_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCiudadDestino.KeyPress
        Dim IdTexto As Short
        IdTexto = Asc(e.KeyChar)

        Dim CadenaTemp As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"
        If InStr(CadenaTemp, Chr(IdTexto)) = 0 Then   'Si no encuentra (instr) el caracter(que toco el usuario lo rechaza
            IdTexto = 0
        Else
            If IdTexto = 13 Then
                Fecha1.Focus()
            End If
            If IdTexto = 42 Then
                IdTexto = 0
                Buscar_Tabla("ciudadfe", "DEScuidad", "CODciudad", "NUMciudad", "Buscar ciudadfe", "", "", "", "", "", "", "", "", "", "", "", "")

                ' As with the vehicle, a zero key from the search leaves the city Tag, text and
                ' lblCiudad unchanged.
                If Campo_clave_tablas <> 0 Then
                    txtCiudadDestino.Tag = Campo_clave_tablas
                    txtCiudadDestino.Text = sentFuncion.Descripcion_Tabla("NUMciudad", "ciudadfe", "CODciudad", txtCiudadDestino.Tag, EmpCodigo)
                    lblCiudad.Text = sentFuncion.Descripcion_Tabla("DEScuidad", "ciudadfe", "CODciudad", txtCiudadDestino.Tag, EmpCodigo)
                End If
            End If
        End If
        If IdTexto = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
