''' <summary>
''' Fills an about dialog with the running application's assembly details when the form loads, and
''' closes it from the OK button. The load handler builds the caption from the title and fills each
''' label from My.Application.Info, taking the system label from GetOSVersion. GetOSVersion turns
''' Environment.OSVersion's platform and major/minor numbers into a short Windows label.
''' </summary>
Public NotInheritable Class InfoBox

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the title of the form.
        Dim applicationTitle As String
        ' An empty Title falls back to the assembly name with any extension stripped.
        If My.Application.Info.Title <> "" Then
            applicationTitle = My.Application.Info.Title
        Else
            applicationTitle = IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("Info über {0}", applicationTitle)
        ' Initialize all of the text displayed on the About Box.
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        Me.LabelOSVersion.Text = GetOSVersion()
        Me.TextBoxDescription.Text = My.Application.Info.Description
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Function GetOSVersion() As String
        Dim OSVersionString As String
        Dim myVersion As System.OperatingSystem
        Dim myPlatform As System.PlatformID
        Dim myOSversion As String

        myVersion = Environment.OSVersion
        myPlatform = myVersion.Platform
        myOSversion = ""

        'Windows Version
        OSVersionString = ""
        myOSversion = ""
        ' Platforms other than Win32NT and Win32Windows, and version numbers matched by no case,
        ' leave the label empty.
        If myPlatform = PlatformID.Win32NT Then
            'Windows NT/2000
            Select Case myVersion.Version.Major
                Case 3
                    myOSversion = IIf(myVersion.Version.Minor = 51, "WinNT3.51", "WinNT3")
                Case 4
                    myOSversion = "WinNT4"
                Case 5
                    ' Any 5.x other than 5.0 is reported as WinXP, so 5.2 also yields WinXP.
                    myOSversion = IIf(myVersion.Version.Minor = 0, "Win2000", "WinXP")
                Case Is > 5
                    ' Newer NT versions are built from the raw numbers, e.g. major 10, minor 0
                    ' gives "WinNT10.0".
                    myOSversion = "WinNT" & myVersion.Version.Major & "." & myVersion.Version.Minor
            End Select
        ElseIf myPlatform = PlatformID.Win32Windows Then
            'Windows 95/98/ME
            Select Case myVersion.Version.Minor
                Case 0
                    myOSversion = "Win95"
                Case 10
                    myOSversion = "Win98"
                Case "90"
                    myOSversion = "WinME"
            End Select
        End If

        OSVersionString = myOSversion

        Return OSVersionString

    End Function
End Class
