Imports Google.Apis.Auth
Imports Google.Apis.Calendar.v3
Imports Google.Apis.Drive.v3

Imports System.Net

Imports Newtonsoft

Partial Public Class Ribbon2
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Function GoogleDrive_FileAddParents(GoogleDriveFileID As String, AddtoParents As String) As String
        ' Any failure, including an HTTP error status, jumps to ErrHandler and the function returns
        ' Nothing without a message, so callers must test for Nothing.
        On Error GoTo ErrHandler
        Dim Request As WebRequest
        ' AddtoParents is appended unencoded, so it must already be a valid query value, such as a
        ' folder ID.
        Dim Uristr As String = GetSetting("2Print", "GoogleAuth", "ApiBaseUrl", "https://www.googleapis.com") & "/drive/v3/files/" & GoogleDriveFileID & "?addParents=" & AddtoParents
        Dim webPageStream As String
        Request = WebRequest.Create(Uristr)
        Dim postData As String = ""
        Dim byteData As Byte() = System.Text.Encoding.UTF8.GetBytes(postData)

        Request.Method = "PATCH"
        Request.ContentType = "application/json"
        Request.Headers.Add(HttpRequestHeader.Authorization, GetAuth_DoGoogleAuthorization())
        ' The length must be set before GetRequestStream is called; with the empty body it is 0,
        ' and the PATCH carries only the query parameter.
        Request.ContentLength = byteData.Length

        Dim Requeststream As IO.Stream
        Requeststream = Request.GetRequestStream()
        ' Das Ziel der GeBeten schreiben
        Requeststream.Write(byteData, 0, byteData.Length)
        Requeststream.Close()

        Dim response As WebResponse
        response = Request.GetResponse()
        Requeststream = response.GetResponseStream()

        Dim reader As New IO.StreamReader(Requeststream)
        webPageStream = reader.ReadToEnd()
        Dim json As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(webPageStream)

        reader.Close()
        Requeststream.Close()
        response.Close()

        ' The JToken is converted to String implicitly; a reply without an id member yields
        ' Nothing.
        Return json.Item("id")
ExitHere:     '
        Exit Function
ErrHandler:     '
        ' An error status or a reply that does not parse leaves its response open; it is closed here.
        TryCast(Err.GetException(), WebException)?.Response?.Close()
        ' response is in procedure scope, so this also runs when GetResponse itself threw, in
        ' which case response is still Nothing.
        response?.Close()
        Resume ExitHere
    End Function

    Public Function GoogleDrive_FolderAddPermisson(FileOrFolder As String, Optional expirationTime As String = "") As String
        On Error GoTo ErrHandler
        Dim Request As WebRequest
        Dim Uristr As String = GetSetting("2Print", "GoogleAuth", "ApiBaseUrl", "https://www.googleapis.com") & "/drive/v3/files/" & FileOrFolder & "/permissions"
        Dim webPageStream As String
        Request = WebRequest.Create(Uristr)
        Dim postData As String = ""
        ' The body grants read access to anyone who has the link, while allowFileDiscovery false
        ' keeps the item out of search results.
        If expirationTime = "" Then
            postData = "{""role"":""reader"",""type"":""anyone"",""allowFileDiscovery"":false}"
        Else
            ' expirationTime is inserted verbatim between quotes, so it must be a ready timestamp
            ' string with no quote characters, or the JSON breaks.
            postData = "{""role"":""reader"",""type"":""anyone"",""allowFileDiscovery"":false,""expirationTime"":""" & expirationTime & """}"
        End If
        Dim byteData As Byte() = System.Text.Encoding.UTF8.GetBytes(postData)

        Request.Method = "POST"
        Request.ContentType = "application/json"
        Request.Headers.Add(HttpRequestHeader.Authorization, GetAuth_DoGoogleAuthorization())
        Request.ContentLength = byteData.Length
        Dim Requeststream As IO.Stream
        Requeststream = Request.GetRequestStream()
        ' Das Ziel der GeBeten schreiben
        Requeststream.Write(byteData, 0, byteData.Length)
        Requeststream.Close()

        Dim response As WebResponse
        response = Request.GetResponse()
        Requeststream = response.GetResponseStream()

        Dim reader As New IO.StreamReader(Requeststream)
        webPageStream = reader.ReadToEnd()
        Dim json As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(webPageStream)

        reader.Close()
        Requeststream.Close()
        response.Close()

        ' A successful reply returns the resource kind string, not the permission ID, so callers
        ' can only use a non-Nothing result as a success flag.
        Return json.Item("kind")
ExitHere:     '
        Exit Function
ErrHandler:     '
        TryCast(Err.GetException(), WebException)?.Response?.Close()
        response?.Close()
        Resume ExitHere
    End Function

    Private Function GoogleDrive_GETFileWebViewLink(FileFolderStr As String) As String
        On Error GoTo ErrHandler
        Dim lWeblink As String = ""
        ' A result of "error" from the authorization helper is treated as failure; the function
        ' then returns Nothing after the message.
        If GetAuth_DoGoogleAuthorization() = "error" Then
            MsgBox("Fehler exit")
            Exit Function
        End If

        Dim Uristr As String = GetSetting("2Print", "GoogleAuth", "ApiBaseUrl", "https://www.googleapis.com") & "/drive/v3/files/" & FileFolderStr & "?fields=webViewLink"
        Dim request As HttpWebRequest = WebRequest.Create(Uristr)
        request.Method = "GET"
        'nur wenn AllowFileDiskovery false
        request.Headers.Add(HttpRequestHeader.Authorization, GetAuth_DoGoogleAuthorization())
        request.ContentType = "application/x-www-form-urlencoded"
        request.Accept = "Accept=application/json"
        Dim response As WebResponse = request.GetResponse()
        Using reader As IO.StreamReader = New IO.StreamReader(response.GetResponseStream())
            Dim responseText = reader.ReadToEnd()
            ' The fields=webViewLink filter makes the reply a flat object of strings, which fits
            ' this dictionary; a missing link throws KeyNotFoundException into ErrHandler.
            Dim Folderliste As Dictionary(Of String, String) = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(responseText)
            lWeblink = Folderliste.Item("webViewLink")
        End Using
        Return lWeblink
ExitHere:     '
        Exit Function
ErrHandler:     '
        TryCast(Err.GetException(), WebException)?.Response?.Close()
        ' Unlike the two calls above, failures here are shown to the user, and the function
        ' returns Nothing.
        MsgBox(Err.Description)
        Resume ExitHere
    End Function


End Class
