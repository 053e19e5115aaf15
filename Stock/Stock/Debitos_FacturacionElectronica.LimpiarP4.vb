' Resets the form's entry area to a fresh state and reloads the current prices it starts from.
' limpiarP4 first writes zero into a long run of TxtMoneda amount boxes and blanks the text boxes,
' labels and two radio buttons used to describe a voucher. It then queries the database for one
' whole-number price per product code, writing each into its own TxtMoneda box or into the form
' fields _PreGrano, _PreNesc and _PreBelen. Each loaded box's Text is then copied into its
' TxtMonedaBase, so the prices must be loaded before that copy. The last step re-attaches the
' form's KeyDown handler, so calling the routine again does not stack handlers.
Imports Funcion
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Math
Imports Stock.Recepcion_Electronica
Imports Fecha
Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Takes no arguments and returns nothing; its whole effect is on the form's controls and
    ''' fields. It reads the shared values Fecha_Factura and CANDECIMALESIMPORTE and queries the
    ''' database through funcion.SqlText. It can therefore be called again at any time to bring the
    ''' form back to this starting state.
    ''' </summary>
    Sub limpiarP4()

        ' The integer 0 is assigned to a String Text property, which Visual Basic converts to the
        ' text "0". Every amount box in this first run therefore shows "0" rather than staying
        ' empty.
        TxtMoneda17.Text = 0
        TxtMoneda32.Text = 0
        TxtMoneda33.Text = 0
        TxtMoneda34.Text = 0
        TxtMoneda36.Text = 0
        TxtMoneda37.Text = 0
        TxtMoneda38.Text = 0
        TxtMoneda39.Text = 0
        TxtMoneda40.Text = 0
        TxtMoneda41.Text = 0
        TxtMoneda42.Text = 0
        TxtMoneda43.Text = 0
        TxtMoneda44.Text = 0
        TxtMoneda45.Text = 0
        TxtMoneda46.Text = 0
        TxtMoneda47.Text = 0
        TxtMoneda48.Text = 0

        ' The zeroing continues over further amount boxes, grouped as in the rest of the routine,
        ' and these are not in numeric order. TxtMoneda51 and TxtMoneda52 are zeroed further down,
        ' just before their decimal setting is applied at the end.
        TxtMoneda49.Text = 0
        TxtMoneda50.Text = 0
        TxtMoneda53.Text = 0
        TxtMoneda54.Text = 0
        TxtMoneda55.Text = 0
        TxtMoneda56.Text = 0
        TxtMoneda57.Text = 0
        TxtMoneda58.Text = 0
        TxtMoneda59.Text = 0
        TxtMoneda60.Text = 0


        TxtMoneda62.Text = 0
        TxtMoneda66.Text = 0
        TxtMoneda67.Text = 0

        TxtMoneda151.Text = 0
        TxtMoneda68.Text = 0
        TxtMoneda69.Text = 0
        TxtMoneda51.Text = 0
        TxtMoneda52.Text = 0

        ' The boxes cleared from here on include TxtMoneda155, 157, 180 and 182. Those four are
        ' filled again by price queries further down, so after the routine runs they hold a loaded
        ' price, not "0".
        TxtMoneda158.Text = 0
        TxtMoneda159.Text = 0
        TxtMoneda160.Text = 0
        TxtMoneda161.Text = 0
        TxtMoneda162.Text = 0
        TxtMoneda163.Text = 0
        TxtMoneda164.Text = 0
        TxtMoneda165.Text = 0
        TxtMoneda166.Text = 0
        TxtMoneda167.Text = 0

        TxtMoneda168.Text = 0
        TxtMoneda169.Text = 0
        TxtMoneda170.Text = 0
        TxtMoneda171.Text = 0
        TxtMoneda172.Text = 0
        TxtMoneda173.Text = 0
        TxtMoneda174.Text = 0
        TxtMoneda175.Text = 0
        TxtMoneda176.Text = 0
        TxtMoneda177.Text = 0

        TxtMoneda178.Text = 0
        TxtMoneda145.Text = 0
        TxtMoneda188.Text = 0
        TxtMoneda187.Text = 0
        TxtMoneda186.Text = 0
        TxtMoneda185.Text = 0
        TxtMoneda184.Text = 0
        TxtMoneda153.Text = 0
        TxtMoneda183.Text = 0
        TxtMoneda204.Text = 0

        TxtMoneda203.Text = 0
        TxtMoneda202.Text = 0
        TxtMoneda201.Text = 0
        TxtMoneda200.Text = 0
        TxtMoneda199.Text = 0
        TxtMoneda197.Text = 0
        TxtMoneda198.Text = 0
        TxtMoneda196.Text = 0
        TxtMoneda195.Text = 0

        TxtMoneda194.Text = 0
        TxtMoneda193.Text = 0
        TxtMoneda192.Text = 0
        TxtMoneda191.Text = 0
        TxtMoneda189.Text = 0
        TxtMoneda190.Text = 0
        TxtMoneda154.Text = 0
        TxtMoneda61.Text = 0
        TxtMoneda155.Text = 0
        TxtMoneda156.Text = 0

        TxtMoneda157.Text = 0
        TxtMoneda179.Text = 0
        TxtMoneda180.Text = 0
        TxtMoneda181.Text = 0
        TxtMoneda182.Text = 0

        ' Free-text fields and labels are set to the empty string rather than "0", so the voucher
        ' type, branch, stamp number and label captions come back blank.
        TextBox28.Text = ""
        txtTipoComprobante1.Text = ""
        TextBox17.Text = ""
        TextBox27.Text = ""

        txtTipoComprobante0.Text = ""
        txtSucursalCob.Text = ""
        txtTimbrado.Text = ""
        Label54.Text = ""
        Label56.Text = ""
        Label57.Text = ""
        Label90.Text = ""
        lblSucursalCob.Text = ""

        ' Fecha1 is emptied and then given the value of Fecha_Factura, so it always ends up
        ' holding that shared date. Fecha2 is left blank.
        Fecha1.Text = ""
        Fecha1.Text = Fecha_Factura
        Fecha2.Text = ""

        ' Both radio buttons are cleared, so after a reset neither choice is selected until the
        ' user picks one.
        RadioButton7.Checked = False
        RadioButton8.Checked = False

        txtTipoComprobante5.Text = ""
        txtTipoComprobante6.Text = ""
        txtTipoComprobante7.Text = ""
        txtTipoComprobante8.Text = ""
        txtTipoComprobante9.Text = ""

        ' These three plain text boxes get the number 0, which becomes the text "0", and not an
        ' empty string like the other TextBox fields above.
        TextBox47.Text = 0
        TextBox48.Text = 0
        TextBox49.Text = 0

        ' Each query joins PRECIO to PRODUCTOS by product code, and then to IVA by the product's
        ' IVA code. It multiplies the sale price by that IVA row's COHEFICIENTE and casts the
        ' product to NUMERIC(18,0), which rounds to a whole number. For example, a PRECIOVENTA of
        ' 1234.5 with a COHEFICIENTE of 1.1 gives 1357.95, which the cast turns into 1358. In this
        ' first group the filter also requires CODLISTA = 1, so only price list 1 is read.
        TxtMoneda70.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 1 AND PR.CODLISTA = 1")
        TxtMoneda71.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 2 AND PR.CODLISTA = 1")
        TxtMoneda72.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 3 AND PR.CODLISTA = 1")
        TxtMoneda73.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 4 AND PR.CODLISTA = 1")
        TxtMoneda74.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 5 AND PR.CODLISTA = 1")
        ' Product codes do not follow the box numbering. Here TxtMoneda75 and TxtMoneda76 read
        ' codes 36 and 37, and TxtMoneda77 reads code 6.
        TxtMoneda75.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 36 AND PR.CODLISTA = 1")
        TxtMoneda76.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 37 AND PR.CODLISTA = 1")
        TxtMoneda77.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 6 AND PR.CODLISTA = 1")

        ' This second group still filters on CODLISTA = 1. It maps TxtMoneda129 to TxtMoneda133 to
        ' codes 20 to 24, TxtMoneda134 to TxtMoneda136 to codes 30 to 32, TxtMoneda137 to
        ' TxtMoneda141 to codes 25 to 29, and TxtMoneda142 to TxtMoneda144 to codes 33 to 35.
        TxtMoneda129.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 20 AND PR.CODLISTA = 1")
        TxtMoneda130.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 21 AND PR.CODLISTA = 1")
        TxtMoneda131.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 22 AND PR.CODLISTA = 1")
        TxtMoneda132.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 23 AND PR.CODLISTA = 1")
        TxtMoneda133.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 24 AND PR.CODLISTA = 1")
        TxtMoneda134.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 30 AND PR.CODLISTA = 1")
        TxtMoneda135.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 31 AND PR.CODLISTA = 1")
        TxtMoneda136.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 32 AND PR.CODLISTA = 1")
        TxtMoneda137.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 25 AND PR.CODLISTA = 1")
        TxtMoneda138.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 26 AND PR.CODLISTA = 1")
        TxtMoneda139.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 27 AND PR.CODLISTA = 1")
        TxtMoneda140.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 28 AND PR.CODLISTA = 1")
        TxtMoneda141.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 29 AND PR.CODLISTA = 1")
        TxtMoneda142.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 33 AND PR.CODLISTA = 1")
        TxtMoneda143.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 34 AND PR.CODLISTA = 1")
        TxtMoneda144.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 35 AND PR.CODLISTA = 1")

        ' From here on the queries have no CODLISTA condition, so the join matches the product's
        ' price rows on every price list, not just list 1. The codes are again out of order:
        ' TxtMoneda146 reads 15, TxtMoneda147 reads 14, and TxtMoneda150 reads 13.
        TxtMoneda146.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 15")
        TxtMoneda147.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 14")
        TxtMoneda148.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 16")
        TxtMoneda149.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 17")
        TxtMoneda150.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 13")
        TxtMoneda152.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 19")
        ' This replaces the "0" written to TxtMoneda155 above with the price for code 65. The next
        ' line does the same for TxtMoneda157 with code 67.
        TxtMoneda155.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 65")
        TxtMoneda157.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 67")

        ' TxtMoneda180 and TxtMoneda182 likewise give up their earlier "0" for the prices of codes
        ' 68 and 69.
        TxtMoneda180.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 68")
        TxtMoneda182.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 69")

        ' The base copy runs only after every price query above, so each TxtMonedaBase receives
        ' the freshly loaded price text. If these lines ran before the queries, they would copy a
        ' stale value, or the "0" set earlier for TxtMoneda155, 157, 180 and 182. The list covers
        ' exactly the boxes that were loaded from the database.
        TxtMoneda70.TxtMonedaBase = TxtMoneda70.Text
        TxtMoneda71.TxtMonedaBase = TxtMoneda71.Text
        TxtMoneda72.TxtMonedaBase = TxtMoneda72.Text
        TxtMoneda73.TxtMonedaBase = TxtMoneda73.Text
        TxtMoneda74.TxtMonedaBase = TxtMoneda74.Text
        TxtMoneda75.TxtMonedaBase = TxtMoneda75.Text
        TxtMoneda76.TxtMonedaBase = TxtMoneda76.Text
        TxtMoneda77.TxtMonedaBase = TxtMoneda77.Text
        TxtMoneda129.TxtMonedaBase = TxtMoneda129.Text
        TxtMoneda130.TxtMonedaBase = TxtMoneda130.Text
        TxtMoneda131.TxtMonedaBase = TxtMoneda131.Text
        TxtMoneda132.TxtMonedaBase = TxtMoneda132.Text
        TxtMoneda133.TxtMonedaBase = TxtMoneda133.Text
        TxtMoneda134.TxtMonedaBase = TxtMoneda134.Text
        TxtMoneda135.TxtMonedaBase = TxtMoneda135.Text
        TxtMoneda136.TxtMonedaBase = TxtMoneda136.Text
        TxtMoneda137.TxtMonedaBase = TxtMoneda137.Text
        TxtMoneda138.TxtMonedaBase = TxtMoneda138.Text
        TxtMoneda139.TxtMonedaBase = TxtMoneda139.Text
        TxtMoneda140.TxtMonedaBase = TxtMoneda140.Text
        TxtMoneda141.TxtMonedaBase = TxtMoneda141.Text
        TxtMoneda142.TxtMonedaBase = TxtMoneda142.Text
        TxtMoneda143.TxtMonedaBase = TxtMoneda143.Text
        TxtMoneda144.TxtMonedaBase = TxtMoneda144.Text
        TxtMoneda146.TxtMonedaBase = TxtMoneda146.Text
        TxtMoneda147.TxtMonedaBase = TxtMoneda147.Text
        TxtMoneda148.TxtMonedaBase = TxtMoneda148.Text
        TxtMoneda149.TxtMonedaBase = TxtMoneda149.Text
        TxtMoneda150.TxtMonedaBase = TxtMoneda150.Text
        TxtMoneda152.TxtMonedaBase = TxtMoneda152.Text
        TxtMoneda155.TxtMonedaBase = TxtMoneda155.Text
        TxtMoneda157.TxtMonedaBase = TxtMoneda157.Text
        TxtMoneda180.TxtMonedaBase = TxtMoneda180.Text
        TxtMoneda182.TxtMonedaBase = TxtMoneda182.Text

        ' These three prices go into form fields instead of visible boxes, through the same
        ' rounded price query with no CODLISTA filter, for product codes 7, 8 and 9. They are read
        ' again on every call, so they follow any price change made since the last reset.
        _PreGrano = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 7")
        _PreNesc = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 8")
        _PreBelen = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 9")

        ' Only TxtMoneda51 and TxtMoneda52 get their decimal count from the shared
        ' CANDECIMALESIMPORTE. Every other amount box keeps whatever decimal setting it already
        ' had.
        TxtMoneda51.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda52.TxtMonedaDecimales = CANDECIMALESIMPORTE

        ' The previous subscription is dropped before subscribing again, so repeated calls do not
        ' make Opciones run more than once per key press.
        RemoveHandler Me.KeyDown, AddressOf Opciones
        AddHandler Me.KeyDown, AddressOf Opciones

    End Sub
End Class
End Namespace
