// Stands in for the J# runtime (vjslib): the attributes the J# compiler left on converted code.
using System;

namespace com.ms.vjsharp.cor
{
	[AttributeUsage(AttributeTargets.All)]
	public class JavaFlagsAttribute : Attribute
	{
		public JavaFlagsAttribute(int flags)
		{
		}
	}

	[AttributeUsage(AttributeTargets.All)]
	public class JavaThrownExceptionsAttribute : Attribute
	{
		public JavaThrownExceptionsAttribute(string excepciones)
		{
		}
	}
}
