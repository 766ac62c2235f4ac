<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("TCAscCB.Tests")>
