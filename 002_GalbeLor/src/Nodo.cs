/*
 * Table cell node: the four links from NodoBase plus its column header, which is used to update
 * counts and to cover the other columns of its row.
 */
using System;
using com.ms.vjsharp.cor;
using com.ms.vjsharp.lang;

namespace GalbeLor
{
	public class Nodo : NodoBase
	{
        private Columna columna;

        public Nodo()
        {
        }

        public virtual void setColumna(Columna nuevaColumna) 
        {
            this.columna = nuevaColumna;
        }
        
        public virtual Columna getColumna()
        {
            return this.columna;
        }
        
        public override bool Equals(System.Object o) 
        {
            if (o != null && o.GetType().Equals(this.GetType())) 
            {
                if (!base.Equals(o)) 
                    return false;

                Nodo n = (Nodo) o;
                // Compares the column header by reference, after the base type and neighbour
                // check.
                return (this.columna == n.columna);
            }
            
            return false;
        }
    }
}
