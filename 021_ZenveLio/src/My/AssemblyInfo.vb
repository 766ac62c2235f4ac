' The tests reach the engine's Friend modules (mreglement, mpaiements, AutoPurgMod, donfds).
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("ZenveLio.Tests")>
