Option Compare Text
Option Strict Off
Option Explicit On

Partial Friend Class frmmaquette

    ' Types des champs d'un protocole (num_forme de la variable) saisis dans les zones "saisie".
    Private Const code_variable As Short = 0
    Private Const code_numerique As Short = 2
    Private Const code_Date As Short = 3
    Private Const code_manuel As Short = 5
    Private Const code_duree As Short = 6
    Private Const code_heure As Short = 7
    Private Const code_instruction As Short = 8
    Private Const code_mesure As Short = 9

End Class
