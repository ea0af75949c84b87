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
			Solucionador enteEste = this;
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
			
			
			enteEste.inicializaLista();

			long t2 = (new java.util.Date()).getTime();
			this.depura("Instancia de Solucionador creada en " + (t2 - t1).ToString() + " ms.");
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
