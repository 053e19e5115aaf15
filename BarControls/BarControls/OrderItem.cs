using System;

namespace BarControls
{
    /// <summary>
    /// One slip line held as a single string: name, quantity and price joined by the delimiter
    /// given to the constructor.
    /// </summary>
    public class OrderItem
    {
        char delimitador;

        public OrderItem(char delimitador)
        {
            this.delimitador = delimitador;
        }
        public string GenerateItem(string name, string cantidad, string price)
        {
            return name + delimitador + cantidad + delimitador + price;
        }
        public string GetItemName(string orderItem)
        {
            return orderItem.Split(delimitador)[0];
        }
        public string GetItemCantidad(string orderItem)
        {
            return orderItem.Split(delimitador)[1];
        }
        public string GetItemPrice(string orderItem)
        {
            return orderItem.Split(delimitador)[2];
        }
    }
}
