/*
 * Hands the PRODUCTOS table and its column expressions to MdBuscador.Buscar_TablaF9 when F9 is
 * pressed on this form.
 */
using System.Windows.Forms;

namespace Stock
{
    public partial class ActivarProducto : Form
    {
          private void Opciones(object sender, KeyEventArgs e)
        {
            // Other keys do nothing; ISNULL gives empty text for NULLs, and CONVERT style 103
            // shows FECHAINGRESO as dd/mm/yyyy.
            if (e.KeyCode == Keys.F9)
                MdBuscador.Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA",
                    "Buscar Productos", "", "", "",
                    "ISNULL(CODIGOORIGINAL,'')", "Código Original",
                    "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso",
                    "", "", "", "", "", 1);
        }
    }
}
