' Finds product PDFs in one Google Drive folder and stores their file IDs, keeps one Boolean flag
' per product in step with a JSON side file, and reads a six-digit conditions code from text to
' check its combined discount. The product flags (VET, BET, … One) are the shared state.
' RestoreProducts clears them, GetFinalAdditionalProductInfoSheets only ever sets them to True,
' and Set2PrintAdditionalInfoFile only ever writes True into an existing file, so flags add up
' until RestoreProducts runs. The per-product ID fields and the "DALVAVAN_Produkte" settings
' change only when a lookup returns a non-empty ID.
Option Strict Off

Imports Microsoft.VisualStudio.Tools.Applications
Imports Microsoft.Office.Tools.Word
Imports Microsoft.Office
Imports Microsoft.Office.Interop.Office

Imports Microsoft.Office.Interop.Word

Imports System.IO

Imports System.Text.RegularExpressions

Imports System.Net
Imports System.Net.Http
Imports Newtonsoft.Json.Linq

Partial Public Class Ribbon2
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    '*********************************************************
    '***************** SETZTEN NEUE FILE IDs *****************
    '*********************************************************
    Private Sub GetDalvavanProduct_GoogleDriveFileIDstr()

        ' Folder ID passed as the parent for every search below, so every file must sit directly
        ' in this one folder.
        Dim JosKo_GoogleDriveFolderID As String = "1qmUNPv3ai-7ZXHJ2mkifTdTcP0oqhF-U"
        ' Empty string is the "not found" marker; the If blocks below test each ID against it
        ' before anything is stored.
        Dim VET_GoogleFileIDstr As String = ""
        Dim BET_GoogleFileIDstr As String = ""
        Dim MET_GoogleFileIDstr As String = ""
        Dim NEVOS_GoogleFileIDstr As String = ""
        Dim VITAS_GoogleFileIDstr As String = ""
        Dim Opal_GoogleFileIDstr As String = ""
        Dim Opal_Alu_GoogleFileIDstr As String = ""
        Dim Topas_Serie_GoogleFileIDstr As String = ""
        Dim Safir_Serie_GoogleFileIDstr As String = ""
        Dim SafirBlue_GoogleFileIDstr As String = ""
        Dim Diamant_Titan_GoogleFileIDstr As String = ""
        Dim Platin_Serie_GoogleFileIDstr As String = ""
        Dim Platin_Blue_GoogleFileIDstr As String = ""
        Dim Rubin_GoogleFileIDstr As String = ""
        Dim One_GoogleFileIDstr As String = ""

        'Hier neue IDs setzen
        VET_GoogleFileIDstr = GoogleDrive_SearchFile("VET_Innentuer.pdf", JosKo_GoogleDriveFolderID, "application/pdf", False)
        ' Each call is its own HTTP request and runs authorization again, so this sub makes
        ' fifteen Drive searches in a row; a failing search shows a message box and the sub
        ' carries on with the next one.
        BET_GoogleFileIDstr = GoogleDrive_SearchFile("BET_Innentuer.pdf", JosKo_GoogleDriveFolderID, "application/pdf", False)
        MET_GoogleFileIDstr = GoogleDrive_SearchFile("MET_Innentuer.pdf", JosKo_GoogleDriveFolderID, "application/pdf", False)
        NEVOS_GoogleFileIDstr = GoogleDrive_SearchFile("Nevos_Haustuer.pdf", JosKo_GoogleDriveFolderID, "application/pdf", False)
        VITAS_GoogleFileIDstr = GoogleDrive_SearchFile("Vitas_Haustuer.pdf", JosKo_GoogleDriveFolderID, "application/pdf", False)
        Opal_GoogleFileIDstr = GoogleDrive_SearchFile("Opal.pdf", JosKo_GoogleDriveFolderID, "application/pdf", False)
        Opal_Alu_GoogleFileIDstr = GoogleDrive_SearchFile("Opal_Alu.pdf", JosKo_GoogleDriveFolderID, "application/pdf", False)
        Topas_Serie_GoogleFileIDstr = GoogleDrive_SearchFile("Topas_Serie.pdf", JosKo_GoogleDriveFolderID, "application/pdf", False)
        Safir_Serie_GoogleFileIDstr = GoogleDrive_SearchFile("Safir_Serie.pdf", JosKo_GoogleDriveFolderID, "application/pdf", False)
        SafirBlue_GoogleFileIDstr = GoogleDrive_SearchFile("SafirBlue.pdf", JosKo_GoogleDriveFolderID, "application/pdf", False)
        Diamant_Titan_GoogleFileIDstr = GoogleDrive_SearchFile("Diamant_Titan.pdf", JosKo_GoogleDriveFolderID, "application/pdf", False)
        Platin_Serie_GoogleFileIDstr = GoogleDrive_SearchFile("Platin_Serie.pdf", JosKo_GoogleDriveFolderID, "application/pdf", False)
        Platin_Blue_GoogleFileIDstr = GoogleDrive_SearchFile("PlatinBlue.pdf", JosKo_GoogleDriveFolderID, "application/pdf", False)
        Rubin_GoogleFileIDstr = GoogleDrive_SearchFile("Rubin.pdf", JosKo_GoogleDriveFolderID, "application/pdf", False)
        One_GoogleFileIDstr = GoogleDrive_SearchFile("one.pdf", JosKo_GoogleDriveFolderID, "application/pdf", False)

        ' A failed search returns Nothing, and VB string comparison treats Nothing as equal to "",
        ' so the field and the stored setting keep their previous ID in that case as well.
        If VET_GoogleFileIDstr <> "" Then 'nicht löschen, erkennung für update falls Fehlerhafte Rückgabe
            ' Me. is needed because the local variable has the same name as the class field it
            ' updates.
            Me.VET_GoogleFileIDstr = VET_GoogleFileIDstr
            ' SaveSetting writes to the per-user Visual Basic settings under application "2Print"
            ' and section "DALVAVAN_Produkte". The key names are what the stored IDs are found under.
            SaveSetting("2Print", "DALVAVAN_Produkte", "VET", VET_GoogleFileIDstr)
        End If

        If BET_GoogleFileIDstr <> "" Then 'nicht löschen, erkennung für update falls Fehlerhafte Rückgabe
            Me.BET_GoogleFileIDstr = BET_GoogleFileIDstr
            SaveSetting("2Print", "DALVAVAN_Produkte", "BET", BET_GoogleFileIDstr)
        End If

        If MET_GoogleFileIDstr <> "" Then 'nicht löschen, erkennung für update falls Fehlerhafte Rückgabe
            Me.MET_GoogleFileIDstr = MET_GoogleFileIDstr
            SaveSetting("2Print", "DALVAVAN_Produkte", "MET", MET_GoogleFileIDstr)
        End If

        If NEVOS_GoogleFileIDstr <> "" Then 'nicht löschen, erkennung für update falls Fehlerhafte Rückgabe
            Me.NEVOS_GoogleFileIDstr = NEVOS_GoogleFileIDstr
            SaveSetting("2Print", "DALVAVAN_Produkte", "NEVOS", NEVOS_GoogleFileIDstr)
        End If

        If VITAS_GoogleFileIDstr <> "" Then 'nicht löschen, erkennung für update falls Fehlerhafte Rückgabe
            Me.VITAS_GoogleFileIDstr = VITAS_GoogleFileIDstr
            SaveSetting("2Print", "DALVAVAN_Produkte", "VITAS", VITAS_GoogleFileIDstr)
        End If

        If Opal_GoogleFileIDstr <> "" Then 'nicht löschen, erkennung für update falls Fehlerhafte Rückgabe
            Me.Opal_GoogleFileIDstr = Opal_GoogleFileIDstr
            SaveSetting("2Print", "DALVAVAN_Produkte", "Opal", Opal_GoogleFileIDstr)
        End If

        If Opal_Alu_GoogleFileIDstr <> "" Then 'nicht löschen, erkennung für update falls Fehlerhafte Rückgabe
            Me.Opal_Alu_GoogleFileIDstr = Opal_Alu_GoogleFileIDstr
            SaveSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu", Opal_Alu_GoogleFileIDstr)
        End If

        If Topas_Serie_GoogleFileIDstr <> "" Then 'nicht löschen, erkennung für update falls Fehlerhafte Rückgabe
            Me.Topas_Serie_GoogleFileIDstr = Topas_Serie_GoogleFileIDstr
            SaveSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie", Topas_Serie_GoogleFileIDstr)
        End If

        If Safir_Serie_GoogleFileIDstr <> "" Then 'nicht löschen, erkennung für update falls Fehlerhafte Rückgabe
            Me.Safir_Serie_GoogleFileIDstr = Safir_Serie_GoogleFileIDstr
            SaveSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie", Safir_Serie_GoogleFileIDstr)
        End If

        If SafirBlue_GoogleFileIDstr <> "" Then 'nicht löschen, erkennung für update falls Fehlerhafte Rückgabe
            Me.SafirBlue_GoogleFileIDstr = SafirBlue_GoogleFileIDstr
            SaveSetting("2Print", "DALVAVAN_Produkte", "SafirBlue", SafirBlue_GoogleFileIDstr)
        End If

        If Diamant_Titan_GoogleFileIDstr <> "" Then 'nicht löschen, erkennung für update falls Fehlerhafte Rückgabe
            Me.Diamant_Titan_GoogleFileIDstr = Diamant_Titan_GoogleFileIDstr
            SaveSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan", Diamant_Titan_GoogleFileIDstr)
        End If

        If Platin_Serie_GoogleFileIDstr <> "" Then 'nicht löschen, erkennung für update falls Fehlerhafte Rückgabe
            Me.Platin_Serie_GoogleFileIDstr = Platin_Serie_GoogleFileIDstr
            SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie", Platin_Serie_GoogleFileIDstr)
        End If

        ' The settings key does not always match the file name: "PlatinBlue.pdf" is stored under
        ' "Platin_Blue", so code that reads these keys must use the key names as written here.
        If Platin_Blue_GoogleFileIDstr <> "" Then 'nicht löschen, erkennung für update falls Fehlerhafte Rückgabe
            Me.Platin_Blue_GoogleFileIDstr = Platin_Blue_GoogleFileIDstr
            SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue", Platin_Blue_GoogleFileIDstr)
        End If

        If Rubin_GoogleFileIDstr <> "" Then 'nicht löschen, erkennung für update falls Fehlerhafte Rückgabe
            Me.Rubin_GoogleFileIDstr = Rubin_GoogleFileIDstr
            SaveSetting("2Print", "DALVAVAN_Produkte", "Rubin", Rubin_GoogleFileIDstr)
        End If

        If One_GoogleFileIDstr <> "" Then 'nicht löschen, erkennung für update falls Fehlerhafte Rückgabe
            Me.One_GoogleFileIDstr = One_GoogleFileIDstr
            SaveSetting("2Print", "DALVAVAN_Produkte", "One", One_GoogleFileIDstr)
        End If
    End Sub


    ' https://developers.google.com/drive/api/v3/search-files
    Private Function GoogleDrive_SearchFile(ByVal Filename As String,
                                       ByVal parents As String,
                                       ByVal MimeType As String,
                                       ByVal trashed As Boolean) As String
        ' Any error (network, an HTTP error status raised by GetResponse, bad JSON) shows its
        ' description and leaves through Ende_; Result is never assigned to the function name, so
        ' the caller gets Nothing.
        On Error GoTo Err_

        Dim Result As String = ""

        ' The authorization result is fetched again for the header below, so whatever it returns
        ' when it succeeds is used as the Authorization header value as it stands.
        If GetAuth_DoGoogleAuthorization() = "error" Then
            MsgBox("Fehler exit")
            Return Nothing
        End If

        ' Example for "Rubin.pdf": q = '<folder>' in parents and name='Rubin.pdf' and
        ' mimeType='application/pdf' and trashed = False; the Boolean is joined as "False" or
        ' "True".
        Dim request As String = "corpus=user&q='" & parents & "' in parents and name='" & Filename & "' and mimeType='" & MimeType & "' and trashed = " & trashed
        ' The base URL can be redirected through the "ApiBaseUrl" setting under "GoogleAuth";
        ' without that setting the public Google APIs host is used.
        Dim sURL As String = GetSetting("2Print", "GoogleAuth", "ApiBaseUrl", "https://www.googleapis.com") & "/drive/v3/files?" & request

        Dim myHttpWebRequest As HttpWebRequest = CType(WebRequest.Create(sURL), HttpWebRequest)

        myHttpWebRequest.Method = "GET"
        myHttpWebRequest.Headers.Add(HttpRequestHeader.Authorization, GetAuth_DoGoogleAuthorization())
        myHttpWebRequest.ContentType = "application/x-www-form-urlencoded"
        myHttpWebRequest.Accept = "Accept=application/json"

        Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
        Using sr As New System.IO.StreamReader(myHttpWebResponse.GetResponseStream())
            Dim ReadResult As String = sr.ReadToEnd()
            Dim x As JObject = JObject.Parse(ReadResult)

            ' Each item overwrites Result, so when several files match, the last one in the
            ' returned list wins; an empty "files" array leaves Result as "".
            For Each item In x("files")
                Result = item("id")
            Next
        End Using

        Return Result

Ende_:
        Exit Function

Err_:
        MsgBox(Err.Description)
        Resume Ende_
    End Function


    ''' <summary>
    ''' Reads the JOSKO_Products object from the JSON file and sets each matching flag to True.
    ''' Flags are never set to False here, so call RestoreProducts first to get only the file's set.
    ''' A missing file returns True with the flags unchanged.
    ''' </summary>
    Public Function GetFinalAdditionalProductInfoSheets(ByVal JsonFile2PrintAddInfo As String) As Boolean
        On Error GoTo Err_

        Dim JsonFilePath As String = JsonFile2PrintAddInfo
        If IO.File.Exists(JsonFilePath) Then
            Dim ReadText As String = My.Computer.FileSystem.ReadAllText(JsonFilePath)
            Dim x As JObject = JObject.Parse(ReadText)
            Dim JOSKO_Products As JToken = x("JOSKO_Products")
            ' A JSON true becomes "True" through ToString, so ToLower makes both a JSON boolean
            ' and the string "true" count. A missing key gives Nothing, so ToString raises an
            ' error, and the keys after it are not read.
            If JOSKO_Products("VET").ToString.ToLower = "true" Then VET = True
            If JOSKO_Products("BET").ToString.ToLower = "true" Then BET = True
            If JOSKO_Products("MET").ToString.ToLower = "true" Then MET = True
            If JOSKO_Products("NEVOS").ToString.ToLower = "true" Then NEVOS = True
            If JOSKO_Products("VITAS").ToString.ToLower = "true" Then VITAS = True
            If JOSKO_Products("Opal").ToString.ToLower = "true" Then Opal = True
            If JOSKO_Products("Opal_Alu").ToString.ToLower = "true" Then Opal_Alu = True
            If JOSKO_Products("Topas_Serie").ToString.ToLower = "true" Then Topas_Serie = True
            If JOSKO_Products("Safir_Serie").ToString.ToLower = "true" Then Safir_Serie = True
            If JOSKO_Products("SafirBlue").ToString.ToLower = "true" Then SafirBlue = True
            If JOSKO_Products("Platin_Serie").ToString.ToLower = "true" Then Platin_Serie = True
            If JOSKO_Products("Platin_Blue").ToString.ToLower = "true" Then Platin_Blue = True
            If JOSKO_Products("Diamant_Titan").ToString.ToLower = "true" Then Diamant_Titan = True
            If JOSKO_Products("Rubin").ToString.ToLower = "true" Then Rubin = True
            If JOSKO_Products("One").ToString.ToLower = "true" Then One = True
        Else
        End If

        Return True
Ende_:
Exit Function

Err_:
        ' Assigning to the function name sets the return value to False before Resume Ende_ exits.
        GetFinalAdditionalProductInfoSheets = False
        MsgBox(Err.Description & "; " & Err.Number)
        Resume Ende_
    End Function


    ''' <summary>
    ''' Creates the JSON side file with every product flag if it does not exist yet. Otherwise it
    ''' merges: each flag that is True now is written as true, and values already in the file are
    ''' kept, so the stored set is the union of both.
    ''' </summary>
    Private Function Set2PrintAdditionalInfoFile(ByVal forDocument As String,
                                     ByVal recipient As String,
                                     ByVal JsonFilePath As String) As Boolean
        On Error GoTo Err_

        If Not IO.File.Exists(JsonFilePath) Then
            ' Doubles each backslash so a Windows path stays valid inside a JSON string, e.g.
            ' C:\a\b.docx becomes C:\\a\\b.docx.
            forDocument = Replace(forDocument, "\", "\\", Compare:=vbTextCompare)

            Dim nFile As StreamWriter
            ' The append flag has no effect here because this branch only runs when the file does
            ' not exist.
            nFile = My.Computer.FileSystem.OpenTextFileWriter(JsonFilePath, True)
            nFile.WriteLine("{")
            nFile.WriteLine("""2Print"":""AdditionalInformation"",")
            nFile.WriteLine("""forDocument"": """ & forDocument & """,")
            nFile.WriteLine("""recipient"": """ & recipient & """,")
            nFile.WriteLine("""JOSKO_Products"":" & "{")
            ' Boolean.ToString gives "True"/"False"; ToLower turns them into the JSON literals
            ' true/false.
            nFile.WriteLine("""VET"":" & VET.ToString.ToLower & ",")
            nFile.WriteLine("""BET"":" & BET.ToString.ToLower & ",")
            nFile.WriteLine("""MET"":" & MET.ToString.ToLower & ",")
            nFile.WriteLine("""VITAS"":" & VITAS.ToString.ToLower & ",")
            nFile.WriteLine("""NEVOS"":" & NEVOS.ToString.ToLower & ",")
            nFile.WriteLine("""Opal"":" & Opal.ToString.ToLower & ",")
            nFile.WriteLine("""Opal_Alu"":" & Opal_Alu.ToString.ToLower & ",")
            nFile.WriteLine("""Topas_Serie"":" & Topas_Serie.ToString.ToLower & ",")
            nFile.WriteLine("""Safir_Serie"":" & Safir_Serie.ToString.ToLower & ",")
            nFile.WriteLine("""SafirBlue"":" & SafirBlue.ToString.ToLower & ",")
            nFile.WriteLine("""Platin_Serie"":" & Platin_Serie.ToString.ToLower & ",")
            nFile.WriteLine("""Platin_Blue"":" & Platin_Blue.ToString.ToLower & ",")
            nFile.WriteLine("""Diamant_Titan"":" & Diamant_Titan.ToString.ToLower & ",")
            nFile.WriteLine("""Rubin"":" & Rubin.ToString.ToLower & ",")
            ' The last entry has no trailing comma so the written object stays valid JSON for
            ' JObject.Parse.
            nFile.WriteLine("""One"":" & One.ToString.ToLower & "")
            nFile.WriteLine("}")
            nFile.WriteLine("}")
            nFile.Close()
        Else
            Dim ReadText As String = My.Computer.FileSystem.ReadAllText(JsonFilePath)
            Dim x As JObject = JObject.Parse(ReadText)
            ' This is the same object held inside x, so the changes below appear when x is written
            ' back.
            Dim JOSKO_Products As JObject = x("JOSKO_Products")


            ' Only True flags are written; a flag that is False here leaves whatever value the
            ' file already had, so a product can never be removed through this method.
            If VET Then JOSKO_Products("VET") = True
            If BET Then JOSKO_Products("BET") = True
            If MET Then JOSKO_Products("MET") = True
            If NEVOS Then JOSKO_Products("NEVOS") = True
            If VITAS Then JOSKO_Products("VITAS") = True

            If Opal Then JOSKO_Products("Opal") = True
            If Opal_Alu Then JOSKO_Products("Opal_Alu") = True
            If Topas_Serie Then JOSKO_Products("Topas_Serie") = True
            If Safir_Serie Then JOSKO_Products("Safir_Serie") = True
            If SafirBlue Then JOSKO_Products("SafirBlue") = True
            If Platin_Serie Then JOSKO_Products("Platin_Serie") = True
            If Platin_Blue Then JOSKO_Products("Platin_Blue") = True
            If Diamant_Titan Then JOSKO_Products("Diamant_Titan") = True
            If Rubin Then JOSKO_Products("Rubin") = True
            If One Then JOSKO_Products("One") = True

            ' The file is deleted first because the writer below opens in append mode; without
            ' this the new JSON would be added after the old content.
            Kill(JsonFilePath)

            Dim nFile As StreamWriter
            nFile = My.Computer.FileSystem.OpenTextFileWriter(JsonFilePath, True)
            nFile.Write(x.ToString)
            nFile.Close()
        End If

        Return True
Ende_:
Exit Function

Err_:
        Set2PrintAdditionalInfoFile = False
        MsgBox(Err.Number & "; " & Err.Description)
        Resume Ende_
    End Function


    '--------------------------------------------------------
    '----------KONDITIONEN PRÜFEN----------------------------
    '--------------------------------------------------------

    Private Function GetPriceConditions(ByVal InputText As String) As String
        ' Any runtime error, such as CDbl on a non-numeric code, ends in "Fehler".
        On Error GoTo Err_

        ' Matches a prefix (two or three capitals, capitals plus a digit, or two or three digits),
        ' then 6–8 digits, a slash and exactly six digits, e.g. "AB1234567/123456".
        Dim myMatches As MatchCollection = Regex.Matches(InputText, "(([A-Z]{2,3}|[A-Z]{2}|[A-Z]{2,3}\d|\d{2,3})(\d{6,8})\/(\d{6}))")
        Dim TextToUpdatePrice As String = Nothing
        Dim strMatchedSoFar As String = ""

        TextToUpdatePrice = InputText
        GetPriceConditions = ""

        If myMatches.Count > 0 Then
            ' Only the last match in the text is kept.
            For Each m As Object In myMatches
                strMatchedSoFar = m.ToString()
            Next

            ' Takes the six characters after the first slash: for "AB1234567/123456", InStr gives
            ' 10, so Mid starts at 11 and returns "123456".
            strMatchedSoFar = Mid(strMatchedSoFar, 1 + InStr(1, strMatchedSoFar, "/", vbTextCompare), 6)
        Else
            strMatchedSoFar = ""
        End If


        ' Or does not short-circuit, so an empty code still reaches CDbl, raises an error and
        ' returns "Fehler" through Err_; an all-zero code such as "000000" also returns "Fehler".
        If strMatchedSoFar = "" Or strMatchedSoFar = Nothing Or CDbl(strMatchedSoFar) = 0 Then
            Return "Fehler"
        Else
            Return strMatchedSoFar
        End If
Ende_:
        Exit Function

Err_:
        GetPriceConditions = "Fehler"
        Resume Ende_
    End Function

    ''' <summary>
    ''' Older way to get the code: it needs both keywords of the order pair or of the offer pair in
    ''' the text, cuts the text from the second keyword up to "(" followed by the last
    ''' RegExt_Betreff match, removes the keyword, spaces, dots and colons, and takes the six
    ''' characters after the first slash.
    ''' </summary>
    Private Function GetPriceConditionsALT(ByVal InputText As String) As String
        On Error GoTo Err_

        Dim myMatches As MatchCollection = Regex.Matches(InputText, RegExt_Betreff)
        Dim TextToUpdatePrice As String = Nothing
        Dim Position1 As Long = 0
        Dim Position2 As Long = 0
        Dim strPreise As String = ""

        TextToUpdatePrice = InputText
        GetPriceConditionsALT = ""

        ' When both keyword pairs are present, the offer block below runs last and its result
        ' replaces this one.
        If TextToUpdatePrice.Contains(KeyWord1_Auftrag) And TextToUpdatePrice.Contains(KeyWord2_Auftrag) Then
            For Each m As Object In myMatches
                GetPriceConditionsALT = m.ToString()
            Next
            ' Mid gets the length Position2 − Position1; with Position1 = 10 and Position2 = 40 it
            ' takes 30 characters from position 10. If "(" plus the match comes before the
            ' keyword, the length is negative, Mid raises an error and the result is "Fehler".
            Position2 = InStr(InputText, "(" & GetPriceConditionsALT, vbTextCompare)
            Position1 = InStr(InputText, KeyWord2_Auftrag, vbTextCompare)

            strPreise = Replace(Replace(Replace(Replace(Mid(InputText, Position1, Position2 - Position1), KeyWord2_Auftrag, "", Compare:=vbTextCompare), " ", "", Compare:=vbTextCompare), ".", "", Compare:=vbTextCompare), ":", "", Compare:=vbTextCompare)
        End If

        If TextToUpdatePrice.Contains(KeyWord1_Angebot) And TextToUpdatePrice.Contains(KeyWord2_Angebot) Then
            For Each m As Object In myMatches
                GetPriceConditionsALT = m.ToString()
            Next
            Position2 = InStr(InputText, "(" & GetPriceConditionsALT, vbTextCompare)
            Position1 = InStr(InputText, KeyWord2_Angebot, vbTextCompare)

            strPreise = Replace(Replace(Replace(Replace(Mid(InputText, Position1, Position2 - Position1), KeyWord2_Angebot, "", Compare:=vbTextCompare), " ", "", Compare:=vbTextCompare), ".", "", Compare:=vbTextCompare), ":", "", Compare:=vbTextCompare)
        End If

        ' With no slash, InStr returns 0, so the position becomes 1 and the first six characters
        ' are taken.
        Dim intPosition As Long = InStr(strPreise, "/", vbTextCompare) + 1
        Dim strMatchedSoFar As String

        strMatchedSoFar = Mid(strPreise, intPosition, 6)

        ' If neither keyword pair was found, strPreise is empty, CDbl raises an error and the
        ' result is "Fehler".
        If strMatchedSoFar = "" Or strMatchedSoFar = Nothing Or CDbl(strMatchedSoFar) = 0 Then
            Return "Fehler"
        Else
            Return strMatchedSoFar
        End If

Ende_:
        Exit Function

Err_:
        GetPriceConditionsALT = "Fehler"
        Resume Ende_
    End Function

    ''' <summary>
    ''' Returns True when a warning is needed: the input is "Fehler" (a message box is shown as
    ''' well) or the discounts in the code, compounded, exceed MaxRabatt; otherwise it returns
    ''' False.
    ''' </summary>
    Private Function ConditionsWarning(ByVal InputConditions) As Boolean
        On Error GoTo Err_
        If InputConditions = "Fehler" Then
            ConditionsWarning = True
            MsgBox("Es konnten keine Konditionen gelesen werden.", vbExclamation, "2Print - Fehler")
            Exit Function
        End If

        Dim MaxCalcRabatt As Double = MaxRabatt

        ' Characters 1–2 are a percent, characters 3–4 are halved, character 5 is a percent and
        ' character 6 is ignored. The halved value is rounded to an Integer by banker's rounding,
        ' so "15" gives 8 and "13" gives 6.
        Dim Rabatt1 As Integer = Mid(InputConditions, 1, 2)
        Dim Rabatt2 As Integer = Mid(InputConditions, 3, 2) / 2
        Dim Rabatt3 As Integer = Mid(InputConditions, 5, 1)

        Dim RVK1 As Double = 1
        Dim RVK2 As Double = 1
        Dim RVK3 As Double = 1

        ' The discounts compound rather than add: for "204050", Rabatt1 = 20, Rabatt2 = 40 / 2 =
        ' 20 and Rabatt3 = 5, so 0.8 × 0.8 × 0.95 = 0.608 and the total is 39.2 %, which warns
        ' whenever MaxRabatt is below 39.2.
        If Rabatt2 > 0 Then RVK1 = 1 - (Rabatt2 / 100)
        If Rabatt1 > 0 Then RVK2 = 1 - (Rabatt1 / 100)
        If Rabatt3 > 0 Then RVK3 = 1 - (Rabatt3 / 100)

        If (100 - (100 * RVK1 * RVK2 * RVK3)) > MaxCalcRabatt Then Return True

        Return False

Ende_:
        Exit Function

Err_:
        ConditionsWarning = True
        MsgBox(Err.Description & "; " & Err.Number)
        Resume Ende_
    End Function

    ''' <summary>
    ''' Sets every product flag, OneApp and GAddDoc1–4 to False and returns True; it must run before
    ''' a new set is read, because the read and merge methods only ever set flags to True.
    ''' </summary>
    Public Function RestoreProducts() As Boolean
        On Error GoTo Err_

        RestoreProducts = False

        VET = False
        BET = False
        MET = False
        NEVOS = False
        VITAS = False
        Opal = False
        Opal_Alu = False
        Topas_Serie = False
        Safir_Serie = False
        SafirBlue = False
        Diamant_Titan = False
        Platin_Serie = False
        Platin_Blue = False
        Rubin = False
        One = False
        OneApp = False

        GAddDoc1 = False
        GAddDoc2 = False
        GAddDoc3 = False
        GAddDoc4 = False

        Return True
Ende_:
        Exit Function

Err_:
        RestoreProducts = False
        MsgBox(Err.Description & "; " & Err.Number)
        Resume Ende_
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles Button2.Click
        ' GetObject attaches to a running Word instance and raises an error if none is running.
        Dim MyWApplication As Microsoft.Office.Interop.Word.Application = GetObject(Class:="Word.Application")
        Dim Content As String = ""


        ' Selecting from 0 to the character count reads the whole active document's text as one
        ' string.
        MyWApplication.Selection.Start = 0
        MyWApplication.Selection.End = MyWApplication.ActiveDocument.Characters.Count
        Content = MyWApplication.Selection.Text.ToString

        ' Collapses the selection to the start of the document, which moves the user's cursor
        ' there.
        MyWApplication.Selection.Start = 0
        MyWApplication.Selection.End = 0

        ' Passes the full document text to GetSalesMan and reads the "VerkauferName" entry of its
        ' result.
        Dim Berater As String = GetSalesMan(Content)("VerkauferName")

        MsgBox(Berater)
        ' Shows a second message only when the name begins with a tab character.
        If Mid(Berater, 1, 1) = vbTab Then
            MsgBox("jep")
        End If
        MyWApplication = Nothing
    End Sub

End Class
