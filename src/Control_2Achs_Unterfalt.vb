' Filters and reacts to keystrokes in the input boxes of a two-axle load entry control. Header
' text boxes refuse only the "|" character. Weight and dimension boxes accept only digits and
' Backspace. Every accepted keystroke, and every Delete press caught on KeyDown, checks
' CheckBoxSpeichern, which all handlers share as a marker that the entries changed. Numeric edits
' also call ClearErgebnis so an earlier result is not left standing against changed inputs.
#Region "Imports"

Option Explicit On
Imports System.Drawing
#End Region

Partial Public Class Control_2Achs_Unterfalt
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses further down can attach to their KeyPress and
    ''' KeyDown events; the labels and picture box are not wired to any handler here.
    ''' </summary>
    Friend WithEvents TextBeschreibung2X1 As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibung1X1 As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TextFahrerX1 As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibungGew2 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label

    Friend WithEvents TextAufbauLaenge As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextAufbauWB As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label

    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label

    Friend WithEvents TextAufbauZ As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextAufbauGew As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibungGew1 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextFahrerGewicht As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label

    Friend WithEvents TextLeerGG As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextZulGG As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label

    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextLeerHA As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextZulHA As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label

    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextZulVA As System.Windows.Forms.TextBox

    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label

#Region "Eingabemaske überschrift"
    ''' <summary>
    ''' Runs for each typed character in the header boxes, so CheckBoxSpeichern is set before the
    ''' character is checked, even for a "|" that is then refused.
    ''' </summary>
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextDatum.KeyPress, TextAufbauArt.KeyPress, TextKunde.KeyPress, TextFzg.KeyPress, TextSELLAVIO.KeyPress, TextBeschreibung1.KeyPress, TextBeschreibung2.KeyPress, TextFahrerBeschreibung.KeyPress

        CheckBoxSpeichern.Checked = True

        Select Case e.KeyChar
            ' Only the pipe character is refused here; any other character, including letters and
            ' punctuation, passes through unchanged.
            Case "|"
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ""
        End Select
    End Sub
#End Region

#Region "Textbox Ereignisse Berechnung"

    'keypress schaltet bei EInagbe von unzulässigen Zeichen 
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextAufbauGew.KeyPress, TextFahrerGewicht.KeyPress, TextZulHA.KeyPress, TextZulVA.KeyPress, TextZulGG.KeyPress, TextLeerHA.KeyPress, TextBeschreibungGew1.KeyPress, TextBeschreibungGew2.KeyPress, TextAufbauWB.KeyPress, TextAufbauLaenge.KeyPress, TextSELLAVIO_A.KeyPress, TextSELLAVIOGewicht.KeyPress, TextLeerVA.KeyPress
        ' Accepts only "0" through "9" and Backspace, which arrives as Chr(8) from Keys.Back. A
        ' decimal separator or minus sign falls into Case Else, so neither can be typed into these
        ' boxes. For example, typing "7" clears the result and sets the checkbox, while typing ","
        ' shows the error box instead.
        Select Case e.KeyChar
            Case "0" To "9", Chr(Keys.Back)
                ' Clearing happens before the text actually changes, so any stale result
                ' disappears as soon as an edit begins; Backspace counts as an edit too.
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ""
        End Select
    End Sub

    'keyDown Behandelt Entferne nur bei Überschrift
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBeschreibung1.KeyDown, TextBeschreibung2.KeyDown, TextFahrerBeschreibung.KeyDown, TextFzg.KeyDown, TextDatum.KeyDown, TextKunde.KeyDown, TextSELLAVIO.KeyDown, TextAufbauArt.KeyDown

        ' Delete removes text without raising KeyPress, so this KeyDown handler is the only place
        ' in this code where a Delete edit in a header box sets CheckBoxSpeichern.
        Select Case e.KeyCode
            Case Is = Keys.Delete
                CheckBoxSpeichern.Checked = True
        End Select
    End Sub

    'KeyDown Aktion beim drücken von Entfernen behandeln
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextZulGG.KeyDown, TextZulHA.KeyDown, TextAufbauWB.KeyDown, TextZulVA.KeyDown, TextAufbauLaenge.KeyDown, TextAufbauGew.KeyDown, TextBeschreibungGew2.KeyDown, TextBeschreibungGew1.KeyDown, TextFahrerGewicht.KeyDown, TextLeerHA.KeyDown, TextBeschreibung2X1.KeyDown, TextBeschreibung1X1.KeyDown, TextFahrerX1.KeyDown, TextAufbauZ.KeyDown, TextSELLAVIO_A.KeyDown, TextSELLAVIOGewicht.KeyDown, TextLeerVA.KeyDown
        ' Handles Delete for the same reason as in the header boxes, and also calls ClearErgebnis,
        ' because deleting a digit changes the inputs just as typing does. TextAufbauZ and the
        ' three X1 boxes are wired here but not to the digit filter, so within this code only
        ' their Delete presses are reacted to.
        Select Case e.KeyCode
            Case Is = Keys.Delete
                CheckBoxSpeichern.Checked = True
                ClearErgebnis()
        End Select
    End Sub
#End Region

End Class
