' Stand-in for Visual Basic's GetSetting, SaveSetting and DeleteSetting: under Mono two threads that read
' one section at once may get its default instead of the stored value (the Drive offer's brochure lookup
' runs on a thread of its own), so each call goes on to the run-time's own under one lock. It lies in
' 2Print's root namespace, so 2Print's unchanged calls bind to it.
Namespace _2Print
    Public Module ProgramSettings
        Private ReadOnly gate As New Object

        Public Function GetSetting(AppName As String, Section As String, Key As String, Optional [Default] As String = "") As String
            SyncLock gate
                Return Interaction.GetSetting(AppName, Section, Key, [Default])
            End SyncLock
        End Function

        Public Sub SaveSetting(AppName As String, Section As String, Key As String, Setting As String)
            SyncLock gate
                Interaction.SaveSetting(AppName, Section, Key, Setting)
            End SyncLock
        End Sub

        Public Sub DeleteSetting(AppName As String, Optional Section As String = Nothing, Optional Key As String = Nothing)
            SyncLock gate
                Interaction.DeleteSetting(AppName, Section, Key)
            End SyncLock
        End Sub
    End Module
End Namespace
