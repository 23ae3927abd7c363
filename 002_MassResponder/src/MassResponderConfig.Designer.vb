Partial Class MassResponderConfig
    Inherits AddinExpress.MSO.ADXOlPropertyPage

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ugbMassResponder As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ugMassResponder As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ulblURL As System.Windows.Forms.LinkLabel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MassResponderConfig))
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ScrollBarLook1 As Infragistics.Win.UltraWinScrollBar.ScrollBarLook = New Infragistics.Win.UltraWinScrollBar.ScrollBarLook
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.ugbMassResponder = New Infragistics.Win.Misc.UltraGroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ulblURL = New System.Windows.Forms.LinkLabel
        Me.ugMassResponder = New Infragistics.Win.UltraWinGrid.UltraGrid
        CType(Me.ugbMassResponder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugbMassResponder.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugMassResponder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ugbMassResponder
        '
        Appearance1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ugbMassResponder.Appearance = Appearance1
        Me.ugbMassResponder.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSolidVertical1
        Me.ugbMassResponder.Controls.Add(Me.PictureBox1)
        Me.ugbMassResponder.Controls.Add(Me.ulblURL)
        Me.ugbMassResponder.Controls.Add(Me.ugMassResponder)
        Me.ugbMassResponder.Location = New System.Drawing.Point(10, 7)
        Me.ugbMassResponder.Name = "ugbMassResponder"
        Me.ugbMassResponder.Size = New System.Drawing.Size(389, 358)
        Me.ugbMassResponder.TabIndex = 3
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.loo_1
        Me.PictureBox1.Location = New System.Drawing.Point(7, 281)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(372, 56)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'ulblURL
        '
        Me.ulblURL.AutoSize = True
        Me.ulblURL.BackColor = System.Drawing.Color.Transparent
        Me.ulblURL.Location = New System.Drawing.Point(138, 337)
        Me.ulblURL.Name = "ulblURL"
        Me.ulblURL.Size = New System.Drawing.Size(121, 13)
        Me.ulblURL.TabIndex = 9
        Me.ulblURL.TabStop = True
        Me.ulblURL.Text = "www.EvvaVio.com"
        '
        'ugMassResponder
        '
        Appearance2.BackColor = System.Drawing.Color.White
        Appearance2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.ForeColor = System.Drawing.Color.White
        Me.ugMassResponder.DisplayLayout.AddNewBox.Appearance = Appearance2
        Me.ugMassResponder.DisplayLayout.AddNewBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Appearance3.ForeColor = System.Drawing.Color.Black
        Appearance3.ImageBackground = CType(resources.GetObject("Appearance3.ImageBackground"), System.Drawing.Image)
        Appearance3.ImageBackgroundAlpha = Infragistics.Win.Alpha.Opaque
        Appearance3.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(6, 3, 6, 3)
        Appearance3.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        Me.ugMassResponder.DisplayLayout.AddNewBox.ButtonAppearance = Appearance3
        Me.ugMassResponder.DisplayLayout.AddNewBox.ButtonConnectorColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.ugMassResponder.DisplayLayout.AddNewBox.ButtonStyle = Infragistics.Win.UIElementButtonStyle.ButtonSoft
        Me.ugMassResponder.DisplayLayout.AddNewBox.Hidden = False
        Me.ugMassResponder.DisplayLayout.AddNewBox.Prompt = "."
        Appearance4.BackColor = System.Drawing.Color.White
        Me.ugMassResponder.DisplayLayout.Appearance = Appearance4
        Me.ugMassResponder.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridBand1.AddButtonCaption = "New"
        UltraGridBand1.GroupHeadersVisible = False
        UltraGridBand1.Header.Caption = "New"
        Me.ugMassResponder.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(85, Byte), Integer))
        Appearance5.FontData.Name = "Trebuchet MS"
        Appearance5.FontData.SizeInPoints = 9.0!
        Appearance5.ForeColor = System.Drawing.Color.White
        Appearance5.TextHAlignAsString = "Right"
        Me.ugMassResponder.DisplayLayout.CaptionAppearance = Appearance5
        Me.ugMassResponder.DisplayLayout.FixedHeaderOffImage = CType(resources.GetObject("ugMassResponder.DisplayLayout.FixedHeaderOffImage"), System.Drawing.Image)
        Me.ugMassResponder.DisplayLayout.FixedHeaderOnImage = CType(resources.GetObject("ugMassResponder.DisplayLayout.FixedHeaderOnImage"), System.Drawing.Image)
        Me.ugMassResponder.DisplayLayout.FixedRowOffImage = CType(resources.GetObject("ugMassResponder.DisplayLayout.FixedRowOffImage"), System.Drawing.Image)
        Me.ugMassResponder.DisplayLayout.FixedRowOnImage = CType(resources.GetObject("ugMassResponder.DisplayLayout.FixedRowOnImage"), System.Drawing.Image)
        Appearance6.FontData.BoldAsString = "True"
        Appearance6.FontData.Name = "Trebuchet MS"
        Appearance6.FontData.SizeInPoints = 10.0!
        Appearance6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(177, Byte), Integer))
        Appearance6.ImageBackground = CType(resources.GetObject("Appearance6.ImageBackground"), System.Drawing.Image)
        Appearance6.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(0, 2, 0, 3)
        Appearance6.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        Me.ugMassResponder.DisplayLayout.GroupByBox.Appearance = Appearance6
        Me.ugMassResponder.DisplayLayout.GroupByBox.ButtonBorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Appearance23.BackColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(118, Byte), Integer))
        Appearance23.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(118, Byte), Integer))
        Me.ugMassResponder.DisplayLayout.Override.ActiveRowAppearance = Appearance23
        Me.ugMassResponder.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.ugMassResponder.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[True]
        Me.ugMassResponder.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[True]
        Me.ugMassResponder.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
        Me.ugMassResponder.DisplayLayout.Override.BorderStyleHeader = Infragistics.Win.UIElementBorderStyle.None
        Me.ugMassResponder.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
        Me.ugMassResponder.DisplayLayout.Override.ButtonStyle = Infragistics.Win.UIElementButtonStyle.ButtonSoft
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Me.ugMassResponder.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Transparent
        Appearance8.FontData.Name = "Verdana"
        Me.ugMassResponder.DisplayLayout.Override.CellAppearance = Appearance8
        Appearance9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(85, Byte), Integer))
        Appearance9.ImageBackground = CType(resources.GetObject("Appearance9.ImageBackground"), System.Drawing.Image)
        Appearance9.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(6, 3, 6, 3)
        Appearance9.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        Me.ugMassResponder.DisplayLayout.Override.CellButtonAppearance = Appearance9
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.ugMassResponder.DisplayLayout.Override.FilterCellAppearance = Appearance10
        Appearance11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(85, Byte), Integer))
        Appearance11.ImageBackground = CType(resources.GetObject("Appearance11.ImageBackground"), System.Drawing.Image)
        Appearance11.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(6, 3, 6, 3)
        Me.ugMassResponder.DisplayLayout.Override.FilterClearButtonAppearance = Appearance11
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer))
        Appearance12.BackColorAlpha = Infragistics.Win.Alpha.Transparent
        Me.ugMassResponder.DisplayLayout.Override.FilterRowPromptAppearance = Appearance12
        Appearance13.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(252, Byte), Integer))
        Appearance13.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(252, Byte), Integer))
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance13.FontData.BoldAsString = "True"
        Appearance13.FontData.Name = "Trebuchet MS"
        Appearance13.FontData.SizeInPoints = 10.0!
        Appearance13.ForeColor = System.Drawing.Color.White
        Appearance13.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Tiled
        Appearance13.TextHAlignAsString = "Left"
        Appearance13.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Me.ugMassResponder.DisplayLayout.Override.HeaderAppearance = Appearance13
        Me.ugMassResponder.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance24.BackColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance24.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ugMassResponder.DisplayLayout.Override.RowAlternateAppearance = Appearance24
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance14.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance14.BorderColor = System.Drawing.Color.Transparent
        Me.ugMassResponder.DisplayLayout.Override.RowAppearance = Appearance14
        Appearance15.BackColor = System.Drawing.Color.White
        Me.ugMassResponder.DisplayLayout.Override.RowSelectorAppearance = Appearance15
        Me.ugMassResponder.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance16.BorderColor = System.Drawing.Color.Transparent
        Appearance16.ForeColor = System.Drawing.Color.Black
        Me.ugMassResponder.DisplayLayout.Override.SelectedCellAppearance = Appearance16
        Appearance17.BorderColor = System.Drawing.Color.Transparent
        Appearance17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(85, Byte), Integer))
        Appearance17.ImageBackground = CType(resources.GetObject("Appearance17.ImageBackground"), System.Drawing.Image)
        Appearance17.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(1, 1, 1, 4)
        Appearance17.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        Me.ugMassResponder.DisplayLayout.Override.SelectedRowAppearance = Appearance17
        Me.ugMassResponder.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugMassResponder.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugMassResponder.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Appearance18.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(2, 4, 2, 4)
        Appearance18.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        ScrollBarLook1.Appearance = Appearance18
        Appearance19.ImageBackground = CType(resources.GetObject("Appearance19.ImageBackground"), System.Drawing.Image)
        Appearance19.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(3, 2, 3, 2)
        ScrollBarLook1.AppearanceHorizontal = Appearance19
        Appearance20.ImageBackground = CType(resources.GetObject("Appearance20.ImageBackground"), System.Drawing.Image)
        Appearance20.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(2, 3, 2, 3)
        Appearance20.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        ScrollBarLook1.AppearanceVertical = Appearance20
        Appearance21.ImageBackground = CType(resources.GetObject("Appearance21.ImageBackground"), System.Drawing.Image)
        Appearance21.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(0, 2, 0, 1)
        ScrollBarLook1.TrackAppearanceHorizontal = Appearance21
        Appearance22.ImageBackground = CType(resources.GetObject("Appearance22.ImageBackground"), System.Drawing.Image)
        Appearance22.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(2, 0, 1, 0)
        Appearance22.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        ScrollBarLook1.TrackAppearanceVertical = Appearance22
        Me.ugMassResponder.DisplayLayout.ScrollBarLook = ScrollBarLook1
        Me.ugMassResponder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ugMassResponder.Location = New System.Drawing.Point(7, 11)
        Me.ugMassResponder.Name = "ugMassResponder"
        Me.ugMassResponder.Size = New System.Drawing.Size(372, 264)
        Me.ugMassResponder.TabIndex = 6
        Me.ugMassResponder.Text = "Response Templates"
        Me.ugMassResponder.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'MassResponderConfig
        '
        Me.Caption = "GC Mass Responder Config"
        Me.Controls.Add(Me.ugbMassResponder)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "MassResponderConfig"
        Me.Size = New System.Drawing.Size(409, 373)
        CType(Me.ugbMassResponder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugbMassResponder.ResumeLayout(False)
        Me.ugbMassResponder.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugMassResponder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
