''' <summary>
''' Keeps parallel lists of setting captions, values and value types, loaded from Settings.xml and
''' written back there, and builds a settings dialog from them at run time. Each of the three arrays
''' ends in one spare empty slot: the constructor adds it after loading, ClearSettings and
''' AddSetting keep it, and the loops in CreateSettings and StoreSettings stop before it.
''' CreateSettings picks a control for each entry by its value type and puts the entry's index in
''' the control's Tag. ButtonClicked uses that index to copy edited values back into ValueList, and
''' StoreSettings saves them.
''' </summary>
Public Class Settings
	Private WithEvents frmSet As System.Windows.Forms.Form
	Private XML As New XML("Settings.xml")
	Private SettingsList() As String
	Private ValueList() As Object
	Private TypeList() As Type
	''' <summary>
	''' Matches by substring, not equality, so the first caption that contains question wins, and a
	''' caption such as "Volume|0|100" is found by "Volume"; when nothing matches the result is
	''' Nothing.
	''' </summary>
	Public Function GetSomeSetting(ByVal question As String) As Object
		Dim i As Integer
		For i = 0 To SettingsList.GetUpperBound(0)
			If InStr(SettingsList(i), question) Then Return ValueList(i)
		Next

		Return Nothing
	End Function

	'Creates settings dialogs
	Public Sub CreateSettings()
		Dim btnOK As Button
		Dim btnCancel As Button
		Dim X, SetX, SetW As Integer
		Dim Y As Integer
		Dim cbTemp As CheckBox
		Dim lblTemp As System.Windows.Forms.Label
		Dim radTemp As System.Windows.Forms.RadioButton
		Dim SetY As Integer = 7
		Dim trbTemp As TrackBar
		Dim tmpsplit() As String
		Dim tbTemp As System.Windows.Forms.TextBox

		SetX = 15

		SetW = 414
		' A dialog shut with its close box, or one that failed partway, keeps its controls until
		' this call.
		frmSet.Controls.Clear()

		' An upper bound of 0 means only the spare slot is there, so the dialog would have no
		' entries; one default Boolean entry is added first.
		If SettingsList.GetUpperBound(0) = 0 Then
			AddSetting("Download optional maps?", False)

		End If
		Try
			' Stops one short of the upper bound to skip the spare slot.
			For X = 0 To SettingsList.GetUpperBound(0) - 1

				Select Case TypeList(X).FullName

					Case "System.String"
						' Text boxes and track bars span the full width, so a row left half-filled
						' by a check box or option group is closed first.
						If SetX <> 15 Then
							SetX = 15
							SetY += 20
						End If
						tbTemp = New System.Windows.Forms.TextBox()
						With tbTemp
							.Text = ValueList(X)
							.Tag = X
							.Size = New System.Drawing.Size(SetW - 14, 20)
							.Location = New System.Drawing.Point(SetX, SetY + 20)
						End With

						frmSet.Controls.Add(tbTemp)

						lblTemp = New System.Windows.Forms.Label()
						With lblTemp
							.AutoSize = True
							.Text = SettingsList(X)
							.Location = New System.Drawing.Point(SetX, SetY)
						End With

						frmSet.Controls.Add(lblTemp)

						SetY += 45

					Case "System.Int32"
						If SetX <> 15 Then
							SetX = 15
							SetY += 20
						End If
						trbTemp = New TrackBar()
						' A track bar caption holds its range as "label|min|max"; for
						' "Volume|0|100" the label reads Volume and the bar runs from 0 to 100.
						tmpsplit = Split(SettingsList(X), "|")
						With trbTemp
							.Size = New System.Drawing.Size(SetW - 14, 20)
							.Minimum = tmpsplit(1)
							.Maximum = tmpsplit(2)
							' TrackBar throws when the value lies outside min..max, so a stored value
							' outside them shows at the nearer end.
							.Value = Math.Min(Math.Max(CInt(ValueList(X)), .Minimum), .Maximum)
							.Tag = X
							.Location = New System.Drawing.Point(SetX, SetY + 20)
						End With

						frmSet.Controls.Add(trbTemp)
						lblTemp = New System.Windows.Forms.Label()

						With lblTemp
							.AutoSize = True
							.Text = tmpsplit(0)
							.Location = New System.Drawing.Point(SetX, SetY)
						End With

						frmSet.Controls.Add(lblTemp)

						SetY += 80

					Case "System.Boolean"

						cbTemp = New CheckBox

						With cbTemp
							.Size = New System.Drawing.Size(SettingsList(X).Length * 7 + 15, 20)
							.Text = SettingsList(X)
							.CheckState = IIf(CType(ValueList(X), Boolean), CheckState.Checked, CheckState.Unchecked)
							.Tag = X
							.Location = New System.Drawing.Point(SetX, SetY)
						End With

						frmSet.Controls.Add(cbTemp)

						' Check boxes fill two columns: the first goes at x 15, the next at SetW /
						' 2, which is 207 while SetW is still 414, and then the row advances 20.
						If SetX = 15 Then
							SetX = SetW / 2
						Else
							SetX = 15
							SetY += 20
						End If
					Case "System.Byte"
						' An option caption is "label|option1|option2|...", and the stored Byte is
						' the 1-based position of the chosen option, so for "Quality|Low|High" a
						' value of 2 checks High.
						tmpsplit = Split(SettingsList(X), "|")

						lblTemp = New System.Windows.Forms.Label

						With lblTemp
							.AutoSize = True
							.Text = tmpsplit(0)
							.Location = New System.Drawing.Point(SetX, SetY)
						End With

						frmSet.Controls.Add(lblTemp)

						For Y = 1 To tmpsplit.GetUpperBound(0)

							radTemp = New System.Windows.Forms.RadioButton

							With radTemp
								.Text = tmpsplit(Y)
								.Size = New System.Drawing.Size(tmpsplit(Y).Length * 7 + 15, 20)
								.Parent = lblTemp
								.Tag = X
								' All option buttons sit on the form, so OptionClicked checks them
								' by the group that Tag names.
								.AutoCheck = False
								AddHandler .Click, AddressOf OptionClicked
								.Location = New System.Drawing.Point(SetX, SetY + 15)
								If CByte(Y) = ValueList(X) Then

									.Checked = True
								Else
									.Checked = False
								End If
							End With

							frmSet.Controls.Add(radTemp)
							SetY += 17
						Next

						If SetX = 15 Then
							SetX = SetW / 2
						Else
							SetX = 15
							SetY += 20
						End If

				End Select
			Next X

			SetY = SetY + 60

			btnOK = New Button()
			With btnOK
				.Text = "Ok"
				.Size = New System.Drawing.Size(40, 23)
				.FlatStyle = System.Windows.Forms.FlatStyle.Flat
				.Location = New System.Drawing.Point((SetW - 50), SetY - 30)
			End With

			AddHandler btnOK.Click, AddressOf ButtonClicked

			frmSet.Controls.Add(btnOK)

			btnCancel = New Button()

			With btnCancel
				.Text = "Cancel"
				.Size = New System.Drawing.Size(80, 23)
				.FlatStyle = System.Windows.Forms.FlatStyle.Flat
				.Location = New System.Drawing.Point((SetW - 140), SetY - 30)
			End With

			AddHandler btnCancel.Click, AddressOf ButtonClicked

			frmSet.Controls.Add(btnCancel)


			' Widens the form to the right edge of its widest control plus a 15 pixel margin; the
			' buttons were placed from the starting width.
			For X = 0 To frmSet.Controls.Count - 1
				If frmSet.Controls(X).Location.X + frmSet.Controls(X).Size.Width + 15 > SetW Then
					SetW = frmSet.Controls(X).Location.X + frmSet.Controls(X).Size.Width + 15
				End If
			Next

			frmSet.Icon = Defines.Icon
			frmSet.Text = "Settings"
			frmSet.MaximizeBox = False
			frmSet.MinimizeBox = False
			frmSet.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
			frmSet.Width = SetW
			frmSet.Height = SetY + 30
			frmSet.ShowDialog()
		Catch
			' Any failure while building or showing the dialog discards every setting, keeps only
			' the default entry and builds the dialog again from that.
			ClearSettings()
			AddSetting("Download optional maps?", False)

			CreateSettings()
		End Try
	End Sub
	''' <summary>
	''' Option buttons have AutoCheck off, so this checks the clicked button and unchecks every
	''' other button whose Tag names the same setting.
	''' </summary>
	Private Sub OptionClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
		For Each ctl As Control In frmSet.Controls
			If TypeOf ctl Is System.Windows.Forms.RadioButton AndAlso ctl.Tag = sender.Tag Then CType(ctl, System.Windows.Forms.RadioButton).Checked = ctl Is sender
		Next
	End Sub
	Public Sub ClearSettings()
		' Leaves each list with only the empty spare slot that AddSetting fills next.
		ReDim SettingsList(0), ValueList(0), TypeList(0)
	End Sub
	''' <summary>
	''' OK first puts the values of the dialog's controls, which carry their setting's index in Tag,
	''' back into ValueList for StoreSettings; Cancel drops them. Both then empty, close and replace
	''' the form, so the next CreateSettings starts fresh. Clicks on the form itself match neither
	''' caption.
	''' </summary>
	Private Sub ButtonClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles frmSet.Click
		Try
			Select Case sender.text.toupper
				Case "CANCEL"
					frmSet.Controls.Clear()
					frmSet.Close()
					frmSet = New System.Windows.Forms.Form()

				Case "OK"
					For Each ctl As Control In frmSet.Controls
						If TypeOf ctl Is CheckBox Then
							ValueList(ctl.Tag) = CType(ctl, CheckBox).Checked
						ElseIf TypeOf ctl Is System.Windows.Forms.TextBox Then
							ValueList(ctl.Tag) = ctl.Text
						ElseIf TypeOf ctl Is TrackBar Then
							ValueList(ctl.Tag) = CType(ctl, TrackBar).Value
						ElseIf TypeOf ctl Is System.Windows.Forms.RadioButton AndAlso CType(ctl, System.Windows.Forms.RadioButton).Checked Then
							' IndexOf finds the option in the split caption, where index 0 is the
							' label, so the first option stores 1, the same numbering
							' CreateSettings checks.
							ValueList(ctl.Tag) = CByte(Array.IndexOf(Split(SettingsList(ctl.Tag), "|"), ctl.Text))
						End If
					Next
					frmSet.Controls.Clear()
					frmSet.Close()
					frmSet = New System.Windows.Forms.Form()
			End Select
		Catch except As Exception
		End Try

	End Sub
	Public Sub New()
		frmSet = New System.Windows.Forms.Form()
		ReDim SettingsList(0) ' Initialize with 1 to prevent problems in other functions
		ReDim ValueList(0) ' Initialize with 1 to prevent problems during value access
		ReDim TypeList(0) ' Initialize with 1 to prevent problems during typecheck access
		If XML.GetAllSettings(ValueList, SettingsList, TypeList) Then
			' The stored lists come without the spare slot.
			ReDim Preserve SettingsList(SettingsList.GetUpperBound(0) + 1), ValueList(ValueList.GetUpperBound(0) + 1), TypeList(TypeList.GetUpperBound(0) + 1)
		End If
	End Sub

	'Stores all settings
	Public Sub StoreSettings()
		Dim i As Integer
		' Writes every entry except the spare slot to the Settings section, passing along each
		' one's recorded type.
		For i = 0 To SettingsList.GetUpperBound(0) - 1
			XML.WriteSettings("Settings", SettingsList(i), ValueList(i), TypeList(i))
		Next i
	End Sub

	
	'Resizes Arrays to add a Setting
	Public Sub AddSetting(ByVal question As String, ByRef value As Object)
		' The last slot of each list is spare: the new entry goes into it and the list then grows
		' by one, so the spare slot stays at the end.
		If question = "" Then Exit Sub
		SettingsList(SettingsList.GetUpperBound(0)) = question
		ReDim Preserve SettingsList(SettingsList.GetUpperBound(0) + 1)
		ValueList(ValueList.GetUpperBound(0)) = value
		ReDim Preserve ValueList(ValueList.GetUpperBound(0) + 1)
		TypeList(TypeList.GetUpperBound(0)) = value.GetType

		ReDim Preserve TypeList(TypeList.GetUpperBound(0) + 1)
	End Sub
End Class
