using java.util;
using System;
using com.ms.vjsharp.cor;
using com.ms.vjsharp.lang;

namespace GalbeLor
{
	public partial class Lista
	{
        private int maximoSoluciones;
        
        private int cuentaSoluciones;
        
        private long cambios;
        
        private ArrayList matrizSoluciones;
        
        private NodoBase raiz;
        
        private Columna[] columnas;
        
        private Nodo[][] nodos;
        
        private NodoBase[] solucion;

        // Methods
        private void soluciona(int profundidad)
        {
            Lista lista = this;

            if (this.raiz.getDerecha() == this.raiz) 
            {
                lista.trataSolucion(profundidad);
            }
            else
            {
                // Once the solution limit is reached, this branch stops before choosing a column,
                // and the rest of the search unwinds.
                if (this.cuentaSoluciones >= this.maximoSoluciones) 
                {
                    return;
                }

                Columna c = lista.buscaColumna();

                NodoBase columna = c;
                lista.quitaColumna(c);

                // Each node below the chosen column is one candidate row. Its other columns are
                // covered left to right and restored right to left, so every unlink is undone in
                // exact reverse order.
                for (NodoBase base5 = columna.getAbajo(); base5 != columna; base5 = base5.getAbajo()) 
                {
                    this.solucion[profundidad] = base5;
                    for (NodoBase base6 = base5.getDerecha(); base6 != base5; base6 = base6.getDerecha()) 
                    {
                        lista.quitaColumna(((Nodo) base6).getColumna());
                    }
                    lista.soluciona(profundidad + 1);

                    for (NodoBase base7 = base5.getIzquierda(); base7 != base5; base7 = base7.getIzquierda()) 
                    {
                        lista.restauraColumna(((Nodo) base7).getColumna());
                    }
                }

                // The chosen column is restored only after all its rows have been tried, which
                // returns the links to their state on entry.
                lista.restauraColumna((Columna) columna);
            }
        }

        /// <summary>
        /// Picks the column with the fewest nodes; on ties, the leftmost wins. The start bound is
        /// nodos.Length, so a column only qualifies if its size is below that bound. With no
        /// qualifying column, null is returned.
        /// </summary>
        private Columna buscaColumna()
        {
            int numberOfNodes = this.nodos.Length;
            Columna c = null;
            for (NodoBase base3 = this.raiz.getDerecha(); base3 != this.raiz; base3 = base3.getDerecha()) 
            {
                if (((Columna) base3).getTamano() < numberOfNodes) 
                {
                    c = (Columna) base3;
                    numberOfNodes = c.getTamano();
                }
            }
            return c;
        }

        /// <summary>
        /// Exact mirror of quitaColumna: rows are walked upward and nodes leftward, and the header
        /// is relinked last. Each relinked node and the header add one to cambios.
        /// </summary>
        private void restauraColumna(Columna columna)
        {
            for (NodoBase base2 = columna.getArriba(); base2 != columna; base2 = base2.getArriba()) 
            {
                for (NodoBase izquierda = base2.getIzquierda(); izquierda != base2; izquierda = izquierda.getIzquierda()) 
                {
                    ((Nodo) izquierda).getColumna().setTamano(((Nodo) izquierda).getColumna().getTamano() + 1);
                    izquierda.getAbajo().setArriba(izquierda);
                    izquierda.getArriba().setAbajo(izquierda);
                    this.cambios++;
                }
            }
            columna.getDerecha().setIzquierda(columna);
            columna.getIzquierda().setDerecha(columna);
            this.cambios++;
        }

        public virtual void restauraColumna(int indiceColumna)
        {
            Lista lista = this;
            lista.restauraColumna(this.columnas[indiceColumna]);
        }

        /// <summary>
        /// Unlinks the header from the ring, then takes every other node of each of its rows out of
        /// that node's column. The removed nodes keep their own links, so restauraColumna can put
        /// them back.
        /// </summary>
        private void quitaColumna(Columna columna)
        {
            columna.getDerecha().setIzquierda(columna.getIzquierda());
            columna.getIzquierda().setDerecha(columna.getDerecha());
            this.cambios++;

            for (NodoBase abajo = columna.getAbajo(); abajo != columna; abajo = abajo.getAbajo()) 
            {
                for (NodoBase derecha = abajo.getDerecha(); derecha != abajo; derecha = derecha.getDerecha()) 
                {
                    derecha.getAbajo().setArriba(derecha.getArriba());
                    derecha.getArriba().setAbajo(derecha.getAbajo());

                    ((Nodo) derecha).getColumna().setTamano(((Nodo) derecha).getColumna().getTamano() - 1);
                    this.cambios++;
                }
            }
        }

        /// <summary>
        /// Public covering by index. Calls must be matched by restauraColumna in reverse order to
        /// keep the links consistent.
        /// </summary>
        public virtual void quitaColumna(int indiceColumna)
        {
            Lista lista = this;
            lista.quitaColumna(this.columnas[indiceColumna]);
        }

        [JavaThrownExceptions("1;java/lang/Exception;")]
        public virtual void setMaximoSoluciones(int nuevoMaxSols)
        {
            // Limits outside 1..300 throw and leave the current limit unchanged.
            if (nuevoMaxSols < 1 || nuevoMaxSols > 300)
                throw new java.lang.Exception("Valor no permitido. El máximo de soluciones debe estar entre 1 y 300.");
            
            this.maximoSoluciones = nuevoMaxSols;
        }

        public virtual int getMaximoSoluciones() 
        {
            return this.maximoSoluciones;
        }
        
        public virtual long getCambios() 
        {
            return this.cambios;
        }

        [JavaFlags(4227076), JavaThrownExceptions("1;java/lang/CloneNotSupportedException;")]
        public new virtual object MemberwiseClone()
        {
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
