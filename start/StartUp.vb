''' <summary>
''' Sets the session values from the settings in POPurcVari.exe.config and the program's folder,
''' then shows the Purchase Variance screen.
''' </summary>
Module StartUp
    Sub Main()
        Dim cfg As Specialized.NameValueCollection = Configuration.ConfigurationManager.AppSettings
        sCompName = cfg("CompName")
        sUserId = cfg("UserId")
        sAccess = cfg("Access")
        sMenudesc = cfg("MenuDesc")
        dsnCompType = cfg("CompType")
        dsnCompStr = cfg("CompStr")
        sStartupPath = Application.StartupPath
        sComponentPath = Application.StartupPath
        IO.Directory.CreateDirectory(sStartupPath & "\parameters")
        Application.EnableVisualStyles()
        Application.Run(New POPurcVari)
    End Sub
End Module
