' Declares plain data holders and two module-level flags shared across the program. Value-type
' structures group identification fields and card patient fields, and reference-type classes carry
' export parameters plus the outcome of an export and of a card load. Apart from constructors that
' set starting values, none of them contains logic. The export result nests a card-load result
' that its constructor leaves as Nothing.
Imports System.Windows.Forms
Imports System.ServiceModel

Namespace ZenveLio
Public Module structures_publiques_xml

    ''' <summary>
    ''' Members declared with Dim inside a Structure are Public, so every field here can be reached
    ''' from outside, just like those marked Public.
    ''' </summary>
    Public Structure identfsexml
        Dim DateFSE As DateTime
        Dim actserie As Boolean
        Public aldfse As String
        Public matfse As String
        Public accfse As String
        Public acctfse As String
        Public dateaccmat As String
        Public tpamo As String
        Public tpcomp As String
        Public attcmu As Boolean
        Dim TopM As Boolean
        Dim lieuexec As Short '2 : Domicile -->ACR ; 5 : Établissement d'hébergement pour personnes âgées dépendantes --> IND ; 6 : Centre spécialisé de soins aux toxico-dépendants -->CSS
        Dim carnetm As String
        Dim atnbjours As String
        Dim atdatefin As String
        Dim datpres As String
        Public idprescripteur As String
        Public idprescription As String
        Public nomprescrip As String
        Public datepj As String 'Date de prise en charge
        Public origpj As String 'Origine de la PEC
        Public natpj As Short 'Nature de la PEC

        Public codeentente As String 'Code de l'entente préalable
        Public dateentente As String 'Date de l'entente préalable

        Public contratcomp As String
        Public adhcomp As String
        Public routagecomp As String
        Public domainecomp As String
        Public hotecomp As String
        Public traitementcomp As String
        Public assurecomp As String
        Public codests As String 'CMU
        Public debvalidcomp As String
        Public finvalidcomp As String
        Public attestationcomp As Boolean
        Public pccomp As Boolean 'Protection complémentaire
        Public nopccomp As String 'No de la protection complémentaire.
        Public entdefcomp As Boolean 'Accord de paiement Indéfini
        Public noacct As String
        Public cleacct As String
        Public regacct As String
        Public caiacct As String
        Public centacct As String
        Public prescsal As Boolean 'GESTION PREST SALARIALES
        Public prescspecia As String 'GESTION PREST SALARIALES
        Public desynchro As Boolean
        Public DRE As Boolean
        Public dressfse As Boolean
        Public actionprev As Boolean
        Public actenn As Boolean
        Public exohorsfact As Boolean
        Public stsformule As String
        Public topcomp As String
        Public JEMT As Boolean
        Public AUTMT As Boolean
        Public PASMT As Boolean
        ''' <summary>
        ''' These size attributes are read only by interop marshaling and VB file routines. In
        ''' managed code the array stays Nothing until assigned, and its length is not enforced.
        ''' </summary>
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=1)> Public IPS() As Char
        Public nomoriente As String
        Public prenomoriente As String

    End Structure

    Public Structure patientcartexml
        Dim nom As String
        Dim prenom As String
        Dim rg As String
        Dim datnais As String
        Dim datnaisc As String
        Dim sEXE As String
        Dim ssassure As String
        Dim ssbenef As String
        Dim rangsv As Short
        Dim libellevitale As String
        Dim situationssvitale As String
    End Structure

    Public Structure facturexml
        ''' <summary>
        ''' Holds the identification structure by value, so copying a facturexml copies every field
        ''' of it, while arrays inside, such as IPS, remain shared references.
        ''' </summary>
        Dim ident As identfsexml
    End Structure

    ''' <summary>
    ''' Module fields have one shared instance for the whole program, so any code in the namespace
    ''' reads and writes the same flag without qualification.
    ''' </summary>
    Public encoursxml As Boolean
    Public forcermodeXML As Short

    Public Class parametresExportXMLStr
        Public enSMG As Boolean
        Public tpAmo As Boolean
        Public tpAmc As Boolean
        Public dateFds As String
        ''' <summary>
        ''' A Windows Forms timer raises Tick on the UI thread and only while a message loop runs.
        ''' </summary>
        Public timerVitale As System.Windows.Forms.Timer
        Public mode_desynchro As Boolean
    End Class

    Public Class retourChargementCarteVitaleXMLStr
        Public ok_lire_vitale_xml As Boolean
        Public tpAmo As Boolean
        Public tpAmc As Boolean
        Public maj_accident As Boolean
        Public en_accident As Boolean
        Public Sub New()
            ok_lire_vitale_xml = False
        End Sub
    End Class

    Public Class retourExportXMLStr
        Public chargementPatientOk As Boolean
        Public utiliseCarteVitale As Boolean
        Public maj_retour_carte_vitale_xml As Boolean
        Public acte_en_serie As Boolean
        ''' <summary>
        ''' The constructor below does not create it, so it is Nothing until a caller assigns it;
        ''' check before reading its fields.
        ''' </summary>
        Public retourChargementCarteVitaleXML As retourChargementCarteVitaleXMLStr
        Public secuAssu As String
        Public clesecuassu As String
        Public nom As String
        Public prenom As String
        Public nom2 As String
        Public prenom2 As String
        Public forcerModeSansVitale As Boolean
        Public retour_ok As Boolean
        ''' <summary>
        ''' Strings start empty instead of Nothing, so callers can concatenate them or call string
        ''' methods without null checks; the Booleans are set to their default False.
        ''' </summary>
        Public Sub New()
            chargementPatientOk = False
            utiliseCarteVitale = False
            maj_retour_carte_vitale_xml = False
            acte_en_serie = False
            secuAssu = ""
            clesecuassu = ""
            nom = ""
            prenom = ""
            nom2 = ""
            prenom2 = ""
            forcerModeSansVitale = False
            retour_ok = False
        End Sub
    End Class

End Module
End Namespace
