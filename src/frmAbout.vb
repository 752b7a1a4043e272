''' <summary>
''' Shows an About window. On load, it fills labels with the program version, start-up folder,
''' location and licence details taken from shared licence values. The user can also open two web
''' pages, open the registration window, or close.
''' </summary>
Public Class frmAbout
    Private Sub lnkFacebook_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkFacebook.LinkClicked
        ' Any error from launching the browser is ignored, so a failed launch leaves the click
        ' with no visible effect.
        On Error Resume Next
        Shell("C:\Program Files\Internet Explorer\iexplore.exe http://www.facebook.com/vendorpage", AppWinStyle.MaximizedFocus)
    End Sub

    Private Sub lnkWebsite_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkWebsite.LinkClicked
        On Error Resume Next
        Shell("C:\Program Files\Internet Explorer\iexplore.exe http://www.tdsnotifier.example", AppWinStyle.MaximizedFocus)
    End Sub

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblProgramVersion.Text = Application.ProductVersion
        lblUserID.Text = LicenseUserId
        ' Both demo states, active and expired, show "Demo Version" in place of LicenseFY.
        If LicenseType = License_Type.DEMO_ACTIVE Or LicenseType = License_Type.DEMO_Expired Then
            lblLicenseUpto.Text = "Demo Version"
        Else
            lblLicenseUpto.Text = LicenseFY
        End If
        lblTPCRN.Text = LicenseTPCRN
        ' Falls back to LicenseSiteKeyOld when the current site key is null or empty.
        If Not String.IsNullOrEmpty(LicenseSiteKey) Then
            lblSiteKey.Text = LicenseSiteKey.Trim
        Else
            lblSiteKey.Text = LicenseSiteKeyOld.Trim
        End If

        lblLocation.Text = strLocation
        lblProgramFolder.Text = Application.StartupPath
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

    Private Sub btnActivationWindow_Click(sender As Object, e As EventArgs) Handles btnActivationWindow.Click
        ' ShowDialog makes this window wait until the registration window closes.
        frmRegistrationNew.ShowDialog()
        frmRegistrationNew.BringToFront()
    End Sub
End Class
