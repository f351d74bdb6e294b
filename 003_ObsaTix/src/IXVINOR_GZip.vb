' Fichiers d'échange compressés (gzip) puis chiffrés (même chiffrement que Objets.StrCrypt, en binaire).
Imports System.IO
Imports System.IO.Compression
Imports System.Text

Namespace Global.IXVINOR_GZip

    Public Module IXVINOR_GZip

        ''' <summary>Compresse le texte (UTF-8), le chiffre avec la clé et l'écrit dans le fichier.</summary>
        Public Sub StrToGzFile(ByVal pTexte As String, ByVal pFichier As String, ByVal pCle As String)
            BytesToGzFile(Encoding.UTF8.GetBytes(If(pTexte, "")), pFichier, pCle)
        End Sub

        ''' <summary>Compresse les octets, les chiffre avec la clé et les écrit dans le fichier.</summary>
        Public Sub BytesToGzFile(ByVal pOctets As Byte(), ByVal pFichier As String, ByVal pCle As String)
            Using ms As New MemoryStream
                Using gz As New GZipStream(ms, CompressionMode.Compress, True)
                    gz.Write(pOctets, 0, pOctets.Length)
                End Using
                File.WriteAllBytes(pFichier, ObsaTix.Objets.CryptBytes(ms.ToArray, pCle))
            End Using
        End Sub

        ''' <summary>Lit un fichier de StrToGzFile ; CryptographicException si la clé est mauvaise.</summary>
        Public Function GzFileToStr(ByVal pFichier As String, ByVal pCle As String) As String
            Return Encoding.UTF8.GetString(GzFileToBytes(pFichier, pCle))
        End Function

        ''' <summary>Déchiffre et décompresse le fichier ; CryptographicException si la clé est mauvaise.</summary>
        Public Function GzFileToBytes(ByVal pFichier As String, ByVal pCle As String) As Byte()
            Using gz As New GZipStream(New MemoryStream(ObsaTix.Objets.DecryptBytes(File.ReadAllBytes(pFichier), pCle)), CompressionMode.Decompress),
                  ms As New MemoryStream
                gz.CopyTo(ms)
                Return ms.ToArray
            End Using
        End Function

    End Module

End Namespace
