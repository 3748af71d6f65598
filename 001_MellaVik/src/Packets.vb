''' <summary>
''' Polls a server message feed on a background thread and prints each message to the console.
''' StartServer calls StartSVR, then starts Listen, which takes messages from GetSVR until it
''' reports an amount of zero, hands each to HandleData, and sleeps 20 seconds before polling again;
''' after an exception it drains the feed once more and returns. HandleData reads the first four
''' characters as a case-insensitive packet type and the text from the sixth character on as the
''' message.
''' </summary>
Public Class Packets
	Dim Listening As Boolean
	Dim ListenThread As System.Threading.Thread
	Public Sub StartServer()
		StartSVR()
		ListenThread = New System.Threading.Thread(AddressOf Me.Listen)
		ListenThread.IsBackground = True
		ListenThread.Name = "Listen"
		ListenThread.Start()
	End Sub
	Public Sub Listen()
		Dim mymessage() As Char = Nothing
		Dim amount As Long = 0
		Try
			While 1
				Do
					Call GetSVR(mymessage, amount)
					HandleData(mymessage)
				Loop Until amount = 0

				System.Threading.Thread.Sleep(20000)
			End While
		Catch Except As Exception
			MsgBox(Except.ToString())
			Try
				Do
					Call GetSVR(mymessage, amount)
					HandleData(mymessage)
				Loop Until amount = 0
			Catch
			End Try
		End Try
	End Sub

	Private Sub HandleData(byval data as String)
		If data = "" Then
		Else
			Try
				' Data shorter than five characters makes Substring throw, and the empty Catch
				' drops it.
				Dim packet As String = data.Substring(0, 4).toupper
				Dim message As String = data.Substring(5)
								
				Select Case packet
					Case "CONN"
						ConsolePrint("The server you are playing on would like you to know: ")
						ConsoleAppend(message)
					Case "BEAT"
						ConsolePrint("The server you are playing on would like you to know: ")
						ConsoleAppend(message)
					Case "ECHO"
						ConsolePrint("The server you are playing on would like you to know: ")
						ConsoleAppend(message)
					Case "STAT"
						sStats.AddStat(message)
						ConsolePrint("The server you are playing on would like you to know: ")
						ConsoleAppend(message)
				End Select
			Catch
			End Try
		End If
	End sub
End Class
