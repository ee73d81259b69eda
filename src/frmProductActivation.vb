' Runs a step-by-step activation wizard whose panels sit in the control array
' picProductAktivierung; WhoIsVisible holds the index of the single visible panel, and the Next
' and Back handlers change it and redraw. Next turns name, company and email into a product ID
' through basProductAkt_CryptProgCode, keeps it in basProductAkt_FileExists.ProductID and writes
' it with the user data to ProductLicenseFile.plf in the application folder. A later Next compares
' the entered key with one derived from that same ID and, on a match, rewrites the file with the
' key added and marks the activation as done. An existing license file lets Next jump past the
' data panel and prefill its fields.
Option Explicit On

#Region "Imports System.Runtime.InteropServices etc."
Imports System.Runtime.InteropServices
#End Region

Public Class frmProductActivation

#Region "Deklarationen"
    ''' <summary>
    ''' Set to True only when the entered key matches, and read by the FormClosed handler to choose
    ''' between the cancel question and the restart notice.
    ''' </summary>
    Dim ActivationSuccess As Boolean
    ''' <summary>
    ''' Index of the visible panel: 0 at load, 1 for user data (focus goes to the name box), 2 for
    ''' the product ID and key entry, and 3 once the key is accepted.
    ''' </summary>
    Dim WhoIsVisible As Integer
#End Region

#Region "Shellexecute Option von Microsoft"
    Private Declare Function ShellExecute Lib "shell32.dll" _
    Alias "ShellExecuteA" _
    (ByVal hWnd As Integer, _
    ByVal lpOperation As String, _
    ByVal lpFile As String, _
    ByVal lpParameters As String, _
    ByVal lpDirectory As String, _
    ByVal nShowCmd As Integer) _
    As Integer
#End Region

#Region "OpenEmail Methode"
    Private Function OpenEmail(ByVal sAddress As String) As Boolean
        ' Without shell32.dll (Mono) the call throws; the result then stays False.
        On Error Resume Next
        ' ShellExecute returns a value above 32 on success, so a "mailto:" address handed to the
        ' default mail handler yields True only if it opened.
        Return CBool(ShellExecute(0, "open", "mailto:" & sAddress, "", "", 1) > 32)
    End Function
#End Region

#Region "Abbrechen"
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
#End Region

#Region "cmdWeiter (Höchstebene)"
    Private Sub cmdWeiter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdWeiter.Click
        Dim freefilenummer, i As Short
        Dim dummy As Object
        ' Each Next advances one step first; a failed check further down steps it back so the same
        ' panel stays shown.
        WhoIsVisible = WhoIsVisible + 1
        ' With a license file present, the first Next jumps from the welcome panel straight to
        ' step 2. For example, 0 becomes 1 and then 2, the fields are filled from the file, and
        ' the product ID panel appears.
        If WhoIsVisible = 1 And basProductAkt_FileExists.FileExists(My.Application.Info.DirectoryPath & "\ProductLicenseFile.plf") Then WhoIsVisible = 2
        If WhoIsVisible = 2 Then 'Check User data and give Product-ID
            If basProductAkt_FileExists.FileExists(My.Application.Info.DirectoryPath & "\ProductLicenseFile.plf") Then
                dummy = My.Application.Info.DirectoryPath & "\ProductLicenseFile.plf"
                ' ExtractData reads the saved file into the module's Benutzername, Firma and Email
                ' values, which are copied below.
                basProductAkt_FileExists.ExtractData(dummy)
                ' The fields are filled only when all three are empty, so text the user has
                ' already typed is not overwritten on a second pass.
                If txtUserName.Text = "" And txtFirma.Text = "" And txtEmail.Text = "" Then
                    txtUserName.Text = basProductAkt_FileExists.Benutzername
                    txtFirma.Text = basProductAkt_FileExists.Firma
                    txtEmail.Text = basProductAkt_FileExists.Email
                End If
            End If
            'Verify.....
            If txtUserName.Text = "" Or Len(txtUserName.Text) < 3 Then
                MsgBox("Bitte einen Benutzernamen angeben (mind. 3 Zeichen)!", MsgBoxStyle.Exclamation)
                WhoIsVisible = WhoIsVisible - 1
                ' When the data came from the file, the jump to Juhe shows panel 1 so the user can
                ' correct it. Without a file, panel 1 is still the one shown, so focusing the
                ' field is enough.
                If basProductAkt_FileExists.FileExists(My.Application.Info.DirectoryPath & "\ProductLicenseFile.plf") Then GoTo Juhe
                txtUserName.Focus()
                Exit Sub
            ElseIf txtFirma.Text = "" Or Len(txtFirma.Text) < 3 Then
                MsgBox("Bitte einen Firmennamen angeben (mind. 3 Zeichen)! (Bei Privatleuten ''keine'' eingeben.)", MsgBoxStyle.Exclamation)
                WhoIsVisible = WhoIsVisible - 1
                If basProductAkt_FileExists.FileExists(My.Application.Info.DirectoryPath & "\ProductLicenseFile.plf") Then GoTo Juhe
                txtFirma.Focus()
                Exit Sub
            ElseIf txtEmail.Text = "" Or Len(txtEmail.Text) < 3 Then
                MsgBox("Bitte eine Email-Adresse angeben (mind. 3 Zeichen)!", MsgBoxStyle.Exclamation)
                WhoIsVisible = WhoIsVisible - 1
                If basProductAkt_FileExists.FileExists(My.Application.Info.DirectoryPath & "\ProductLicenseFile.plf") Then GoTo Juhe
                txtEmail.Focus()
                Exit Sub
            End If
            'Generate Product-ID
            basProductAkt_FileExists.ProductID = basProductAkt_CryptProgCode.MakeProductID(txtUserName.Text, txtFirma.Text, txtEmail.Text)
            txtProductCode.Text = basProductAkt_FileExists.ProductID
            'SPEICHERN
            freefilenummer = CShort(FreeFile())
            ' OpenMode.Output replaces any earlier file. It holds one value per line in a fixed
            ' order: application title, user name, company, email and product ID.
            FileOpen(freefilenummer, My.Application.Info.DirectoryPath & "\ProductLicenseFile.plf", OpenMode.Output)
            PrintLine(freefilenummer, My.Application.Info.Title)
            PrintLine(freefilenummer, txtUserName.Text)
            PrintLine(freefilenummer, txtFirma.Text)
            PrintLine(freefilenummer, txtEmail.Text)
            PrintLine(freefilenummer, txtProductCode.Text)
            FileClose(freefilenummer)
        End If
        ' This step is reached only on the click after the product ID has been shown, because a
        ' successful step 2 leaves the index at 2.
        If WhoIsVisible = 3 Then 'Enter Activationkey
            dummy = basProductAkt_CryptProgCode.MakeActivationKey(basProductAkt_FileExists.ProductID)
            If dummy = txtActivationKey.Text Then
                'Write ProductLicenseFile so that the form won't be shown again
                freefilenummer = CShort(FreeFile())
                ' Same layout as the step 2 file, with the activation key as a sixth line.
                FileOpen(freefilenummer, My.Application.Info.DirectoryPath & "\ProductLicenseFile.plf", OpenMode.Output)
                PrintLine(freefilenummer, My.Application.Info.Title)
                PrintLine(freefilenummer, txtUserName.Text)
                PrintLine(freefilenummer, txtFirma.Text)
                PrintLine(freefilenummer, txtEmail.Text)
                PrintLine(freefilenummer, txtProductCode.Text)
                PrintLine(freefilenummer, txtActivationKey.Text)
                FileClose(freefilenummer)
                ActivationSuccess = True
                cmdCancel.Text = "Fertigstellen"
                ' Next and Back are hidden, so the renamed Cancel button is the only way out once
                ' activation has succeeded.
                cmdWeiter.Visible = False
                cmdZurück.Visible = False
                cmdCancel.Focus()
            Else
                ' On a wrong key the index returns to 2, and the panel with the key box stays
                ' visible for another try.
                WhoIsVisible = WhoIsVisible - 1
                MsgBox("Fehler bei der Aktivierung!" & vbNewLine & vbNewLine & "Bitte überprüfen Sie den Aktivierungsschlüssel! Beachten Sie bei der Eingabe, dass Sie alle Zeichen inklusive ''-'' eingeben und auf Groß- bzw. Kleinschreibung achten!", MsgBoxStyle.Exclamation)
                txtActivationKey.Focus()
            End If
        End If
        If WhoIsVisible = 0 Then
            cmdZurück.Enabled = False
            Exit Sub
        Else
            cmdZurück.Enabled = True
        End If
        'Show next Subframe
Juhe:   For i = 0 To picProductAktivierung.UBound
            picProductAktivierung(i).Visible = (i = WhoIsVisible)    'True/False 
        Next i
        picProductAktivierung(WhoIsVisible).BringToFront()
        System.Windows.Forms.Application.DoEvents()
        If WhoIsVisible = 1 Then txtUserName.Focus()
        If WhoIsVisible = 2 Then txtActivationKey.Focus()
        If WhoIsVisible = 3 Then cmdCancel.Focus()
    End Sub
#End Region

#Region "cmdZurück (Höchstebene)"
    Private Sub cmdZurück_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdZurück.Click
        Dim i As Short
        ' Back just steps the index down and redraws. It is disabled at panel 0, so the index
        ' never goes below 0.
        WhoIsVisible = WhoIsVisible - 1
        'Show next Subframe
        For i = 0 To picProductAktivierung.UBound
            picProductAktivierung(i).Visible = (i = WhoIsVisible)    'True/False 
        Next i
        picProductAktivierung(WhoIsVisible).BringToFront()
        System.Windows.Forms.Application.DoEvents()
        If WhoIsVisible = 0 Then
            cmdZurück.Enabled = False
        Else
            cmdZurück.Enabled = True
        End If
    End Sub
#End Region

#Region "Formular-Load und Vorbereitungen"
    ''' <summary>
    ''' Every load resets the user fields, the success flag and the index, so the wizard always
    ''' starts on panel 0 with Back disabled.
    ''' </summary>
    Private Sub frmProductActivation_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Short
        '===== Blank user data =====
        txtUserName.Text = ""
        txtFirma.Text = ""
        txtEmail.Text = ""
        '===== Strings =====
        lblAllgemeinTitel.Text = "Willkommen zur Produktaktivierung" & vbNewLine & "von " & My.Application.Info.Title
        lblGetUserDataTitel.Text = "Benutzerinformationen sammeln..." & vbNewLine & "(Schritt 1 von 3)"
        lblActivationTitel.Text = "Produkt aktivieren..." & vbNewLine & "(Schritt 2 von 3)"
        lblReadyToRunTitel.Text = "Aktivierung fertigstellen..." & vbNewLine & "(Schritt 3 von 3)"
        lblReadyToRunInfo.Text = My.Application.Info.Title & " wurde erfolgreich aktiviert. Bitte bewahren Sie den Aktivierungsschlüssel sorgfältig auf, um die Anwendung bei Bedarf neu installieren zu können."
        lblAssistentInfo.Text = "Dieser Assistent wird sie durch die Produktaktivierung von " & My.Application.Info.Title & " führen."
        lblActivationInfo.Text = "Es wurde eine Produkt-ID für " & My.Application.Info.Title & " generiert." & vbNewLine & "Um die Software nun zu aktivieren, bestellen Sie bitte den Aktivierungsschlüssel per Online-Bestellformular. (Nicht vergessen die Produkt-ID mit anzugeben!)" & vbNewLine & "Bei Fragen oder Unklarheiten kontaktieren Sie uns bitte per E-Mail."
        lblUserInfo.Text = "Um " & My.Application.Info.Title & " zu personalisieren, sodass es nur auf Ihrem Computer verwendet werden kann, benötigen wir einige Angaben." & vbNewLine & vbNewLine & "Alle Angaben, die Sie hier machen, werden nur verschlüsselt auf Ihrem Computer gespeichert und nicht an uns oder Dritte weitergegeben!"
        lblAllgemeinInfo1.Text = "Zur der Zeit der digitalen Medien und des Internets, nimmt die elektronische Produkt-Priaterie immer mehr zu. Um dem vorzubeugen, haben wir eine Produktaktivierung für unsere Software entwickelt, die einen Schlüssel generiert, der speziell auf Ihren Computer abgestimmt ist."
        lblAllgemeinInfo2.Text = "Der Aktivierungsschlüssel unterscheidet sich zum Freischaltcode darin, da der Code schon zur Entwicklungszeit festgelegt ist, oder unabhängig von Hardware und Software arbeitet. Der Aktivierungsschlüssel ist sozusagen eine Weiterentwicklung, denn er ist abhängig von Hard- bzw. Software."
        '===== Visibles =====
        ActivationSuccess = False
        WhoIsVisible = 0
        'Show Frames
        If WhoIsVisible = 0 Then
            cmdZurück.Enabled = False
        Else
            cmdZurück.Enabled = True
        End If
        For i = 0 To picProductAktivierung.UBound 'Show next Subframe
            picProductAktivierung(i).Visible = (i = WhoIsVisible)    'True/False 
        Next i
        picProductAktivierung(WhoIsVisible).BringToFront()
        System.Windows.Forms.Application.DoEvents()
    End Sub
#End Region

#Region "Check and Exit Form"
    Private Sub frmProductActivation_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' If the form closes without a successful activation, the user is asked to confirm the
        ' cancel. After a success, a notice says the application must now be closed.
        If Not ActivationSuccess Then 'Please Confirm
            If MsgBox("Soll die Produktaktivierung von " & My.Application.Info.Title & " wirklich abgebrochen werden?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = vbYes Then Me.Close()
        Else
            MsgBox("Um Die Produktaktivierung von " & My.Application.Info.Title & " fertig zu stellen, muss die Anwendung jetzt beendet werden!", MsgBoxStyle.Information)
            Me.Close()
        End If
    End Sub
#End Region

#Region "Order- & WEB-Address"
    Private Sub lblEmailAdresse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblEmailAdresse.Click
        ' Opens the default mail program, addressed to the vendor's contact address, through
        ' OpenEmail.
        OpenEmail("info@vendor.example")
    End Sub

    Private Sub lblWEBAdresse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblWEBAdresse.Click
        ' Without a browser to open the address, Process.Start throws.
        On Error Resume Next
        ' Passing a URL to Process.Start opens it in the default browser, which shows the order
        ' form for requesting the activation key.
        System.Diagnostics.Process.Start("http://www.vendor.example/bestellung.html")
    End Sub
#End Region

End Class
