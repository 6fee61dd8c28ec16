' Stand-in for Windows' ShellExecute: Mono 6.8 never reaches xdg-open when Process.Start opens a URL or a
' document, so a Lib.Harmony patch of Process.Start(ProcessStartInfo) hands every target that is no
' program to xdg-open, which passes it on to the program that BROWSER names.
Imports System.Diagnostics
Imports HarmonyLib

Public Class ShellExecute

    Private Shared installed As Boolean

    Public Shared Sub Install()
        If installed Then Exit Sub
        installed = True
        Dim start = GetType(Process).GetMethod("Start", New Type() {GetType(ProcessStartInfo)})
        Call New Harmony("2Print.ShellExecute").Patch(start, New HarmonyMethod(GetType(ShellExecute).GetMethod(NameOf(Prefix))))
    End Sub

    ''' <summary>Runs instead of Process.Start for a shell-executed target that is no program.</summary>
    Public Shared Function Prefix(__0 As ProcessStartInfo, ByRef __result As Process) As Boolean
        If Not __0.UseShellExecute OrElse __0.FileName.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then Return True
        Dim target As String = __0.FileName
        If Not target.Contains("://") Then target = System.IO.Path.GetFullPath(target.Replace("\", "/"))
        __result = Process.Start(New ProcessStartInfo("xdg-open", """" & target & """") With {.UseShellExecute = False})
        Return False
    End Function

End Class
