Imports MellaVik

''' <summary>
''' Each test starts in a new empty folder, before any Settings object is created.
''' </summary>
Public Class SettingsTests
    Public Sub New()
        InNewFolder()
    End Sub

    Private Shared Sub Press(ByVal dialog As Form, ByVal caption As String)
        ' Clicks the first button whose caption matches; the dialog's buttons are captioned "Ok"
        ' and "Cancel".
        dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = caption).PerformClick()
    End Sub

    Private Shared Function IsSettings(ByVal f As Form) As Boolean
        Return f.Text = "Settings"
    End Function

    <Fact>
    Public Sub StoredSettingsComeBackInTheDialog()
        Dim first As New Settings
        first.AddSetting("Download optional maps?", True)
        first.AddSetting("Nickname", "Vik")
        ' A new Settings object then reads back what StoreSettings wrote, and GetSomeSetting
        ' returns each value with its own type: the Boolean True and the String "Vik".
        first.StoreSettings()

        Dim stored As New Settings
        Assert.Equal(True, stored.GetSomeSetting("Download optional maps?"))
        Assert.Equal("Vik", stored.GetSomeSetting("Nickname"))
        Dim checkedBox As Boolean, nickname As String = Nothing
        ' A Boolean setting appears as the dialog's only CheckBox and a String setting as its only
        ' TextBox; pressing Cancel ends the modal dialog, so WithDialog returns.
        WithDialog(AddressOf stored.CreateSettings, AddressOf IsSettings,
                   Sub(f)
                       checkedBox = f.Controls.OfType(Of CheckBox)().Single().Checked
                       nickname = f.Controls.OfType(Of TextBox)().Single().Text
                       Press(f, "Cancel")
                   End Sub)
        Assert.True(checkedBox)
        Assert.Equal("Vik", nickname)
    End Sub

    <Fact>
    Public Sub OkKeepsTheChangesAndCancelDropsThem()
        Dim settings As New Settings
        settings.AddSetting("Download optional maps?", True)
        settings.AddSetting("Nickname", "Vik")
        ' A key of the form "name|min|max" with an Integer value becomes a TrackBar; with a Byte
        ' value it becomes one RadioButton per option after the name, counted from 1, so 1 checks
        ' "low" and 2 checks "castle".
        settings.AddSetting("Volume|0|10", 5)
        settings.AddSetting("Sound pack|low|high", CByte(1))
        settings.AddSetting("Map pack|harbor|castle", CByte(2))
        Dim changeAndPress = Function(caption As String) Sub(f As Form)
                                                             f.Controls.OfType(Of CheckBox)().Single().Checked = False
                                                             f.Controls.OfType(Of TextBox)().Single().Text = "Mella"
                                                             f.Controls.OfType(Of TrackBar)().Single().Value = 7
                                                             Dim options = f.Controls.OfType(Of RadioButton)().ToDictionary(Function(r) r.Text)
                                                             options("high").PerformClick()
                                                             ' Clicking "high" clears "low" but leaves "castle"
                                                             ' checked, so each Byte setting's options act as a
                                                             ' separate group.
                                                             Assert.Equal({False, True, False, True}, {options("low").Checked, options("high").Checked, options("harbor").Checked, options("castle").Checked})
                                                             Press(f, caption)
                                                         End Sub

        ' With Cancel, none of the edits in the dialog reach the settings.
        WithDialog(AddressOf settings.CreateSettings, AddressOf IsSettings, changeAndPress("Cancel"))
        Assert.Equal(True, settings.GetSomeSetting("Download optional maps?"))
        Assert.Equal("Vik", settings.GetSomeSetting("Nickname"))

        WithDialog(AddressOf settings.CreateSettings, AddressOf IsSettings, changeAndPress("Ok"))
        ' After Ok, the stored values are the edited ones, looked up by the part of the key before
        ' the first "|": Volume is 7, and Sound pack is 2, the position of "high".
        settings.StoreSettings()
        Dim stored As New Settings
        Assert.Equal(False, stored.GetSomeSetting("Download optional maps?"))
        Assert.Equal("Mella", stored.GetSomeSetting("Nickname"))
        Assert.Equal(7, stored.GetSomeSetting("Volume"))
        Assert.Equal(CByte(2), stored.GetSomeSetting("Sound pack"))
    End Sub

    <Fact>
    Public Sub ClosedDialogIsBuiltAfreshWithASliderOutsideItsRange()
        Dim settings As New Settings
        settings.AddSetting("Nickname", "Vik")
        ' The value 15 is above the range 0 to 10, and the dialog shows it as 10.
        settings.AddSetting("Volume|0|10", 15)
        Dim shown As New List(Of String)
        For Each time As Integer In {1, 2}
            WithDialog(AddressOf settings.CreateSettings, AddressOf IsSettings,
                       Sub(f)
                           ' Both openings show the same control count, so a dialog closed with
                           ' Close is built again with the same controls and not added to the old
                           ' ones.
                           shown.Add(f.Controls.Count & " controls, volume " & f.Controls.OfType(Of TrackBar)().Single().Value)
                           f.Close()
                       End Sub)
        Next
        Assert.Equal({"6 controls, volume 10", "6 controls, volume 10"}, shown)
        ' Closing the window without Ok or Cancel leaves the settings unchanged.
        Assert.Equal("Vik", settings.GetSomeSetting("Nickname"))
    End Sub
End Class
