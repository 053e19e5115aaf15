/*
 * Wraps the item list; a null list and an empty list are different states.
 */
using System.Collections.Generic;

namespace Factura
{
  public  class ItemsOperacion
    {
        public List<Item> items { get; set; }
    }
}
