' Turns the entered vehicle data into front-axle, rear-axle and gross-weight figures when
' ButtonStartCalc is clicked. Once the input checks pass, each point load (body, driver, other
' item, cooling unit, tail lift) is split between the front and rear axle by the lever rule over
' the theoretical wheelbase. The shares are added to the empty axle loads, and the totals,
' reserves and percentages of the permitted values are written to labels. Limits read from
' settings.dat in the application directory then decide which values turn red and which error
' icons appear. Any runtime error jumps to one handler that clears the results and sets
' TextCheckedBerechnung to "FALSE".
Partial Public Class Control_3Achs_Kuehl_SELLAVIO
	Inherits UserControl

	Private Sub ButtonStartCalc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonStartCalc.Click
		' Every runtime error from here on lands at L0. That includes text that is not a number
		' being converted to Integer, and a zero wheelbase, whose Double quotient becomes infinite
		' or NaN and then fails conversion to Integer.
		On Error GoTo L0
		' An empty message removes any error icon left by the previous run before the checks below
		' may set it again.
		ErrTxtIconsVA.SetError(Label51, "")
		ErrTxtIconsHA.SetError(Label52, "")
		ErrTxtIconsGG.SetError(Label120, "")
		ErrTxtIconsUeberhang.SetError(Label63, "")
		ClearErgebnis()
		' The calculation stops without touching TextCheckedBerechnung if EsFehlenNochDaten
		' reports true or AlleDatenPlausibel reports false.
		If EsFehlenNochDaten() Then Exit Sub
		If AlleDatenPlausibel() = False Then Exit Sub
		'----------------------------------------------------------------------------------------

		Dim Zul_HA1, Zul_HA2, Zul_VA, Zul_GG, ZulGew_HA As Integer


		Dim LeerlastVA, LeerlastHA, Leerlast, RadstandTheo, Gew_Aufbau As Integer
		Dim LABW_Y As Integer
		Dim LastSonstiges_HA, LastKuehl_HA, LastSELLAVIO_HA As Integer
		Dim AL_Aufbau As Integer
		Dim LAufbau_X1, LAufbau_X2, Aufbau_Z As Integer



		Dim LastFahrer_HA, LastFahrer_VA, Gewicht_Aufbau_HA, Gewicht_Aufbau_VA As Integer
		Dim LastSonstiges_VA, LastKuehl_VA, LastSELLAVIO_VA As Integer
		Dim ZusatzGew_Fahrer, ZusatzGew_Sonstiges, ZusatzGew_Kuehl, ZusatzGew_SELLAVIO As Integer


		Zul_HA1 = TextZulHA.Text
		Zul_HA2 = TextZulHA2.Text
		Zul_VA = TextZulVA.Text
		' The rear allowance compared below is the sum of both rear fields, e.g. 11500 + 11500
		' gives 23000.
		ZulGew_HA = Zul_HA1 + Zul_HA2
		Zul_GG = TextZulGG.Text

		LeerlastVA = TextLeerVA.Text
		LeerlastHA = TextLeerHA.Text
		Leerlast = TextLeerGG.Text
		Gew_Aufbau = TextAufbauGew.Text
		AL_Aufbau = TextAufbauLaenge.Text
		RadstandTheo = TextTheoRadstand.Text
		LABW_Y = TextSELLAVIO_Y.Text

		'Gewichtverteilung des Aufbaus (Schwerpunktverlagerung...)
		If AL_Aufbau = 0 Then
			' With no body length the body's X1 and X2 are zero, so the body adds nothing to
			' either axle share, yet Gew_Aufbau is still counted in the gross total.
			TextAufbauZ.Text = 0
			Aufbau_Z = 0
			LAufbau_X2 = 0
			LAufbau_X1 = 0
		Else
			Aufbau_Z = TextAufbauZ.Text
			' The body's centre of gravity sits Z + AL/2 behind the front axle. Example: WBT 4500,
			' AL 6000, Z 800 gives X2 = 4500 - 3800 = 700 and X1 = 3800. AL/2 is a Double, so an
			' odd AL is rounded when stored.
			LAufbau_X2 = RadstandTheo - (AL_Aufbau / 2 + Aufbau_Z)
			' X1 + X2 always equals the wheelbase, so the two body shares below add back to the
			' body weight apart from rounding.
			LAufbau_X1 = RadstandTheo - LAufbau_X2
		End If

		'Zusätzliche Gewichte abfragen
		ZusaetzlicheGewichteAbfragen()

		'-------------------------------------------------

		Static F As Font

		' F is a Static local, so the bold copy of Label66's font is built on the first click and
		' reused on later clicks.
		If F Is Nothing Then F = New Font(Label66.Font, FontStyle.Bold)
		'Gewichtsverteilung Fahrer berechnen
		If TextFahrerGewicht.Text > 0 Then
			' The > 0 test above converts the text to a number, so an empty or non-numeric weight
			' field jumps to the handler; zero or negative weights take the Else branch.
			Dim Gewicht_Fahrer As Integer = TextFahrerGewicht.Text
			Dim LFahrer_1 As Integer = TextFahrerX1.Text
			Dim LFahrer_2 As Integer = RadstandTheo - LFahrer_1
			' Lever rule: the front share uses the distance to the rear (L2), the rear share the
			' distance from the front (L1). Example: 150 kg at X1 1500 with WBT 4500 gives L2
			' 3000, front 100 kg and rear 50 kg. Each share is rounded on its own when stored, so
			' the pair can differ from the weight by one kg.
			LastFahrer_VA = (Gewicht_Fahrer * LFahrer_2) / RadstandTheo
			LastFahrer_HA = (Gewicht_Fahrer * LFahrer_1) / RadstandTheo
			Label83.Text = LastFahrer_VA
			Label81.Text = LastFahrer_HA
			Label113.Text = Gewicht_Fahrer
			ZusatzGew_Fahrer = Gewicht_Fahrer
			Label127.Text = "(X1 = " & LFahrer_1 & " mm"
			Label132.Text = "X2 = " & LFahrer_2 & " mm)"
		Else
			LastFahrer_VA = 0
			LastFahrer_HA = 0
			' "--- " marks a load that was not entered; its shares stay zero in the sums.
			Label83.Text = "--- "
			Label81.Text = "--- "
			Label113.Text = "--- "
			ZusatzGew_Fahrer = 0
			Label127.Text = ""
			Label132.Text = ""
		End If

		If TextBeschreibungGew1.Text > 0 Then
			Dim Gewicht_Sonstiges As Integer = TextBeschreibungGew1.Text
			Dim L_Sonstiges_1 As Integer = TextBeschreibung1X1.Text
			Dim L_Sonstiges_2 As Integer = RadstandTheo - L_Sonstiges_1
			LastSonstiges_VA = (Gewicht_Sonstiges * L_Sonstiges_2) / RadstandTheo
			LastSonstiges_HA = (Gewicht_Sonstiges * L_Sonstiges_1) / RadstandTheo
			Label88.Text = LastSonstiges_VA
			Label86.Text = LastSonstiges_HA
			Label111.Text = Gewicht_Sonstiges
			ZusatzGew_Sonstiges = Gewicht_Sonstiges
			Label126.Text = "(X1 = " & L_Sonstiges_1 & " mm"
			Label131.Text = "X2 = " & L_Sonstiges_2 & " mm)"
		Else
			LastSonstiges_VA = 0
			LastSonstiges_HA = 0
			Label88.Text = "--- "
			Label86.Text = "--- "
			Label111.Text = "--- "
			ZusatzGew_Sonstiges = 0
			Label126.Text = ""
			Label131.Text = ""
		End If

		If TextKuehlGewicht.Text > 0 Then
			Dim Gewicht_Kuehl As Integer = TextKuehlGewicht.Text
			' The cooling unit is placed A ahead of the body's front edge, e.g. Z 800 and A 300
			' give L1 500. If A exceeds Z, L1 turns negative and the unit raises the front load by
			' more than its own weight while lowering the rear.
			Dim L_Kuehl_1 As Integer = Aufbau_Z - TextKuehl_A.Text
			Dim L_Kuehl_2 As Integer = RadstandTheo - L_Kuehl_1
			LastKuehl_VA = (Gewicht_Kuehl * L_Kuehl_2) / RadstandTheo
			LastKuehl_HA = (Gewicht_Kuehl * L_Kuehl_1) / RadstandTheo
			Label93.Text = LastKuehl_VA
			Label91.Text = LastKuehl_HA
			Label109.Text = Gewicht_Kuehl
			ZusatzGew_Kuehl = Gewicht_Kuehl
			Label125.Text = "(X1 = " & L_Kuehl_1 & " mm"
			Label130.Text = "X2 = " & L_Kuehl_2 & " mm)"
		Else
			LastKuehl_VA = 0
			LastKuehl_HA = 0
			Label93.Text = "--- "
			Label91.Text = "--- "
			Label109.Text = "--- "
			ZusatzGew_Kuehl = 0
			Label125.Text = ""
			Label130.Text = ""
		End If

		If TextSELLAVIOGewicht.Text > 0 Then
			Dim Gewicht_SELLAVIO As Integer = TextSELLAVIOGewicht.Text
			' The tail lift is placed A forward of the body's rear end. Example: Z 800, AL 6000, A
			' 200 gives L1 6600; with WBT 4500, L2 is -2100, so 500 kg yields -233 kg at the front
			' and 733 kg at the rear.
			Dim L_SELLAVIO_1 As Integer = Aufbau_Z + AL_Aufbau - TextSELLAVIO_A.Text
			Dim L_SELLAVIO_2 As Integer = RadstandTheo - L_SELLAVIO_1
			LastSELLAVIO_VA = (Gewicht_SELLAVIO * L_SELLAVIO_2) / RadstandTheo
			LastSELLAVIO_HA = (Gewicht_SELLAVIO * L_SELLAVIO_1) / RadstandTheo
			Label98.Text = LastSELLAVIO_VA
			Label96.Text = LastSELLAVIO_HA
			Label77.Text = Gewicht_SELLAVIO
			ZusatzGew_SELLAVIO = Gewicht_SELLAVIO
			Label124.Text = "(X1 = " & L_SELLAVIO_1 & " mm"
			Label129.Text = "X2 = " & L_SELLAVIO_2 & " mm)"
		Else
			LastSELLAVIO_VA = 0
			LastSELLAVIO_HA = 0
			Label98.Text = "--- "
			Label96.Text = "--- "
			Label77.Text = "--- "
			ZusatzGew_SELLAVIO = 0
			Label124.Text = ""
			Label129.Text = ""
		End If


		'Gewichtsverteilung Aufbau berechnen
		Gewicht_Aufbau_VA = (Gew_Aufbau * LAufbau_X2) / RadstandTheo + LeerlastVA
		' The empty axle loads are folded into the body shares here, so the axle totals below
		' include them.
		Gewicht_Aufbau_HA = (Gew_Aufbau * LAufbau_X1) / RadstandTheo + LeerlastHA
		LabelVA.Font = F
		LabelHA.Font = F
		LabelGG.Font = F

		Dim LastVAges, LastHAges, LastGGges As Integer
		LastVAges = Gewicht_Aufbau_VA + LastFahrer_VA + LastSonstiges_VA + LastKuehl_VA + LastSELLAVIO_VA
		LastHAges = Gewicht_Aufbau_HA + LastFahrer_HA + LastSonstiges_HA + LastKuehl_HA + LastSELLAVIO_HA
		' The gross total adds the whole body weight rather than its two shares, and it uses the
		' entered empty gross weight, not the sum of the empty axle loads.
		LastGGges = Leerlast + ZusatzGew_Fahrer + ZusatzGew_Sonstiges + ZusatzGew_Kuehl + ZusatzGew_SELLAVIO + Gew_Aufbau

		LabelVA.Text = LastVAges
		LabelHA.Text = LastHAges
		LabelGG.Text = LastGGges

		Dim RestVA, RestHA, RestGG As Integer
		' A positive remainder is reserve and a negative one is overload.
		RestVA = Zul_VA - LastVAges
		RestHA = ZulGew_HA - LastHAges
		RestGG = Zul_GG - LastGGges

		' Only the magnitude is shown; the sign is conveyed by the colour and the caption chosen
		' below.
		Label57.Text = Math.Abs(RestVA)
		Label58.Text = Math.Abs(RestHA)
		Label64.Text = Math.Abs(RestGG)

		'Wenn Restreserve kleiner 0, dann rot darstellen
		If RestGG > 0 Then
			' A reserve of exactly zero is shown like a positive reserve, in black.
			Label64.ForeColor = Color.Black
			Label65.ForeColor = Color.Black
			Label65.Text = "kg Reserve"
		ElseIf RestGG < 0 Then
			Label64.ForeColor = Color.Red
			Label65.ForeColor = Color.Red
			Label65.Text = "kg Überschreitung!"
		ElseIf RestGG = 0 Then
			Label64.ForeColor = Color.Black
			Label65.ForeColor = Color.Black
			Label65.Text = "kg Reserve"
		Else
			Label65.Text = ""
		End If

		If RestVA > 0 Then
			Label57.ForeColor = Color.Black
			Label35.ForeColor = Color.Black
			Label35.Text = "kg Reserve"
		ElseIf RestVA < 0 Then
			Label57.ForeColor = Color.Red
			Label35.ForeColor = Color.Red
			Label35.Text = "kg Überschreitung!"
		ElseIf RestVA = 0 Then
			Label57.ForeColor = Color.Black
			Label35.ForeColor = Color.Black
			Label35.Text = "kg Reserve"
		Else
			Label35.Text = ""
		End If

		If RestHA > 0 Then
			Label58.ForeColor = Color.Black
			Label53.ForeColor = Color.Black
			Label53.Text = "kg Reserve"
		ElseIf RestHA < 0 Then
			Label58.ForeColor = Color.Red
			Label53.ForeColor = Color.Red
			Label53.Text = "kg Überschreitung!"
		ElseIf RestHA = 0 Then
			Label58.ForeColor = Color.Black
			Label53.ForeColor = Color.Black
			Label53.Text = "kg Reserve"
		Else
			Label53.Text = ""
		End If


		Dim ProzVA, ProzHA, ProzGG As Double
		' Percentage of the permitted load rounded to one decimal, e.g. 5800 of 7100 kg gives
		' 81.7. The result stays Double, so a zero allowance gives infinity or NaN instead of an
		' error.
		ProzVA = Math.Round(((LastVAges * 100) / Zul_VA), 1)
		ProzHA = Math.Round(((LastHAges * 100) / ZulGew_HA), 1)
		ProzGG = Math.Round(((LastGGges * 100) / Zul_GG), 1)
		LabelProzVA.Font = F
		LabelProzHA.Font = F
		Label119.Font = F
		LabelProzVA.Text = ProzVA
		LabelProzHA.Text = ProzHA
		Label119.Text = ProzGG


		Dim Ueberhang As Integer
		Dim ProzUeberhang As Integer
		' The overhang is how far the body's rear end plus Y reaches past the wheelbase. Example:
		' Z 800, AL 6000, Y 500, WBT 4500 gives 2800 mm, and 2800 * 100 / 4500 rounds to 62 %.
		Ueberhang = Aufbau_Z + AL_Aufbau + LABW_Y - RadstandTheo
		ProzUeberhang = CInt((Ueberhang * 100) / RadstandTheo)
		LabelProzUeberhang.Font = F
		LabelProzUeberhang.Text = ProzUeberhang


		Label78.Text = LeerlastVA
		Label74.Text = LeerlastHA
		Leerlast = LeerlastVA + LeerlastHA
		Label115.Text = Leerlast

		'Gewichtsverteilung Aufbau berechnen
		Dim Gewicht_Aufbau_1, Gewicht_Aufbau_2 As Integer
		' These are the body shares again but without the empty axle loads, for the per-item
		' breakdown.
		Gewicht_Aufbau_2 = (Gew_Aufbau * LAufbau_X2) / RadstandTheo
		Gewicht_Aufbau_1 = (Gew_Aufbau * LAufbau_X1) / RadstandTheo
		Label103.Text = Gewicht_Aufbau_2
		Label101.Text = Gewicht_Aufbau_1


		Label73.Text = Gewicht_Aufbau_2 + Gewicht_Aufbau_1


		'------------------------------------------------------------------------------------------

		'Prüfen ob Beschreibungen vorhanden sind, wenn nicht, dann Standardwerte laden
		If TextFahrerBeschreibung.Text = "" Then
			' An empty description falls back to a fixed caption; otherwise a colon is appended to
			' the entered text.
			Label85.Text = "Fahrer:"
		Else
			Label85.Text = TextFahrerBeschreibung.Text & ":"
		End If

		If TextBeschreibung1.Text = "" Then
			Label90.Text = "Sonstiges:"
		Else
			Label90.Text = TextBeschreibung1.Text & ":"
		End If

		If TextKuehlGeraet.Text = "" Then
			Label95.Text = "Kühlgerät:"
		Else
			Label95.Text = TextKuehlGeraet.Text & ":"
		End If

		If TextSELLAVIO.Text = "" Then
			Label100.Text = "Ladebordwand:"
		Else
			Label100.Text = TextSELLAVIO.Text & ":"
		End If
		'------------------------------------------------------------------------------------------

		'Settings laden
		Dim objProperty_Bag As cls_PropertyBag(Of String, String)
		objProperty_Bag = New cls_PropertyBag(Of String, String)

		Dim m_strSpeicherFile As String

		' SETTINGS FILE
		' ------------------------
		m_strSpeicherFile = System.AppDomain.CurrentDomain.BaseDirectory()
		m_strSpeicherFile = m_strSpeicherFile & "settings.dat"

		' A default settings file is written first when none exists, so the read below always has
		' a file; the dialog is only needed for that and is disposed at once.
		If System.IO.File.Exists(m_strSpeicherFile) = False Then
			' Form zum editieren der Eigenschaften
			Dim objSettingsForm As EinstellungenDialog
			objSettingsForm = New EinstellungenDialog
			objSettingsForm.ErzeugeStandardEinstellungsFile(m_strSpeicherFile)
			objSettingsForm.Dispose()
		End If

		objProperty_Bag.ReadContentsFromFile(m_strSpeicherFile)


		Dim Mindest_VA, Mindest_VA_Prozent As Integer

		' A check runs only when its Boolean setting is False. The colours set in these blocks
		' replace the ones chosen from the reserve sign above.
		If CBool(objProperty_Bag.GetValue("Boolean", "Check_VA_3A")) = False Then
			If ProzVA > objProperty_Bag.GetValue("Integer", "VA_3A") Then
				LabelVA.ForeColor = Color.Red
				ErrTxtIconsVA.SetIconAlignment(Label51, ErrorIconAlignment.MiddleRight)
				ErrTxtIconsVA.SetIconPadding(Label51, 0)
				ErrTxtIconsVA.SetError(Label51, "Vorderachslast zu groß!")
			Else
				Label57.ForeColor = Color.Black
				Label35.ForeColor = Color.Black
			End If
		Else
			Label57.ForeColor = Color.Black
			Label35.ForeColor = Color.Black
		End If

		If CBool(objProperty_Bag.GetValue("Boolean", "Check_Mind_VA_3A")) = False Then
			Mindest_VA_Prozent = objProperty_Bag.GetValue("Integer", "Mind_VA_3A")
			' Minimum front load in kg is a percentage of the computed gross total, e.g. 25 % of
			' 12000 kg gives 3000 kg. The minimum is shown only while it is below the permitted
			' front load.
			Mindest_VA = CInt((Mindest_VA_Prozent * LastGGges) / 100)
			If Mindest_VA < Zul_VA Then
				Label69.Text = "(mind. " & Mindest_VA & " kg | " & "max. " & Zul_VA & " kg)"
			Else
				Label69.Text = "(max. " & Zul_VA & " kg)"
			End If

			' A gross total of zero yields infinity or NaN here rather than an error.
			Dim ProzVAvomGG As Double = Math.Round((LastVAges * 100) / LastGGges, 1)

			' Aus settings auslesen, ob Fehlermeldung angezeigt werden soll (siehe dazu auch settingsdialog)
			If ProzVAvomGG < objProperty_Bag.GetValue("Integer", "Mind_VA_3A") Then
				' The shortfall warning is raised only while the front load is below its upper
				' percentage limit. Its icon goes to the left of Label57, and the text is appended
				' to the reserve caption.
				If ProzVA < objProperty_Bag.GetValue("Integer", "VA_3A") Then
					ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)
					ErrTxtIconsVA.SetIconPadding(Label57, -15)
					ErrTxtIconsVA.SetError(Label57, "Mindest-Vorderachslast unterschritten! (" & ProzVAvomGG & "%)" & vbCr & "Mindest-Vorderachslast muss mind. " & objProperty_Bag.GetValue("Integer", "Mind_VA_3A") & "% des jeweiligen Fahrzeuggewichtes sein")
					Label57.ForeColor = Color.Red
					Label35.ForeColor = Color.Red
					Label35.Text = Label35.Text & ", Mindest-VA-Last (" & objProperty_Bag.GetValue("Integer", "Mind_VA_3A") & "% vom GG) nicht erreicht!"
				Else
					Label69.ForeColor = Color.Black
				End If
			End If
		Else
			Label69.ForeColor = Color.Black
			Label69.Text = "(max. " & Zul_VA & " kg)"
			Label57.ForeColor = Color.Black
			Label35.ForeColor = Color.Black
		End If


		If CBool(objProperty_Bag.GetValue("Boolean", "Check_HA_3A")) = False Then
			' A negative rear percentage also counts as a failure; it arises when items ahead of
			' the front axle make rear shares negative.
			If ProzHA > objProperty_Bag.GetValue("Integer", "HA_3A") OrElse ProzHA < 0 Then
				LabelHA.ForeColor = Color.Red
				ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)
				ErrTxtIconsHA.SetIconPadding(Label52, 0)
				' The wording is chosen by comparing with the setting Achslasten_3A, not with
				' HA_3A used in the test above.
				If ProzHA > objProperty_Bag.GetValue("Integer", "Achslasten_3A") Then
					ErrTxtIconsHA.SetError(Label52, "Hinterachslast zu groß!")
				Else
					ErrTxtIconsHA.SetError(Label52, "Hinterachslast zu niedrig!")
				End If
			Else
				Label58.ForeColor = Color.Black
				Label53.ForeColor = Color.Black
			End If
		Else
			Label58.ForeColor = Color.Black
			Label53.ForeColor = Color.Black
		End If


		If CBool(objProperty_Bag.GetValue("Boolean", "Check_Ueberhang_3A")) = False Then
			' The overhang only gets a red mark and icon here; nothing in this block resets them
			' when the overhang is within the limit.
			If ProzUeberhang > objProperty_Bag.GetValue("Integer", "Ueberhang_3A") Then
				LabelZeichnungUeberhang.ForeColor = Color.Red
				ErrTxtIconsUeberhang.SetIconAlignment(Label63, ErrorIconAlignment.MiddleRight)
				ErrTxtIconsUeberhang.SetIconPadding(Label63, 0)
				ErrTxtIconsUeberhang.SetError(Label63, "Überhang zu gross!")
			End If
		End If

		If CBool(objProperty_Bag.GetValue("Boolean", "Check_GG_3A")) = False Then
			If ProzGG > objProperty_Bag.GetValue("Integer", "GG_3A") Then
				LabelGG.ForeColor = Color.Red
				ErrTxtIconsGG.SetIconAlignment(Label120, ErrorIconAlignment.MiddleRight)
				ErrTxtIconsGG.SetIconPadding(Label120, 0)
				ErrTxtIconsGG.SetError(Label120, "Gesamtgewicht zu groß!")
			Else
				Label64.ForeColor = Color.Black
				Label65.ForeColor = Color.Black
			End If
		Else
			Label64.ForeColor = Color.Black
			Label65.ForeColor = Color.Black
		End If

		Label68.Text = "(max. " & ZulGew_HA & " kg)"
		Label117.Text = "(max. " & Zul_GG & " kg)"

		LabelZeichnungLaenge.Text = "AL = " & AL_Aufbau
		LabelZeichnungUeberhang.Text = "Überhang = " & Ueberhang
		LabelZeichnungWB.Text = "WB1 = " & TextAufbauWB.Text
		LabelZeichnungWB2.Text = "WB2=" & TextAufbauWB2.Text
		LabelZeichnungWBT.Text = "WBT = " & TextTheoRadstand.Text
		LabelZeichnungY.Text = "Y = " & LABW_Y
		LabelZeichnungA2.Text = "A2 = " & TextSELLAVIO_A.Text
		LabelZeichnungA1.Text = "A1 = " & TextKuehl_A.Text
		LabelZeichnungX1.Text = "X1 = " & LAufbau_X1
		LabelZeichnungX2.Text = "X2 = " & LAufbau_X2
		LabelZeichnungZ.Text = "Z = " & Aufbau_Z

		Label118.Text = "(X1 = " & LAufbau_X1 & " mm"
		Label128.Text = "X2 = " & LAufbau_X2 & " mm)"

		' "TRUE" marks a completed calculation; the handler at L0 sets "FALSE".
		TextCheckedBerechnung.Text = "TRUE"

		'CheckBoxSpeichern.Checked setzen, wenn durch Button aufgerufen
		If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString) = 0 Then
			CheckBoxSpeichern.Checked = True
		End If


		' Without this exit, a successful run would fall through into the error handler.
		Exit Sub
L0:
		' Results are cleared, so no partial figures from the failed run remain shown.
		ClearErgebnis()
		MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Error)
		TextCheckedBerechnung.Text = "FALSE"


	End Sub

End Class
