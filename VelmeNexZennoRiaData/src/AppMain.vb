' Starts the Windows Forms application by attaching three handlers to the application framework's
' events, setting the license path, running the framework, and exiting the process when it
' returns. The handlers register the one required SQL Server data source, stop the gateway from
' showing after the main form closes, and set message box effects, locale and command-line
' handling before choosing the startup form.
Imports VelmeNex.ZennoRia
Imports VelmeNex.ZennoRia.Application
Imports VelmeNex.ZennoRia.Messaging
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.Licensing

Public Class AppMain

    <System.STAThread()> _
    Public Shared Sub Main()

        System.Windows.Forms.Application.EnableVisualStyles()

        ' The handlers are attached before RunApplication, so they are already in place when it
        ' raises these events.
        AddHandler ZennoRiaApplication.InitializingApplication, AddressOf InitApplication
        AddHandler ZennoRiaApplication.SetDataSources, AddressOf SetDataSources
        AddHandler ZennoRiaApplication.ShowGateway, AddressOf ShowGateway
        VelmeNex.Licensing.LicenseInfo.LicenseAssemblyPath = VelmeNex.Licensing.LicenseInfo.GetZennoRiaLicensePath
        ZennoRiaApplication.RunApplication()

        ' Environment.Exit(0) ends the process once RunApplication returns, even if other
        ' foreground threads are still running.
        System.Environment.Exit(0)

    End Sub

    Private Shared Sub SetDataSources()
        ConnectionManager.ApplicationKey = "ZennoRiaDataStore"
        ConnectionManager.ApplicationDefaultTitle = "ZennoRia Data Store"
        ConnectionManager.ApplicationDefaultDescription = "This application connection is used by all ZennoRia design-time components."
        ConnectionManager.AddRequiredDataSourceItem("", "SQL Connection", DataSourceTypeOptions.SQLServer, "ZennoRia", "This connection is used by all design-time components and houses the business object mappings, meta-data, messaging, and localization data.")
        ConnectionManager.SetConnections()
    End Sub

    Private Shared Sub ShowGateway(ByVal e As ShowGatewayEventArgs)
        e.ShowGatewayAfterMainFormClose = False
    End Sub

    Private Shared Sub InitApplication(ByVal e As InitializingApplicationEventArgs)

        InfoBox.DefaultSpecialEffect = InfoBoxSpecialEffect.GlowBorder
        InfoBox.ErrorBoxSettings.SpecialEffect = InfoBoxSpecialEffect.Sound

        ' 1033 is the Windows locale ID for English (United States).
        Localization.MessageLocaleID = 1033
        ZennoRia.Data.CommandLineParser.LoadCommandLine(My.Application.CommandLineArgs)
        ' A non-empty Build value selects a command-line build instead of the main form. The value
        ' must parse as an Int32, or Int32.Parse throws.
        If ZennoRia.Data.CommandLineParser.GetCommandDetail("Build").Length > 0 Then
            PerformCommandLineBuild(Int32.Parse(ZennoRia.Data.CommandLineParser.GetCommandDetail("Build")))
            Exit Sub
        End If

        e.Forms.Add(GetType(DatabaseMain))

    End Sub

    Private Shared Sub PerformCommandLineBuild(ByVal profilePK As Int32)
        Dim dlg As New ProfileEditorDialog(profilePK, True)
    End Sub
End Class
