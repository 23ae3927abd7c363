' Stand-in for the Infragistics WinForms controls (commercial, not to be had here): the toolbars
' manager of Infragistics.Win.UltraWinToolbars with its tools, found by key, and its events.
Imports System.ComponentModel
Imports System.Collections.Generic

Namespace Infragistics.Win.UltraWinToolbars

    Public Enum DockedPosition
        Top
        Bottom
        Left
        Right
    End Enum

    Public Enum ToolDisplayStyle
        [Default]
        ImageAndText
        TextOnlyAlways
    End Enum

    Public Enum VerticalDisplayStyle
        [Default]
        Hide
    End Enum

    Public Enum ToolbarEventIds
        ToolClick
        ToolValueChanged
        GalleryToolItemClick
        GalleryToolActiveItemChange
        GalleryToolDropdown
    End Enum

    Public Class UltraToolbarsManager
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly oTools As New ToolsCollection
        Private ReadOnly oToolbars As New ToolbarsCollection
        Private ReadOnly oEventManager As New EventManager
        ' Set while the menus show the tools' state, which is no use of them.
        Private bShowing As Boolean

        Public Event ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs)
        Public Event ToolValueChanged(ByVal sender As Object, ByVal e As ToolEventArgs)
        ''' <summary>
        ''' This stub never raises GalleryToolItemClick or GalleryToolActiveItemChange, unlike
        ''' Infragistics, which raises them as the user clicks or moves over a gallery's items. Here
        ''' a PopupGalleryTool is drawn as a plain menu item, so clicking it raises only ToolClick.
        ''' </summary>
        Public Event GalleryToolItemClick(ByVal sender As Object, ByVal e As GalleryToolItemEventArgs)
        Public Event GalleryToolActiveItemChange(ByVal sender As Object, ByVal e As GalleryToolItemEventArgs)

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Public ReadOnly Property Tools As ToolsCollection
            Get
                Return oTools
            End Get
        End Property

        Public ReadOnly Property Toolbars As ToolbarsCollection
            Get
                Return oToolbars
            End Get
        End Property

        Public ReadOnly Property EventManager As EventManager
            Get
                Return oEventManager
            End Get
        End Property

        Public Property Appearance As Appearance
        Public Property DockAreaAppearance As Appearance
        Public Property DesignerFlags As Integer
        Public Property DockWithinContainer As Control
        Public Property ShowFullMenusDelay As Integer
        Public Property MenuSettings As New ToolbarSettings
        Public Property ToolbarSettings As New ToolbarSettings

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ' The designer has made the tools and the dock areas by now: each toolbar becomes a
            ' menu strip in the container's top dock area.
            Dim oArea As UltraToolbarsDockArea = DockWithinContainer.Controls.OfType(Of UltraToolbarsDockArea)().First(Function(a) a.ToolbarsManager Is Me AndAlso a.DockedPosition = DockedPosition.Top)
            For Each oToolbar As UltraToolbar In oToolbars
                Dim oStrip As New MenuStrip With {.Dock = DockStyle.Top}
                oStrip.Items.AddRange(oToolbar.NonInheritedTools.Select(Function(t) NewItem(t.Key)).ToArray())
                oArea.Controls.Add(oStrip)
                oArea.Height = oStrip.PreferredSize.Height
            Next
        End Sub

        ''' <summary>Draws a tool; toolbars and menus hold copies, the manager's tool of the key holds the state.</summary>
        Private Function NewItem(ByVal sKey As String) As ToolStripItem
            Dim oTool As ToolBase = oTools(sKey)
            Dim oItem As ToolStripItem
            If TypeOf oTool Is IListTool Then
                Dim oList As IListTool = CType(oTool, IListTool)
                Dim cboTool As New ToolStripComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
                cboTool.Items.AddRange(oList.Items)
                AddHandler cboTool.SelectedIndexChanged, Sub()
                                                              If bShowing Then Exit Sub
                                                              oList.SelectedIndex = cboTool.SelectedIndex
                                                              OnToolValueChanged(oTool)
                                                          End Sub
                cboTool.ToolTipText = oTool.SharedProps.Caption
                oItem = cboTool
            Else
                Dim mnuTool As New ToolStripMenuItem(If(oTool.SharedProps.Caption, sKey))
                If TypeOf oTool Is PopupMenuTool Then
                    mnuTool.DropDownItems.AddRange(CType(oTool, PopupMenuTool).Tools.Select(Function(t) NewItem(t.Key)).ToArray())
                    AddHandler mnuTool.DropDownOpening, Sub() ShowState(mnuTool.DropDownItems)
                ElseIf TypeOf oTool Is PopupColorPickerTool Then
                    ' A palette of named colours, which the style then names, and the colour dialog.
                    For Each sColor As String In {"Black", "Gray", "Red", "Orange", "Yellow", "Green", "Blue", "Purple", "White", ""}
                        Dim sPicked As String = sColor
                        Dim mnuColor As New ToolStripMenuItem(If(sColor = "", "More Colors...", sColor))
                        If sColor <> "" Then
                            mnuColor.Image = New Bitmap(12, 12)
                            Using gSwatch As Graphics = Graphics.FromImage(mnuColor.Image)
                                gSwatch.Clear(Color.FromName(sColor))
                            End Using
                        End If
                        AddHandler mnuColor.Click, Sub() PickColor(CType(oTool, PopupColorPickerTool), sPicked)
                        mnuTool.DropDownItems.Add(mnuColor)
                    Next
                Else
                    AddHandler mnuTool.Click, Sub()
                                                  If TypeOf oTool Is StateButtonTool Then CType(oTool, StateButtonTool).Checked = Not CType(oTool, StateButtonTool).Checked
                                                  OnToolClick(oTool)
                                              End Sub
                End If
                oItem = mnuTool
            End If
            oItem.Name = sKey
            oItem.Visible = oTool.SharedProps.Visible
            Return oItem
        End Function

        ''' <summary>Shows the tools' state on a menu about to open.</summary>
        Private Sub ShowState(ByVal oItems As ToolStripItemCollection)
            bShowing = True
            For Each oItem As ToolStripItem In oItems
                Dim oTool As ToolBase = oTools(oItem.Name)
                oItem.Visible = oTool.SharedProps.Visible
                If TypeOf oTool Is StateButtonTool Then CType(oItem, ToolStripMenuItem).Checked = CType(oTool, StateButtonTool).Checked
                If TypeOf oTool Is IListTool Then CType(oItem, ToolStripComboBox).SelectedIndex = CType(oTool, IListTool).SelectedIndex
            Next
            bShowing = False
        End Sub

        Private Sub PickColor(ByVal oTool As PopupColorPickerTool, ByVal sColor As String)
            If sColor <> "" Then
                oTool.SelectedColor = Color.FromName(sColor)
            Else
                Using dlgColor As New ColorDialog With {.Color = oTool.SelectedColor}
                    If dlgColor.ShowDialog() <> DialogResult.OK Then Exit Sub
                    oTool.SelectedColor = dlgColor.Color
                End Using
            End If
            OnToolValueChanged(oTool)
        End Sub

        Friend Sub OnToolClick(ByVal Tool As ToolBase)
            If oEventManager.IsEnabled(ToolbarEventIds.ToolClick) Then RaiseEvent ToolClick(Me, New ToolClickEventArgs(Tool))
        End Sub

        Friend Sub OnToolValueChanged(ByVal Tool As ToolBase)
            If oEventManager.IsEnabled(ToolbarEventIds.ToolValueChanged) Then RaiseEvent ToolValueChanged(Me, New ToolEventArgs(Tool))
        End Sub
    End Class

    ''' <summary>Turns the manager's events off and on, each or all.</summary>
    Public Class EventManager
        Private ReadOnly oDisabled As New HashSet(Of ToolbarEventIds)

        Public Property AllEventsEnabled As Boolean = True

        Public Sub SetEnabled(ByVal EventId As ToolbarEventIds, ByVal Enabled As Boolean)
            If Enabled Then oDisabled.Remove(EventId) Else oDisabled.Add(EventId)
        End Sub

        Friend Function IsEnabled(ByVal EventId As ToolbarEventIds) As Boolean
            Return AllEventsEnabled AndAlso Not oDisabled.Contains(EventId)
        End Function
    End Class

    Public Class ToolbarSettings
        Public Property Appearance As Appearance
        Public Property DockedAppearance As Appearance
        Public Property EditAppearance As Appearance
        Public Property FloatingAppearance As Appearance
        Public Property HotTrackAppearance As Appearance
        Public Property IconAreaAppearance As Appearance
        Public Property PressedAppearance As Appearance
        Public Property ToolAppearance As Appearance
    End Class

    ''' <summary>The manager's tools, found by key.</summary>
    Public Class ToolsCollection
        Inherits List(Of ToolBase)

        Default Public Overloads ReadOnly Property Item(ByVal Key As String) As ToolBase
            Get
                Dim oTool As ToolBase = Me.Find(Function(t) t.Key = Key)
                If oTool Is Nothing Then Throw New ArgumentException("Key not found: " & Key, "Key")
                Return oTool
            End Get
        End Property
    End Class

    Public Class ToolbarsCollection
        Inherits List(Of UltraToolbar)
    End Class

    Public Class UltraToolbar
        Private ReadOnly sKey As String
        Private ReadOnly oTools As New ToolsCollection

        Public Sub New(ByVal Key As String)
            sKey = Key
        End Sub

        Public ReadOnly Property NonInheritedTools As ToolsCollection
            Get
                Return oTools
            End Get
        End Property

        Public Property Text As String
        Public Property DockedColumn As Integer
        Public Property DockedRow As Integer
        Public Property FloatingLocation As Point
        Public Property FloatingSize As Size
        Public Property IsMainMenuBar As Boolean
        Public Property Settings As New ToolbarSettings
    End Class

    Public Class AppearancesHolder
        Public Property Appearance As Appearance
        Public Property AppearanceOnMenu As Appearance
        Public Property HotTrackAppearanceOnMenu As Appearance
    End Class

    Public Class SharedProps
        Public Property Caption As String
        Public Property DisplayStyle As ToolDisplayStyle
        Public Property Visible As Boolean = True
        Public Property AppearancesSmall As New AppearancesHolder
        Public Property AppearancesLarge As New AppearancesHolder
    End Class

    Public Class InstanceProps
        Public Property AppearancesSmall As New AppearancesHolder
        Public Property AppearancesLarge As New AppearancesHolder
    End Class

    ''' <summary>A tool, known by its key.</summary>
    Public Class ToolBase
        Private ReadOnly sKey As String

        Public Sub New(ByVal Key As String)
            sKey = Key
        End Sub

        Public ReadOnly Property Key As String
            Get
                Return sKey
            End Get
        End Property

        Public Property SharedProps As New SharedProps
        Public Property InstanceProps As New InstanceProps

        Public ReadOnly Property CanActivate As Boolean
            Get
                Return SharedProps.Visible
            End Get
        End Property
    End Class

    Public Class ButtonTool
        Inherits ToolBase

        Public Sub New(ByVal Key As String)
            MyBase.New(Key)
        End Sub
    End Class

    Public Class StateButtonTool
        Inherits ToolBase

        ''' <summary>
        ''' OptionSetKey is ignored here, unlike Infragistics, where state buttons that share an
        ''' option set act as a group. So checking one of these tools never unchecks the others of
        ''' its set.
        ''' </summary>
        Public Sub New(ByVal Key As String, ByVal OptionSetKey As String)
            MyBase.New(Key)
        End Sub

        Public Property Checked As Boolean
    End Class

    Public Class PopupMenuTool
        Inherits ToolBase

        Private ReadOnly oTools As New ToolsCollection

        Public Sub New(ByVal Key As String)
            MyBase.New(Key)
        End Sub

        Public ReadOnly Property Tools As ToolsCollection
            Get
                Return oTools
            End Get
        End Property

        Public Property Settings As New ToolbarSettings
    End Class

    ''' <summary>A tool drawn as a list to pick from.</summary>
    Friend Interface IListTool
        ReadOnly Property Items As String()
        Property SelectedIndex As Integer
    End Interface

    ''' <summary>A list of values to pick from; Value is the picked item's value, Text what it shows.</summary>
    Public Class ComboBoxTool
        Inherits ToolBase
        Implements IListTool

        Private nSelectedIndex As Integer = -1
        Private sText As String = ""

        Public Sub New(ByVal Key As String)
            MyBase.New(Key)
        End Sub

        Public Property ValueList As New ValueList(0)
        Public Property VerticalDisplayStyle As VerticalDisplayStyle

        Friend ReadOnly Property Items As String() Implements IListTool.Items
            Get
                Return ValueList.ValueListItems.Select(Function(i) i.DisplayText).ToArray()
            End Get
        End Property

        Public Property SelectedIndex As Integer Implements IListTool.SelectedIndex
            Get
                Return nSelectedIndex
            End Get
            Set(ByVal value As Integer)
                nSelectedIndex = value
                sText = If(value >= 0, ValueList.ValueListItems(value).DisplayText, "")
            End Set
        End Property

        Public Property Text As String
            Get
                Return sText
            End Get
            Set(ByVal value As String)
                sText = value
                nSelectedIndex = ValueList.ValueListItems.FindIndex(Function(i) String.Equals(i.DisplayText, value.Trim(), StringComparison.OrdinalIgnoreCase) OrElse String.Equals(CStr(i.DataValue), value.Trim(), StringComparison.OrdinalIgnoreCase))
            End Set
        End Property

        Public ReadOnly Property Value As Object
            Get
                Return If(nSelectedIndex >= 0, ValueList.ValueListItems(nSelectedIndex).DataValue, sText)
            End Get
        End Property
    End Class

    ''' <summary>The installed font families to pick from.</summary>
    Public Class FontListTool
        Inherits ToolBase
        Implements IListTool

        Private nSelectedIndex As Integer = -1
        Private sText As String = ""

        Public Sub New(ByVal Key As String)
            MyBase.New(Key)
        End Sub

        Public Property EditAppearance As Appearance

        Friend ReadOnly Property FontNames As String() Implements IListTool.Items
            Get
                Return FontFamily.Families.Select(Function(f) f.Name).ToArray()
            End Get
        End Property

        Public Property SelectedIndex As Integer Implements IListTool.SelectedIndex
            Get
                Return nSelectedIndex
            End Get
            Set(ByVal value As Integer)
                nSelectedIndex = value
                sText = If(value >= 0, FontNames(value), "")
            End Set
        End Property

        Public Property Text As String
            Get
                Return sText
            End Get
            Set(ByVal value As String)
                sText = value
                nSelectedIndex = Array.FindIndex(FontNames, Function(n) String.Equals(n, value.Trim(), StringComparison.OrdinalIgnoreCase))
            End Set
        End Property
    End Class

    Public Class PopupColorPickerTool
        Inherits ToolBase

        Public Sub New(ByVal Key As String)
            MyBase.New(Key)
        End Sub

        Public Property SelectedColor As Color
    End Class

    Public Class ListTool
        Inherits ToolBase

        Public Sub New(ByVal Key As String)
            MyBase.New(Key)
        End Sub

        Public Property SelectedItem As ListToolItem
    End Class

    Public Class ListToolItem
        Public Property Value As Object
    End Class

    Public Class PopupGalleryTool
        Inherits ToolBase

        Public Sub New(ByVal Key As String)
            MyBase.New(Key)
        End Sub

        Public ReadOnly Property Items As New List(Of GalleryToolItem)
    End Class

    Public Class GalleryToolItem
        Public Property Key As String
        Public Property Tag As Object
    End Class

    ''' <summary>Where toolbars dock: along the container's side its position names.</summary>
    Public Class UltraToolbarsDockArea
        Inherits Control

        Private eDockedPosition As DockedPosition

        Public Property DockedPosition As DockedPosition
            Get
                Return eDockedPosition
            End Get
            Set(ByVal value As DockedPosition)
                eDockedPosition = value
                Me.Dock = {DockStyle.Top, DockStyle.Bottom, DockStyle.Left, DockStyle.Right}(value)
            End Set
        End Property

        Public Property ToolbarsManager As UltraToolbarsManager
    End Class

    Public Class ToolEventArgs
        Inherits EventArgs

        Private ReadOnly oTool As ToolBase

        Public Sub New(ByVal Tool As ToolBase)
            oTool = Tool
        End Sub

        Public ReadOnly Property Tool As ToolBase
            Get
                Return oTool
            End Get
        End Property
    End Class

    Public Class ToolClickEventArgs
        Inherits ToolEventArgs

        Public Sub New(ByVal Tool As ToolBase)
            MyBase.New(Tool)
        End Sub
    End Class

    Public Class GalleryToolItemEventArgs
        Inherits EventArgs

        Public Property GalleryTool As PopupGalleryTool
        Public Property Item As GalleryToolItem
    End Class

End Namespace
