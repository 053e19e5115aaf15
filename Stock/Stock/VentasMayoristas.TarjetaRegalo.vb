' Handles gift cards sold through the wholesale sales form. A scanned card is checked against
' TARJETAREGALO for the branch, its product is loaded into the detail entry controls, and the card
' is recorded in the in-memory table dtTDJRegalo, keyed by detail line through the Lin column.
' MakeTableTDJ must build dtTDJRegalo before any other routine here writes to it.
' ExistenciaTarjetadeRegalo drives the flow and hands an accepted card to AgregarTDJ, which
' rejects repeated card numbers and otherwise appends a row via MakeDataSetTDJ and calls
' agregarDetalle. RecuperarTarjetaRegalo rebuilds the table from a stored sale, and the closing
' handler asks for supervisor approval before an unsaved sale is discarded.
Imports System.Windows.Forms
Imports SentVentas.Ventas
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class VentasMayoristas
    Inherits System.Windows.Forms.Form

    ' Linea & Estado de Detalle
    Public Function EanValido(ByVal Ean As String) As Boolean
        ' Checks the last digit of Ean as a check digit. Every earlier character is weighted 1 at
        ' odd positions and 3 at even ones, and the check digit is (10 - sum mod 10) mod 10.
        ' Example "1230": 1*1 + 2*3 + 3*1 = 10, 10 mod 10 = 0, (10 - 0) mod 10 = 0, which matches
        ' the final "0", so the result is True. Each character is converted implicitly to Integer,
        ' so any character that is not a digit raises a conversion error.
        Dim intI, inTemp, intT As Integer

        intT = 0
        For intI = 1 To Len(Ean) - 1
            inTemp = Mid(Ean, intI, 1)
            intT = intT + inTemp * IIf(intI Mod 2 = 0, 3, 1)
        Next intI
        EanValido = (Strings.Right(Ean, 1) = (10 - (intT Mod 10)) Mod 10)
    End Function

    Private Sub TextBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.Click

    End Sub
    Private Sub TxtMoneda3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.MouseEnter


    End Sub


    Private Sub ExistenciaTarjetadeRegalo(ByVal numtarjetaTDJ As Long, ByVal codigotarjeta As String)
        Dim codtarjeta As Long
        Dim fechaven As String
        Dim cant As Decimal
        ' Looks the card up in the branch the form belongs to first. Only when that returns 0 does
        ' it retry with the branch held in TextBox17.Tag.
        codtarjeta = sentFuncion.ExecuteScalar("SELECT ISNULL(CODTARJETA,0) FROM TARJETAREGALO where NUMTARJETA = " & numtarjetaTDJ & " AND CODSUCURSAL = " & codSucursalPertenece)
        If codtarjeta = 0 Then
            codtarjeta = sentFuncion.ExecuteScalar("SELECT ISNULL(CODTARJETA,0) FROM TARJETAREGALO where NUMTARJETA = " & numtarjetaTDJ & " AND CODSUCURSAL = " & TextBox17.Tag)
        End If

        If codtarjeta <> 0 Then
            ' Despite its name, fechaven receives CANTIDADDIAS, the day count from the card's lot.
            ' It is passed on as the CantDiaVen value.
            fechaven = sentFuncion.ExecuteScalar("SELECT CANTIDADDIAS FROM TARJETAREGALO TR INNER JOIN LOTESTARJETAS LT ON TR.CODLOTETARJETA = LT.CODLOTETARJETA WHERE TR.NUMTARJETA = " & numtarjetaTDJ)
            ' A card can be sold only while CODVENTA is null or 0. Any other value means it is
            ' already tied to a sale.
            If sentFuncion.ExecuteScalar("SELECT ISNULL(CODVENTA,0) FROM TARJETAREGALO where NUMTARJETA = " & numtarjetaTDJ) = 0 Then
                ''cantidad derepente cambia
                cant = 1
                TextBox9.Text = Principal.funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOORIGINAL", Val(codigotarjeta), Principal.EmpCodigo)
                TextBox9.Tag = Principal.funcion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", Val(codigotarjeta), Principal.EmpCodigo)
                ' vueltaregalo stays 1 only while the two validation handlers below run. It is
                ' reset to 0 right after them.
                vueltaregalo = 1 '' para que no se consulte por el codigo de producto q es codigo de tarjeta
                ' Calls the product box's validation directly, as if the user had typed the
                ' product. This fills the rest of the detail fields for the card's product.
                TextBox9_Validated(Nothing, Nothing)
                TxtMoneda3.Text = cant
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                ' The filter points at the line being edited when EstadoDetalle is 2, otherwise at
                ' the next new line (detail count + 1). This is the same Lin rule MakeDataSetTDJ
                ' uses when storing the card.
                If Me.EstadoDetalle = 2 Then
                    dtTDJRegalo.DefaultView.RowFilter = "Lin = " & Me.Linea & " and CodProducto = " & TextBox9.Tag
                Else
                    dtTDJRegalo.DefaultView.RowFilter = "Lin = " & detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox9.Tag
                End If
                TxtMoneda3_Validated(Nothing, Nothing)
                vueltaregalo = 0
                ' The value left in TxtMoneda4 after quantity validation becomes the card's
                ' amount. Zero or an empty value aborts the card and clears the entry.
                If Val(TxtMoneda4.Text) > 0 Then
                    AgregarTDJ(codtarjeta, numtarjetaTDJ, TxtMoneda4.Text, fechaven)
                    TextBox9.Focus()
                Else
                    limpiarDetalle()
                    codtarjeta = 0
                    numtarjetaTDJ = 0
                    fechaven = 0
                    Principal.Mensaje("El producto no tiene asignado precio para la venta", WinPopup1)
                    TextBox9.Focus()
                End If
            Else
                Principal.Mensaje("Esta Tarjeta ya fue vendida, Favor Verificar", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            Principal.Mensaje("Esta Tarjeta no se encuentra disponible para el uso en esta sucursal", WinPopup1)
            limpiarDetalle()
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Lin ties each card to a detail line. Monto is kept as text. The cheque, bank and account
    ''' columns copy payment data from Principal when a card is added. CodDebito is filled only when
    ''' a stored sale is reloaded.
    ''' </summary>
    Private Sub MakeTableTDJ()
        dtTDJRegalo = New DataTable("dtTDJRegalo")
        Dim columnLin, columnCodTarjeta, columnNumTarjeta, columnMonto, columnCodProducto, columnCantDiaVen, columnCodDebito, columnCodTipoDebito, columnNumcuenta, columnNombreBene,
        columnCodTipoCheque, columnCodBanco, columnCodUbicacion As DataColumn
        columnLin = New DataColumn("Lin", GetType(Long))
        columnCodTarjeta = New DataColumn("CodTarjeta", GetType(Long))
        columnNumTarjeta = New DataColumn("NumTarjeta", GetType(Long))
        columnMonto = New DataColumn("Monto", GetType(String))
        columnCodProducto = New DataColumn("CodProducto", GetType(Long))
        columnCantDiaVen = New DataColumn("CantDiaVen", GetType(Long))
        columnCodDebito = New DataColumn("CodDebito", GetType(Long))
        columnCodTipoDebito = New DataColumn("CodTipoDebito", GetType(Long))
        columnNumcuenta = New DataColumn("Numcuenta", GetType(String))
        columnNombreBene = New DataColumn("NombreBene", GetType(String))
        columnCodTipoCheque = New DataColumn("CodTipoCheque", GetType(Long))
        columnCodBanco = New DataColumn("CodBanco", GetType(Long))
        columnCodUbicacion = New DataColumn("CodUbicacion", GetType(Long))
        dtTDJRegalo.Columns.Add(columnLin)
        dtTDJRegalo.Columns.Add(columnCodTarjeta)
        dtTDJRegalo.Columns.Add(columnNumTarjeta)
        dtTDJRegalo.Columns.Add(columnMonto)
        dtTDJRegalo.Columns.Add(columnCodProducto)
        dtTDJRegalo.Columns.Add(columnCantDiaVen)
        dtTDJRegalo.Columns.Add(columnCodDebito)
        dtTDJRegalo.Columns.Add(columnCodTipoDebito)
        dtTDJRegalo.Columns.Add(columnNumcuenta)
        dtTDJRegalo.Columns.Add(columnNombreBene)
        dtTDJRegalo.Columns.Add(columnCodTipoCheque)
        dtTDJRegalo.Columns.Add(columnCodBanco)
        dtTDJRegalo.Columns.Add(columnCodUbicacion)

    End Sub

    ''' <summary>
    ''' Appends an empty row and then fills the last row. Lin follows the editing or new-line rule,
    ''' and CodDebito is left empty for a newly sold card.
    ''' </summary>
    Private Sub MakeDataSetTDJ(ByVal codtarjeta As Long, ByVal numtarjeta As Long, ByVal montotarjeta As String, ByVal cantdiasven As Integer)
        dtTDJRegalo.Rows.Add(dtTDJRegalo.NewRow)
        If Me.EstadoDetalle = 2 Then
            dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("Lin") = Me.Linea
        Else
            dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("Lin") = detVentas.Rows.Count + 1
        End If
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodTarjeta") = codtarjeta
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("NumTarjeta") = numtarjeta
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("Monto") = montotarjeta
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodProducto") = TextBox9.Tag
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CantDiaVen") = cantdiasven
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodTipoDebito") = Principal.CODTIPODEBITO
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("Numcuenta") = Principal.NUMCUENTA
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("NombreBene") = Principal.NOMBREBENE
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodTipoCheque") = Principal.CODTIPOCHEQUE
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodBanco") = Principal.CODBANCO
        dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodUbicacion") = Principal.CODUBICACION
    End Sub
    ''' <summary>
    ''' Scans every row of dtTDJRegalo whatever its line. A card number already present anywhere
    ''' shows a message, clears the entry and adds nothing.
    ''' </summary>
    Private Sub AgregarTDJ(ByVal codtarjeta As Long, ByVal numtarjeta As Long, ByVal montotarjeta As String, ByVal cantdiasven As Long)
        Dim u As Integer
        For u = 0 To dtTDJRegalo.Rows.Count - 1
            If dtTDJRegalo.Rows.Count > 0 Then
                If dtTDJRegalo.Rows(u)("NumTarjeta") = numtarjeta Then
                    Principal.Mensaje("La tarjeta ya existe en la linea del detalle", WinPopup1)
                    codtarjeta = 0
                    numtarjeta = 0
                    montotarjeta = 0
                    cantdiasven = 0
                    limpiarDetalle()
                    Exit Sub
                End If
            End If
        Next
        ' The card row is stored before agregarDetalle is called, so its Lin is computed from the
        ' detail count as it stood before that call.
        MakeDataSetTDJ(codtarjeta, numtarjeta, montotarjeta, cantdiasven)

        agregarDetalle()
        codtarjeta = 0
        numtarjeta = 0
        montotarjeta = 0
        cantdiasven = 0

    End Sub
    ''' <summary>
    ''' Replaces the whole content of dtTDJRegalo with the cards returned for codventa, taking Lin
    ''' from LINEANUMERO. If the query returns no rows, the table is left empty.
    ''' </summary>
    Private Sub RecuperarTarjetaRegalo(ByVal codventa As Long)
        dtDescripcion = sentVentas.DsRecorrerTDJ(codventa)
        Dim x As Integer = 0

        dtTDJRegalo.Rows.Clear()
        If dtDescripcion.Rows.Count > 0 Then
            For x = 0 To dtDescripcion.Rows.Count - 1
                Dim codtarjeta As Long = 0
                Dim numtarjeta As Long = 0
                Dim debcod As Long = 0
                Dim montotarjeta As Decimal = 0
                Dim diasvencimiento As Integer = 0
                Dim codprod As Integer = 0
                codtarjeta = dtDescripcion.Rows(x)("CODTARJETA")
                numtarjeta = dtDescripcion.Rows(x)("NUMTARJETA")
                montotarjeta = dtDescripcion.Rows(x)("MONTO")
                ' Each field is assigned straight from the row. A null value in any of these
                ' columns would fail the conversion to the typed local.
                diasvencimiento = dtDescripcion.Rows(x)("DIASVEN")
                debcod = dtDescripcion.Rows(x)("DEBITO")

                codprod = dtDescripcion.Rows(x)("CODPRODUCTO")
                dtTDJRegalo.Rows.Add(dtTDJRegalo.NewRow)
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("Lin") = dtDescripcion.Rows(x)("LINEANUMERO")
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodTarjeta") = codtarjeta
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("NumTarjeta") = numtarjeta
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("Monto") = montotarjeta
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodDebito") = debcod
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CodProducto") = codprod
                dtTDJRegalo.Rows(dtTDJRegalo.Rows.Count - 1)("CantDiaVen") = diasvencimiento
            Next
        End If

    End Sub

    ''' <summary>
    ''' Only when saving is still possible and the detail has lines does closing require supervisor
    ''' approval.
    ''' </summary>
    Private Sub VentasMayoristas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim k As New AccesoSupervisor
        Dim cerrarform As New VentasMayoristas
        If cmdGrabar.Enabled = True Then
            If detVentas.Rows.Count > 0 Then
                Principal.Texto = ""
                ' Principal.Texto is set before showing AccesoSupervisor, which runs with the text
                ' "Cancelar Venta".
                Principal.Texto = "Cancelar Venta"
                k.ShowDialog()
                ' A Tag of False from the supervisor dialog cancels the close, so the unsaved sale
                ' stays open.
                If k.Tag = False Then
                    e.Cancel = True
                End If
                k.Dispose()
            End If
        Else
            cerrarform.Close()
        End If
    End Sub

End Class
End Namespace
