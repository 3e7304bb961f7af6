<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicense
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLicense))
        Me.LicenseBrowser = New System.Windows.Forms.WebBrowser
        Me.SuspendLayout()
        '
        'LicenseBrowser
        '
        Me.LicenseBrowser.AllowWebBrowserDrop = False
        Me.LicenseBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LicenseBrowser.Location = New System.Drawing.Point(0, 0)
        Me.LicenseBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.LicenseBrowser.Name = "LicenseBrowser"
        Me.LicenseBrowser.ScriptErrorsSuppressed = True
        Me.LicenseBrowser.Size = New System.Drawing.Size(590, 515)
        Me.LicenseBrowser.TabIndex = 0
        '
        'frmLicense
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(590, 515)
        Me.ControlBox = False
        Me.Controls.Add(Me.LicenseBrowser)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLicense"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "CalveRix Information Security LLC - Windows Analyzer License"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LicenseBrowser As System.Windows.Forms.WebBrowser
End Class
