' Stand-in for Outlook (a host program that can't be had here): a small window that plays Outlook's
' part for an add-in and no more. It loads the add-in, creates its module by ProgId and connects it
' as Outlook does, shows the folders and their mails, the add-in's command bars as toolbars, the
' context menu on right-click (after the command bars' update) and the add-in's options page.
Imports System.Drawing
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop.Outlook
Imports Office = Microsoft.Office.Core

Namespace OutlookHost

    Public Class HostForm
        Inherits Form

        Private ReadOnly oApplication As _Application
        Private ReadOnly oFolders As List(Of MAPIFolder)
        ' The add-in's module, reached late-bound as Office reaches it through its interfaces.
        Private ReadOnly oModule As Object
        Private ReadOnly lstFolders As New ListBox With {.Dock = DockStyle.Left, .Width = 140}
        Private ReadOnly lvwMails As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .MultiSelect = True, .FullRowSelect = True, .HideSelection = False}
        Private ReadOnly pnlToolbars As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
        Private ReadOnly mnuMain As New MenuStrip

        Public Sub New(ByVal AddinFile As String, ByVal MailFolder As String, ByVal SentFolder As String)
            Me.Text = "Outlook (stand-in)"
            Me.Size = New Size(800, 500)
            lvwMails.Columns.Add("From", 200)
            lvwMails.Columns.Add("Subject", 400)
            Dim mnuTools As New ToolStripMenuItem("Tools")
            mnuTools.DropDownItems.Add("Options...", Nothing, AddressOf ShowOptions)
            mnuMain.Items.Add(mnuTools)
            Me.Controls.Add(lvwMails)
            Me.Controls.Add(lstFolders)
            Me.Controls.Add(pnlToolbars)
            Me.Controls.Add(mnuMain)
            Me.MainMenuStrip = mnuMain

            oApplication = New _Application(MailFolder, SentFolder)
            oFolders = oApplication.GetNamespace("MAPI").Folders.ToList()
            lstFolders.Items.AddRange(oFolders.Select(Function(f) f.Name).ToArray())
            lstFolders.SelectedIndex = oFolders.IndexOf(Explorer.CurrentFolder)
            AddHandler lstFolders.SelectedIndexChanged, AddressOf Folder_Changed
            AddHandler lvwMails.SelectedIndexChanged, Sub() Explorer.SelectItems(lvwMails.SelectedItems.Cast(Of ListViewItem).Select(Function(i) CType(i.Tag, MailItem)))
            AddHandler lvwMails.MouseUp, AddressOf Mails_MouseUp

            ' Office loads the add-in: its module is created by ProgId and connected.
            Dim oAddin As [Assembly] = [Assembly].LoadFrom(AddinFile)
            Dim oModuleType As Type = oAddin.GetTypes().First(Function(t) t.BaseType IsNot Nothing AndAlso t.BaseType.FullName = "AddinExpress.MSO.ADXAddinModule")
            Dim oProgId As ProgIdAttribute = CType(Attribute.GetCustomAttribute(oModuleType, GetType(ProgIdAttribute)), ProgIdAttribute)
            oModule = CreateObject(oProgId.Value)
            ' Office connects a COM add-in through IDTExtensibility2. It passes four arguments to
            ' OnConnection (the application, the connect mode, the add-in instance and a custom
            ' array), one to OnStartupComplete and two to OnDisconnection. Here the module gets
            ' only the application, late-bound, and the other two calls get no arguments at all.
            oModule.OnConnection(oApplication)
            oModule.OnStartupComplete()
            ShowFolder()
        End Sub

        Friend ReadOnly Property Explorer As Explorer
            Get
                Return oApplication.ActiveExplorer()
            End Get
        End Property

        Friend ReadOnly Property AddinModule As Object
            Get
                Return oModule
            End Get
        End Property

        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            oModule.OnDisconnection()
            MyBase.OnFormClosed(e)
        End Sub

        Friend Sub SwitchFolder(ByVal Folder As MAPIFolder)
            Explorer.CurrentFolder = Folder
            ShowFolder()
        End Sub

        ''' <summary>Selects the mails of the current folder at the given positions.</summary>
        Friend Sub SelectMails(ParamArray Indexes As Integer())
            lvwMails.SelectedItems.Clear()
            For Each nIndex As Integer In Indexes
                lvwMails.Items(nIndex).Selected = True
            Next
            Explorer.SelectItems(Indexes.Select(Function(i) CType(lvwMails.Items(i).Tag, MailItem)))
        End Sub

        Private Sub Folder_Changed(ByVal sender As Object, ByVal e As EventArgs)
            If lstFolders.SelectedIndex >= 0 AndAlso oFolders(lstFolders.SelectedIndex) IsNot Explorer.CurrentFolder Then SwitchFolder(oFolders(lstFolders.SelectedIndex))
        End Sub

        ''' <summary>Shows the current folder's mails and the command bars as they are now.</summary>
        Friend Sub ShowFolder()
            lvwMails.Items.Clear()
            For Each oMail As MailItem In Explorer.CurrentFolder.Items
                Dim oItem As New ListViewItem(New String() {If(Explorer.CurrentFolder.Name = "Sent Items", oMail.To, oMail.SenderEmailAddress), oMail.Subject}) With {.Tag = oMail}
                lvwMails.Items.Add(oItem)
            Next
            ShowToolbars()
        End Sub

        Friend Sub ShowToolbars()
            pnlToolbars.Controls.Clear()
            For Each oBar As Office.CommandBar In Explorer.CommandBars.All
                If oBar.Position = Office.MsoBarPosition.msoBarPopup OrElse Not oBar.Visible Then Continue For
                Dim tsBar As New ToolStrip With {.Dock = DockStyle.None, .GripStyle = ToolStripGripStyle.Hidden, .Tag = oBar}
                For Each oControl As Office.CommandBarControl In oBar.Controls.All
                    If oControl.Visible Then tsBar.Items.Add(ToolItem(oControl))
                Next
                pnlToolbars.Controls.Add(tsBar)
            Next
        End Sub

        Private Function ToolItem(ByVal Control As Office.CommandBarControl) As ToolStripItem
            If TypeOf Control Is Office.CommandBarComboBox Then
                Dim oCombo As Office.CommandBarComboBox = DirectCast(Control, Office.CommandBarComboBox)
                Dim tsCombo As New ToolStripComboBox With {.Tag = Control, .DropDownStyle = If(Control.Type = Office.MsoControlType.msoControlDropdown, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)}
                For i As Integer = 1 To oCombo.ListCount
                    tsCombo.Items.Add(oCombo.List(i))
                Next
                If tsCombo.Items.Contains(oCombo.Text) Then tsCombo.SelectedItem = oCombo.Text
                AddHandler tsCombo.SelectedIndexChanged, Sub()
                                                             oCombo.Text = CStr(tsCombo.SelectedItem)
                                                             oCombo.Execute()
                                                         End Sub
                Return tsCombo
            End If
            ' A popup's own controls are not added to its drop-down button, so it opens nothing,
            ' and clicking it calls Execute on the popup itself. Office instead shows a toolbar
            ' popup's controls as a menu.
            Dim tsItem As ToolStripItem = If(TypeOf Control Is Office.CommandBarPopup, New ToolStripDropDownButton(Control.Caption), New ToolStripButton(Control.Caption))
            tsItem.Tag = Control
            tsItem.ToolTipText = Control.TooltipText
            tsItem.Enabled = Control.Enabled
            AddHandler tsItem.Click, Sub() Run(AddressOf Control.Execute)
            Return tsItem
        End Function

        ''' <summary>A right-click updates the command bars, then shows the "Context Menu" bar.</summary>
        Private Sub Mails_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
            If e.Button <> MouseButtons.Right Then Exit Sub
            ContextMenuAfterUpdate().Show(lvwMails, e.Location)
        End Sub

        Friend Function ContextMenuAfterUpdate() As ContextMenuStrip
            Explorer.CommandBars.FireUpdate()
            Dim mnuContext As New ContextMenuStrip
            AddMenuItems(mnuContext.Items, Explorer.CommandBars("Context Menu").Controls)
            Return mnuContext
        End Function

        Private Sub AddMenuItems(ByVal Items As ToolStripItemCollection, ByVal Controls As Office.CommandBarControls)
            For Each oControl As Office.CommandBarControl In Controls.All
                If Not oControl.Visible Then Continue For
                If oControl.BeginGroup AndAlso Items.Count > 0 Then Items.Add(New ToolStripSeparator)
                Dim tsItem As New ToolStripMenuItem(oControl.Caption) With {.Tag = oControl, .Enabled = oControl.Enabled}
                If TypeOf oControl Is Office.CommandBarPopup Then
                    AddMenuItems(tsItem.DropDownItems, DirectCast(oControl, Office.CommandBarPopup).Controls)
                Else
                    Dim oTarget As Office.CommandBarControl = oControl
                    AddHandler tsItem.Click, Sub() Run(AddressOf oTarget.Execute)
                End If
                Items.Add(tsItem)
            Next
        End Sub

        ''' <summary>Runs what the user asked for, then shows the folder as it is afterwards.</summary>
        Private Sub Run(ByVal Action As System.Action)
            Action()
            ShowFolder()
        End Sub

        ''' <summary>Shows the add-in's options page, its PageType, under its PageTitle; an add-in with no page gets Options without it.</summary>
        Friend Function OptionsPage() As Form
            ' Outlook adds an add-in's page as one more tab of its own Options dialog, beside its
            ' built-in tabs. Here the page stands alone in a plain form with only an OK button,
            ' and an add-in with no PageType gets an empty panel instead.
            Dim oPage As Control = If(oModule.PageType Is Nothing, New Panel, CType(Activator.CreateInstance(oModule.GetType().Assembly.GetType(CStr(oModule.PageType))), Control))
            Dim frmOptions As New Form With {.Text = "Options" & If(oModule.PageType Is Nothing, "", " - " & oModule.PageTitle), .ClientSize = New Size(oPage.Width + 20, oPage.Height + 50), .StartPosition = FormStartPosition.CenterParent}
            oPage.Location = New Point(10, 10)
            Dim btnOk As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(frmOptions.ClientSize.Width - 90, oPage.Bottom + 10)}
            frmOptions.Controls.Add(oPage)
            frmOptions.Controls.Add(btnOk)
            frmOptions.AcceptButton = btnOk
            Return frmOptions
        End Function

        Private Sub ShowOptions(ByVal sender As Object, ByVal e As EventArgs)
            Using frmOptions As Form = OptionsPage()
                frmOptions.ShowDialog(Me)
            End Using
            ShowFolder()
        End Sub

    End Class

End Namespace
