<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.uGbMain = New Infragistics.Win.Misc.UltraGroupBox
        Me.ulblSubject = New Infragistics.Win.Misc.UltraLabel
        Me.utxtSubject = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.ulblNotes = New Infragistics.Win.Misc.UltraLabel
        Me.rtxtNotes = New System.Windows.Forms.RichTextBox
        Me.ulblDueDate = New Infragistics.Win.Misc.UltraLabel
        Me.udtDueDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.ulblCompany = New Infragistics.Win.Misc.UltraLabel
        Me.ucmbCompany = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.ulblAssignTo = New Infragistics.Win.Misc.UltraLabel
        Me.ucmbAssignTo = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.uChkAutoHide = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.ubtnAdd = New Infragistics.Win.Misc.UltraButton
        CType(Me.uGbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uGbMain.SuspendLayout()
        CType(Me.utxtSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udtDueDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucmbCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucmbAssignTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uGbMain
        '
        Me.uGbMain.Controls.Add(Me.ulblSubject)
        Me.uGbMain.Controls.Add(Me.utxtSubject)
        Me.uGbMain.Controls.Add(Me.ulblNotes)
        Me.uGbMain.Controls.Add(Me.rtxtNotes)
        Me.uGbMain.Controls.Add(Me.ulblDueDate)
        Me.uGbMain.Controls.Add(Me.udtDueDate)
        Me.uGbMain.Controls.Add(Me.ulblCompany)
        Me.uGbMain.Controls.Add(Me.ucmbCompany)
        Me.uGbMain.Controls.Add(Me.ulblAssignTo)
        Me.uGbMain.Controls.Add(Me.ucmbAssignTo)
        Me.uGbMain.Controls.Add(Me.uChkAutoHide)
        Me.uGbMain.Controls.Add(Me.ubtnAdd)
        Me.uGbMain.Location = New System.Drawing.Point(9, 9)
        Me.uGbMain.Name = "uGbMain"
        Me.uGbMain.Size = New System.Drawing.Size(400, 290)
        Me.uGbMain.TabIndex = 0
        Me.uGbMain.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'ulblSubject
        '
        Me.ulblSubject.AutoSize = True
        Me.ulblSubject.Location = New System.Drawing.Point(9, 12)
        Me.ulblSubject.Name = "ulblSubject"
        Me.ulblSubject.TabIndex = 0
        Me.ulblSubject.Text = "Subject"
        '
        'utxtSubject
        '
        Me.utxtSubject.Location = New System.Drawing.Point(80, 9)
        Me.utxtSubject.Name = "utxtSubject"
        Me.utxtSubject.Size = New System.Drawing.Size(310, 22)
        Me.utxtSubject.TabIndex = 0
        '
        'ulblNotes
        '
        Me.ulblNotes.AutoSize = True
        Me.ulblNotes.Location = New System.Drawing.Point(9, 40)
        Me.ulblNotes.Name = "ulblNotes"
        Me.ulblNotes.TabIndex = 1
        Me.ulblNotes.Text = "Notes"
        '
        'rtxtNotes
        '
        Me.rtxtNotes.Location = New System.Drawing.Point(80, 37)
        Me.rtxtNotes.Name = "rtxtNotes"
        Me.rtxtNotes.Size = New System.Drawing.Size(310, 110)
        Me.rtxtNotes.TabIndex = 1
        Me.rtxtNotes.Text = ""
        '
        'ulblDueDate
        '
        Me.ulblDueDate.AutoSize = True
        Me.ulblDueDate.Location = New System.Drawing.Point(9, 157)
        Me.ulblDueDate.Name = "ulblDueDate"
        Me.ulblDueDate.TabIndex = 2
        Me.ulblDueDate.Text = "Due Date"
        '
        'udtDueDate
        '
        Me.udtDueDate.Location = New System.Drawing.Point(80, 154)
        Me.udtDueDate.Name = "udtDueDate"
        Me.udtDueDate.Size = New System.Drawing.Size(150, 22)
        Me.udtDueDate.TabIndex = 2
        '
        'ulblCompany
        '
        Me.ulblCompany.AutoSize = True
        Me.ulblCompany.Location = New System.Drawing.Point(9, 187)
        Me.ulblCompany.Name = "ulblCompany"
        Me.ulblCompany.TabIndex = 3
        Me.ulblCompany.Text = "Company"
        '
        'ucmbCompany
        '
        Me.ucmbCompany.Location = New System.Drawing.Point(80, 184)
        Me.ucmbCompany.Name = "ucmbCompany"
        Me.ucmbCompany.Size = New System.Drawing.Size(310, 22)
        Me.ucmbCompany.TabIndex = 3
        '
        'ulblAssignTo
        '
        Me.ulblAssignTo.AutoSize = True
        Me.ulblAssignTo.Location = New System.Drawing.Point(9, 217)
        Me.ulblAssignTo.Name = "ulblAssignTo"
        Me.ulblAssignTo.TabIndex = 4
        Me.ulblAssignTo.Text = "Assign To"
        '
        'ucmbAssignTo
        '
        Me.ucmbAssignTo.Location = New System.Drawing.Point(80, 214)
        Me.ucmbAssignTo.Name = "ucmbAssignTo"
        Me.ucmbAssignTo.Size = New System.Drawing.Size(310, 22)
        Me.ucmbAssignTo.TabIndex = 4
        '
        'uChkAutoHide
        '
        Me.uChkAutoHide.Location = New System.Drawing.Point(80, 250)
        Me.uChkAutoHide.Name = "uChkAutoHide"
        Me.uChkAutoHide.Size = New System.Drawing.Size(120, 20)
        Me.uChkAutoHide.TabIndex = 5
        Me.uChkAutoHide.Text = "Auto hide"
        '
        'ubtnAdd
        '
        UltraButtonAppearance1.Image = My.Resources.Resources.Submit
        Me.ubtnAdd.Appearance = UltraButtonAppearance1
        Me.ubtnAdd.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.ubtnAdd.Location = New System.Drawing.Point(310, 246)
        Me.ubtnAdd.Name = "ubtnAdd"
        Me.ubtnAdd.Size = New System.Drawing.Size(80, 28)
        Me.ubtnAdd.TabIndex = 6
        Me.ubtnAdd.Text = "Add"
        Me.ubtnAdd.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'frmMain
        '
        Me.AcceptButton = Me.ubtnAdd
        Me.ClientSize = New System.Drawing.Size(418, 308)
        Me.Controls.Add(Me.uGbMain)
        Me.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add activity to ConnectWise"
        CType(Me.uGbMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uGbMain.ResumeLayout(False)
        Me.uGbMain.PerformLayout()
        CType(Me.utxtSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udtDueDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucmbCompany, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucmbAssignTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uGbMain As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ulblSubject As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents utxtSubject As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ulblNotes As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rtxtNotes As System.Windows.Forms.RichTextBox
    Friend WithEvents ulblDueDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents udtDueDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents ulblCompany As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ucmbCompany As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents ulblAssignTo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ucmbAssignTo As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uChkAutoHide As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ubtnAdd As Infragistics.Win.Misc.UltraButton
End Class
