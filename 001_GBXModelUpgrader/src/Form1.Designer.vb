<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.hekPathText = New System.Windows.Forms.TextBox
        Me.h2ekPathText = New System.Windows.Forms.TextBox
        Me.hekBrowse = New System.Windows.Forms.Button
        Me.h2ekBrowse = New System.Windows.Forms.Button
        Me.okButton = New System.Windows.Forms.Button
        Me.cancelButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Halo Custom Edition kit folder (GBXModel tags):"
        '
        'hekPathText
        '
        Me.hekPathText.Location = New System.Drawing.Point(15, 27)
        Me.hekPathText.Name = "hekPathText"
        Me.hekPathText.Size = New System.Drawing.Size(360, 20)
        Me.hekPathText.TabIndex = 0
        '
        'hekBrowse
        '
        Me.hekBrowse.Location = New System.Drawing.Point(381, 27)
        Me.hekBrowse.Name = "hekBrowse"
        Me.hekBrowse.Size = New System.Drawing.Size(25, 20)
        Me.hekBrowse.TabIndex = 1
        Me.hekBrowse.Text = "..."
        Me.hekBrowse.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Halo 2 Map Editor folder (render_model and shader tags):"
        '
        'h2ekPathText
        '
        Me.h2ekPathText.Location = New System.Drawing.Point(15, 75)
        Me.h2ekPathText.Name = "h2ekPathText"
        Me.h2ekPathText.Size = New System.Drawing.Size(360, 20)
        Me.h2ekPathText.TabIndex = 2
        '
        'h2ekBrowse
        '
        Me.h2ekBrowse.Location = New System.Drawing.Point(381, 75)
        Me.h2ekBrowse.Name = "h2ekBrowse"
        Me.h2ekBrowse.Size = New System.Drawing.Size(25, 20)
        Me.h2ekBrowse.TabIndex = 3
        Me.h2ekBrowse.Text = "..."
        Me.h2ekBrowse.UseVisualStyleBackColor = True
        '
        'okButton
        '
        Me.okButton.Location = New System.Drawing.Point(250, 110)
        Me.okButton.Name = "okButton"
        Me.okButton.Size = New System.Drawing.Size(75, 23)
        Me.okButton.TabIndex = 4
        Me.okButton.Text = "OK"
        Me.okButton.UseVisualStyleBackColor = True
        '
        'cancelButton
        '
        Me.cancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cancelButton.Location = New System.Drawing.Point(331, 110)
        Me.cancelButton.Name = "cancelButton"
        Me.cancelButton.Size = New System.Drawing.Size(75, 23)
        Me.cancelButton.TabIndex = 5
        Me.cancelButton.Text = "Cancel"
        Me.cancelButton.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AcceptButton = Me.okButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cancelButton
        Me.ClientSize = New System.Drawing.Size(418, 145)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.hekPathText)
        Me.Controls.Add(Me.hekBrowse)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.h2ekPathText)
        Me.Controls.Add(Me.h2ekBrowse)
        Me.Controls.Add(Me.okButton)
        Me.Controls.Add(Me.cancelButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Preferences"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents hekPathText As System.Windows.Forms.TextBox
    Friend WithEvents h2ekPathText As System.Windows.Forms.TextBox
    Friend WithEvents hekBrowse As System.Windows.Forms.Button
    Friend WithEvents h2ekBrowse As System.Windows.Forms.Button
    Friend WithEvents okButton As System.Windows.Forms.Button
    Friend Shadows WithEvents cancelButton As System.Windows.Forms.Button
End Class
