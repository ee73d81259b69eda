' Keeps input boxes and result labels of this user control consistent. Two TextChanged handlers
' work out derived values: a total of two weight inputs, and a theoretical wheelbase from two
' ratings and two wheelbases. Each handler keeps the value that was shown before the change. When
' the derived value changes, or a weight input is blank or not a number, ClearErgebnis runs.
' ClearErgebnis blanks every result, removes error icons, sets TextCheckedBerechnung to "FALSE"
' and puts placeholder names back on the drawing labels. A third handler copies description texts
' into table captions and falls back to default captions.
Partial Public Class Control_3Achs_Sattel_Front
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Each ErrorProvider draws icons for one group of labels; ClearErgebnis removes them by
    ''' passing an empty message to SetError.
    ''' </summary>
    Private ErrTxtIconsVA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsHA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsGG As System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' Input read together with TextLeerVA; a change in either box recomputes the total in
    ''' TextLeerGG.
    ''' </summary>
    Friend WithEvents TextLeerHA As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Rating paired with TextZulHA2; together they weight WB2 in the theoretical wheelbase.
    ''' </summary>
    Friend WithEvents TextZulHA As System.Windows.Forms.TextBox
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents LabelGG As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents LabelProzHA As System.Windows.Forms.Label
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents LabelProzVA As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label128 As System.Windows.Forms.Label
    Friend WithEvents Label129 As System.Windows.Forms.Label
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label118 As System.Windows.Forms.Label
    Friend WithEvents Label124 As System.Windows.Forms.Label
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents LabelVA As System.Windows.Forms.Label
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents LabelHA As System.Windows.Forms.Label
    Friend WithEvents Label127 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label


    '/--------------------\
    '| reset all result   |
    '\--------------------/
    Private Sub ClearErgebnis()

        'color
        LabelVA.ForeColor = Color.Black
        ' Colors go back to black so that no color set on these labels while results were shown
        ' carries over into the reset state.
        LabelHA.ForeColor = Color.Black
        LabelProzVA.ForeColor = Color.Black
        LabelProzHA.ForeColor = Color.Black
        Label69.ForeColor = Color.Black
        Label68.ForeColor = Color.Black
        Label78.ForeColor = Color.Black
        Label74.ForeColor = Color.Black
        Label115.ForeColor = Color.Black
        Label113.ForeColor = Color.Black
        Label111.ForeColor = Color.Black
        Label109.ForeColor = Color.Black
        Label77.ForeColor = Color.Black
        Label117.ForeColor = Color.Black
        Label119.ForeColor = Color.Black
        LabelGG.ForeColor = Color.Black

        'text
        LabelVA.Text = "____"
        ' Numeric result labels get the "____" placeholder, while descriptive labels such as
        ' Label69 or Label57 are emptied.
        LabelHA.Text = "____"
        LabelProzVA.Text = "____"
        Label119.Text = "____"
        LabelProzHA.Text = "____"
        Label69.Text = ""
        Label117.Text = ""
        Label68.Text = ""
        Label78.Text = "____"
        Label74.Text = "____"
        Label115.Text = "____"
        Label113.Text = "____"
        Label111.Text = "____"
        Label109.Text = "____"
        Label77.Text = "____"
        LabelGG.Text = "____"
        Label103.Text = "____"
        Label101.Text = "____"
        Label73.Text = "____"
        Label83.Text = "____"
        Label113.Text = "____"
        Label81.Text = "____"
        Label86.Text = "____"
        Label88.Text = "____"
        Label93.Text = "____"
        Label91.Text = "____"
        Label98.Text = "____"
        Label96.Text = "____"
        Label57.Text = ""
        Label35.Text = ""
        Label64.Text = ""
        Label65.Text = ""
        Label58.Text = ""
        Label53.Text = ""
        Label127.Text = ""
        Label132.Text = ""
        Label126.Text = ""
        Label131.Text = ""
        Label125.Text = ""
        Label130.Text = ""
        Label124.Text = ""
        Label129.Text = ""
        Label118.Text = ""
        Label128.Text = ""

        'update checked
        TextCheckedBerechnung.Text = "FALSE"

        'clear iconsgg
        ErrTxtIconsVA.SetError(Label51, "")
        ' Label51 and Label57 share the VA provider; each label's icon must be cleared one by one,
        ' since SetError works per control.
        ErrTxtIconsVA.SetError(Label57, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")

        'update axle image
        LabelZeichnungLaenge.Text = "SV"
        ' The drawing labels get back their symbolic names, so the sketch shows letters instead of
        ' values from an earlier result.
        LabelZeichnungWB.Text = "WB1"
        LabelZeichnungWB2.Text = "WB2"
        LabelZeichnungWBT.Text = "WBT"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
        LabelZeichnungZ.Text = "Z "
        LabelZeichnungA.Text = "A"
        LabelZeichnungY.Text = "Y"

    End Sub

    '/--------------------\
    '| calculate EmpGG    |
    '\--------------------/
    Private Sub LeerGewichtRechnen(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged


        'val==empty
        If TextLeerVA.Text = "" Then
            ' A blank input also clears the earlier results.
            TextLeerGG.Text = ""
            ' Clearing here means a stale result can't remain on screen next to an incomplete
            ' input.
            ClearErgebnis()
            Return
        End If
        ' Both weights are needed; either one blank empties the total.
        If TextLeerHA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Return
        End If

        'reserve variables
        Dim leergewicht As Long
        ' Long is used for the inputs and the sum, so two large weights add without Integer
        ' overflow.
        Dim EmpVA As Long
        Dim EmpHA As Long
        Dim LeerGGold As Integer = 0

        'old value
        If TextLeerGG.Text <> "" Then
            ' The previous total is kept so that results are reset only when the total really
            ' changes.
            LeerGGold = TextLeerGG.Text
        End If

        'get parameters
        Try
            ' The implicit String-to-Long conversion throws InvalidCastException for non-numeric
            ' text and OverflowException beyond Long. Decimal text is rounded to the nearest
            ' integer, with halves going to the even one, so "12.5" becomes 12.
            EmpVA = Me.TextLeerVA.Text
            EmpHA = Me.TextLeerHA.Text
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            ' Invalid input is treated like blank input: the total is emptied and results are
            ' cleared.
            TextLeerGG.Text = ""
            ClearErgebnis()
            Return
        End Try

        'calculate
        leergewicht = EmpVA + EmpHA

        'display
        TextLeerGG.Text = leergewicht
        ' Resets any color set on the total elsewhere, since it now holds a freshly computed
        ' value.
        TextLeerGG.ForeColor = Color.Black

        'check if updated
        If Not LeerGGold = TextLeerGG.Text Then
            ' The old Integer is compared with the new text after numeric conversion. For example,
            ' with VA 4000 and HA 6000 the total is 10000. Retyping HA as 6000 gives the same
            ' total, and the results stay.
            ClearErgebnis()
        End If

    End Sub

    '/--------------------\
    '| calculate theoradsta
    '\--------------------/
    Private Sub TheoretischenRadstandBerechnen(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextZulHA.TextChanged, TextZulHA2.TextChanged, TextAufbauWB.TextChanged, TextAufbauWB2.TextChanged


        'val empty
        If TextZulHA.Text = "" Then
            ' Unlike the weight handler, a blank input here only empties the wheelbase and leaves
            ' existing results shown.
            TextTheoRadstand.Text = ""
            Return
        End If
        If TextZulHA2.Text = "" Then
            TextTheoRadstand.Text = ""
            Return
        End If
        If TextAufbauWB.Text = "" Then
            TextTheoRadstand.Text = ""
            Return
        End If
        If TextAufbauWB2.Text = "" Then
            TextTheoRadstand.Text = ""
            Return
        End If

        'reserve variables
        Dim RadstandTheo As Integer
        ' Integer, not Long, so the product in the formula is limited to Integer range.
        Dim WheelBase1 As Integer
        Dim WheelBase2 As Integer
        Dim RadstandTheoOLD As Integer = 0

        'old value
        If TextTheoRadstand.Text <> "" Then
            ' Holds the previous wheelbase. It stays 0 when the box was empty, so the first
            ' computed nonzero value always triggers a reset.
            RadstandTheoOLD = TextTheoRadstand.Text
        End If

        'get parameters
        ' The ratings and wheelbases must be numeric text in Integer range, else the wheelbase
        ' stays empty, as it does when both ratings are 0. A product ZulHA2*WheelBase2 above
        ' Integer range throws OverflowException.
        Dim ZulHA As Integer
        Dim ZulHA2 As Integer
        Try
            ' Conversions follow the same implicit rules as the weights, including rounding of
            ' decimal text.
            WheelBase1 = Me.TextAufbauWB.Text
            WheelBase2 = Me.TextAufbauWB2.Text
            ZulHA = Me.TextZulHA.Text
            ZulHA2 = Me.TextZulHA2.Text
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            TextTheoRadstand.Text = ""
            Return
        End Try
        ' Past this guard the result is WB1 plus WB2 weighted by ZulHA2's share of the total
        ' rating. For example, ZulHA 8000, ZulHA2 8000, WB1 3000 and WB2 1400 give 8000*1400/16000
        ' = 700, so the result is 3700. The "/" division yields a Double that is rounded when
        ' stored in the Integer.
        If ZulHA + ZulHA2 = 0 Then
            TextTheoRadstand.Text = ""
            Return
        End If

        'calculate
        RadstandTheo = (ZulHA2 * WheelBase2) / (ZulHA + ZulHA2) + WheelBase1

        'display
        TextTheoRadstand.Text = RadstandTheo
        ' The color is reset because the displayed value has just been recomputed.
        TextTheoRadstand.ForeColor = Color.Black

        'check if updated
        If Not RadstandTheoOLD = TextTheoRadstand.Text Then
            ' Results are reset only when the wheelbase differs from the value shown before this
            ' change.
            ClearErgebnis()
        End If

    End Sub

    '/--------------------\
    '| update table       |
    '\--------------------/
    Private Sub UpdateErgebnisTabelle(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextFahrerBeschreibung.TextChanged, TextKran.TextChanged, TextBeschreibung1.TextChanged, TextBeschreibung2.TextChanged

        'update
        Label85.Text = TextFahrerBeschreibung.Text + ":"
        ' Each caption is the source text plus ":". These captions are independent of the
        ' calculations, so changing them never clears results.
        Label90.Text = TextBeschreibung1.Text + ":"
        Label95.Text = TextBeschreibung2.Text + ":"
        Label100.Text = TextKran.Text + ":"

        'is empty
        If Label85.Text = ":" Then
            ' A caption of just ":" means its source box is empty, so the fixed default caption
            ' takes its place; for example, an empty TextKran gives "Frontkran:".
            Label85.Text = "Fahrer:"
        End If
        If Label90.Text = ":" Then
            Label90.Text = "Sonstiges 1:"
        End If
        If Label95.Text = ":" Then
            Label95.Text = "Sonstiges 2:"
        End If
        If Label100.Text = ":" Then
            Label100.Text = "Frontkran:"
        End If

    End Sub


End Class
