/*
 * Describes one grid shape and ties it to a Generador and a Solucionador built for that shape. The
 * constructor checks that regions tile the grid and that the cell count is 16, 36, 81, 144 or 256,
 * and that count picks the clue range from TABLA_RANGOS. setProblema validates size and values and
 * clears any cached Solucion. getSolucion then solves once and returns the cached result until the
 * next setProblema. generaProblema returns a new Problema without making it the current problem.
 */
using System;
using java.util;
using com.ms.vjsharp.cor;

namespace FenlaZo
{
	public class Sudoku
	{
		/// <summary>
		/// Indexes into TABLA_RANGOS, one per allowed size.
		/// </summary>
		public const int CUATRO_X_CUATRO = 0;
		public const int SEIS_X_SEIS = 1;
		public const int NUEVE_X_NUEVE = 2;
		public const int DOCE_X_DOCE = 3;
		public const int DIECISEIS_X_DIECISEIS = 4;
		// The minimum of each size is one that Generador reaches in seconds.
		public static readonly int[][] TABLA_RANGOS = {new int[] {4, 12}, new int[] {10, 28}, new int[] {24, 60}, new int[] {48, 110}, new int[] {100, 200}};
		
		private Generador generador;
		
		private Solucionador solucionador;
		
		/// <summary>
		/// Pair of minimum and maximum clues for this size, both allowed by setNumeroPistas.
		/// </summary>
		private int[] rangoPistas;
		
		private int[][] problema;
		
		/// <summary>
		/// Cached result for problema; null until getSolucion runs and again after each
		/// setProblema.
		/// </summary>
		private Solucion solucion;
		
		[JavaFlags(0x00000004)]
		public int numeroCasillas;
		
		[JavaFlags(0x00000004)]
		public int numeroCasillasRegion;
		
		[JavaFlags(0x00000004)]
		public int numeroRegiones;
		
		[JavaFlags(0x00000004)]
		public int numeroFilas;
		
		[JavaFlags(0x00000004)]
		public int numeroColumnas;
		
		[JavaFlags(0x00000004)]
		public int numeroFilasRegion;
		
		[JavaFlags(0x00000004)]
		public int numeroColumnasRegion;
		
		private bool depurar;
		
		public Sudoku(int numFil, int numCol, int numFilReg, int numColReg)
		{
			this.depurar = false;
			
			this.depura("--- Constructor Sudoku " + numFil.ToString() + "x" + numCol.ToString() + " ---");

			long t1 = (new java.util.Date()).getTime();
			
			// Example: 6 by 6 with 2 by 3 regions passes; 4 by 4 regions throw, since 6 % 4 = 2.
			if (numFil % numFilReg != 0 || numCol % numColReg != 0)
				throw new java.lang.Exception("Imposible crear un sudoku de estas dimensiones. Las regiones no caben bien en la cuadrícula.");
			
			
			numeroFilas = numFil;
			numeroColumnas = numCol;
			numeroFilasRegion = numFilReg;
			numeroColumnasRegion = numColReg;
			
			numeroCasillas = numFil * numCol;
			numeroCasillasRegion = numFilReg * numColReg;
			// Example: 6 by 6 with 2 by 3 regions gives (6 / 2) * (6 / 3) = 6 regions of 6 cells.
			numeroRegiones = (numFil / numFilReg) * (numCol / numColReg);
			
			// Only the cell count picks the case, so any shape with an allowed count, such as 12
			// by 12 with 3 by 4 regions, is accepted.
			switch (numeroCasillas)
			{
				
				case 16:  rangoPistas = TABLA_RANGOS[CUATRO_X_CUATRO];
					break;
				
				case 36:  rangoPistas = TABLA_RANGOS[SEIS_X_SEIS];
					break;

				case 81:  rangoPistas = TABLA_RANGOS[NUEVE_X_NUEVE];
					break;
				
				case 144:  rangoPistas = TABLA_RANGOS[DOCE_X_DOCE];
					break;
				
				case 256:  rangoPistas = TABLA_RANGOS[DIECISEIS_X_DIECISEIS];
					break;
				
					default:  throw new java.lang.Exception("El tamaño del sudoku no está permitido.");
			}

			// Both read their sizes from this object, so every size field must be set before this
			// line.
			this.generador = new Generador(this);
			this.solucionador = new Solucionador(this);

			long t2 = (new java.util.Date()).getTime();
			this.depura("Instancia de Sudoku " + numFil.ToString() + "x" + numCol.ToString() + " creada en " + (t2 - t1).ToString() + " ms.");
		}
		
		private void  depura(System.String mensaje)
		{
			if (this.depurar)
				java.lang.System.@out.println(mensaje);
		}

		public virtual Problema generaProblema()
		{
			long t1 = (new java.util.Date()).getTime();
			// The result is not stored; pass it to setProblema to solve it.
			Problema p = this.generador.genera();
			long t2 = (new java.util.Date()).getTime();
			this.depura("Generación sudoku: " + (t2 - t1).ToString() + " ms.");
			return p;
		}
		private void  resuelveProblema()
		{
			long t1 = (new java.util.Date()).getTime();
			this.solucion = this.solucionador.resuelveProblema(this.problema);
			long t2 = (new java.util.Date()).getTime();
			this.depura("Solución sudoku: " + (t2 - t1).ToString() + " ms.");
		}
		
		public virtual void  setNumeroPistas(int nuevoNumeroPistas)
		{
			// Example for 9 by 9: 24 to 60 is accepted and 23 throws.
			if (nuevoNumeroPistas < rangoPistas[0] || nuevoNumeroPistas > rangoPistas[1])
				throw new java.lang.Exception("Número de pistas fuera de rango.");
			
			generador.setNumeroPistas(nuevoNumeroPistas);
		}
		
		public virtual void  setProblema(Problema nuevoProblema)
		{
			this.setProblema(nuevoProblema.getProblema());
		}
		
		public virtual void  setProblema(int[][] nuevoProblema)
		{
			// Row count and first row length must match the grid; each cell must be 0 for blank or
			// a value from 1 to numeroCasillasRegion.
			if (nuevoProblema.Length != numeroFilas || nuevoProblema[0].Length != numeroColumnas)
				throw new java.lang.Exception("El problema no respeta las dimensiones de este sudoku.");
			for (int i = 0; i < numeroFilas; i++)
				for (int j = 0; j < numeroColumnas; j++)
					if (nuevoProblema[i][j] < 0 || nuevoProblema[i][j] > numeroCasillasRegion)
						throw new java.lang.Exception("El valor de fila " + i.ToString() + ", columna " + j.ToString() + " no es válido.");
			// The caller's array is stored as it is, and the old solution is dropped.
			problema = nuevoProblema;
			solucion = null;
		}
		
		public virtual void  setMaximoSoluciones(int nuevoMaxSols)
		{
			this.solucionador.setMaximoSoluciones(nuevoMaxSols);
		}
		
		public virtual Solucion getSolucion()
		{
			if (problema == null)
				throw new java.lang.Exception("Todavía no se ha establecido el problema.");
						
			// Solves only once per problem; later calls return the same Solucion.
			if (this.solucion == null)
				this.resuelveProblema();
			
			return solucion;
		}
		
		public virtual int getNumeroPistas()
		{
			return generador.getNumeroPistas();
		}
		
		public virtual int getMaximoSoluciones()
		{
			return this.solucionador.getMaximoSoluciones();
		}
		
		public virtual int getNumeroCasillas()
		{
			return numeroCasillas;
		}
		
		public virtual int getNumeroCasillasRegion()
		{
			return numeroCasillasRegion;
		}
		
		public virtual int getNumeroRegiones()
		{
			return numeroRegiones;
		}
		
		public virtual int getNumeroFilas()
		{
			return numeroFilas;
		}

		public virtual int getNumeroColumnas()
		{
			return numeroColumnas;
		}
		
		public virtual int getNumeroFilasRegion()
		{
			return numeroFilasRegion;
		}
		
		public virtual int getNumeroColumnasRegion()
		{
			return numeroColumnasRegion;
		}
		
		public virtual int[] getRangoPistas()
		{
			return rangoPistas;
		}
		
		/// <summary>
		/// dimension is one of the size constants above; NUEVE_X_NUEVE gives {24, 60}.
		/// </summary>
		public static int[] getRangoPistasPorDimension(int dimension)
		{
			return TABLA_RANGOS[dimension];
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
