' Declares the main window as a Windows Forms form: its menu, toolbar, tab control, file dialogs,
' print dialog and a set of print documents, all held as WithEvents fields. It also holds
' program-wide constants and the page geometry state used when printing. The constructor builds
' the controls through InitializeComponent, and Dispose releases the component container before
' handing off to the base form. A GDI GetDeviceCaps declaration and its index constants let the
' form query a device context for physical offsets, sizes and resolution.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Imports System.ComponentModel
Imports System.Collections.Generic


Imports Microsoft.Win32
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bind to these controls through Handles clauses; assigning a new
    ''' instance to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuRecent5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NeuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpeichernToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DruckenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BeendenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ÖffnenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SchliessenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EinstellungenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EinstellungenToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ÜberAchslastToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents RegisterKarte As System.Windows.Forms.TabControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents AlleSpeichernToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SpeichernUnterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlsPDFExportierenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    ''' <summary>
    ''' Each suffix of these two-axle print documents has a matching three-axle field below.
    ''' </summary>
    Friend WithEvents PrintDocument2ANormal As System.Drawing.Printing.PrintDocument
    Friend WithEvents mnuRecent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintDocument2ALBW As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument2AUnterfalt As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument2AHeckkran As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument2AKuehl As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument2AFrontkran As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument2AKuehlSELLAVIO As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument2AKuehlUnterfalt As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument2AFrontUnterfalt As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument2AFrontSELLAVIO As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument2ASattel As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument2ASattelFront As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Three-axle counterparts of the documents above, with the same twelve suffixes in a slightly
    ''' different order.
    ''' </summary>
    Friend WithEvents PrintDocument3ANormal As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument3AUnterfalt As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument3ALBW As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument3AHeckkran As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument3AKuehl As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument3AFrontkran As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument3AKuehlSELLAVIO As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument3AKuehlUnterfalt As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument3AFrontSELLAVIO As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument3AFrontUnterfalt As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument3ASattel As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument3ASattelFront As System.Drawing.Printing.PrintDocument

    ''' <summary>
    ''' Holds Nothing until assigned; an Image owns GDI resources, and the Dispose below does not
    ''' free this field.
    ''' </summary>
    Private img As Image

    ''' <summary>
    ''' Public constants are compiled into every caller, so code in other assemblies keeps the old
    ''' value until it is rebuilt.
    ''' </summary>
    Public Const PROGRAMM_NAME As String = "AXLE-LOAD 2.0"
    ''' <summary>
    ''' Stored without a leading dot, so any filter or path built from it has to add the dot itself.
    ''' </summary>
    Public Const DATEI_ENDUNG As String = "axl"
    Public Const KEYWORDS As String = "Achslastberechnung, axle load calculation"
    Public Const FIRMENNAME As String = "www.softwarehaus.example"

    ''' <summary>
    ''' Public and starts as True, so the form comes up in this state unless something sets it to
    ''' False.
    ''' </summary>
    Public GESPERRT As Boolean = True ' Benutzungssperre / Freischaltung

    Const NEIN = 1
    Const ABBRECHEN = 2
    ''' <summary>
    ''' Starts at zero when the form is created, and nothing here resets it between print jobs.
    ''' </summary>
    Dim iCurrPage As Integer

    ''' <summary>
    ''' Double fields default to 0.0, so offsets and sheet sizes read before being set give zero
    ''' rather than an error.
    ''' </summary>
    Dim offSetX As Double
    Dim offSetY As Double

    Dim BlattBreite As Double
    Dim BlattHoehe As Double

    ''' <summary>
    ''' Tied to PROGRAMM_NAME at compile time, so renaming the program changes this name too.
    ''' </summary>
    Const RegAppName As String = PROGRAMM_NAME
    Const intMaxFiles As Integer = 4

    ' the following constants can be used in the call to GetDeviceCaps API

    Const PHYSICALOFFSETX As Integer = 112
    Const PHYSICALOFFSETY As Integer = 113
    ''' <summary>
    ''' HORZSIZE and VERTSIZE make GetDeviceCaps return the physical width and height in
    ''' millimetres, while PHYSICALOFFSETX and PHYSICALOFFSETY return the unprintable margin in
    ''' device units.
    ''' </summary>
    Const HORZSIZE As Integer = 4
    Const VERTSIZE As Integer = 6
    ''' <summary>
    ''' These give dots per logical inch, which converts device units to inches; for example an
    ''' offset of 60 at 600 dpi is 0.1 inch, or 2.54 mm.
    ''' </summary>
    Const LOGPIXELSX As Integer = 88
    Const LOGPIXELSY As Integer = 90

    ''' <summary>
    ''' hdc must be a live device context handle, such as one from Graphics.GetHdc, which has to be
    ''' released with ReleaseHdc before that Graphics object is used again.
    ''' </summary>
    Private Declare Function GetDeviceCaps Lib "gdi32" (ByVal hdc As IntPtr, ByVal nIndex As Integer) As Integer

    ''' <summary>
    ''' InitializeComponent creates the control fields above, so none of them may be touched before
    ''' this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when called from the finalizer, where managed objects must not be
        ' touched; components stays Nothing if the form has no container-owned components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in both cases so the base form always releases its window handle and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
