/*
 * Holds a generated puzzle grid with the milliseconds its generation took and the link-change
 * count from Generador; getProblema returns the stored array itself.
 */
using System;

namespace FenlaZo
{
	public class Problema
	{
		/// <summary>
		/// Zeros are blank cells; other values are clues from 1 to n.
		/// </summary>
		private int[][] problema;
		private long tiempoGeneracion;
		private long cambios;
		
		public Problema(int[][] nuevoProblema, long nuevoTiempoGeneracion, long nuevoCambios)
		{
			problema = nuevoProblema;
			tiempoGeneracion = nuevoTiempoGeneracion;
			cambios = nuevoCambios;
		}
		
		public virtual int[][] getProblema()
		{
			return problema;
		}
		
		public virtual long getTiempoGeneracion()
		{
			return tiempoGeneracion;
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
