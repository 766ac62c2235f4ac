<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("DradaVio.Tests")>
