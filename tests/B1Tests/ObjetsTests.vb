Imports System.Globalization
Imports System.Linq
Imports System.Threading
Imports System.Windows.Forms
Imports ObsaTix

' Règles des fonctions communes d'ObsaTix (Objets, IXVINOR_GZip) et des boîtes de dialogue.
Public Class ObjetsTests

    <Fact>
    Public Sub StrClean_DoubleLesApostrophesDansUnLitteralSQL()
        ' Each apostrophe is doubled, which is how a quote is written inside a SQL string literal.
        Assert.Equal("l''été d''Aurélie", Objets.StrClean("l'été d'Aurélie", False))
        ' DBNull gives an empty string rather than an exception.
        Assert.Equal("", Objets.StrClean(DBNull.Value))
    End Sub

    <Fact>
    Public Sub GetStrGetValGetDate_DBNullDonneLeDefaut()
        ' The default date is returned unchanged when the value is DBNull.
        Dim def As New Date(1899, 12, 31)
        Assert.Equal("", Objets.GetStr(DBNull.Value, False))
        ' GetVal returns a Double, so the default 7 comes back as 7.0 and the text "3" as 3.0.
        Assert.Equal(7.0, Objets.GetVal(DBNull.Value, 7))
        Assert.Equal(def, Objets.GetDate(DBNull.Value, def))
        Assert.Equal(3.0, Objets.GetVal("3", 0))
    End Sub

    <Theory>
    <InlineData("12,50 €", 12.5)>
    <InlineData("10 %", 10.0)>
    <InlineData("14.30", 14.3)>
    <InlineData("1 234,56", 1234.56)>
    <InlineData("-3,5", -3.5)>
    <InlineData("abc", 0.0)>
    Public Sub xVal_LitLesMontantsEtPourcentages(texte As String, attendu As Double)
        ' Compared to 6 decimals; the cases cover currency and percent suffixes, a space used as
        ' thousands separator, a comma or a dot as decimal mark, and 0 for text that is not a
        ' number.
        Assert.Equal(attendu, Objets.xVal(texte), 6)
    End Sub

    <Fact>
    Public Sub ValCleanEtDate2SQL_IndependantsDeLaCulture()
        ' fr-FR uses the comma as decimal separator, so these results must not depend on the
        ' thread culture; Finally restores the old culture for the other tests on this thread.
        Dim ancienne = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR")
        Try
            Assert.Equal("12.5", Objets.ValClean(12.5, False, True, True))
            ' The French text "1 234,50" becomes the invariant "1234.5": the separator is dropped,
            ' the decimal mark turns into a dot and the trailing zero goes.
            Assert.Equal("1234.5", Objets.ValClean("1 234,50", False, True, True))
            ' With the first flag set, the yyyy-MM-dd HH:mm:ss text is wrapped in # signs; without
            ' it, the text comes out bare.
            Assert.Equal("#2026-03-04 13:05:00#", Objets.Date2SQL(New Date(2026, 3, 4, 13, 5, 0), True, False))
            Assert.Equal("2026-03-04 13:05:00", Objets.Date2SQL(New Date(2026, 3, 4, 13, 5, 0), False, False))
        Finally
            Thread.CurrentThread.CurrentCulture = ancienne
        End Try
    End Sub

    <Fact>
    Public Sub LocalSetting_AllerRetourEtDefaut()
        ' A fresh key makes sure no value saved by an earlier run hides the default.
        Dim cle = "T" & Guid.NewGuid.ToString("N")
        Assert.Equal(False, Objets.LocalGetSetting("B1Tests", "Reglages", cle, False))
        Objets.LocalSaveSetting("B1Tests", "Reglages", cle, True)
        Assert.True(CBool(Objets.LocalGetSetting("B1Tests", "Reglages", cle, False)))
        Objets.LocalSaveSetting("B1Tests", "Reglages", cle, 42)
        ' The stored 42 reads back as text that xVal turns into 42, so adding 1 gives 43.
        Assert.Equal(43.0, Objets.xVal(Objets.LocalGetSetting("B1Tests", "Reglages", cle, "0")) + 1)
    End Sub

    <Fact>
    Public Sub WinFormSizePos_RetrouveLaPositionMemorisee()
        Dim nom = "frmT" & Guid.NewGuid.ToString("N")
        ' The first form is disposed before the second is created, so the bounds can only come
        ' from the stored setting, which is keyed by the form's Name.
        Using f As New Form With {.Name = nom, .StartPosition = FormStartPosition.Manual, .Bounds = New Drawing.Rectangle(40, 50, 300, 200)}
            Objets.WinFormSaveSizePos(f, "", False)
        End Using
        Using f2 As New Form With {.Name = nom}
            ' f2 keeps its default StartPosition, yet the load must still apply the saved bounds.
            Objets.WinFormLoadSizePos(f2, "", False)
            Assert.Equal(New Drawing.Rectangle(40, 50, 300, 200), f2.Bounds)
        End Using
    End Sub

    <Fact>
    Public Sub SHA1_EmpreinteHexadecimale()
        ' The digest comes out as 40 lowercase hex characters, the 160 bits of SHA-1.
        Assert.Equal("a9993e364706816aba3e25717850c26c9cd0d89d", Objets.SHA1("abc", False))
    End Sub

    <Fact>
    Public Sub StrCrypt_AllerRetourEtMauvaiseCle()
        Dim c = Objets.StrCrypt("2026-12-15 10:00:00", "clé")
        ' The ciphertext must contain no comma.
        Assert.DoesNotContain(",", c)
        Assert.Equal("2026-12-15 10:00:00", Objets.StrDecrypt(c, "clé", False))
        ' With a wrong key, False as the last argument gives an empty string, while True lets a
        ' CryptographicException (or a subclass) through.
        Assert.Equal("", Objets.StrDecrypt(c, "autre", False))
        Assert.ThrowsAny(Of Security.Cryptography.CryptographicException)(Function() Objets.StrDecrypt(c, "autre", True))
    End Sub

    <Fact>
    Public Sub GzFile_AllerRetourEtMauvaiseCle()
        ' GetTempFileName creates an empty file; Finally deletes it even if an assert fails.
        Dim fic = Path.GetTempFileName()
        Try
            Dim xml = "<DATAS><ORDR DocEntry=""1"">Crème brûlée</ORDR></DATAS>"
            IXVINOR_GZip.IXVINOR_GZip.StrToGzFile(xml, fic, "cle1")
            ' The accented characters must survive compression and encryption, so the text
            ' encoding is preserved.
            Assert.Equal(xml, IXVINOR_GZip.IXVINOR_GZip.GzFileToStr(fic, "cle1"))
            Assert.ThrowsAny(Of Security.Cryptography.CryptographicException)(Function() IXVINOR_GZip.IXVINOR_GZip.GzFileToBytes(fic, "cle2"))
        Finally
            File.Delete(fic)
        End Try
    End Sub

    ''' <summary>Lance l'action sur la fenêtre modale ouverte dès qu'elle apparaît.</summary>
    Private Shared Function Pendant(Of T As Form)(action As Action(Of T)) As Windows.Forms.Timer
        ' ShowDialog blocks the test but keeps pumping messages, so a Forms timer still ticks on
        ' the UI thread while the dialog is open; it checks every 100 ms.
        Dim tm As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                Dim f = Application.OpenForms.OfType(Of T).FirstOrDefault
                                ' It waits until the dialog exists and is visible, then stops
                                ' first so the action runs only once.
                                If f Is Nothing OrElse Not f.Visible Then Exit Sub
                                tm.Stop()
                                action(f)
                            End Sub
        tm.Start()
        ' The caller's Using disposes the timer once the dialog has returned.
        Return tm
    End Function

    Private Shared Function Bouton(f As Form, nom As String) As Button
        ' Searches nested controls too and takes the first match; a missing name makes the (0)
        ' index throw.
        Return DirectCast(f.Controls.Find(nom, True)(0), Button)
    End Function

    <Fact>
    Public Sub ShowMsg_RenvoieLeBoutonCliqueOuMoinsUn()
        Using Pendant(Of frmMessageBoxOO)(Sub(f) Bouton(f, "Button3").PerformClick())
            ' Clicking the third button makes ShowMsg return 3, so the result is the button's
            ' number.
            Assert.Equal(3, frmMessageBoxOO.ShowMsg("Enregistrer ?", 1, "Oui", "Non", "Annuler", Nothing, frmMessageBoxOO.en_TypeMsg.question))
        End Using
        Using Pendant(Of frmMessageBoxOO)(Sub(f) f.Close())
            ' Closing the dialog without a button makes ShowMsg return -1.
            Assert.Equal(-1, frmMessageBoxOO.ShowMsg("Erreur", MsgBoxStyle.OkOnly, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.erreur))
        End Using
    End Sub

    <Fact>
    Public Sub InputBox_RenvoieLaReponseSaisie()
        Using Pendant(Of frmInputBox)(Sub(f)
                                          DirectCast(f.Controls.Find("tReponse", True)(0), TextBox).Text = "Dupont"
                                          Bouton(f, "OK_Button").PerformClick()
                                      End Sub)
            ' The text typed into tReponse, then confirmed with OK, is what ShowInput returns.
            Assert.Equal("Dupont", frmInputBox.ShowInput("Nom du contact ?", "Contact"))
        End Using
    End Sub

End Class
