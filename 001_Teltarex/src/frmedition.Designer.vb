<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmedition
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents cadre_situation As System.Windows.Forms.GroupBox
    Public WithEvents _Situation_0 As OptionEdition
    Public WithEvents _Situation_1 As OptionEdition
    Public WithEvents _Situation_2 As OptionEdition
    Public WithEvents _Situation_3 As OptionEdition
    Public WithEvents cadre_type As System.Windows.Forms.GroupBox
    Public WithEvents _type_trans_0 As OptionEdition
    Public WithEvents _type_trans_1 As OptionEdition
    Public WithEvents _type_trans_2 As OptionEdition
    Public WithEvents _type_trans_3 As OptionEdition
    Public WithEvents cadre_mode As System.Windows.Forms.GroupBox
    Public WithEvents _mode_0 As OptionEdition
    Public WithEvents _mode_1 As OptionEdition
    Public WithEvents _mode_2 As OptionEdition
    Public WithEvents _mode_3 As OptionEdition
    Public WithEvents _mode_4 As OptionEdition
    Public WithEvents cadre_condition As System.Windows.Forms.GroupBox
    Public WithEvents _condition_0 As OptionEdition
    Public WithEvents _condition_1 As OptionEdition
    Public WithEvents cadre_100 As System.Windows.Forms.GroupBox
    Public WithEvents _Choix100_0 As OptionEdition
    Public WithEvents _Choix100_1 As OptionEdition
    Public WithEvents t_TDateAT As System.Windows.Forms.TextBox
    Public WithEvents t_TNbre As System.Windows.Forms.TextBox
    Public WithEvents t_TTrajet As System.Windows.Forms.TextBox
    Public WithEvents t_TMedical As System.Windows.Forms.TextBox
    Public WithEvents t_tdate As System.Windows.Forms.TextBox
    Public WithEvents t_TVille As System.Windows.Forms.TextBox
    Public WithEvents _z_0 As System.Windows.Forms.Label
    Public WithEvents _z_1 As System.Windows.Forms.Label
    Public WithEvents _z_2 As System.Windows.Forms.Label
    Public WithEvents _z_3 As System.Windows.Forms.Label
    Public WithEvents imprime As System.Windows.Forms.Button
    Public WithEvents retour As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cadre_situation = New System.Windows.Forms.GroupBox()
        Me._Situation_0 = New OptionEdition()
        Me._Situation_1 = New OptionEdition()
        Me._Situation_2 = New OptionEdition()
        Me._Situation_3 = New OptionEdition()
        Me.cadre_type = New System.Windows.Forms.GroupBox()
        Me._type_trans_0 = New OptionEdition()
        Me._type_trans_1 = New OptionEdition()
        Me._type_trans_2 = New OptionEdition()
        Me._type_trans_3 = New OptionEdition()
        Me.cadre_mode = New System.Windows.Forms.GroupBox()
        Me._mode_0 = New OptionEdition()
        Me._mode_1 = New OptionEdition()
        Me._mode_2 = New OptionEdition()
        Me._mode_3 = New OptionEdition()
        Me._mode_4 = New OptionEdition()
        Me.cadre_condition = New System.Windows.Forms.GroupBox()
        Me._condition_0 = New OptionEdition()
        Me._condition_1 = New OptionEdition()
        Me.cadre_100 = New System.Windows.Forms.GroupBox()
        Me._Choix100_0 = New OptionEdition()
        Me._Choix100_1 = New OptionEdition()
        Me.t_TDateAT = New System.Windows.Forms.TextBox()
        Me.t_TNbre = New System.Windows.Forms.TextBox()
        Me.t_TTrajet = New System.Windows.Forms.TextBox()
        Me.t_TMedical = New System.Windows.Forms.TextBox()
        Me.t_tdate = New System.Windows.Forms.TextBox()
        Me.t_TVille = New System.Windows.Forms.TextBox()
        Me._z_0 = New System.Windows.Forms.Label()
        Me._z_1 = New System.Windows.Forms.Label()
        Me._z_2 = New System.Windows.Forms.Label()
        Me._z_3 = New System.Windows.Forms.Label()
        Me.imprime = New System.Windows.Forms.Button()
        Me.retour = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.cadre_situation.Location = New System.Drawing.Point(12, 12)
        Me.cadre_situation.Size = New System.Drawing.Size(276, 128)
        Me.cadre_situation.Text = "Situation"
        Me._Situation_0.Location = New System.Drawing.Point(10, 18)
        Me._Situation_0.Name = "_Situation_0"
        Me._Situation_0.Size = New System.Drawing.Size(160, 22)
        Me._Situation_0.Text = "Maladie"
        Me.cadre_situation.Controls.Add(Me._Situation_0)
        Me._Situation_1.Location = New System.Drawing.Point(10, 44)
        Me._Situation_1.Name = "_Situation_1"
        Me._Situation_1.Size = New System.Drawing.Size(160, 22)
        Me._Situation_1.Text = "Maternité"
        Me.cadre_situation.Controls.Add(Me._Situation_1)
        Me._Situation_2.Location = New System.Drawing.Point(10, 70)
        Me._Situation_2.Name = "_Situation_2"
        Me._Situation_2.Size = New System.Drawing.Size(160, 22)
        Me._Situation_2.Text = "Affection de longue durée"
        Me.cadre_situation.Controls.Add(Me._Situation_2)
        Me._Situation_3.Location = New System.Drawing.Point(10, 96)
        Me._Situation_3.Name = "_Situation_3"
        Me._Situation_3.Size = New System.Drawing.Size(160, 22)
        Me._Situation_3.Text = "Accident du travail du"
        Me.cadre_situation.Controls.Add(Me._Situation_3)
        Me.cadre_type.Location = New System.Drawing.Point(12, 150)
        Me.cadre_type.Size = New System.Drawing.Size(276, 128)
        Me.cadre_type.Text = "Transport"
        Me._type_trans_0.Location = New System.Drawing.Point(10, 18)
        Me._type_trans_0.Name = "_type_trans_0"
        Me._type_trans_0.Size = New System.Drawing.Size(160, 22)
        Me._type_trans_0.Text = "Unique"
        Me.cadre_type.Controls.Add(Me._type_trans_0)
        Me._type_trans_1.Location = New System.Drawing.Point(10, 44)
        Me._type_trans_1.Name = "_type_trans_1"
        Me._type_trans_1.Size = New System.Drawing.Size(160, 22)
        Me._type_trans_1.Text = "En série, nombre :"
        Me.cadre_type.Controls.Add(Me._type_trans_1)
        Me._type_trans_2.Location = New System.Drawing.Point(10, 70)
        Me._type_trans_2.Name = "_type_trans_2"
        Me._type_trans_2.Size = New System.Drawing.Size(160, 22)
        Me._type_trans_2.Text = "Entrée en hospitalisation"
        Me.cadre_type.Controls.Add(Me._type_trans_2)
        Me._type_trans_3.Location = New System.Drawing.Point(10, 96)
        Me._type_trans_3.Name = "_type_trans_3"
        Me._type_trans_3.Size = New System.Drawing.Size(160, 22)
        Me._type_trans_3.Text = "Sortie d'hospitalisation"
        Me.cadre_type.Controls.Add(Me._type_trans_3)
        Me.cadre_mode.Location = New System.Drawing.Point(300, 12)
        Me.cadre_mode.Size = New System.Drawing.Size(276, 154)
        Me.cadre_mode.Text = "Mode de transport"
        Me._mode_0.Location = New System.Drawing.Point(10, 18)
        Me._mode_0.Name = "_mode_0"
        Me._mode_0.Size = New System.Drawing.Size(256, 22)
        Me._mode_0.Text = "Ambulance"
        Me.cadre_mode.Controls.Add(Me._mode_0)
        Me._mode_1.Location = New System.Drawing.Point(10, 44)
        Me._mode_1.Name = "_mode_1"
        Me._mode_1.Size = New System.Drawing.Size(256, 22)
        Me._mode_1.Text = "Transport assis professionnalisé"
        Me.cadre_mode.Controls.Add(Me._mode_1)
        Me._mode_2.Location = New System.Drawing.Point(10, 70)
        Me._mode_2.Name = "_mode_2"
        Me._mode_2.Size = New System.Drawing.Size(256, 22)
        Me._mode_2.Text = "Véhicule personnel, aller simple"
        Me.cadre_mode.Controls.Add(Me._mode_2)
        Me._mode_3.Location = New System.Drawing.Point(10, 96)
        Me._mode_3.Name = "_mode_3"
        Me._mode_3.Size = New System.Drawing.Size(256, 22)
        Me._mode_3.Text = "Véhicule personnel, aller-retour"
        Me.cadre_mode.Controls.Add(Me._mode_3)
        Me._mode_4.Location = New System.Drawing.Point(10, 122)
        Me._mode_4.Name = "_mode_4"
        Me._mode_4.Size = New System.Drawing.Size(256, 22)
        Me._mode_4.Text = "Transports en commun"
        Me.cadre_mode.Controls.Add(Me._mode_4)
        Me.cadre_condition.Location = New System.Drawing.Point(300, 170)
        Me.cadre_condition.Size = New System.Drawing.Size(276, 76)
        Me.cadre_condition.Text = "Conditions"
        Me._condition_0.Location = New System.Drawing.Point(10, 18)
        Me._condition_0.Name = "_condition_0"
        Me._condition_0.Size = New System.Drawing.Size(256, 22)
        Me._condition_0.Text = "Position allongée"
        Me.cadre_condition.Controls.Add(Me._condition_0)
        Me._condition_1.Location = New System.Drawing.Point(10, 44)
        Me._condition_1.Name = "_condition_1"
        Me._condition_1.Size = New System.Drawing.Size(256, 22)
        Me._condition_1.Text = "Position assise"
        Me.cadre_condition.Controls.Add(Me._condition_1)
        Me.cadre_100.Location = New System.Drawing.Point(300, 260)
        Me.cadre_100.Size = New System.Drawing.Size(276, 76)
        Me.cadre_100.Text = "Prise en charge à 100 %"
        Me._Choix100_0.Location = New System.Drawing.Point(10, 18)
        Me._Choix100_0.Name = "_Choix100_0"
        Me._Choix100_0.Size = New System.Drawing.Size(256, 22)
        Me._Choix100_0.Text = "Oui"
        Me.cadre_100.Controls.Add(Me._Choix100_0)
        Me._Choix100_1.Location = New System.Drawing.Point(10, 44)
        Me._Choix100_1.Name = "_Choix100_1"
        Me._Choix100_1.Size = New System.Drawing.Size(256, 22)
        Me._Choix100_1.Text = "Non"
        Me.cadre_100.Controls.Add(Me._Choix100_1)
        Me.t_TDateAT.Location = New System.Drawing.Point(180, 108)
        Me.t_TDateAT.Name = "t_TDateAT"
        Me.t_TDateAT.Size = New System.Drawing.Size(90, 20)
        Me.t_TNbre.Location = New System.Drawing.Point(180, 199)
        Me.t_TNbre.Name = "t_TNbre"
        Me.t_TNbre.Size = New System.Drawing.Size(50, 20)
        Me.t_TTrajet.Location = New System.Drawing.Point(110, 290)
        Me.t_TTrajet.Name = "t_TTrajet"
        Me.t_TTrajet.Size = New System.Drawing.Size(180, 20)
        Me.t_TMedical.Location = New System.Drawing.Point(110, 318)
        Me.t_TMedical.Name = "t_TMedical"
        Me.t_TMedical.Size = New System.Drawing.Size(180, 20)
        Me.t_tdate.Location = New System.Drawing.Point(110, 346)
        Me.t_tdate.Name = "t_tdate"
        Me.t_tdate.Size = New System.Drawing.Size(90, 20)
        Me.t_TVille.Location = New System.Drawing.Point(110, 374)
        Me.t_TVille.Name = "t_TVille"
        Me.t_TVille.Size = New System.Drawing.Size(180, 20)
        Me._z_0.Location = New System.Drawing.Point(12, 293)
        Me._z_0.Size = New System.Drawing.Size(95, 20)
        Me._z_0.Text = "Trajet"
        Me._z_1.Location = New System.Drawing.Point(12, 321)
        Me._z_1.Size = New System.Drawing.Size(95, 20)
        Me._z_1.Text = "Motif médical"
        Me._z_2.Location = New System.Drawing.Point(12, 349)
        Me._z_2.Size = New System.Drawing.Size(95, 20)
        Me._z_2.Text = "Date"
        Me._z_3.Location = New System.Drawing.Point(12, 377)
        Me._z_3.Size = New System.Drawing.Size(95, 20)
        Me._z_3.Text = "Fait à"
        Me.cadre_situation.Controls.Add(Me.t_TDateAT)
        Me.t_TDateAT.Location = New System.Drawing.Point(176, 96)
        Me.cadre_type.Controls.Add(Me.t_TNbre)
        Me.t_TNbre.Location = New System.Drawing.Point(176, 44)
        Me.imprime.Location = New System.Drawing.Point(404, 370)
        Me.imprime.Name = "imprime"
        Me.imprime.Size = New System.Drawing.Size(80, 26)
        Me.imprime.Text = "Imprimer"
        Me.retour.Location = New System.Drawing.Point(496, 370)
        Me.retour.Name = "retour"
        Me.retour.Size = New System.Drawing.Size(80, 26)
        Me.retour.Text = "Retour"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cadre_situation, Me.cadre_type, Me.cadre_mode, Me.cadre_condition, Me.cadre_100, Me.t_TTrajet, Me.t_TMedical, Me.t_tdate, Me.t_TVille, Me._z_0, Me._z_1, Me._z_2, Me._z_3, Me.imprime, Me.retour})
        Me.AcceptButton = Me.imprime
        Me.CancelButton = Me.retour
        Me.ClientSize = New System.Drawing.Size(588, 408)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmedition"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Prescription médicale de transport"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
