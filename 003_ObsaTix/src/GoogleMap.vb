' Queries the Google Maps geocoding web service for an address and reads the status, latitude and
' longitude out of the returned XML. GetGeoCodeXML fetches and parses the reply, and the resulting
' document is passed to the XMLGet functions. Those readers never throw: any failure gives
' INVALID_XML or the text "0". A zero coordinate can therefore mean either a real value or a
' missing result.
Imports System.Web.HttpUtility

Public Class GoogleMap
#Region "Fonctions statiques"
    Public Shared Function GetGeoCodeXML(pAdresse As String) As Xml.XmlDocument
        Dim lXmlDoc As New Xml.XmlDocument
        ' The address is URL-encoded so spaces and accented letters survive in the query string.
        ' Nothing here catches errors, so network failures and the 3000 ms timeout reach the
        ' caller.
        Dim lWebRequest As Net.HttpWebRequest = Net.WebRequest.Create("http://maps.googleapis.com/maps/api/geocode/xml?address=" & UrlEncode(pAdresse) & "&sensor=false")
        lWebRequest.Timeout = 3000
        Dim lWebResponse As Net.HttpWebResponse = lWebRequest.GetResponse()
        ' The body is decoded as ISO-8859-1 whatever encoding the response headers declare.
        Dim lXmlSr As New IO.StreamReader(lWebResponse.GetResponseStream, System.Text.Encoding.GetEncoding("iso-8859-1"))
        Dim lXml As String = lXmlSr.ReadToEnd().Trim()
        lXmlSr.Close()
        lWebResponse.Close()
        ' Setting InnerXml parses the cleaned text, and it throws if the text is not well-formed
        ' XML.
        lXmlDoc.InnerXml = StrCleanInnerXML(lXml, False)
        Return lXmlDoc
    End Function
    Public Shared Function XMLGetStatus(pXML As Xml.XmlDocument) As enXMLStatus
        Try
            ' A missing or empty status node ends in the catch and gives INVALID_XML, like an unknown status.
            Dim lXMLStatus As String = pXML.SelectSingleNode("/GeocodeResponse/status").FirstChild.Value
            Select Case lXMLStatus
                Case "OK"
                    Return enXMLStatus.OK
                Case "ZERO_RESULTS"
                    Return enXMLStatus.ZERO_RESULTS
                Case "OVER_QUERY_LIMIT"
                    Return enXMLStatus.OVER_QUERY_LIMIT
                Case "REQUEST_DENIED"
                    Return enXMLStatus.REQUEST_DENIED
                Case "INVALID_REQUEST"
                    Return enXMLStatus.INVALID_REQUEST
                Case Else
                    Return enXMLStatus.INVALID_XML
            End Select
        Catch ex As Exception
            Return enXMLStatus.INVALID_XML
        End Try

    End Function
    Public Shared Function XMLGetLatitude(pXML As Xml.XmlDocument) As String
        Try
            ' When several matches come back, only the first result's latitude is read, and it is
            ' returned as the raw text.
            Return pXML.SelectSingleNode("/GeocodeResponse/result/geometry/location/lat").FirstChild.Value
        Catch ex As Exception
            Return "0"
        End Try
    End Function
    Public Shared Function XMLGetLongitude(pXML As Xml.XmlDocument) As String
        Try
            Return pXML.SelectSingleNode("/GeocodeResponse/result/geometry/location/lng").FirstChild.Value
        Catch ex As Exception
            Return "0"
        End Try
    End Function
#End Region

    ''' <summary>
    ''' INVALID_XML is not one of the service's own status words; XMLGetStatus gives it for
    ''' unreadable or unrecognised replies.
    ''' </summary>
    Public Enum enXMLStatus
        OK
        ZERO_RESULTS
        OVER_QUERY_LIMIT
        REQUEST_DENIED
        INVALID_REQUEST
        INVALID_XML
    End Enum
End Class
