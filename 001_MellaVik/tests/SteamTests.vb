Imports Microsoft.Win32
Imports MellaVik

Public Class SteamTests
    <Fact>
    Public Sub SteamPathComesFromTheRegistry()
        Const steam As String = "Software\Valve\Steam"
        Dim installed As Object = Registry.CurrentUser.CreateSubKey(steam).GetValue("SteamExe")
        Registry.CurrentUser.CreateSubKey(steam).SetValue("SteamExe", "/opt/steam/steam.sh")
        Try
            Assert.Equal("/opt/steam/steam.sh", GetSteamDir())
        Finally
            ' GetSteamDir closes the key, and Mono then refuses the handles opened before it.
            If installed IsNot Nothing Then Registry.CurrentUser.CreateSubKey(steam).SetValue("SteamExe", installed)
        End Try
    End Sub
End Class
