Partial Public Class Control_3Achs_Kuehl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Every field is declared WithEvents, so a Handles clause binds to whatever control the field
    ''' holds at that moment. Assigning a new control at runtime moves those handlers to it. Setting
    ''' a field to Nothing detaches them.
    ''' </summary>
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Friend lets any code in the same assembly read these fields or change a label's Text
    ''' directly, not only code inside this class.
    ''' </summary>
    Friend WithEvents Label35 As System.Windows.Forms.Label
    ''' <summary>
    ''' LabelProzHA and LabelProzVA are Labels, so the user cannot edit what they show; code must
    ''' assign Text, and a number has to be formatted as a String first.
    ''' </summary>
    Friend WithEvents LabelProzHA As System.Windows.Forms.Label
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents LabelProzVA As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label128 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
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
    Friend WithEvents Label123 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label108 As System.Windows.Forms.Label
    ''' <summary>
    ''' Declaring GroupBox2 beside GroupBox3 does not nest either box or put any field inside it;
    ''' which controls a group box contains is decided only by adding them to that box's Controls
    ''' collection.
    ''' </summary>
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label144 As System.Windows.Forms.Label
    Friend WithEvents Label143 As System.Windows.Forms.Label
    Friend WithEvents Label141 As System.Windows.Forms.Label
    Friend WithEvents Label142 As System.Windows.Forms.Label
    ''' <summary>
    ''' The Text of TextAufbauWB2 is never Nothing, but it is an empty String when cleared;
    ''' Double.Parse throws FormatException on that, while Double.TryParse returns False. Parsing
    ''' also follows the current culture: "12,5" gives 12.5 under German settings but 125 under the
    ''' invariant culture, where the comma is a group separator.
    ''' </summary>
    Friend WithEvents TextAufbauWB2 As System.Windows.Forms.TextBox
    Friend WithEvents Label138 As System.Windows.Forms.Label
    Friend WithEvents Label139 As System.Windows.Forms.Label
    Friend WithEvents Label140 As System.Windows.Forms.Label
    Friend WithEvents TextAufbauWB As System.Windows.Forms.TextBox
    Friend WithEvents Label136 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextZulHA2 and TextAufbauWB need the same empty-string and culture handling as TextAufbauWB2
    ''' before their Text is used as a number.
    ''' </summary>
    Friend WithEvents TextZulHA2 As System.Windows.Forms.TextBox
    Friend WithEvents Label137 As System.Windows.Forms.Label
    Friend WithEvents Label133 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungWBT As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungWB2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Assigning a new Image to PictureBox3 or PictureBox2 does not dispose the previous Image, so
    ''' the code that replaces it must dispose the old one once it is no longer needed.
    ''' </summary>
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is a TextBox, so its value arrives as text. Any code reading it has to handle empty or
    ''' non-numeric input itself.
    ''' </summary>
    Friend WithEvents TextCheckedBerechnung As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' Click on ButtonStartCalc runs on the UI thread, also when the focused button is pressed with
    ''' Enter or Space, so a long handler blocks painting and input for the whole control until it
    ''' returns.
    ''' </summary>
    Friend WithEvents ButtonStartCalc As System.Windows.Forms.Button
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    ''' <summary>
    ''' These LabelZeichnung labels, like every control here, must have their Text set from the
    ''' thread that created the control; code running on another thread has to go through Invoke.
    ''' </summary>
    Friend WithEvents LabelZeichnungWB As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungUeberhang As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungX2 As System.Windows.Forms.Label

End Class
