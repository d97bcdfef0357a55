Partial Public NotInheritable Class MainForm2
	Inherits Form

	'Configurazione e documento XML delle impostazioni

	'Lettura delle quotazioni e disposizione delle etichette
	Private Sub ArrangeControls()
		Dim quote1(), quote2(), quote3(), quote4(), quote5() As String
		Dim request1, request2, request3, request4, request5 As Object

		'Prima quotazione
		Dim helper1 As Object = CopyObjectValue(CreateComObject(StringTable.GetString(342391922), String.Empty))
		request1 = CopyObjectValue(CreateComObject(StringTable.GetString(342391933), String.Empty))
		LateSetMember(helper1, Nothing, StringTable.GetString(342391832), New Object() {StringTable.GetString(342391849)}, Nothing, Nothing)
		LateCallMember(request1, Nothing, StringTable.GetString(342392189), New Object() {StringTable.GetString(342392072), StringTable.GetString(342391564), True}, Nothing, Nothing, Nothing, True)
		LateCallMember(request1, Nothing, StringTable.GetString(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
		' There is no limit on this wait: it loops until the read value equals 4, and
		' ProcessMessages keeps the window handling input meanwhile, so other handlers can run
		' before this method goes on.
		Do While IsNotEqualCondition(LateGetMember(request1, Nothing, StringTable.GetString(342392302), New Object() {}, Nothing, Nothing, Nothing), 4, False)
			ProcessMessages()
		Loop
		Try
			Dim responseText1 As String = LateGetMember(request1, Nothing, StringTable.GetString(342392247), New Object() {}, Nothing, Nothing, Nothing).ToString()
			' Text is taken from five characters past the start of the first match; a match at 120
			' gives a body starting at 125.
			Dim body1 As Object = SubstringFrom(responseText1, IndexOfText(responseText1, StringTable.GetString(342392138)) + 5)
			' The text is cut at the first end marker, two strings are removed, and the rest is split
			' with no limit on pieces (-1) and a case-sensitive compare. Indexes 0 to 2 are read
			' below, so fewer than three pieces throw IndexOutOfRangeException, and the Catch then
			' leaves this label as it was while the other labels are still updated.
			quote1 = SplitText(ReplaceText(ReplaceText(TruncateAt(body1, IndexOfText(body1, StringTable.GetString(342392150))), StringTable.GetString(342392157), String.Empty), StringTable.GetString(342392169), String.Empty), StringTable.GetString(342392181), -1, CompareMethod.Binary)
			' A fall (below zero) is green and a rise is red; only a rise prefixes pieces 1 and 2.
			' Exactly zero is black with no suffix or prefix.
			If ParseDouble(quote1(2)) < 0 Then
				SetForeColor(ReadNoteText(Me), GetGreenColor())
				quote1(0) = ConcatStrings(quote1(0), StringTable.GetString(342392202))
			ElseIf ParseDouble(quote1(2)) > 0 Then
				SetForeColor(ReadNoteText(Me), GetRedColor())
				quote1(0) = ConcatStrings(quote1(0), StringTable.GetString(342392319))
				quote1(1) = ConcatStrings(StringTable.GetString(342391939), quote1(1))
				quote1(2) = ConcatStrings(StringTable.GetString(342391939), quote1(2))
			Else
				SetForeColor(ReadNoteText(Me), GetBlackColor())
			End If
			' The label shows piece 2 before piece 1, so the order in this array sets the display
			' order.
			SetLabelText(ReadNoteText(Me), ConcatLines(New String() {StringTable.GetString(342392209), quote1(0), StringTable.GetString(342392230), quote1(2), StringTable.GetString(342392230), quote1(1), StringTable.GetString(342392239)}))
		Catch ex As Exception
		End Try

		'Seconda quotazione
		Dim helper2 As Object = CopyObjectValue(CreateComObject(StringTable.GetString(342391922), String.Empty))
		request2 = CopyObjectValue(CreateComObject(StringTable.GetString(342391933), String.Empty))
		LateSetMember(helper2, Nothing, StringTable.GetString(342391832), New Object() {StringTable.GetString(342391849)}, Nothing, Nothing)
		LateCallMember(request2, Nothing, StringTable.GetString(342392189), New Object() {StringTable.GetString(342392072), StringTable.GetString(342391728), True}, Nothing, Nothing, Nothing, True)
		LateCallMember(request2, Nothing, StringTable.GetString(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
		Do While IsNotEqualCondition(LateGetMember(request2, Nothing, StringTable.GetString(342392302), New Object() {}, Nothing, Nothing, Nothing), 4, False)
			ProcessMessages()
		Loop
		Try
			Dim responseText2 As String = LateGetMember(request2, Nothing, StringTable.GetString(342392247), New Object() {}, Nothing, Nothing, Nothing).ToString()
			Dim body2 As Object = SubstringFrom(responseText2, IndexOfText(responseText2, StringTable.GetString(342392138)) + 5)
			quote2 = SplitText(ReplaceText(ReplaceText(TruncateAt(body2, IndexOfText(body2, StringTable.GetString(342392150))), StringTable.GetString(342392157), String.Empty), StringTable.GetString(342392169), String.Empty), StringTable.GetString(342392181), -1, CompareMethod.Binary)
			If ParseDouble(quote2(2)) < 0 Then
				SetForeColor(ReadStatusText(Me), GetGreenColor())
				quote2(0) = ConcatStrings(quote2(0), StringTable.GetString(342392202))
			ElseIf ParseDouble(quote2(2)) > 0 Then
				SetForeColor(ReadStatusText(Me), GetRedColor())
				quote2(0) = ConcatStrings(quote2(0), StringTable.GetString(342392319))
				quote2(1) = ConcatStrings(StringTable.GetString(342391939), quote2(1))
				quote2(2) = ConcatStrings(StringTable.GetString(342391939), quote2(2))
			Else
				SetForeColor(ReadStatusText(Me), GetBlackColor())
			End If
			' This label starts 40 pixels past the first label's content width and takes the first
			' label's Y to stay on its row. The width is read after the first label's text is set, so
			' the text must come first.
			SetLocation(ReadStatusText(Me), New Point(GetContentWidth(ReadNoteText(Me)) + 40, GetLocation(ReadNoteText(Me)).Y))
			SetLabelText(ReadStatusText(Me), ConcatLines(New String() {StringTable.GetString(342391751), quote2(0), StringTable.GetString(342392230), quote2(2), StringTable.GetString(342392230), quote2(1), StringTable.GetString(342392239)}))
		Catch ex As Exception
		End Try

		'Terza quotazione
		Dim helper3 As Object = CopyObjectValue(CreateComObject(StringTable.GetString(342391922), String.Empty))
		request3 = CopyObjectValue(CreateComObject(StringTable.GetString(342391933), String.Empty))
		LateSetMember(helper3, Nothing, StringTable.GetString(342391832), New Object() {StringTable.GetString(342391849)}, Nothing, Nothing)
		LateCallMember(request3, Nothing, StringTable.GetString(342392189), New Object() {StringTable.GetString(342392072), StringTable.GetString(342391764), True}, Nothing, Nothing, Nothing, True)
		LateCallMember(request3, Nothing, StringTable.GetString(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
		Do While IsNotEqualCondition(LateGetMember(request3, Nothing, StringTable.GetString(342392302), New Object() {}, Nothing, Nothing, Nothing), 4, False)
			ProcessMessages()
		Loop
		Try
			Dim responseText3 As String = LateGetMember(request3, Nothing, StringTable.GetString(342392247), New Object() {}, Nothing, Nothing, Nothing).ToString()
			Dim body3 As Object = SubstringFrom(responseText3, IndexOfText(responseText3, StringTable.GetString(342392138)) + 5)
			quote3 = SplitText(ReplaceText(ReplaceText(TruncateAt(body3, IndexOfText(body3, StringTable.GetString(342392150))), StringTable.GetString(342392157), String.Empty), StringTable.GetString(342392169), String.Empty), StringTable.GetString(342392181), -1, CompareMethod.Binary)
			If ParseDouble(quote3(2)) < 0 Then
				SetForeColor(ReadMessageText(Me), GetGreenColor())
				quote3(0) = ConcatStrings(quote3(0), StringTable.GetString(342392202))
			ElseIf ParseDouble(quote3(2)) > 0 Then
				SetForeColor(ReadMessageText(Me), GetRedColor())
				quote3(0) = ConcatStrings(quote3(0), StringTable.GetString(342392319))
				quote3(1) = ConcatStrings(StringTable.GetString(342391939), quote3(1))
				quote3(2) = ConcatStrings(StringTable.GetString(342391939), quote3(2))
			Else
				SetForeColor(ReadMessageText(Me), GetBlackColor())
			End If
			' Each later label adds 20 more to the fixed offset: widths 100 and 120 place this label
			' at X = 280. Unlike the second label, it keeps its own Y.
			SetLocation(ReadMessageText(Me), New Point(GetContentWidth(ReadNoteText(Me)) + GetContentWidth(ReadStatusText(Me)) + 60, GetLocation(ReadMessageText(Me)).Y))
			SetLabelText(ReadMessageText(Me), ConcatLines(New String() {StringTable.GetString(342391862), quote3(0), StringTable.GetString(342392230), quote3(2), StringTable.GetString(342392230), quote3(1), StringTable.GetString(342392239)}))
		Catch ex As Exception
		End Try

		'Quarta quotazione
		Dim helper4 As Object = CopyObjectValue(CreateComObject(StringTable.GetString(342391922), String.Empty))
		request4 = CopyObjectValue(CreateComObject(StringTable.GetString(342391933), String.Empty))
		LateSetMember(helper4, Nothing, StringTable.GetString(342391832), New Object() {StringTable.GetString(342391849)}, Nothing, Nothing)
		LateCallMember(request4, Nothing, StringTable.GetString(342392189), New Object() {StringTable.GetString(342392072), StringTable.GetString(342392086), True}, Nothing, Nothing, Nothing, True)
		LateCallMember(request4, Nothing, StringTable.GetString(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
		Do While IsNotEqualCondition(LateGetMember(request4, Nothing, StringTable.GetString(342392302), New Object() {}, Nothing, Nothing, Nothing), 4, False)
			ProcessMessages()
		Loop
		Try
			Dim responseText4 As String = LateGetMember(request4, Nothing, StringTable.GetString(342392247), New Object() {}, Nothing, Nothing, Nothing).ToString()
			Dim body4 As Object = SubstringFrom(responseText4, IndexOfText(responseText4, StringTable.GetString(342392138)) + 5)
			quote4 = SplitText(ReplaceText(ReplaceText(TruncateAt(body4, IndexOfText(body4, StringTable.GetString(342392150))), StringTable.GetString(342392157), String.Empty), StringTable.GetString(342392169), String.Empty), StringTable.GetString(342392181), -1, CompareMethod.Binary)
			If ParseDouble(quote4(2)) < 0 Then
				SetForeColor(ReadDetailText(Me), GetGreenColor())
				quote4(0) = ConcatStrings(quote4(0), StringTable.GetString(342392202))
			ElseIf ParseDouble(quote4(2)) > 0 Then
				SetForeColor(ReadDetailText(Me), GetRedColor())
				quote4(0) = ConcatStrings(quote4(0), StringTable.GetString(342392319))
				quote4(1) = ConcatStrings(StringTable.GetString(342391939), quote4(1))
				quote4(2) = ConcatStrings(StringTable.GetString(342391939), quote4(2))
			Else
				SetForeColor(ReadDetailText(Me), GetBlackColor())
			End If
			' The widths of all earlier labels are summed, so their text must already be set; this
			' label's own width is not used, so its position can be set before its text.
			SetLocation(ReadDetailText(Me), New Point(GetContentWidth(ReadNoteText(Me)) + GetContentWidth(ReadStatusText(Me)) + GetContentWidth(ReadMessageText(Me)) + 80, GetLocation(ReadDetailText(Me)).Y))
			SetLabelText(ReadDetailText(Me), ConcatLines(New String() {StringTable.GetString(342391528), quote4(0), StringTable.GetString(342392230), quote4(2), StringTable.GetString(342392230), quote4(1), StringTable.GetString(342392239)}))
		Catch ex As Exception
		End Try

		'Quinta quotazione
		Dim helper5 As Object = CopyObjectValue(CreateComObject(StringTable.GetString(342391922), String.Empty))
		request5 = CopyObjectValue(CreateComObject(StringTable.GetString(342391933), String.Empty))
		LateSetMember(helper5, Nothing, StringTable.GetString(342391832), New Object() {StringTable.GetString(342391849)}, Nothing, Nothing)
		LateCallMember(request5, Nothing, StringTable.GetString(342392189), New Object() {StringTable.GetString(342392072), StringTable.GetString(342391958), True}, Nothing, Nothing, Nothing, True)
		LateCallMember(request5, Nothing, StringTable.GetString(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
		Do While IsNotEqualCondition(LateGetMember(request5, Nothing, StringTable.GetString(342392302), New Object() {}, Nothing, Nothing, Nothing), 4, False)
			ProcessMessages()
		Loop
		Try
			Dim responseText5 As String = LateGetMember(request5, Nothing, StringTable.GetString(342392247), New Object() {}, Nothing, Nothing, Nothing).ToString()
			Dim body5 As Object = SubstringFrom(responseText5, IndexOfText(responseText5, StringTable.GetString(342392138)) + 5)
			quote5 = SplitText(ReplaceText(ReplaceText(TruncateAt(body5, IndexOfText(body5, StringTable.GetString(342392150))), StringTable.GetString(342392157), String.Empty), StringTable.GetString(342392169), String.Empty), StringTable.GetString(342392181), -1, CompareMethod.Binary)
			If ParseDouble(quote5(2)) < 0 Then
				SetForeColor(ReadNameText(Me), GetGreenColor())
				quote5(0) = ConcatStrings(quote5(0), StringTable.GetString(342392202))
			ElseIf ParseDouble(quote5(2)) > 0 Then
				SetForeColor(ReadNameText(Me), GetRedColor())
				quote5(0) = ConcatStrings(quote5(0), StringTable.GetString(342392319))
				quote5(1) = ConcatStrings(StringTable.GetString(342391939), quote5(1))
				quote5(2) = ConcatStrings(StringTable.GetString(342391939), quote5(2))
			Else
				SetForeColor(ReadNameText(Me), GetBlackColor())
			End If
			' The offset here is 100, following the 40, 60, 80 pattern.
			SetLocation(ReadNameText(Me), New Point(GetContentWidth(ReadNoteText(Me)) + GetContentWidth(ReadStatusText(Me)) + GetContentWidth(ReadMessageText(Me)) + GetContentWidth(ReadDetailText(Me)) + 100, GetLocation(ReadNameText(Me)).Y))
			SetLabelText(ReadNameText(Me), ConcatLines(New String() {StringTable.GetString(342392050), quote5(0), StringTable.GetString(342392230), quote5(2), StringTable.GetString(342392230), quote5(1), StringTable.GetString(342392239)}))
		Catch ex As Exception
		End Try
	End Sub

	'Caricamento del documento delle impostazioni
	Public Sub LoadSettings()
		' A new document replaces any earlier one on every call, even if loading then fails.
		SettingsDocument = New System.Xml.XmlDocument()
		Try
			Dim arguments As Object() = New Object() {Config.SettingsFile}
			' copyBack(0) reports whether the late-bound call wrote back to the by-reference
			' argument; only then is the value copied into Config.SettingsFile.
			Dim copyBack As Boolean() = New Boolean() {True}
			LateCallMember(SettingsDocument, Nothing, StringTable.GetString(342391551), arguments, Nothing, Nothing, copyBack, True)
			If copyBack(0) Then
				Config.SettingsFile = CopyObjectValue(arguments(0))
			End If
		Catch ex As Exception
			' A load failure is only shown as a critical message. Execution continues with the new
			' document, which may still be empty.
			ShowMessage(ConcatStrings(StringTable.GetString(342391434), ReadErrorMessage(ex)), MsgBoxStyle.Critical, StringTable.GetString(342391453))
		End Try
		' This runs whether or not loading succeeded, so BuildFundRows must cope with an empty
		' settings document.
		InvokeOnControl(Me, New LayoutCallback(AddressOf BuildFundRows))
	End Sub
End Class
