' Base for a sender that turns a DataSet into two compressed, keyed files and uploads them. A
' subclass fills DS in DoPrepareData. PrepareData then calls CompressEncrypt, which writes the
' schema and the XML under TEMP, and SendData uploads the XML first and then the schema by FTP.
' SendData reads only the files, so it must come after PrepareData. CompressEncrypt disposes DS,
' so DoPrepareData has to fill it before that point.
Imports ObsaTix.Objets
Imports System.Data

Public MustInherit Class clsDefaultSender

    Public LastErrorMessage As String
    Public LastErrorSource As String
    Public LastErrorStacktrace As String

    Protected Login As String = ""
    Protected _HK As String = ""
    Protected NomFic As String
    Protected NomFicXSD As String
    Protected DS As New DataSet
    Public SenderType As String

    Sub New(pType As String)
        ' The key suffix _HK takes HK only when HKACK is set; otherwise the key is the fixed text
        ' plus the login.
        If HKACK Then
            _HK = HK
        Else
            _HK = ""
        End If

        Login = B1MLogin
        SenderType = pType
        ' Both names come from SHA1 over the login and sender type, so each pair keeps the same
        ' file names from run to run. The schema name differs only by the ":XSD" added to the
        ' input.
        NomFic = SHA1("de:" & Login & ":" & pType, False)
        NomFicXSD = SHA1("de:" & Login & ":" & pType & ":XSD", False)
    End Sub

    Protected MustOverride Sub DoPrepareData()

    Public Sub PrepareData()
        AddLog("Envoi " & SenderType & " pour " & Login & " : PrepareData : Génération du fichier de données : Start", 4)
        DoPrepareData()
        AddLog("Envoi " & SenderType & " pour " & Login & " : PrepareData : Génération du fichier de données : Start", 4)
        AddLog("Envoi " & SenderType & " pour " & Login & " : PrepareData : Compression et cryptage : Start", 4)
        CompressEncrypt()
        AddLog("Envoi " & SenderType & " pour " & Login & " : PrepareData : Compression et cryptage : Done", 4)
    End Sub

    Protected Sub CompressEncrypt()
        ' The schema is written first because DS is disposed below.
        IXVINOR_GZip.StrToGzFile(DS.GetXmlSchema, TEMP & NomFicXSD, "CLE_CHIFFREMENT_A_DEFINIR" & Login & _HK)

        MaximizeRam(True)
        Dim lCont As String = DS.GetXml
        DS.Dispose()
        AddLog("XML.Length=" & lCont.Length.ToString, 6)
        MaximizeRam(True)
        ' Compression is tried twice, with a garbage collection in between. A second failure is
        ' not caught and leaves PrepareData with the exception.
        Try
            IXVINOR_GZip.StrToGzFile(lCont, TEMP & NomFic, "CLE_CHIFFREMENT_A_DEFINIR" & Login & _HK)
        Catch ex As Exception
            AddLog("La compression a échouée avec l'exception : " & ex.Message & ex.StackTrace, 2)
            AddLog("Nouvelle tentative...", 3)
            System.GC.Collect()
            IXVINOR_GZip.StrToGzFile(lCont, TEMP & NomFic, "CLE_CHIFFREMENT_A_DEFINIR" & Login & _HK)
            AddLog("Nouvelle tentative réussie.", 3)
        End Try

        lCont = Nothing
        MaximizeRam(True)
    End Sub

    Public Function SendData(Optional pPrgBar As ProgressBar = Nothing) As Boolean

        AddLog("Envoi " & SenderType & " : SendData : Start", 4)
        AddLog("Envoi " & SenderType & " : SendData : Envoi XML...", 5)
        If Not FTP.FTPSend(TEMP & NomFic, FTPDirSend, pPrgBar, True, "", True, Nothing) Then
            LastErrorMessage = FTP.LastErrorMessage
            AddLog("ECHEC: L'envoi du fichier " & NomFic & " a échoué : " & FTP.LastErrorMessage, False)
            Return False
        End If

        AddLog("Envoi " & SenderType & " : SendData : Envoi XSD...", 5)
        ' A failed schema upload is only logged: the method still returns True and leaves
        ' LastErrorMessage unchanged.
        If Not FTP.FTPSend(TEMP & NomFicXSD, FTPDirSend, pPrgBar, True, "", True, Nothing) Then
            AddLog("ECHEC: L'envoi du fichier XSD " & NomFicXSD & " a échoué : " & FTP.LastErrorMessage, False)
        End If

        AddLog("Envoi " & SenderType & " : SendData :  Done", 4)
        Return True
    End Function
End Class
