' Copies this form's branch, client, document-type, currency and total fields onto a new
' CobroCliente or CobroAutomaticoCliente form. It sets the "NC" collection method and the client's
' collector, puts the given amount into the payment fields, and then either shows the collection
' form for manual entry or saves it directly through Grabar_CNN2. EnviarDEElectronica sends a
' saved document through the FacturacionElectronica library when its document type is marked
' electronic, and prints it when the receipt event fires. The rest are key and validation handlers
' for the branch and motive fields, plus a reader that takes ipMaquina2 from Total2.xml next to
' the executable.
Imports Funcion.Funcion
Imports System
Imports System.Xml
Imports TxtMoneda.TxtMoneda
Imports System.IO
Imports Funcion
Imports FnFE
Namespace stock
Partial Public Class Devolucion_Telveza
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Fills a CobroCliente with this form's data and the given amount, then shows it modally so
    ''' the user finishes and saves the collection. The form is disposed once the dialog closes.
    ''' </summary>
    Public Function aplicaCuentaCorriente(ByVal importe As Decimal)
        Dim frmCobro As New CobroCliente
        frmCobro.Nuevo()
        ' Each Text/Tag pair copies both the visible number and the key kept in Tag, because the
        ' collection form's lookups and saves work from Tag.
        frmCobro.TextBox2.Text = TextBox11.Text
        frmCobro.TextBox2.Tag = TextBox11.Tag
        frmCobro.Label9.Text = Label30.Text
        frmCobro.TextBox3.Text = TextBox2.Text
        frmCobro.TextBox3.Tag = TextBox2.Tag
        frmCobro.Label10.Text = Label19.Text
        frmCobro.TextBox4.Text = TextBox3.Text
        frmCobro.TextBox4.Tag = TextBox3.Tag
        frmCobro.Label11.Text = Label20.Text
        frmCobro.TextBox5.Text = TextBox4.Text
        frmCobro.TextBox9.Text = TextBox5.Text
        frmCobro.TextBox30.Text = TextBox5.Text
        frmCobro.TextBox6.Text = TextBox6.Text
        frmCobro.TextBox6.Tag = TextBox6.Tag
        frmCobro.Label12.Text = Label21.Text
        ' Both totals go through implicit String-to-Decimal conversion, so a blank or non-numeric
        ' total throws InvalidCastException before the collection form opens.
        Dim totalG As Decimal = TxtMoneda1.Text
        Dim totalE As Decimal = TxtMoneda2.Text
        frmCobro.TxtMoneda25.TextoSQL(totalG)
        frmCobro.TxtMoneda26.TextoSQL(totalE)
        frmCobro.TxtMoneda1.Text = importe
        frmCobro.TxtMoneda3.Text = importe
        frmCobro.TextBox51.Text = "NC"
        frmCobro.TextBox24.Text = ""
        ' Validar_Tabla looks up the CODFORCOBRO key for number "NC" in TIPOFORMACOBRO for the
        ' current company. The If below treats a result of 0 as "not found".
        frmCobro.TextBox51.Tag = sentFuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frmCobro.TextBox51.Text, EmpCodigo, "")
        ' When the lookup fails, a message is shown and focus is set, but execution carries on, so
        ' the collection form still opens with an empty method description.
        If frmCobro.TextBox51.Tag = 0 Then
            Mensaje("Codigo de forma de cobro no existe...Verifique!!!")
            frmCobro.TextBox51.Focus()
        Else
            frmCobro.TextBox24.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frmCobro.TextBox51.Text, EmpCodigo)
        End If
        frmCobro.TextBox50.Text = TextBox6.Text
        frmCobro.TextBox50.Tag = TextBox6.Tag
        frmCobro.TextBox25.Text = Label21.Text
        frmCobro.TxtMoneda5.Text = TxtMoneda1.Text
        frmCobro.TxtMoneda6.Text = TxtMoneda2.Text
        frmCobro.TxtMoneda4.Text = importe
        ' The collector is resolved in a chain, and each step feeds the next. The client number
        ' gives CODCOBRADOR from CLIENTES, that code gives NUMCOBRADOR, and that number gives the
        ' trimmed collector name. If the client is unknown, the later lookups receive that failed
        ' result.
        frmCobro.TextBox10.Tag = sentFuncion.Validar_Tabla("CODCOBRADOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, "")
        frmCobro.TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", frmCobro.TextBox10.Tag, EmpCodigo)
        frmCobro.Label16.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "NUMCOBRADOR", frmCobro.TextBox10.Text, EmpCodigo)
        frmCobro.TextBox26.Visible = True
        frmCobro.TextBox27.Visible = True
        frmCobro.TextBox28.Visible = True
        frmCobro.TextBox26.Text = TextBox3.Text
        frmCobro.TextBox26.Tag = TextBox3.Tag
        frmCobro.TextBox27.Text = Label20.Text
        frmCobro.TextBox28.Text = TextBox4.Text
        ' cargaFormaPago runs only after every field above has been set. ShowDialog blocks until
        ' the user closes the collection form.
        frmCobro.cargaFormaPago()
        frmCobro.ShowDialog()
        frmCobro.Dispose()
    End Function
    ''' <summary>
    ''' Does the same field transfer as aplicaCuentaCorriente, but on a CobroAutomaticoCliente with
    ''' no dialog. It loads the applied invoices and saves right away, applying the amount without
    ''' user input.
    ''' </summary>
    Public Function aplicaCuentaCorrienteAFacturaEspecificada(ByVal importe As Decimal)
        Dim frmCobro As New CobroAutomaticoCliente
        frmCobro.Nuevo()
        frmCobro.TextBox2.Text = TextBox11.Text
        frmCobro.TextBox2.Tag = TextBox11.Tag
        frmCobro.Label9.Text = Label30.Text
        frmCobro.TextBox3.Text = TextBox2.Text
        frmCobro.TextBox3.Tag = TextBox2.Tag
        frmCobro.Label10.Text = Label19.Text
        frmCobro.TextBox4.Text = TextBox3.Text
        frmCobro.TextBox4.Tag = TextBox3.Tag
        frmCobro.Label11.Text = Label20.Text
        frmCobro.TextBox5.Text = TextBox4.Text
        frmCobro.TextBox9.Text = TextBox5.Text
        frmCobro.TextBox30.Text = TextBox5.Text
        frmCobro.TextBox6.Text = TextBox6.Text
        frmCobro.TextBox6.Tag = TextBox6.Tag
        frmCobro.Label12.Text = Label21.Text
        Dim totalG As Decimal = TxtMoneda1.Text
        Dim totalE As Decimal = TxtMoneda2.Text
        frmCobro.TxtMoneda25.TextoSQL(totalG)
        frmCobro.TxtMoneda26.TextoSQL(totalE)
        frmCobro.TxtMoneda1.Text = importe
        frmCobro.TxtMoneda3.Text = importe
        frmCobro.TextBox51.Text = "NC"
        frmCobro.TextBox24.Text = ""
        frmCobro.TextBox51.Tag = sentFuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frmCobro.TextBox51.Text, EmpCodigo, "")
        If frmCobro.TextBox51.Tag = 0 Then
            Mensaje("Codigo de forma de cobro no existe...Verifique!!!")
            frmCobro.TextBox51.Focus()
        Else
            frmCobro.TextBox24.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frmCobro.TextBox51.Text, EmpCodigo)
        End If
        frmCobro.TextBox50.Text = TextBox6.Text
        frmCobro.TextBox50.Tag = TextBox6.Tag
        frmCobro.TextBox25.Text = Label21.Text
        frmCobro.TxtMoneda5.Text = TxtMoneda1.Text
        frmCobro.TxtMoneda6.Text = TxtMoneda2.Text
        frmCobro.TxtMoneda4.Text = importe
        frmCobro.TextBox10.Tag = sentFuncion.Validar_Tabla("CODCOBRADOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, "")
        frmCobro.TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", frmCobro.TextBox10.Tag, EmpCodigo)
        frmCobro.Label16.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "NUMCOBRADOR", frmCobro.TextBox10.Text, EmpCodigo)
        frmCobro.TextBox26.Visible = True
        frmCobro.TextBox27.Visible = True
        frmCobro.TextBox28.Visible = True
        frmCobro.TextBox26.Text = TextBox3.Text
        frmCobro.TextBox26.Tag = TextBox3.Tag
        frmCobro.TextBox27.Text = Label20.Text
        frmCobro.TextBox28.Text = TextBox4.Text
        frmCobro.cargaFormaPago()
        ' existeVenta is placed in TextBox1.Tag before cargaFacturasAplicadas_CNN2 and Grabar_CNN2
        ' run. This is the only step that sets it; aplicaAutomatico skips it and is otherwise the
        ' same sequence.
        frmCobro.TextBox1.Tag = existeVenta
        frmCobro.cargaFacturasAplicadas_CNN2()
        frmCobro.Grabar_CNN2()
        frmCobro.Dispose()
    End Function
    ''' <summary>
    ''' Runs the same automatic sequence as aplicaCuentaCorrienteAFacturaEspecificada, loading
    ''' applied invoices and saving immediately, but it leaves TextBox1.Tag at whatever Nuevo left.
    ''' </summary>
    Public Function aplicaAutomatico(ByVal importe As Decimal)
        Dim frmCobro As New CobroAutomaticoCliente
        frmCobro.Nuevo()
        frmCobro.TextBox2.Text = TextBox11.Text
        frmCobro.TextBox2.Tag = TextBox11.Tag
        frmCobro.Label9.Text = Label30.Text
        frmCobro.TextBox3.Text = TextBox2.Text
        frmCobro.TextBox3.Tag = TextBox2.Tag
        frmCobro.Label10.Text = Label19.Text
        frmCobro.TextBox4.Text = TextBox3.Text
        frmCobro.TextBox4.Tag = TextBox3.Tag
        frmCobro.Label11.Text = Label20.Text
        frmCobro.TextBox5.Text = TextBox4.Text
        frmCobro.TextBox9.Text = TextBox5.Text
        frmCobro.TextBox30.Text = TextBox5.Text
        frmCobro.TextBox6.Text = TextBox6.Text
        frmCobro.TextBox6.Tag = TextBox6.Tag
        frmCobro.Label12.Text = Label21.Text
        Dim totalG As Decimal = TxtMoneda1.Text
        Dim totalE As Decimal = TxtMoneda2.Text
        frmCobro.TxtMoneda25.TextoSQL(totalG)
        frmCobro.TxtMoneda26.TextoSQL(totalE)
        frmCobro.TxtMoneda1.Text = importe
        frmCobro.TxtMoneda3.Text = importe
        frmCobro.TextBox51.Text = "NC"
        frmCobro.TextBox24.Text = ""
        frmCobro.TextBox51.Tag = sentFuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frmCobro.TextBox51.Text, EmpCodigo, "")
        If frmCobro.TextBox51.Tag = 0 Then
            Mensaje("Codigo de forma de cobro no existe...Verifique!!!")
            frmCobro.TextBox51.Focus()
        Else
            frmCobro.TextBox24.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frmCobro.TextBox51.Text, EmpCodigo)
        End If
        frmCobro.TextBox50.Text = TextBox6.Text
        frmCobro.TextBox50.Tag = TextBox6.Tag
        frmCobro.TextBox25.Text = Label21.Text
        frmCobro.TxtMoneda5.Text = TxtMoneda1.Text
        frmCobro.TxtMoneda6.Text = TxtMoneda2.Text
        frmCobro.TxtMoneda4.Text = importe
        frmCobro.TextBox10.Tag = sentFuncion.Validar_Tabla("CODCOBRADOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, "")
        frmCobro.TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", frmCobro.TextBox10.Tag, EmpCodigo)
        frmCobro.Label16.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "NUMCOBRADOR", frmCobro.TextBox10.Text, EmpCodigo)
        frmCobro.TextBox26.Visible = True
        frmCobro.TextBox27.Visible = True
        frmCobro.TextBox28.Visible = True
        frmCobro.TextBox26.Text = TextBox3.Text
        frmCobro.TextBox26.Tag = TextBox3.Tag
        frmCobro.TextBox27.Text = Label20.Text
        frmCobro.TextBox28.Text = TextBox4.Text
        frmCobro.cargaFormaPago()
        frmCobro.cargaFacturasAplicadas_CNN2()
        frmCobro.Grabar_CNN2()
        frmCobro.Dispose()
    End Function
    ''' <summary>
    ''' Fills a CobroCliente like aplicaCuentaCorriente, but saves it directly instead of showing
    ''' it. It fixes the check-list selection and TextBox12 first and does not load applied
    ''' invoices.
    ''' </summary>
    Public Function aplicaReciboaCuenta(ByVal importe As Decimal)
        Dim frmCobro As New CobroCliente
        frmCobro.Nuevo()
        frmCobro.TextBox2.Text = TextBox11.Text
        frmCobro.TextBox2.Tag = TextBox11.Tag
        frmCobro.Label9.Text = Label30.Text
        frmCobro.TextBox3.Text = TextBox2.Text
        frmCobro.TextBox3.Tag = TextBox2.Tag
        frmCobro.Label10.Text = Label19.Text
        frmCobro.TextBox4.Text = TextBox3.Text
        frmCobro.TextBox4.Tag = TextBox3.Tag
        frmCobro.Label11.Text = Label20.Text
        frmCobro.TextBox5.Text = TextBox4.Text
        frmCobro.TextBox9.Text = TextBox5.Text
        frmCobro.TextBox30.Text = TextBox5.Text
        frmCobro.TextBox6.Text = TextBox6.Text
        frmCobro.TextBox6.Tag = TextBox6.Tag
        frmCobro.Label12.Text = Label21.Text
        Dim totalG As Decimal = TxtMoneda1.Text
        Dim totalE As Decimal = TxtMoneda2.Text
        frmCobro.TxtMoneda25.TextoSQL(totalG)
        frmCobro.TxtMoneda26.TextoSQL(totalE)
        frmCobro.TxtMoneda1.Text = importe
        frmCobro.TxtMoneda3.Text = importe
        frmCobro.TextBox51.Text = "NC"
        frmCobro.TextBox24.Text = ""
        frmCobro.TextBox51.Tag = sentFuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frmCobro.TextBox51.Text, EmpCodigo, "")
        If frmCobro.TextBox51.Tag = 0 Then
            Mensaje("Codigo de forma de cobro no existe...Verifique!!!")
            frmCobro.TextBox51.Focus()
        Else
            frmCobro.TextBox24.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", frmCobro.TextBox51.Text, EmpCodigo)
        End If
        frmCobro.TextBox50.Text = TextBox6.Text
        frmCobro.TextBox50.Tag = TextBox6.Tag
        frmCobro.TextBox25.Text = Label21.Text
        frmCobro.TxtMoneda5.Text = TxtMoneda1.Text
        frmCobro.TxtMoneda6.Text = TxtMoneda2.Text
        frmCobro.TxtMoneda4.Text = importe
        frmCobro.TextBox10.Tag = sentFuncion.Validar_Tabla("CODCOBRADOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, "")
        frmCobro.TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", frmCobro.TextBox10.Tag, EmpCodigo)
        frmCobro.Label16.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "NUMCOBRADOR", frmCobro.TextBox10.Text, EmpCodigo)
        frmCobro.TextBox26.Visible = True
        frmCobro.TextBox27.Visible = True
        frmCobro.TextBox28.Visible = True
        frmCobro.TextBox26.Text = TextBox3.Text
        frmCobro.TextBox26.Tag = TextBox3.Tag
        frmCobro.TextBox27.Text = Label20.Text
        frmCobro.TextBox28.Text = TextBox4.Text

        ' Both items are unchecked before item 0 is checked, leaving item 0 checked, item 1
        ' unchecked, and item 1 selected. The Double arguments narrow implicitly to Integer. The
        ' list must hold at least two items, or SetItemChecked throws ArgumentOutOfRangeException.
        frmCobro.CheckedListBox1.SetItemChecked(CDbl(0), False)
        frmCobro.CheckedListBox1.SetItemChecked(CDbl(1), False)
        frmCobro.CheckedListBox1.SetItemChecked(CDbl(0), True)
        frmCobro.CheckedListBox1.SelectedIndex = CDbl(1)

        ' TextBox12 is set to "0" before cargaFormaPago and Grabar_CNN2, so the save sees that
        ' value and not whatever Nuevo left.
        frmCobro.TextBox12.Text = "0"
        frmCobro.cargaFormaPago()
        frmCobro.Grabar_CNN2()
        frmCobro.Dispose()
    End Function

    ''' <summary>
    ''' Sends the document whose key is coddevcompra as an electronic document, but only when the
    ''' ELECTRONICO flag of the document type in TextBox3.Tag is 1. Any other value, including a
    ''' failed lookup returning 0, skips sending entirely.
    ''' </summary>
    Private Sub EnviarDEElectronica(coddevcompra As Long)
        Dim tipocomp = CShort(sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo, ""))

        If tipocomp = 1 Then

            Dim ProcesarDE As FacturacionElectronica.IDocumentoElectronico
            ProcesarDE = New FacturacionElectronica.DevolucionDE(EmpCodigo)

            Mensaje("Se esta iniciando el envio a la SET de este DE")
            ' The handler is attached before processing starts so the receipt event is caught. It
            ' doubles single quotes in the CDC before building the SQL, looks up CODDEVOLUCION for
            ' that CDC, and passes it to ImprimirNCElectronica.
            AddHandler ProcesarDE.ProcesarDE.DocumentoElectronicoRecibido, Sub(cdc As String)
                                                                               ImprimirNCElectronica(sentFuncion.ExecuteScalar("SELECT CODDEVOLUCION FROM DEVOLUCIONDE WHERE CDC = '" & Replace(cdc, "'", "''") & "'"))


                                                                           End Sub

            ' When Asincrono is 0, the single key goes to the synchronous processor. Any other
            ' value uses the table-based asynchronous entry point below.
            If FacturacionElectronica.Configuracion.config.Asincrono = 0 Then
                Dim resulSync As Threading.Tasks.Task
                resulSync = New Task(Sub()
                                         ProcesarDE.ProcesarDocumentoElectronicoSincrono(coddevcompra, True)

                                     End Sub)
                ' RunSynchronously executes the Task on the calling thread. In both branches the
                ' UI thread therefore blocks until processing, including any receipt handler, has
                ' finished.
                resulSync.RunSynchronously()
            Else
                ' Takes the first three characters of the trimmed TextBox4 text as the
                ' emission-motive code. Text shorter than three characters makes Substring throw
                ' ArgumentOutOfRangeException.
                Dim cod_motivoemi = TextBox4.Text.Trim.Substring(0, 3)
                Dim dt As DataTable
                ' The asynchronous entry point takes a table of keys, so a one-column
                ' CODDEVOLUCION table is built holding just this document's key as its only row.
                dt = FuncionFE.makeDataTable(New String() {"CODDEVOLUCION"})

                dt.Rows.Add(coddevcompra)

                Dim ResulAsync As Threading.Tasks.Task
                ResulAsync = New Task(Sub()
                                          ProcesarDE.ProcesarDocumentoElectronicoAsincrono(dt, cod_motivoemi, TextBox3.Tag, FacturacionElectronica.Ws.TipoProcesado.Sincrono, True)

                                      End Sub)

                ResulAsync.RunSynchronously()
            End If

        End If

    End Sub
    ''' <summary>
    ''' In the branch field, Enter moves focus to TextBox2 and "*" opens the SUCURSAL search. A key
    ''' code of 0 is swallowed; all other keys pass through unchanged.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox2.Focus()
            e.Handled = True
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursales", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A Campo_clave_tablas of 0 means nothing was picked in the search, so Tag, Text and
            ' Label30 keep their previous values.
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Reads Total2.xml from the directory of the running assembly and copies the value of the
    ''' configuration/Usuario "add" entry whose key is ipMaquina2 into IpMaquina2. If several
    ''' entries match, the last one wins; if none match, IpMaquina2 keeps its previous value.
    ''' </summary>
    Sub capturaIpmaquina2()
        Dim el_ensamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim ruta_ejecucion As String = el_ensamblado.Location
        Dim nombre_exe As String = ruta_ejecucion
        nombre_exe = System.IO.Path.GetDirectoryName(ruta_ejecucion)
        Dim archivo_xml As New FileInfo(nombre_exe & "\Total2.xml")
        Dim AppXML As New XmlDocument
        AppXML.Load(archivo_xml.FullName)
        ' A missing file throws on Load, and a missing configuration or Usuario element leaves
        ' Item returning Nothing, which throws when iterated. The name check skips comments and
        ' other non-"add" nodes. An "add" element without a key attribute makes GetNamedItem
        ' return Nothing and throws.
        For Each element As XmlNode In AppXML.Item("configuration").Item("Usuario")
            If element.Name = "add" Then
                If element.Attributes.GetNamedItem("key").Value = "ipMaquina2" Then
                    IpMaquina2 = element.Attributes.GetNamedItem("value").Value
                End If
            End If
        Next
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated

    End Sub

    ''' <summary>
    ''' Any character not found in StringCadena is turned into 0 and then swallowed by Case 0. Enter
    ''' (13) and "*" (42) therefore only work if StringCadena contains them. Enter moves focus to
    ''' cmdGrabar, and "*" opens the emission-motive search restricted to CODTIPOMOTIVO = 5.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        Select Case KeyAscii
            Case 13 : cmdGrabar.Focus()
            Case 42
                Buscar_Tabla("MOTIVOEMISION", "DESMOTIVOEMISION", "CODMOTIVOEMISION", "NUMMOTIVOEMISION", "Buscar Motivo Emision", "CODTIPOMOTIVO = 5 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox18.Tag = Campo_clave_tablas
                    TextBox18.Text = Campo_numero_tablas
                    Label26.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            Case 0 : e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Keeps TextBox18.Tag at 0 whenever no valid motive is entered. Blank text clears Label26 and
    ''' Tag. An unknown number shows a message and clears Text, Tag and Label26. A known number
    ''' fills Label26 with its description.
    ''' </summary>
    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        If TextBox18.Text.Trim <> "" Then
            ' The type filter is prefixed to the key-column argument, so the number match only
            ' finds motives with CODTIPOMOTIVO = 5. Descripcion_Tabla below uses the same prefix
            ' so the label matches the validated row.
            TextBox18.Tag = sentFuncion.Validar_Tabla("CODMOTIVOEMISION", "MOTIVOEMISION", " CODTIPOMOTIVO = 5 AND NUMMOTIVOEMISION", TextBox18.Text, EmpCodigo, "")
            If TextBox18.Tag = 0 Then
                MsgBox("Codigo No Existe!!!")
                TextBox18.Tag = 0
                TextBox18.Text = ""
                Label26.Text = ""
            Else
                Label26.Text = sentFuncion.Descripcion_Tabla("DESMOTIVOEMISION", "MOTIVOEMISION", "CODTIPOMOTIVO = 5 AND NUMMOTIVOEMISION", TextBox18.Text, EmpCodigo)
            End If
        Else
            Label26.Text = ""
            TextBox18.Tag = 0
        End If
    End Sub
End Class
End Namespace
