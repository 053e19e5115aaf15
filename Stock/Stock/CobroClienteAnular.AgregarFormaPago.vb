Imports System.Data.SqlClient
Imports System.Math
Imports Funcion.Funcion


Namespace Stock
Partial Public Class CobroClienteAnular
    Inherits System.Windows.Forms.Form

#Region "Campos Formas de Cobro"
    Private SimboloMonedaRecibo As String
    Private EstadoFP As Integer 'solo se utiliza en Formas de pagos y contiene el estado de las formas de cobros
    Private LineaFP As Integer
    Private EstadoChe As Integer 'para saber si se va a modificar 
    Private EstadoDep As Integer 'para saber si se va a modificar 
    Private CotizacionFallo As Boolean
#End Region

    Friend WithEvents lblDiferencia As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label


    Private Sub TextBox51_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox51.Validated  'Tipo de cobro 
        Dim codigo As Long
        Dim desc As String
        ' A payment type is only accepted once the receipt amount is entered.
        If Me.TxtMoneda1.Text.Length = 0 Then
            Mensaje("Ingrese del Recibo")
            Me.TxtMoneda1.Focus()
        Else
            If Me.TextBox51.Text.Length > 0 Then
                Me.TextBox51.Text = Me.TextBox51.Text.ToUpper
                Me.TextBox24.Text = ""
                ' Only payment types flagged for collections (COBRANZAS = 1) are accepted. The
                ' code is uppercased first so lower-case input matches.
                codigo = sentFuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "COBRANZAS = 1 AND NUMFORCOBRO", Me.TextBox51.Text, Principal.EmpCodigo)
                ' A code that is not found stores 0 in the Tag. The duplicate check in AgregarFP
                ' compares against this Tag.
                Me.TextBox51.Tag = codigo
                If codigo = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    Me.TextBox51.Focus()
                    Exit Sub
                Else
                    desc = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", Me.TextBox51.Text, Principal.EmpCodigo)
                    Me.TextBox24.Text = desc
                    'cuando estoy en modofp2 no se carga ni la moneda  ni su descripcion. Una vez cargada la moneda no se debe modificar 
                    Me.TextBox50.Tag = Me.TextBox6.Tag
                    Me.TextBox50.Text = Me.TextBox6.Text
                    Me.TextBox25.Text = Me.Label12.Text
                End If
        
            End If
        End If
    End Sub

    Private Sub TextBox50_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox50.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        ' An asterisk opens the currency search, but only while cmdGrabar is enabled.
        If keyAscii = 42 And cmdGrabar.Enabled = True Then
            Dim DsBuscador As New DataSet

            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            ' Clear before Add for the same reason: a second binding on Text would be rejected.
            Me.TextBox50.DataBindings.Clear()
            DsBuscador.Dispose()
            DsBuscador.Clear()
            ' Val turns an empty or non-numeric key from the search into 0, so the lookup then
            ' returns no row.
            DsBuscador = sentFuncion.DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(MdBuscador.Campo_clave_tablas), Principal.EmpCodigo)
            Me.TextBox50.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsBuscador, "Table.NUMCODIGO"))
            Me.TextBox50.Text = Me.TextBox50.Text.Trim
            ' The Tag keeps the chosen currency code, because the Text only holds the number shown
            ' to the user.
            Me.TextBox50.Tag = MdBuscador.Campo_clave_tablas 'para que retenga el codigo de la moneda tipoCobro 
            e.Handled = True
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox50_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox50.Validated  'moneda de la Forma de cobro
        Dim codigo As Long
        Dim desc As String
        Me.TextBox50.Text = Me.TextBox50.Text.ToUpper
        Me.TextBox25.Text = ""
        If Me.TextBox50.Text.Length > 0 Then
            codigo = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox50.Text, Principal.EmpCodigo)
            ' The Tag is set before the checks below, so a failed lookup leaves 0 in it. The later
            ' steps read this Tag.
            Me.TextBox50.Tag = codigo
            If codigo = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                Me.TextBox50.Focus()
                Exit Sub
            Else
                desc = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox50.Text, Principal.EmpCodigo)
                Me.TextBox25.Text = desc
                ' The rate is loaded first, then the balance and the decimal places for the new
                ' currency code, unless the rate lookup failed.
                MonedaCotizacion()
                If CotizacionFallo Then
                    Me.TextBox50.Focus()
                    Exit Sub
                End If
                SaldoRecibo()
                txtMonedaDecimal(DecimalMoneda(TextBox50.Tag))

            End If
        End If
    End Sub

    Private Sub MonedaCotizacion()
        CotizacionFallo = False
        Try
            Dim existe As New DataSet
            ' The rate is fetched for the currency code in TextBox50.Tag and the date in TextBox9.
            ' The Tag must already hold the Long code set by TextBox50_Validated.
            existe = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, CType(Me.TextBox50.Tag, Long), Me.TextBox9.Text)
            ' Old bindings are removed first, because WinForms rejects a second binding on the
            ' same Text property.
            Me.TxtMoneda5.DataBindings.Clear()
            Me.TxtMoneda6.DataBindings.Clear()
            Me.TxtMoneda5.DataBindings.Add(New System.Windows.Forms.Binding("Text", existe, "Table.Cotizacion1Compra"))
            Me.TxtMoneda6.DataBindings.Add(New System.Windows.Forms.Binding("Text", existe, "Table.Cotizacion2Compra"))
            TxtMoneda5.TextoSQL(Me.TxtMoneda5.Text)
            TxtMoneda6.TextoSQL(Me.TxtMoneda6.Text)
        Catch ex As Exception
            CotizacionFallo = True
            Me.TxtMoneda5.DataBindings.Clear()
            Me.TxtMoneda6.DataBindings.Clear()
            Me.TxtMoneda5.Text = ""
            Me.TxtMoneda6.Text = ""
            Mensaje(ex.Message)
        Finally
            ' The Catch above reports any lookup or binding error and clears the rates. This
            ' check reports a missing rate for the date when the lookup succeeded.
            ' Either empty rate field triggers it.
            If Not CotizacionFallo AndAlso (Me.TxtMoneda5.Text.Length = 0 Or Me.TxtMoneda6.Text.Length = 0) Then Mensaje("No existe una cotización cargada para la fecha " & TextBox9.Text & " , por favor ingrese una")
        End Try
    End Sub

    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        'TxtMoneda5
        If keyAscii = 13 Then
            Me.TxtMoneda4.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        'TxtMoneda6
        If keyAscii = 13 Then
            Me.TxtMoneda4.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        'TxtMoneda4
        If keyAscii = 13 Then
            Me.cmdGrabar2.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A line is added and the fields are then cleared for the next entry.
    ''' </summary>
    Private Sub AceptaFP()
        AgregarFP()
        AgregarNuevaFP()
    End Sub

    Public Sub AgregarFP()
        If Me.TextBox51.Text.Length = 0 Then
            Mensaje("Ingrese Forma de Cobro")
            Me.TextBox51.Focus()
            Exit Sub
        End If
        If Me.TextBox50.Text.Length = 0 Then
            Mensaje("Ingrese la Moneda")
            Me.TextBox50.Focus()
            Exit Sub
        End If
        If Me.TxtMoneda4.Text.Length = 0 Then
            Mensaje("Ingrese Importe de Forma de Cobro")
            Me.TxtMoneda4.Focus()
            Exit Sub
        End If
        Dim ImporteFP As Decimal = CDec(TxtMoneda4.Text)
        ' Zero and negative amounts are both rejected.
        If ImporteFP <= 0 Then
            Mensaje("Ingrese Importe de Forma de Cobro")
            Me.TxtMoneda4.Focus()
            Exit Sub
        End If
        If Me.TxtMoneda5.Text.Length = 0 Then
            Mensaje("Ingrese Cotizacion")
            Me.TxtMoneda5.Focus()
            Exit Sub
        End If
        Dim CotizacionFP As Decimal = CDec(TxtMoneda5.Text)

        'Valida para que no pueda grabar detallada en una forma de cobro los mismos datos que ya existe ingresada.
        If (Me.TextBox51.Text.Trim = "EFE") Then
            Dim c As Integer
            For c = 0 To detFormaCobro.Rows.Count - 1
                ' This duplicate check runs only for cash ("EFE"). It matches rows on the type
                ' code and currency code held in the Tags. The match is ignored while row c is
                ' selected in the grid, so a line can be saved over itself.
                If (detFormaCobro.Rows(c).Item("CodTipoCobro") = Val(Me.TextBox51.Tag)) And (detFormaCobro.Rows(c).Item("CodMoneda") = Val(Me.TextBox50.Tag)) And (Not dgformas.IsSelected(c)) Then
                    'si existe, y el datagrid par ala FP es distinto de la selecionada, entonces no me lo permite grabar, porque ya lo tengo ingresado.
                    Mensaje("La Forma de Cobro ya fue ingresada en el detalle")
                    Me.TextBox51.Focus()
                    Exit Sub
                End If
            Next
        End If

        ' The detail table and grid style are rebuilt, then the grid is rebound so the new line
        ' shows.
        MakeDatasetFormaCobro()
        MakeStyleFormaCobro()
        'myDataSet hace referencia al dataset detFormasCobro
        dgformas.DataSource = myDataSet.tables("detFormaCobro")
    End Sub

    Public Sub AgregarNuevaFP()
        Me.limpiarFP()
        Me.TextBox51.Focus()
    End Sub

    Private Sub limpiarFP()
        Me.TextBox50.Text = ""  'moneda
        Me.TextBox51.Text = ""  'tipo de cobro
        ' Rates and amount are reset to "0" rather than empty, so the CDec conversions at the top
        ' of AgregarFP still parse after a clear.
        Me.TxtMoneda5.Text = CStr(0) 'cotizacion
        Me.TxtMoneda6.Text = CStr(0)
        Me.TxtMoneda4.Text = CStr(0) 'importe 
        Me.TextBox24.Text = ""  'tipo de cobro descripcion
        Me.TextBox25.Text = ""  'moneda descripcion        
        ' The labels are rebuilt with the receipt's currency symbol as a suffix.
        Me.Label22.Text = "Total " & SimboloMonedaRecibo
        Me.lblDiferencia.Text = "Vuelto" & SimboloMonedaRecibo
        Me.TextBox7.Text = ""  'numero de banco del cheque 
        Me.TextBox8.Text = ""  'nombre del banco
        Me.TextBox11.Text = ""  ' numero del cheque 
        Me.TextBox13.Text = ""  '/ vencimiento del cheque
        Me.TextBox14.Text = ""  'librador del cheque
        ' Cheque, deposit, card and cash-box fields are hidden after a clear.
        Me.TextBox7.Visible = False
        Me.TextBox8.Visible = False
        Me.TextBox11.Visible = False
        Me.TextBox13.Visible = False
        Me.TextBox14.Visible = False
        Me.Label60.Visible = False
        Me.Label61.Visible = False
        Me.Label63.Visible = False
        Me.Label64.Visible = False
        Me.Label21.Visible = False
        Me.Label31.Visible = False
        Me.Label32.Visible = False
        Me.TextBox31.Text = ""
        Me.TextBox31.Visible = False
        Me.TextBox15.Text = ""
        Me.TextBox16.Text = ""
        Me.TextBox22.Text = ""
        Me.TextBox15.Visible = False
        Me.TextBox16.Visible = False
        Me.TextBox22.Visible = False
        Me.Label17.Visible = False
        Me.Label18.Visible = False
        Me.TextBox26.Text = ""
        ' A Tag of 0 means no voucher type is chosen.
        Me.TextBox26.Tag = 0
        Me.TextBox27.Text = ""
        Me.TextBox28.Text = ""
        Me.TextBox26.Visible = False
        Me.TextBox27.Visible = False
        Me.TextBox28.Visible = False
        Me.TextBox29.Text = ""
        Me.TextBox29.Visible = False
        Me.TextBox32.Text = ""
        ' A Tag of 0 means no cash box is chosen.
        Me.TextBox32.Tag = 0
        Me.TextBox32.Visible = False
        Me.TextBox33.Text = ""
        Me.TextBox33.Visible = False
    End Sub
    Public Sub CargarLineaFP()
        'al cargar las variables de una linea seleccionada 
        Me.TextBox51.Text = detFormaCobro.Rows(LineaFP - 1).Item("TipoCobro")
        Me.TextBox51.Tag = detFormaCobro.Rows(LineaFP - 1).Item("CodTipoCobro")
        Me.TextBox50.Text = detFormaCobro.Rows(LineaFP - 1).Item("Moneda")     'Moneda
        Me.TextBox50.Tag = detFormaCobro.Rows(LineaFP - 1).Item("CodMoneda")
        Me.TxtMoneda5.Text = detFormaCobro.Rows(LineaFP - 1).Item("Cotizacion1")  'Cotizacion
        Me.TxtMoneda6.Text = detFormaCobro.Rows(LineaFP - 1).Item("Cotizacion2")
        Me.TxtMoneda4.Text = detFormaCobro.Rows(LineaFP - 1).Item("Importe") 'Importe

        ' EstadoFP values are 0 = initialised, 1 = adding, 2 = modifying.
        EstadoFP = 2 'solo se utiliza en Formas de pagos y contiene el estado de las formas de cobros 0=inicializado 1=agregando 2=modificando

        Me.TextBox7.Text = detFormaCobro.Rows(LineaFP - 1).Item("NumBanco") 'numero de banco del cheque 
        Me.TextBox7.Tag = detFormaCobro.Rows(LineaFP - 1).Item("CodBanco")
        Me.TextBox8.Text = detFormaCobro.Rows(LineaFP - 1).Item("DesBanco")  'nombre del banco
        Me.TextBox13.Text = detFormaCobro.Rows(LineaFP - 1).Item("Vencimiento")  '/ vencimiento del cheque
        Me.TextBox14.Text = detFormaCobro.Rows(LineaFP - 1).Item("Librador")  'librador del cheque

        Me.TextBox32.Tag = detFormaCobro.Rows(LineaFP - 1).Item("numcaja")
        Me.TextBox32.Text = detFormaCobro.Rows(LineaFP - 1).Item("numEROcaja")
        Me.TextBox33.Text = detFormaCobro.Rows(LineaFP - 1).Item("DESCRIPCIONCAJA")

        ' Only "DEP" reads NumeroDeposito and CodCredito and marks the deposit as being modified.
        ' Every other type, cash and card included, reads NumeroCheque into TextBox11 and sets
        ' EstadoChe.
        If detFormaCobro.Rows(LineaFP - 1).Item("TipoCobro") = "DEP" Then
            Me.TextBox11.Text = detFormaCobro.Rows(LineaFP - 1).Item("NumeroDeposito") '' numero del Deposito
            Me.credito = detFormaCobro.Rows(LineaFP - 1).Item("CodCredito")
            Me.EstadoDep = 2 'para Deposito 
        Else   'Cheque
            Me.TextBox11.Text = detFormaCobro.Rows(LineaFP - 1).Item("NumeroCheque") '' numero del cheque 
            Me.EstadoChe = 2 'para cheque
        End If

        Me.TextBox15.Text = detFormaCobro.Rows(LineaFP - 1).Item("NumTarjeta") 'tipo de tarjeta
        Me.TextBox15.Tag = detFormaCobro.Rows(LineaFP - 1).Item("CodTarjeta")
        Me.TextBox16.Text = detFormaCobro.Rows(LineaFP - 1).Item("NumeroTarjeta") 'numero de de tarjeta
        Me.TextBox26.Text = detFormaCobro.Rows(LineaFP - 1).Item("TipCom")
        Me.TextBox26.Tag = detFormaCobro.Rows(LineaFP - 1).Item("CodTipCom")
        Me.TextBox28.Text = detFormaCobro.Rows(LineaFP - 1).Item("NroCredito")
        Me.TextBox29.Text = detFormaCobro.Rows(LineaFP - 1).Item("DesDefinido")
        Me.TextBox51.Focus()
        ' LineaCobro keeps the 0-based row index, one less than LineaFP.
        Me.LineaCobro = LineaFP - 1
    End Sub

End Class
End Namespace
