' Resets the Debitos2 form to a blank entry and reloads current prices into it. limpiarP4 first
' writes zero into a long run of amount controls, empties text boxes and labels, restores the
' invoice date from Principal and unchecks two radio buttons. It then asks the database, through
' funcion.SqlText, for each product's sale price including IVA, and writes each result into a
' control's text and then into that control's TxtMonedaBase. Three more prices go into the
' _PreGrano, _PreNesc and _PreBelen fields instead of controls. Order matters: zeroing runs before
' the price load, so controls in both groups end up holding the price, and each base copy must
' follow its query.
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call makes 37 round trips through funcion.SqlText: 34 for controls and 3 for fields. A
    ''' reset therefore takes as long as those lookups. Whatever funcion.SqlText returns for a
    ''' product is written to the control as it is.
    ''' </summary>
    Sub limpiarP4()
        ' Text is a String, so the Integer 0 is converted implicitly and the control ends up
        ' showing "0". That conversion compiles only with Option Strict off.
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
        ' TxtMoneda51 and TxtMoneda52 are zeroed here, and their decimal count is set again at the
        ' end of the method.
        TxtMoneda51.Text = 0
        TxtMoneda52.Text = 0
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
        'SOJA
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

        ' TxtMoneda155, 157, 180 and 182 in this group are zeroed here but later receive a price
        ' from the queries below. After the method they show the price, not zero, and moving the
        ' price load above this block would leave them at zero.
        TxtMoneda154.Text = 0
        TxtMoneda61.Text = 0
        TxtMoneda155.Text = 0
        TxtMoneda156.Text = 0
        TxtMoneda157.Text = 0
        TxtMoneda179.Text = 0
        TxtMoneda180.Text = 0
        TxtMoneda181.Text = 0
        TxtMoneda182.Text = 0
        'AGREGADO 20-02-2019
        TextBox28.Text = ""
        ' These text boxes, and the ones that follow, are emptied rather than zeroed, so they show
        ' nothing after the reset.
        TextBox31.Text = ""
        TextBox17.Text = ""
        TextBox27.Text = ""
        TextBox30.Text = ""
        'AGREGADO 20-02-2019
        TextBox44.Text = ""
        TextBox45.Text = ""
        lblCorreo.Text = ""
        'FINAL
        Label54.Text = ""
        ' The labels are emptied too, so no text from the previous entry stays on screen.
        Label56.Text = ""
        Label57.Text = ""
        Label90.Text = ""

        Label140.Text = ""
        ' Fecha1 is emptied and then at once set to Principal.Fecha_Factura, so its final value is
        ' that date rather than blank. Fecha2, by contrast, stays empty.
        Fecha1.Text = ""
        Fecha1.Text = Principal.Fecha_Factura

        Fecha2.Text = ""
        ' Both radio buttons end unchecked, so neither option is selected until the user picks one
        ' again.
        RadioButton7.Checked = False
        RadioButton8.Checked = False
        TextBox35.Text = ""
        TextBox36.Text = ""
        TextBox37.Text = ""
        TextBox38.Text = ""
        TextBox39.Text = ""

        ' Unlike the text boxes above, these three get "0" rather than an empty string, so after a
        ' reset they read as zero.
        TextBox47.Text = 0
        TextBox48.Text = 0
        TextBox49.Text = 0

        ' Each query multiplies PRECIOVENTA by the product's IVA COHEFICIENTE and casts the
        ' product to NUMERIC(18,0), so the shown price has no decimals. For example, a sale price
        ' of 1000 with coefficient 1.21 gives 1210. The product code in the WHERE clause fixes
        ' which control shows which product, and CODLISTA = 1 limits the lookup to that price
        ' list.
        TxtMoneda70.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 1 AND PR.CODLISTA = 1")
        TxtMoneda71.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 2 AND PR.CODLISTA = 1")
        TxtMoneda72.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 3 AND PR.CODLISTA = 1")
        TxtMoneda73.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 4 AND PR.CODLISTA = 1")
        TxtMoneda74.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 5 AND PR.CODLISTA = 1")
        ' Product codes do not follow the control numbers here: TxtMoneda75 and TxtMoneda76 take
        ' products 36 and 37, while TxtMoneda77 takes product 6. When changing a pairing, read it
        ' from its query rather than inferring it from the neighbouring lines.
        TxtMoneda75.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 36 AND PR.CODLISTA = 1")
        TxtMoneda76.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 37 AND PR.CODLISTA = 1")
        TxtMoneda77.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 6 AND PR.CODLISTA = 1")
        ' From here the pairing is TxtMoneda129 to 133 on products 20 to 24, then TxtMoneda134 to
        ' 136 on products 30 to 32, then TxtMoneda137 to 141 on products 25 to 29, then
        ' TxtMoneda142 to 144 on products 33 to 35.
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
        ' These queries drop the CODLISTA condition, so they match the product's PRECIO rows from
        ' any price list, not only list 1. Their codes are also out of order: 15, 14, 16, 17, 13,
        ' 19.
        TxtMoneda146.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 15")
        TxtMoneda147.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 14")
        TxtMoneda148.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 16")
        TxtMoneda149.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 17")
        TxtMoneda150.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 13")
        TxtMoneda152.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 19")
        ' TxtMoneda155 was zeroed earlier in this method, and this load replaces that zero with
        ' the price of product 65. The same happens to TxtMoneda157, 180 and 182 with products 67,
        ' 68 and 69.
        TxtMoneda155.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 65")
        TxtMoneda157.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 67")
        TxtMoneda180.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 68")
        TxtMoneda182.Text = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 69")

        ' Each of the 34 controls filled by a query gets its just-loaded text copied into
        ' TxtMonedaBase, one to one. These copies must stay after the queries; run earlier, they
        ' would copy whatever text the control held before this call.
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
        ' TxtMoneda155 is copied here after both its zeroing and its price load, so its base is
        ' the price, not zero.
        TxtMoneda155.TxtMonedaBase = TxtMoneda155.Text

        TxtMoneda157.TxtMonedaBase = TxtMoneda157.Text

        TxtMoneda180.TxtMonedaBase = TxtMoneda180.Text

        TxtMoneda182.TxtMonedaBase = TxtMoneda182.Text

        ' These three prices use the same IVA-inclusive, whole-number calculation, but they are
        ' kept in form fields instead of being shown. Like the group just before, they have no
        ' price-list filter, and they are refreshed on every reset.
        _PreGrano = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 7")
        _PreNesc = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 8")
        _PreBelen = funcion.SqlText("SELECT CAST((PR.PRECIOVENTA * I.COHEFICIENTE)AS NUMERIC(18,0)) AS Descripcion FROM PRECIO PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE P.CODPRODUCTO = 9")


        'SOJA 
        TxtMoneda51.TxtMonedaDecimales = CANDECIMALESIMPORTE
        ' The decimal count for TxtMoneda51 and TxtMoneda52 is taken from CANDECIMALESIMPORTE, so
        ' every reset applies that setting to the two controls zeroed earlier.
        TxtMoneda52.TxtMonedaDecimales = CANDECIMALESIMPORTE

        ' Removing before adding keeps exactly one Opciones handler on the form's KeyDown however
        ' often limpiarP4 runs. RemoveHandler does nothing when the handler is not attached, so
        ' the first call is unaffected. Without this line, every reset would add another
        ' subscription, and Opciones would run once per accumulated subscription for a single key
        ' press.
        RemoveHandler KeyDown, AddressOf Opciones
        AddHandler KeyDown, AddressOf Opciones
    End Sub

End Class
End Namespace
