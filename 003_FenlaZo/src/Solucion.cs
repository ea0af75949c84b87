/*
 * Holds the solution grids found by Solucionador with the solve time in milliseconds and the
 * link-change count. numeroSoluciones is fixed at construction from the array length.
 */
using System;

namespace FenlaZo
{
	public class Solucion
	{
		private int[][][] soluciones;
		private int numeroSoluciones;
		private long tiempoSolucion;
		private long cambios;
		
		public Solucion(int[][][] nuevoSoluciones, long nuevoTiempoSolucion, long nuevoCambios)
		{
			soluciones = nuevoSoluciones;
			numeroSoluciones = soluciones.Length;
			tiempoSolucion = nuevoTiempoSolucion;
			cambios = nuevoCambios;
		}
		
		/// <summary>
		/// Accepts indexes from 0 to numeroSoluciones - 1 and throws otherwise; with no solutions
		/// every index throws.
		/// </summary>
		public virtual int[][] getSolucion(int numeroSolucion)
		{
			if (numeroSolucion < 0 || numeroSolucion > soluciones.Length - 1)
				throw new java.lang.Exception("'numeroSolucion' no es un índice válido.");
			return soluciones[numeroSolucion];
		}
		
		public virtual int getNumeroSoluciones()
		{
			return numeroSoluciones;
		}
		
		public virtual long getTiempoSolucion()
		{
			return tiempoSolucion;
		}
		
		public virtual long getCambios()
		{
			return cambios;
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
