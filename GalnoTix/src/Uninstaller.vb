' Shows a list of program names and uninstalls the selected one. MenuItem2 builds a WAP
' provisioning document that puts an uninstall parameter of 1 under the selected name. It passes
' the document to ConfigurationManager.ProcessConfiguration, then removes the name from the list.
' MenuItem1 leaves this form and returns to UIForm.
Imports Microsoft.WindowsMobile.Configuration
Public Class Uninstaller

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' Prepares UIForm's screen before showing it, then starts its timer once this form is
        ' hidden.
        UIEngine.UIsetupscreen()
        UIForm.Show()
        UIForm.BringToFront()
        Me.Hide()
        UIForm.TimerScreen.Enabled = True
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' SelectedIndex is -1 when no item is selected.
        If ListBox1.SelectedIndex < 0 Then
            MessageBox.Show("You did not select a Program", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        Dim myConfigDoc As New Xml.XmlDocument
        Dim StrMyConfigDoc As String
        StrMyConfigDoc = "<wap-provisioningdoc>" + _
            "<characteristic type=" + """" + "UnInstall" + """" + ">" + _
            "<characteristic type=" + ListBox1.SelectedItem + ">" + _
            "<parm name=" + Chr(34) + "uninstall" + Chr(34) + " value=" + Chr(34) + "1" + Chr(34) + _
            "/></characteristic>" + _
            "</characteristic>" + _
            "</wap-provisioningdoc>"
        myConfigDoc.LoadXml(StrMyConfigDoc)
        LabelStatus.Text = "Uninstalling" + (Chr(13)) + ListBox1.SelectedItem + Chr(13) + "Please wait ...."
        LabelStatus.Visible = True
        ' Forces the label to paint now, because ProcessConfiguration blocks until it finishes.
        LabelStatus.Refresh()
        myConfigDoc = ConfigurationManager.ProcessConfiguration(myConfigDoc, True)
        MessageBox.Show(ListBox1.SelectedItem + " uninstalled", "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        ' Runs only after ProcessConfiguration returns without throwing, so a failed uninstall
        ' leaves the name in the list.
        ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
        LabelStatus.Visible = False

    End Sub
End Class
