' Stand-in for Microsoft.Office.Interop.Word (Word itself is not rebuilt): the running Word's Application
' with one active Document read from a plain text file, its Selection and ExportAsFixedFormat, which
' writes a real PDF of the document's text through iTextSharp.LGPLv2.Core.
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Namespace Microsoft.Office.Interop.Word
    Public Enum WdExportFormat
        wdExportFormatPDF = 17
        wdExportFormatXPS = 18
    End Enum
    Public Enum WdExportOptimizeFor
        wdExportOptimizeForPrint = 0
        wdExportOptimizeForOnScreen = 1
    End Enum
    Public Enum WdExportRange
        wdExportAllDocument = 0
        wdExportSelection = 1
    End Enum
    Public Enum WdExportItem
        wdExportDocumentContent = 0
        wdExportDocumentWithMarkup = 7
    End Enum
    Public Enum WdExportCreateBookmarks
        wdExportCreateNoBookmarks = 0
        wdExportCreateHeadingBookmarks = 1
    End Enum

    Public Class Application
        ''' <summary>The Word that is running, as GetObject(, "Word.Application") finds it.</summary>
        Public Shared Property Running As Application

        ''' <summary>
        ''' This stub needs the document file, unlike Word's Application, which starts with no
        ''' document open.
        ''' </summary>
        Public Sub New(documentFile As String)
            ActiveDocument = New Document(documentFile)
            Selection = New Selection(ActiveDocument)
        End Sub
        Public ReadOnly Property ActiveDocument As Document
        Public ReadOnly Property Selection As Selection
        Public ReadOnly Property AddIns As New List(Of AddIn)
        ''' <summary>
        ''' This stub leaves the body empty, where Word brings its window to the front.
        ''' </summary>
        Public Sub Activate()
        End Sub
    End Class

    Public Class AddIn
        Public Property Name As String
    End Class

    Public Class Characters
        Private ReadOnly doc As Document
        Friend Sub New(doc As Document)
            Me.doc = doc
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return doc.Content.Length
            End Get
        End Property
    End Class

    Public Class Document
        Public Sub New(file As String)
            Name = Path.GetFileName(file)
            ' Word ends each paragraph with a carriage return, the last one included.
            Content = System.IO.File.ReadAllText(file).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr).TrimEnd(ChrW(13)) & vbCr
            Characters = New Characters(Me)
        End Sub
        Public ReadOnly Property Name As String
        Public ReadOnly Property Characters As Characters
        Public ReadOnly Property Content As String

        ''' <summary>
        ''' Of all the arguments, only OutputFileName is used: this stub always writes a PDF of the
        ''' whole text in Helvetica 10 on A4, even for wdExportFormatXPS, wdExportSelection or
        ''' OpenAfterExport True, all of which Word honours.
        ''' </summary>
        Public Sub ExportAsFixedFormat(OutputFileName As String, ExportFormat As WdExportFormat,
                                       Optional OpenAfterExport As Boolean = False,
                                       Optional OptimizeFor As WdExportOptimizeFor = WdExportOptimizeFor.wdExportOptimizeForPrint,
                                       Optional Range As WdExportRange = WdExportRange.wdExportAllDocument,
                                       Optional From As Integer = 1, Optional [To] As Integer = 1,
                                       Optional Item As WdExportItem = WdExportItem.wdExportDocumentContent,
                                       Optional IncludeDocProps As Boolean = False, Optional KeepIRM As Boolean = True,
                                       Optional CreateBookmarks As WdExportCreateBookmarks = WdExportCreateBookmarks.wdExportCreateNoBookmarks,
                                       Optional DocStructureTags As Boolean = True, Optional BitmapMissingFonts As Boolean = True,
                                       Optional UseISO19005_1 As Boolean = False)
            Dim pdf As New iTextSharp.text.Document(PageSize.A4, 60, 60, 60, 60)
            Using output As New FileStream(OutputFileName, FileMode.Create)
                PdfWriter.GetInstance(pdf, output)
                pdf.Open()
                Dim font As Font = FontFactory.GetFont(FontFactory.HELVETICA, BaseFont.CP1252, 10)
                For Each line As String In Content.TrimEnd(ChrW(13)).Split(ChrW(13))
                    pdf.Add(New Paragraph(If(line = "", " ", line), font))
                Next
                pdf.Close()
            End Using
        End Sub
    End Class

    ''' <summary>Start and End stay inside the document as Word keeps them.</summary>
    Public Class Selection
        Private ReadOnly doc As Document
        Private startPos, endPos As Integer
        Friend Sub New(doc As Document)
            Me.doc = doc
        End Sub
        Public Property Start As Integer
            Get
                Return startPos
            End Get
            Set(value As Integer)
                startPos = Math.Max(0, Math.Min(value, doc.Content.Length))
                If endPos < startPos Then endPos = startPos
            End Set
        End Property
        Public Property [End] As Integer
            Get
                Return endPos
            End Get
            Set(value As Integer)
                endPos = Math.Max(0, Math.Min(value, doc.Content.Length))
                If startPos > endPos Then startPos = endPos
            End Set
        End Property
        ''' <summary>A collapsed selection reads the character after it, as in Word.</summary>
        Public ReadOnly Property Text As String
            Get
                Return doc.Content.Substring(startPos, Math.Max(endPos - startPos, Math.Min(1, doc.Content.Length - startPos)))
            End Get
        End Property
    End Class
End Namespace
