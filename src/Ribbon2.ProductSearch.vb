' Scans the full text of the document open in the running Word instance for configured product and
' attachment phrases, and records each hit in Boolean flags that the rest of Ribbon2 shares. Both
' methods get the text the same way: they select the whole main story, copy Selection.Text and
' collapse the selection back to the start. GetDalvavanProducts tests that text against four
' registry-backed phrases per product line. GetAdditionalProducts tests it against up to four
' additional-document phrases held in class fields, and the fourth is limited to a date window.
' Flags are only ever set to True here, so after a call they hold this call's hits combined with
' whatever earlier calls left.
Imports Microsoft.Office.Tools.Ribbon
Imports Word = Microsoft.Office.Interop.Word

Partial Public Class Ribbon2
    Inherits RibbonBase

    ''' <summary>
    ''' Matching is a case-insensitive substring test over the whole document text. A phrase counts
    ''' wherever it appears, including as part of a longer phrase.
    ''' </summary>
    Public Sub GetDalvavanProducts()
        Dim wordApp As Word.Application
        ' With the first argument omitted, GetObject attaches to an already running Word instance
        ' instead of starting one, and raises an error when none is running. ActiveDocument below
        ' likewise fails when no document is open.
        wordApp = GetObject(, "Word.Application")

        Dim FileName As String = wordApp.ActiveDocument.Name
        With wordApp
            ' Selecting from position 0 to the document's character count spans the main text
            ' story, so Selection.Text returns the whole body as one string.
            .Selection.Start = 0
            .Selection.End = wordApp.ActiveDocument.Characters.Count
        End With
        ' Words is the only input to every test below. Text in headers, footers and other Word
        ' stories lies outside the selected range.
        Dim Words = wordApp.Selection.Text.ToString
        With wordApp
            ' Setting End to 0 while Start is 0 collapses the selection to the start of the
            ' document, so the user's cursor ends up there rather than where it was.
            .Selection.End = 0
        End With
        ' Only this local reference is dropped; the Word instance itself keeps running.
        wordApp = Nothing

        'DALVAVAN_Produkte
        Dim VET_SearchString1 As String = GetSetting("2Print", "DALVAVAN_Produkte", "VET_SearchString1", "Zarge System VET")
        ' Each product line reads four keys from the 2Print\DALVAVAN_Produkte registry section,
        ' and the default applies when a key is absent. Repeated defaults are harmless because
        ' matching any one of the four is enough.
        Dim VET_SearchString2 As String = GetSetting("2Print", "DALVAVAN_Produkte", "VET_SearchString2", "Zarge System VET")
        Dim VET_SearchString3 As String = GetSetting("2Print", "DALVAVAN_Produkte", "VET_SearchString3", "Zarge System VET")
        Dim VET_SearchString4 As String = GetSetting("2Print", "DALVAVAN_Produkte", "VET_SearchString4", "Zarge System VET")

        Dim BET_SearchString1 As String = GetSetting("2Print", "DALVAVAN_Produkte", "BET_SearchString1", "Zarge System BET")
        Dim BET_SearchString2 As String = GetSetting("2Print", "DALVAVAN_Produkte", "BET_SearchString2", "Zarge System BET")
        Dim BET_SearchString3 As String = GetSetting("2Print", "DALVAVAN_Produkte", "BET_SearchString3", "Zarge System BET")
        Dim BET_SearchString4 As String = GetSetting("2Print", "DALVAVAN_Produkte", "BET_SearchString4", "Zarge System BET")

        Dim MET_SearchString1 As String = GetSetting("2Print", "DALVAVAN_Produkte", "MET_SearchString1", "Zarge System MET")
        Dim MET_SearchString2 As String = GetSetting("2Print", "DALVAVAN_Produkte", "MET_SearchString2", "Zarge System MET")
        Dim MET_SearchString3 As String = GetSetting("2Print", "DALVAVAN_Produkte", "MET_SearchString3", "Zarge System MET")
        Dim MET_SearchString4 As String = GetSetting("2Print", "DALVAVAN_Produkte", "MET_SearchString4", "Zarge System MET")

        Dim Vitas_SearchString1 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Vitas_SearchString1", "Serie Vitas")
        Dim Vitas_SearchString2 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Vitas_SearchString2", "Serie Vitas")
        Dim Vitas_SearchString3 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Vitas_SearchString3", "Serie Vitas")
        Dim Vitas_SearchString4 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Vitas_SearchString4", "Serie Vitas")

        Dim Nevos_SearchString1 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Nevos_SearchString1", "Serie Nevos")
        Dim Nevos_SearchString2 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Nevos_SearchString2", "Serie Nevos")
        Dim Nevos_SearchString3 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Nevos_SearchString3", "Serie Nevos")
        Dim Nevos_SearchString4 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Nevos_SearchString4", "Serie Nevos")

        ' From here on the four keys carry different defaults, so each key covers its own variant,
        ' such as window against door or Plus against base model.
        Dim OPAL_SearchString1 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Opal_SearchString1", "Opal - Fenster")
        Dim OPAL_SearchString2 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Opal_SearchString2", "Opal Plus - Fenster")
        Dim OPAL_SearchString3 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Opal_SearchString3", "Opal - Türen")
        Dim OPAL_SearchString4 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Opal_SearchString4", "Opal Plus - Türen")

        Dim Opal_Alu_SearchString1 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu_SearchString1", "Opal ALU - Fenster")
        Dim Opal_Alu_SearchString2 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu_SearchString2", "Opal ALU - Türen")
        Dim Opal_Alu_SearchString3 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu_SearchString3", "Opal Plus ALU - Fenster")
        Dim Opal_Alu_SearchString4 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu_SearchString4", "Opal Plus ALU - Türen")

        ' Registry key names do not always follow the variable names: the Topas, Safir and Platin
        ' keys contain Serie, the Titan keys start with Diamant_Titan and the OneApp keys with
        ' One_App. Stored values must use the key names exactly as written here.
        Dim Topas_SearchString1 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie_SearchString1", "Topas - Fenster")
        Dim Topas_SearchString2 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie_SearchString2", "Topas - Türen")
        Dim Topas_SearchString3 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie_SearchString3", "Topas Plus - Fenster")
        Dim Topas_SearchString4 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie_SearchString4", "Topas Plus - Türen")

        Dim Safir_SearchString1 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie_SearchString1", "Safir Plus - Fenster")
        Dim Safir_SearchString2 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie_SearchString2", "Safir Plus - Türen")
        Dim Safir_SearchString3 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie_SearchString3", "Safir Pure - Fenster")
        Dim Safir_SearchString4 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie_SearchString4", "Safir Pure - Türen")

        ' The Blue entries are pairs, not alternatives. Keys 1 and 3 go together for windows and
        ' keys 2 and 4 for doors, as the tests at the end of the method show.
        Dim Safir_BLUE_SearchString1 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Safir_Blue_SearchString1", "Safir Pure - Fenster")
        Dim Safir_BLUE_SearchString2 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Safir_Blue_SearchString2", "Safir Pure - Türen")
        Dim Safir_BLUE_SearchString3 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Safir_Blue_SearchString3", "F001 Fixfenster BLUE")
        Dim Safir_BLUE_SearchString4 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Safir_Blue_SearchString4", "T01H HS-Tür BLUE")

        Dim Rubin_SearchString1 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Rubin_SearchString1", "Rubin 78 - Fenster")
        Dim Rubin_SearchString2 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Rubin_SearchString2", "Rubin 78 - Türen")
        Dim Rubin_SearchString3 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Rubin_SearchString3", "Rubin 90 - Fenster")
        Dim Rubin_SearchString4 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Rubin_SearchString4", "Rubin 90 - Türen")

        Dim Titan_SearchString1 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan_SearchString1", "Diamant 89 S - Fenster")
        Dim Titan_SearchString2 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan_SearchString2", "Diamant 89 S - Türen")
        Dim Titan_SearchString3 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan_SearchString3", "Titan 101 - Fenster")
        Dim Titan_SearchString4 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan_SearchString4", "Titan 101 - Türen")

        Dim Platin_SearchString1 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie_SearchString1", "Platin - Fenster")
        Dim Platin_SearchString2 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie_SearchString2", "Platin - Türen")
        Dim Platin_SearchString3 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie_SearchString3", "Platin Plus - Fenster")
        Dim Platin_SearchString4 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie_SearchString4", "Platin Plus - Türen")

        Dim Platin_BLUE_SearchString1 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue_SearchString1", "Platin - Fenster")
        Dim Platin_BLUE_SearchString2 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue_SearchString2", "Platin - Türen")
        Dim Platin_BLUE_SearchString3 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue_SearchString3", "F001 Fixfenster BLUE")
        Dim Platin_BLUE_SearchString4 As String = GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue_SearchString4", "T01H HS-Tür BLUE")

        ' With the defaults, keys 1 and 2 hold the same text, and so do keys 3 and 4. One
        ' therefore has only two distinct phrases until the registry supplies different ones.
        Dim One_SearchString1 As String = GetSetting("2Print", "DALVAVAN_Produkte", "One_SearchString1", "One - Fenster")
        Dim One_SearchString2 As String = GetSetting("2Print", "DALVAVAN_Produkte", "One_SearchString2", "One - Fenster")
        Dim One_SearchString3 As String = GetSetting("2Print", "DALVAVAN_Produkte", "One_SearchString3", "One - Türen")
        Dim One_SearchString4 As String = GetSetting("2Print", "DALVAVAN_Produkte", "One_SearchString4", "One - Türen")

        Dim OneApp_SearchString1 As String = GetSetting("2Print", "DALVAVAN_Produkte", "One_App_SearchString1", "OneApp - Fenster")
        Dim OneApp_SearchString2 As String = GetSetting("2Print", "DALVAVAN_Produkte", "One_App_SearchString2", "OneApp - Fenster")
        Dim OneApp_SearchString3 As String = GetSetting("2Print", "DALVAVAN_Produkte", "One_App_SearchString3", "OneApp - Türen")
        Dim OneApp_SearchString4 As String = GetSetting("2Print", "DALVAVAN_Produkte", "One_App_SearchString4", "OneApp - Türen")

        ' InStr returns the 1-based position of the first hit, or 0, so > 0 means the phrase
        ' occurs. CompareMethod.Text makes the test ignore case, so "zarge system vet" also sets
        ' VET.
        If InStr(Words, VET_SearchString1, CompareMethod.Text) > 0 Then VET = True
        If InStr(Words, VET_SearchString2, CompareMethod.Text) > 0 Then VET = True
        If InStr(Words, VET_SearchString3, CompareMethod.Text) > 0 Then VET = True
        If InStr(Words, VET_SearchString4, CompareMethod.Text) > 0 Then VET = True

        If InStr(Words, BET_SearchString1, CompareMethod.Text) > 0 Then BET = True
        If InStr(Words, BET_SearchString2, CompareMethod.Text) > 0 Then BET = True
        If InStr(Words, BET_SearchString3, CompareMethod.Text) > 0 Then BET = True
        If InStr(Words, BET_SearchString4, CompareMethod.Text) > 0 Then BET = True

        If InStr(Words, MET_SearchString1, CompareMethod.Text) > 0 Then MET = True
        If InStr(Words, MET_SearchString2, CompareMethod.Text) > 0 Then MET = True
        If InStr(Words, MET_SearchString3, CompareMethod.Text) > 0 Then MET = True
        If InStr(Words, MET_SearchString4, CompareMethod.Text) > 0 Then MET = True

        If InStr(Words, Nevos_SearchString1, CompareMethod.Text) > 0 Then NEVOS = True
        If InStr(Words, Nevos_SearchString2, CompareMethod.Text) > 0 Then NEVOS = True
        If InStr(Words, Nevos_SearchString3, CompareMethod.Text) > 0 Then NEVOS = True
        If InStr(Words, Nevos_SearchString4, CompareMethod.Text) > 0 Then NEVOS = True

        If InStr(Words, Vitas_SearchString1, CompareMethod.Text) > 0 Then VITAS = True
        If InStr(Words, Vitas_SearchString2, CompareMethod.Text) > 0 Then VITAS = True
        If InStr(Words, Vitas_SearchString3, CompareMethod.Text) > 0 Then VITAS = True
        If InStr(Words, Vitas_SearchString4, CompareMethod.Text) > 0 Then VITAS = True

        If InStr(Words, OPAL_SearchString1, CompareMethod.Text) > 0 Then Opal = True
        If InStr(Words, OPAL_SearchString2, CompareMethod.Text) > 0 Then Opal = True
        If InStr(Words, OPAL_SearchString3, CompareMethod.Text) > 0 Then Opal = True
        If InStr(Words, OPAL_SearchString4, CompareMethod.Text) > 0 Then Opal = True

        If InStr(Words, Opal_Alu_SearchString1, CompareMethod.Text) > 0 Then Opal_Alu = True
        If InStr(Words, Opal_Alu_SearchString2, CompareMethod.Text) > 0 Then Opal_Alu = True
        If InStr(Words, Opal_Alu_SearchString3, CompareMethod.Text) > 0 Then Opal_Alu = True
        If InStr(Words, Opal_Alu_SearchString4, CompareMethod.Text) > 0 Then Opal_Alu = True


        ' Each block only raises its own flag. The order of the blocks therefore does not change
        ' the result, and one document can set several flags at once.
        If InStr(Words, Topas_SearchString1, CompareMethod.Text) > 0 Then Topas_Serie = True
        If InStr(Words, Topas_SearchString2, CompareMethod.Text) > 0 Then Topas_Serie = True
        If InStr(Words, Topas_SearchString3, CompareMethod.Text) > 0 Then Topas_Serie = True
        If InStr(Words, Topas_SearchString4, CompareMethod.Text) > 0 Then Topas_Serie = True

        ' With the defaults, Safir_SearchString3 and 4 are the same phrases as the Safir Blue
        ' series phrases. A document that later sets SafirBlue has therefore already set
        ' Safir_Serie here.
        If InStr(Words, Safir_SearchString1, CompareMethod.Text) > 0 Then Safir_Serie = True
        If InStr(Words, Safir_SearchString2, CompareMethod.Text) > 0 Then Safir_Serie = True
        If InStr(Words, Safir_SearchString3, CompareMethod.Text) > 0 Then Safir_Serie = True
        If InStr(Words, Safir_SearchString4, CompareMethod.Text) > 0 Then Safir_Serie = True

        If InStr(Words, Titan_SearchString1, CompareMethod.Text) > 0 Then Diamant_Titan = True
        If InStr(Words, Titan_SearchString2, CompareMethod.Text) > 0 Then Diamant_Titan = True
        If InStr(Words, Titan_SearchString3, CompareMethod.Text) > 0 Then Diamant_Titan = True
        If InStr(Words, Titan_SearchString4, CompareMethod.Text) > 0 Then Diamant_Titan = True

        ' The default Platin phrases 1 and 2 also serve as the Platin Blue series phrases. A
        ' document naming "Platin - Fenster" sets Platin_Serie here and, if it also holds the Blue
        ' window phrase, Platin_Blue below, so the two flags are not exclusive.
        If InStr(Words, Platin_SearchString1, CompareMethod.Text) > 0 Then Platin_Serie = True
        If InStr(Words, Platin_SearchString2, CompareMethod.Text) > 0 Then Platin_Serie = True
        If InStr(Words, Platin_SearchString3, CompareMethod.Text) > 0 Then Platin_Serie = True
        If InStr(Words, Platin_SearchString4, CompareMethod.Text) > 0 Then Platin_Serie = True

        If InStr(Words, Rubin_SearchString1, CompareMethod.Text) > 0 Then Rubin = True
        If InStr(Words, Rubin_SearchString2, CompareMethod.Text) > 0 Then Rubin = True
        If InStr(Words, Rubin_SearchString3, CompareMethod.Text) > 0 Then Rubin = True
        If InStr(Words, Rubin_SearchString4, CompareMethod.Text) > 0 Then Rubin = True
        'One
        If InStr(Words, One_SearchString1, CompareMethod.Text) > 0 Then One = True
        ' With the defaults, substring matching keeps One and OneApp apart, because "One -
        ' Fenster" does not occur inside "OneApp - Fenster". A phrase that is contained in another
        ' would raise both flags.
        If InStr(Words, One_SearchString2, CompareMethod.Text) > 0 Then One = True
        If InStr(Words, One_SearchString3, CompareMethod.Text) > 0 Then One = True
        If InStr(Words, One_SearchString4, CompareMethod.Text) > 0 Then One = True
        'OneApp
        If InStr(Words, OneApp_SearchString1, CompareMethod.Text) > 0 Then OneApp = True
        If InStr(Words, OneApp_SearchString2, CompareMethod.Text) > 0 Then OneApp = True
        If InStr(Words, OneApp_SearchString3, CompareMethod.Text) > 0 Then OneApp = True
        If InStr(Words, OneApp_SearchString4, CompareMethod.Text) > 0 Then OneApp = True

        ' Both phrases of a pair must occur somewhere in the text, not necessarily next to each
        ' other. Example with the defaults: a text with "Platin - Türen" and "T01H HS-Tür BLUE"
        ' passes the next test. "Platin - Fenster" together with "T01H HS-Tür BLUE" passes neither
        ' test, because the window test needs "F001 Fixfenster BLUE".
        If InStr(Words, Platin_BLUE_SearchString1, CompareMethod.Text) > 0 And InStr(Words, Platin_BLUE_SearchString3, CompareMethod.Text) > 0 Then Platin_Blue = True
        If InStr(Words, Platin_BLUE_SearchString2, CompareMethod.Text) > 0 And InStr(Words, Platin_BLUE_SearchString4, CompareMethod.Text) > 0 Then Platin_Blue = True
        ' SafirBlue uses the same pairing: the window series phrase with the fixed-window phrase,
        ' then the door series phrase with the door phrase.
        If InStr(Words, Safir_BLUE_SearchString1, CompareMethod.Text) > 0 And InStr(Words, Safir_BLUE_SearchString3, CompareMethod.Text) > 0 Then SafirBlue = True
        If InStr(Words, Safir_BLUE_SearchString2, CompareMethod.Text) > 0 And InStr(Words, Safir_BLUE_SearchString4, CompareMethod.Text) > 0 Then SafirBlue = True

    End Sub

    ''' <summary>
    ''' Reads the active document's text the same way as GetDalvavanProducts and sets GAddDoc1 to 4
    ''' for each configured additional-document search string found in it. Document 4 applies only
    ''' within a configured date window.
    ''' </summary>
    Public Sub GetAdditionalProducts()
        Dim wordApp As Word.Application
        ' The text is captured exactly as in GetDalvavanProducts. That means the same need for a
        ' running Word instance with an open document, and the same effect of leaving the cursor
        ' at the start of the document.
        wordApp = GetObject(, "Word.Application")

        Dim FileName As String = wordApp.ActiveDocument.Name
        With wordApp
            .Selection.Start = 0
            .Selection.End = wordApp.ActiveDocument.Characters.Count
        End With
        Dim Words = wordApp.Selection.Text.ToString
        With wordApp
            .Selection.End = 0
        End With
        wordApp = Nothing

        ' These search strings are class fields set elsewhere, not read from the registry here.
        ' The empty Then branch skips unset strings. This matters because InStr returns 1 instead
        ' of 0 for an empty search string, so without the guard an unset field would match every
        ' document.
        If GoogleDriveAddAdditionalDoc_SearchStr1 = "" Or GoogleDriveAddAdditionalDoc_SearchStr1 = Nothing Then
        Else
            ' Like the product flags, GAddDoc1 is only raised here, never lowered.
            If InStr(Words, GoogleDriveAddAdditionalDoc_SearchStr1, CompareMethod.Text) > 0 Then GAddDoc1 = True

        End If
        ' Each of the four slots is tested on its own, and a hit on one slot does not stop the
        ' tests of the others.
        If GoogleDriveAddAdditionalDoc_SearchStr2 = "" Or GoogleDriveAddAdditionalDoc_SearchStr2 = Nothing Then
        Else
            If InStr(Words, GoogleDriveAddAdditionalDoc_SearchStr2, CompareMethod.Text) > 0 Then GAddDoc2 = True

        End If
        If GoogleDriveAddAdditionalDoc_SearchStr3 = "" Or GoogleDriveAddAdditionalDoc_SearchStr3 = Nothing Then
        Else
            If InStr(Words, GoogleDriveAddAdditionalDoc_SearchStr3, CompareMethod.Text) > 0 Then GAddDoc3 = True

        End If
        If GoogleDriveAddAdditionalDoc_SearchStr4 = "" Or GoogleDriveAddAdditionalDoc_SearchStr4 = Nothing Then
        Else

            ' The start and end dates are read only when search string 4 is set. A stored value
            ' has to hold text that converts to a Date under the current culture, because the Date
            ' assignment converts it; an unset one counts from today to seven days later, as the
            ' options show it.
            Dim GAddDoc4Start As Date = GetSetting("2Print", "PDF", "AdditionalDocument_GoogleDriveAddAdditionalDoc4_StartDate", CStr(Today))
            Dim GAddDoc4End As Date = GetSetting("2Print", "PDF", "AdditionalDocument_GoogleDriveAddAdditionalDoc4_EndDate", CStr(DateAdd(DateInterval.Day, 7, Today)))

            ' Both bounds are inclusive, so a window whose start and end fall on the same day
            ' still applies on that day. An end earlier than the start means document 4 never
            ' matches. With nothing stored, the window runs from today to seven days ahead and
            ' always contains today, so only search string 4 decides.
            If Date.Today >= GAddDoc4Start And Date.Today <= GAddDoc4End Then
                ' Outside the window the text is not searched at all, and GAddDoc4 keeps whatever
                ' value it had before the call.
                If InStr(Words, GoogleDriveAddAdditionalDoc_SearchStr4, CompareMethod.Text) > 0 Then GAddDoc4 = True


            End If

        End If


    End Sub


End Class
