using System.Windows.Forms;

namespace Stock
{
    public partial class ActivarProducto : Form
    {
        /// <summary>
        /// The form sees the keys first (KeyPreview), as its sibling screens join their Opciones.
        /// </summary>
        public ActivarProducto()
        {
            this.KeyPreview = true;
            this.KeyDown += Opciones;
        }
    }
}
