' The tests reach the program's Friend modules (basSQL, BasBase, BBasFrmOrdonnance, basCommun, vidal).
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Teltarex.Tests")>
