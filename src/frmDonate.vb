''' <summary>
''' Clicking the donate button passes a fixed PayPal donation address to Process.Start, which opens
''' it with the system's default web handler.
''' </summary>
Public Class frmDonate
    Private Sub ButtonDonate2_Click(sender As Object, e As EventArgs) Handles ButtonDonate2.Click
        Dim url As String = "https://www.paypal.com/cgi-bin/webscr?cmd=_donations&business=YOUR_PAYPAL_BUTTON_ID&lc=CH&item_name=Antlog&currency_code=CHF&bn=PP%2dDonationsBF%3abtn_donateCC_LG%2egif%3aNonHosted"
        System.Diagnostics.Process.Start(url)
    End Sub

End Class
