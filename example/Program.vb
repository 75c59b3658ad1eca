' The host's part, as the hospital's main program does it: sets the module's values from the
' command line and runs HMViewApps as the main window.
' Usage: HMViewAppsHost.exe menu company user access formpara dbtype connectionstring webapi
Module Program
    Sub Main(ByVal args As String())
        DLLModule.sMenudesc = args(0)
        DLLModule.sCompName = args(1)
        DLLModule.sUserId = args(2)
        DLLModule.sAccess = args(3)
        DLLModule.sFormpara = args(4)
        DBFunctions.dsnCompType = args(5)
        DBFunctions.dsnCompStr = args(6)
        HMWebAPIs.sWebAPIUrl = args(7)
        Application.Run(New HMViewApps)
    End Sub
End Module
