/*
 * Checks that Lista, built from a boolean matrix of rows by columns, finds through soluciona
 * exactly one exact cover of the six-row, seven-column matrix, and that getSolucion returns that
 * cover's row indices.
 */
using System;
using GalbeLor;
using Xunit;

namespace FenlaZo.Tests
{
	public class ListaTests
	{
		[Fact]
		public void Encuentra_la_unica_cobertura_exacta()
		{
			// Knuth's example: rows 0, 3 and 4 cover each of the seven columns once.
			int[][] filas = { new[] {2, 4, 5}, new[] {0, 3, 6}, new[] {1, 2, 5}, new[] {0, 3}, new[] {1, 6}, new[] {3, 4, 6} };
			bool[][] matriz = new bool[filas.Length][];
			for (int i = 0; i < filas.Length; i++)
			{
				matriz[i] = new bool[7];
				foreach (int j in filas[i])
					matriz[i][j] = true;
			}
			Lista lista = new Lista(matriz);
			lista.soluciona();
			Assert.Equal(1, lista.getNumeroSoluciones());
			int[] solucion = lista.getSolucion(0);
			// Sorting makes the check independent of the order in which getSolucion lists the
			// rows.
			Array.Sort(solucion);
			Assert.Equal(new[] {0, 3, 4}, solucion);
		}
	}
}
