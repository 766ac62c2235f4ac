Option Strict Off
Option Explicit On

Namespace ZenveLio
''' <summary>
''' Progress of the CCAM indexing: CCAMmod.indexerCCAM places the window, writes Label1 and moves
''' Gauge1, then closes it.
''' </summary>
Partial Public Class CCAMreindex
	Inherits System.Windows.Forms.Form
End Class
End Namespace
