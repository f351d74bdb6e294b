Imports System.Drawing
Imports System.Resources
Imports System.Windows.Forms

' Ressources embarquées du programme : chaînes/images partagées et mise en page des formulaires (.resx).
Public Class RessourcesTests

    <Fact>
    Public Sub RessourcesPartagees_ChainesEtImagesSousLeNomDeBase()
        ' Resources are looked up by base name in the assembly that holds frmInfosClientComptoir,
        ' so a renamed base name or a missing entry makes these asserts fail.
        Dim rm As New ResourceManager("B1MobileClient.Resources", GetType(B1MobileClient.frmInfosClientComptoir).Assembly)
        Assert.Equal("Chiffrés", rm.GetString("strChiffré"))
        Assert.IsType(Of Bitmap)(rm.GetObject("search"))
    End Sub

    <Fact>
    Public Sub FormulaireClientComptoir_TextesEtMiseEnPageDuResx()
        Using f As New B1MobileClient.frmInfosClientComptoir()
            f.Show()
            Assert.Equal("Client comptoir", f.Text)
            ' Find(..., True) also searches nested containers, and indexing (0) throws when no
            ' control has that name.
            Assert.Equal("Enseigne", f.Controls.Find("Label1", True)(0).Text)
            Dim t As Control = f.Controls.Find("tEnseigne", True)(0)
            Dim v As Control = f.Controls.Find("bValider", True)(0)
            Assert.True(t.Width > 100)
            ' Only the relative layout is checked: the validate button must start below the text
            ' box, whatever the exact resx coordinates.
            Assert.True(v.Top > t.Bottom)
        End Using
    End Sub

End Class
