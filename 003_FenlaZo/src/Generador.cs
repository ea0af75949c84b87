/*
 * Generates sudoku puzzles with a unique solution, using a circular linked exact-cover structure
 * built from the same patron and matriz as Solucionador. genera first fills a complete grid by a
 * search that mostly takes the shortest column but sometimes a random one (inventaSolucion,
 * buscaColumnaRandom). It records the chosen rows in problemaTemp, and trataSolucion writes them
 * into problema and problemaMaster. generaProblema then blanks random cells of problema, calling
 * solucionaRapido after each blank to count solutions up to two, and restauraProblema refills the
 * grid between tries. Both searches share raiz, columnas and nodos, and every cover is undone in
 * reverse order so the links end as they started.
 */
using System;
using GalbeLor;
using java.util;
using com.ms.vjsharp.cor;

namespace FenlaZo
{
	public partial class Generador
	{
		/// <summary>
		/// Grid sizes copied from the Sudoku; numeroCasillasRegionSudoku is also the number of
		/// symbols, n.
		/// </summary>
		private int numeroFilasSudoku;
		
		private int numeroColumnasSudoku;
		
		private int numeroFilasRegionSudoku;
		
		private int numeroColumnasRegionSudoku;
		
		private int numeroRegionesSudoku;
		
		private int numeroCasillasRegionSudoku;
		
		private int numeroCasillasSudoku;
		
		/// <summary>
		/// Start of each block of constraint columns: rows use 0 to offsetColumnaSudoku - 1, then
		/// come columns, regions, and last one column per cell.
		/// </summary>
		private int offsetCasillaSudoku;
		
		private int offsetColumnaSudoku;
		
		private int offsetRegionSudoku;
		
		/// <summary>
		/// Clue count the puzzle must keep, set through setNumeroPistas; genera reads it.
		/// </summary>
		private int numeroPistas;
		
		/// <summary>
		/// Clues still present in problema while generaProblema runs.
		/// </summary>
		private int cuentaPistas;
		
		/// <summary>
		/// Solutions found by soluciona, which stops counting at two.
		/// </summary>
		private int cuentaSoluciones;
		
		/// <summary>
		/// Set by trataSolucion so that inventaSolucion stops descending after the first full grid.
		/// </summary>
		private bool solucionConseguida;
		
		/// <summary>
		/// Link changes made by quitaColumna and restauraColumna; solucionaRapido resets it, so
		/// genera reports the count of the last check only.
		/// </summary>
		private long cambios;
		
		/// <summary>
		/// Calls to buscaColumnaRandom so far, kept across calls to genera; calls 0, f, 2f and so
		/// on pick a random column, where f is frecuenciaAleatorias.
		/// </summary>
		private int contadorBusqueda;
		
		private float frecuenciaAleatorias;
		
		private bool depurar;
		
		/// <summary>
		/// Row chosen at each depth of inventaSolucion; a full grid covers one cell column per row,
		/// so exactly numeroCasillasSudoku rows are chosen.
		/// </summary>
		private NodoBase[] problemaTemp;
		
		/// <summary>
		/// Working grid: full after inventaSolucion, with zeros marking blanked cells.
		/// </summary>
		private int[][] problema;
		
		/// <summary>
		/// Full grid kept to refill blanked cells.
		/// </summary>
		private int[][] problemaMaster;
		
		private bool[][] matriz;
		
		private int[][][][] patron;
		
		/// <summary>
		/// Header of the column ring; raiz.getDerecha() == raiz means every column is covered.
		/// </summary>
		private NodoBase raiz;
		
		private Columna[] columnas;
		
		/// <summary>
		/// nodos[i][j] is non-null only where matriz[i][j] is true.
		/// </summary>
		private Nodo[][] nodos;
		
		private int iSR;
		
		private int jSR;
		
		private int kSR;
		
		/// <summary>
		/// The four constraint columns of the given being covered or uncovered by solucionaRapido.
		/// </summary>
		private int[] filaPatron;
		
		/// <summary>
		/// Copies the sizes and offsets as Solucionador does, builds the exact-cover table and links
		/// it with inicializaTabla.
		/// </summary>
		public Generador(Sudoku sudoku)
		{
			this.depurar = false;
			
			numeroFilasSudoku = sudoku.getNumeroFilas();
			numeroColumnasSudoku = sudoku.getNumeroColumnas();
			numeroRegionesSudoku = sudoku.getNumeroRegiones();
			numeroCasillasSudoku = sudoku.getNumeroCasillas();
			numeroCasillasRegionSudoku = sudoku.getNumeroCasillasRegion();
			numeroFilasRegionSudoku = sudoku.getNumeroFilasRegion();
			numeroColumnasRegionSudoku = sudoku.getNumeroColumnasRegion();
			
			// Example for 9 by 9 with 3 by 3 regions: n = 9, offsetColumnaSudoku = 81,
			// offsetRegionSudoku = 162, offsetCasillaSudoku = 243, so the matrix has 243 + 81 =
			// 324 columns.
			offsetColumnaSudoku = numeroCasillasRegionSudoku * numeroFilasSudoku;
			offsetRegionSudoku = offsetColumnaSudoku + numeroCasillasRegionSudoku * numeroColumnasSudoku;
			offsetCasillaSudoku = offsetRegionSudoku + numeroCasillasRegionSudoku * numeroRegionesSudoku;
			
			patron = Solucionador.creaPatron(numeroFilasSudoku, numeroColumnasSudoku, numeroFilasRegionSudoku,
				numeroColumnasRegionSudoku, offsetColumnaSudoku, offsetRegionSudoku, offsetCasillaSudoku);
			matriz = Solucionador.creaMatriz(patron, offsetCasillaSudoku + numeroCasillasSudoku);
			nodos = new Nodo[matriz.Length][];
			for (int i = 0; i < nodos.Length; i++)
				nodos[i] = new Nodo[matriz[i].Length];
			// Every row of matriz has the same width, so the first row sets the number of columns.
			columnas = new Columna[matriz[0].Length];
			raiz = new NodoBase();
			
			problemaTemp = new NodoBase[numeroCasillasSudoku];
			problema = new int[numeroFilasSudoku][];
			problemaMaster = new int[numeroFilasSudoku][];
			for (int i = 0; i < numeroFilasSudoku; i++)
			{
				problema[i] = new int[numeroColumnasSudoku];
				problemaMaster[i] = new int[numeroColumnasSudoku];
			}
			// Equals n, so with 9 by 9 every ninth column choice is random.
			frecuenciaAleatorias = numeroCasillasRegionSudoku;
			
			this.inicializaTabla();
		}
		
		/// <summary>
		/// Makes a full grid, then blanks it until a try leaves exactly numeroPistas clues with one
		/// solution; each failed try is refilled for the next.
		/// </summary>
		public virtual Problema genera()
		{
			long t1 = (new java.util.Date()).getTime();
			this.inventaSolucion();
			while (!this.generaProblema())
				this.restauraProblema();
			
			// Copies each row so the returned Problema shares no array with problema, which the
			// next call to genera overwrites.
			int[][] copia = new int[problema.Length][];
			for (int i = 0; i < problema.Length; i++)
				copia[i] = (int[]) problema[i].Clone();
			long t2 = (new java.util.Date()).getTime();
			this.depura("Problema generado en " + (t2 - t1).ToString() + " ms.");
			return new Problema(copia, t2 - t1, cambios);
		}
		
		/// <summary>
		/// Reads each row held in problemaTemp back into its placement (row i of the matrix puts
		/// (i % n) + 1 in cell i / n) and writes the full grid into problema and problemaMaster.
		/// </summary>
		private void  trataSolucion()
		{
			int n = numeroCasillasRegionSudoku;
			foreach (NodoBase nodo in problemaTemp)
			{
				// Scans down column j until the same node object is found; i is then its matrix
				// row.
				int i = 0, j = ((Nodo) nodo).getColumna().getId();
				while (nodos[i][j] != nodo)
					i++;
				// Example for 9 by 9: row 100 is cell 100 / 9 = 11, so fila 1, columna 2, and
				// value 100 % 9 + 1 = 2.
				int fila = i / n / numeroColumnasSudoku, columna = i / n % numeroColumnasSudoku;
				problema[fila][columna] = problemaMaster[fila][columna] = i % n + 1;
			}
			solucionConseguida = true;
		}
		
		/// <summary>
		/// Turns matriz into linked nodes: each true cell links to the next true cell right and
		/// left in its row, wrapping around, and up and down in its column, where the column header
		/// closes the vertical ring; headers are then linked in a ring through raiz.
		/// </summary>
		private void  inicializaTabla()
		{
			int i = 0, j, k;
			for (; i < matriz.Length; i++)
			{
				for (j = 0; j < matriz[i].Length; j++)
				{
					if (!matriz[i][j])
						continue;
					
					// A node is created the first time any neighbour reaches it, so it may exist
					// before its own turn.
					if (nodos[i][j] == null)
						nodos[i][j] = new Nodo();
						
					// Searches right for the next true cell, wrapping to index 0; each row here
					// has four true cells, so a distinct neighbour is found.
					for (k = j + 1; k != j; k++)
					{
						if (k == matriz[i].Length)
							k = 0;
						if (matriz[i][k])
						{
							if (nodos[i][k] == null)
								nodos[i][k] = new Nodo();
							break;
						}
					}
					
					nodos[i][j].setDerecha(nodos[i][k]);
					
					for (k = j - 1; k != j; k-- )
					{
						if (k == - 1)
							k = matriz[i].Length - 1;
						if (matriz[i][k])
						{
							if (nodos[i][k] == null)
								nodos[i][k] = new Nodo();
							break;
						}
					}
					
					nodos[i][j].setIzquierda(nodos[i][k]);
					
					
					
					// Down link: the next row with a true cell in column j or, once the bottom is
					// passed, the column header.
					for (k = i + 1; k != i; k++)
					{
						if (k == matriz.Length)
						{
							if (columnas[j] == null)
							{
								columnas[j] = new Columna();
								columnas[j].setId(j);
							}
							nodos[i][j].setAbajo(columnas[j]);
							break;
						}
						else if (matriz[k][j])
						{
							if (nodos[k][j] == null)
								nodos[k][j] = new Nodo();
							nodos[i][j].setAbajo(nodos[k][j]);
							break;
						}
					}
					
					for (k = i - 1; k != i; k-- )
					{
						if (k == - 1)
						{
							if (columnas[j] == null)
							{
								columnas[j] = new Columna();
								columnas[j].setId(j);
							}
							nodos[i][j].setArriba(columnas[j]);
							break;
						}
						else if (matriz[k][j])
						{
							if (nodos[k][j] == null)
								nodos[k][j] = new Nodo();
							nodos[i][j].setArriba(nodos[k][j]);
							break;
						}
					}
					
					if (columnas[j] == null)
					{
						columnas[j] = new Columna();
						columnas[j].setId(j);
					}
					nodos[i][j].setColumna(columnas[j]);
				}
			}
			
			
			// Only columns with nodes have headers; the last header links right to raiz and the
			// first is linked from raiz.
			for (j = 0; j < columnas.Length; j++)
			{
				if (columnas[j] == null)
					continue;
				
				for (k = j + 1; k != j; k++)
				{
					if (k == columnas.Length)
					{
						columnas[j].setDerecha(raiz);
						raiz.setIzquierda(columnas[j]);
						break;
					}
					else if (columnas[k] != null)
					{
						columnas[j].setDerecha(columnas[k]);
						break;
					}
				}
				
				for (k = j - 1; k != j; k-- )
				{
					if (k == - 1)
					{
						columnas[j].setIzquierda(raiz);
						raiz.setDerecha(columnas[j]);
						break;
					}
					else if (columnas[k] != null)
					{
						columnas[j].setIzquierda(columnas[k]);
						break;
					}
				}
				
				
				
				// The header's down link is the topmost node, and the next loop sets its up link
				// to the bottommost.
				for (k = 0; ; k++)
				{
					if (k == matriz.Length)
					{
						columnas[j].setAbajo(columnas[j]);
						break;
					}
					else if (matriz[k][j])
					{
						columnas[j].setAbajo(nodos[k][j]);
						break;
					}
				}
				
				for (k = matriz.Length - 1; ; k-- )
				{
					if (k == - 1)
					{
						columnas[j].setArriba(columnas[j]);
						break;
					}
					else if (matriz[k][j])
					{
						columnas[j].setArriba(nodos[k][j]);
						break;
					}
				}
				// Size is the count of true cells in the column, which is n for each column here;
				// buscaColumna compares these sizes.
				i = k = 0;
				for (k = 0; k < matriz.Length; k++)
					if (matriz[k][j])
						i++;
				columnas[j].setTamano(i);
			}
		}
		
		private void  depura(System.String mensaje)
		{
			if (depurar)
				java.lang.System.@out.println(mensaje);
		}
		
		private void  inventaSolucion()
		{
			solucionConseguida = false;
			this.inventaSolucion(0);
		}
		
		/// <summary>
		/// Covers the chosen column, tries each row in it, covers that row's other columns,
		/// recurses, then uncovers in the opposite order.
		/// </summary>
		private void  inventaSolucion(int profundidad)
		{
			// After trataSolucion has run, deeper calls return at once, but the loops above still
			// cover and uncover, so the links end restored while problema already holds the grid.
			if (solucionConseguida)
				return ;
			
			if (raiz.getDerecha() == raiz)
				trataSolucion();
			else
			{
				Columna candidata = this.buscaColumnaRandom();
				this.quitaColumna(candidata);
				NodoBase candidato = candidata.getAbajo();
				for (;!(candidato == candidata);candidato = candidato.getAbajo())
				{
					problemaTemp[profundidad] = candidato;
					NodoBase fila = candidato.getDerecha();
					
					while (!(fila == candidato))
					{
						this.quitaColumna(((Nodo)fila).getColumna());
						fila = fila.getDerecha();
					}

					this.inventaSolucion(profundidad + 1);
					// Uncovers leftward, the reverse of the rightward covering, so each link is
					// put back in reverse order of removal.
					fila = candidato.getIzquierda();
					
					while (!(fila == candidato))
					{
						this.restauraColumna(((Nodo)fila).getColumna());
						fila = fila.getIzquierda();
					}
				}
				this.restauraColumna(candidata);
			}
		}
		
		/// <summary>
		/// Blanks random filled cells one at a time. If a blank gives two solutions it is put back
		/// from problemaMaster and the try is not counted. It returns true only when exactly
		/// numeroPistas clues remain and the answer is unique. It gives up when the number of cells
		/// put back equals the number of cells blanked so far; cells are only put back near the
		/// minimum, where most of the clues left can no longer go.
		/// </summary>
		private bool generaProblema()
		{
			// Starts from a full grid, so every cell is a clue.
			this.cuentaPistas = problemaTemp.Length;
			java.util.Random random = new java.util.Random();
			int i, j, k;
			int casillasEncajadas = 0;
			
			for (i = 0; i < problemaTemp.Length; i++)
			{
				do
				{
					j = random.nextInt(this.numeroFilasSudoku);
					k = random.nextInt(this.numeroColumnasSudoku);
				}while (problema[j][k] == 0);
				
				problema[j][k] = 0;
				this.cuentaPistas--;
				
				// Example for 9 by 9 with numeroPistas 30: true comes after 51 accepted blanks if
				// the answer is still unique then.
				this.solucionaRapido();
				if (this.cuentaSoluciones == 1 && this.cuentaPistas == this.numeroPistas)
					return true;
				else if (this.cuentaSoluciones == 2)
				{
					problema[j][k] = problemaMaster[j][k];
					this.cuentaPistas++;
					casillasEncajadas++;
					i--;
				}
				
				// Once the cells put back catch up with the blanks, the loop stops and the caller receives false.
				if (casillasEncajadas == problemaTemp.Length - this.cuentaPistas)
					break;
			}
			
			return false;
		}
		
		/// <summary>
		/// Covers the four columns of each given in row-major order, counts solutions, then
		/// uncovers cells backward and columns 3 down to 0. The givens come from one valid full
		/// grid, so no two share a column.
		/// </summary>
		private void  solucionaRapido()
		{
			cambios = cuentaSoluciones = 0;
			
			for (iSR = 0; iSR < problema.Length; iSR++)
				for (jSR = 0; jSR < problema[0].Length; jSR++)
					if (problema[iSR][jSR] > 0)
					{
						filaPatron = patron[iSR][jSR][problema[iSR][jSR] - 1];
						for (kSR = 0; kSR < 4; kSR++)
							this.quitaColumna(filaPatron[kSR]);
					}
			
			this.soluciona();
			
			for (iSR = problema.Length - 1; iSR >= 0; iSR-- )
				for (jSR = problema[0].Length - 1; jSR >= 0; jSR-- )
					if (problema[iSR][jSR] > 0)
					{
						filaPatron = patron[iSR][jSR][problema[iSR][jSR] - 1];
						for (kSR = 3; kSR >= 0; kSR-- )
							this.restauraColumna(filaPatron[kSR]);
					}
		}
		
		/// <summary>
		/// Same search as inventaSolucion, but always on the shortest column and only counting; it
		/// stops after two, enough to tell unique from not.
		/// </summary>
		private void  soluciona()
		{
			if (cuentaSoluciones >= 2)
				return ;
			
			if (raiz.getDerecha() == raiz)
				cuentaSoluciones++;
			else
			{
				Columna candidata = this.buscaColumna();
				this.quitaColumna(candidata);
				NodoBase candidato = candidata.getAbajo();
				for (;!(candidato == candidata);candidato = candidato.getAbajo())
				{
					NodoBase fila = candidato.getDerecha();
					
					while (!(fila == candidato))
					{
						this.quitaColumna(((Nodo)fila).getColumna());
						fila = fila.getDerecha();
					}
					
					this.soluciona();
					fila = candidato.getIzquierda();
					
					
					while (!(fila == candidato))
					{
						this.restauraColumna(((Nodo)fila).getColumna());
						fila = fila.getIzquierda();
					}
				}
				
				this.restauraColumna(candidata);
			}
		}
		
		/// <summary>
		/// On a random call it steps numeroRandom + 1 links right from the first uncovered column,
		/// where numeroRandom is below the matrix column count; the ring wraps, and landing on raiz
		/// moves one further.
		/// </summary>
		private Columna buscaColumnaRandom()
		{
			if ((contadorBusqueda++)%this.frecuenciaAleatorias != 0)
				return this.buscaColumna();
			
			int numeroRandom = (new java.util.Random()).nextInt((nodos[0]).Length);
			NodoBase temp = raiz.getDerecha();
			
			for (int c = 0; c <= numeroRandom; c++)
				temp = temp.getDerecha();
			
			if (temp == raiz)
				temp = temp.getDerecha();
			return (Columna) temp;
		}
		
		/// <summary>
		/// Returns the uncovered column with the fewest rows, the first one on ties; dimension
		/// starts at the matrix row count, above any size. A size-0 column ends its branch at once,
		/// since its ring holds only the header.
		/// </summary>
		private Columna buscaColumna()
		{
			int dimension = nodos.Length;
			Columna columnaMasCorta = null;
			NodoBase columna = raiz.getDerecha();
			
			while (!(columna == raiz))
			{
				if (((Columna) (columna)).getTamano() < dimension)
				{
					columnaMasCorta = (Columna) columna;
					dimension = columnaMasCorta.getTamano();
				}
				
				columna = columna.getDerecha();
			}
			return columnaMasCorta;
		}
		
		public virtual void  restauraColumna(int indiceColumna)
		{
			this.restauraColumna(columnas[indiceColumna]);
		}
		
		/// <summary>
		/// Inverse of quitaColumna: walks the column bottom to top and each row right to left,
		/// relinking nodes and raising sizes, then relinks the header.
		/// </summary>
		private void  restauraColumna(Columna columna)
		{
			for (NodoBase arribaColumna = columna.getArriba();
						!(arribaColumna == columna);
						arribaColumna = arribaColumna.getArriba())
			{
				for (NodoBase filaNodo = arribaColumna.getIzquierda();
							!(filaNodo == arribaColumna);
							filaNodo = filaNodo.getIzquierda())
				{
					((Nodo)filaNodo).getColumna().setTamano((((Nodo)filaNodo).getColumna().getTamano() + 1));
					(filaNodo.getAbajo()).setArriba(filaNodo);
					(filaNodo.getArriba()).setAbajo(filaNodo);
					cambios++;
				}
			}
			
			columna.getDerecha().setIzquierda(columna);
			columna.getIzquierda().setDerecha(columna);
			
			cambios++;
		}
		
		public virtual void  quitaColumna(int indiceColumna)
		{
			this.quitaColumna(columnas[indiceColumna]);
		}
		
		/// <summary>
		/// Unlinks the header from the header ring, then unlinks every other node of each row in
		/// the column from its own column, lowering that column's size. Removed nodes keep their
		/// own links, which restauraColumna uses to put them back.
		/// </summary>
		private void  quitaColumna(Columna columna)
		{
			columna.getDerecha().setIzquierda(columna.getIzquierda());
			columna.getIzquierda().setDerecha(columna.getDerecha());
			
			cambios++;
			
			for (NodoBase abajoColumna = columna.getAbajo();
						!(abajoColumna == columna);
						abajoColumna = abajoColumna.getAbajo())
			{
				for (NodoBase filaNodo = abajoColumna.getDerecha();
							!(filaNodo == abajoColumna);
							filaNodo = filaNodo.getDerecha())
				{
					(filaNodo.getAbajo()).setArriba(filaNodo.getArriba());
					(filaNodo.getArriba()).setAbajo(filaNodo.getAbajo());
					
					((Nodo)filaNodo).getColumna().setTamano((((Nodo)filaNodo).getColumna().getTamano() - 1));
					
					cambios++;
				}
			}
		}
		
		/// <summary>
		/// Refills each blanked cell from problemaMaster, giving back the full grid for the next
		/// try.
		/// </summary>
		private void restauraProblema()
		{
			for (int i = 0; i < problema.Length; i++)
				for (int j = 0; j < problema[i].Length; j++)
					if (problema[i][j] == 0)
						problema[i][j] = problemaMaster[i][j];
		}
		
		public virtual long getCambios()
		{
			return cambios;
		}
		
		public virtual int getNumeroPistas()
		{
			return numeroPistas;
		}
		
		public virtual void  setNumeroPistas(int nuevoNumeroPistas)
		{
			numeroPistas = nuevoNumeroPistas;
		}
		
		public override System.String ToString()
		{
			return com.ms.vjsharp.lang.ObjectImpl.jloToString(this);
		}
		
		public virtual System.Object MemberwiseClone()
		{
			com.ms.vjsharp.lang.ObjectImpl.clone(this);
			return base.MemberwiseClone();
		}
	}
}
