' Stores the options dialog's values as per-user settings. Button1_Click first runs its checks,
' and each failing check shows a message and leaves the method before anything is written. It then
' writes every field with SaveSetting under the sections User, PDF, Temp and a product section,
' mostly as the controls' raw text. A discount check runs only after most values are stored, so
' failing it leaves a partial save with the dialog still open. Once all writes succeed it attaches
' to the running Word instance, closes the form, activates Word and only then sets the
' SettingsChanged key in the Temp section to 1, so code reading that key sees it only after a
' complete save.
Imports System.Net.Mail
Imports System.Data.SqlClient



Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Interop.Outlook


Imports Google.Apis.Auth.OAuth2
Imports Google.Apis.Drive.v3
Imports Google.Apis.Drive.v3.Data
Imports Google.Apis.Services
Imports Google.Apis.Util.Store

Partial Public Class Optionen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the OK button: validates the input, writes every option to the registry through
    ''' SaveSetting, closes the dialog, hands focus back to Word and finally sets the
    ''' SettingsChanged flag. Any runtime error jumps to ErrHandler, so settings written before the error
    ''' stay saved.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' On Error GoTo sends every later failure to ErrHandler instead of raising it to the
        ' caller, including a failed registry write, a failed number conversion and a failed Word
        ' lookup.
        On Error GoTo ErrHandler

        ' With the PDF option off the user must confirm. The No button is the default, so pressing
        ' Enter cancels the save. DefaultDesktopOnly shows the box on the active desktop.
        If CheckBox1.CheckState = CheckState.Unchecked Then
            If MessageBox.Show("Sie haben keine der beiden Funktionen aktiviert! Wenn keine der beiden Funktionen aktiviert ist kann 2Print++ nicht genutzt werden. Wollen Sie fortfahren?", "2Print++", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, MessageBoxOptions.DefaultDesktopOnly, False) = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        ' A search text needs a Google document ID, while an empty search text passes whatever the
        ' ID field holds. The same rule is checked for all four pairs, and the first failing pair
        ' stops the save before any value is written.
        If SearchStr1.Text <> "" And (SearchStr1GDocID.Text = "" Or SearchStr1GDocID.Text Is Nothing) Then
            MsgBox("Bitte geben Sie zum Suchtext auch die Google Document ID an.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        If SearchStr2.Text <> "" And (SearchStr2GDocID.Text = "" Or SearchStr2GDocID.Text Is Nothing) Then
            MsgBox("Bitte geben Sie zum Suchtext auch die Google Document ID an.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        If SearchStr3.Text <> "" And (SearchStr3GDocID.Text = "" Or SearchStr3GDocID.Text Is Nothing) Then
            MsgBox("Bitte geben Sie zum Suchtext auch die Google Document ID an.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        If SearchStr4.Text <> "" And (SearchStr4GDocID.Text = "" Or SearchStr4GDocID.Text Is Nothing) Then
            MsgBox("Bitte geben Sie zum Suchtext auch die Google Document ID an.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' DateDiff with DateInterval.Day counts whole days from the start picker to the end
        ' picker, so the end must lie at least one day after the start. A start and an end on the
        ' same day give 0 and are rejected, as is any end before the start.
        Dim diff = DateDiff(DateInterval.Day, GDoc4TimePickerVon.Value, GDoc4TimePickerBis.Value)
        If diff <= 0 Then

            MsgBox("Das End-Datum muss NACH dem Startdatum liegen!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' The same one-day minimum applies to the general additional-document period held by
        ' DateTimePicker1 and DateTimePicker2.
        Dim diff2 = DateDiff(DateInterval.Day, DateTimePicker1.Value, DateTimePicker2.Value)
        If diff2 <= 0 Then

            MsgBox("Das End-Datum muss NACH dem Startdatum liegen!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' A checked PDF option with a missing background file or output path is not treated as an
        ' error. The option is switched off and both paths are cleared, so the values stored below
        ' are an inactive option with empty paths.
        If CheckBox1.CheckState = CheckState.Checked And (TextBox1.Text = "" Or TextBox2.Text = "") Then
            CheckBox1.CheckState = CheckState.Unchecked
            TextBox1.Text = ""
            TextBox2.Text = ""
        End If

        ' All four user fields are required, and unlike the PDF paths a missing one blocks the
        ' save.
        If Username.Text = "" Or Festnetztelefon.Text = "" Or Mobiltelefon.Text = "" Or eMailadresse.Text = "" Then
            MsgBox("Geben Sie bitte Ihre Benutzerdaten VOLLSTÄNDIG an. Reiter: 'Benutzerdaten'", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "2Print")
            Exit Sub
        End If

        ' Each product has four search strings, stored under keys of the form
        ' Product_SearchStringN in the product section. The product's own value is stored
        ' separately under the bare product key further down.
        SaveSetting("2Print", "DALVAVAN_Produkte", "VET_SearchString1", VETST.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "VET_SearchString2", VETST2.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "VET_SearchString3", VETST3.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "VET_SearchString4", VETST4.Text)

        SaveSetting("2Print", "DALVAVAN_Produkte", "BET_SearchString1", BETST.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "BET_SearchString2", BETST2.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "BET_SearchString3", BETST3.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "BET_SearchString4", BETST4.Text)

        SaveSetting("2Print", "DALVAVAN_Produkte", "MET_SearchString1", METST.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "MET_SearchString2", METST2.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "MET_SearchString3", METST3.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "MET_SearchString4", METST4.Text)

        SaveSetting("2Print", "DALVAVAN_Produkte", "Vitas_SearchString1", VITASST.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Vitas_SearchString2", VITASST2.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Vitas_SearchString3", VITASST3.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Vitas_SearchString4", VITASST4.Text)

        SaveSetting("2Print", "DALVAVAN_Produkte", "Nevos_SearchString1", NEVOSST.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Nevos_SearchString2", NEVOSST2.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Nevos_SearchString3", NEVOSST3.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Nevos_SearchString4", NEVOSST4.Text)

        SaveSetting("2Print", "DALVAVAN_Produkte", "Opal_SearchString1", OPALST.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Opal_SearchString2", OPALST2.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Opal_SearchString3", OPALST3.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Opal_SearchString4", OPALST4.Text)

        SaveSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu_SearchString1", OPAL_ALUST.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu_SearchString2", OPAL_ALUST2.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu_SearchString3", OPAL_ALUST3.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu_SearchString4", OPAL_ALUST4.Text)

        SaveSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie_SearchString1", TOPAS_SERIEST.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie_SearchString2", TOPAS_SERIEST2.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie_SearchString3", TOPAS_SERIEST3.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie_SearchString4", TOPAS_SERIEST4.Text)

        SaveSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie_SearchString1", SAFIR_SERIEST.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie_SearchString2", SAFIR_SERIEST2.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie_SearchString3", SAFIR_SERIEST3.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie_SearchString4", SAFIR_SERIEST4.Text)

        SaveSetting("2Print", "DALVAVAN_Produkte", "Safir_Blue_SearchString1", SAFIR_BLUEST.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Safir_Blue_SearchString2", SAFIR_BLUEST2.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Safir_Blue_SearchString3", SAFIR_BLUEST3.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Safir_Blue_SearchString4", SAFIR_BLUEST4.Text)

        SaveSetting("2Print", "DALVAVAN_Produkte", "Rubin_SearchString1", RUBINST.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Rubin_SearchString2", RUBINST2.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Rubin_SearchString3", RUBINST3.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Rubin_SearchString4", RUBINST4.Text)

        SaveSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan_SearchString1", DIAMANT_TITANST.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan_SearchString2", DIAMANT_TITANST2.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan_SearchString3", DIAMANT_TITANST3.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan_SearchString4", DIAMANT_TITANST4.Text)

        SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie_SearchString1", PLATIN_SERIEST.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie_SearchString2", PLATIN_SERIEST2.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie_SearchString3", PLATIN_SERIEST3.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie_SearchString4", PLATIN_SERIEST4.Text)

        SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue_SearchString1", PLATIN_BLUEST.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue_SearchString2", PLATIN_BLUEST2.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue_SearchString3", PLATIN_BLUEST3.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue_SearchString4", PLATIN_BLUEST4.Text)

        SaveSetting("2Print", "DALVAVAN_Produkte", "One_SearchString1", ONEST.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "One_SearchString2", ONEST2.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "One_SearchString3", ONEST3.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "One_SearchString4", ONEST4.Text)

        SaveSetting("2Print", "DALVAVAN_Produkte", "One_App_SearchString1", ONE_APPST.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "One_App_SearchString2", ONE_APPST2.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "One_App_SearchString3", ONE_APPST3.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "One_App_SearchString4", ONE_APPST4.Text)


        ' The user's contact data goes to the User section. All four fields were checked as
        ' non-empty above.
        SaveSetting("2Print", "User", "Username", Username.Text)
        SaveSetting("2Print", "User", "Festnetztelefon", Festnetztelefon.Text)
        SaveSetting("2Print", "User", "Mobiltelefon", Mobiltelefon.Text)

        SaveSetting("2Print", "User", "EMailAdresse", eMailadresse.Text)

        SaveSetting("2Print", "PDF", "BackgroundFile", TextBox1.Text)
        SaveSetting("2Print", "PDF", "OutputPath", TextBox2.Text)
        ' SaveSetting takes a String, so the CheckState enum is stored as its numeric text:
        ' Unchecked gives "0", Checked "1" and Indeterminate "2". The same holds for every
        ' CheckState saved below.
        SaveSetting("2Print", "PDF", "activ", CheckBox1.CheckState)

        ' DaysToRemind is stored exactly as typed, and no numeric check is made here.
        SaveSetting("2Print", "PDF", "DaysToRemind", TextBox3.Text)
        SaveSetting("2Print", "PDF", "UseGoogleCalendarInsteadofGoogleTasks", CheckBox2.CheckState)
        ' The ignored-mail-address list is stored as the single string returned by
        ' SetIgnoreMailAddressesString.
        SaveSetting("2Print", "PDF", "IgnoreMailadresseStr", SetIgnoreMailAddressesString())

        ' The placeholder, keyword and regular-expression fields are stored as typed, without any
        ' check. An empty field therefore overwrites the earlier value with an empty string, and a
        ' pattern is not tested for valid syntax here.
        SaveSetting("2Print", "PDF", "Placeholder_GoogleDriveLink", Placeholder_GoogleDriveLink.Text)
        SaveSetting("2Print", "PDF", "Placeholder_UserEMailAdresse", Placeholder_UserEMailAdresse.Text)
        SaveSetting("2Print", "PDF", "Placeholder_UserFestnetztelefon", Placeholder_UserFestnetztelefon.Text)
        SaveSetting("2Print", "PDF", "Placeholder_UserMobiltelefon", Placeholder_UserMobiltelefon.Text)
        SaveSetting("2Print", "PDF", "Placeholder_UserUsername", Placeholder_UserUsername.Text)
        SaveSetting("2Print", "PDF", "Placeholder_VerkauferHandy", Placeholder_VerkauferHandy.Text)
        SaveSetting("2Print", "PDF", "Placeholder_VerkauferMail", Placeholder_VerkauferMail.Text)
        SaveSetting("2Print", "PDF", "Placeholder_VerkauferName", Placeholder_VerkauferName.Text)

        SaveSetting("2Print", "PDF", "KeyWord1_Angebot", KeyWord1_Angebot.Text)
        SaveSetting("2Print", "PDF", "KeyWord2_Angebot", KeyWord2_Angebot.Text)

        SaveSetting("2Print", "PDF", "KeyWord1_Auftrag", KeyWord1_Auftrag.Text)
        SaveSetting("2Print", "PDF", "KeyWord2_Auftrag", KeyWord2_Auftrag.Text)

        SaveSetting("2Print", "PDF", "RegExt_Betreff", RegExt_Betreff.Text)
        SaveSetting("2Print", "PDF", "RegExt_DocDate", RegExt_DocDate.Text)
        SaveSetting("2Print", "PDF", "RegExt_EMail", RegExt_EMail.Text)
        SaveSetting("2Print", "PDF", "RegExt_AngebotNr", RegexAngebotNr.Text)

        SaveSetting("2Print", "PDF", "RegExt_VerkäuferSuche1", RegexVerkSuche1.Text)
        SaveSetting("2Print", "PDF", "RegExt_VerkäuferSuche2", RegexVerkSuche2.Text)
        SaveSetting("2Print", "PDF", "RegExt_VerkäuferSuche3", RegexVerkSuche3.Text)

        ' The product-level values go to the same product section as the search strings above,
        ' under keys named after each product.
        SaveSetting("2Print", "DALVAVAN_Produkte", "VET", VET.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "BET", BET.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "MET", MET.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "VITAS", VITAS.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "NEVOS", NEVOS.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Opal", Opal.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu", Opal_Alu.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie", Topas_Serie.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie", Safir_Serie.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "SafirBlue", SafirBlue.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Rubin", Rubin.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan", Diamant_Titan.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie", Platin_Serie.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue", Platin_Blue.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "One", One.Text)
        SaveSetting("2Print", "DALVAVAN_Produkte", "One_App", One_App.Text)


        ' Each search text is saved together with its document ID under matching numbered keys,
        ' SearchStrN with AdditionalDocN, so the two stay paired by their number.
        If SearchStr1.Text <> "" And (SearchStr1GDocID.Text = "" Or SearchStr1GDocID.Text Is Nothing) Then
            MsgBox("Bitte geben Sie zum Suchtext auch die Google Document ID an.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        Else
            SaveSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc_SearchStr1", SearchStr1.Text)
            SaveSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc1", SearchStr1GDocID.Text)
        End If

        If SearchStr2.Text <> "" And (SearchStr2GDocID.Text = "" Or SearchStr2GDocID.Text Is Nothing) Then
            MsgBox("Bitte geben Sie zum Suchtext auch die Google Document ID an.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        Else
            SaveSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc_SearchStr2", SearchStr2.Text)
            SaveSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc2", SearchStr2GDocID.Text)
        End If

        If SearchStr3.Text <> "" And (SearchStr3GDocID.Text = "" Or SearchStr3GDocID.Text Is Nothing) Then
            MsgBox("Bitte geben Sie zum Suchtext auch die Google Document ID an.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        Else
            SaveSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc_SearchStr3", SearchStr3.Text)
            SaveSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc3", SearchStr3GDocID.Text)
        End If

        If SearchStr4.Text <> "" And (SearchStr4GDocID.Text = "" Or SearchStr4GDocID.Text Is Nothing) Then
            MsgBox("Bitte geben Sie zum Suchtext auch die Google Document ID an.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        Else
            SaveSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc_SearchStr4", SearchStr4.Text)
            SaveSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc4", SearchStr4GDocID.Text)
        End If

        ' Dates reach SaveSetting through VB's implicit Date-to-String conversion, so the stored
        ' text follows the current culture's date and time format. Reading them back relies on the
        ' same culture.
        SaveSetting("2Print", "PDF", "AdditionalDocument_GoogleDriveAddAdditionalDoc4_StartDate", GDoc4TimePickerVon.Value)
        SaveSetting("2Print", "PDF", "AdditionalDocument_GoogleDriveAddAdditionalDoc4_EndDate", GDoc4TimePickerBis.Value)

        SaveSetting("2Print", "PDF", "AdditionalDocument_StartDate", DateTimePicker1.Value)
        SaveSetting("2Print", "PDF", "AdditionalDocument_EndDate", DateTimePicker2.Value)

        ' An empty additional-document field is stored as an empty string, which clears any
        ' earlier value.
        If AdditionalDoc.Text = "" Or AdditionalDoc.Text Is Nothing Then
            SaveSetting("2Print", "PDF", "AdditionalDocument", "")
        Else
            SaveSetting("2Print", "PDF", "AdditionalDocument", AdditionalDoc.Text)
        End If

        ' OrElse stops at the first true test, so empty text never reaches the numeric comparison.
        ' Comparing the text with 0 converts it to a number: "0" fails the check, "5" passes, and
        ' non-numeric text such as "abc" raises a conversion error that goes to ErrHandler. Either
        ' way the method ends here with the values above already written and SettingsChanged not
        ' set.
        If MaxRabattTxt.Text = "" OrElse MaxRabattTxt.Text Is Nothing OrElse MaxRabattTxt.Text = 0 Then
            MsgBox("Geben Sie bitte einen Wert ein.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "2Print")
            Exit Sub
        Else
            ' The discount is stored as the typed text, not as the converted number, so "5,0" and
            ' "5" end up stored differently.
            SaveSetting("2Print", "PDF", "MaxRabatt", MaxRabattTxt.Text)
        End If

        ' An empty body text is stored as an empty string. Otherwise the offer body, the order
        ' body and the shared Drive folder ID are stored as typed.
        If TextBox4.Text = "" Or IsDBNull(TextBox4.Text) Then
            SaveSetting("2Print", "PDF", "Angebot_HTML_body", "")
        Else
            SaveSetting("2Print", "PDF", "Angebot_HTML_body", TextBox4.Text)
        End If

        If TextBox5.Text = "" Or IsDBNull(TextBox5.Text) Then
            SaveSetting("2Print", "PDF", "Auftrag_HTML_body", "")
        Else
            SaveSetting("2Print", "PDF", "Auftrag_HTML_body", TextBox5.Text)
        End If
        If TextBox9.Text = "" Or IsDBNull(TextBox9.Text) Then
            SaveSetting("2Print", "PDF", "GoogleDriveSharedFolderID", "")
        Else
            SaveSetting("2Print", "PDF", "GoogleDriveSharedFolderID", TextBox9.Text)
        End If

        ' These three checkbox states are the last options written, the first to the User section
        ' and the other two to PDF.
        SaveSetting("2Print", "User", "UserKalkulant", CheckBox5.CheckState)
        SaveSetting("2Print", "PDF", "OutlookTask", CheckBox4.CheckState)
        SaveSetting("2Print", "PDF", "PDFview", CheckBox3.CheckState)

        Dim app As Microsoft.Office.Interop.Word.Application
        ' GetObject with an omitted path attaches to a Word instance that is already running. If
        ' Word is not running it raises an error and control goes to ErrHandler, leaving the form
        ' open with all settings written but SettingsChanged not set.
        app = GetObject(, "Word.Application")

        ' The form is closed before Word is activated, so Word comes to the front once the dialog
        ' is gone. The method keeps running after Close.
        Me.Close()

        app.Activate()
        ' Releases this method's reference to the Word object.
        app = Nothing

        ' This flag is written last, after every other key and after Word was activated, so it is
        ' set only when the whole save ran through. Any Exit Sub or error above leaves it unset.
        ' It is stored as the text "1".
        SaveSetting("2Print", "Temp", "SettingsChanged", 1)

' Exit Sub here keeps the normal path from falling through into the error handler below.
ExitHere: Exit Sub
' Every runtime error in the method ends up here. The message shows the error text, and Resume ExitHere
' clears the error and leaves the method.
ErrHandler: MsgBox(Err.Description, MsgBoxStyle.Exclamation, Nothing)
        Resume ExitHere
    End Sub
End Class
