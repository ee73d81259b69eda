''' <summary>
''' Gates the program behind either a license file or a 30-day trial whose state is kept in two
''' encrypted registry values: CTL01 holds the expiry date and CTL02 holds a timestamp. The Load
''' handler creates both values on first run and then checks ProductLicenseFile.plf. A matching
''' product ID and activation key clear Achslast.GESPERRT and close the form at once. Otherwise
''' IsTrialVersion decides whether the form shows the remaining days or the expired state. The
''' buttons read, overwrite or delete the stored values, open activation, or continue or quit.
''' </summary>
Public Class frmStartUpTrial

  Private Sub cmdActivationDateChanger_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdActivationDateChanger.Click

    ' Stores the text box contents as the new expiry, encrypted the same way Load writes it, so
    ' later calls to IsTrialVersion and GetRestTestZeit on CTL01 see this value.
    RegWrite("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsTRE\CTL01", RegistryEncrypt((txtDate.Text)), "REG_SZ")

  End Sub

  Private Sub cmdGetDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGetDate.Click

    txtDate.Text = RegistryDecrypt(RegRead("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsTRE\CTL01"))

  End Sub

  Private Sub cmdKillDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdKillDate.Click

    ' If RegRead yields an empty string for a missing value, the next Load treats this as a first
    ' run and creates a fresh 30-day expiry and timestamp.
    RegDelete("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsTRE\CTL01")
    RegDelete("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsRTE\CTL02")

  End Sub

  Private Sub cmdGoOnTrial_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGoOnTrial.Click

    ' A running trial clears the lock flag and closes only this form, while an expired one closes
    ' it and then ends the whole process with End.
    If IsTrialVersion("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsTRE\CTL01", "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsRTE\CTL02") Then
      Achslast.GESPERRT = False
      Me.Close()
    Else
      Me.Close()
      End
    End If

  End Sub

  Private Sub cmdBuy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBuy.Click

    ' The dialog is modal, so control returns here afterwards, but the trial state on this form is
    ' not evaluated again.
    frmProductActivation.ShowDialog()

  End Sub

  Private Sub frmStartUpTrial_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    'UPGRADE_WARNING: Der bestimmte Wert von Now hat sich möglicherweise geändert. Klicken Sie hier, um weitere Informationen zu erhalten: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="252DED29-079A-476F-9A1B-3C6A0499E2C9"'
    If RegRead("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsTRE\CTL01") = "" Then
      ' First run only: the expiry is now plus 30 days, computed on OLE Automation dates where one
      ' unit is one day, then stored as a culture-formatted string via CStr.
      RegWrite("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsTRE\CTL01", RegistryEncrypt(CStr(DateTime.FromOADate(Now.ToOADate + 30))), "REG_SZ")
    End If

    If RegRead("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsRTE\CTL02") = "" Then
      RegWrite("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsRTE\CTL02", RegistryEncrypt(CStr(Now())), "REG_SZ")
    End If

    ' A license file overrides the trial. The ID rebuilt from the loaded name, company and e-mail
    ' must equal ProductID, and the key derived from it must match. Exit Sub then skips the trial
    ' checks and the CTL02 rewrite.
    If FileExists(My.Application.Info.DirectoryPath & "\ProductLicenseFile.plf") Then
      ExtractData(My.Application.Info.DirectoryPath & "\ProductLicenseFile.plf")
      If MakeProductID(Benutzername, Firma, Email) = ProductID Then
        If AktivationKey = MakeActivationKey(ProductID) Then
          Achslast.GESPERRT = False
          Me.Close()
          Exit Sub
        End If
      End If
    End If

    ' CTL02 is rewritten with the current time in both branches, so it holds the time of the most
    ' recent trial check.
    If IsTrialVersion("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsTRE\CTL01", "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsRTE\CTL02") Then
      RegWrite("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsRTE\CTL02", RegistryEncrypt(CStr(Now())), "REG_SZ")
      Dim ha, tz, proz, RestZeitBar As Integer
      proz = 100
      tz = 30
      ha = GetRestTestZeit("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsTRE\CTL01")
      ' Converts the remaining days to a percentage of 30. The / operator yields a Double that
      ' CInt rounds, so 15 days gives 1500/30 = 50, and 7 days gives 700/30 ≈ 23.33, stored as 23.
      RestZeitBar = CInt((ha * proz) / tz)
      RestZeitBar1.Value = RestZeitBar
      ' GetRestTestZeit is called a second time instead of reusing ha.
      lblRestTestZeit.Text = CStr(GetRestTestZeit("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsTRE\CTL01")) & " von 30 Tagen verbleibend"
      lblAblaufdatum.Text = "Ablauf der Testversion: " & RegistryDecrypt(RegRead("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsTRE\CTL01"))
      lblTrialInfo.Text = "Dies ist eine zeitlich begrenzte Testversion von " & My.Application.Info.Title & " Sie können den vollen Funktionsumfang der Software 30 Tage lang unverbindlich testen." & vbNewLine & vbNewLine & _
                          "Wenn Ihnen die Software gefällt und Sie diese über diesen Zeitraum hinaus nutzen möchen, klicken Sie einfach auf die Schaltfläche ''Bestellen und Aktivieren''."
    Else
      RegWrite("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsRTE\CTL02", RegistryEncrypt(CStr(Now())), "REG_SZ")
      MsgBox("Die Testversion von " & My.Application.Info.Title & " ist am " & RegistryDecrypt(RegRead("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsTRE\CTL01")) & " abgelaufen!" & vbNewLine & vbNewLine & "Um das Programm weiter uneingeschränkt nutzen zu können, aktivieren Sie es bitte.", MsgBoxStyle.Critical)
      RestZeitBar1.Value = 0
      lblRestTestZeit.Text = "0 von 30 Tagen verbleibend"
      lblAblaufdatum.Text = "Ablauf der Testversion: " & RegistryDecrypt(RegRead("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsTRE\CTL01"))
      lblTrialInfo.Text = "Diese Testversion von " & My.Application.Info.Title & " ist leider abgelaufen. Sie konnten 30 Tage lang den vollen Funktionsumfang der Software testen." & vbNewLine & _
                          "Wenn Ihnen die Software gefallen hat und Sie diese über den Testzeitraum hinaus nutzen möchen, klicken Sie einfach auf die Schaltfläche ''Bestellen und Aktivieren''."
      ' The continue button's handler ends the program when the trial has expired, so its label
      ' changes to match.
      cmdGoOnTrial.Text = "Beenden"
    End If

  End Sub

  Private Sub frmStartUpTrailClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

  End Sub

End Class
