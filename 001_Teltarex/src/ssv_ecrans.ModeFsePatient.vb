Option Compare Text
Option Strict Off
Option Explicit On

Partial Module ssv_ecrans

    ' Mode de facturation SESAM-Vitale choisi pour le patient ouvert (FSE, dégradée, papier...).
    Public mode_fse_patient As structures_publiques_fse.eMode_fse

End Module
