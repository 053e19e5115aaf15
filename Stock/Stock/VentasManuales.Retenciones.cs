/*
 * Handles the retention-number and date fields of the manual-sales payment screen, and sends
 * electronic invoices. The key handlers filter what may be typed, and Enter, Up and Down move
 * focus between the two fields. The Validated handler enforces a 13-character retention number.
 * EliminaRetencion removes the retention tied to the selected payment line. citActual_Click
 * submits the invoice code, then prints whether or not the submission succeeds.
 */
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Stock
{
	public partial class VentasManuales : Form
	{
		private void TextBox48_Validated(object sender, EventArgs e)
		{
			// The length check runs only while the accept button is enabled. A shorter entry shows
			// the popup and returns focus to the field.
			if (cmdAceptaFormaCobro.Enabled && TextBox48.Text.Length != 13)
			{
				string mensaje = "El nro de Retención debe tener 13 digitos";
				WinPopup.WinPopup WinPopup = WinPopup1;
				// The popup is passed by ref, and the possibly replaced instance is copied back
				// into the field.
				Principal.Mensaje(mensaje, ref WinPopup);
				WinPopup1 = WinPopup;
				TextBox48.Focus();
			}
		}
		
		private void TextBox49_KeyPress(object sender, KeyPressEventArgs e)
		{
			short num = checked((short)Strings.Asc(e.KeyChar));
			// Allowed keys are digits, '/', '*', backspace, Enter and space.
			string str = "0123456789/*\b\r ";
			if (Strings.InStr(str, Conversions.ToString(Strings.Chr(num)), CompareMethod.Binary) == 0)
			{
				num = 0;
			}
			else
			{
				// Before any key except backspace, a slash is appended at lengths 2 and 5. Typing
				// 1,2,0 therefore gives "12/0".
				if (num != 8 && (TextBox49.Text.Length == 2 || TextBox49.Text.Length == 5))
				{
					TextBox49.AppendText("/");
				}

				if (num == 13)
				{
					TabControl1.SelectedTab = TabPage2;
					cmdAceptaFormaCobro.Focus();
				}

				// '*' fills in the date 30 days from now, and the '*' itself is suppressed.
				if (num == 42)
				{
					TextBox49.Text = Conversions.ToString(DateAndTime.Now.AddDays(30.0).ToShortDateString());
					e.Handled = true;
				}
			}

			if (num == 0)
			{
				e.Handled = true;
			}
		}
		
		private void TextBox48_KeyPress(object sender, KeyPressEventArgs e)
		{
			short num = checked((short)Strings.Asc(e.KeyChar));
			string str = "01234567890\b\r";
			// Keys not found in Principal.StringCadena are swallowed by the num == 0 check below.
			if (Strings.InStr(Principal.StringCadena, Conversions.ToString(Strings.Chr(num)), CompareMethod.Binary) == 0)
			{
				num = 0;
			}
			else if (num == 13)
			{
				TextBox49.Focus();
			}

			if (num == 0)
			{
				e.Handled = true;
			}
		}
		
		private void TextBox48_KeyDown(object sender, KeyEventArgs e)
		{
			switch (e.KeyCode)
			{
				case Keys.Up:
				case Keys.Down:
					TextBox49.Focus();
					break;
			}
		}
		
		private void TextBox49_KeyDown(object sender, KeyEventArgs e)
		{
			switch (e.KeyCode)
			{
				case Keys.Up:
				case Keys.Down:
					TextBox48.Focus();
					break;
			}
		}
		
		private void dgRetencion_MouseUp(object sender, MouseEventArgs e)
		{
			TextBox48.Focus();
		}
		
		private void EliminaRetencion()
		{
			// The retention is matched by the LINEA value of the payment row at lineaCobro.
			int num = Conversions.ToInteger(dtFormaCobro.Rows[lineaCobro]["LINEA"]);
			int num2 = dtRetencion.Rows.Count - 1;
			for (int i = 0; i <= num2; i++)
			{
				if (Operators.ConditionalCompareObjectEqual(dtRetencion.Rows[i]["Linea"], num, false))
				{
					dtRetencion.Rows[i].Delete();
					// Stops at the first match, so at most one retention row is deleted per call.
					break;
				}
			}
		}

        private async Task citActual_Click(long cod, string comprobante, int idmoneda)
        {
            if (Principal.funcion.esElectronico(idmoneda))
            {
                try
                {
                    System.Net.Http.HttpClient client = new System.Net.Http.HttpClient();
                    FE_PR.Client cli = new FE_PR.Client(Principal.url_api, client);
                    FE_PR.SendFacturas FactGenerada = new FE_PR.SendFacturas();
                    FactGenerada.CodigoFactura = new[] { Conversions.ToString(cod) };
                    // The result is cast to a list and its first element is read. A failed cast or
                    // an empty list lands in the catch below.
                    var resultado = await cli.ProcesarFacturaAsync(FactGenerada);
                    List<FE_PR.DE_Response> Response = (List<FE_PR.DE_Response>)resultado;

                    string CodigoControl = Response[0].CodigoControl;
                    string QR = Response[0].Qr;

                    // BeginInvoke runs printing on the form's UI thread after the await.
                    BeginInvoke(new Action(() => { imprimir_envio(Conversions.ToString(idmoneda), Conversions.ToString(cod)); }));
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    string mensaje = "Error al enviar el comprobante a la SET \r\nPor favor verifique su conexion a internet";
                    Interaction.MsgBox(mensaje, MsgBoxStyle.OkOnly);
                    // Printing still happens after the error message, so the voucher is printed
                    // even when the submission fails.
                    BeginInvoke(new Action(() => { imprimir_envio(Conversions.ToString(idmoneda), Conversions.ToString(cod)); }));
                    ProjectData.ClearProjectError();
                }
            }
        }
	}
}
