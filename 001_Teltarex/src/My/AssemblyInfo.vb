' The tests reach the program's Friend modules (basSQL, BasBase, BBasFrmOrdonnance, basCommun, vidal).
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Teltarex.Tests")>
' The program's version (9.04): the bases' version rows match it (MainCommun, ctrl_sous_Version_soft).
<Assembly: System.Reflection.AssemblyVersion("9.4.0.0")>
