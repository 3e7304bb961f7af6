' Presents parsed results on the main form: it colours grid cells that fall outside limits taken
' from the polThreshold, polDuration and related controls, turns numeric codes from tests into
' readable words, and converts connection and ipconfig text into HTML fragments. highlightRows
' reads DataGridView1 by fixed column indexes, so it depends on the grid's column order. porter
' formats one connection line as an <li> item. ipconfig and recursiveIPconfig walk every
' occurrence of a label in a text block and join the values with <BR>.
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

	Public Sub highlightRows()
		' Every cell is reset to white first so that colouring from an earlier pass doesn't linger
		' on cells that now pass.
		For iRow = 0 To DataGridView1.RowCount - 1
			For iCol = 0 To DataGridView1.ColumnCount - 1
				DataGridView1.Item(iCol, iRow).Style.BackColor = Color.White
			Next
		Next

		For i = 0 To DataGridView1.RowCount - 1
			' Adding 0 forces the cell value and the control value to numbers before comparing.
			' With polThreshold at 5, values 0 and 6 turn coral while 1 through 5 stay white.
			If (DataGridView1.Item(5, i).Value + 0) < 1 Or (DataGridView1.Item(5, i).Value + 0) > polThreshold.Value + 0 Then
				DataGridView1.Item(5, i).Style.BackColor = Color.Coral
			End If

			If (DataGridView1.Item(7, i).Value + 0) < 1 Or (DataGridView1.Item(7, i).Value + 0) > polThreshold.Value + 0 Then
				DataGridView1.Item(7, i).Style.BackColor = Color.Coral
			End If

			' Columns 6, 8, 9, 10, 13 to 16 have only a lower bound, unlike columns 5, 7, 11 and
			' 12, which also have an upper one.
			If (DataGridView1.Item(6, i).Value + 0) < polDuration.Value + 0 Then
				DataGridView1.Item(6, i).Style.BackColor = Color.Coral
			End If

			If (DataGridView1.Item(8, i).Value + 0) < polDuration.Value + 0 Then
				DataGridView1.Item(8, i).Style.BackColor = Color.Coral
			End If

			If (DataGridView1.Item(9, i).Value + 0) < polMinLen.Value + 0 Then
				DataGridView1.Item(9, i).Style.BackColor = Color.Coral
			End If

			If (DataGridView1.Item(10, i).Value + 0) < polMinLen.Value + 0 Then
				DataGridView1.Item(10, i).Style.BackColor = Color.Coral
			End If

			If (DataGridView1.Item(11, i).Value + 0) < 1 Or (DataGridView1.Item(11, i).Value + 0) > polMaxAge.Value + 0 Then
				DataGridView1.Item(11, i).Style.BackColor = Color.Coral
			End If

			If (DataGridView1.Item(12, i).Value + 0) < 1 Or (DataGridView1.Item(12, i).Value + 0) > polMaxAge.Value + 0 Then
				DataGridView1.Item(12, i).Style.BackColor = Color.Coral
			End If

			If (DataGridView1.Item(13, i).Value + 0) < polMinAge.Value + 0 Then
				DataGridView1.Item(13, i).Style.BackColor = Color.Coral
			End If

			If (DataGridView1.Item(14, i).Value + 0) < polMinAge.Value + 0 Then
				DataGridView1.Item(14, i).Style.BackColor = Color.Coral
			End If

			If (DataGridView1.Item(15, i).Value + 0) < polHist.Value + 0 Then
				DataGridView1.Item(15, i).Style.BackColor = Color.Coral
			End If

			If (DataGridView1.Item(16, i).Value + 0) < polHist.Value + 0 Then
				DataGridView1.Item(16, i).Style.BackColor = Color.Coral
			End If

			' Appending a space before Trim lets a null cell compare as an empty string. Both
			' cells are flagged together only when column 41 is blank and column 42 reads exactly
			' No.
			If Trim(DataGridView1.Item(41, i).Value & " ") = "" And Trim(DataGridView1.Item(42, i).Value & " ") = "No" Then
				DataGridView1.Item(41, i).Style.BackColor = Color.Coral
				DataGridView1.Item(42, i).Style.BackColor = Color.Coral
			End If
		Next
	End Sub

	''' <summary>
	''' Returns Yes for a code of 1 and No for 2. Any other code, or a non-numeric index, falls
	''' through and returns Nothing.
	''' </summary>
	Function yesno(ByVal testnum) As Object
		If IsNumeric(testnum) Then
			If IsNumeric(tests(testnum)) Then
				If tests(Trim(testnum)) & "" = "1" Then
					Return "Yes"
				End If
				If tests(Trim(testnum)) & "" = "2" Then
					Return "No"
				End If
			End If
		End If
	End Function
	''' <summary>
	''' Values other than Yes or No are returned unchanged.
	''' </summary>
	Function invertYesNo(ByVal yesno) As Object
		If yesno = "Yes" Then
			yesno = "No"
		ElseIf yesno = "No" Then
			yesno = "Yes"
		End If
		Return yesno
	End Function
	''' <summary>
	''' Maps codes 0 to 3 to the four audit wordings. Any other code returns Nothing.
	''' </summary>
	Function auditval(ByVal testnum) As Object
		If IsNumeric(testnum) Then
			If IsNumeric(tests(testnum)) Then
				If Trim(tests(testnum)) & "" = "0" Then
					Return "none"
				End If
				If Trim(tests(testnum)) & "" = "1" Then
					Return "successful only"
				End If
				If Trim(tests(testnum)) & "" = "2" Then
					Return "unsuccessful only"
				End If
				If Trim(tests(testnum)) & "" = "3" Then
					Return "all"
				End If
			End If
		End If
	End Function

	Private Sub txtFileName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFileName.TextChanged
		If My.Computer.FileSystem.FileExists(txtFileName.Text) Then
			cmdStart.Enabled = True
			lblStatus.Text = "Click the ""Analyze"" button to start"
			cmdFolderAnalyze.Enabled = True
		Else
			cmdStart.Enabled = False
			lblStatus.Text = "File doesn't exist"
		End If
	End Sub

	Function porter(ByVal statline) As Object
		Dim port As String
		Dim service As Object = ""
		porter = ""
		If statline <> "" Then
			Dim logentry() As Object
			' Splitting on a single space means the four fields must be separated by single
			' spaces. Repeated spaces add empty entries, and the count check then skips the line.
			logentry = Split(Trim(statline), " ")
			If UBound(logentry) = 3 Then
				If InStr(1, logentry(1), ":") > 0 Then
					' The port is everything after the last colon.
					port = Mid(logentry(1), InStrRev(logentry(1), ":") + 1)
					Select Case LCase(logentry(0))
						Case "tcp"
							service = translatePort(port & ".0")
						Case "udp"
							service = translatePort(port & ".1")
						Case Else
							service = port
					End Select
					If Trim(UCase(logentry(3))) = "LISTENING" Then
						porter = porter & "<li>The server was waiting for connections on " & logentry(1) & " for " & service & "."
					End If
					If Trim(UCase(logentry(3))) = "ESTABLISHED" Then
						porter = porter & "<li>The server had established a connection on " & logentry(1) & " for " & service & " with " & logentry(2) & "."
					End If
				End If
			End If
		End If
	End Function

	Function ipconfig(ByVal contents, ByVal liner) As Object
		Dim startpointer As Integer
		Dim value As String
		' Only contents is lower-cased for the search, so liner must be passed in lower case to
		' match.
		If InStr(1, LCase(contents), liner) > 0 Then
			value = Mid(contents, InStr(1, LCase(contents), liner))
			startpointer = InStr(1, LCase(contents), liner)
			value = Mid(value, 1, InStr(value & Chr(13) & Chr(10), Chr(13) & Chr(10)))
			value = Mid(value, InStr(value, ":") + 1)
			'this takes care of ipconfig /all... gawd...
			If InStr(startpointer + 1, LCase(contents), liner) > 0 Then
				value = value & recursiveIPconfig(contents, liner, startpointer + 1)
			End If
			Return value & "<BR>"
		Else
			' __NONE__ marks that the label was absent.
			Return "__NONE__"
		End If
	End Function
	Function recursiveIPconfig(ByVal contents, ByVal liner, ByVal laststart) As Object
		Dim value As String
		' This test searches from the start, so it holds whenever the label appears at all. The
		' real search for the next match begins at laststart.
		If InStr(1, LCase(contents), liner) > 0 Then
			value = Mid(contents, InStr(laststart, LCase(contents), liner))
			laststart = InStr(laststart, LCase(contents), liner)
			value = Mid(value, 1, InStr(value & Chr(13) & Chr(10), Chr(13) & Chr(10)))
			value = Mid(value, InStr(value, ":") + 1)
			'this takes care of ipconfig /all... gawd...
			If InStr(laststart + 1, LCase(contents), liner) > 0 Then
				value = value & recursiveIPconfig(contents, liner, laststart + 1)
			End If
			Return "<BR>" & Trim(value)
		Else
			Return ""
		End If
	End Function
End Class
