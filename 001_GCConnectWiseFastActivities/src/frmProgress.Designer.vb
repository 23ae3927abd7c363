<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgress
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
        Me.ulblProgress = New Infragistics.Win.Misc.UltraLabel
        Me.SuspendLayout()
        '
        'ulblProgress
        '
        Me.ulblProgress.Image = My.Resources.Resources.progress
        Me.ulblProgress.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ulblProgress.Location = New System.Drawing.Point(12, 20)
        Me.ulblProgress.Name = "ulblProgress"
        Me.ulblProgress.Size = New System.Drawing.Size(290, 24)
        Me.ulblProgress.TabIndex = 0
        Me.ulblProgress.Text = "Downloading companies, please wait..."
        Me.ulblProgress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmProgress
        '
        Me.ClientSize = New System.Drawing.Size(314, 64)
        Me.Controls.Add(Me.ulblProgress)
        Me.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmProgress"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sync Companies"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ulblProgress As Infragistics.Win.Misc.UltraLabel
End Class
