' Serves as the base for the document forms. It defines the document types and three overridable
' hooks that do nothing here and are meant to be overridden. Callers such as frmInfosProduit call
' SetTypeDoc before LoadDoc.
Imports ObsaTix.Objets

Public Class clsFrmDocBase

    Public Enum enTypeDoc
        BC = 0
        Avoir = 1
        Inventaire = 2
        RetourMarmotte = 3

    End Enum

    Public Overridable Sub SetTypeDoc(pTypeDoc As enTypeDoc)

    End Sub

    Public Overridable Sub LoadDoc(pDocEntry As Integer, Optional pDuplique As Boolean = False)

    End Sub

    Public Overridable Sub DoAfterShow()


    End Sub

    ''' <summary>
    ''' Keeps a separate daily counter for each pBase under "Num" &amp; pBase. When the date
    ''' changes, the count restarts at 1; otherwise it is the last number plus 1. For example, the
    ''' third call on the same date returns 3.
    ''' </summary>
    Protected Function GetNewDocNum(pBase As String, pDateNow As String) As Object
        Dim vNum As Integer
        Dim vSettingName As String = "Num" & pBase


        If LocalGetSetting("B1MC", vSettingName, "Date", "") <> pDateNow Then
            vNum = 1
            LocalSaveSetting("B1MC", vSettingName, "Date", pDateNow)
        Else
            vNum = xVal(LocalGetSetting("B1MC", vSettingName, "LastNum", "0")) + 1
        End If
        LocalSaveSetting("B1MC", vSettingName, "LastNum", vNum)

        Return vNum
    End Function

    Private Sub clsFrmDocBase_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
