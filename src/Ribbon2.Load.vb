' Runs when the ribbon loads and decides which buttons stay usable, and whether to load stored
' settings or write a full default set first. It checks the host product version, then compares
' the stored install version with the running assembly version. On first run or upgrade it writes
' the defaults, creates working folders, shows the options dialog and stops. Otherwise it loads
' the stored settings, turns Google buttons off unless a login and client secret file are present,
' and asks for confirmation when running elevated. Any exception ends in the options dialog. Every
' persisted value goes through GetSetting/SaveSetting under the "2Print" application name.
Imports System.Net.Mail
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports MSWord = Microsoft.Office.Interop.Word
Imports System.IO
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Google.Apis.Auth.OAuth2
Imports Google.Apis.Calendar.v3
Imports Google.Apis.Calendar.v3.Data
Imports Google.Apis.Services
Imports Google.Apis.Gmail.v1
Imports Google.Apis.Gmail.v1.Data
Imports Google.Apis.Tasks.v1
Imports Google.Apis.Tasks.v1.Data
Imports Newtonsoft.Json
Imports Google.Apis.Util.Store
Imports Google.Apis.Drive.v3
Imports iTextSharp
Imports Google.Apis.Sheets.v4
Imports Google.Apis.Sheets.v4.Data

Partial Public Class Ribbon2
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Early Exit Sub calls leave the remaining checks undone, so the order of the blocks sets
    ''' which buttons are changed. ErrReason is only ever increased here (by 2 for the product
    ''' check, by 1 for the elevation check), so several reasons can add up in one load.
    ''' </summary>
    Private Sub Ribbon2_Load(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs) Handles MyBase.Load
        ' Created before the Try so that both the first-run path and the Catch handler can show
        ' the same options form.
        Dim frm_Optionen As New Optionen
        Try
            ' Used only for the version 12 check below, which looks for the PDF export library
            ' under the shared common program files folder.
            Dim CommonProgramFilesPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)
            ' The major version opens the reported version text, so "14." or "12." is looked for at
            ' its start only. Version 14 needs nothing extra and falls through.
            If System.Windows.Forms.Application.ProductVersion.StartsWith("14.") Then
            ElseIf System.Windows.Forms.Application.ProductVersion.StartsWith("12.") Then
                ' Without the export library, both PDF buttons are disabled and the method returns
                ' before any settings are loaded or written, so the install and Google checks
                ' never run in this case.
                If File.Exists(CommonProgramFilesPath + "\Microsoft Shared\Office12\EXP_PDF.DLL") = False Then
                    DeaktInfo.Visible = True
                    PDF.Enabled = False
                    PDFMail.Enabled = False
                    ErrReason += 2
                    Exit Sub
                End If
            Else
                ' Any other major version shows the info label and counts the reason, but both PDF
                ' buttons are set enabled, and loading continues.
                DeaktInfo.Visible = True
                PDF.Enabled = True
                PDFMail.Enabled = True
                ErrReason += 2
            End If
            If (GetSetting("2Print", "Install", "Install") = "OK") And (My.Application.Info.Version <= New Version(GetSetting("2Print", "Install", "Version", "0.0"))) Then
                ' Normal path: the install marker is set and the running version is not newer than
                ' the stored one.
                LoadUserSettings()
            Else
                ' First run or newer version: every key below is overwritten, so values the user
                ' changed earlier are replaced by these defaults.
                SaveSetting("2Print", "PDF", "AdditionalDocument", "")
                SaveSetting("2Print", "Install", "Install", "OK")
                SaveSetting("2Print", "PDF", "DaysToRemind", "12")
                ' Numeric arguments are stored as their text form by SaveSetting, and read back as
                ' strings by GetSetting.
                SaveSetting("2Print", "PDF", "OutlookTask", 0)
                ' Storing the running version makes the next load take the LoadUserSettings path
                ' until the assembly version rises again.
                SaveSetting("2Print", "Install", "Version", My.Application.Info.Version.ToString)
                ' Read back below as the elevation marker: "0" means the user has not yet
                ' confirmed running elevated; the check later stores "-1" once they do.
                SaveSetting("2Print", "PDF", "AdminUsers", 0)
                SaveSetting("2Print", "PDF", "activ", 1)
                SaveSetting("2Print", "PDF", "PDFview", 1)
                SaveSetting("2Print", "PDF", "Angebot_HTML_body", "")
                SaveSetting("2Print", "PDF", "Auftrag_HTML_body", "")
                SaveSetting("2Print", "User", "UserKalkulant", 0)
                SaveSetting("2Print", "PDF", "MaxRabatt", 45)
                ' A comma-separated list in a single value, so any code that reads it has to split
                ' on commas.
                SaveSetting("2Print", "PDF", "IgnoreMailadresseStr", "cd@lorvitia.at,gp@lorvitia.at,mp@lorvitia.at,ip@lorvitia.at,pl@lorvitia.at,hp@lorvitia.at,hk@lorvitia.at,mw@lorvitia.at,gt@lorvitia.at,ks@lorvitia.at,km@lorvitia.at")
                SaveSetting("2Print", "PDF", "IgnoreMailAddressDomain", "@domainname.com")
                SaveSetting("2Print", "PDF", "UseGoogleCalendarInsteadofGoogleTasks", "0")
                SaveSetting("2Print", "PDF", "Placeholder_VerkauferMail", "XXXEMAILXXX")
                SaveSetting("2Print", "PDF", "Placeholder_VerkauferName", "XXXNAMEXXX")
                SaveSetting("2Print", "PDF", "Placeholder_VerkauferHandy", "XXXPHONEXXX")
                SaveSetting("2Print", "PDF", "Placeholder_GoogleDriveLink", "XXXLINKXXX")
                ' The patterns are stored as settings rather than compiled in, so they can be
                ' changed without rebuilding. Backslashes are literal because VB strings have no
                ' escape sequences.
                SaveSetting("2Print", "PDF", "RegExt_EMail", "\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*")
                SaveSetting("2Print", "PDF", "RegExt_Betreff", "(Projekt ([A-Z]{2,3}|[A-Z]{2,3}\d)-\d{1,4}\/Upd\d{3})")
                ' Matches day.month.year text for years 1900–2099, with 29.02 accepted only for
                ' leap years. The dots are unescaped, so any character is accepted as a separator.
                SaveSetting("2Print", "PDF", "RegExt_DocDate", "(((((0[1-9])|(1\d)|(2[0-8])).((0[1-9])|(1[0-2])))|((31.((0[13578])|(1[02])))|((29|30).((0[1,3-9])|(1[0-2]))))).((20[0-9][0-9])|(19[0-9][0-9])))|((29.02.(19|20)(([02468][048])|([13579][26]))))$")
                SaveSetting("2Print", "PDF", "KeyWord1_Auftrag", "Direktauftrag")
                SaveSetting("2Print", "PDF", "KeyWord2_Auftrag", "Auftrags-Nr")
                SaveSetting("2Print", "PDF", "KeyWord1_Angebot", "Wir danken für Ihr Interesse und bieten Ihnen gerne an")
                SaveSetting("2Print", "PDF", "KeyWord2_Angebot", "Angebot-Nr")
                ' Two length values stored as numbers next to the keyword pairs above.
                SaveSetting("2Print", "PDF", "LenghWordSelection1", 5000)
                SaveSetting("2Print", "PDF", "LenghWordSelection2", 31000)
                SaveSetting("2Print", "PDF", "GoogleDriveSharedFolderID", "")
                SaveSetting("2Print", "PDF", "RegexTeil2Adresse1", "^[A-Z]{1,2}-\d{4,5}\s.+$")
                SaveSetting("2Print", "PDF", "RegexTeil2Adresse2", "^\d{4,5}\s.+$")
                ' Start and end markers come in pairs and are HTML comment fragments. The end
                ' marker closes the open comment and adds a complete end comment.
                SaveSetting("2Print", "PDF", "HTML_Abschnitt_GoogleDrive_START", "<!--ABSCHNITT_GOOGLEDRIVE")
                SaveSetting("2Print", "PDF", "HTML_Abschnitt_GoogleDrive_ENDE", "--><!--ABSCHNITT_GOOGLEDRIVE_ENDE-->")
                SaveSetting("2Print", "PDF", "HTML_Abschnitt_Kalkulant_START", "<!--ABSCHNITT_KALKULANT")
                SaveSetting("2Print", "PDF", "HTML_Abschnitt_Kalkulant_ENDE", "--><!--ABSCHNITT_KALKULANT_ENDE-->")
                ' The Google login state starts logged off, so the Google button check below turns
                ' those buttons off until a login is stored.
                SaveSetting("2Print", "GoogleAuth", "User", "")
                SaveSetting("2Print", "GoogleAuth", "UserEmail", "")
                SaveSetting("2Print", "GoogleAuth", "UserPicturePathUrl", "")
                SaveSetting("2Print", "GoogleAuth", "UserLoggedIn", "false")
                SaveSetting("2Print", "GoogleAuth", "UserLoggedOff", "true")
                SaveSetting("2Print", "User", "Username", "Vorname Nachname")
                SaveSetting("2Print", "User", "Festnetztelefon", "+43 (0) 1234 / 56789 11")
                SaveSetting("2Print", "User", "Mobiltelefon", "+43 (0) 1234 / 56789 111")
                SaveSetting("2Print", "User", "EMailAdresse", "email@domain.com")
                ' Each product key maps to a Drive file identifier. The matching
                ' "<key>_SearchString1..4" entries further down hold the texts that belong to that
                ' product.
                SaveSetting("2Print", "DALVAVAN_Produkte", "VET", "YOUR_DRIVE_FILE_ID_VET")
                SaveSetting("2Print", "DALVAVAN_Produkte", "BET", "YOUR_DRIVE_FILE_ID_BET")
                SaveSetting("2Print", "DALVAVAN_Produkte", "MET", "YOUR_DRIVE_FILE_ID_MET")
                SaveSetting("2Print", "DALVAVAN_Produkte", "NEVOS", "YOUR_DRIVE_FILE_ID_NEVOS")
                SaveSetting("2Print", "DALVAVAN_Produkte", "VITAS", "YOUR_DRIVE_FILE_ID_VITAS")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Opal", "YOUR_DRIVE_FILE_ID_OPAL")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu", "YOUR_DRIVE_FILE_ID_OPAL_ALU")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie", "YOUR_DRIVE_FILE_ID_TOPAS_SERIE")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie", "YOUR_DRIVE_FILE_ID_SAFIR_SERIE")
                SaveSetting("2Print", "DALVAVAN_Produkte", "SafirBlue", "YOUR_DRIVE_FILE_ID_SAFIRBLUE")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan", "YOUR_DRIVE_FILE_ID_DIAMANT_TITAN")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie", "YOUR_DRIVE_FILE_ID_PLATIN_SERIE")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue", "YOUR_DRIVE_FILE_ID_PLATIN_BLUE")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Rubin", "YOUR_DRIVE_FILE_ID_RUBIN")
                SaveSetting("2Print", "DALVAVAN_Produkte", "One", "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                SaveSetting("2Print", "DALVAVAN_Produkte", "One_App", "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                ' Every product gets exactly four search strings. Where fewer distinct texts
                ' exist, the same text is repeated to fill all four slots.
                SaveSetting("2Print", "DALVAVAN_Produkte", "VET_SearchString1", "Zarge System VET")
                SaveSetting("2Print", "DALVAVAN_Produkte", "VET_SearchString2", "Zarge System VET")
                SaveSetting("2Print", "DALVAVAN_Produkte", "VET_SearchString3", "Zarge System VET")
                SaveSetting("2Print", "DALVAVAN_Produkte", "VET_SearchString4", "Zarge System VET")
                SaveSetting("2Print", "DALVAVAN_Produkte", "BET_SearchString1", "Zarge System BET")
                SaveSetting("2Print", "DALVAVAN_Produkte", "BET_SearchString2", "Zarge System BET")
                SaveSetting("2Print", "DALVAVAN_Produkte", "BET_SearchString3", "Zarge System BET")
                SaveSetting("2Print", "DALVAVAN_Produkte", "BET_SearchString4", "Zarge System BET")
                SaveSetting("2Print", "DALVAVAN_Produkte", "MET_SearchString1", "Zarge System MET")
                SaveSetting("2Print", "DALVAVAN_Produkte", "MET_SearchString2", "Zarge System MET")
                SaveSetting("2Print", "DALVAVAN_Produkte", "MET_SearchString3", "Zarge System MET")
                SaveSetting("2Print", "DALVAVAN_Produkte", "MET_SearchString4", "Zarge System MET")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Vitas_SearchString1", "Serie Vitas")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Vitas_SearchString2", "Serie Vitas")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Vitas_SearchString3", "Serie Vitas")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Vitas_SearchString4", "Serie Vitas")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Nevos_SearchString1", "Serie Nevos")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Nevos_SearchString2", "Serie Nevos")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Nevos_SearchString3", "Serie Nevos")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Nevos_SearchString4", "Serie Nevos")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Opal_SearchString1", "Opal - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Opal_SearchString2", "Opal Plus - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Opal_SearchString3", "Opal - Türen")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Opal_SearchString4", "Opal Plus - Türen")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu_SearchString1", "Opal ALU - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu_SearchString2", "Opal ALU - Türen")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu_SearchString3", "Opal Plus ALU - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu_SearchString4", "Opal Plus ALU - Türen")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie_SearchString1", "Topas - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie_SearchString2", "Topas - Türen")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie_SearchString3", "Topas Plus - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie_SearchString4", "Topas Plus - Türen")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie_SearchString1", "Safir Plus - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie_SearchString2", "Safir Plus - Türen")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie_SearchString3", "Safir Pure - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie_SearchString4", "Safir Pure - Türen")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Safir_Blue_SearchString1", "Safir Pure - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Safir_Blue_SearchString2", "Safir Pure - Türen")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Safir_Blue_SearchString3", "F001 Fixfenster BLUE")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Safir_Blue_SearchString4", "T01H HS-Tür BLUE")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Rubin_SearchString1", "Rubin 78 - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Rubin_SearchString2", "Rubin 78 - Türen")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Rubin_SearchString3", "Rubin 90 - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Rubin_SearchString4", "Rubin 90 - Türen")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan_SearchString1", "Diamant 89 S - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan_SearchString2", "Diamant 89 S - Türen")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan_SearchString3", "Titan 101 - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan_SearchString4", "Titan 101 - Türen")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie_SearchString1", "Platin - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie_SearchString2", "Platin - Türen")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie_SearchString3", "Platin Plus - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie_SearchString4", "Platin Plus - Türen")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue_SearchString1", "Platin - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue_SearchString2", "Platin - Türen")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue_SearchString3", "F001 Fixfenster BLUE")
                SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue_SearchString4", "T01H HS-Tür BLUE")
                SaveSetting("2Print", "DALVAVAN_Produkte", "One_SearchString1", "One - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "One_SearchString2", "One - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "One_SearchString3", "One - Türen")
                SaveSetting("2Print", "DALVAVAN_Produkte", "One_SearchString4", "One - Türen")
                SaveSetting("2Print", "DALVAVAN_Produkte", "One_App_SearchString1", "OneApp - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "One_App_SearchString2", "OneApp - Fenster")
                SaveSetting("2Print", "DALVAVAN_Produkte", "One_App_SearchString3", "OneApp - Türen")
                SaveSetting("2Print", "DALVAVAN_Produkte", "One_App_SearchString4", "OneApp - Türen")
                ' Date values go through SaveSetting as text in the current culture's date format.
                ' The end date is seven days after today.
                SaveSetting("2Print", "PDF", "AdditionalDocument_StartDate", Date.Today())
                SaveSetting("2Print", "PDF", "AdditionalDocument_EndDate", DateAdd(DateInterval.Day, 7, Date.Today()))
                SaveSetting("2Print", "PDF", "AdditionalDocument", "")
                SaveSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc_SearchStr1", "")
                SaveSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc_SearchStr2", "")
                SaveSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc_SearchStr3", "")
                SaveSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc_SearchStr4", "")
                SaveSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc1", "")
                SaveSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc2", "")
                SaveSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc3", "")
                SaveSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc4", "")
                ' These two keys are stored as fixed dd.mm.yyyy texts, not computed from today.
                SaveSetting("2Print", "PDF", "AdditionalDocument_GoogleDriveAddAdditionalDoc4_StartDate", "01.01.2019")
                SaveSetting("2Print", "PDF", "AdditionalDocument_GoogleDriveAddAdditionalDoc4_EndDate", "01.01.2020")
                ' Either branch ends with the token folder present. Directory.CreateDirectory also
                ' creates missing parent folders and does nothing if the folder already exists.
                If Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) + "\AppData\Local\BribeZa\2Print\") Then
                    Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) + "\AppData\Local\BribeZa\2Print\token\")
                Else
                    Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) + "\AppData\Local\BribeZa\")
                    Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) + "\AppData\Local\BribeZa\2Print\")
                    Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) + "\AppData\Local\BribeZa\2Print\token\")
                End If
                ' Both branches make the same call, so the PDF_Ausgabe folder under the system
                ' drive's 2Print folder exists afterwards in every case.
                If Directory.Exists(Environment.GetEnvironmentVariable("SYSTEMDRIVE") + "\2Print\") Then
                    Directory.CreateDirectory(Environment.GetEnvironmentVariable("SYSTEMDRIVE") + "\2Print\" + "PDF_Ausgabe\")
                Else
                    Directory.CreateDirectory(Environment.GetEnvironmentVariable("SYSTEMDRIVE") + "\2Print\" + "PDF_Ausgabe\")
                End If
                ' The background file setting is written only when the image is already on disk.
                ' Otherwise the key keeps whatever value it had before.
                If File.Exists(Environment.GetEnvironmentVariable("SYSTEMDRIVE") + "\2Print\DALVAVANBriefkopfNEU.jpg") Then
                    SaveSetting("2Print", "PDF", "BackgroundFile", Environment.GetEnvironmentVariable("SYSTEMDRIVE") + "\2Print\DALVAVANBriefkopfNEU.jpg")
                End If
                ' The folder was just created above, so this normally stores the output path
                ' unless creation failed without throwing.
                If Directory.Exists(Environment.GetEnvironmentVariable("SYSTEMDRIVE") + "\2Print\PDF_Ausgabe") Then
                    SaveSetting("2Print", "PDF", "OutputPath", Environment.GetEnvironmentVariable("SYSTEMDRIVE") + "\2Print\PDF_Ausgabe")
                End If
                ' ServiceNotification lets the message appear even when no desktop owner window is
                ' available to the add-in.
                MessageBox.Show("Willkommen bei 2Print++" + vbNewLine + "Aktivieren Sie im folgenden Fenster die Funktionen die Sie nutzen wollen und ergänzen Sie bitte ALLE Einstellungen.", "Infos", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                ' ShowDialog blocks until the user closes the options form, so the settings reload
                ' below sees whatever they saved there.
                frm_Optionen.ShowDialog()
                frm_Optionen.Activate()
                frm_Optionen.Dispose()
                ' Reads the settings back after the user has edited them in the dialog.
                LoadUserSettings()
                ' Opens the address in the default browser through the shell.
                System.Diagnostics.Process.Start("http://www.calnemex.co.at/php/2print.php")
                ' On first run the Google and elevation checks are skipped. They happen on the
                ' next load, when the version comparison takes the LoadUserSettings path.
                Exit Sub
            End If
            ' All four conditions must hold: logged-in flag "true" in any letter case, a non-empty
            ' e-mail and user name, and the client secret file in the local app data folder. The
            ' Then branch is empty, so only failure changes anything.
            If (GetSetting("2Print", "GoogleAuth", "UserLoggedIn", "").ToLower = "true") And (GetSetting("2Print", "GoogleAuth", "UserEmail", "") <> "") And (GetSetting("2Print", "GoogleAuth", "User", "") <> "") And File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) + "\AppData\Local\BribeZa\2Print\client_secret_YOUR_CLIENT_ID.apps.googleusercontent.com.json") Then
            Else
                ' These two buttons are turned off when any of the Google conditions fails.
                ' Nothing in this method turns them back on.
                AngebviaGoogleDrive.Enabled = False
                Button3.Enabled = False
            End If
            If IsAdmin() Then
                ' The stored text is converted to a number for the comparison. "0" from first run
                ' matches, "-1" does not. A missing key yields an empty string, whose conversion
                ' throws and goes to the Catch.
                If GetSetting("2Print", "PDF", "AdminUsers", "") = 0 Then
                    ' DefaultDesktopOnly shows the question on the default desktop. Answering No
                    ' disables PDF output for this load only; the question comes up again next
                    ' time because nothing is saved.
                    If MessageBox.Show("Microsoft Office Word bzw. die Instanz die Microsoft Office Word startet, wird mit Administratorrechten ausgeführt, dies kann in einer Domänenumgebung dazu führen dass Netzwerkpfade nicht mehr erreichbar sind. Möchten Sie trotzdem fortfahren?", "2Print", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False) = Windows.Forms.DialogResult.No Then
                        DeaktInfo.Visible = True
                        PDF.Enabled = False
                        PDFMail.Enabled = False
                        Label1.Visible = True
                        ErrReason += 1
                        Exit Sub
                    Else
                        ' Saving "-1" means later loads skip the question and take the Else branch
                        ' below.
                        SaveSetting("2Print", "PDF", "AdminUsers", "-1")
                        Label1.Visible = True
                    End If
                Else
                    ' Already confirmed: the labels are shown and the reason is counted, but the
                    ' PDF buttons stay as they were.
                    Label1.Visible = True
                    DeaktInfo.Visible = True
                    ErrReason += 1
                End If
            End If

        Catch ex As Exception
            ' Any exception raised above ends here, from a version text or setting conversion to a
            ' folder or file call. The options form is shown, but LoadUserSettings is not called
            ' again in this path.
            MessageBox.Show("Ergänzen Sie bitte alle Optionen", "Infos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            frm_Optionen.ShowDialog()
            frm_Optionen.Dispose()
        End Try
    End Sub


End Class
