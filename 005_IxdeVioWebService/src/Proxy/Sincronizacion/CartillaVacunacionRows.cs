/*
 * Collects CartillaVacunacionDtoSync rows in an ArrayList and exports them as an array of JSON
 * strings, one per row, via Json.NET.
 */
using BELDETOR.Dto.BDSIAGSync;
using Newtonsoft.Json;
using System.Collections;

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    public class CartillaVacunacionRows : ArrayList
    {
        public CartillaVacunacionRows()
        {
        }

        public int Agregar(CartillaVacunacionDtoSync item)
        {
            return (base.Add(item));
        }

        public CartillaVacunacionDtoSync this[int index]
        {
            get { return (CartillaVacunacionDtoSync)base[index]; }
            set { base[index] = value; }
        }

        public string[] Arreglo()
        {
            string[] resS = new string[this.Count];
            for (int i = 0; i < this.Count; i++)
            {
                // A null row becomes the string "null", and result index i always matches list
                // index i.
                resS[i] = JsonConvert.SerializeObject(this[i]);
            }
            return resS;
        }
    }
}
