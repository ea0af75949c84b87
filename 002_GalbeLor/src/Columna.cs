/*
 * Column header for the linked table. Besides its four links it keeps its matrix column index and
 * the number of nodes currently linked under it.
 */
using System;
using com.ms.vjsharp.cor;
using com.ms.vjsharp.lang;

namespace GalbeLor
{
	public class Columna : NodoBase
	{
        private int tamano;
        
        private int id;

        public Columna()
        {
        }
        
        public virtual int getTamano()
        {
            return this.tamano;
        }

        public virtual int getId() 
        {
            return this.id;
        }

        public virtual void setTamano(int nuevoTamano)
        {
            this.tamano = nuevoTamano;
        }

        public virtual void setId(int nuevoId) 
        {
            this.id = nuevoId;
        }

        /// <summary>
        /// Equal only to an object of the same runtime type that has the same four neighbour
        /// references, the same size and the same index.
        /// </summary>
        public override bool Equals(System.Object o) 
        {
            if (o != null && o.GetType().Equals(this.GetType())) 
            {
                if (!base.Equals(o)) 
                    return false;

                Columna c = (Columna) o;
                return (this.tamano == c.tamano && this.id == c.id);
            }
            
            return false;
        }
    }
}
