/*
 * Holds the four neighbour links shared by headers, cells and the root. Lista joins them into
 * circular lists, so walks stop when they come back to their start node.
 */
using System;
using com.ms.vjsharp.cor;
using com.ms.vjsharp.lang;

namespace GalbeLor
{
	public class NodoBase
	{
        /// <summary>
        /// arriba and abajo link a column vertically; izquierda and derecha link a row or the
        /// header ring. All four are null until set.
        /// </summary>
        private NodoBase arriba;
        
        private NodoBase abajo;
        
        private NodoBase izquierda;
        
        private NodoBase derecha;

        public NodoBase()
        {
        }

        public virtual void setArriba(NodoBase nuevoArriba) 
        {
            this.arriba = nuevoArriba;
        }
        
        public virtual void setAbajo(NodoBase nuevoAbajo) 
        {
            this.abajo = nuevoAbajo;
        }
        
        public virtual void setIzquierda(NodoBase nuevaIzquierda) 
        {
            this.izquierda = nuevaIzquierda;
        }
        
        public virtual void setDerecha(NodoBase nuevaDerecha) 
        {
            this.derecha = nuevaDerecha;
        }

        public virtual NodoBase getArriba() 
        {
            return this.arriba;
        }
        
        public virtual NodoBase getAbajo() 
        {
            return this.abajo;
        }
        
        public virtual NodoBase getIzquierda() 
        {
            return this.izquierda;
        }
        
        public virtual NodoBase getDerecha() 
        {
            return this.derecha;
        }

        public override bool Equals(System.Object o) 
        {
            if (o != null && o.GetType().Equals(this.GetType())) 
            {
                NodoBase unNodo = (NodoBase) o;
                // Neighbours are compared by identity rather than through Equals, so no walk
                // around the rings takes place.
                return (this.arriba == unNodo.arriba && this.abajo == unNodo.abajo && this.derecha == unNodo.derecha && this.izquierda == unNodo.izquierda);
            }
            
            return false;
        }

        [JavaFlags(4227076), JavaThrownExceptions("1;java/lang/CloneNotSupportedException;")]
        public new virtual object MemberwiseClone()
        {
            // Declared to throw CloneNotSupportedException. The result is a shallow copy that
            // points at the same four neighbours.
            ObjectImpl.clone(this);
            return base.MemberwiseClone();
        }

        [JavaFlags(4227073)]
        public override string ToString()
        {
            return ObjectImpl.jloToString(this);
        }
    }
}
