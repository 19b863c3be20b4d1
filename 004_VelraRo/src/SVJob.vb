' Holds the shared state and helpers used to read a professional card (CPS) and a Vitale card
' through the GIEAPI session functions. InitSesam or InitCPS read the professional card into
' BLOC1, BLOC2s and CPSACTIVE, and SVPeriodeVitale unpacks the Vitale card into BLOC40, BLOC41s,
' BLOC101 to BLOC111 and VITALDRAFT. All of these are module-level fields, so results persist
' between calls. SVPeriodeAnalyse must run after SVPeriodeVitale, because it walks the
' per-beneficiary row layout that SVPeriodeVitale writes into BLOC41s. InitSesam, InitCPS and
' SVPeriodeVitale each reserve GIEAPI.LaSession140 before talking to the reader and release it on
' every exit. The other routines stand alone: check keys, a keystroke filter, date reformatting,
' error messages and a label lookup.
Imports System.Runtime.InteropServices
Imports GIECPS_API
Imports System.Configuration
Imports System.Windows.Forms
Imports System.Linq
Module SVJob
    Public Const SVCDC As String = "140"
    Public Const LeSVAgrement As String = "SHMW1V200240"
    ''' <summary>
    ''' The codes are already quoted and comma-separated, so the value has the exact shape of an SQL
    ''' IN (...) list and can be spliced in without further formatting.
    ''' </summary>
    Public Const LesSpecialites As String = "'01','02','03','04','05','07','08','09','10','11','12','13','14','15','16','17','31','32','33','35','41','42','43','46','47','48','49','70','71','72','75','77','78'"
    Public AppPath As String = ""
    Public Vitale_Assure As String = ""
    Public Vitale_Beneficiaire As String = ""
    Public Vitale_Porteur As String = ""
    Public NumSerieVitaleInitiale As String = ""
    Public NumSerieVitaleInitialeBrute As String = ""
    Public NumSerieCPSInitiale As String = ""
    Public GuidInstallation As String = ""
    Public DateReference As String = ""
    Public SpeciaRPPS As String = ""
    ''' <summary>
    ''' Record of the active professional card holder, kept in CPSACTIVE. The Char() fields carry
    ''' their widths only in the marshalling and fixed-string attributes. A plain VB assignment of a
    ''' string gives a Char() of that string's own length. InitSesam sets CPSOk to True (-1) after a
    ''' successful card read and to 0 on its failure and degraded-mode exits.
    ''' </summary>
    Public Structure TUSerSESAM
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1), VBFixedString(1)> _
        Public BINSIT As Char()
        Public CPSOk As Short
        Public CODECIVILITE As String
        Public RAISONSOCIALE As String
        Public Nom As String
        Public Prenom As String
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedString(2)> _
        Public CODESPEC As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1), VBFixedString(1)> _
        Public CODECONV As Char()    ' utilisation du nouveau referentiel
        Public Nomenclature As String ' utilisation du nouveau referentiel
        Public SpecLib As String    ' utilisation du nouveau referentiel
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> _
        Public NUMIDENT As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1), VBFixedString(1)> _
        Public CLEIDENT As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedString(2)> _
        Public CODEZT As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedString(2)> _
        Public CODEZIK As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1), VBFixedString(1)> _
        Public CODEAGR1 As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1), VBFixedString(1)> _
        Public CODEAGR2 As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1), VBFixedString(1)> _
        Public CODEAGR3 As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedString(2)> _
        Public TYPESTRUCT As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=14), VBFixedString(14)> _
        Public NUMSTRUCT As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1), VBFixedString(1)> _
        Public CLESTRUCT As Char()
    End Structure
    ''' <summary>
    ''' Block 1 fields of the professional card, indexed 1 to 9 as SV_LireBloc fills them (slot 0 is
    ''' not used). Both InitSesam and InitCPS overwrite it.
    ''' </summary>
    Public BLOC1(9) As String
    ''' <summary>
    ''' Field lists of Vitale groups 101, 102 and 103, built by SVPeriodeVitale with a ';' after
    ''' every field, which is the shape ParseBLOC expects.
    ''' </summary>
    Public BLOC101, BLOC102, BLOC103 As String
    ''' <summary>
    ''' Block 2 occurrences (1 to 9) by field (1 to 21), copied from SV_LireBloc's scratch buffer.
    ''' </summary>
    Public BLOC2s(9, 21) As String
    ''' <summary>
    ''' After InitSesam this is the number of block-2 occurrences found. After InitCPS with several
    ''' occurrences, it is replaced by the occurrence number the user picked.
    ''' </summary>
    Public NbBloc2 As Short
    ''' <summary>
    ''' Nine header slots (1 to 9). They are filled either directly from group 40 or mapped from
    ''' group 101 fields, so later code finds the same slots in either layout.
    ''' </summary>
    Public BLOC40(9) As String
    ''' <summary>
    ''' One row per beneficiary (1 to 19). Fields 1 to 9 hold identity and AMC data. Field 10 is the
    ''' count of group-105 periods, followed by their date pairs. Next comes an AMC period count
    ''' with its pairs, then a situation count with groups of four fields (start, end, ALD code,
    ''' situation code). SVPeriodeVitale writes this layout and SVPeriodeAnalyse walks it.
    ''' </summary>
    Public BLOC41s(19, 50) As String
    ''' <summary>
    ''' Number of beneficiary rows filled by the last SVPeriodeVitale call. It is reset to 0 when
    ''' that call starts.
    ''' </summary>
    Public NbBenef As Short
    ''' <summary>
    ''' Per-beneficiary field lists joined with ';', indexed 1 to 19. SVPeriodeAnalyse reads BLOC104
    ''' back field by field through GIEAPI.GetSep.
    ''' </summary>
    Public BLOC104(19), BLOC105(19), BLOC106(19), BLOC107(19), BLOC108(19), BLOC109(19), BLOC111(19) As String
    Public B104 As String
    Public bConvention As String
    Public bATMode As String
    Public AMCPapier As String
    Public AMCAnnul As String
    Public G1321 As String
    Public PxPrestation As String
    Public CPSACTIVE As TUSerSESAM
    ''' <summary>
    ''' Both variables share TDataVITALE. SVPeriodeVitale and SVPeriodeAnalyse write only into
    ''' VITALDRAFT.
    ''' </summary>
    Public VITALACTIVE As TDataVITALE
    Public VITALDRAFT As TDataVITALE
    Public Taux_AMO As String
    Public Exo_AMO As String
    Public ExoCarte As String
    Public TauxCarte As String
    Public Structure T1420
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1), VBFixedString(1)> _
        Public NaturePièce() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=12), VBFixedString(12)> _
        Public DateValid() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3), VBFixedString(3)> _
        Public OriginePièce() As Char
    End Structure
    Public G1420 As T1420
    ''' <summary>
    ''' Line record. G1610 can hold 51 of them (indices 0 to 50), and each one nests one T1620 and
    ''' three T1630 sub-records, so related sub-lines travel with their line.
    ''' </summary>
    Public Structure T1610
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4), VBFixedString(4)> _
        Public NumPrestation() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=12), VBFixedString(12)> _
        Public DateExecution() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1), VBFixedString(1)> _
        Public LIEUEXECUTION() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4), VBFixedString(4)> _
        Public CODEPRESTATION() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1), VBFixedString(1)> _
        Public CODECOMPLEMENT() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7), VBFixedString(7)> _
        Public MTTHONORAIRES() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1), VBFixedString(1)> _
        Public QUALIFDEPENSES() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=6), VBFixedString(6)> _
        Public COEFFICIENT() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedString(2)> _
        Public Quantite() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedString(2)> _
        Public DENOMBREMENT() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7), VBFixedString(7)> _
        Public PRIXUNITAIRE() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7), VBFixedString(7)> _
        Public BASREMBOURSEMENT() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3), VBFixedString(3)> _
        Public TAUXPRESTATION() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedString(2)> _
        Public DENTTRAITEE() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7), VBFixedString(7)> _
        Public PART_AMO() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7), VBFixedString(7)> _
        Public PART_AMC() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1), VBFixedString(1)> _
        Public CODEEXO() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedString(2)> _
        Public RMO() As Char
        '* 1620
        Public G1620 As T1620
        Public G1630IK As T1630
        Public G1630IKS As T1630
        Public G1630IKM As T1630
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=12), VBFixedString(12)> _
        Public DATEEP() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1), VBFixedString(1)> _
        Public ACCORDDEP() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=17), VBFixedString(17)> _
        Public NUMAPPAREIL() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=13), VBFixedString(13)> _
        Public SOUSTRAITANT() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3), VBFixedString(3)> _
        Public FormuleAMC() As Char
    End Structure
    Public G1610(50) As T1610
    Public Structure T1620
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4), VBFixedString(4)> _
        Public NumPrestation() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=12), VBFixedString(12)> _
        Public DateExecution() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4), VBFixedString(4)> _
        Public CODEPRESTATION() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7), VBFixedString(7)> _
        Public MTTINDEM() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedString(2)> _
        Public Quantite() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7), VBFixedString(7)> _
        Public PRIXUNITAIRE() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7), VBFixedString(7)> _
        Public BASEREMBOURSEMENT() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3), VBFixedString(3)> _
        Public TAUXPRESTATION() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7), VBFixedString(7)> _
        Public PART_AMO() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7), VBFixedString(7)> _
        Public PART_AMC() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3), VBFixedString(3)> _
        Public FormuleAMC() As Char
    End Structure
    Public Structure T1630
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4), VBFixedString(4)> _
        Public NumPrestation() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=12), VBFixedString(12)> _
        Public DateExecution() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4), VBFixedString(4)> _
        Public CODEPRESTATION() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedString(2)> _
        Public NBIK() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7), VBFixedString(7)> _
        Public MTTINDEM() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7), VBFixedString(7)> _
        Public PRIXUNITAIRE() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7), VBFixedString(7)> _
        Public BASEREMBOURSEMENT() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3), VBFixedString(3)> _
        Public TAUXPRESTATION() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7), VBFixedString(7)> _
        Public PART_AMO() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7), VBFixedString(7)> _
        Public PART_AMC() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3), VBFixedString(3)> _
        Public FormuleAMC() As Char
    End Structure
    ''' <summary>
    ''' Totals record, with each amount as a fixed 8-character field.
    ''' </summary>
    Public Structure T1910
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3), VBFixedString(3)> _
        Public NbPrestations() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> _
        Public TtMttFact() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> _
        Public TtRembAMO() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> _
        Public TtRembAssuré() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> _
        Public TtThRembAMC() As Char
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> _
        Public TtRembAMC() As Char
    End Structure
    Public G1910 As T1910
    Public NbPrestations As Short
    Public Nb1610 As Short
    Public LecteurAJour As Short
    Public G2010(50) As String
    Public NumeroFSE As String
    Public FichierMotif, FichierDuree As String
    Public CPS_B1 As String
    Public CPS_B2 As String
    Public CompteurDuLot As Integer

#Region "Consolidation Fiche Navette"
    ''' <summary>
    ''' Vitale data for one beneficiary. Fields above the marker mirror card content. Those below it
    ''' are application-side; SVPeriodeVitale and SVPeriodeAnalyse write NOMASSURE, NBPERIODEAMC,
    ''' DATEFINAMC, CODEALD, CODESIT and Service_AMO.
    ''' </summary>
    Public Structure TDataVITALE
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1), VBFixedString(1)> _
        Public TYPEIDENT As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=13), VBFixedString(13)> _
        Public NUMIDENT As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedString(2)> _
        Public CLEIDENT As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedString(2)> _
        Public REGIME As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3), VBFixedString(3)> _
        Public CAISSE As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4), VBFixedString(4)> _
        Public CENTRE As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3), VBFixedString(3)> _
        Public Org As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3), VBFixedString(3)> _
        Public Cti As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedString(2)> _
        Public CODEGESTION As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=12), VBFixedString(12)> _
        Public DateN As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedString(2)> _
        Public RANGGEM As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedString(2)> _
        Public QUALITE As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1), VBFixedString(1)> _
        Public CODEALD As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4), VBFixedString(4)> _
        Public CODESIT As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1), VBFixedString(1)> _
        Public CODECARNET As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=120), VBFixedString(120)> _
        Public NOMPRENOM As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedString(2)> _
        Public TYPECONTRAT As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10), VBFixedString(10)> _
        Public NUMMUTUELLE As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> _
        Public GARANTIE As Char()
        '
        ' **** Les informations suivantes sont locales à l'appli
        '
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> _
        Public NumAdh As Char()
        Public NBPERIODEAMC As Short
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=120), VBFixedString(120)> _
        Public NOMASSURE As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=12), VBFixedString(12)> _
        Public ACCIDENTVP As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8), VBFixedString(8)> _
        Public DATEFINAMC As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedString(2)> _
        Public INDICATEURTRT As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3), VBFixedString(3)> _
        Public BZone As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1), VBFixedString(1)> _
        Public GestionAMC As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=80), VBFixedString(80)> _
        Public ZAMC2 As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=255), VBFixedString(255)> _
        Public ZB109 As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10), VBFixedString(10)> _
        Public NumAMC As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2), VBFixedString(2)> _
        Public Service_AMO As Char()
    End Structure
#End Region

    ''' <summary>
    ''' Returns the two-character check key of a number: 97 minus the number modulo 97. Example: a
    ''' working value of 100 gives Int(100/97) = 1, remainder 3, key 97 - 3 = 94, returned as "94".
    ''' An exact multiple of 97 gives remainder 0 and key "97".
    ''' </summary>
    Public Function ClefNumSecu(ByRef ANUMSS As String) As String
        ' The replacement below works on this copy, so the caller's string is not altered even
        ' though it is passed ByRef.
        Dim NumTravail As String = ANUMSS
        Dim Reste, Nombre, Quotient As Double
        ' Characters 6 and 7 may be 2A or 2B. They are replaced by 19 and 18 before conversion,
        ' because Val stops at the first letter and would otherwise read only the leading digits.
        Select Case Mid(NumTravail, 6, 2)
            Case "2A"
                Mid(NumTravail, 6, 2) = "19"
            Case "2B"
                Mid(NumTravail, 6, 2) = "18"
        End Select
        Nombre = Val(NumTravail)
        Quotient = Nombre / 97
        ' The remainder is derived from the integer part of the quotient, giving Nombre modulo 97
        ' without an integer type wide enough for the whole number.
        Reste = Nombre - Int(Quotient) * 97
        Reste = 97 - Reste
        ClefNumSecu = Format(Reste, "00")
    End Function

    ''' <summary>
    ''' Keystroke filter: the caller passes a key code ByRef and reads back the replacement.
    ''' Backspace (8) and Enter (13) pass unchanged. Letters, digits and space pass, with lowercase
    ''' turned into uppercase (97 'a' becomes 65 'A'). Any other key becomes 0.
    ''' </summary>
    Public Sub SaisieCA(ByRef KeyAscii As Short)
        Select Case KeyAscii
            Case 8, 13
            Case Else
                ' Membership is tested on the uppercased character. Accented letters, whose
                ' uppercase form is not in the list, are therefore rejected.
                If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789 ", UCase(Chr(KeyAscii))) <> 0 Then
                    If InStr("abcdefghijklmnopqrstuvwxyz", Chr(KeyAscii)) <> 0 Then
                        KeyAscii = Asc(UCase(Chr(KeyAscii)))
                    Else
                        KeyAscii = KeyAscii
                    End If
                Else
                    KeyAscii = 0
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Check digit over the first eight characters. Odd positions are added as they are; even
    ''' positions are doubled and the digits of the product added. The key is 10 minus the units
    ''' digit of the total. Example "12345678": odd 1+3+5+7 = 16; even doubled give 4, 8, 12 and 16,
    ''' adding 4+8+1+2+1+6 = 22; total 38, so 10 - 8 = 2 and the key is "2".
    ''' </summary>
    Public Function ClefPS(ByRef NUMIDENT As String) As String
        Dim Somme As Short
        Dim Position As Short
        Dim Chiffres As String
        Dim Cle As Short
        Dim NumChiffre As Short
        For Position = 1 To 8 Step 2
            Somme = Somme + Val(Mid(NUMIDENT, Position, 1))
        Next Position
        For Position = 2 To 8 Step 2
            ' Str puts a leading space before positive numbers, hence the Trim. A doubled 7
            ' becomes "14" and contributes 1 + 4.
            Chiffres = Trim(Str(Val(Mid(NUMIDENT, Position, 1)) * 2))
            For NumChiffre = 1 To Len(Chiffres)
                Somme = Somme + Val(Mid(Chiffres, NumChiffre, 1))
            Next NumChiffre
        Next Position
        ' Right(Str(Somme), 1) is the units digit whatever Str's leading space. A total ending in
        ' 0 gives Cle = 10.
        Cle = 10 - Val(Right(Str(Somme), 1))
        ' Keeping only the last character turns a Cle of 10 into "0", so the key is always one
        ' digit.
        ClefPS = Right(Trim(Str(Cle)), 1)
    End Function

    ''' <summary>
    ''' Shows one critical message for a known reader or card return code and shows nothing for any
    ''' other code, so callers can pass every non-zero return. The title carries the code in
    ''' hexadecimal (61441 shows as F001). From code 16 on, the title also carries the Fonction
    ''' text.
    ''' </summary>
    Public Sub ErreurSV_Msg(ByRef Code As Integer, ByRef Fonction As String)
        Select Case Code
            Case 1
                MsgBox("Erreur Interne du Gestionnaire d'Accés au Lecteur de Santé Social (GALSS) !" & vbCrLf & "Il convient de quitter l'application", MsgBoxStyle.Critical, "Erreur GALSS :" & Hex(Code))
            Case 2
                MsgBox("Erreur : le nombre de sessions demandées est trop important par rapport à la mémoire disponible !", MsgBoxStyle.Critical, "Erreur GALSS :" & Hex(Code))
            Case 4, 8
                MsgBox("Erreur : problème d'exclusivité d'accès à la ressource !", MsgBoxStyle.Critical, "Erreur GALSS :" & Hex(Code))
            Case 16
                MsgBox("Erreur : allocation mémoire insuffisante !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Hex(Code))
            Case 64
                MsgBox("Erreur : échange abandonné par le lecteur !" & vbCrLf & "Il convient de quitter l'application et de redémarrer l'ordinateur !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Hex(Code))
            Case 512, 1024
                MsgBox("Erreur : erreur de protocole d'échange avec le lecteur, vérifier que le lecteur indique 'ATTENTE ORDRE' !" & vbCrLf & "Il est conseillé d'éteindre le lecteur puis de reessayer !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Hex(Code))
            Case 2048
                MsgBox("Erreur : ouverture de session impossible !" & vbCrLf & "Assurez-vous qu'aucune application ne fait appel au lecteur !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Hex(Code))
            Case 32769
                MsgBox("Erreur : fichier de configuration GALSS.INI introuvable !" & vbCrLf & "Assurez-vous que ce fichier est présent !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Hex(Code))
            Case 32770
                MsgBox("Erreur : Serveur des fonctions GALSS introuvable !" & vbCrLf & "Assurez-vous que le fichier <Galsvw32.exe> est présent !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Hex(Code))
            Case 32771
                MsgBox("Erreur : pb dans le fichier de configuration GALSS.INI (NbCanaux) !" & vbCrLf & "Assurez-vous que le contenu de ce fichier est correct !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Hex(Code))
            Case 32772, 32773
                MsgBox("Erreur : pb dans le fichier de configuration GALSS.INI [CANAL] ou [PROTOCOLE] !" & vbCrLf & "Assurez-vous que le contenu de ce fichier est correct !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Hex(Code))
            ' Range case: every code from 32774 to 32785 inclusive shares this message.
            Case 32774 To 32785
                MsgBox("Erreur : pb dans le fichier de configuration GALSS.INI !" & vbCrLf & "Assurez-vous que le contenu de ce fichier est correct !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Hex(Code))
            Case 36863
                MsgBox("Erreur : pb d'installation des composants SESAM-Vitale !" & vbCrLf & "Les composants ne sont pas correctement installés !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Hex(Code))
            Case 61441
                MsgBox("Erreur : la carte CPS est absente !" & vbCrLf & "Veuillez introduire la carte CPS puis relancer la fonction", MsgBoxStyle.Critical, "Erreur :" & Fonction & Hex(Code))
            Case 61442
                MsgBox("Erreur : la carte CPS est bloquée !" & vbCrLf & "Cette carte est inutilisable sans une intervention du centre émetteur !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Hex(Code))
            Case 61443
                MsgBox("Attention : le code porteur est érroné !" & vbCrLf & "Vous disposez de 3 tentatives, au delà la carte CPS sera bloquée !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Hex(Code))
            Case 61443
                MsgBox("Attention : la carte CPS est invalide !" & vbCrLf & "Vérifier que la carte est correctement insérée !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Hex(Code))
            Case 61444
                MsgBox("Attention : la carte CPS est invalide !" & vbCrLf & "Vérifier que la carte est correctement insérée !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Hex(Code))
            Case 61445
                MsgBox("Attention : la Carte CPS a été retirée lors de la lecture !" & vbCrLf & "Vérifier que la carte est correctement insérée !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Hex(Code))
            Case 61447
                MsgBox("Attention : la Carte CPS est inaccessible !" & vbCrLf & "Vérifier que la carte est correctement insérée !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Hex(Code))
            Case 61457
                MsgBox("Attention : la Carte Vitale est absente !" & vbCrLf & "Vérifier que la carte est correctement insérée !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Hex(Code))
            Case 61462
                ' This code gets its own title, with no function name or code suffix.
                MsgBox("Attention : le code régime inscrit en carte n'est pas géré par le lecteur !", MsgBoxStyle.Critical, "Abandon de la facturation")
        End Select
    End Sub

    ''' <summary>
    ''' Turns a value that starts with YYYYMMDD into DD/MM/YYYY, dropping anything after the eighth
    ''' character, such as a time part. Left, Mid and Right do not throw on short input, so a value
    ''' shorter than eight characters yields a partial result rather than an error.
    ''' </summary>
    Public Function DateSVToDateCal(ByRef ADate As String) As String
        Dim DateSV As String = Left(ADate, 8)
        DateSVToDateCal = Right(DateSV, 2) & "/" & Mid(DateSV, 5, 2) & "/" & Left(DateSV, 4)
    End Function

    ''' <summary>
    ''' Pairs each value with the label at the same position and returns one "label : value" line
    ''' per pair. Splitting a ';'-terminated list leaves an empty last element, which the loop to
    ''' UBound - 1 skips. Example: values "A;B;" with labels "X;Y" give "X : A" and "Y : B". An
    ''' empty value string gives an empty result. Libelles needs at least as many entries as there
    ''' are values.
    ''' </summary>
    Public Function ParseBLOC(ByRef Valeurs As String, ByRef Libelles As String) As String
        Dim Resultat As String = ""
        Dim TabValeurs() As String = Split(Valeurs, ";")
        Dim Idx As Short
        Dim TabLibelles() As String = Split(Libelles, ";")
        For Idx = 0 To UBound(TabValeurs) - 1
            Resultat = Resultat & TabLibelles(Idx) & " : " & TabValeurs(Idx) & vbCrLf
        Next Idx
        ParseBLOC = Resultat
    End Function

    ''' <summary>
    ''' For beneficiary row Idx, decides whether the consultation date (DD/MM/YYYY) falls in an AMC
    ''' period and picks the ALD and situation codes in force, writing the results to VITALDRAFT.
    ''' SVPeriodeVitale must already have filled BLOC41s and BLOC104 for that row. A prescription
    ''' date, when given, gives a second chance to land inside a period.
    ''' </summary>
    Public Sub SVPeriodeAnalyse(ByRef DtConsult As String, ByRef Idx As Short, Optional ByRef Dtprescrip As String = "")
        ' These are cleared first so that a row without a usable period keeps nothing from the
        ' previous beneficiary. DATEFINAMC stays empty when there are no periods and no AMO
        ' service.
        VITALDRAFT.DATEFINAMC = ""
        VITALDRAFT.Service_AMO = ""
        Dim Trouve As Short
        Dim CodeALD, CodeSit As String
        ' Reorders DD/MM/YYYY into YYYYMMDD, so that dates compare correctly as plain numbers
        ' through Val.
        Dim DateConsult As String = Right(DtConsult, 4) & Mid(DtConsult, 4, 2) & Left(DtConsult, 2)
        Dim DateDebut, DateFin, DatePrescrip As String
        Dim NumPeriode, NbSituations, NbPeriodes As Short
        ' Field 10 counts the first period list, so skipping it and its date pairs lands on the
        ' AMC period count. With 2 periods: 10 + 2*2 + 1 = 15, after fields 11 to 14.
        Dim Position As Short = 10 + Val(BLOC41s(Idx, 10)) * 2 + 1
        NbPeriodes = Val(BLOC41s(Idx, Position))
        ' Field 15 of BLOC104, formatted to two digits. A non-zero value lets the branch without
        ' stored periods fall back on BLOC104 fields 16 and 17 as the date range.
        VITALDRAFT.Service_AMO = Format(GIEAPI.GetSep(BLOC104(Idx), 15), "00")
        Trouve = False
        If NbPeriodes = 0 Then
            If Val(VITALDRAFT.Service_AMO) > 0 Then
                DateDebut = GIEAPI.GetSep(BLOC104(Idx), 16)
                DateFin = GIEAPI.GetSep(BLOC104(Idx), 17)
                ' An empty start is treated as 19000101 and an empty end as 60 days after the
                ' consultation, so a period with open bounds covers the consultation.
                If Trim(DateDebut) = "" Then
                    DateDebut = "19000101"
                Else
                    DateDebut = Left(DateDebut, 8)
                End If
                If Trim(DateFin) = "" Then
                    DateFin = Format(CDate(DtConsult).AddDays(60), "yyyyMMdd")
                Else
                    DateFin = Left(DateFin, 8)
                End If
                VITALDRAFT.DATEFINAMC = DateFin
                ' Inside means DateDebut <= DateConsult <= DateFin, both ends inclusive, expressed
                ' as two negated differences.
                If Not (Val(DateConsult) - Val(DateDebut) < 0) And Not (Val(DateConsult) - Val(DateFin) > 0) Then
                    Trouve = True
                ElseIf Dtprescrip <> "" And Not Trouve Then
                    DatePrescrip = Format(CDate(Dtprescrip), "yyyyMMdd")
                    If Not (Val(DatePrescrip) - Val(DateDebut) < 0) And Not (Val(DatePrescrip) - Val(DateFin) > 0) Then
                        Trouve = True
                    End If
                End If
            End If
        Else
            ' Dates sit in pairs after the count: period n starts at Position + 2n - 1 and ends at
            ' Position + 2n. The first period containing either the consultation date or the
            ' prescription date stops the search. DATEFINAMC keeps that period's end, or the last
            ' period's end when none matches.
            For NumPeriode = 1 To NbPeriodes
                DateDebut = BLOC41s(Idx, Position + 1 + (NumPeriode - 1) * 2)
                DateFin = BLOC41s(Idx, Position + 2 + (NumPeriode - 1) * 2)
                If Trim(DateDebut) = "" Then
                    DateDebut = "19000101"
                Else
                    DateDebut = Left(DateDebut, 8)
                End If
                If Trim(DateFin) = "" Then
                    DateFin = Format(CDate(DtConsult).AddDays(60), "yyyyMMdd")
                Else
                    DateFin = Left(DateFin, 8)
                End If
                VITALDRAFT.DATEFINAMC = DateFin
                If Not (Val(DateConsult) - Val(DateDebut) < 0) And Not (Val(DateConsult) - Val(DateFin) > 0) Then
                    Trouve = True
                    Exit For
                End If
                If Dtprescrip <> "" And Not Trouve Then
                    DatePrescrip = Format(CDate(Dtprescrip), "yyyyMMdd")
                    If Not (Val(DatePrescrip) - Val(DateDebut) < 0) And Not (Val(DatePrescrip) - Val(DateFin) > 0) Then
                        Trouve = True
                        Exit For
                    End If
                End If
            Next NumPeriode
            ' Without a match, the count reported through NBPERIODEAMC becomes 0. The stored count
            ' in BLOC41s is left as it was.
            If Not Trouve Then
                NbPeriodes = 0
            End If
        End If
        ' This uses the stored count, not NbPeriodes, because the situation list starts after all
        ' stored AMC pairs even when NbPeriodes was reset. Example: a count of 1 at field 15 gives
        ' 15 + 2 + 1 = 18.
        Position = Position + Val(BLOC41s(Idx, Position)) * 2 + 1
        NbSituations = Val(BLOC41s(Idx, Position))
        ' With no situations, the two fields after the count are read directly as the ALD and
        ' situation codes. Otherwise each situation takes four fields, and the first whose range
        ' covers the consultation date wins. If none covers it, the last situation's codes remain.
        Select Case NbSituations
            Case 0
                CodeALD = BLOC41s(Idx, Position + 1)
                CodeSit = BLOC41s(Idx, Position + 2)
            Case Else
                For NumPeriode = 1 To NbSituations
                    DateDebut = BLOC41s(Idx, Position + 1 + (NumPeriode - 1) * 4)
                    DateFin = BLOC41s(Idx, Position + 2 + (NumPeriode - 1) * 4)
                    CodeALD = BLOC41s(Idx, Position + 3 + (NumPeriode - 1) * 4)
                    CodeSit = BLOC41s(Idx, Position + 4 + (NumPeriode - 1) * 4)
                    If Trim(DateDebut) = "" Then
                        DateDebut = "19000101"
                    Else
                        DateDebut = Left(DateDebut, 8)
                    End If
                    If Trim(DateFin) = "" Then
                        DateFin = Format(CDate(DtConsult).AddDays(60), "yyyyMMdd")
                    Else
                        DateFin = Left(DateFin, 8)
                    End If
                    If Not (Val(DateConsult) - Val(DateDebut) < 0) And Not (Val(DateConsult) - Val(DateFin) > 0) Then
                        Exit For
                    End If
                Next NumPeriode
        End Select
        ' Written on every call, so codes left by another beneficiary are always replaced.
        VITALDRAFT.CODEALD = CodeALD
        VITALDRAFT.CODESIT = CodeSit
        VITALDRAFT.NBPERIODEAMC = NbPeriodes
    End Sub

    ''' <summary>
    ''' Reads the Vitale card's rights for the consultation date and unpacks them into BLOC40,
    ''' BLOC41s, BLOC101 to BLOC103 and the per-beneficiary BLOC104 to BLOC111 strings. Returns the
    ''' card error code, which is 0 when data was read, including when a professional-card error was
    ''' waived. Lect, Cps and CodePorteur are passed straight to SIS_LireDroitsVitale.
    ''' </summary>
    Public Function SVPeriodeVitale(ByRef Lect As String, ByRef Cps As String, ByRef CodePorteur As String, ByRef DatJour As String, ByRef DtConsult As String, ByRef FromFACTURE As Short) As Integer
        Dim ZoneRetour As String
        Dim CompteurAMC As Object
        Dim OccurrenceLue As Short
        Dim Champs101(14) As String
        Dim Periodes105(3, 2) As String
        Dim Periodes108(3, 2) As String
        Dim Situations106(7, 4) As String
        Dim Zone107(6) As String
        Dim Zone109(12) As String
        NbBenef = 0
        Dim Tampon As String
        Dim GroupePrec As Short
        Dim DateLecture, NomFonction As String
        Dim NumChamp, NumBenef, Ligne, Nb105, Nb106, Nb107, Nb108, Nb109, Nb111, GroupeLu, OccurrencePrec, PosAMC, PosSituation As Short
        Dim Retour, RetourGroupe, CodeErreur As Integer
        Dim TraceAPI As Short
        TraceAPI = (Globales.Lire_Ini("SESAM", "TRACEAPI", "NON", Globales.AppIni) = "OUI")
        ' The consultation date is reordered to YYYYMMDD and null-terminated for the C-style API.
        DateLecture = Right(DtConsult, 4) & Mid(DtConsult, 4, 2) & Left(DtConsult, 2) & vbNullChar
        ' The body runs once unless the user answers Retry for an absent or badly inserted card.
        ' Each retry reserves the session and reads the card again.
        Do
            Retour = GIEAPI.SGD_ReserverSession(5000, GIEAPI.LaSession140)
            CodeErreur = GIEAPI.SIS_LireDroitsVitale(Cps, Lect, CodePorteur, DateLecture, GIEAPI.LaSession140)
            NomFonction = "LireDroitsVitale : "
            ' Code 61474 is kept out of this general message. Every other non-zero code goes to
            ' ErreurSV_Msg, which shows nothing for codes it has no text for.
            Select Case CodeErreur
                Case 0
                    LecteurAJour = True
                Case 61474
                Case Else
                    ErreurSV_Msg(CodeErreur, "LireDroitsVitale :")
                    LecteurAJour = True
            End Select
            Select Case CodeErreur
                Case 61457
                    If MsgBox("Attention : la Carte Vitale est absente !" & vbCrLf & "Vérifiez son introduction dans le lecteur !", MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical, "Erreur :" & NomFonction & Hex(CodeErreur)) = MsgBoxResult.Retry Then
                        Continue Do
                    End If
                Case 61460
                    If MsgBox("Attention : vérifier que la Carte Vitale est correctement insérée dans le lecteur !" & vbCrLf & "Vérifiez son introduction dans le lecteur !", MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical, "Erreur : " & NomFonction & Hex(CodeErreur)) = MsgBoxResult.Retry Then
                        Continue Do
                    End If
                Case 61680
                    MsgBox("Attention : cette carte est invalide !" & vbCrLf & "Incohérence droits mutuelles et AMC !", MsgBoxStyle.Information, "Erreur n° :" & Hex(CodeErreur))
                ' Professional-card errors do not stop the reading. After an information message
                ' the code is reset to 0, so whatever Vitale data could be read is unpacked and
                ' the function returns 0.
                Case 61441, 61442, 61443, 61444, 61445, 61447, 61463, 61464, 61478, 61489
                    MsgBox("En l'absence de Carte CPS, certaines informations de la carte Vitale ne sont pas disponibles (code situation, périodes de couverture, code ald) !", MsgBoxStyle.Information, "Information")
                    CodeErreur = 0
                Case Else
                    If CodeErreur = 61474 Then
                        ErreurSV_Msg(CodeErreur, NomFonction & " :")
                    End If
            End Select
            Exit Do
        Loop
        ' Only a zero code unpacks data. Otherwise the arrays keep their earlier contents, apart
        ' from NbBenef, which was zeroed above.
        If CodeErreur = 0 Then
            Tampon = New String(Chr(0), 27)
            ' Whether group 101 can be read selects the layout: readable means the group 101 to
            ' 111 set, unreadable means groups 40 and 41. Every read uses a 27-character buffer
            ' filled with nulls, and its length is passed with it.
            Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 101, 1, 1, Tampon, 27)
            LecteurAJour = (Retour = 0)
            If Not LecteurAJour Then
                LecteurAJour = True
                ' Group-40 branch: fields 1 to 9 go straight into BLOC40.
                For NumChamp = 1 To 9
                    Tampon = New String(Chr(0), 27)
                    Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 40, 1, NumChamp, Tampon, 27)
                    BLOC40(NumChamp) = Globales.ParseCString(Tampon)
                Next NumChamp
                ' Each beneficiary row is cleared before reading, so no field survives from an
                ' earlier card. The first beneficiary whose field 1 fails to read ends the list:
                ' NbBenef becomes the number of rows already read and control jumps to the session
                ' release.
                For NumBenef = 1 To 19
                    For NumChamp = 1 To 50
                        BLOC41s(NumBenef, NumChamp) = ""
                    Next NumChamp
                    For NumChamp = 1 To 50
                        Tampon = New String(Chr(0), 27)
                        Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 41, NumBenef, NumChamp, Tampon, 27)
                        If Retour <> 0 And NumChamp = 1 Then
                            NbBenef = NumBenef - 1
                            GoTo FinLecture
                        End If
                        BLOC41s(NumBenef, NumChamp) = Globales.ParseCString(Tampon)
                        ' A row whose field 7 is zero supplies name fields 1 and 3 to
                        ' VITALDRAFT.NOMASSURE. If several rows qualify, the last one wins.
                        If NumChamp = 7 AndAlso Val(BLOC41s(NumBenef, NumChamp)) = 0 Then
                            VITALDRAFT.NOMASSURE = BLOC41s(NumBenef, 1) & " " & BLOC41s(NumBenef, 3)
                        End If
                    Next NumChamp
                Next NumBenef
            Else
                ' Group-101 branch: these strings are built by appending, so they start from
                ' empty.
                BLOC101 = ""
                BLOC102 = ""
                BLOC103 = ""
                For NumChamp = 1 To 14
                    Tampon = New String(Chr(0), 27)
                    Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 101, 1, NumChamp, Tampon, 27)
                    Champs101(NumChamp) = Globales.ParseCString(Tampon)
                    BLOC101 = BLOC101 & Champs101(NumChamp) & ";"
                Next NumChamp
                ' BLOC40 gets the same nine slots as in the group-40 branch, taken from group 101
                ' fields 1, 2 and 7 to 13.
                BLOC40(1) = Champs101(1)
                BLOC40(2) = Champs101(2)
                BLOC40(3) = Champs101(7)
                BLOC40(4) = Champs101(8)
                BLOC40(5) = Champs101(9)
                BLOC40(6) = Champs101(10)
                BLOC40(7) = Champs101(11)
                BLOC40(8) = Champs101(12)
                BLOC40(9) = Champs101(13)
                For NumChamp = 1 To 3
                    Tampon = New String(Chr(0), 27)
                    Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 102, 1, NumChamp, Tampon, 27)
                    BLOC102 = BLOC102 & Globales.ParseCString(Tampon) & ";"
                Next NumChamp
                For NumChamp = 1 To 9
                    Tampon = New String(Chr(0), 27)
                    Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 103, 1, NumChamp, Tampon, 27)
                    BLOC103 = BLOC103 & Globales.ParseCString(Tampon) & ";"
                Next NumChamp
                ' Per-beneficiary strings are cleared just before each beneficiary is read. An
                ' early exit at the first missing beneficiary leaves higher indices as they were.
                For NumBenef = 1 To 19
                    BLOC104(NumBenef) = ""
                    BLOC106(NumBenef) = ""
                    BLOC107(NumBenef) = ""
                    BLOC108(NumBenef) = ""
                    BLOC109(NumBenef) = ""
                    BLOC111(NumBenef) = ""
                    For NumChamp = 1 To 50
                        BLOC41s(NumBenef, NumChamp) = ""
                    Next NumChamp
                    ' All 18 fields of group 104 are appended to BLOC104. In the same pass, fields
                    ' 1 to 9 of the BLOC41s row are filled in the group-41 layout: 1 to 3 from
                    ' group 104 fields 1 to 3, and 5 to 7 from fields 12 to 14. Fields 4, 8 and 9
                    ' are left empty for now.
                    For NumChamp = 1 To 18
                        Tampon = New String(Chr(0), 27)
                        Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 104, NumBenef, NumChamp, Tampon, 27)
                        BLOC104(NumBenef) = BLOC104(NumBenef) & Globales.ParseCString(Tampon) & ";"
                        Tampon = New String(Chr(0), 27)
                        Select Case NumChamp
                            Case 1, 2, 3
                                Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 104, NumBenef, NumChamp, Tampon, 27)
                                ' As in the other branch, a failure on field 1 ends the
                                ' beneficiary list.
                                If Retour <> 0 And NumChamp = 1 Then
                                    NbBenef = NumBenef - 1
                                    GoTo FinLecture
                                End If
                                BLOC41s(NumBenef, NumChamp) = Globales.ParseCString(Tampon)
                            Case 4
                                BLOC41s(NumBenef, NumChamp) = ""
                            Case 5, 6, 7
                                Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 104, NumBenef, NumChamp + 7, Tampon, 27)
                                BLOC41s(NumBenef, NumChamp) = Globales.ParseCString(Tampon)
                                If NumChamp = 7 Then
                                    If Val(BLOC41s(NumBenef, NumChamp)) = 0 Then
                                        VITALDRAFT.NOMASSURE = BLOC41s(NumBenef, 1) & " " & BLOC41s(NumBenef, 3)
                                        ' BLOC101 already ends in ';', so this append adds an
                                        ' empty field before the two names.
                                        BLOC101 = BLOC101 & ";" & BLOC41s(NumBenef, 1) & ";" & BLOC41s(NumBenef, 3) & ";"
                                    End If
                                End If
                            Case 8, 9
                                BLOC41s(NumBenef, NumChamp) = ""
                        End Select
                    Next NumChamp
                    ' Counters and scratch tables are reset for each beneficiary. Capacity is 3
                    ' periods each for groups 105 and 108, 7 situations for group 106, 6 fields of
                    ' group 107 and 12 of group 109.
                    Nb105 = 0
                    Nb106 = 0
                    Nb108 = 0
                    Nb107 = 0
                    Nb109 = 0
                    Nb111 = 0
                    For Ligne = 1 To 3
                        Periodes105(Ligne, 1) = ""
                        Periodes105(Ligne, 2) = ""
                        Periodes108(Ligne, 1) = ""
                        Periodes108(Ligne, 2) = ""
                    Next Ligne
                    For Ligne = 1 To 7
                        Situations106(Ligne, 1) = ""
                        Situations106(Ligne, 2) = ""
                        Situations106(Ligne, 3) = ""
                        Situations106(Ligne, 4) = ""
                    Next Ligne
                    For Ligne = 1 To 6
                        Zone107(Ligne) = ""
                    Next Ligne
                    For Ligne = 1 To 12
                        Zone109(Ligne) = ""
                    Next Ligne
                    ' Walks the groups that follow this beneficiary's group 104 occurrence,
                    ' starting from (104, NumBenef), until the next group 104 or a non-zero
                    ' return. Every group met in between is taken as belonging to this
                    ' beneficiary. GroupeLu starts at 0 so the loop runs at least once.
                    GroupePrec = 104
                    OccurrencePrec = NumBenef
                    RetourGroupe = 0
                    GroupeLu = 0
                    Do Until GroupeLu = 104 Or RetourGroupe <> 0
                        ' GroupePrec and OccurrencePrec advance to the group just read, so each
                        ' call continues from where the previous one stopped.
                        RetourGroupe = GIEAPI.SGD_LireGroupeSuivant(GIEAPI.LaSession140, GroupePrec, OccurrencePrec, GroupeLu, OccurrenceLue)
                        Select Case GroupeLu
                            Case 105
                                Nb105 = Nb105 + 1
                                Tampon = New String(Chr(0), 27)
                                Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 105, OccurrenceLue, 1, Tampon, 27)
                                Periodes105(Nb105, 1) = Globales.ParseCString(Tampon)
                                Tampon = New String(Chr(0), 27)
                                Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 105, OccurrenceLue, 2, Tampon, 27)
                                Periodes105(Nb105, 2) = Globales.ParseCString(Tampon)
                            Case 108
                                Nb108 = Nb108 + 1
                                Tampon = New String(Chr(0), 27)
                                Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 108, OccurrenceLue, 1, Tampon, 27)
                                Periodes108(Nb108, 1) = Globales.ParseCString(Tampon)
                                Tampon = New String(Chr(0), 27)
                                Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 108, OccurrenceLue, 2, Tampon, 27)
                                Periodes108(Nb108, 2) = Globales.ParseCString(Tampon)
                            Case 106
                                Nb106 = Nb106 + 1
                                Tampon = New String(Chr(0), 27)
                                Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 106, OccurrenceLue, 1, Tampon, 27)
                                Situations106(Nb106, 1) = Globales.ParseCString(Tampon)
                                Tampon = New String(Chr(0), 27)
                                Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 106, OccurrenceLue, 2, Tampon, 27)
                                Situations106(Nb106, 2) = Globales.ParseCString(Tampon)
                                Tampon = New String(Chr(0), 27)
                                Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 106, OccurrenceLue, 3, Tampon, 27)
                                Situations106(Nb106, 3) = Globales.ParseCString(Tampon)
                                Tampon = New String(Chr(0), 27)
                                Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 106, OccurrenceLue, 4, Tampon, 27)
                                Situations106(Nb106, 4) = Globales.ParseCString(Tampon)
                            ' Only the latest group 107 occurrence remains in Zone107.
                            Case 107
                                Nb107 = Nb107 + 1
                                For Ligne = 1 To 6
                                    Tampon = New String(Chr(0), 27)
                                    Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 107, OccurrenceLue, Ligne, Tampon, 27)
                                    Zone107(Ligne) = Globales.ParseCString(Tampon)
                                Next Ligne
                            ' The code below tests Nb109 to know that a group 109 was met. Zone109
                            ' keeps the latest occurrence.
                            Case 109
                                Nb109 = CompteurAMC + 1
                                For Ligne = 1 To 12
                                    Tampon = New String(Chr(0), 27)
                                    Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 109, OccurrenceLue, Ligne, Tampon, 27)
                                    Zone109(Ligne) = Globales.ParseCString(Tampon)
                                Next Ligne
                            ' Group 111 is read with a 200-character buffer instead of 27.
                            Case 111
                                Nb111 = Nb111 + 1
                                Tampon = New String(Chr(0), 200)
                                Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 111, OccurrenceLue, 1, Tampon, 200)
                                BLOC111(NumBenef) = Globales.ParseCString(Tampon)
                        End Select
                        GroupePrec = GroupeLu
                        OccurrencePrec = OccurrenceLue
                    Loop
                    ' Rebuilds the variable part of the row. Example: 2 group-105 periods put "2"
                    ' in field 10 and dates in fields 11 to 14, so PosAMC becomes 15.
                    BLOC41s(NumBenef, 10) = Format(Nb105, "0")
                    For NumChamp = 1 To Nb105
                        BLOC41s(NumBenef, 11 + (NumChamp - 1) * 2) = Periodes105(NumChamp, 1)
                        BLOC41s(NumBenef, 12 + (NumChamp - 1) * 2) = Periodes105(NumChamp, 2)
                    Next NumChamp
                    For NumChamp = 1 To 6
                        BLOC107(NumBenef) = BLOC107(NumBenef) & Zone107(NumChamp) & ";"
                    Next NumChamp
                    For NumChamp = 1 To 12
                        BLOC109(NumBenef) = BLOC109(NumBenef) & Zone109(NumChamp) & ";"
                    Next NumChamp
                    PosAMC = 10 + Val(BLOC41s(NumBenef, 10)) * 2 + 1
                    ' Group 108 periods follow the first list as a count plus date pairs. Fields 8
                    ' and 9 take the first two fields of group 107.
                    If Nb108 > 0 Then
                        BLOC41s(NumBenef, PosAMC) = Format(Nb108, "0")
                        For NumChamp = 1 To Nb108
                            BLOC41s(NumBenef, PosAMC + 1 + (NumChamp - 1) * 2) = Periodes108(NumChamp, 1)
                            BLOC41s(NumBenef, PosAMC + 2 + (NumChamp - 1) * 2) = Periodes108(NumChamp, 2)
                        Next NumChamp
                        BLOC41s(NumBenef, 8) = Zone107(1)
                        BLOC41s(NumBenef, 9) = Zone107(2)
                    End If
                    ' A group 109 overrides that content: the count becomes 1, Zone109 fields 5
                    ' and 6 form the single period, and field 8 takes Zone109 field 1. With
                    ' neither group 108 nor 109, the count field stays empty, which Val reads as
                    ' 0.
                    If Nb109 > 0 Then
                        BLOC41s(NumBenef, PosAMC) = CStr(1)
                        BLOC41s(NumBenef, PosAMC + 1) = Zone109(5)
                        BLOC41s(NumBenef, PosAMC + 2) = Zone109(6)
                        BLOC41s(NumBenef, 8) = Zone109(1)
                    End If
                    ' Situations start after the AMC list. With 1 AMC period counted at field 15:
                    ' 15 + 2 + 1 = 18, then four fields per situation from 19.
                    PosSituation = PosAMC + Val(BLOC41s(NumBenef, PosAMC)) * 2 + 1
                    BLOC41s(NumBenef, PosSituation) = Format(Nb106, "0")
                    For NumChamp = 1 To Nb106
                        BLOC41s(NumBenef, PosSituation + 1 + (NumChamp - 1) * 4) = Situations106(NumChamp, 1)
                        BLOC41s(NumBenef, PosSituation + 2 + (NumChamp - 1) * 4) = Situations106(NumChamp, 2)
                        BLOC41s(NumBenef, PosSituation + 3 + (NumChamp - 1) * 4) = Situations106(NumChamp, 3)
                        BLOC41s(NumBenef, PosSituation + 4 + (NumChamp - 1) * 4) = Situations106(NumChamp, 4)
                    Next NumChamp
                Next NumBenef
            End If
        End If
FinLecture:
        ' Every path through this function reaches this label, including the early GoTo, so the
        ' session is released in each case.
        Retour = GIEAPI.SGD_LibererSession(GIEAPI.LaSession140)
        ' Zero here is read as a full table of 19 only when all 19 beneficiaries were read, since
        ' NbBenef is only set when a beneficiary cannot be read.
        If NbBenef = 0 And NumBenef > 19 Then
            NbBenef = 19
        End If
        ' Returns the code as adjusted above, not the raw API return.
        SVPeriodeVitale = CodeErreur
    End Function

    ''' <summary>
    ''' Reads fields 1, 2, 3 and so on of one occurrence of block NumBloc until the API returns
    ''' non-zero. Each trimmed value is stored in Bulk at its field number, and the values are
    ''' returned joined with a ';' after each, the shape ParseBLOC reads. Bulk needs an index for
    ''' every field the block holds.
    ''' </summary>
    Public Function SV_LireBloc(ByRef NOMBLOC As String, ByRef Bulk() As String, ByRef NumBloc As Short, ByRef NumOcc As Short) As String
        Dim Valeur As String
        Dim NumChamp As Short
        Dim Retour As Integer
        Dim Resultat As String = ""
        Retour = 0
        NumChamp = 0
        ' Stops at the first failing field. A block whose first field cannot be read returns an
        ' empty string and leaves Bulk untouched, so entries from an earlier call stay in place.
        Do While Retour = 0
            NumChamp = NumChamp + 1
            ' A 125-space buffer, whose length is passed along with it.
            Valeur = Space(125)
            Retour = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, NumBloc, NumOcc, NumChamp, Valeur, Len(Valeur))
            If Retour = 0 Then
                Valeur = Trim(Globales.ParseCString(Valeur))
                Bulk(NumChamp) = Valeur
                Resultat = Resultat & Bulk(NumChamp) & ";"
            End If
        Loop
        SV_LireBloc = Resultat
    End Function

    ''' <summary>
    ''' Starts the card libraries, reads the professional card and loads blocks 1 and 2. Returns
    ''' True (-1) when the card was read, 0 on a failure the user did not retry, and -2 when the
    ''' user chose degraded mode after an absent card. CPSACTIVE.CPSOk is True only in the first
    ''' case. With FromLOT set, an absent card is retried without asking. LReply shows the current
    ''' step.
    ''' </summary>
    Public Function InitSesam(ByRef CodePorteur As String, ByRef LReply As System.Windows.Forms.Label, ByRef FromLOT As Short) As Short
        Dim Fonction As String
        Dim Bloc2(21) As String
        Dim Reponse, NumOcc, NumChamp As Short
        Dim Sql As String
        Dim Tentative As Short = 1
        Dim Retour As Integer
        Dim WinDir As String
        ' The [SESAM] WINDIR setting is used when present. A result of "NO" makes the code ask
        ' Windows for its directory instead, through a 25-character buffer.
        WinDir = Globales.Lire_Ini("SESAM", "WINDIR", "NO", Globales.AppIni)
        If WinDir = "NO" Then
            WinDir = Space(25)
            Retour = Globales.GetWindowsDirectory(WinDir, Len(WinDir))
            WinDir = Trim(Globales.ParseCString(WinDir))
        End If
        LReply.Text = "Lecture de la carte CPS..."
        LReply.Refresh()
        Application.DoEvents()
        ' The three libraries are initialised, and the referentiel version stored in
        ' SVSRT.VersionSRT, before the session is reserved.
        Retour = GIEAPI.SSV_InitLIB()
        Retour = GIEAPI.SRT_InitLIB()
        SVSRT.VersionSRT = SVSRT.Get_SRTReferentiel()
        Retour = GIEAPI.STS_InitLIB()
        Retour = GIEAPI.SGD_ReserverSession(2000, GIEAPI.LaSession140)
        Application.DoEvents()
        ' Each pass reads the card, and a zero return leaves the loop. Any other code is first
        ' shown through ErreurSV_Msg and then handled below. Cases that do not Continue Do fall
        ' through to the failure exit.
        Do
            Retour = GIEAPI.SIS_LireCartePS("CPS" & vbNullChar, "Log_SV" & vbNullChar, CodePorteur & vbNullChar, GIEAPI.LaSession140)
            Application.DoEvents()
            If Retour = 0 Then Exit Do
            ErreurSV_Msg(Retour, "Lire Carte PS :")
            Select Case Retour
                Case 61441
                    ' 6 is the Yes result of MsgBox, so batch mode behaves as if Yes had been
                    ' answered.
                    If Not FromLOT Then
                        Reponse = MsgBox("Erreur : la carte CPS est absente, il convient d'insérer la carte dans le lecteur !" & vbCrLf & "Choisissez :" & vbCrLf & "Oui : pour relancer la fonction." & vbCrLf & "Non : par basculer en mode dégradé", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, "Insérer la carte CPS...")
                    Else
                        Reponse = 6
                    End If
                    If Reponse = 6 Then
                        Continue Do
                    End If
                    ' Answering No to the retry offers degraded mode. Declining that as well ends
                    ' in the failure exit below.
                    If Not FromLOT Then
                        Reponse = MsgBox("En l'absence de carte CPS, il est possible de réaliser des FSE en mode dégradé !" & vbCrLf & "Confirmez-vous ce choix ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Ouverture session en mode dégradé ?")
                        If Reponse = 6 Then
                            InitSesam = -2
                            CPSACTIVE.CPSOk = 0
                            Retour = GIEAPI.SGD_LibererSession(GIEAPI.LaSession140)
                            Exit Function
                        End If
                    End If
                Case 61443
                    ' Tentative starts at 1 and is shared by the three retry cases, so at most
                    ' three retries in total are allowed before the failure exit.
                    If Tentative < 4 Then
                        MsgBox("Veuillez saisir et valider le code porteur depuis le clavier du lecteur  !", MsgBoxStyle.Information, "Tentative n° " & Format(Tentative, "0") & " !")
                        Tentative = Tentative + 1
                        ' Later attempts pass an empty code, in line with the message asking for
                        ' the code on the reader's keypad.
                        CodePorteur = ""
                        Continue Do
                    End If
                Case 61444
                    If Tentative < 4 Then
                        MsgBox("Attention : tentative n° :" & Format(Tentative, "0") & vbCrLf & "La carte CPS est invalide !" & vbCrLf & "Vérifier que la carte est correctement insérée !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Format(Retour, "0"))
                        Tentative = Tentative + 1
                        Continue Do
                    End If
                Case 61445
                    If Tentative < 4 Then
                        MsgBox("Attention : tentative n° :" & Format(Tentative, "0") & vbCrLf & "La Carte CPS a été retirée lors de la lecture !" & vbCrLf & "Vérifier que la carte est correctement insérée !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Format(Retour, "0"))
                        Tentative = Tentative + 1
                        Continue Do
                    End If
            End Select
            InitSesam = 0
            CPSACTIVE.CPSOk = 0
            Retour = GIEAPI.SGD_LibererSession(GIEAPI.LaSession140)
            Exit Function
        Loop
        ' A positive Globales.MySession.CpE skips the block reads and reports success directly.
        If Globales.MySession.CpE > 0 Then
            CPSACTIVE.CPSOk = True
            InitSesam = True
        Else
            LReply.Text = "Identification CPS..."
            LReply.Refresh()
            Application.DoEvents()
            ' Block 1 is kept both as fields in BLOC1 and as the joined string in
            ' Globales.CPSBLOC1.
            Globales.CPSBLOC1 = SV_LireBloc("BLOC1", BLOC1, 1, 1)
            ' Occurrences are read until one has an empty first field, and NbBloc2 then holds the
            ' number found. Bloc2 is cleared after each copy because SV_LireBloc leaves untouched
            ' entries in place, and the emptiness test relies on that clearing.
            For NumOcc = 1 To 9
                SV_LireBloc("BLOC2", Bloc2, 2, NumOcc)
                If Bloc2(1) = "" Then
                    NbBloc2 = NumOcc - 1
                    Exit For
                End If
                For NumChamp = 1 To 21
                    BLOC2s(NumOcc, NumChamp) = Bloc2(NumChamp)
                    Bloc2(NumChamp) = ""
                Next NumChamp
            Next NumOcc
            LReply.Text = "Identification Utilisateur..."
            LReply.Refresh()
            Application.DoEvents()
            ' The user lookup matches either the first nine characters of BLOC1 field 3 or
            ' CPSACTIVE's NUMIDENT followed by CLEIDENT. Without a NUMIDENT, only the first form
            ' is used.
            Sql = "SELECT * FROM USERSESAM WHERE NumFacturation In ('" & Left(Trim(BLOC1(3)), 9) & "','" & Trim(CPSACTIVE.NUMIDENT & CPSACTIVE.CLEIDENT) & "');"
            If Globales.ParseCString(Trim(CPSACTIVE.NUMIDENT)) = "" Then
                Sql = "SELECT * FROM USERSESAM WHERE NumFacturation = '" & Left(Trim(BLOC1(3)), 9) & "';"
            End If
            ' The card is read: the session is active and the result is True (-1), as above.
            CPSACTIVE.CPSOk = True
            InitSesam = True
        End If
        ' Release for the paths that reach the end. Each failure exit above releases the session
        ' before leaving.
        Retour = GIEAPI.SGD_LibererSession(GIEAPI.LaSession140)
    End Function

    ''' <summary>
    ''' Reads the card as InitSesam does, but without library start-up or degraded mode, and returns
    ''' True (-1) or 0. When block 2 has more than one occurrence the user picks one, and NbBloc2
    ''' then holds the picked number rather than the count.
    ''' </summary>
    Public Function InitCPS(ByRef CodePorteur As String, ByRef LReply As System.Windows.Forms.Control) As Short
        Dim Fonction As String
        ' Both start at 0. The absent-card question is therefore always asked, and the retry cases
        ' allow four attempts (Tentative 0 to 3) instead of InitSesam's three.
        Dim ModeLot, Tentative As Short
        Dim Bloc2(21) As String
        Dim Reponse, NumOcc, NumChamp As Short
        Dim Retour As Integer = GIEAPI.SGD_ReserverSession(2000, GIEAPI.LaSession140)
        Application.DoEvents()
        Do
            Retour = GIEAPI.SIS_LireCartePS("CPS" & vbNullChar, "Log_SV" & vbNullChar, CodePorteur & vbNullChar, GIEAPI.LaSession140)
            Application.DoEvents()
            If Retour = 0 Then Exit Do
            ErreurSV_Msg(Retour, "Lire Carte PS :")
            Select Case Retour
                Case 61441
                    If Not ModeLot Then
                        Reponse = MsgBox("Erreur : la carte CPS est absente, il convient d'insérer la carte dans le lecteur !" & vbCrLf & "Choisissez :" & vbCrLf & "Oui : pour relancer la fonction." & vbCrLf & "Non : par basculer en mode dégradé", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, "Insérer la carte CPS...")
                    Else
                        Reponse = 6
                    End If
                    ' A No answer drops to the failure exit.
                    If Reponse = 6 Then
                        Continue Do
                    End If
                Case 61443
                    If Tentative < 4 Then
                        MsgBox("Veuillez saisir et valider le code porteur depuis le clavier du lecteur  !", MsgBoxStyle.Information, "Tentative n° " & Format(Tentative, "0") & " !")
                        Tentative = Tentative + 1
                        CodePorteur = ""
                        Continue Do
                    End If
                Case 61444
                    If Tentative < 4 Then
                        MsgBox("Attention : tentative n° :" & Format(Tentative, "0") & vbCrLf & "La carte CPS est invalide !" & vbCrLf & "Vérifier que la carte est correctement insérée !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Format(Retour, "0"))
                        Tentative = Tentative + 1
                        Continue Do
                    End If
                Case 61445
                    If Tentative < 4 Then
                        MsgBox("Attention : tentative n° :" & Format(Tentative, "0") & vbCrLf & "La Carte CPS a été retirée lors de la lecture !" & vbCrLf & "Vérifier que la carte est correctement insérée !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Format(Retour, "0"))
                        Tentative = Tentative + 1
                        Continue Do
                    End If
            End Select
            InitCPS = 0
            Retour = GIEAPI.SGD_LibererSession(GIEAPI.LaSession140)
            Exit Function
        Loop
        LReply.Text = "Identification CPS..."
        LReply.Refresh()
        Application.DoEvents()
        ' Unlike InitSesam, the joined block-1 string is not kept.
        SV_LireBloc("BLOC1", BLOC1, 1, 1)
        For NumOcc = 1 To 9
            SV_LireBloc("BLOC2", Bloc2, 2, NumOcc)
            If Bloc2(1) = "" Then
                NbBloc2 = NumOcc - 1
                Exit For
            End If
            For NumChamp = 1 To 21
                BLOC2s(NumOcc, NumChamp) = Bloc2(NumChamp)
                Bloc2(NumChamp) = ""
            Next NumChamp
        Next NumOcc
        InitCPS = True
        ' With a single occurrence no question is asked. A blank or non-numeric answer gives Val 0
        ' and is rejected like any value outside 1 to NbBloc2. The rejection makes the result 0
        ' but leaves the loaded blocks in place.
        If NbBloc2 > 1 Then
            NumOcc = Val(InputBox("Sélection de la situation de facturation", "Situation de facturation :", "1"))
            If NumOcc > NbBloc2 Or NumOcc < 1 Then
                MsgBox("Situation de facturation invalide !", MsgBoxStyle.Exclamation, "Initialisation CPS")
                InitCPS = 0
            Else
                NbBloc2 = NumOcc
            End If
        End If
        LReply.Text = "Identification CPS..."
        LReply.Refresh()
        Application.DoEvents()
        Retour = GIEAPI.SGD_LibererSession(GIEAPI.LaSession140)
    End Function

    ''' <summary>
    ''' Label lookup by table name. For QUALITE the code goes through Val and Format "00", so "6",
    ''' "06" and " 6" all give "Enfant". REGIME always yields an empty string. Codes outside 00 to
    ''' 09, and other table names, leave the result unassigned, so the function returns Nothing.
    ''' </summary>
    Public Function VITAL_ACTIVE_Info(ByRef Table As String, ByRef Code As String) As String
        Select Case Table
            Case "QUALITE"
                Select Case Format(Val(Code), "00")
                    Case "00"
                        VITAL_ACTIVE_Info = "Assuré"
                    Case "01"
                        VITAL_ACTIVE_Info = "Ascendant, Descendant"
                    Case "02"
                        VITAL_ACTIVE_Info = "Conjoint"
                    Case "03"
                        VITAL_ACTIVE_Info = "Conjoint divorcé"
                    Case "04"
                        VITAL_ACTIVE_Info = "Concubin"
                    Case "05"
                        VITAL_ACTIVE_Info = "Conjoint séparé"
                    Case "06"
                        VITAL_ACTIVE_Info = "Enfant"
                    Case "07"
                        VITAL_ACTIVE_Info = "Benef hors article 313"
                    Case "08"
                        VITAL_ACTIVE_Info = "Conjoint veuf"
                    Case "09"
                        VITAL_ACTIVE_Info = "Autre ayant droit"
                End Select
            Case "REGIME"
                VITAL_ACTIVE_Info = ""
        End Select
    End Function
End Module
