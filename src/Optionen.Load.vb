' Fills the options form, when it loads, from values kept in the Visual Basic GetSetting registry
' store, so the user sees and can edit the last stored settings. Every value is read from
' application "2Print" under one of the sections PDF, User, GoogleAuth or a product section. A
' hard-coded default is used when a key is absent. Text boxes are filled first, then check boxes,
' date pickers and the ignore list. The GoogleAuth block runs last and overrides the name and
' e-mail fields read earlier. One Try wraps the whole sequence, so the first failing read or
' conversion stops loading and shows its message.
Imports System.IO.File
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO

Partial Public Class Optionen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per form instance on the Load event. Any control not reached before an exception
    ''' keeps its designer value, because everything below sits in a single Try.
    ''' </summary>
    Private Sub Optionen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Resets the cursor at the start so the form opens with a normal pointer. The Catch branch
        ' repeats this for the error path.
        Cursor = Cursors.Default
        Try
            ' GetSetting always returns a String, so the numeric defaults here and on the
            ' DaysToRemind line are converted to text ("45", "12"). Any value stored under a key
            ' takes precedence over its default.
            MaxRabattTxt.Text = GetSetting("2Print", "PDF", "MaxRabatt", 45)
            Username.Text = GetSetting("2Print", "User", "Username", "Vorname Nachname")
            Festnetztelefon.Text = GetSetting("2Print", "User", "Festnetztelefon", "+43 (0) 1234 / 56789 10")
            Mobiltelefon.Text = GetSetting("2Print", "User", "Mobiltelefon", "+43 (0) 1234 / 56789 100")
            eMailadresse.Text = GetSetting("2Print", "User", "EMailAdresse", "email@domain.com")
            ' Defaults for the background file and output path are sample paths. They are only
            ' shown while the keys are still missing.
            TextBox1.Text = GetSetting("2Print", "PDF", "BackgroundFile", "Drive:\folder\Folder\BackgroundImageFile.jpg")
            TextBox2.Text = GetSetting("2Print", "PDF", "OutputPath", "C:\2Print\Ausgabe\")
            TextBox3.Text = GetSetting("2Print", "PDF", "DaysToRemind", 12)
            ' The two HTML body fields default to empty text, so both boxes stay blank until
            ' something is stored under their keys.
            TextBox4.Text = GetSetting("2Print", "PDF", "Angebot_HTML_body", "")
            TextBox5.Text = GetSetting("2Print", "PDF", "Auftrag_HTML_body", "")
            TextBox9.Text = GetSetting("2Print", "PDF", "GoogleDriveSharedFolderID", "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
            ' The stored text is converted to Integer and then to the CheckState enum: "0" is
            ' Unchecked, "1" is Checked, "2" is Indeterminate. A non-numeric stored value throws
            ' here and ends loading in the Catch branch. PDFview is the only one of these check
            ' boxes that defaults to checked.
            CheckBox1.CheckState = CType(GetSetting("2Print", "PDF", "activ", 0), Integer)
            CheckBox3.CheckState = CType(GetSetting("2Print", "PDF", "PDFview", 1), Integer)
            CheckBox4.CheckState = CType(GetSetting("2Print", "PDF", "OutlookTask", 0), Integer)
            CheckBox2.CheckState = CType(GetSetting("2Print", "PDF", "UseGoogleCalendarInsteadofGoogleTasks", 0), Integer)
            ' UserKalkulant is read from the User section, unlike the other check boxes, which
            ' live under PDF.
            CheckBox5.CheckState = CType(GetSetting("2Print", "User", "UserKalkulant", 0), Integer)
            ' Placeholder tokens are loaded as editable text. Their defaults are distinct marker
            ' strings, and the e-mail marker default is lower-case while the others are
            ' upper-case.
            Placeholder_GoogleDriveLink.Text = GetSetting("2Print", "PDF", "Placeholder_GoogleDriveLink", "XXXLINKXXX")
            Placeholder_UserEMailAdresse.Text = GetSetting("2Print", "PDF", "Placeholder_UserEMailAdresse", "xxxuseremailxxx")
            Placeholder_UserFestnetztelefon.Text = GetSetting("2Print", "PDF", "Placeholder_UserFestnetztelefon", "XXXFESTNETZTELEFONXXX")
            Placeholder_UserMobiltelefon.Text = GetSetting("2Print", "PDF", "Placeholder_UserMobiltelefon", "XXXMOBILTELEFONXXX")
            Placeholder_UserUsername.Text = GetSetting("2Print", "PDF", "Placeholder_UserUsername", "XXXUSERNAMEXXX")

            Placeholder_VerkauferHandy.Text = GetSetting("2Print", "PDF", "Placeholder_VerkauferHandy", "XXXPHONEXXX")
            Placeholder_VerkauferMail.Text = GetSetting("2Print", "PDF", "Placeholder_VerkauferMail", "XXXEMAILXXX")
            Placeholder_VerkauferName.Text = GetSetting("2Print", "PDF", "Placeholder_VerkauferName", "XXXNAMEXXX")
            ' Keyword pairs for the two document kinds (Angebot and Auftrag) default to fixed
            ' German phrases and number labels. They are stored as plain text, not patterns.
            KeyWord1_Angebot.Text = GetSetting("2Print", "PDF", "KeyWord1_Angebot", "Wir danken für Ihr Interesse und bieten Ihnen gerne an")
            KeyWord2_Angebot.Text = GetSetting("2Print", "PDF", "KeyWord2_Angebot", "Angebot-Nr")
            KeyWord1_Auftrag.Text = GetSetting("2Print", "PDF", "KeyWord1_Auftrag", "Direktauftrag")
            KeyWord2_Auftrag.Text = GetSetting("2Print", "PDF", "KeyWord2_Auftrag", "Auftrags-Nr")
            ' The RegExt_ keys hold regular-expression patterns as plain text. Nothing here
            ' compiles or validates them, so a malformed stored pattern loads without error.
            RegExt_Betreff.Text = GetSetting("2Print", "PDF", "RegExt_Betreff", "(Projekt [A-Z]{2,3}-\d{1,4}\/Upd\d{3})")
            RegExt_DocDate.Text = GetSetting("2Print", "PDF", "RegExt_DocDate", "(((((0[1-9])|(1\d)|(2[0-8])).((0[1-9])|(1[0-2])))|((31.((0[13578])|(1[02])))|((29|30).((0[1,3-9])|(1[0-2]))))).((20[0-9][0-9])|(19[0-9][0-9])))|((29.02.(19|20)(([02468][048])|([13579][26]))))$")
            RegExt_EMail.Text = GetSetting("2Print", "PDF", "RegExt_EMail", "\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*")
            ' This control's name differs from its key: it reads "RegExt_AngebotNr". Code that
            ' writes the value back must use the same key, or this line keeps returning the
            ' default.
            RegexAngebotNr.Text = GetSetting("2Print", "PDF", "RegExt_AngebotNr", "(([A-Z]{2,3}|[A-Z]{2}|[A-Z]{2,3}\d|\d{2,3})(\d{6,8})\/(\d{6}))")
            ' These three key names contain "ä" (RegExt_VerkäuferSuche1 to 3). Writers must use
            ' the identical spelling for the stored value to be found. The three defaults differ
            ' only in their leading label text.
            RegexVerkSuche1.Text = GetSetting("2Print", "PDF", "RegExt_VerkäuferSuche1", "(Verkäufer:\s[A-Za-z0-9_äÄöÖüÜß]{3,25}\s[A-Za-z0-9_äÄöÖüÜß]{3,25}\.\s[A-Za-z0-9_]{3,25}\/[A-Za-z0-9_]{3,25}\s\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*)")
            RegexVerkSuche2.Text = GetSetting("2Print", "PDF", "RegExt_VerkäuferSuche2", "(Berater:\s[A-Za-z0-9_äÄöÖüÜß]{3,25}\s[A-Za-z0-9_äÄöÖüÜß]{3,25}\.\s[A-Za-z0-9_]{3,25}\/[A-Za-z0-9_]{3,25}\s\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*)")
            RegexVerkSuche3.Text = GetSetting("2Print", "PDF", "RegExt_VerkäuferSuche3", "(Ihr persönlicher Berater\s[A-Za-z0-9_äÄöÖüÜß]{3,25}\s[A-Za-z0-9_äÄöÖüÜß]{3,25}\.\s[A-Za-z0-9_]{3,25}\/[A-Za-z0-9_]{3,25}\s\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*)")
            ' Each product-group box reads its own key from the product section. All of them share
            ' the same fixed filler default until a real value is stored.
            VET.Text = GetSetting("2Print", "DALVAVAN_Produkte", "VET", "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
            BET.Text = GetSetting("2Print", "DALVAVAN_Produkte", "BET", "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
            MET.Text = GetSetting("2Print", "DALVAVAN_Produkte", "MET", "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
            VITAS.Text = GetSetting("2Print", "DALVAVAN_Produkte", "VITAS", "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
            NEVOS.Text = GetSetting("2Print", "DALVAVAN_Produkte", "NEVOS", "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
            Opal.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Opal", "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
            Opal_Alu.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu", "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
            Topas_Serie.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie", "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
            Safir_Serie.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie", "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
            SafirBlue.Text = GetSetting("2Print", "DALVAVAN_Produkte", "SafirBlue", "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
            Rubin.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Rubin", "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
            Diamant_Titan.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan", "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
            Platin_Serie.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie", "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
            Platin_Blue.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue", "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
            One.Text = GetSetting("2Print", "DALVAVAN_Produkte", "One", "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
            One_App.Text = GetSetting("2Print", "DALVAVAN_Produkte", "One_App", "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
            ' Each product group has four search-string boxes. The keys end in 1 to 4, but the
            ' first control has no digit (VETST, then VETST2 to VETST4). Several groups default
            ' all four, or pairs of them, to the same text.
            VETST.Text = GetSetting("2Print", "DALVAVAN_Produkte", "VET_SearchString1", "Zarge System VET")
            VETST2.Text = GetSetting("2Print", "DALVAVAN_Produkte", "VET_SearchString2", "Zarge System VET")
            VETST3.Text = GetSetting("2Print", "DALVAVAN_Produkte", "VET_SearchString3", "Zarge System VET")
            VETST4.Text = GetSetting("2Print", "DALVAVAN_Produkte", "VET_SearchString4", "Zarge System VET")
            BETST.Text = GetSetting("2Print", "DALVAVAN_Produkte", "BET_SearchString1", "Zarge System BET")
            BETST2.Text = GetSetting("2Print", "DALVAVAN_Produkte", "BET_SearchString2", "Zarge System BET")
            BETST3.Text = GetSetting("2Print", "DALVAVAN_Produkte", "BET_SearchString3", "Zarge System BET")
            BETST4.Text = GetSetting("2Print", "DALVAVAN_Produkte", "BET_SearchString4", "Zarge System BET")
            METST.Text = GetSetting("2Print", "DALVAVAN_Produkte", "MET_SearchString1", "Zarge System MET")
            METST2.Text = GetSetting("2Print", "DALVAVAN_Produkte", "MET_SearchString2", "Zarge System MET")
            METST3.Text = GetSetting("2Print", "DALVAVAN_Produkte", "MET_SearchString3", "Zarge System MET")
            METST4.Text = GetSetting("2Print", "DALVAVAN_Produkte", "MET_SearchString4", "Zarge System MET")
            VITASST.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Vitas_SearchString1", "Serie Vitas")
            VITASST2.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Vitas_SearchString2", "Serie Vitas")
            VITASST3.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Vitas_SearchString3", "Serie Vitas")
            VITASST4.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Vitas_SearchString4", "Serie Vitas")
            NEVOSST.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Nevos_SearchString1", "Serie Nevos")
            NEVOSST2.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Nevos_SearchString2", "Serie Nevos")
            NEVOSST3.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Nevos_SearchString3", "Serie Nevos")
            NEVOSST4.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Nevos_SearchString4", "Serie Nevos")
            OPALST.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Opal_SearchString1", "Opal - Fenster")
            OPALST2.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Opal_SearchString2", "Opal Plus - Fenster")
            OPALST3.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Opal_SearchString3", "Opal - Türen")
            OPALST4.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Opal_SearchString4", "Opal Plus - Türen")
            OPAL_ALUST.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu_SearchString1", "Opal ALU - Fenster")
            OPAL_ALUST2.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu_SearchString2", "Opal ALU - Türen")
            OPAL_ALUST3.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu_SearchString3", "Opal Plus ALU - Fenster")
            OPAL_ALUST4.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu_SearchString4", "Opal Plus ALU - Türen")
            TOPAS_SERIEST.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie_SearchString1", "Topas - Fenster")
            TOPAS_SERIEST2.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie_SearchString2", "Topas - Türen")
            TOPAS_SERIEST3.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie_SearchString3", "Topas Plus - Fenster")
            TOPAS_SERIEST4.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie_SearchString4", "Topas Plus - Türen")
            SAFIR_SERIEST.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie_SearchString1", "Safir Plus - Fenster")
            SAFIR_SERIEST2.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie_SearchString2", "Safir Plus - Türen")
            SAFIR_SERIEST3.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie_SearchString3", "Safir Pure - Fenster")
            SAFIR_SERIEST4.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie_SearchString4", "Safir Pure - Türen")
            ' The Safir_Blue and Platin_Blue groups reuse two defaults of the matching Safir and
            ' Platin groups. Their last two slots share the same two BLUE item defaults.
            SAFIR_BLUEST.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Safir_Blue_SearchString1", "Safir Pure - Fenster")
            SAFIR_BLUEST2.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Safir_Blue_SearchString2", "Safir Pure - Türen")
            SAFIR_BLUEST3.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Safir_Blue_SearchString3", "F001 Fixfenster BLUE")
            SAFIR_BLUEST4.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Safir_Blue_SearchString4", "T01H HS-Tür BLUE")
            RUBINST.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Rubin_SearchString1", "Rubin 78 - Fenster")
            RUBINST2.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Rubin_SearchString2", "Rubin 78 - Türen")
            RUBINST3.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Rubin_SearchString3", "Rubin 90 - Fenster")
            RUBINST4.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Rubin_SearchString4", "Rubin 90 - Türen")
            DIAMANT_TITANST.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan_SearchString1", "Diamant 89 S - Fenster")
            DIAMANT_TITANST2.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan_SearchString2", "Diamant 89 S - Türen")
            DIAMANT_TITANST3.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan_SearchString3", "Titan 101 - Fenster")
            DIAMANT_TITANST4.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan_SearchString4", "Titan 101 - Türen")
            PLATIN_SERIEST.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie_SearchString1", "Platin - Fenster")
            PLATIN_SERIEST2.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie_SearchString2", "Platin - Türen")
            PLATIN_SERIEST3.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie_SearchString3", "Platin Plus - Fenster")
            PLATIN_SERIEST4.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie_SearchString4", "Platin Plus - Türen")
            PLATIN_BLUEST.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue_SearchString1", "Platin - Fenster")
            PLATIN_BLUEST2.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue_SearchString2", "Platin - Türen")
            PLATIN_BLUEST3.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue_SearchString3", "F001 Fixfenster BLUE")
            PLATIN_BLUEST4.Text = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue_SearchString4", "T01H HS-Tür BLUE")
            ONEST.Text = GetSetting("2Print", "DALVAVAN_Produkte", "One_SearchString1", "One - Fenster")
            ONEST2.Text = GetSetting("2Print", "DALVAVAN_Produkte", "One_SearchString2", "One - Fenster")
            ONEST3.Text = GetSetting("2Print", "DALVAVAN_Produkte", "One_SearchString3", "One - Türen")
            ONEST4.Text = GetSetting("2Print", "DALVAVAN_Produkte", "One_SearchString4", "One - Türen")
            ONE_APPST.Text = GetSetting("2Print", "DALVAVAN_Produkte", "One_App_SearchString1", "OneApp - Fenster")
            ONE_APPST2.Text = GetSetting("2Print", "DALVAVAN_Produkte", "One_App_SearchString2", "OneApp - Fenster")
            ONE_APPST3.Text = GetSetting("2Print", "DALVAVAN_Produkte", "One_App_SearchString3", "OneApp - Türen")
            ONE_APPST4.Text = GetSetting("2Print", "DALVAVAN_Produkte", "One_App_SearchString4", "OneApp - Türen")
            ' The default Date is turned into text by GetSetting, and the returned String is
            ' converted back to Date on assignment. With no stored keys, the window runs from
            ' today to seven days later via DateAdd. A stored string that is not a valid date
            ' throws and lands in the Catch branch.
            DateTimePicker1.Value = GetSetting("2Print", "PDF", "AdditionalDocument_StartDate", Date.Today)
            DateTimePicker2.Value = GetSetting("2Print", "PDF", "AdditionalDocument_EndDate", DateAdd(DateInterval.Day, 7, Date.Today))
            ' AdditionalDoc and the four search strings default to empty, so the boxes stay blank
            ' until values are stored.
            AdditionalDoc.Text = GetSetting("2Print", "PDF", "AdditionalDocument", "")
            SearchStr1.Text = GetSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc_SearchStr1", "")
            SearchStr2.Text = GetSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc_SearchStr2", "")
            SearchStr3.Text = GetSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc_SearchStr3", "")
            SearchStr4.Text = GetSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc_SearchStr4", "")
            ' The document IDs pair with the search strings by index: SearchStrN matches key
            ' GoogleDriveAddAdditionalDocN for N from 1 to 4.
            SearchStr1GDocID.Text = GetSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc1", "")
            SearchStr2GDocID.Text = GetSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc2", "")
            SearchStr3GDocID.Text = GetSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc3", "")
            SearchStr4GDocID.Text = GetSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc4", "")

            ' The fourth additional document has its own date window with separate keys. It uses
            ' the same default of today plus seven days as the general window above.
            GDoc4TimePickerVon.Value = GetSetting("2Print", "PDF", "AdditionalDocument_GoogleDriveAddAdditionalDoc4_StartDate", Date.Today)
            GDoc4TimePickerBis.Value = GetSetting("2Print", "PDF", "AdditionalDocument_GoogleDriveAddAdditionalDoc4_EndDate", DateAdd(DateInterval.Day, 7, Date.Today))
            Dim dienstleisterstring As String
            ' The ignore list is kept as one comma-separated string. The default "leer,leer"
            ' yields two identical entries.
            dienstleisterstring = GetSetting("2Print", "PDF", "IgnoreMailadresseStr", ("leer,leer"))
            ' Limit -1 means no limit on the number of parts. Text comparison makes no difference
            ' for a comma. For example, "a,b" gives two items, and an empty stored string gives
            ' one empty item. Entries are not trimmed, so "a, b" keeps the leading space on " b".
            Dim dienstleisterarray() As String = Split(dienstleisterstring, ",", -1, CompareMethod.Text)
            For Each dienstleistung As String In dienstleisterarray
                ' Items are appended without clearing first. This relies on the Load event running
                ' once per form instance.
                ListBox1.Items.Add(dienstleistung)
            Next

            ' Only the exact text "true" counts as logged in. Button7 and Button8 are always set
            ' to opposite enabled states, and Label3 is shown only when logged in.
            If GetSetting("2Print", "GoogleAuth", "UserLoggedIn", "") = "true" Then
                Label3.Visible = True
                Button7.Enabled = False
                Button8.Enabled = True
            Else
                Label3.Visible = False
                Button7.Enabled = True
                Button8.Enabled = False
            End If

            ' Only a non-empty stored GoogleAuth user triggers this block; the empty Then branch
            ' does nothing. The block must run after the earlier Username and eMailadresse reads,
            ' because it replaces those values with the account's and disables both boxes.
            If GetSetting("2Print", "GoogleAuth", "User", "") = "" Then
            Else
                ' Label4 gets the account name and e-mail on separate lines, each followed by a
                ' line break.
                Label4.Text = GetSetting("2Print", "GoogleAuth", "User", "") & vbCrLf
                Label4.Text &= GetSetting("2Print", "GoogleAuth", "UserEmail", "") & vbCrLf

                Username.Text = GetSetting("2Print", "GoogleAuth", "User", "")
                Username.Enabled = False
                eMailadresse.Text = GetSetting("2Print", "GoogleAuth", "UserEmail", "")
                eMailadresse.Enabled = False

                ' The stored scope string is space-separated. For example, "a b" fills TextBox6
                ' with "Scopes:", "a" and "b" on three lines, and an empty scope adds a single
                ' blank line.
                Dim Scope As String = GetSetting("2Print", "GoogleAuth", "scope", "")
                Dim str() As String = Split(Scope, " ")

                TextBox6.Text = "Scopes:" & vbCrLf
                For Each scopepart As String In str

                    TextBox6.Text &= scopepart & vbCrLf

                Next
            End If

            ' The picture is loaded only when a path or URL is stored. PictureBox.Load fetches it
            ' synchronously, so a slow or unreachable source delays showing the form. A failure
            ' throws into the Catch after all other fields are already filled.
            If GetSetting("2Print", "GoogleAuth", "UserPicturePathUrl", "") = "" Then
            Else
                PictureBox1.Load(GetSetting("2Print", "GoogleAuth", "UserPicturePathUrl", ""))
                PictureBox1.Visible = True
            End If
        Catch myerror As Exception

            ' Any exception from a read, conversion or picture load ends up here. Only its message
            ' text is shown, and the remaining loads are skipped.
            Cursor = Cursors.Default
            MessageBox.Show(myerror.Message.ToString, "Info")

        End Try


    End Sub

End Class
