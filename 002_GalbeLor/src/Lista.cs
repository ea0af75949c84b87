/*
 * Runs a dancing-links exact-cover search. The constructor turns a boolean matrix into circular
 * four-way lists of headers and nodes. soluciona then searches depth first, covering columns by
 * unlinking them and uncovering them by relinking. solucion holds the chosen node at each depth;
 * when no header is left, trataSolucion maps those nodes back to row indexes through nodos. Cover
 * and uncover must run in exact reverse order, because each unlinked node keeps its own pointers
 * and is put back from them.
 */
using java.util;
using System;
using com.ms.vjsharp.cor;
using com.ms.vjsharp.lang;

namespace GalbeLor
{
	public partial class Lista
	{
        /// <summary>
        /// Cap on stored solutions, 100 unless setMaximoSoluciones sets a value from 1 to 300.
        /// </summary>
        private int maximoSoluciones;
        
        private int cuentaSoluciones;
        
        /// <summary>
        /// Counts link updates: one per header unlinked or relinked and one per row node moved.
        /// soluciona() resets it and the index overloads do not.
        /// </summary>
        private long cambios;
        
        /// <summary>
        /// Each entry is an int[] of matrix row indexes, in the order the rows were chosen.
        /// </summary>
        private ArrayList matrizSoluciones;
        
        /// <summary>
        /// Root of the circular header list. Only uncovered columns stay linked to it, so raiz
        /// pointing right to itself means every column is covered.
        /// </summary>
        private NodoBase raiz;
        
        private Columna[] columnas;
        
        /// <summary>
        /// Indexed [row][column], holding the Nodo for each true cell and null elsewhere.
        /// </summary>
        private Nodo[][] nodos;
        
        /// <summary>
        /// Chosen node at each depth. Each depth covers at least one column, so the depth never
        /// exceeds the column count this array is sized to.
        /// </summary>
        private NodoBase[] solucion;

        /// <summary>
        /// Links the exact-cover table of matriz: one header a column, chained through raiz, and
        /// one Nodo a true cell, appended at the bottom of its column and at the end of its row.
        /// </summary>
        public Lista(bool[][] matriz)
        {
            this.maximoSoluciones = 100;
            this.matrizSoluciones = new ArrayList();
            this.raiz = new NodoBase();
            this.raiz.setDerecha(this.raiz);
            this.raiz.setIzquierda(this.raiz);
            // The column count comes from the first row, so matriz needs at least one row, and
            // every row is read up to that length.
            this.columnas = new Columna[matriz[0].Length];
            this.nodos = new Nodo[matriz.Length][];
            this.solucion = new NodoBase[this.columnas.Length];

            for (int j = 0; j < this.columnas.Length; j++)
            {
                Columna c = this.columnas[j] = new Columna();
                c.setId(j);
                c.setArriba(c);
                c.setAbajo(c);
                // Inserts the header just left of raiz, at the end of the ring, so headers run
                // left to right in column order.
                c.setDerecha(this.raiz);
                c.setIzquierda(this.raiz.getIzquierda());
                this.raiz.getIzquierda().setDerecha(c);
                this.raiz.setIzquierda(c);
            }

            for (int i = 0; i < matriz.Length; i++)
            {
                this.nodos[i] = new Nodo[this.columnas.Length];
                Nodo primero = null;
                for (int j = 0; j < this.columnas.Length; j++)
                {
                    if (!matriz[i][j])
                        continue;

                    Nodo n = this.nodos[i][j] = new Nodo();
                    Columna c = this.columnas[j];
                    n.setColumna(c);
                    // Appends the node at the bottom of its column, between the header's current
                    // last node and the header itself.
                    n.setAbajo(c);
                    n.setArriba(c.getArriba());
                    c.getArriba().setAbajo(n);
                    c.setArriba(n);
                    c.setTamano(c.getTamano() + 1);

                    if (primero == null)
                        primero = n;
                    n.setDerecha(primero);
                    // For a row's first node, primero is n and its left link is still null, so n
                    // links to itself. A second node m then goes left of primero and right of the
                    // old last node, closing the ring.
                    n.setIzquierda(primero.getIzquierda() ?? n);
                    n.getIzquierda().setDerecha(n);
                    primero.setIzquierda(n);
                }
            }
        }

        /// <summary>
        /// Clears the counts and searches from the table as it stands, keeping at most
        /// maximoSoluciones solutions.
        /// </summary>
        public virtual void soluciona()
        {
            this.cuentaSoluciones = 0;
            this.cambios = 0;
            this.matrizSoluciones.clear();
            this.soluciona(0);
        }

        /// <summary>
        /// Records the matrix row of each node in solucion[0..profundidad-1].
        /// </summary>
        private void trataSolucion(int profundidad)
        {
            int[] filas = new int[profundidad];
            for (int p = 0; p < profundidad; p++)
            {
                // Scans down column j from row 0 until the stored node is this one; for a node in
                // row 5 the loop stops at filas[p] == 5.
                int j = ((Nodo) this.solucion[p]).getColumna().getId();
                while (this.nodos[filas[p]][j] != this.solucion[p])
                    filas[p]++;
            }
            this.matrizSoluciones.add(filas);
            this.cuentaSoluciones++;
        }

        public virtual int getNumeroSoluciones()
        {
            return this.cuentaSoluciones;
        }

        /// <summary>
        /// The matrix rows of solution numeroSolucion, counted from 0.
        /// </summary>
        public virtual int[] getSolucion(int numeroSolucion)
        {
            return (int[]) this.matrizSoluciones.get(numeroSolucion);
        }

        private void soluciona(int profundidad)
        {
            if (this.raiz.getDerecha() == this.raiz) 
            {
                this.trataSolucion(profundidad);
            }
            else
            {
                // Checked only before branching, so once the cap is reached the search returns
                // without choosing another column.
                if (this.cuentaSoluciones >= this.maximoSoluciones) 
                {
                    return;
                }

                // Branches on the column with the fewest nodes. Covering it first removes every
                // row that hits it from the other columns.
                Columna c = this.buscaColumna();
                this.quitaColumna(c);

                for (NodoBase candidato = c.getAbajo(); candidato != c; candidato = candidato.getAbajo()) 
                {
                    this.solucion[profundidad] = candidato;
                    for (NodoBase fila = candidato.getDerecha(); fila != candidato; fila = fila.getDerecha()) 
                    {
                        this.quitaColumna(((Nodo) fila).getColumna());
                    }
                    this.soluciona(profundidad + 1);

                    // Uncovers walking left, the reverse of the covering order, which is what
                    // restores each node's neighbours exactly.
                    for (NodoBase fila = candidato.getIzquierda(); fila != candidato; fila = fila.getIzquierda()) 
                    {
                        this.restauraColumna(((Nodo) fila).getColumna());
                    }
                }

                this.restauraColumna(c);
            }
        }

        private Columna buscaColumna()
        {
            int numberOfNodes = this.nodos.Length;
            Columna c = null;
            // The strict less-than keeps the leftmost column among columns of equal size.
            for (NodoBase columna = this.raiz.getDerecha(); columna != this.raiz; columna = columna.getDerecha()) 
            {
                if (((Columna) columna).getTamano() < numberOfNodes) 
                {
                    c = (Columna) columna;
                    numberOfNodes = c.getTamano();
                }
            }
            return c;
        }

        private void restauraColumna(Columna columna)
        {
            // Walks bottom to top and, within each row, right to left, the exact reverse of
            // quitaColumna. Each node is put back between the neighbours it still points to, and
            // its column's count is restored.
            for (NodoBase arriba = columna.getArriba(); arriba != columna; arriba = arriba.getArriba()) 
            {
                for (NodoBase izquierda = arriba.getIzquierda(); izquierda != arriba; izquierda = izquierda.getIzquierda()) 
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
            this.restauraColumna(this.columnas[indiceColumna]);
        }

        private void quitaColumna(Columna columna)
        {
            // Unlinks the header from the ring only; its own nodes stay linked in the column so
            // the loop below can still walk them.
            columna.getDerecha().setIzquierda(columna.getIzquierda());
            columna.getIzquierda().setDerecha(columna.getDerecha());
            this.cambios++;

            for (NodoBase abajo = columna.getAbajo(); abajo != columna; abajo = abajo.getAbajo()) 
            {
                // Removes each other node of the row from its own column, vertically only, so the
                // row ring stays intact for restoring.
                for (NodoBase derecha = abajo.getDerecha(); derecha != abajo; derecha = derecha.getDerecha()) 
                {
                    derecha.getAbajo().setArriba(derecha.getArriba());
                    derecha.getArriba().setAbajo(derecha.getAbajo());

                    ((Nodo) derecha).getColumna().setTamano(((Nodo) derecha).getColumna().getTamano() - 1);
                    this.cambios++;
                }
            }
        }

        public virtual void quitaColumna(int indiceColumna)
        {
            // Covering by index before soluciona leaves this column, and every row through it, out
            // of the search. Pair it with restauraColumna(int) in reverse order.
            this.quitaColumna(this.columnas[indiceColumna]);
        }

        [JavaThrownExceptions("1;java/lang/Exception;")]
        public virtual void setMaximoSoluciones(int nuevoMaxSols)
        {
            // Out-of-range values throw and leave the current cap unchanged.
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
            // The copy comes from base MemberwiseClone, which is shallow, so a clone shares this
            // table's arrays, list and nodes.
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
