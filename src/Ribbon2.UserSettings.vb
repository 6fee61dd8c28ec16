' Reads the add-in's stored configuration from the per-user Visual Basic settings store into
' members of Ribbon2 declared elsewhere in the partial class. Every value is read with GetSetting
' under the application name "2Print", from the sections "User", "PDF" and "DALVAVAN_Produkte".
' Many text settings fall back to built-in defaults when the stored value is empty: marker tokens,
' match-all patterns, keywords, sample contact data and HTML section markers. The Boolean result
' tells the caller whether every read ran to the end or whether an error stopped the load partway.
Imports System

Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.xml
Imports System.Web

Partial Public Class Ribbon2

    ''' <summary>
    ''' Returns True only when every assignment below has run; otherwise it shows the error text in
    ''' a message box and returns False.
    ''' </summary>
    Public Function LoadUserSettings() As Boolean
        ' Any error raised by a read or an assignment below jumps to ErrHandler. Settings assigned before
        ' the failing line keep their new values, and the later ones keep whatever they held
        ' before.
        On Error GoTo ErrHandler
        ' Starting at False means any exit other than the final Return reports failure.
        LoadUserSettings = False
        ' GetSetting without a default argument returns an empty string for a missing key, so the
        ' lines that test for "" are the ones that apply fallbacks.
        UserKalkulant = GetSetting("2Print", "User", "UserKalkulant")
        Background = GetSetting("2Print", "PDF", "BackgroundFile") : If Background = "" Then Background = ""
        Outputpath = GetSetting("2Print", "PDF", "OutputPath") : If Outputpath = "" Then Outputpath = ""
        ' No fallback is applied here, so a missing key passes an empty string to the field. If
        ' that field's type cannot take an empty string, the error path runs and the settings
        ' after this line are not read.
        DaysToRemind = GetSetting("2Print", "PDF", "DaysToRemind")
        OutlookTaskRemind = GetSetting("2Print", "PDF", "OutlookTask")
        PDFActive = GetSetting("2Print", "PDF", "activ")
        ' Unset marker tokens become fixed uppercase strings.
        VerkauferMail_Placeholder = GetSetting("2Print", "PDF", "Placeholder_VerkauferMail") : If VerkauferMail_Placeholder = "" Then VerkauferMail_Placeholder = "XXXVERKMAILXXX"
        VerkauferName_Placeholder = GetSetting("2Print", "PDF", "Placeholder_VerkauferName") : If VerkauferName_Placeholder = "" Then VerkauferName_Placeholder = "XXXNAMEXXX"
        VerkauferHandy_Placeholder = GetSetting("2Print", "PDF", "Placeholder_VerkauferHandy") : If VerkauferHandy_Placeholder = "" Then VerkauferHandy_Placeholder = "XXXHANDYXXX"
        ' An empty pattern becomes ".*", which matches any text, including an empty one, so an
        ' unset pattern never rules anything out.
        RegExt_EMail = GetSetting("2Print", "PDF", "RegExt_EMail") : If RegExt_EMail = "" Then RegExt_EMail = ".*"
        RegExt_Betreff = GetSetting("2Print", "PDF", "RegExt_Betreff") : If RegExt_Betreff = "" Then RegExt_Betreff = ".*"
        RegExt_DocDate = GetSetting("2Print", "PDF", "RegExt_DocDate") : If RegExt_DocDate = "" Then RegExt_DocDate = ".*"
        ' Each keyword has its own default, so one of the four can be overridden without touching
        ' the others.
        KeyWord1_Auftrag = GetSetting("2Print", "PDF", "KeyWord1_Auftrag") : If KeyWord1_Auftrag = "" Then KeyWord1_Auftrag = "Auftrag"
        KeyWord2_Auftrag = GetSetting("2Print", "PDF", "KeyWord2_Auftrag") : If KeyWord2_Auftrag = "" Then KeyWord2_Auftrag = "Bestätigung"
        KeyWord1_Angebot = GetSetting("2Print", "PDF", "KeyWord1_Angebot") : If KeyWord1_Angebot = "" Then KeyWord1_Angebot = "Anfrage"
        KeyWord2_Angebot = GetSetting("2Print", "PDF", "KeyWord2_Angebot") : If KeyWord2_Angebot = "" Then KeyWord2_Angebot = "Angebot"
        LenghWordSelection1 = GetSetting("2Print", "PDF", "LenghWordSelection1")
        LenghWordSelection2 = GetSetting("2Print", "PDF", "LenghWordSelection2")
        PathVorlage = GetSetting("2Print", "PDF", "Angebot_HTML_body") : If PathVorlage = "" Then PathVorlage = ""
        PathVorlageAuftrag = GetSetting("2Print", "PDF", "Auftrag_HTML_body") : If PathVorlageAuftrag = "" Then PathVorlageAuftrag = ""
        Dim IgnoreMailadresse As String = GetSetting("2Print", "PDF", "IgnoreMailadresseStr")
        IgnoreMailadresses = Split(IgnoreMailadresse, ",", -1, CompareMethod.Text)
        UseGoogleCalendarInsteadofGoogleTasks = GetSetting("2Print", "PDF", "UseGoogleCalendarInsteadofGoogleTasks")
        MaxRabatt = GetSetting("2Print", "PDF", "MaxRabatt")
        AdditionalDoc = GetSetting("2Print", "PDF", "AdditionalDocument")
        ' Unlike most reads here, these two pass a default to GetSetting. When unset, the start
        ' becomes today and the end becomes today plus seven days, both converted to text with
        ' CStr in the current culture's date format.
        AdditionalDocument_StartDate = GetSetting("2Print", "PDF", "AdditionalDocument_StartDate", CStr(Today))
        AdditionalDocument_EndDate = GetSetting("2Print", "PDF", "AdditionalDocument_EndDate", CStr(DateAdd(DateInterval.Day, 7, Today)))
        GoogleDriveAddAdditionalDoc_SearchStr1 = GetSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc_SearchStr1")
        GoogleDriveAddAdditionalDoc_SearchStr2 = GetSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc_SearchStr2")
        GoogleDriveAddAdditionalDoc_SearchStr3 = GetSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc_SearchStr3")
        GoogleDriveAddAdditionalDoc_SearchStr4 = GetSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc_SearchStr4")
        GoogleDriveAddAdditionalDoc1 = GetSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc1")
        GoogleDriveAddAdditionalDoc2 = GetSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc2")
        GoogleDriveAddAdditionalDoc3 = GetSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc3")
        GoogleDriveAddAdditionalDoc4 = GetSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc4")
        ' Product file IDs come from their own section, and each stays empty when it is not
        ' configured.
        VET_GoogleFileIDstr = GetSetting("2Print", "DALVAVAN_Produkte", "VET") : If VET_GoogleFileIDstr = "" Then VET_GoogleFileIDstr = ""
        BET_GoogleFileIDstr = GetSetting("2Print", "DALVAVAN_Produkte", "BET") : If BET_GoogleFileIDstr = "" Then BET_GoogleFileIDstr = ""
        MET_GoogleFileIDstr = GetSetting("2Print", "DALVAVAN_Produkte", "MET") : If MET_GoogleFileIDstr = "" Then MET_GoogleFileIDstr = ""
        NEVOS_GoogleFileIDstr = GetSetting("2Print", "DALVAVAN_Produkte", "NEVOS") : If NEVOS_GoogleFileIDstr = "" Then NEVOS_GoogleFileIDstr = ""
        VITAS_GoogleFileIDstr = GetSetting("2Print", "DALVAVAN_Produkte", "VITAS") : If VITAS_GoogleFileIDstr = "" Then VITAS_GoogleFileIDstr = ""
        Opal_GoogleFileIDstr = GetSetting("2Print", "DALVAVAN_Produkte", "Opal") : If Opal_GoogleFileIDstr = "" Then Opal_GoogleFileIDstr = ""
        Opal_Alu_GoogleFileIDstr = GetSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu") : If Opal_Alu_GoogleFileIDstr = "" Then Opal_Alu_GoogleFileIDstr = ""
        Topas_Serie_GoogleFileIDstr = GetSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie") : If Topas_Serie_GoogleFileIDstr = "" Then Topas_Serie_GoogleFileIDstr = ""
        Safir_Serie_GoogleFileIDstr = GetSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie") : If Safir_Serie_GoogleFileIDstr = "" Then Safir_Serie_GoogleFileIDstr = ""
        SafirBlue_GoogleFileIDstr = GetSetting("2Print", "DALVAVAN_Produkte", "SafirBlue") : If SafirBlue_GoogleFileIDstr = "" Then SafirBlue_GoogleFileIDstr = ""
        Diamant_Titan_GoogleFileIDstr = GetSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan") : If Diamant_Titan_GoogleFileIDstr = "" Then Diamant_Titan_GoogleFileIDstr = ""
        Platin_Serie_GoogleFileIDstr = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie") : If Platin_Serie_GoogleFileIDstr = "" Then Platin_Serie_GoogleFileIDstr = ""
        Platin_Blue_GoogleFileIDstr = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue") : If Platin_Blue_GoogleFileIDstr = "" Then Platin_Blue_GoogleFileIDstr = ""
        Rubin_GoogleFileIDstr = GetSetting("2Print", "DALVAVAN_Produkte", "Rubin") : If Rubin_GoogleFileIDstr = "" Then Rubin_GoogleFileIDstr = ""
        One_GoogleFileIDstr = GetSetting("2Print", "DALVAVAN_Produkte", "One") : If One_GoogleFileIDstr = "" Then One_GoogleFileIDstr = ""
        ' Unset contact details fall back to sample values rather than staying empty.
        UserUsername = GetSetting("2Print", "User", "Username") : If UserUsername = "" Then UserUsername = "Vorname Nachname"
        UserFestnetztelefon = GetSetting("2Print", "User", "Festnetztelefon") : If UserFestnetztelefon = "" Then UserFestnetztelefon = "+43 (0) 1111 / 22222 11"
        UserMobiltelefon = GetSetting("2Print", "User", "Mobiltelefon") : If UserMobiltelefon = "" Then UserMobiltelefon = "+43 (0) 1111 / 22222 111"
        UserEMailAdresse = GetSetting("2Print", "User", "EMailAdresse") : If UserEMailAdresse = "" Then UserEMailAdresse = "email@domain.com"
        Placeholder_UserUsername = GetSetting("2Print", "PDF", "Placeholder_UserUsername") : If Placeholder_UserUsername = "" Then Placeholder_UserUsername = "XXXUSERNAMEXXX"
        Placeholder_UserFestnetztelefon = GetSetting("2Print", "PDF", "Placeholder_UserFestnetztelefon") : If Placeholder_UserFestnetztelefon = "" Then Placeholder_UserFestnetztelefon = "XXXFESTNETZTELEFONXXX"
        Placeholder_UserMobiltelefon = GetSetting("2Print", "PDF", "Placeholder_UserMobiltelefon") : If Placeholder_UserMobiltelefon = "" Then Placeholder_UserMobiltelefon = "XXXMOBILTELEFONXXX"
        ' This default is lowercase while the other marker defaults are uppercase.
        Placeholder_UserEMailAdresse = GetSetting("2Print", "PDF", "Placeholder_UserEMailAdresse") : If Placeholder_UserEMailAdresse = "" Then Placeholder_UserEMailAdresse = "xxxuseremailxxx"
        ' The default START text opens an HTML comment, and the default ENDE text begins with
        ' "-->" to close it. A template passage between the two markers therefore sits inside one
        ' HTML comment.
        HTML_Abschnitt_GoogleDrive_START = GetSetting("2Print", "PDF", "HTML_Abschnitt_GoogleDrive_START") : If HTML_Abschnitt_GoogleDrive_START = "" Then HTML_Abschnitt_GoogleDrive_START = "<!--ABSCHNITT_GOOGLEDRIVE"
        HTML_Abschnitt_GoogleDrive_ENDE = GetSetting("2Print", "PDF", "HTML_Abschnitt_GoogleDrive_ENDE") : If HTML_Abschnitt_GoogleDrive_ENDE = "" Then HTML_Abschnitt_GoogleDrive_ENDE = "--><!--ABSCHNITT_GOOGLEDRIVE_ENDE-->"
        HTML_Abschnitt_Kalkulant_START = GetSetting("2Print", "PDF", "HTML_Abschnitt_Kalkulant_START") : If HTML_Abschnitt_Kalkulant_START = "" Then HTML_Abschnitt_Kalkulant_START = "<!--ABSCHNITT_KALKULANT"
        HTML_Abschnitt_Kalkulant_ENDE = GetSetting("2Print", "PDF", "HTML_Abschnitt_Kalkulant_ENDE") : If HTML_Abschnitt_Kalkulant_ENDE = "" Then HTML_Abschnitt_Kalkulant_ENDE = "--><!--ABSCHNITT_KALKULANT_ENDE-->"

        ' This line is reached only when none of the reads above raised an error.
        Return True
' ExitHere is entered only through Resume from the handler, because the success path has already
' returned.
ExitHere:
        Exit Function
ErrHandler:
        ' Err.Description carries the message of whichever read or assignment failed. Settings
        ' assigned before that line keep their new values.
        LoadUserSettings = False : MsgBox(Err.Description)
        ' Resume clears the error state and leaves through ExitHere, so the function returns False
        ' instead of passing the error on to the caller.
        Resume ExitHere
    End Function
End Class
