' Stand-in for the COM class CDO.Message (Windows' CDOSYS), found by CreateObject("CDO.Message") through
' its ProgId: a body part whose decoded stream takes text in a charset (utf-8 with the byte-order mark that
' ADO's WriteText puts before it) and whose encoded stream reads it back quoted-printable.
Imports System.Runtime.InteropServices
Imports System.Text

Namespace CDO
    <ProgId("CDO.Message")>
    Public Class Message
        Public ReadOnly Property BodyPart As New BodyPart
    End Class

    Public Class BodyPart
        Friend Content As Byte() = {}
        Public Property ContentTransferEncoding As String = "7bit"
        Public Function GetDecodedContentStream() As ContentStream
            Return New ContentStream(Me, False)
        End Function
        Public Function GetEncodedContentStream() As ContentStream
            Return New ContentStream(Me, True)
        End Function
    End Class

    Public Class ContentStream
        Private ReadOnly part As BodyPart
        Private ReadOnly encoded As Boolean
        Private ReadOnly written As New MemoryStream()
        Friend Sub New(part As BodyPart, encoded As Boolean)
            Me.part = part
            Me.encoded = encoded
        End Sub
        Public Property CharSet As String = "unicode"

        Public Sub WriteText(text As String)
            Dim enc As Encoding = Encoding.GetEncoding(CharSet)
            If written.Length = 0 Then written.Write(enc.GetPreamble(), 0, enc.GetPreamble().Length)
            Dim bytes As Byte() = enc.GetBytes(text)
            written.Write(bytes, 0, bytes.Length)
        End Sub

        Public Sub Flush()
            part.Content = written.ToArray()
        End Sub

        Public Function ReadText() As String
            ' Only quoted-printable is encoded in this stub; any other ContentTransferEncoding,
            ' base64 included, reads back the stored bytes as text in CharSet, unlike CDO, which
            ' returns base64 text for base64.
            If Not encoded OrElse Not String.Equals(part.ContentTransferEncoding, "quoted-printable", StringComparison.OrdinalIgnoreCase) Then
                Return Encoding.GetEncoding(CharSet).GetString(part.Content)
            End If
            Return QuotedPrintable(part.Content)
        End Function

        ''' <summary>RFC 2045 quoted-printable: lines of at most 76 characters, soft breaks "=" CRLF.</summary>
        Private Shared Function QuotedPrintable(bytes As Byte()) As String
            Dim result As New StringBuilder()
            Dim lineLength As Integer = 0
            For i As Integer = 0 To bytes.Length - 1
                Dim b As Byte = bytes(i)
                If b = 13 AndAlso i + 1 < bytes.Length AndAlso bytes(i + 1) = 10 Then
                    result.Append(vbCrLf)
                    lineLength = 0
                    i += 1
                    Continue For
                End If
                Dim atLineEnd As Boolean = i + 1 = bytes.Length OrElse bytes(i + 1) = 13
                Dim piece As String
                If (b >= 33 AndAlso b <= 126 AndAlso b <> 61) OrElse ((b = 32 OrElse b = 9) AndAlso Not atLineEnd) Then
                    piece = ChrW(b)
                Else
                    piece = "=" & b.ToString("X2")
                End If
                If lineLength + piece.Length > 75 Then
                    result.Append("=" & vbCrLf)
                    lineLength = 0
                End If
                result.Append(piece)
                lineLength += piece.Length
            Next
            Return result.ToString()
        End Function
    End Class
End Namespace
