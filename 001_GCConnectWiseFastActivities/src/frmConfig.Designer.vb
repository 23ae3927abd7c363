<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfig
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
        Dim UltraButtonAppearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraButtonAppearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraButtonAppearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfig))
        Me.uGbConfig = New Infragistics.Win.Misc.UltraGroupBox
        Me.uGridMembers = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.ubtnDownLoadCompanies = New Infragistics.Win.Misc.UltraButton
        Me.utxtDatabase = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.ulblDatabase = New Infragistics.Win.Misc.UltraLabel
        Me.ubtnClose = New Infragistics.Win.Misc.UltraButton
        Me.ubtnSave = New Infragistics.Win.Misc.UltraButton
        Me.utxtPassword = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.utxtUserName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.utxtURL = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.ulblPassword = New Infragistics.Win.Misc.UltraLabel
        Me.ulblUserName = New Infragistics.Win.Misc.UltraLabel
        Me.ulblUrl = New Infragistics.Win.Misc.UltraLabel
        Me.menustripSave = New System.Windows.Forms.MenuStrip
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveShortcutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.uGbConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uGbConfig.SuspendLayout()
        CType(Me.uGridMembers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utxtDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utxtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utxtUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utxtURL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.menustripSave.SuspendLayout()
        Me.SuspendLayout()
        '
        'uGbConfig
        '
        Me.uGbConfig.Controls.Add(Me.uGridMembers)
        Me.uGbConfig.Controls.Add(Me.ubtnDownLoadCompanies)
        Me.uGbConfig.Controls.Add(Me.utxtDatabase)
        Me.uGbConfig.Controls.Add(Me.ulblDatabase)
        Me.uGbConfig.Controls.Add(Me.ubtnClose)
        Me.uGbConfig.Controls.Add(Me.ubtnSave)
        Me.uGbConfig.Controls.Add(Me.utxtPassword)
        Me.uGbConfig.Controls.Add(Me.utxtUserName)
        Me.uGbConfig.Controls.Add(Me.utxtURL)
        Me.uGbConfig.Controls.Add(Me.ulblPassword)
        Me.uGbConfig.Controls.Add(Me.ulblUserName)
        Me.uGbConfig.Controls.Add(Me.ulblUrl)
        Me.uGbConfig.Controls.Add(Me.menustripSave)
        Me.uGbConfig.Location = New System.Drawing.Point(9, 9)
        Me.uGbConfig.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.uGbConfig.Name = "uGbConfig"
        Me.uGbConfig.Size = New System.Drawing.Size(527, 169)
        Me.uGbConfig.TabIndex = 0
        Me.uGbConfig.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'uGridMembers
        '
        Me.uGridMembers.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.uGridMembers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uGridMembers.Location = New System.Drawing.Point(276, 40)
        Me.uGridMembers.Name = "uGridMembers"
        Me.uGridMembers.Size = New System.Drawing.Size(244, 121)
        Me.uGridMembers.TabIndex = 4
        '
        'ubtnDownLoadCompanies
        '
        UltraButtonAppearance1.Image = My.Resources.Resources.sync1
        Me.ubtnDownLoadCompanies.Appearance = UltraButtonAppearance1
        Me.ubtnDownLoadCompanies.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.ubtnDownLoadCompanies.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ubtnDownLoadCompanies.Location = New System.Drawing.Point(9, 133)
        Me.ubtnDownLoadCompanies.Name = "ubtnDownLoadCompanies"
        Me.ubtnDownLoadCompanies.Size = New System.Drawing.Size(130, 28)
        Me.ubtnDownLoadCompanies.TabIndex = 5
        Me.ubtnDownLoadCompanies.Text = "Sync Companies"
        Me.ubtnDownLoadCompanies.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'utxtDatabase
        '
        Appearance1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.utxtDatabase.Appearance = Appearance1
        Me.utxtDatabase.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.utxtDatabase.Location = New System.Drawing.Point(72, 103)
        Me.utxtDatabase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.utxtDatabase.Name = "utxtDatabase"
        Me.utxtDatabase.Size = New System.Drawing.Size(197, 22)
        Me.utxtDatabase.TabIndex = 3
        '
        'ulblDatabase
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Appearance3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ulblDatabase.Appearance = Appearance3
        Me.ulblDatabase.AutoSize = True
        Me.ulblDatabase.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ulblDatabase.Location = New System.Drawing.Point(9, 105)
        Me.ulblDatabase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ulblDatabase.Name = "ulblDatabase"
        Me.ulblDatabase.Size = New System.Drawing.Size(49, 15)
        Me.ulblDatabase.TabIndex = 5
        Me.ulblDatabase.Text = "Database"
        '
        'ubtnClose
        '
        UltraButtonAppearance3.Image = My.Resources.Resources.close3
        Me.ubtnClose.Appearance = UltraButtonAppearance3
        Me.ubtnClose.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.ubtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ubtnClose.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ubtnClose.Location = New System.Drawing.Point(209, 133)
        Me.ubtnClose.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ubtnClose.Name = "ubtnClose"
        Me.ubtnClose.Size = New System.Drawing.Size(60, 28)
        Me.ubtnClose.TabIndex = 7
        Me.ubtnClose.Text = "Close"
        Me.ubtnClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'ubtnSave
        '
        UltraButtonAppearance2.Image = My.Resources.Resources.save1
        Me.ubtnSave.Appearance = UltraButtonAppearance2
        Me.ubtnSave.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.ubtnSave.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ubtnSave.Location = New System.Drawing.Point(144, 133)
        Me.ubtnSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ubtnSave.Name = "ubtnSave"
        Me.ubtnSave.Size = New System.Drawing.Size(60, 28)
        Me.ubtnSave.TabIndex = 6
        Me.ubtnSave.Text = "Save"
        Me.ubtnSave.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'utxtPassword
        '
        Appearance4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.utxtPassword.Appearance = Appearance4
        Me.utxtPassword.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.utxtPassword.Location = New System.Drawing.Point(72, 73)
        Me.utxtPassword.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.utxtPassword.Name = "utxtPassword"
        Me.utxtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.utxtPassword.Size = New System.Drawing.Size(197, 22)
        Me.utxtPassword.TabIndex = 2
        '
        'utxtUserName
        '
        Appearance2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.utxtUserName.Appearance = Appearance2
        Me.utxtUserName.Font = New System.Drawing.Font("Trebuchet MS", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.utxtUserName.Location = New System.Drawing.Point(72, 40)
        Me.utxtUserName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.utxtUserName.Name = "utxtUserName"
        Me.utxtUserName.Size = New System.Drawing.Size(197, 21)
        Me.utxtUserName.TabIndex = 1
        '
        'utxtURL
        '
        Appearance5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.utxtURL.Appearance = Appearance5
        Me.utxtURL.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.utxtURL.Location = New System.Drawing.Point(72, 9)
        Me.utxtURL.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.utxtURL.Name = "utxtURL"
        Me.utxtURL.Size = New System.Drawing.Size(450, 22)
        Me.utxtURL.TabIndex = 0
        '
        'ulblPassword
        '
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Appearance7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ulblPassword.Appearance = Appearance7
        Me.ulblPassword.AutoSize = True
        Me.ulblPassword.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ulblPassword.Location = New System.Drawing.Point(9, 73)
        Me.ulblPassword.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ulblPassword.Name = "ulblPassword"
        Me.ulblPassword.Size = New System.Drawing.Size(50, 15)
        Me.ulblPassword.TabIndex = 2
        Me.ulblPassword.Text = "Password"
        '
        'ulblUserName
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Appearance6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ulblUserName.Appearance = Appearance6
        Me.ulblUserName.AutoSize = True
        Me.ulblUserName.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ulblUserName.Location = New System.Drawing.Point(9, 43)
        Me.ulblUserName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ulblUserName.Name = "ulblUserName"
        Me.ulblUserName.Size = New System.Drawing.Size(57, 15)
        Me.ulblUserName.TabIndex = 1
        Me.ulblUserName.Text = "User Name"
        '
        'ulblUrl
        '
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Appearance8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ulblUrl.Appearance = Appearance8
        Me.ulblUrl.AutoSize = True
        Me.ulblUrl.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ulblUrl.Location = New System.Drawing.Point(9, 12)
        Me.ulblUrl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ulblUrl.Name = "ulblUrl"
        Me.ulblUrl.Size = New System.Drawing.Size(24, 15)
        Me.ulblUrl.TabIndex = 0
        Me.ulblUrl.Text = "URL"
        '
        'menustripSave
        '
        Me.menustripSave.BackColor = System.Drawing.Color.Transparent
        Me.menustripSave.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveToolStripMenuItem})
        Me.menustripSave.Location = New System.Drawing.Point(2, 0)
        Me.menustripSave.Name = "menustripSave"
        Me.menustripSave.Size = New System.Drawing.Size(523, 24)
        Me.menustripSave.TabIndex = 8
        Me.menustripSave.Visible = False
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(34, 20)
        Me.SaveToolStripMenuItem.Text = "fgf"
        Me.SaveToolStripMenuItem.Visible = False
        '
        'SaveShortcutToolStripMenuItem
        '
        Me.SaveShortcutToolStripMenuItem.Name = "SaveShortcutToolStripMenuItem"
        Me.SaveShortcutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveShortcutToolStripMenuItem.Size = New System.Drawing.Size(12, 20)
        '
        'frmConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ubtnClose
        Me.ClientSize = New System.Drawing.Size(540, 182)
        Me.Controls.Add(Me.uGbConfig)
        Me.Font = New System.Drawing.Font("Trebuchet MS", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.menustripSave
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.Name = "frmConfig"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings"
        CType(Me.uGbConfig, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uGbConfig.ResumeLayout(False)
        Me.uGbConfig.PerformLayout()
        CType(Me.uGridMembers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utxtDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utxtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utxtUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utxtURL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.menustripSave.ResumeLayout(False)
        Me.menustripSave.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uGbConfig As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ulblUrl As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ubtnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents utxtUserName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents utxtURL As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ulblPassword As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ulblUserName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents utxtPassword As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ubtnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents utxtDatabase As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ulblDatabase As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ubtnDownLoadCompanies As Infragistics.Win.Misc.UltraButton
    Friend WithEvents menustripSave As System.Windows.Forms.MenuStrip
    Friend WithEvents SaveShortcutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uGridMembers As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
