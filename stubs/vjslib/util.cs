// Stands in for the J# runtime (vjslib): java.util, the members FenlaZo calls.
using System;
using System.Collections.Generic;
using System.Diagnostics;

namespace java.util
{
	/// <summary>Java's linear congruential generator, seeded as java.util.Random() is.</summary>
	public class Random
	{
		private const long MULTIPLICADOR = 0x5DEECE66DL;
		private const long MASCARA = (1L << 48) - 1;
		private static long unificador = 8682522807148012L;
		private long semilla;

		public Random()
		{
			long u;
			lock (typeof(Random))
				u = unificador *= 1181783497276652981L;
			semilla = ((u ^ Stopwatch.GetTimestamp()) ^ MULTIPLICADOR) & MASCARA;
		}

		private int next(int bits)
		{
			semilla = (semilla * MULTIPLICADOR + 0xBL) & MASCARA;
			return (int) ((ulong) semilla >> (48 - bits));
		}

		public virtual int nextInt(int n)
		{
			// Here a non-positive n throws ArgumentException, where Java's Random throws
			// IllegalArgumentException.
			if (n <= 0)
				throw new ArgumentException("n must be positive");
			if ((n & -n) == n)
				return (int) ((n * (long) next(31)) >> 31);
			int bits, valor;
			do
			{
				bits = next(31);
				valor = bits % n;
			} while (bits - valor + (n - 1) < 0);
			return valor;
		}
	}

	public class Date
	{
		private readonly long tiempo = DateTimeOffset.UtcNow.ToUnixTimeMilliseconds();

		/// <summary>Milliseconds since 1970-01-01 UTC.</summary>
		public virtual long getTime()
		{
			return tiempo;
		}
	}

	public class ArrayList
	{
		private readonly List<object> elementos = new List<object>();

		public virtual bool add(object o)
		{
			elementos.Add(o);
			return true;
		}

		/// <summary>
		/// A bad index throws ArgumentOutOfRangeException here, where Java's ArrayList throws
		/// IndexOutOfBoundsException.
		/// </summary>
		public virtual object get(int indice)
		{
			return elementos[indice];
		}

		public virtual void clear()
		{
			elementos.Clear();
		}
	}
}
