' Part of a stock-entry form: it applies a fabrication order to matching detail rows, takes the
' branch entry from the keyboard through a lookup dialog or validation, binds default cost-centre
' and expense-type values, and fills product fields from a search. The lookups share the
' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas fields that
' Buscar_Tabla_Ultimo leaves behind, where a key of 0 means nothing was chosen. Description
' lookups go through sentFuncion, scoped by EmpCodigo.
Imports Funcion
Namespace stock
Partial Public Class IngresoPTerminado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' After a Yes answer, each detCompra row whose Codigo gives codigomadre through
    ''' Cadenas.Extrae(…, 1, 6) gets the order in OrdenFabricacion. Rows that don't match are left
    ''' as they were.
    ''' </summary>
    Public Sub aplicarOF(ByVal codigomadre As String, ByVal [of] As String)
        Dim f As New frmMensaje
        f.lblMensaje.Text() = "Desea aplicar esta O.F. a los códigos correspondientes"
        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.Yes Then
            If detCompra.Rows.Count > 0 Then
                Dim h As Integer
                Dim can As Integer
                can = detCompra.Rows.Count
                ' h runs from 1 to the row count and indexes with h - 1, so with 3 rows it touches
                ' rows 0, 1 and 2.
                For h = 1 To can
                    ' madretabla is not declared here, so each pass overwrites a shared field,
                    ' which keeps the last row's value after the loop.
                    madretabla = Cadenas.Extrae(detCompra.Rows(h - 1).Item("Codigo"), 1, 6)
                    If madretabla = codigomadre Then detCompra.Rows(h - 1).Item("OrdenFabricacion") = [of]
                Next
            End If
        End If
        ' Reached whatever the answer was, so the dialog is freed on both paths.
        f.Dispose()
    End Sub
    ''' <summary>
    ''' Enter (13) moves focus to TextBox2, and '*' (42) opens the branch search.
    ''' </summary>
    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Tecla As Int16
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox2.Focus()

        End If
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL",
                    "DESSUCURSAL",
                    "CODSUCURSAL",
                    "NUMSUCURSAL",
                    "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
            ' A nonzero key means a branch was chosen: Tag takes the key and Text the visible
            ' number, and the label is looked up by CODSUCURSAL.
            If Not Campo_clave_tablas = 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label30.Text() = Me.sentFuncion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            End If
            ' Zeroing Tecla makes the check below set Handled, so the '*' never reaches the text
            ' box.
            Tecla = 0
        End If


        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox8_Validated(sender As Object, e As EventArgs) Handles TextBox8.Validated

        If TextBox8.Text.Trim.Length = 0 Then
            Mensaje("Debe especificar la sucursal...")
            TextBox8.Focus()
        Else
            ' The typed number is turned into the CODSUCURSAL key. A result that Val reads as 0
            ' counts as not found.
            TextBox8.Tag = Me.sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox8.Text.Trim, EmpCodigo)
            If Val(TextBox8.Tag) = 0 Then
                Mensaje("Codigo no existe...")
                TextBox8.Focus()
                Label30.Text() = ""
            Else

                ' This lookup goes by NUMSUCURSAL, the typed number, unlike the key press path,
                ' which goes by the key.
                Label30.Text() = Me.sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox8.Text.Trim, EmpCodigo)
            End If
        End If

    End Sub
    Private Sub CentroCostoPredeterminado()
        Try
            Dim centroc As New DataSet
            centroc = sentFuncion.Predeterminado("CODCENTRO", "NUMCENTRO", "DESCENTRO", "CENTROCOSTO", EmpCodigo, "PRIORIDAD")
            ' Clearing first lets the method run again, because binding the same property twice
            ' raises an error.
            TextBox13.DataBindings.Clear()
            TextBox13.DataBindings.Add(New Binding("Text", centroc, "Table.NUMCENTRO"))
            TextBox13.DataBindings.Add(New Binding("Tag", centroc, "Table.CODCENTRO"))

        Catch

        Finally
            ' Finally also runs when the load failed and the empty Catch hid the error, so a
            ' failure shows this message too.
            If TextBox13.Text = "" Then
                Mensaje("No existe un centro de costo predeterminado, por favor ingrese uno")
            End If
        End Try

    End Sub
    Private Sub tipogastodetPredeterminado()
        Dim fallo As Boolean = False
        Try
            Dim tipogasto As New DataSet
            tipogasto = sentFuncion.Predeterminado("CODTIPOGASTODET", "NUMTIPOGASTODET", "DESTIPOGASTODET", "TIPOGASTODET", EmpCodigo, "PREDETERMINADO")
            TextBox14.DataBindings.Clear()
            TextBox14.DataBindings.Add(New Binding("Text", tipogasto, "Table.NUMTIPOGASTODET"))
            TextBox14.DataBindings.Add(New Binding("Tag", tipogasto, "Table.CODTIPOGASTODET"))

        Catch ex As Exception
            ' fallo stops a load error from also showing the missing-default message.
            fallo = True
            Mensaje(ex.Message)
        Finally
            If Not fallo AndAlso TextBox14.Text = "" Then
                Mensaje("No existe un tipo de gasto predeterminado, por favor ingrese uno")
            End If
        End Try

    End Sub
    Private Sub BuscarProductos()
        Dim txt As String = TxtMoneda1.Text
        txt = txt.Replace(".", "")
        txt = txt.Replace(",", ".")
        If txt = "0" Then txt = "1"
        ' On a pick, the barcode column fills TextBox9 and the description fills TextBox10.
        ' Nothing changes if the search returns key 0.
        Buscar_Tabla_Ultimo("PRODUCTOS P ",
                "P.DESPRODUCTO",
                "P.CODPRODUCTO",
                "P.CODIGOBARRA", "", "", "", "", "", "", "", "", "", "", "", "")
        If Not Campo_clave_tablas = 0 Then

            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas


        End If
        Dim noex As String
    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub
    Private Sub TextBox8_TextChanged(sender As Object, e As EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                ' Down arrow moves focus to TextBox2, the same as Enter in the key press handler.
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub TextBox11_TextChanged(sender As Object, e As EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda3.TextChanged

    End Sub
End Class
End Namespace
