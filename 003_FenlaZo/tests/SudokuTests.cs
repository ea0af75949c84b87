/*
 * Exercises Sudoku, built from four dimension arguments and filled through setters, and the
 * Solucion that getSolucion returns. The first test checks that refused sizes, clue counts,
 * problems and maxima throw java.lang.Exception. The second checks that every returned grid keeps
 * its clues, fills each row, column and region with 1..6 once, and differs from the others. The
 * third checks that clashing clues yield no solution and that later problems still get only their
 * own solution.
 */
using System;
using Xunit;

namespace FenlaZo.Tests
{
	public class SudokuTests
	{
		/// <summary>
		/// Builds a lado-by-lado grid of zeros, the value the tests leave in cells without a clue.
		/// </summary>
		private static int[][] vacio(int lado)
		{
			int[][] problema = new int[lado][];
			for (int i = 0; i < lado; i++)
				problema[i] = new int[lado];
			return problema;
		}

		[Fact]
		public void Rechaza_dimensiones_pistas_problemas_y_maximos_no_permitidos()
		{
			// The constructor refuses both of these combinations, while (4,4,2,2) and (6,6,2,3)
			// below are accepted.
			Assert.Throws<java.lang.Exception>(() => new Sudoku(6, 6, 4, 3));
			Assert.Throws<java.lang.Exception>(() => new Sudoku(5, 5, 5, 1));

			Sudoku sudoku = new Sudoku(4, 4, 2, 2);
			Assert.Throws<java.lang.Exception>(() => sudoku.getSolucion());
			// Clue counts must lie within the CUATRO_X_CUATRO row of TABLA_RANGOS: one below
			// element 0 or one above element 1 throws, and element 1 itself is accepted.
			Assert.Throws<java.lang.Exception>(() => sudoku.setNumeroPistas(Sudoku.TABLA_RANGOS[Sudoku.CUATRO_X_CUATRO][0] - 1));
			Assert.Throws<java.lang.Exception>(() => sudoku.setNumeroPistas(Sudoku.TABLA_RANGOS[Sudoku.CUATRO_X_CUATRO][1] + 1));
			sudoku.setNumeroPistas(Sudoku.TABLA_RANGOS[Sudoku.CUATRO_X_CUATRO][1]);

			Assert.Throws<java.lang.Exception>(() => sudoku.setProblema(vacio(3)));
			int[][] problema = vacio(4);
			// 5 exceeds the largest value of a 4x4 grid and -1 is negative, so both problems are
			// refused.
			problema[2][3] = 5;
			Assert.Throws<java.lang.Exception>(() => sudoku.setProblema(problema));
			problema[2][3] = -1;
			Assert.Throws<java.lang.Exception>(() => sudoku.setProblema(problema));

			// 0 and 301 are refused, while 300 is kept and read back unchanged.
			Assert.Throws<java.lang.Exception>(() => sudoku.setMaximoSoluciones(0));
			Assert.Throws<java.lang.Exception>(() => sudoku.setMaximoSoluciones(301));
			sudoku.setMaximoSoluciones(300);
			Assert.Equal(300, sudoku.getMaximoSoluciones());
		}

		[Fact]
		public void Cuenta_hasta_el_maximo_de_soluciones_distintas_y_validas()
		{
			Sudoku sudoku = new Sudoku(6, 6, 2, 3);
			int[][] problema = vacio(6);
			problema[0][0] = 1;
			problema[5][5] = 2;
			// Two clues leave at least seven solutions, so the count stops at the maximum of 7.
			sudoku.setMaximoSoluciones(7);
			sudoku.setProblema(problema);
			Solucion solucion = sudoku.getSolucion();

			Assert.Equal(7, solucion.getNumeroSoluciones());
			Assert.Throws<java.lang.Exception>(() => solucion.getSolucion(-1));
			Assert.Throws<java.lang.Exception>(() => solucion.getSolucion(7));
			for (int s = 0; s < 7; s++)
			{
				int[][] rejilla = solucion.getSolucion(s);
				Assert.Equal(1, rejilla[0][0]);
				Assert.Equal(2, rejilla[5][5]);
				for (int k = 0; k < 6; k++)
				{
					// Row k, column k and region k (2 rows by 3 columns) each hold 1..6 once.
					int fila = 0, columna = 0, region = 0;
					for (int m = 0; m < 6; m++)
					{
						// Each value v sets bit v, and 126 is binary 1111110, bits 1 to 6; with
						// six cells, reaching 126 means each of 1..6 appears exactly once, and a 0
						// would set bit 0 and fail.
						fila |= 1 << rejilla[k][m];
						columna |= 1 << rejilla[m][k];
						// Region k starts at row k/2*2 and column k%2*3; for k=3 and m=4 this
						// gives cell [2+1][3+1], that is [3][4].
						region |= 1 << rejilla[k / 2 * 2 + m / 3][k % 2 * 3 + m % 3];
					}
					Assert.Equal(126, fila);
					Assert.Equal(126, columna);
					Assert.Equal(126, region);
				}
				// Comparing each grid with every earlier one shows that all seven are pairwise
				// distinct.
				for (int t = 0; t < s; t++)
					Assert.NotEqual(rejilla, solucion.getSolucion(t));
			}
		}

		[Fact]
		public void Pistas_que_chocan_no_dan_solucion_y_dejan_la_lista_como_estaba()
		{
			// The two 4s share a row and a region.
			Sudoku sudoku = new Sudoku(4, 4, 2, 2);
			sudoku.setProblema(new[] { new[] {4, 4, 0, 0}, new int[4], new int[4], new int[4] });
			// The clash gives a Solucion with zero grids rather than an exception.
			Assert.Equal(0, sudoku.getSolucion().getNumeroSoluciones());

			int[][] problema = { new[] {1, 0, 0, 0}, new[] {0, 0, 3, 0}, new[] {0, 4, 0, 0}, new[] {0, 0, 0, 2} };
			int[][] esperada = { new[] {1, 3, 2, 4}, new[] {4, 2, 3, 1}, new[] {2, 4, 1, 3}, new[] {3, 1, 4, 2} };
			// Solving a valid problem right after the clashing one shows that the failed search
			// left nothing behind that hides its single solution.
			sudoku.setProblema(problema);
			Assert.Equal(1, sudoku.getSolucion().getNumeroSoluciones());
			Assert.Equal(esperada, sudoku.getSolucion().getSolucion(0));

			// The next call finds only the new problem's solution: the transposed grid.
			sudoku.setProblema(traspone(problema));
			Assert.Equal(1, sudoku.getSolucion().getNumeroSoluciones());
			Assert.Equal(traspone(esperada), sudoku.getSolucion().getSolucion(0));
		}

		/// <summary>
		/// Transposing maps a valid grid with 2x2 regions to another valid grid, so the transposed
		/// clues have exactly the transposed solution.
		/// </summary>
		private static int[][] traspone(int[][] rejilla)
		{
			int[][] traspuesta = vacio(rejilla.Length);
			for (int i = 0; i < rejilla.Length; i++)
				for (int j = 0; j < rejilla.Length; j++)
					traspuesta[j][i] = rejilla[i][j];
			return traspuesta;
		}
	}
}
