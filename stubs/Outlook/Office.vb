' Stand-in for Office's command bars (Microsoft.Office.Core), which only Office itself provides: the
' bars and controls that the add-in and Add-in Express build, and that the host window shows.

Namespace Microsoft.Office.Core

    Public Enum MsoControlType
        msoControlButton = 1
        msoControlEdit = 2
        msoControlDropdown = 3
        msoControlComboBox = 4
        msoControlPopup = 10
    End Enum

    Public Enum MsoBarPosition
        msoBarLeft = 0
        msoBarTop = 1
        msoBarRight = 2
        msoBarBottom = 3
        msoBarFloating = 4
        msoBarPopup = 5
    End Enum

    ''' <summary>The command bars of an explorer, found by name; OnUpdate fires before they are shown.</summary>
    Public Class CommandBars
        Private ReadOnly oBars As New List(Of CommandBar)

        Public Event OnUpdate()

        Default Public ReadOnly Property Item(ByVal Name As String) As CommandBar
            Get
                Dim oBar As CommandBar = oBars.Find(Function(b) String.Equals(b.Name, Name, StringComparison.OrdinalIgnoreCase))
                If oBar Is Nothing Then Throw New ArgumentException("There is no command bar named " & Name)
                Return oBar
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return oBars.Count
            End Get
        End Property

        ''' <summary>
        ''' This stub accepts a name that another bar already has, and Item then returns the first
        ''' bar with that name. Office refuses to add a second bar of the same name.
        ''' </summary>
        Public Function Add(ByVal Name As String, Optional ByVal Position As MsoBarPosition = MsoBarPosition.msoBarTop, Optional ByVal MenuBar As Boolean = False, Optional ByVal Temporary As Boolean = False) As CommandBar
            Dim oBar As New CommandBar(Me, Name, Position)
            oBars.Add(oBar)
            Return oBar
        End Function

        Friend ReadOnly Property All As List(Of CommandBar)
            Get
                Return oBars
            End Get
        End Property

        Friend Sub Remove(ByVal Bar As CommandBar)
            oBars.Remove(Bar)
        End Sub

        Friend Sub FireUpdate()
            RaiseEvent OnUpdate()
        End Sub
    End Class

    Public Class CommandBar
        Private ReadOnly oOwner As CommandBars
        Private ReadOnly sName As String
        Private ReadOnly oControls As New CommandBarControls

        Friend Sub New(ByVal Owner As CommandBars, ByVal Name As String, ByVal Position As MsoBarPosition)
            oOwner = Owner
            sName = Name
            Me.Position = Position
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return sName
            End Get
        End Property

        Public ReadOnly Property Controls As CommandBarControls
            Get
                Return oControls
            End Get
        End Property

        Public Property Position As MsoBarPosition
        ''' <summary>
        ''' A new bar starts out visible in this stub. In Office, a bar that CommandBars.Add creates
        ''' stays hidden until Visible is set to True.
        ''' </summary>
        Public Property Visible As Boolean = True

        Public Sub Delete()
            oOwner.Remove(Me)
        End Sub
    End Class

    ''' <summary>The controls of a bar or popup, 1-based as Office's are.</summary>
    Public Class CommandBarControls
        Private ReadOnly oControls As New List(Of CommandBarControl)

        Public ReadOnly Property Count As Integer
            Get
                Return oControls.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As CommandBarControl
            Get
                Return oControls(Index - 1)
            End Get
        End Property

        ''' <summary>Adds a control of the given type before the 1-based position Before, or last.</summary>
        Public Function Add(ByVal Type As MsoControlType, Optional ByVal Id As Object = Nothing, Optional ByVal Parameter As Object = Nothing, Optional ByVal Before As Object = Nothing, Optional ByVal Temporary As Object = Nothing) As CommandBarControl
            ' This stub ignores Id, so every control comes back blank. In Office, an Id adds a
            ' copy of that built-in control, with its caption and action.
            Dim oControl As CommandBarControl
            Select Case Type
                Case MsoControlType.msoControlButton
                    oControl = New CommandBarButton
                Case MsoControlType.msoControlPopup
                    oControl = New CommandBarPopup
                Case Else
                    oControl = New CommandBarComboBox
            End Select
            oControl.Type = Type
            Dim nBefore As Integer = If(Before Is Nothing OrElse TypeOf Before Is System.Reflection.Missing, 0, CInt(Before))
            If nBefore >= 1 AndAlso nBefore <= oControls.Count Then
                oControls.Insert(nBefore - 1, oControl)
            Else
                oControls.Add(oControl)
            End If
            Return oControl
        End Function


        Friend ReadOnly Property All As List(Of CommandBarControl)
            Get
                Return oControls
            End Get
        End Property
    End Class

    Public Class CommandBarControl
        Public Property Caption As String = ""
        Public Property TooltipText As String = ""
        Public Property Visible As Boolean = True
        Public Property Enabled As Boolean = True
        Public Property BeginGroup As Boolean
        Public Property Type As MsoControlType

        ''' <summary>Does what a user's click on the control does.</summary>
        Public Overridable Sub Execute()
        End Sub
    End Class

    Public Delegate Sub _CommandBarButtonEvents_ClickEventHandler(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)
    Public Delegate Sub _CommandBarComboBoxEvents_ChangeEventHandler(ByVal Ctrl As CommandBarComboBox)

    Public Class CommandBarButton
        Inherits CommandBarControl

        Public Event Click As _CommandBarButtonEvents_ClickEventHandler

        Public Overrides Sub Execute()
            If Me.Enabled Then RaiseEvent Click(Me, False)
        End Sub
    End Class

    ''' <summary>A drop-down list, combo box or edit; Execute tells its handlers the text changed.</summary>
    Public Class CommandBarComboBox
        Inherits CommandBarControl

        Private ReadOnly oItems As New List(Of String)

        Public Event Change As _CommandBarComboBoxEvents_ChangeEventHandler

        Public Property Text As String = ""

        Public ReadOnly Property ListCount As Integer
            Get
                Return oItems.Count
            End Get
        End Property

        Public ReadOnly Property List(ByVal Index As Integer) As String
            Get
                Return oItems(Index - 1)
            End Get
        End Property

        Public Sub AddItem(ByVal Text As String)
            oItems.Add(Text)
        End Sub

        Public Sub Clear()
            oItems.Clear()
            Text = ""
        End Sub

        Public Overrides Sub Execute()
            If Me.Enabled Then RaiseEvent Change(Me)
        End Sub
    End Class

    Public Class CommandBarPopup
        Inherits CommandBarControl

        Private ReadOnly oControls As New CommandBarControls

        Public ReadOnly Property Controls As CommandBarControls
            Get
                Return oControls
            End Get
        End Property
    End Class

End Namespace
