''' <summary>
''' These tests check the trial period from a clean registry: with both dates removed, the dialog
''' shows 30 of 30 days and the trial runs, and an expiry date of yesterday ends it.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub TestversionLaeuftAufFrischerRegistryUndEndetNachAblauf()
        RegDelete(RegDateAblauf)
        RegDelete(RegDateLastUse)
        Try
            Using Dialog As New frmStartUpTrial
                Dialog.Show()
                Assert.Equal("30 von 30 Tagen verbleibend", Dialog.lblRestTestZeit.Text)
            End Using
            Assert.True(IsTrialVersion(RegDateAblauf, RegDateLastUse))

            RegWrite(RegDateAblauf, RegistryEncrypt(CStr(Today.AddDays(-1))))
            Assert.False(IsTrialVersion(RegDateAblauf, RegDateLastUse))
        Finally
            ' Deleting both values again leaves the registry clean for other tests.
            RegDelete(RegDateAblauf)
            RegDelete(RegDateLastUse)
        End Try
    End Sub

End Class
