Namespace My

    ' My.Computer's Network is the stand-in of stubs/VisualBasic/Network.vb: Mono's run-time fails in DownloadFile
    ' with showUI, which Update.Do_Update calls (CLS_Main.ChangeDBUpdateRSS.vb). Every other member is the run-time's own.
    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property Network As New Global.VisualBasicRunTime.Network
    End Class

End Namespace
