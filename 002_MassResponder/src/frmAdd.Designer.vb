<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdd
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ubtnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents uceActive As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents utxtName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ulblName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ulblMailText As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ubtnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents dlgFileAttachments As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ugFileAttach As Infragistics.Win.UltraWinGrid.UltraGrid
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("uToolbarTextEditor")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("FormatPopup")
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool7 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Insert")
        Dim PopupMenuTool9 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Tools ")
        Dim PopupMenuTool11 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("TextTools")
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("FormatPopup")
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("TextStyle")
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Font")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("TextStyle")
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdd))
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Bold", "")
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Italic", "")
        Dim StateButtonTool5 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Underline", "")
        Dim StateButtonTool7 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Left", "")
        Dim StateButtonTool9 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Center", "")
        Dim StateButtonTool11 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Right", "")
        Dim StateButtonTool13 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Justify", "")
        Dim StateButtonTool20 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Reset", "")
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Font")
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim FontListTool2 As Infragistics.Win.UltraWinToolbars.FontListTool = New Infragistics.Win.UltraWinToolbars.FontListTool("FontName")
        Dim ComboBoxTool1 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("FontSize")
        Dim PopupColorPickerTool1 As Infragistics.Win.UltraWinToolbars.PopupColorPickerTool = New Infragistics.Win.UltraWinToolbars.PopupColorPickerTool("FontHighlight")
        Dim PopupColorPickerTool2 As Infragistics.Win.UltraWinToolbars.PopupColorPickerTool = New Infragistics.Win.UltraWinToolbars.PopupColorPickerTool("FontColor")
        Dim FontListTool1 As Infragistics.Win.UltraWinToolbars.FontListTool = New Infragistics.Win.UltraWinToolbars.FontListTool("FontName")
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ComboBoxTool2 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("FontSize")
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim PopupColorPickerTool3 As Infragistics.Win.UltraWinToolbars.PopupColorPickerTool = New Infragistics.Win.UltraWinToolbars.PopupColorPickerTool("FontHighlight")
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupColorPickerTool4 As Infragistics.Win.UltraWinToolbars.PopupColorPickerTool = New Infragistics.Win.UltraWinToolbars.PopupColorPickerTool("FontColor")
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool8 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Insert")
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool16 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Paste", "")
        Dim StateButtonTool18 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Hyperlink", "")
        Dim PopupMenuTool10 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Tools ")
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FullSpellCheck")
        Dim PopupMenuTool12 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("TextTools")
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FontDialog")
        Dim StateButtonTool19 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Bold", "")
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Italic", "")
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool6 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Underline", "")
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool8 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Left", "")
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool10 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Center", "")
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool12 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Right", "")
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool14 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Justify", "")
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool15 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("InsertPicture", "")
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool17 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Paste", "")
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Hyperlink", "")
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim StateButtonTool21 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Reset", "")
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FontDialog")
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FullSpellCheck")
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ScrollBarLook1 As Infragistics.Win.UltraWinScrollBar.ScrollBarLook = New Infragistics.Win.UltraWinScrollBar.ScrollBarLook
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel1_Fill_Panel = New System.Windows.Forms.Panel
        Me.urtbMailText = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
        Me._Panel1_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.utbBody = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._Panel1_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._Panel1_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._Panel1_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.ugFileAttach = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.ubtnClose = New Infragistics.Win.Misc.UltraButton
        Me.utxtName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.uceActive = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.ulblMailText = New Infragistics.Win.Misc.UltraLabel
        Me.ulblName = New Infragistics.Win.Misc.UltraLabel
        Me.ubtnSave = New Infragistics.Win.Misc.UltraButton
        Me.dlgFileAttachments = New System.Windows.Forms.OpenFileDialog
        Me.uscSpellCheck = New Infragistics.Win.UltraWinSpellChecker.UltraSpellChecker(Me.components)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel1_Fill_Panel.SuspendLayout()
        CType(Me.utbBody, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugFileAttach, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utxtName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uscSpellCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.Panel1)
        Me.UltraGroupBox1.Controls.Add(Me.ugFileAttach)
        Me.UltraGroupBox1.Controls.Add(Me.LinkLabel1)
        Me.UltraGroupBox1.Controls.Add(Me.PictureBox2)
        Me.UltraGroupBox1.Controls.Add(Me.ubtnClose)
        Me.UltraGroupBox1.Controls.Add(Me.utxtName)
        Me.UltraGroupBox1.Controls.Add(Me.uceActive)
        Me.UltraGroupBox1.Controls.Add(Me.ulblMailText)
        Me.UltraGroupBox1.Controls.Add(Me.ulblName)
        Me.UltraGroupBox1.Controls.Add(Me.ubtnSave)
        Appearance1.FontData.BoldAsString = "True"
        Me.UltraGroupBox1.HeaderAppearance = Appearance1
        Me.UltraGroupBox1.Location = New System.Drawing.Point(3, 6)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(606, 541)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "Response Profile Details"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Panel1.Controls.Add(Me.Panel1_Fill_Panel)
        Me.Panel1.Controls.Add(Me._Panel1_Toolbars_Dock_Area_Left)
        Me.Panel1.Controls.Add(Me._Panel1_Toolbars_Dock_Area_Right)
        Me.Panel1.Controls.Add(Me._Panel1_Toolbars_Dock_Area_Top)
        Me.Panel1.Controls.Add(Me._Panel1_Toolbars_Dock_Area_Bottom)
        Me.Panel1.Location = New System.Drawing.Point(8, 77)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(591, 222)
        Me.Panel1.TabIndex = 2
        '
        'Panel1_Fill_Panel
        '
        Me.Panel1_Fill_Panel.Controls.Add(Me.urtbMailText)
        Me.Panel1_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel1_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1_Fill_Panel.Location = New System.Drawing.Point(0, 21)
        Me.Panel1_Fill_Panel.Name = "Panel1_Fill_Panel"
        Me.Panel1_Fill_Panel.Size = New System.Drawing.Size(591, 201)
        Me.Panel1_Fill_Panel.TabIndex = 0
        '
        'urtbMailText
        '
        Me.urtbMailText.Location = New System.Drawing.Point(0, 0)
        Me.urtbMailText.Name = "urtbMailText"
        Me.urtbMailText.Size = New System.Drawing.Size(591, 201)
        Me.urtbMailText.TabIndex = 2
        Me.urtbMailText.Value = ""
        '
        '_Panel1_Toolbars_Dock_Area_Left
        '
        Me._Panel1_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel1_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.White
        Me._Panel1_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._Panel1_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Panel1_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 21)
        Me._Panel1_Toolbars_Dock_Area_Left.Name = "_Panel1_Toolbars_Dock_Area_Left"
        Me._Panel1_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 201)
        Me._Panel1_Toolbars_Dock_Area_Left.ToolbarsManager = Me.utbBody
        '
        'utbBody
        '
        Appearance35.BackColor = System.Drawing.Color.White
        Appearance35.BackColor2 = System.Drawing.Color.White
        Appearance35.BackColorDisabled = System.Drawing.Color.White
        Appearance35.BackColorDisabled2 = System.Drawing.Color.White
        Me.utbBody.Appearance = Appearance35
        Me.utbBody.DesignerFlags = 1
        Appearance74.BackColor = System.Drawing.Color.White
        Appearance74.BackColor2 = System.Drawing.Color.White
        Appearance74.BackColorDisabled = System.Drawing.Color.White
        Appearance74.BackColorDisabled2 = System.Drawing.Color.White
        Me.utbBody.DockAreaAppearance = Appearance74
        Me.utbBody.DockWithinContainer = Me.Panel1
        Appearance72.BackColor = System.Drawing.Color.White
        Appearance72.BackColor2 = System.Drawing.Color.White
        Appearance72.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance72.BackColorDisabled2 = System.Drawing.Color.Transparent
        Appearance72.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        Me.utbBody.MenuSettings.Appearance = Appearance72
        Appearance73.BackColor = System.Drawing.Color.White
        Appearance73.BackColor2 = System.Drawing.Color.White
        Appearance73.BackColorDisabled = System.Drawing.Color.White
        Appearance73.BackColorDisabled2 = System.Drawing.Color.White
        Me.utbBody.MenuSettings.EditAppearance = Appearance73
        Appearance75.BackColor = System.Drawing.Color.White
        Appearance75.BackColor2 = System.Drawing.Color.White
        Appearance75.BackColorDisabled = System.Drawing.Color.White
        Appearance75.BackColorDisabled2 = System.Drawing.Color.White
        Me.utbBody.MenuSettings.HotTrackAppearance = Appearance75
        Appearance88.BackColor = System.Drawing.Color.White
        Appearance88.BackColor2 = System.Drawing.Color.Transparent
        Me.utbBody.MenuSettings.IconAreaAppearance = Appearance88
        Appearance76.BackColor = System.Drawing.Color.White
        Appearance76.BackColor2 = System.Drawing.Color.White
        Appearance76.BackColorDisabled = System.Drawing.Color.White
        Appearance76.BackColorDisabled2 = System.Drawing.Color.White
        Me.utbBody.MenuSettings.PressedAppearance = Appearance76
        Appearance90.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance90.BackColorDisabled2 = System.Drawing.Color.Transparent
        Me.utbBody.MenuSettings.ToolAppearance = Appearance90
        Me.utbBody.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.FloatingLocation = New System.Drawing.Point(355, 276)
        UltraToolbar1.FloatingSize = New System.Drawing.Size(184, 40)
        UltraToolbar1.IsMainMenuBar = True
        Appearance65.BackColor = System.Drawing.Color.White
        Appearance65.BackColor2 = System.Drawing.Color.White
        Appearance65.BackColorDisabled = System.Drawing.Color.White
        Appearance65.BackColorDisabled2 = System.Drawing.Color.White
        PopupMenuTool1.InstanceProps.AppearancesLarge.Appearance = Appearance65
        Appearance71.BackColor = System.Drawing.Color.White
        Appearance71.BackColor2 = System.Drawing.Color.White
        PopupMenuTool1.InstanceProps.AppearancesLarge.AppearanceOnMenu = Appearance71
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool7, PopupMenuTool9, PopupMenuTool11})
        Appearance64.BackColorDisabled2 = System.Drawing.Color.Transparent
        UltraToolbar1.Settings.Appearance = Appearance64
        UltraToolbar1.Text = "uToolbarTextEditor"
        Me.utbBody.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance77.BackColor = System.Drawing.Color.White
        Appearance77.BackColor2 = System.Drawing.Color.White
        Appearance77.BackColorDisabled = System.Drawing.Color.White
        Appearance77.BackColorDisabled2 = System.Drawing.Color.White
        Me.utbBody.ToolbarSettings.Appearance = Appearance77
        Appearance78.BackColor = System.Drawing.Color.White
        Appearance78.BackColor2 = System.Drawing.Color.White
        Appearance78.BackColorDisabled = System.Drawing.Color.White
        Appearance78.BackColorDisabled2 = System.Drawing.Color.White
        Me.utbBody.ToolbarSettings.DockedAppearance = Appearance78
        Appearance8.BackColor = System.Drawing.Color.White
        Appearance8.BackColor2 = System.Drawing.Color.White
        Appearance8.BackColorDisabled = System.Drawing.Color.White
        Appearance8.BackColorDisabled2 = System.Drawing.Color.White
        Me.utbBody.ToolbarSettings.EditAppearance = Appearance8
        Appearance80.BackColor = System.Drawing.Color.White
        Appearance80.BackColor2 = System.Drawing.Color.White
        Appearance80.BackColorDisabled = System.Drawing.Color.White
        Appearance80.BackColorDisabled2 = System.Drawing.Color.White
        Me.utbBody.ToolbarSettings.FloatingAppearance = Appearance80
        Appearance81.BackColor = System.Drawing.Color.White
        Appearance81.BackColor2 = System.Drawing.Color.White
        Appearance81.BackColorDisabled = System.Drawing.Color.White
        Appearance81.BackColorDisabled2 = System.Drawing.Color.White
        Me.utbBody.ToolbarSettings.HotTrackAppearance = Appearance81
        Appearance82.BackColor = System.Drawing.Color.White
        Appearance82.BackColor2 = System.Drawing.Color.White
        Appearance82.BackColorDisabled = System.Drawing.Color.White
        Appearance82.BackColorDisabled2 = System.Drawing.Color.White
        Me.utbBody.ToolbarSettings.PressedAppearance = Appearance82
        Appearance83.BackColor = System.Drawing.Color.White
        Appearance83.BackColor2 = System.Drawing.Color.White
        Appearance83.BackColorDisabled = System.Drawing.Color.White
        Appearance83.BackColorDisabled2 = System.Drawing.Color.White
        Me.utbBody.ToolbarSettings.ToolAppearance = Appearance83
        Appearance84.BackColor = System.Drawing.Color.White
        Appearance84.BackColor2 = System.Drawing.Color.White
        Appearance84.BackColorDisabled = System.Drawing.Color.White
        Appearance84.BackColorDisabled2 = System.Drawing.Color.White
        PopupMenuTool2.InstanceProps.AppearancesLarge.Appearance = Appearance84
        Appearance85.BackColor = System.Drawing.Color.White
        Appearance85.BackColor2 = System.Drawing.Color.White
        Appearance85.BackColorDisabled = System.Drawing.Color.White
        Appearance85.BackColorDisabled2 = System.Drawing.Color.White
        PopupMenuTool2.InstanceProps.AppearancesLarge.AppearanceOnMenu = Appearance85
        Appearance86.BackColor = System.Drawing.Color.White
        Appearance86.BackColor2 = System.Drawing.Color.White
        Appearance86.BackColorDisabled = System.Drawing.Color.White
        Appearance86.BackColorDisabled2 = System.Drawing.Color.White
        PopupMenuTool2.InstanceProps.AppearancesSmall.Appearance = Appearance86
        Appearance87.BackColor = System.Drawing.Color.White
        Appearance87.BackColor2 = System.Drawing.Color.White
        Appearance87.BackColorDisabled = System.Drawing.Color.White
        Appearance87.BackColorDisabled2 = System.Drawing.Color.White
        PopupMenuTool2.InstanceProps.AppearancesSmall.AppearanceOnMenu = Appearance87
        Appearance92.BackColor = System.Drawing.Color.AliceBlue
        PopupMenuTool2.Settings.IconAreaAppearance = Appearance92
        PopupMenuTool2.SharedProps.Caption = "Format"
        PopupMenuTool2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool3, PopupMenuTool5})
        Appearance91.BackColor = System.Drawing.Color.AliceBlue
        Appearance91.BackHatchStyle = Infragistics.Win.BackHatchStyle.None
        PopupMenuTool4.Settings.IconAreaAppearance = Appearance91
        Appearance99.Image = CType(resources.GetObject("Appearance99.Image"), Object)
        PopupMenuTool4.SharedProps.AppearancesSmall.Appearance = Appearance99
        Appearance57.BackColor = System.Drawing.Color.White
        Appearance57.BackColor2 = System.Drawing.Color.White
        PopupMenuTool4.SharedProps.AppearancesSmall.AppearanceOnMenu = Appearance57
        PopupMenuTool4.SharedProps.Caption = "Text Style"
        PopupMenuTool4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool1, StateButtonTool3, StateButtonTool5, StateButtonTool7, StateButtonTool9, StateButtonTool11, StateButtonTool13, StateButtonTool20})
        Appearance55.BackColor = System.Drawing.Color.AliceBlue
        PopupMenuTool6.Settings.IconAreaAppearance = Appearance55
        Appearance100.Image = CType(resources.GetObject("Appearance100.Image"), Object)
        PopupMenuTool6.SharedProps.AppearancesSmall.Appearance = Appearance100
        PopupMenuTool6.SharedProps.Caption = "Font"
        PopupMenuTool6.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {FontListTool2, ComboBoxTool1, PopupColorPickerTool1, PopupColorPickerTool2})
        Appearance63.BackColor = System.Drawing.Color.White
        Appearance63.BackColor2 = System.Drawing.Color.White
        Appearance63.BackColorDisabled = System.Drawing.Color.White
        Appearance63.BackColorDisabled2 = System.Drawing.Color.White
        FontListTool1.EditAppearance = Appearance63
        Appearance40.Image = CType(resources.GetObject("Appearance40.Image"), Object)
        FontListTool1.SharedProps.AppearancesSmall.Appearance = Appearance40
        Appearance56.BackColor = System.Drawing.Color.White
        Appearance56.BackColor2 = System.Drawing.Color.White
        FontListTool1.SharedProps.AppearancesSmall.AppearanceOnMenu = Appearance56
        FontListTool1.SharedProps.Caption = "Font Name"
        Appearance41.BackColor = System.Drawing.Color.Transparent
        Appearance41.Image = CType(resources.GetObject("Appearance41.Image"), Object)
        ComboBoxTool2.SharedProps.AppearancesSmall.Appearance = Appearance41
        ComboBoxTool2.SharedProps.Caption = "Font Size"
        ValueListItem1.DataValue = "8pt"
        ValueListItem1.DisplayText = "8Pt"
        ValueListItem2.DataValue = "10pt"
        ValueListItem2.DisplayText = "10Pt"
        ValueListItem3.DataValue = "11pt"
        ValueListItem3.DisplayText = "11Pt"
        ValueListItem4.DataValue = "12pt"
        ValueListItem4.DisplayText = "12Pt"
        ValueListItem5.DataValue = "13pt"
        ValueListItem5.DisplayText = "13Pt"
        ValueListItem6.DataValue = "14pt"
        ValueListItem6.DisplayText = "14Pt"
        ValueListItem7.DataValue = "15pt"
        ValueListItem7.DisplayText = "15Pt"
        ValueListItem8.DataValue = "16pt"
        ValueListItem8.DisplayText = "16Pt"
        ValueListItem9.DataValue = "17pt"
        ValueListItem9.DisplayText = "17Pt"
        ValueListItem10.DataValue = "18pt"
        ValueListItem10.DisplayText = "18Pt"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9, ValueListItem10})
        ComboBoxTool2.ValueList = ValueList1
        ComboBoxTool2.VerticalDisplayStyle = Infragistics.Win.UltraWinToolbars.VerticalDisplayStyle.Hide
        Appearance34.Image = CType(resources.GetObject("Appearance34.Image"), Object)
        PopupColorPickerTool3.SharedProps.AppearancesSmall.Appearance = Appearance34
        PopupColorPickerTool3.SharedProps.Caption = "Font Highlight"
        Appearance42.Image = CType(resources.GetObject("Appearance42.Image"), Object)
        PopupColorPickerTool4.SharedProps.AppearancesSmall.Appearance = Appearance42
        PopupColorPickerTool4.SharedProps.Caption = "Font Color"
        Appearance93.BackColor = System.Drawing.Color.AliceBlue
        PopupMenuTool8.Settings.IconAreaAppearance = Appearance93
        Appearance6.BackColor = System.Drawing.Color.White
        Appearance6.BackColor2 = System.Drawing.Color.White
        PopupMenuTool8.SharedProps.AppearancesSmall.AppearanceOnMenu = Appearance6
        PopupMenuTool8.SharedProps.Caption = "Insert"
        PopupMenuTool8.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool16, StateButtonTool18})
        Appearance94.BackColor = System.Drawing.Color.AliceBlue
        PopupMenuTool10.Settings.IconAreaAppearance = Appearance94
        Appearance45.Image = CType(resources.GetObject("Appearance45.Image"), Object)
        PopupMenuTool10.SharedProps.AppearancesSmall.Appearance = Appearance45
        Appearance60.BackColor = System.Drawing.Color.White
        Appearance60.BackColor2 = System.Drawing.Color.White
        PopupMenuTool10.SharedProps.AppearancesSmall.HotTrackAppearanceOnMenu = Appearance60
        PopupMenuTool10.SharedProps.Caption = "Tools "
        PopupMenuTool10.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3})
        Appearance95.BackColor = System.Drawing.Color.AliceBlue
        PopupMenuTool12.Settings.IconAreaAppearance = Appearance95
        Appearance61.BackColor = System.Drawing.Color.White
        Appearance61.BackColor2 = System.Drawing.Color.White
        PopupMenuTool12.SharedProps.AppearancesSmall.AppearanceOnMenu = Appearance61
        PopupMenuTool12.SharedProps.Caption = "Text Tools"
        PopupMenuTool12.SharedProps.Visible = False
        PopupMenuTool12.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1})
        Appearance46.Image = CType(resources.GetObject("Appearance46.Image"), Object)
        StateButtonTool19.SharedProps.AppearancesLarge.Appearance = Appearance46
        Appearance47.BackColor = System.Drawing.Color.White
        Appearance47.Image = CType(resources.GetObject("Appearance47.Image"), Object)
        Appearance47.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        StateButtonTool19.SharedProps.AppearancesSmall.Appearance = Appearance47
        Appearance62.BackColor = System.Drawing.Color.White
        Appearance62.BackColor2 = System.Drawing.Color.White
        StateButtonTool19.SharedProps.AppearancesSmall.AppearanceOnMenu = Appearance62
        StateButtonTool19.SharedProps.Caption = "Bold"
        StateButtonTool19.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance48.Image = CType(resources.GetObject("Appearance48.Image"), Object)
        StateButtonTool4.SharedProps.AppearancesSmall.Appearance = Appearance48
        StateButtonTool4.SharedProps.Caption = "Italic"
        StateButtonTool4.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Appearance49.Image = CType(resources.GetObject("Appearance49.Image"), Object)
        StateButtonTool6.SharedProps.AppearancesSmall.Appearance = Appearance49
        StateButtonTool6.SharedProps.Caption = "Underline"
        Appearance50.Image = CType(resources.GetObject("Appearance50.Image"), Object)
        StateButtonTool8.SharedProps.AppearancesSmall.Appearance = Appearance50
        StateButtonTool8.SharedProps.Caption = "Left"
        Appearance51.Image = CType(resources.GetObject("Appearance51.Image"), Object)
        StateButtonTool10.SharedProps.AppearancesSmall.Appearance = Appearance51
        StateButtonTool10.SharedProps.Caption = "Center"
        Appearance67.Image = CType(resources.GetObject("Appearance67.Image"), Object)
        StateButtonTool12.SharedProps.AppearancesLarge.Appearance = Appearance67
        Appearance52.Image = CType(resources.GetObject("Appearance52.Image"), Object)
        StateButtonTool12.SharedProps.AppearancesSmall.Appearance = Appearance52
        StateButtonTool12.SharedProps.Caption = "Right"
        Appearance53.Image = CType(resources.GetObject("Appearance53.Image"), Object)
        StateButtonTool14.SharedProps.AppearancesSmall.Appearance = Appearance53
        StateButtonTool14.SharedProps.Caption = "Justify"
        Appearance54.Image = CType(resources.GetObject("Appearance54.Image"), Object)
        StateButtonTool15.SharedProps.AppearancesSmall.Appearance = Appearance54
        Appearance58.BackColor = System.Drawing.Color.White
        Appearance58.BackColor2 = System.Drawing.Color.White
        StateButtonTool15.SharedProps.AppearancesSmall.AppearanceOnMenu = Appearance58
        StateButtonTool15.SharedProps.Caption = "Picture"
        Appearance43.Image = CType(resources.GetObject("Appearance43.Image"), Object)
        StateButtonTool17.SharedProps.AppearancesSmall.Appearance = Appearance43
        StateButtonTool17.SharedProps.Caption = "Paste"
        Appearance69.Image = CType(resources.GetObject("Appearance69.Image"), Object)
        StateButtonTool2.SharedProps.AppearancesSmall.Appearance = Appearance69
        StateButtonTool2.SharedProps.Caption = "HyperLink"
        Appearance68.Image = CType(resources.GetObject("Appearance68.Image"), Object)
        StateButtonTool21.SharedProps.AppearancesSmall.Appearance = Appearance68
        StateButtonTool21.SharedProps.Caption = "Reset"
        Appearance44.Image = CType(resources.GetObject("Appearance44.Image"), Object)
        ButtonTool2.SharedProps.AppearancesSmall.Appearance = Appearance44
        ButtonTool2.SharedProps.Caption = "Font Dialog"
        ButtonTool2.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance70.Image = CType(resources.GetObject("Appearance70.Image"), Object)
        ButtonTool4.SharedProps.AppearancesSmall.Appearance = Appearance70
        ButtonTool4.SharedProps.Caption = "Check Spelling"
        Me.utbBody.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool2, PopupMenuTool4, PopupMenuTool6, FontListTool1, ComboBoxTool2, PopupColorPickerTool3, PopupColorPickerTool4, PopupMenuTool8, PopupMenuTool10, PopupMenuTool12, StateButtonTool19, StateButtonTool4, StateButtonTool6, StateButtonTool8, StateButtonTool10, StateButtonTool12, StateButtonTool14, StateButtonTool15, StateButtonTool17, StateButtonTool2, StateButtonTool21, ButtonTool2, ButtonTool4})
        '
        '_Panel1_Toolbars_Dock_Area_Right
        '
        Me._Panel1_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel1_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.White
        Me._Panel1_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._Panel1_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Panel1_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(591, 21)
        Me._Panel1_Toolbars_Dock_Area_Right.Name = "_Panel1_Toolbars_Dock_Area_Right"
        Me._Panel1_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 201)
        Me._Panel1_Toolbars_Dock_Area_Right.ToolbarsManager = Me.utbBody
        '
        '_Panel1_Toolbars_Dock_Area_Top
        '
        Me._Panel1_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel1_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.White
        Me._Panel1_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._Panel1_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Panel1_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._Panel1_Toolbars_Dock_Area_Top.Name = "_Panel1_Toolbars_Dock_Area_Top"
        Me._Panel1_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(591, 21)
        Me._Panel1_Toolbars_Dock_Area_Top.ToolbarsManager = Me.utbBody
        '
        '_Panel1_Toolbars_Dock_Area_Bottom
        '
        Me._Panel1_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._Panel1_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.White
        Me._Panel1_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._Panel1_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Panel1_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 222)
        Me._Panel1_Toolbars_Dock_Area_Bottom.Name = "_Panel1_Toolbars_Dock_Area_Bottom"
        Me._Panel1_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(591, 0)
        Me._Panel1_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.utbBody
        '
        'ugFileAttach
        '
        Appearance79.BackColor = System.Drawing.Color.White
        Appearance79.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Appearance79.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance79.ForeColor = System.Drawing.Color.White
        Me.ugFileAttach.DisplayLayout.AddNewBox.Appearance = Appearance79
        Me.ugFileAttach.DisplayLayout.AddNewBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Appearance9.FontData.SizeInPoints = 8.0!
        Appearance9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(85, Byte), Integer))
        Appearance9.ImageBackground = CType(resources.GetObject("Appearance9.ImageBackground"), System.Drawing.Image)
        Appearance9.ImageBackgroundAlpha = Infragistics.Win.Alpha.Opaque
        Appearance9.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(6, 3, 6, 3)
        Appearance9.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        Me.ugFileAttach.DisplayLayout.AddNewBox.ButtonAppearance = Appearance9
        Me.ugFileAttach.DisplayLayout.AddNewBox.ButtonConnectorColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.ugFileAttach.DisplayLayout.AddNewBox.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.ugFileAttach.DisplayLayout.AddNewBox.Hidden = False
        Me.ugFileAttach.DisplayLayout.AddNewBox.Prompt = "."
        Appearance10.BackColor = System.Drawing.Color.White
        Appearance10.BackColor2 = System.Drawing.Color.White
        Me.ugFileAttach.DisplayLayout.Appearance = Appearance10
        Me.ugFileAttach.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridBand1.AddButtonCaption = "Add Attachments"
        Me.ugFileAttach.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Appearance11.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(85, Byte), Integer))
        Appearance11.FontData.Name = "Trebuchet MS"
        Appearance11.FontData.SizeInPoints = 9.0!
        Appearance11.ForeColor = System.Drawing.Color.White
        Appearance11.TextHAlignAsString = "Right"
        Me.ugFileAttach.DisplayLayout.CaptionAppearance = Appearance11
        Me.ugFileAttach.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[True]
        Me.ugFileAttach.DisplayLayout.FixedHeaderOffImage = CType(resources.GetObject("ugFileAttach.DisplayLayout.FixedHeaderOffImage"), System.Drawing.Image)
        Me.ugFileAttach.DisplayLayout.FixedHeaderOnImage = CType(resources.GetObject("ugFileAttach.DisplayLayout.FixedHeaderOnImage"), System.Drawing.Image)
        Me.ugFileAttach.DisplayLayout.FixedRowOffImage = CType(resources.GetObject("ugFileAttach.DisplayLayout.FixedRowOffImage"), System.Drawing.Image)
        Me.ugFileAttach.DisplayLayout.FixedRowOnImage = CType(resources.GetObject("ugFileAttach.DisplayLayout.FixedRowOnImage"), System.Drawing.Image)
        Appearance12.FontData.BoldAsString = "True"
        Appearance12.FontData.Name = "Trebuchet MS"
        Appearance12.FontData.SizeInPoints = 10.0!
        Appearance12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(177, Byte), Integer))
        Appearance12.ImageBackground = CType(resources.GetObject("Appearance12.ImageBackground"), System.Drawing.Image)
        Appearance12.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(0, 2, 0, 3)
        Appearance12.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        Me.ugFileAttach.DisplayLayout.GroupByBox.Appearance = Appearance12
        Me.ugFileAttach.DisplayLayout.GroupByBox.ButtonBorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(118, Byte), Integer))
        Appearance2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(118, Byte), Integer))
        Me.ugFileAttach.DisplayLayout.Override.ActiveRowAppearance = Appearance2
        Me.ugFileAttach.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.ugFileAttach.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[True]
        Me.ugFileAttach.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[True]
        Me.ugFileAttach.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
        Me.ugFileAttach.DisplayLayout.Override.BorderStyleHeader = Infragistics.Win.UIElementBorderStyle.None
        Me.ugFileAttach.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
        Me.ugFileAttach.DisplayLayout.Override.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Appearance13.BackColor = System.Drawing.Color.Transparent
        Me.ugFileAttach.DisplayLayout.Override.CardAreaAppearance = Appearance13
        Appearance14.BorderColor = System.Drawing.Color.Transparent
        Appearance14.FontData.Name = "Verdana"
        Me.ugFileAttach.DisplayLayout.Override.CellAppearance = Appearance14
        Appearance15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(85, Byte), Integer))
        Appearance15.ImageBackground = CType(resources.GetObject("Appearance15.ImageBackground"), System.Drawing.Image)
        Appearance15.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(6, 3, 6, 3)
        Appearance15.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        Me.ugFileAttach.DisplayLayout.Override.CellButtonAppearance = Appearance15
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.ugFileAttach.DisplayLayout.Override.FilterCellAppearance = Appearance16
        Appearance17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(85, Byte), Integer))
        Appearance17.ImageBackground = CType(resources.GetObject("Appearance17.ImageBackground"), System.Drawing.Image)
        Appearance17.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(6, 3, 6, 3)
        Me.ugFileAttach.DisplayLayout.Override.FilterClearButtonAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Appearance18.BackColorAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Me.ugFileAttach.DisplayLayout.Override.FilterRowPromptAppearance = Appearance18
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance19.FontData.BoldAsString = "True"
        Appearance19.FontData.Name = "Trebuchet MS"
        Appearance19.FontData.SizeInPoints = 10.0!
        Appearance19.ForeColor = System.Drawing.Color.White
        Appearance19.ImageBackground = CType(resources.GetObject("Appearance19.ImageBackground"), System.Drawing.Image)
        Appearance19.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Tiled
        Appearance19.TextHAlignAsString = "Left"
        Appearance19.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.ugFileAttach.DisplayLayout.Override.HeaderAppearance = Appearance19
        Me.ugFileAttach.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance29.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance29.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ugFileAttach.DisplayLayout.Override.RowAlternateAppearance = Appearance29
        Appearance20.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance20.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance20.BorderColor = System.Drawing.Color.Transparent
        Me.ugFileAttach.DisplayLayout.Override.RowAppearance = Appearance20
        Appearance21.BackColor = System.Drawing.Color.White
        Me.ugFileAttach.DisplayLayout.Override.RowSelectorAppearance = Appearance21
        Me.ugFileAttach.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance22.BorderColor = System.Drawing.Color.Transparent
        Appearance22.ForeColor = System.Drawing.Color.Black
        Me.ugFileAttach.DisplayLayout.Override.SelectedCellAppearance = Appearance22
        Appearance23.BorderColor = System.Drawing.Color.Transparent
        Appearance23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(85, Byte), Integer))
        Appearance23.ImageBackground = CType(resources.GetObject("Appearance23.ImageBackground"), System.Drawing.Image)
        Appearance23.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(1, 1, 1, 4)
        Appearance23.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        Me.ugFileAttach.DisplayLayout.Override.SelectedRowAppearance = Appearance23
        Me.ugFileAttach.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugFileAttach.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugFileAttach.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Appearance24.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(2, 4, 2, 4)
        Appearance24.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        ScrollBarLook1.Appearance = Appearance24
        Appearance25.ImageBackground = CType(resources.GetObject("Appearance25.ImageBackground"), System.Drawing.Image)
        Appearance25.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(3, 2, 3, 2)
        ScrollBarLook1.AppearanceHorizontal = Appearance25
        Appearance26.ImageBackground = CType(resources.GetObject("Appearance26.ImageBackground"), System.Drawing.Image)
        Appearance26.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(2, 3, 2, 3)
        Appearance26.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        ScrollBarLook1.AppearanceVertical = Appearance26
        Appearance27.ImageBackground = CType(resources.GetObject("Appearance27.ImageBackground"), System.Drawing.Image)
        Appearance27.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(0, 2, 0, 1)
        ScrollBarLook1.TrackAppearanceHorizontal = Appearance27
        Appearance28.ImageBackground = CType(resources.GetObject("Appearance28.ImageBackground"), System.Drawing.Image)
        Appearance28.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(2, 0, 1, 0)
        Appearance28.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        ScrollBarLook1.TrackAppearanceVertical = Appearance28
        Me.ugFileAttach.DisplayLayout.ScrollBarLook = ScrollBarLook1
        Me.ugFileAttach.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ugFileAttach.Location = New System.Drawing.Point(9, 306)
        Me.ugFileAttach.Name = "ugFileAttach"
        Me.ugFileAttach.Size = New System.Drawing.Size(590, 179)
        Me.ugFileAttach.TabIndex = 3
        Me.ugFileAttach.Text = "Attachments"
        Me.ugFileAttach.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Location = New System.Drawing.Point(56, 503)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(121, 13)
        Me.LinkLabel1.TabIndex = 6
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.EvvaVio.com"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(9, 491)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(42, 40)
        Me.PictureBox2.TabIndex = 7
        Me.PictureBox2.TabStop = False
        '
        'ubtnClose
        '
        Appearance3.FontData.BoldAsString = "False"
        Appearance3.FontData.Name = "Tahoma"
        Appearance3.FontData.SizeInPoints = 8.0!
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.ubtnClose.Appearance = Appearance3
        Me.ubtnClose.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VistaButton
        Me.ubtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ubtnClose.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ubtnClose.Location = New System.Drawing.Point(522, 505)
        Me.ubtnClose.Name = "ubtnClose"
        Me.ubtnClose.Size = New System.Drawing.Size(77, 26)
        Me.ubtnClose.TabIndex = 5
        Me.ubtnClose.Text = "Close"
        '
        'utxtName
        '
        Me.utxtName.Location = New System.Drawing.Point(8, 35)
        Me.utxtName.Name = "utxtName"
        Me.utxtName.Size = New System.Drawing.Size(503, 22)
        Me.utxtName.TabIndex = 0
        '
        'uceActive
        '
        Appearance36.FontData.Name = "Tahoma"
        Appearance36.FontData.SizeInPoints = 8.0!
        Me.uceActive.Appearance = Appearance36
        Me.uceActive.BackColor = System.Drawing.Color.Transparent
        Me.uceActive.BackColorInternal = System.Drawing.Color.Transparent
        Me.uceActive.Checked = True
        Me.uceActive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uceActive.Location = New System.Drawing.Point(522, 35)
        Me.uceActive.Name = "uceActive"
        Me.uceActive.Size = New System.Drawing.Size(77, 20)
        Me.uceActive.TabIndex = 1
        Me.uceActive.Text = "Active"
        '
        'ulblMailText
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Me.ulblMailText.Appearance = Appearance5
        Me.ulblMailText.AutoSize = True
        Me.ulblMailText.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ulblMailText.Location = New System.Drawing.Point(9, 63)
        Me.ulblMailText.Name = "ulblMailText"
        Me.ulblMailText.Size = New System.Drawing.Size(95, 15)
        Me.ulblMailText.TabIndex = 3
        Me.ulblMailText.Text = "Response Message"
        '
        'ulblName
        '
        Appearance59.BackColor = System.Drawing.Color.Transparent
        Me.ulblName.Appearance = Appearance59
        Me.ulblName.AutoSize = True
        Me.ulblName.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ulblName.Location = New System.Drawing.Point(8, 22)
        Me.ulblName.Name = "ulblName"
        Me.ulblName.Size = New System.Drawing.Size(66, 15)
        Me.ulblName.TabIndex = 2
        Me.ulblName.Text = "Profile Name"
        '
        'ubtnSave
        '
        Appearance7.FontData.BoldAsString = "False"
        Appearance7.FontData.Name = "Tahoma"
        Appearance7.FontData.SizeInPoints = 8.0!
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Me.ubtnSave.Appearance = Appearance7
        Me.ubtnSave.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VistaButton
        Me.ubtnSave.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ubtnSave.Location = New System.Drawing.Point(439, 505)
        Me.ubtnSave.Name = "ubtnSave"
        Me.ubtnSave.Size = New System.Drawing.Size(77, 26)
        Me.ubtnSave.TabIndex = 4
        Me.ubtnSave.Text = "Save"
        '
        'uscSpellCheck
        '
        Me.uscSpellCheck.ContainingControl = Me
        '
        'frmAdd
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(611, 549)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmAdd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GC Mass Auto Responder"
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1_Fill_Panel.ResumeLayout(False)
        CType(Me.utbBody, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugFileAttach, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utxtName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uscSpellCheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents urtbMailText As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel1_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _Panel1_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents utbBody As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _Panel1_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel1_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel1_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents uscSpellCheck As Infragistics.Win.UltraWinSpellChecker.UltraSpellChecker

End Class
