using GalbeLor;
using java.util;
using com.ms.vjsharp.cor;
using System;

namespace FenlaZo
{
	public partial class Solucionador
	{
		private int numeroFilasSudoku;
		
		private int numeroColumnasSudoku;
		
		private int numeroFilasRegionSudoku;
		
		private int numeroColumnasRegionSudoku;
		
		private int numeroRegionesSudoku;
		
		private int numeroCasillasRegionSudoku;
		
		private int numeroCasillasSudoku;
		
		private int offsetCasillaSudoku;
		
		private int offsetColumnaSudoku;
		
		private int offsetRegionSudoku;
		
		private bool depurar;

		private Lista lista;

		private int[][][][] patron;

		/// <summary>
		/// Copies the dimensions from sudoku and computes the offsets where each constraint block
		/// starts. Example for 9x9: each block is 9*9=81 wide, so the column block starts at 81,
		/// the region block at 162 and the cell block at 243.
		/// </summary>
		public Solucionador(Sudoku sudoku)
		{
			this.depurar = false;
			
			this.depura("--- Constructor Solucionador ---");
			
			long t1 = (new java.util.Date()).getTime();
			
			
			numeroFilasSudoku = sudoku.getNumeroFilas();
			numeroColumnasSudoku = sudoku.getNumeroColumnas();
			numeroRegionesSudoku = sudoku.getNumeroRegiones();
			numeroCasillasSudoku = sudoku.getNumeroCasillas();
			numeroCasillasRegionSudoku = sudoku.getNumeroCasillasRegion();
			numeroFilasRegionSudoku = sudoku.getNumeroFilasRegion();
			numeroColumnasRegionSudoku = sudoku.getNumeroColumnasRegion();
			
			offsetColumnaSudoku = numeroCasillasRegionSudoku * numeroFilasSudoku;
			offsetRegionSudoku = offsetColumnaSudoku + numeroCasillasRegionSudoku * numeroColumnasSudoku;
			offsetCasillaSudoku = offsetRegionSudoku + numeroCasillasRegionSudoku * numeroRegionesSudoku;
			
			
			this.inicializaLista();

			long t2 = (new java.util.Date()).getTime();
			this.depura("Instancia de Solucionador creada en " + (t2 - t1).ToString() + " ms.");
		}
		
		/// <summary>
		/// Builds patron and, from it, the exact-cover matrix and the Lista over it.
		/// </summary>
		private void  inicializaLista()
		{
			patron = creaPatron(numeroFilasSudoku, numeroColumnasSudoku, numeroFilasRegionSudoku, numeroColumnasRegionSudoku,
				offsetColumnaSudoku, offsetRegionSudoku, offsetCasillaSudoku);
			lista = new Lista(creaMatriz(patron, offsetCasillaSudoku + numeroCasillasSudoku));
		}
		
		/// <summary>
		/// patron[fila][columna][valor-1] holds the four constraint columns of placing valor at
		/// (fila, columna): its row, column, region and cell.
		/// </summary>
		internal static int[][][][] creaPatron(int filas, int columnas, int filasRegion, int columnasRegion,
			int offsetColumna, int offsetRegion, int offsetCasilla)
		{
			int n = filasRegion * columnasRegion;
			int[][][][] patron = new int[filas][][][];
			for (int fila = 0; fila < patron.Length; fila++)
			{
				patron[fila] = new int[columnas][][];
				for (int columna = 0; columna < patron[fila].Length; columna++)
				{
					int region = (fila / filasRegion) * (columnas / columnasRegion) + columna / columnasRegion;
					patron[fila][columna] = new int[n][];
					for (int valor = 0; valor < n; valor++)
						patron[fila][columna][valor] = new int[] {fila * n + valor, offsetColumna + columna * n + valor,
							offsetRegion + region * n + valor, offsetCasilla + fila * columnas + columna};
				}
			}
			return patron;
		}
		
		/// <summary>
		/// One row a placement, in the order of patron, so that row r places (r % n) + 1 at cell
		/// r / n; one column a constraint.
		/// </summary>
		internal static bool[][] creaMatriz(int[][][][] patron, int numeroColumnasMatriz)
		{
			bool[][] matriz = new bool[patron.Length * patron[0].Length * patron[0][0].Length][];
			int r = 0;
			foreach (int[][][] fila in patron)
				foreach (int[][] casilla in fila)
					foreach (int[] colocacion in casilla)
					{
						matriz[r] = new bool[numeroColumnasMatriz];
						foreach (int k in colocacion)
							matriz[r][k] = true;
						r++;
					}
			return matriz;
		}
		
		/// <summary>
		/// Covers the columns of every given, searches, and uncovers them in exact reverse order,
		/// which leaves the list as it was. Each grid is the whole board, givens included.
		/// </summary>
		public virtual Solucion resuelveProblema(int[][] problema)
		{
			long t1 = (new java.util.Date()).getTime();
			int i, j, k, s, n = numeroCasillasRegionSudoku;
			
			// Two givens that share a constraint column clash: the problem has no solution, and
			// covering that column twice would break the links.
			bool[] cubiertas = new bool[offsetCasillaSudoku + numeroCasillasSudoku];
			for (i = 0; i < problema.Length; i++)
				for (j = 0; j < problema[i].Length; j++)
					if (problema[i][j] > 0)
						foreach (int c in patron[i][j][problema[i][j] - 1])
						{
							if (cubiertas[c])
								return new Solucion(new int[0][][], (new java.util.Date()).getTime() - t1, 0);
							cubiertas[c] = true;
						}
			
			for (i = 0; i < problema.Length; i++)
				for (j = 0; j < problema[i].Length; j++)
					if (problema[i][j] > 0)
						for (k = 0; k < 4; k++)
							lista.quitaColumna(patron[i][j][problema[i][j] - 1][k]);
			
			lista.soluciona();
			
			for (i = problema.Length - 1; i >= 0; i--)
				for (j = problema[i].Length - 1; j >= 0; j--)
					if (problema[i][j] > 0)
						for (k = 3; k >= 0; k--)
							lista.restauraColumna(patron[i][j][problema[i][j] - 1][k]);
			
			int[][][] soluciones = new int[lista.getNumeroSoluciones()][][];
			for (s = 0; s < soluciones.Length; s++)
			{
				soluciones[s] = new int[problema.Length][];
				for (i = 0; i < problema.Length; i++)
					soluciones[s][i] = (int[]) problema[i].Clone();
				foreach (int r in lista.getSolucion(s))
					soluciones[s][r / n / numeroColumnasSudoku][r / n % numeroColumnasSudoku] = r % n + 1;
			}
			
			return new Solucion(soluciones, (new java.util.Date()).getTime() - t1, lista.getCambios());
		}
		
		private void  depura(System.String mensaje)
		{
			if (this.depurar)
				java.lang.System.@out.println(mensaje);
		}
		
		public virtual void  setMaximoSoluciones(int nuevoMaxSols)
		{
			lista.setMaximoSoluciones(nuevoMaxSols);
		}
		
		public virtual int getMaximoSoluciones()
		{
			return lista.getMaximoSoluciones();	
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
