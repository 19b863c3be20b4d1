' Reads the CCAM fund setting from the application ini file, keeps a single-line STSOUT.TXT file
' in the application directory, and reads SRT version fields through a reserved SGD session that
' is released after the reads. CurCCAM_Fill copies one grid row into the CurCCAM record, relying
' on late binding, which Option Strict Off allows.
Option Strict Off
Option Explicit On

Partial Module SVSRT

    '**************************************************************************
    'NOM: CCAM_Get_Caisse
    '***************************************************************************
    Function CCAM_GET_CAISSE() As String
        ' Returns an empty string when the CAISSE_CCAM key is absent from the SESAM section.
        CCAM_GET_CAISSE = Lire_Ini("SESAM", "CAISSE_CCAM", "", AppIni)
    End Function

    Public Sub STS_CleanFile()
        ' Errors are ignored, so a failed delete leaves the file in place without raising.
        On Error Resume Next

        Dim Stemp As String
        Dim KilFilename As String
        Stemp = My.Application.Info.DirectoryPath
        KilFilename = Stemp & "\" & "STSOUT.TXT"
        If Dir(KilFilename) <> "" Then
            Kill(KilFilename)
        End If

    End Sub

    Public Sub STS_ToFile(ByRef AStr As String)

        Dim Stemp As String
        Dim filename As String
        Stemp = My.Application.Info.DirectoryPath
        Dim filetemp As Short

        filetemp = FreeFile
        filename = Stemp & "\" & "STSOUT.TXT"
        ' OpenMode.Output truncates any existing file, so each call leaves exactly the one line
        ' just written.
        FileOpen(filetemp, filename, OpenMode.Output)
        PrintLine(filetemp, AStr)
        FileClose(filetemp)

    End Sub

    Public VersionSRT As String
    Public Function Get_SRTReferentiel() As String
        Dim Cr As Integer
        Dim StrRes As String
        Cr = SGD_ReserverSession(200, LaSession140)

        ' The return code of the reservation is overwritten and not checked; only a zero result
        ' from the version read leads to the field read.
        Cr = SRT_LireVersion_S(LaSession140)
        If Cr = 0 Then
            StrRes = Space(80)
            Cr = SGD_LireChamp(LaSession140, 3600, 1, 1, StrRes, 80)
            StrRes = Trim(ParseCString(StrRes))
        End If
        ' When the version read fails, StrRes was never assigned and the returned string is empty.
        Get_SRTReferentiel = StrRes
        Cr = SGD_LibererSession(LaSession140)
    End Function
    Public Function Get_SRTReferentiel_Full() As String
        Dim Cr As Integer
        Dim StrRes, StrData As String
        Dim i As Short
        Cr = SGD_ReserverSession(2000, LaSession140)
        Cr = SRT_LireVersion_S(LaSession140)
        If Cr = 0 Then
            ' Each of the seven fields is followed by a semicolon, so a successful read yields
            ' seven values and a trailing ";".
            For i = 1 To 7
                StrData = Space(200)
                Cr = SGD_LireChamp(LaSession140, 3600, 1, CShort(i), StrData, 200)
                StrData = Trim(ParseCString(StrData))
                StrRes = StrRes & StrData & ";"
            Next i
        End If
        Get_SRTReferentiel_Full = StrRes
        Cr = SGD_LibererSession(LaSession140)
    End Function

    Public CurCCAM As T3420
    Public TabCCAM As T3420
    Public CurBOUQUET As String
    Public g1440 As TForcagerFacture

    Public Sub CurCCAM_Fill(ByRef i As Short)
        Dim TabCCAM As Object
        With CurCCAM
            ' Numbering is one-based: row i = 0 gives NumP "1".
            .NumP = CStr(Format(i + 1, "0")).ToCharArray
            ' Appends "0000" to the yyyyMMdd date, so a date in the cell becomes a
            ' twelve-character value.
            .DateExec = (Format(TabCCAM.CtPrestation.CellText(i, 1), "yyyyMMdd") & "0000").ToCharArray
            .LieuExec = TabCCAM.CtCompl.CellText(i, 1)
            .CodeActe = TabCCAM.Ct2100.CellText(i, 1)
            .Activite = TabCCAM.Ct2100.CellText(i, 3)
            .Phase = TabCCAM.Ct2100.CellText(i, 4)
            .M1 = Trim(CStr(TabCCAM.Ct2100.CellText(i, 5))).ToCharArray
            .M2 = Trim(CStr(TabCCAM.Ct2100.CellText(i, 6))).ToCharArray
            .M3 = Trim(CStr(TabCCAM.Ct2100.CellText(i, 7))).ToCharArray
            .M4 = Trim(CStr(TabCCAM.Ct2100.CellText(i, 8))).ToCharArray
            .Association = Trim(CStr(TabCCAM.Ct2100.CellText(i, 9))).ToCharArray
            .RembExcep = Trim(CStr(TabCCAM.Ct2100.CellText(i, 10))).ToCharArray
            .SupplCharge = Trim(CStr(TabCCAM.Ct2100.CellText(i, 11))).ToCharArray
            .CC13 = Trim(CStr(TabCCAM.Ct2100.CellText(i, 12))).ToCharArray
            .Force = Trim(CStr(TabCCAM.Ct2100.CellText(i, 13))).ToCharArray

        End With
    End Sub
End Module
