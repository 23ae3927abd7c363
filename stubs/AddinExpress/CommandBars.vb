' Stand-in for Add-in Express (commercial, not to be had here): command bars and their controls.
' Each control mirrors itself into an Office control of the host's bar once its bar is installed
' or bound to a host bar, so the host shows it and a click there raises the control's events.
Imports System.Drawing
Imports System.Windows.Forms

Namespace AddinExpress.MSO

    Public Enum ADXMsoBarPosition
        msoBarLeft = 0
        msoBarTop = 1
        msoBarRight = 2
        msoBarBottom = 3
        msoBarFloating = 4
        msoBarPopup = 5
    End Enum

    Public Enum ADXMsoButtonStyle
        msoButtonAutomatic = 0
        msoButtonIcon = 1
        msoButtonCaption = 2
        msoButtonIconAndCaption = 3
    End Enum

    Public Enum ADXOLItemTypeAction
        olNone = 0
        olEnable = 1
        olShow = 2
    End Enum

    <Flags>
    Public Enum ADXOlExplorerItemTypes
        olMailItem = 1
        olPostItem = 2
    End Enum

    <Flags>
    Public Enum ADXOlInspectorItemTypes
        olMail = 1
        olPost = 2
    End Enum

    Public Class ADXCommandBar
        Inherits Component

        Private ReadOnly oControls As New ADXBaseControlCollection
        Private oBar As Office.CommandBar
        Private bVisible As Boolean = True

        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Public Property CommandBarName As String
        Public Property CommandBarTag As String
        Public Property Position As ADXMsoBarPosition
        Public Property Temporary As Boolean
        Public Property UpdateCounter As Integer
        ''' <summary>
        ''' UseForRibbon is only stored in this stub, while in Add-in Express it also shows the
        ''' bar's controls on the Office ribbon.
        ''' </summary>
        Public Property UseForRibbon As Boolean

        Public ReadOnly Property Controls As ADXBaseControlCollection
            Get
                Return oControls
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return bVisible
            End Get
            Set(ByVal value As Boolean)
                bVisible = value
                If oBar IsNot Nothing Then oBar.Visible = value
            End Set
        End Property

        ''' <summary>The host's bar this one stands for.</summary>
        Public Property CommandBarObj As Object
            Get
                Return oBar
            End Get
            Set(ByVal value As Object)
                oBar = CType(value, Office.CommandBar)
            End Set
        End Property

        ''' <summary>Puts the controls not yet in the host's bar into it.</summary>
        Public Sub UpdateCommandBarObj(ByVal AddinModule As ADXAddinModule)
            If oBar IsNot Nothing Then oControls.Bind(oBar.Controls)
        End Sub

        Friend Sub Install(ByVal Bars As Office.CommandBars)
            oBar = Bars.Add(CommandBarName, CType(Position, Office.MsoBarPosition), False, Temporary)
            oBar.Visible = bVisible
            oControls.Bind(oBar.Controls)
        End Sub

        Friend Sub Uninstall()
            If oBar IsNot Nothing Then oBar.Delete()
            oBar = Nothing
        End Sub
    End Class

    ''' <summary>Controls found by their tag; adding a tag that is there gives back that control.</summary>
    Public Class ADXBaseControlCollection
        Private ReadOnly oControls As New List(Of ADXCommandBarControl)
        Private oOfficeControls As Office.CommandBarControls

        Public ReadOnly Property Count As Integer
            Get
                Return oControls.Count
            End Get
        End Property

        Public Function Add(ByVal Control As ADXCommandBarControl) As Integer
            oControls.Add(Control)
            If oOfficeControls IsNot Nothing Then Control.Bind(oOfficeControls, Nothing)
            Return oControls.Count - 1
        End Function

        ''' <summary>Adds a control of the type before the 1-based position Before, unless its tag is there.</summary>
        Public Function Add(ByVal CtrlType As Type, ByVal ControlTag As String, ByVal Id As Integer, ByVal Before As Integer, ByVal Temporary As Boolean) As ADXCommandBarControl
            Dim oControl As ADXCommandBarControl = GetControlByControlTag(ControlTag, False)
            If oControl IsNot Nothing Then Return oControl
            oControl = CType(Activator.CreateInstance(CtrlType), ADXCommandBarControl)
            oControl.ControlTag = ControlTag
            oControl.Temporary = Temporary
            oControls.Insert(If(Before >= 1 AndAlso Before <= oControls.Count, Before - 1, oControls.Count), oControl)
            If oOfficeControls IsNot Nothing Then oControl.Bind(oOfficeControls, Before)
            Return oControl
        End Function

        Public Function GetControlByControlTag(ByVal ControlTag As String, ByVal Recursive As Boolean) As ADXCommandBarControl
            For Each oControl As ADXCommandBarControl In oControls
                If oControl.ControlTag = ControlTag Then Return oControl
                If Recursive AndAlso TypeOf oControl Is ADXCommandBarPopup Then
                    Dim oFound As ADXCommandBarControl = DirectCast(oControl, ADXCommandBarPopup).Controls.GetControlByControlTag(ControlTag, True)
                    If oFound IsNot Nothing Then Return oFound
                End If
            Next
            Return Nothing
        End Function

        Friend Sub Bind(ByVal OfficeControls As Office.CommandBarControls)
            oOfficeControls = OfficeControls
            For Each oControl As ADXCommandBarControl In oControls
                If Not oControl.IsBound Then oControl.Bind(OfficeControls, Nothing)
            Next
        End Sub
    End Class

    Public Class ADXCommandBarControl
        Inherits Component

        Private sCaption As String = ""
        Private bVisible As Boolean = True
        Private bBeginGroup As Boolean
        Private sTooltipText As String = ""
        Protected oOffice As Office.CommandBarControl

        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Public Property ControlTag As String
        Public Property Temporary As Boolean
        Public Property UpdateCounter As Integer
        ''' <summary>
        ''' These three item-type properties are only stored here; in Add-in Express they show or
        ''' enable the control according to the type of the selected Outlook item.
        ''' </summary>
        Public Property OlExplorerItemTypes As ADXOlExplorerItemTypes
        Public Property OlInspectorItemTypes As ADXOlInspectorItemTypes
        Public Property OlItemTypeAction As ADXOLItemTypeAction

        Public Property Caption As String
            Get
                Return sCaption
            End Get
            Set(ByVal value As String)
                sCaption = value
                If oOffice IsNot Nothing Then oOffice.Caption = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return bVisible
            End Get
            Set(ByVal value As Boolean)
                bVisible = value
                If oOffice IsNot Nothing Then oOffice.Visible = value
            End Set
        End Property

        Public Property BeginGroup As Boolean
            Get
                Return bBeginGroup
            End Get
            Set(ByVal value As Boolean)
                bBeginGroup = value
                If oOffice IsNot Nothing Then oOffice.BeginGroup = value
            End Set
        End Property

        Public Property TooltipText As String
            Get
                Return sTooltipText
            End Get
            Set(ByVal value As String)
                sTooltipText = value
                If oOffice IsNot Nothing Then oOffice.TooltipText = value
            End Set
        End Property

        Public ReadOnly Property AsButton As ADXCommandBarButton
            Get
                Return TryCast(Me, ADXCommandBarButton)
            End Get
        End Property

        Public ReadOnly Property AsDropDownList As ADXCommandBarDropDownList
            Get
                Return TryCast(Me, ADXCommandBarDropDownList)
            End Get
        End Property

        Public ReadOnly Property AsComboBox As ADXCommandBarComboBox
            Get
                Return TryCast(Me, ADXCommandBarComboBox)
            End Get
        End Property

        Public ReadOnly Property AsEdit As ADXCommandBarEdit
            Get
                Return TryCast(Me, ADXCommandBarEdit)
            End Get
        End Property

        Friend ReadOnly Property IsBound As Boolean
            Get
                Return oOffice IsNot Nothing
            End Get
        End Property

        Protected Overridable ReadOnly Property OfficeType As Office.MsoControlType
            Get
                Return Office.MsoControlType.msoControlButton
            End Get
        End Property

        ''' <summary>Creates the Office control in the host's controls and gives it this control's state.</summary>
        Friend Sub Bind(ByVal OfficeControls As Office.CommandBarControls, ByVal Before As Object)
            oOffice = OfficeControls.Add(OfficeType, Nothing, Nothing, Before, Temporary)
            oOffice.Caption = sCaption
            oOffice.Visible = bVisible
            oOffice.BeginGroup = bBeginGroup
            oOffice.TooltipText = sTooltipText
            OnBound()
        End Sub

        Protected Overridable Sub OnBound()
        End Sub
    End Class

    Public Class ADXCommandBarButton
        Inherits ADXCommandBarControl

        Public Event Click As ADXClick_EventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Image, ImageList, ImageTransparentColor, FaceID and Style are only stored and never
        ''' reach the Office button, so the host shows it without an icon, unlike Add-in Express,
        ''' which draws the button with them.
        ''' </summary>
        Public Property Image As Integer = -1
        Public Property ImageList As ImageList
        Public Property ImageTransparentColor As Color
        Public Property FaceID As Integer

        Public Property Style As ADXMsoButtonStyle

        Protected Overrides Sub OnBound()
            Dim oButton As Office.CommandBarButton = DirectCast(oOffice, Office.CommandBarButton)
            AddHandler oButton.Click, Sub(Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) RaiseEvent Click(Me)
        End Sub
    End Class

    ''' <summary>A list to pick from; Text is what the user picked.</summary>
    Public Class ADXCommandBarDropDownList
        Inherits ADXCommandBarControl

        Private ReadOnly oItems As New ADXItems(Me)
        Private sText As String = ""

        Public Event Change As ADXChange_EventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' DropDownWidth and Width are only stored and never passed to the Office control, so the
        ''' host gives the list its own default size, unlike Add-in Express, which sizes the control
        ''' with them.
        ''' </summary>
        Public Property DropDownWidth As Integer
        Public Property Width As Integer

        Public ReadOnly Property Items As ADXItems
            Get
                Return oItems
            End Get
        End Property

        Public Property Text As String
            Get
                Return If(oOffice Is Nothing, sText, DirectCast(oOffice, Office.CommandBarComboBox).Text)
            End Get
            Set(ByVal value As String)
                sText = value
                If oOffice IsNot Nothing Then DirectCast(oOffice, Office.CommandBarComboBox).Text = value
            End Set
        End Property

        Protected Overrides ReadOnly Property OfficeType As Office.MsoControlType
            Get
                Return Office.MsoControlType.msoControlDropdown
            End Get
        End Property

        Protected Overrides Sub OnBound()
            Dim oCombo As Office.CommandBarComboBox = DirectCast(oOffice, Office.CommandBarComboBox)
            oCombo.Text = sText
            For Each sItem As String In oItems.All
                oCombo.AddItem(sItem)
            Next
            AddHandler oCombo.Change, Sub(Ctrl As Office.CommandBarComboBox) RaiseEvent Change(Me)
        End Sub

        Friend ReadOnly Property OfficeComboBox As Office.CommandBarComboBox
            Get
                Return TryCast(oOffice, Office.CommandBarComboBox)
            End Get
        End Property
    End Class

    Public Class ADXCommandBarComboBox
        Inherits ADXCommandBarDropDownList

        Protected Overrides ReadOnly Property OfficeType As Office.MsoControlType
            Get
                Return Office.MsoControlType.msoControlComboBox
            End Get
        End Property
    End Class

    Public Class ADXCommandBarEdit
        Inherits ADXCommandBarDropDownList

        Protected Overrides ReadOnly Property OfficeType As Office.MsoControlType
            Get
                Return Office.MsoControlType.msoControlEdit
            End Get
        End Property
    End Class

    Public Class ADXCommandBarPopup
        Inherits ADXCommandBarControl

        Private ReadOnly oControls As New ADXBaseControlCollection

        Public ReadOnly Property Controls As ADXBaseControlCollection
            Get
                Return oControls
            End Get
        End Property

        Protected Overrides ReadOnly Property OfficeType As Office.MsoControlType
            Get
                Return Office.MsoControlType.msoControlPopup
            End Get
        End Property

        Protected Overrides Sub OnBound()
            oControls.Bind(DirectCast(oOffice, Office.CommandBarPopup).Controls)
        End Sub
    End Class

    ''' <summary>The items of a drop-down list, kept in step with the host's list.</summary>
    Public Class ADXItems
        Private ReadOnly oOwner As ADXCommandBarDropDownList
        Private ReadOnly oItems As New List(Of String)

        Friend Sub New(ByVal Owner As ADXCommandBarDropDownList)
            oOwner = Owner
        End Sub

        Public Function Add(ByVal Item As Object) As Integer
            oItems.Add(CStr(Item))
            If oOwner.OfficeComboBox IsNot Nothing Then oOwner.OfficeComboBox.AddItem(CStr(Item))
            Return oItems.Count - 1
        End Function

        Public Sub Clear()
            oItems.Clear()
            If oOwner.OfficeComboBox IsNot Nothing Then oOwner.OfficeComboBox.Clear()
        End Sub

        Friend ReadOnly Property All As List(Of String)
            Get
                Return oItems
            End Get
        End Property
    End Class

End Namespace
