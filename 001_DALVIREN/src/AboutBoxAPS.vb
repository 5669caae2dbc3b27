''' <summary>
''' Shows an about dialog titled and versioned from the parent form, and uses clicks on three labels
''' to build a digit string that the OK button checks to switch the SeqAcive setting on or off.
''' </summary>
Public NotInheritable Class AboutBoxAPS
    Public oParent As Object
    ''' <summary>
    ''' Holds the digits added by label clicks, with no reset before the dialog closes.
    ''' </summary>
    Private sActive As String = ""
    ''' <summary>
    ''' Initialize the form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AboutBoxPSW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sAppName As String
        ' get the title of the application and get the renewed Version number
        sAppName = oParent.Text
        Text = String.Format("About {0}", sAppName) 'set About title
        LabelVersion.Text = "Version: " + oParent.ApplicationVer
        If Text.Contains("GSC") Then
            LabelProductName.Text = "Product: GSC Series PC Software"
        End If
    End Sub
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        If sActive = "123" Then
            My.Settings.SeqAcive = True
            My.Settings.Save()
        End If
        If sActive = "321" Then
            My.Settings.SeqAcive = False
            My.Settings.Save()
        End If
        Me.Close()
        oParent.Activate()
    End Sub
    Private Sub LabelCompanyName_Click(sender As Object, e As EventArgs) Handles LabelCompanyName.Click
        sActive &= "1"
    End Sub
    Private Sub LabelCopyright_Click(sender As Object, e As EventArgs) Handles LabelCopyright.Click
        sActive &= "2"
    End Sub
    Private Sub LabelVersion_Click(sender As Object, e As EventArgs) Handles LabelVersion.Click
        sActive &= "3"
    End Sub
    ' Open web page
    Private Sub TextBoxDescription_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles TextBoxDescription.LinkClicked
        Try
            ' The link is marked visited before the launch, so it stays marked even when the
            ' launch fails.
            TextBoxDescription.LinkVisited = True
            System.Diagnostics.Process.Start("http://www.pelnetra.example")
        Catch ex As Exception
            MessageBox.Show("Unable to open link that was clicked.")
        End Try
    End Sub
End Class
