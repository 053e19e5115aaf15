/*
 * Drives printing for the purchase form (payment order, purchase voucher and withholding) and
 * looks up a supplier from TextBox26. cmdImprimir_Click asks about each document in turn, and for
 * the voucher keeps resolving a printer until one is valid or the user cancels.
 * Principal.nomImpresora is shared state: the voucher path and ImprimirRetencion both overwrite
 * it. cmdImprimirRetencion_Click finds the highest withholding code with ESTADO 0 for the purchase
 * in TextBox1 and hands it to ImprimirRetencion, which binds report data and sends one copy to the
 * printer.
 */
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
namespace Stock
{
	public partial class CompraFennobex : System.Windows.Forms.Form
	{
		
		private void cmdImprimir_Click(System.Object sender, System.EventArgs e)
		{
			// The payment order prompt does not affect the voucher prompt below, so both questions
			// are always asked.
			if (Interaction.MsgBox("¿Desea imprimir la Orden de Pago?", MsgBoxStyle.Question | MsgBoxStyle.YesNo, "Orden de Pago") == MsgBoxResult.Yes)
			{
				this.ImprimirOrdenPago();
				this.Mensajes("Imprimiendo...");
			}
			else
			{
				this.Mensajes("Orden de Pago no impreso");
			}

            if (Interaction.MsgBox("¿Desea imprimir el Comprobante?", MsgBoxStyle.Question | MsgBoxStyle.YesNo, "Compra") == MsgBoxResult.Yes)
            {
                // The loop only runs while no printer name is set, so a name left over from an
                // earlier print is reused without lookup. Each OK re-reads the name for this
                // branch (TextBox8.Tag), voucher type (TextBox3.Tag) and this machine's IP. An
                // invalid name is reset to empty, which repeats the loop, and Cancel leaves it.
                while (Operators.CompareString(Principal.nomImpresora, "", false) == 0)
                {
                    this.Mensajes("No ha seleccionado una impresora");
                    if (Interaction.MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.Critical | MsgBoxStyle.OkCancel, "Impresión de Comprobante") == MsgBoxResult.Ok)
                    {
                        Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(Operators.ConcatenateObject(Operators.ConcatenateObject("CODSUCURSAL = ", this.TextBox8.Tag), " AND CODCOMPROBANTE = "), this.TextBox3.Tag), " AND IP")), Principal.IpMaquina, Conversions.ToString(Principal.EmpCodigo));
                        // The PrintDocument exists only to test the name with IsValid and is
                        // disposed right after.
                        var doc = new System.Drawing.Printing.PrintDocument();
                        doc.PrinterSettings.PrinterName = Principal.nomImpresora;
                        if (!doc.PrinterSettings.IsValid)
                        {
                            this.Mensajes("La impresora especificada no es válida");
                            Principal.nomImpresora = "";
                        }
                        doc.Dispose();
                    }
                    else
                    {
                        break;
                    }
                }
                // Still empty here means the user cancelled before a valid printer was found.
                if (Operators.CompareString(Principal.nomImpresora, "", false) == 0)
                    this.Mensajes("Comprobante no impreso");
                else
                {
                    this.Mensajes("Imprimiendo...");
                    this.PrintReport(Principal.nomImpresora);
                }
            }
            else
            {
                this.Mensajes("Comprobante no impreso");
            }
        }

        private void cmdImprimirRetencion_Click(object sender, System.EventArgs e)
        {
            long retencion;
            // Conversion.Val parses the leading number of the text, so "123abc" gives 123 and
            // non-numeric text gives 0.
            retencion = Principal.funcion.Maximo("RF.CODRETEN", "PAGORETENFACTURA RF INNER JOIN PAGORETENCION PR ON RF.CODRETEN = PR.CODRETEN WHERE PR.ESTADO = 0 AND RF.CODCOMPRA = " + Conversions.ToString(Conversion.Val(this.TextBox1.Text)) + "  ");

            // A result of 0 is taken as no matching withholding, and nothing is shown.
            if (retencion != 0)
            {
                if (Interaction.MsgBox("¿Desea imprimir la Retención?", MsgBoxStyle.Question | MsgBoxStyle.YesNo, "Retención") == MsgBoxResult.Yes)
                    this.ImprimirRetencion(retencion);
            }
        }

        public void ImprimirRetencion(long codReten)
        {
            string ruta;
            Funcion.Sistema s = new Funcion.Sistema();
            SentInformes.Informes informes = new SentInformes.Informes();
            Reportes.impRetencionCompraNF imp2 = new Reportes.impRetencionCompraNF();

            //Averiguar cual es el maximo codigo de comprobante asociado al codigo de retencion
            object maximoCodComp = Principal.funcion.Maximo("CODCOMPROBANTE", "PAGORETENCION PR WHERE PR.ESTADO = 0 AND PR.CODRETEN = " + Conversions.ToString(codReten) + "  ");

            // The printer is looked up by the highest voucher code tied to this withholding rather
            // than TextBox3, and printing is silently skipped if none is configured.
            Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", Conversions.ToString(Operators.ConcatenateObject(Operators.ConcatenateObject(Operators.ConcatenateObject(Operators.ConcatenateObject("CODSUCURSAL = ", this.TextBox8.Tag), " AND CODCOMPROBANTE = "), maximoCodComp), " AND IP")), Principal.IpMaquina, Conversions.ToString(Principal.EmpCodigo));
            if (Operators.CompareString(Principal.nomImpresora, "", false) == 0)
                return;
            ruta = s.AppPath(false);
            try
            {
                // If the application path ends in "bin", the last four characters are cut, so
                // "C:\App\bin" becomes "C:\App".
                string temp = ruta.Substring(ruta.Length - 3, 3);
                if (Operators.CompareString(temp, "bin", false) == 0)
                    ruta = ruta.Substring(0, ruta.Length - 4);
            }
            finally
            {
            }
            ruta += "\\DsBalance.xsd";
            // The report is bound to the data for the current company and the given withholding
            // code.
            imp2.SetDataSource((object)informes.ImpRetencionCompra(Principal.EmpCodigo, Principal.EmpDescripcion, codReten,candecimales));
            imp2.PrintOptions.PrinterName = Principal.nomImpresora;
            string mensaje = "Imprimiendo...";
            // A null popup is passed by reference and whatever Mensaje returns in it is discarded.
            WinPopup.WinPopup temp2 = null;
            Principal.Mensaje(mensaje, ref temp2);
            // Prints one uncollated copy; a start and end page of 0 print every page.
            imp2.PrintToPrinter(1, false, 0, 0);
        }
        private void TextBox26_Validated(System.Object sender, System.EventArgs e)
		{
			// The lookup runs only while saving is possible.
			if (this.cmdGrabar.Enabled)
			{
				// The text is replaced by the stored NUMEROTOL, which comes back empty when the
				// code has no supplier.
				this.TextBox26.Text = Principal.funcion.Descripcion_Tabla("ISNULL(NUMEROTOL,'')", "PROVEEDOR", "NUMEROTOL", this.TextBox26.Text, Conversions.ToString(Principal.EmpCodigo));
				if (Operators.CompareString(this.TextBox26.Text, "", false) == 0)
				{
					string mensaje = "El PDA no existe";
					// The popup field is copied to a local for the ref call and written back so
					// Mensaje can replace it.
					WinPopup.WinPopup temp = this.WinPopup1;
					Principal.Mensaje(mensaje, ref temp);
					this.WinPopup1 = temp;
				}
				else
				{
					this.Label64.Text = Principal.funcion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "PROVEEDOR", "NUMEROTOL", this.TextBox26.Text, Conversions.ToString(Principal.EmpCodigo));
				}
			}
		}

		private void TextBox2_TextChanged(System.Object sender, System.EventArgs e)
		{
			
		}
		
		private void TextBox26_TextChanged(System.Object sender, System.EventArgs e)
		{
		}
		
		private void TextBox4_TextChanged(System.Object sender, System.EventArgs e)
		{
			
		}
		
		private void TextBox9_TextChanged(System.Object sender, System.EventArgs e)
		{
			
		}
	}
	
}
