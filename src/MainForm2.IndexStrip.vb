' Fills a strip of five quote labels and loads the holdings document for this form.
' UpdateIndexStrip runs five near-identical sections in order. Each section creates late-bound
' objects with CreateObject, calls two methods on the request object, and polls one of its
' properties until it equals 4. It then cuts three fields out of the returned text, colors and
' rewrites one label, and places that label after the ones before it. InvokeUpdateIndexStrip moves
' that work onto the form's thread, while LoadHoldings refills HoldingsDocument from
' Config.HoldingsPath and then has BuildFundRows run on that thread.
Partial Public NotInheritable Class MainForm2
	Inherits Form

	'Lettura delle quotazioni e disposizione delle etichette
	Private Sub UpdateIndexStrip()
		Dim quote1(), quote2(), quote3(), quote4(), quote5() As String
		Dim request1, request2, request3, request4, request5 As Object

		'Prima quotazione
		Dim helper1 As Object = CreateObject(StringTable.GetString(342391922), String.Empty)
		request1 = CreateObject(StringTable.GetString(342391933), String.Empty)
		NewLateBinding.LateSet(helper1, Nothing, StringTable.GetString(342391832), New Object() {StringTable.GetString(342391849)}, Nothing, Nothing)
		' The five sections differ only in this call's second argument, the label they write, that
		' label's leading text and, from the second section on, the position formula; every other
		' string is shared.
		NewLateBinding.LateCall(request1, Nothing, StringTable.GetString(342392189), New Object() {StringTable.GetString(342392072), StringTable.GetString(342391564), True}, Nothing, Nothing, Nothing, True)
		' New Object(0) {} passes one argument whose value is Nothing. Nothing before the Try is
		' guarded, so an exception from CreateObject or these late-bound calls leaves
		' UpdateIndexStrip at once and the later labels are not updated.
		NewLateBinding.LateCall(request1, Nothing, StringTable.GetString(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
		' There is no limit on this wait: it loops until the read value equals 4, and
		' Application.DoEvents keeps the window handling input meanwhile, so other handlers can
		' run before this method goes on.
		Do While NewLateBinding.LateGet(request1, Nothing, StringTable.GetString(342392302), New Object() {}, Nothing, Nothing, Nothing) <> 4
			Application.DoEvents()
		Loop
		Try
			' If the property read here returns Nothing, ToString throws, and the Catch leaves the
			' label unchanged.
			Dim responseText1 As String = NewLateBinding.LateGet(request1, Nothing, StringTable.GetString(342392247), New Object() {}, Nothing, Nothing, Nothing).ToString()
			' body1 is typed Object, so the Substring and IndexOf calls made on it below are
			' resolved late-bound. If the start marker is missing, IndexOf returns -1 and the cut
			' starts at index 4 instead of throwing.
			Dim body1 As Object = responseText1.Substring(responseText1.IndexOf(StringTable.GetString(342392138)) + 5)
			' The text is cut at the first end marker, two strings are removed, and the rest is split
			' with no limit on pieces (-1) and a case-sensitive compare. Indexes 0 to 2 are read
			' below, so fewer than three pieces throw IndexOutOfRangeException, and the Catch then
			' leaves this label as it was while the other labels are still updated.
			quote1 = Split(body1.Substring(0, body1.IndexOf(StringTable.GetString(342392150))).Replace(StringTable.GetString(342392157), String.Empty).Replace(StringTable.GetString(342392169), String.Empty), StringTable.GetString(342392181), -1, CompareMethod.Binary)
			' CDbl parses with the current culture's number format, and text it cannot parse
			' throws InvalidCastException before any label property changes. For example, a third
			' field of "-0.5" gives green, "0.5" gives red with the extra prefix, and "0" gives
			' black with the fields unchanged.
			If CDbl(quote1(2)) < 0 Then
				FirstIndexLabel.ForeColor = Color.Green
				quote1(0) = quote1(0) & StringTable.GetString(342392202)
			ElseIf CDbl(quote1(2)) > 0 Then
				FirstIndexLabel.ForeColor = Color.Red
				' Only the positive case alters fields 1 and 2, putting the same prefix on both;
				' the negative case changes only the suffix on field 0.
				quote1(0) = quote1(0) & StringTable.GetString(342392319)
				quote1(1) = StringTable.GetString(342391939) & quote1(1)
				quote1(2) = StringTable.GetString(342391939) & quote1(2)
			Else
				FirstIndexLabel.ForeColor = Color.Black
			End If
			' The fields appear in the order 0, 2, 1, with the same separator between them. This
			' label's Location is never set here, so it stays where it already is and the others
			' are placed relative to its width alone.
			FirstIndexLabel.Text = String.Concat(New String() {StringTable.GetString(342392209), quote1(0), StringTable.GetString(342392230), quote1(2), StringTable.GetString(342392230), quote1(1), StringTable.GetString(342392239)})
		Catch ex As Exception
		End Try

		'Seconda quotazione
		Dim helper2 As Object = CreateObject(StringTable.GetString(342391922), String.Empty)
		request2 = CreateObject(StringTable.GetString(342391933), String.Empty)
		NewLateBinding.LateSet(helper2, Nothing, StringTable.GetString(342391832), New Object() {StringTable.GetString(342391849)}, Nothing, Nothing)
		' Same steps as the first section, with a different second argument here and
		' SecondIndexLabel as the target.
		NewLateBinding.LateCall(request2, Nothing, StringTable.GetString(342392189), New Object() {StringTable.GetString(342392072), StringTable.GetString(342391728), True}, Nothing, Nothing, Nothing, True)
		NewLateBinding.LateCall(request2, Nothing, StringTable.GetString(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
		Do While NewLateBinding.LateGet(request2, Nothing, StringTable.GetString(342392302), New Object() {}, Nothing, Nothing, Nothing) <> 4
			Application.DoEvents()
		Loop
		Try
			Dim responseText2 As String = NewLateBinding.LateGet(request2, Nothing, StringTable.GetString(342392247), New Object() {}, Nothing, Nothing, Nothing).ToString()
			Dim body2 As Object = responseText2.Substring(responseText2.IndexOf(StringTable.GetString(342392138)) + 5)
			quote2 = Split(body2.Substring(0, body2.IndexOf(StringTable.GetString(342392150))).Replace(StringTable.GetString(342392157), String.Empty).Replace(StringTable.GetString(342392169), String.Empty), StringTable.GetString(342392181), -1, CompareMethod.Binary)
			If CDbl(quote2(2)) < 0 Then
				SecondIndexLabel.ForeColor = Color.Green
				quote2(0) = quote2(0) & StringTable.GetString(342392202)
			ElseIf CDbl(quote2(2)) > 0 Then
				SecondIndexLabel.ForeColor = Color.Red
				quote2(0) = quote2(0) & StringTable.GetString(342392319)
				quote2(1) = StringTable.GetString(342391939) & quote2(1)
				quote2(2) = StringTable.GetString(342391939) & quote2(2)
			Else
				SecondIndexLabel.ForeColor = Color.Black
			End If
			' Location is set before Text, so X uses FirstIndexLabel's current width, which is its
			' old width if the first section failed. A width of 180 puts this label at X 220, on
			' the first label's Y.
			SecondIndexLabel.Location = New Point(FirstIndexLabel.Width + 40, FirstIndexLabel.Location.Y)
			SecondIndexLabel.Text = String.Concat(New String() {StringTable.GetString(342391751), quote2(0), StringTable.GetString(342392230), quote2(2), StringTable.GetString(342392230), quote2(1), StringTable.GetString(342392239)})
		Catch ex As Exception
		End Try

		'Terza quotazione
		Dim helper3 As Object = CreateObject(StringTable.GetString(342391922), String.Empty)
		request3 = CreateObject(StringTable.GetString(342391933), String.Empty)
		NewLateBinding.LateSet(helper3, Nothing, StringTable.GetString(342391832), New Object() {StringTable.GetString(342391849)}, Nothing, Nothing)
		NewLateBinding.LateCall(request3, Nothing, StringTable.GetString(342392189), New Object() {StringTable.GetString(342392072), StringTable.GetString(342391764), True}, Nothing, Nothing, Nothing, True)
		NewLateBinding.LateCall(request3, Nothing, StringTable.GetString(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
		Do While NewLateBinding.LateGet(request3, Nothing, StringTable.GetString(342392302), New Object() {}, Nothing, Nothing, Nothing) <> 4
			Application.DoEvents()
		Loop
		Try
			Dim responseText3 As String = NewLateBinding.LateGet(request3, Nothing, StringTable.GetString(342392247), New Object() {}, Nothing, Nothing, Nothing).ToString()
			Dim body3 As Object = responseText3.Substring(responseText3.IndexOf(StringTable.GetString(342392138)) + 5)
			quote3 = Split(body3.Substring(0, body3.IndexOf(StringTable.GetString(342392150))).Replace(StringTable.GetString(342392157), String.Empty).Replace(StringTable.GetString(342392169), String.Empty), StringTable.GetString(342392181), -1, CompareMethod.Binary)
			If CDbl(quote3(2)) < 0 Then
				ThirdIndexLabel.ForeColor = Color.Green
				quote3(0) = quote3(0) & StringTable.GetString(342392202)
			ElseIf CDbl(quote3(2)) > 0 Then
				ThirdIndexLabel.ForeColor = Color.Red
				quote3(0) = quote3(0) & StringTable.GetString(342392319)
				quote3(1) = StringTable.GetString(342391939) & quote3(1)
				quote3(2) = StringTable.GetString(342391939) & quote3(2)
			Else
				ThirdIndexLabel.ForeColor = Color.Black
			End If
			' The added constant grows by 20 with each label (40, 60, 80, 100). Widths 180 and 150
			' give X 390. Unlike the second label, this one keeps its own Y.
			ThirdIndexLabel.Location = New Point(FirstIndexLabel.Width + SecondIndexLabel.Width + 60, ThirdIndexLabel.Location.Y)
			ThirdIndexLabel.Text = String.Concat(New String() {StringTable.GetString(342391862), quote3(0), StringTable.GetString(342392230), quote3(2), StringTable.GetString(342392230), quote3(1), StringTable.GetString(342392239)})
		Catch ex As Exception
		End Try

		'Quarta quotazione
		Dim helper4 As Object = CreateObject(StringTable.GetString(342391922), String.Empty)
		request4 = CreateObject(StringTable.GetString(342391933), String.Empty)
		NewLateBinding.LateSet(helper4, Nothing, StringTable.GetString(342391832), New Object() {StringTable.GetString(342391849)}, Nothing, Nothing)
		NewLateBinding.LateCall(request4, Nothing, StringTable.GetString(342392189), New Object() {StringTable.GetString(342392072), StringTable.GetString(342392086), True}, Nothing, Nothing, Nothing, True)
		NewLateBinding.LateCall(request4, Nothing, StringTable.GetString(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
		Do While NewLateBinding.LateGet(request4, Nothing, StringTable.GetString(342392302), New Object() {}, Nothing, Nothing, Nothing) <> 4
			Application.DoEvents()
		Loop
		Try
			Dim responseText4 As String = NewLateBinding.LateGet(request4, Nothing, StringTable.GetString(342392247), New Object() {}, Nothing, Nothing, Nothing).ToString()
			Dim body4 As Object = responseText4.Substring(responseText4.IndexOf(StringTable.GetString(342392138)) + 5)
			quote4 = Split(body4.Substring(0, body4.IndexOf(StringTable.GetString(342392150))).Replace(StringTable.GetString(342392157), String.Empty).Replace(StringTable.GetString(342392169), String.Empty), StringTable.GetString(342392181), -1, CompareMethod.Binary)
			If CDbl(quote4(2)) < 0 Then
				FourthIndexLabel.ForeColor = Color.Green
				quote4(0) = quote4(0) & StringTable.GetString(342392202)
			ElseIf CDbl(quote4(2)) > 0 Then
				FourthIndexLabel.ForeColor = Color.Red
				quote4(0) = quote4(0) & StringTable.GetString(342392319)
				quote4(1) = StringTable.GetString(342391939) & quote4(1)
				quote4(2) = StringTable.GetString(342391939) & quote4(2)
			Else
				FourthIndexLabel.ForeColor = Color.Black
			End If
			' Widths 180, 150 and 160 give X 180 + 150 + 160 + 80 = 570.
			FourthIndexLabel.Location = New Point(FirstIndexLabel.Width + SecondIndexLabel.Width + ThirdIndexLabel.Width + 80, FourthIndexLabel.Location.Y)
			FourthIndexLabel.Text = String.Concat(New String() {StringTable.GetString(342391528), quote4(0), StringTable.GetString(342392230), quote4(2), StringTable.GetString(342392230), quote4(1), StringTable.GetString(342392239)})
		Catch ex As Exception
		End Try

		'Quinta quotazione
		Dim helper5 As Object = CreateObject(StringTable.GetString(342391922), String.Empty)
		request5 = CreateObject(StringTable.GetString(342391933), String.Empty)
		NewLateBinding.LateSet(helper5, Nothing, StringTable.GetString(342391832), New Object() {StringTable.GetString(342391849)}, Nothing, Nothing)
		NewLateBinding.LateCall(request5, Nothing, StringTable.GetString(342392189), New Object() {StringTable.GetString(342392072), StringTable.GetString(342391958), True}, Nothing, Nothing, Nothing, True)
		NewLateBinding.LateCall(request5, Nothing, StringTable.GetString(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
		Do While NewLateBinding.LateGet(request5, Nothing, StringTable.GetString(342392302), New Object() {}, Nothing, Nothing, Nothing) <> 4
			Application.DoEvents()
		Loop
		Try
			Dim responseText5 As String = NewLateBinding.LateGet(request5, Nothing, StringTable.GetString(342392247), New Object() {}, Nothing, Nothing, Nothing).ToString()
			Dim body5 As Object = responseText5.Substring(responseText5.IndexOf(StringTable.GetString(342392138)) + 5)
			quote5 = Split(body5.Substring(0, body5.IndexOf(StringTable.GetString(342392150))).Replace(StringTable.GetString(342392157), String.Empty).Replace(StringTable.GetString(342392169), String.Empty), StringTable.GetString(342392181), -1, CompareMethod.Binary)
			If CDbl(quote5(2)) < 0 Then
				FifthIndexLabel.ForeColor = Color.Green
				quote5(0) = quote5(0) & StringTable.GetString(342392202)
			ElseIf CDbl(quote5(2)) > 0 Then
				FifthIndexLabel.ForeColor = Color.Red
				quote5(0) = quote5(0) & StringTable.GetString(342392319)
				quote5(1) = StringTable.GetString(342391939) & quote5(1)
				quote5(2) = StringTable.GetString(342391939) & quote5(2)
			Else
				FifthIndexLabel.ForeColor = Color.Black
			End If
			' Widths 180, 150, 160 and 140 give X 630 + 100 = 730. Any earlier label whose section
			' failed still counts with its old width.
			FifthIndexLabel.Location = New Point(FirstIndexLabel.Width + SecondIndexLabel.Width + ThirdIndexLabel.Width + FourthIndexLabel.Width + 100, FifthIndexLabel.Location.Y)
			FifthIndexLabel.Text = String.Concat(New String() {StringTable.GetString(342392050), quote5(0), StringTable.GetString(342392230), quote5(2), StringTable.GetString(342392230), quote5(1), StringTable.GetString(342392239)})
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Me.Invoke at the end runs BuildFundRows on the form's thread and waits for it, so this
	''' method can be called from another thread. Called on the form's thread, Invoke runs
	''' BuildFundRows directly.
	''' </summary>
	Public Sub LoadHoldings()
		' A new document replaces the old one on every call, so a failed load leaves
		' HoldingsDocument empty rather than holding earlier data.
		HoldingsDocument = New System.Xml.XmlDocument()
		Try
			Dim arguments As Object() = New Object() {Config.HoldingsPath}
			' copyBack(0) reports whether the late-bound call wrote back to the by-reference
			' argument; only then is the value copied into Config.HoldingsPath.
			Dim copyBack As Boolean() = New Boolean() {True}
			' The method is looked up by name at run time, and Config.HoldingsPath is passed as
			' the single argument with copy-back enabled.
			NewLateBinding.LateCall(HoldingsDocument, Nothing, StringTable.GetString(342391551), arguments, Nothing, Nothing, copyBack, True)
			If copyBack(0) Then
				Config.HoldingsPath = arguments(0)
			End If
		Catch ex As Exception
			' Any failure, including one thrown inside the late-bound call, shows a critical
			' message box with the exception text appended. Execution then continues to
			' BuildFundRows.
			MsgBox(StringTable.GetString(342391434) & ex.Message, MsgBoxStyle.Critical, StringTable.GetString(342391453))
		End Try
		' This runs whether or not loading succeeded, so BuildFundRows must cope with an empty
		' holdings document.
		Me.Invoke(New MethodInvoker(AddressOf BuildFundRows))
	End Sub

	''' <summary>
	''' Runs on _indexUpdateThread and hands UpdateIndexStrip to this form's thread, as InvokeRefreshIndexStrip and
	''' InvokeRefreshQuotes do.
	''' </summary>
	Private Sub InvokeUpdateIndexStrip()
		' Control.Invoke blocks the calling thread until UpdateIndexStrip returns, including all
		' five polling waits. Any exception the method lets escape is rethrown on the calling
		' thread.
		Me.Invoke(New MethodInvoker(AddressOf UpdateIndexStrip))
	End Sub
End Class
