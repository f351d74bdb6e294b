' Remplaçant du service de géocodage : petit proxy HTTP sur 127.0.0.1 qui répond aux demandes
' ".../maps/api/geocode/xml?address=..." depuis sa propre liste d'adresses (adresse;latitude;longitude),
' au format XML du service. On l'atteint par le réglage de proxy HTTP standard (http_proxy ou
' WebRequest.DefaultWebProxy), sans changer l'URL du code.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Module ServeurGeoCode

    ''' <summary>
    ''' Usage : GeoCode.exe [port] [fichier d'adresses]. Sert jusqu'à l'arrêt du processus.
    ''' </summary>
    Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8089)
        Dim fichier As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "adresses.txt"))
        Dim ecoute As TcpListener = Demarrer(port, fichier)
        Console.WriteLine("Géocodage sur http://127.0.0.1:" & CType(ecoute.LocalEndpoint, IPEndPoint).Port & " (" & fichier & ")")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Ouvre l'écoute sur 127.0.0.1 (port 0 = port libre) et sert les demandes sur un fil de fond.
    ''' </summary>
    Public Function Demarrer(port As Integer, fichierAdresses As String) As TcpListener
        Dim ecoute As New TcpListener(IPAddress.Loopback, port)
        ecoute.Start()
        Dim fil As New Threading.Thread(Sub()
                                            Try
                                                Do
                                                    Dim client As TcpClient = ecoute.AcceptTcpClient()
                                                    Try
                                                        Servir(client, fichierAdresses)
                                                    Catch ex As Exception
                                                    End Try
                                                    client.Close()
                                                Loop
                                            Catch ex As Exception
                                                ' Écoute arrêtée
                                            End Try
                                        End Sub)
        fil.IsBackground = True
        fil.Start()
        Return ecoute
    End Function

    Private Sub Servir(client As TcpClient, fichierAdresses As String)
        Dim flux As NetworkStream = client.GetStream()
        Dim lecteur As New StreamReader(flux, Encoding.ASCII)
        ' Ligne de demande : "GET http://hote/chemin?requete HTTP/1.1" (proxy) ou "GET /chemin?requete HTTP/1.1"
        Dim parties As String() = lecteur.ReadLine().Split(" "c)
        Do While lecteur.ReadLine() <> ""
        Loop
        Dim cible As String = parties(1)
        If cible.StartsWith("/") Then cible = "http://localhost" & cible
        Dim uri As New Uri(cible)
        Dim code As String = "200 OK"
        Dim corps As String
        If parties(0) <> "GET" OrElse uri.AbsolutePath <> "/maps/api/geocode/xml" Then
            code = "404 Not Found"
            corps = "Seul le géocodage XML est servi ici"
        Else
            corps = Reponse(Web.HttpUtility.ParseQueryString(uri.Query)("address"), fichierAdresses)
        End If
        Dim octets As Byte() = Encoding.UTF8.GetBytes(corps)
        Dim entete As String = "HTTP/1.1 " & code & vbCrLf & "Content-Type: application/xml; charset=UTF-8" & vbCrLf &
            "Content-Length: " & octets.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf
        flux.Write(Encoding.ASCII.GetBytes(entete), 0, Encoding.ASCII.GetByteCount(entete))
        flux.Write(octets, 0, octets.Length)
        flux.Flush()
    End Sub

    ''' <summary>
    ''' Réponse XML du service : OK avec la première adresse égale (sans casse ni espaces autour),
    ''' ZERO_RESULTS sans correspondance, INVALID_REQUEST sans adresse.
    ''' </summary>
    Private Function Reponse(adresse As String, fichierAdresses As String) As String
        Dim xml As New StringBuilder("<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf & "<GeocodeResponse>" & vbLf)
        If adresse Is Nothing OrElse adresse.Trim = "" Then
            xml.Append(" <status>INVALID_REQUEST</status>" & vbLf)
        Else
            Dim trouve As String() = Nothing
            For Each ligne As String In File.ReadAllLines(fichierAdresses, Encoding.UTF8)
                Dim champs As String() = ligne.Split(";"c)
                If Not ligne.StartsWith("#") AndAlso champs.Length = 3 AndAlso String.Compare(champs(0).Trim, adresse.Trim, True) = 0 Then
                    trouve = champs
                    Exit For
                End If
            Next
            If trouve Is Nothing Then
                xml.Append(" <status>ZERO_RESULTS</status>" & vbLf)
            Else
                xml.Append(" <status>OK</status>" & vbLf & " <result>" & vbLf &
                           "  <formatted_address>" & System.Security.SecurityElement.Escape(trouve(0).Trim) & "</formatted_address>" & vbLf &
                           "  <geometry>" & vbLf & "   <location>" & vbLf &
                           "    <lat>" & trouve(1).Trim & "</lat>" & vbLf & "    <lng>" & trouve(2).Trim & "</lng>" & vbLf &
                           "   </location>" & vbLf & "  </geometry>" & vbLf & " </result>" & vbLf)
            End If
        End If
        Return xml.Append("</GeocodeResponse>" & vbLf).ToString
    End Function
End Module
