// Stands in for the J# runtime (vjslib): java.lang and com.ms.vjsharp.lang, the members FenlaZo calls.
using System.Reflection;

namespace com.ms.vjsharp.lang
{
	public static class ObjectImpl
	{
		/// <summary>Java's Object.clone: a shallow copy of the object.</summary>
		public static object clone(object o)
		{
			return typeof(object).GetMethod("MemberwiseClone", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(o, null);
		}

		/// <summary>Java's Object.toString: the class name, "@" and the hash code in hexadecimal.</summary>
		public static string jloToString(object o)
		{
			return o.GetType().FullName + "@" + o.GetHashCode().ToString("x");
		}
	}
}

namespace java.lang
{
	public class Exception : global::System.Exception
	{
		public Exception(string mensaje) : base(mensaje)
		{
		}
	}

	public static class System
	{
		public static readonly java.io.PrintStream @out = new java.io.PrintStream(global::System.Console.Out);
	}
}

namespace java.io
{
	public class PrintStream
	{
		private readonly global::System.IO.TextWriter destino;

		public PrintStream(global::System.IO.TextWriter nuevoDestino)
		{
			destino = nuevoDestino;
		}

		public virtual void println(string x)
		{
			destino.WriteLine(x);
			destino.Flush();
		}
	}
}
