Option Strict Off
Option Explicit On

Imports Teleservices

#Disable Warning BC42105 ' Une fonction ne peut pas avoir de valeur de retour
#Disable Warning BC42105 ' Une fonction ne peut pas avoir de valeur de retour
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmnomenclature
	Inherits System.Windows.Forms.Form

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer

	Public n_data As Integer
	Dim n_prestation As Integer
	Dim flg_modif As Boolean
    Public KEcran As Double
    Public KEcranHorizontal As Double
    Dim Imprimante As Teleservices.ImprimanteUtil.TypeImprimante


    'Décalaration d'un tableau de combo
End Class
#Enable Warning BC42105 ' Une fonction ne peut pas avoir de valeur de retour
#Enable Warning BC42105 ' Une fonction ne peut pas avoir de valeur de retour
