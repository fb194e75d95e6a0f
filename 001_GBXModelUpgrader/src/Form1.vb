''' <summary>
''' Preferences: the two kit folders that frmMain's dialogs start in. OK saves them to My.Settings;
''' Cancel leaves them as they were.
''' </summary>
Public Class Form1

	''' <summary>
	''' The fields are filled from the stored settings every time the form loads.
	''' </summary>
	Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		hekPathText.Text = My.Settings.DefaultHEKPath
		h2ekPathText.Text = My.Settings.DefaultH2EKPath
	End Sub

	Private Function browseFolder(ByVal startPath As String) As String
		Dim folderDialog As New FolderBrowserDialog
		folderDialog.SelectedPath = startPath
		' If the folder dialog is cancelled, startPath comes back, so the text box keeps its
		' value.
		If folderDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then Return folderDialog.SelectedPath
		Return startPath
	End Function

	Private Sub hekBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hekBrowse.Click
		hekPathText.Text = browseFolder(hekPathText.Text)
	End Sub

	Private Sub h2ekBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles h2ekBrowse.Click
		h2ekPathText.Text = browseFolder(h2ekPathText.Text)
	End Sub

	Private Sub okButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okButton.Click
		My.Settings.DefaultHEKPath = hekPathText.Text
		My.Settings.DefaultH2EKPath = h2ekPathText.Text
		' Save writes the values to the user settings file, so they last beyond this session.
		My.Settings.Save()
		Me.Close()
	End Sub

	Private Sub cancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancelButton.Click
		' The form closes without touching My.Settings, so any edits in the text boxes are
		' dropped.
		Me.Close()
	End Sub
End Class
