' The settings file AppSettings.xml beside PMClassLib.dll, through the program's own clsSettings.
Imports PMClassLib

Public Class SettingsTests

    <Fact>
    Public Sub NewInstallCreatesTheFileAndAClosedValueIsReadBackByANewInstance()
        Dim file = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(clsSettings).Assembly.Location), "AppSettings.xml")
        Dim saved As String = If(IO.File.Exists(file), IO.File.ReadAllText(file), Nothing)
        Dim wasService = SystemGlobals.IsService
        Try
            IO.File.Delete(file)
            SystemGlobals.IsService = True ' a service gets no server dialog on a new install
            Dim first As New clsSettings
            Assert.True(IO.File.Exists(file))
            ' The new-install flag is up only while the file is made; later readers use the file.
            Assert.False(CBool(GetType(clsSettings).Assembly.GetType("PMClassLib.AppGlobals").GetField("blnNewSettings").GetValue(Nothing)))

            first.Item("ServerName") = "TestServer"
            Dim unsaved As New clsSettings
            Assert.Null(unsaved("ServerName")) ' nothing reaches the file before Close
            first.Close()
            Assert.Equal("TestServer", New clsSettings().OptionValue("ServerName"))
        Finally
            SystemGlobals.IsService = wasService
            If saved IsNot Nothing Then IO.File.WriteAllText(file, saved)
        End Try
    End Sub

End Class
