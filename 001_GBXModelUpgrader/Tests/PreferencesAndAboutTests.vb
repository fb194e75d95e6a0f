''' <summary>
''' Tests the preferences form and the about box through a shown frmMain. The constructor records
''' both kit-folder settings, and Dispose writes them back and saves, so the OK click in a test does
''' not leave changed settings. The preferences test checks that OK stores the typed folders and
''' that both open dialogs then start in each folder's tags subfolder. It also checks that Cancel
''' keeps the stored value. The about test waits for full opacity, raises a click through reflection
''' and waits for the box to hide.
''' </summary>
Public Class PreferencesAndAboutTests
	Implements IDisposable

	Private ReadOnly window As New frmMain
	Private ReadOnly savedHEK As String = Global.GBXModel_Upgrader.My.MySettings.Default.DefaultHEKPath
	Private ReadOnly savedH2EK As String = Global.GBXModel_Upgrader.My.MySettings.Default.DefaultH2EKPath

	Public Sub New()
		window.Show()
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		window.Close()
		Global.GBXModel_Upgrader.My.MySettings.Default.DefaultHEKPath = savedHEK
		Global.GBXModel_Upgrader.My.MySettings.Default.DefaultH2EKPath = savedH2EK
		Global.GBXModel_Upgrader.My.MySettings.Default.Save()
	End Sub

	<Fact>
	Public Sub PreferencesSaveTheFoldersTheDialogsStartIn()
		window.PreferencesToolStripMenuItem1.PerformClick()
		Dim prefs As Form1 = Global.GBXModel_Upgrader.My.MyProject.Forms.Form1
		Assert.True(prefs.Visible)
		Assert.Equal(savedHEK, prefs.hekPathText.Text)
		prefs.hekPathText.Text = "/kits/hek"
		prefs.h2ekPathText.Text = "/kits/h2ek"
		prefs.okButton.PerformClick()

		Assert.Equal("/kits/hek", Global.GBXModel_Upgrader.My.MySettings.Default.DefaultHEKPath)
		Assert.Equal("/kits/h2ek", Global.GBXModel_Upgrader.My.MySettings.Default.DefaultH2EKPath)
		WindowHelper.Closing(Sub() window.Button2.PerformClick())
		' The starting folder is the saved kit path with "\tags\" appended. Closing cancels the
		' dialog so the click returns.
		Assert.Equal("/kits/hek\tags\", window.CommonDialog1Open.InitialDirectory)
		WindowHelper.Closing(Sub() window.Command2.PerformClick())
		Assert.Equal("/kits/h2ek\tags\", window.dlgCommonDialogOpen.InitialDirectory)

		window.PreferencesToolStripMenuItem1.PerformClick()
		prefs = Global.GBXModel_Upgrader.My.MyProject.Forms.Form1
		prefs.hekPathText.Text = "/elsewhere"
		prefs.cancelButton.PerformClick()
		Assert.Equal("/kits/hek", Global.GBXModel_Upgrader.My.MySettings.Default.DefaultHEKPath)
	End Sub

	<Fact>
	Public Sub TheAboutBoxFadesInOverTheWindowAndAClickFadesItOut()
		window.AboutToolStripMenuItem.PerformClick()
		Dim about As aboutBox = Global.GBXModel_Upgrader.My.MyProject.Forms.aboutBox
		Assert.True(about.Visible AndAlso about.TopMost)
		Assert.True(WindowHelper.WaitFor(Function() about.Opacity >= 1))

		' OnMouseClick is protected, so it is called by reflection to raise the click without real
		' input.
		GetType(Form).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(about, {New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0)})
		Assert.True(WindowHelper.WaitFor(Function() Not about.Visible))
	End Sub
End Class
