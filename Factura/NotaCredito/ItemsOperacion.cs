/*
 * Wraps the list of NotaCredito.Item; a null list and an empty list are different states.
 */
using System.Collections.Generic;

namespace NotaCredito
{
    public class ItemsOperacion
    {
        public List<Item> items { get; set; }
    }
}
