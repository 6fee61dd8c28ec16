' Stand-in for Visual Basic's GetObject, which on Mono cannot attach to a running program and raises error
' 429: for "Word.Application" it returns the running Word stand-in; every other call goes on to the
' run-time's own GetObject. It lies in 2Print's root namespace, so 2Print's unchanged calls bind to it.
Namespace _2Print
    Public Module RunningObjects
        Public Function GetObject(Optional PathName As String = Nothing, Optional [Class] As String = Nothing) As Object
            If String.IsNullOrEmpty(PathName) AndAlso String.Equals([Class], "Word.Application", StringComparison.OrdinalIgnoreCase) _
                AndAlso Microsoft.Office.Interop.Word.Application.Running IsNot Nothing Then
                Return Microsoft.Office.Interop.Word.Application.Running
            End If
            Return Interaction.GetObject(PathName, [Class])
        End Function
    End Module
End Namespace
