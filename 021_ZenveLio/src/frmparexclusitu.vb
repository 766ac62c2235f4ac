Option Strict Off
Option Explicit On

Namespace ZenveLio
''' <summary>
''' Situations of the beneficiary excluded from the care pathway (table T15.2, read by
''' mparcoursdesoins): the reference-table editor on T152.
''' </summary>
Public Class frmparexclusitu
	Inherits frmpartab

	Public Sub New()
		MyBase.New()
		tableEditee = "t152"
		Me.Text = "Situations bénéficiaires exclues (T15.2)"
	End Sub
End Class
End Namespace
