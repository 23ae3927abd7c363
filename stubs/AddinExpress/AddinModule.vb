' Stand-in for Add-in Express (commercial, not to be had here): the base of an Office add-in
' module. The host calls OnConnection and OnStartupComplete as Office does; the module then builds
' its command bars in the host's explorer and hooks its Outlook events.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace AddinExpress.MSO

    Public Enum ADXOfficeHostApp
        ohaOutlook = 4
    End Enum

    Public Delegate Sub ADXClick_EventHandler(ByVal sender As Object)
    Public Delegate Sub ADXChange_EventHandler(ByVal sender As Object)

    Public Class ADXAddinModule
        Inherits Component

        Private Shared oCurrentInstance As ADXAddinModule
        Private oHostApplication As Object

        Public Event AddinStartupComplete(ByVal sender As Object, ByVal e As EventArgs)

        Public Sub New()
            oCurrentInstance = Me
        End Sub

        ''' <summary>The module Office loaded last.</summary>
        Public Shared ReadOnly Property CurrentInstance As ADXAddinModule
            Get
                Return oCurrentInstance
            End Get
        End Property

        Public ReadOnly Property HostApplication As Object
            Get
                Return oHostApplication
            End Get
        End Property

        Public Property AddinName As String
        Public Property PageTitle As String
        Public Property PageType As String
        Public Property SupportedApps As ADXOfficeHostApp

        ''' <summary>The command bars FindCommandBarObj looks in.</summary>
        Public Property CommandBarsObj As Object

        Public Overridable Function GetContainer() As IContainer
            Return Nothing
        End Function

        Public Function FindCommandBarObj(ByVal Name As String) As Office.CommandBar
            Dim oBars As Office.CommandBars = TryCast(CommandBarsObj, Office.CommandBars)
            If oBars Is Nothing Then Return Nothing
            Return oBars.All.Find(Function(b) String.Equals(b.Name, Name, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>Called as Office connects the add-in: the module's bars and events join the host.</summary>
        Public Sub OnConnection(ByVal Application As Object)
            oHostApplication = Application
            Dim oContainer As IContainer = GetContainer()
            If oContainer Is Nothing Then Exit Sub
            Dim oExplorer As OL.Explorer = CType(Application, OL._Application).ActiveExplorer()
            For Each oComponent As IComponent In oContainer.Components
                If TypeOf oComponent Is ADXCommandBar Then DirectCast(oComponent, ADXCommandBar).Install(oExplorer.CommandBars)
                If TypeOf oComponent Is ADXOutlookAppEvents Then DirectCast(oComponent, ADXOutlookAppEvents).Attach(oExplorer)
            Next
        End Sub

        Public Sub OnStartupComplete()
            RaiseEvent AddinStartupComplete(Me, EventArgs.Empty)
        End Sub

        Public Sub OnDisconnection()
            UninstallControls()
        End Sub

        ''' <summary>Takes the module's own bars out of the host.</summary>
        Public Overridable Sub UninstallControls()
            Dim oContainer As IContainer = GetContainer()
            If oContainer Is Nothing Then Exit Sub
            For Each oBar As ADXCommandBar In oContainer.Components.OfType(Of ADXCommandBar)()
                oBar.Uninstall()
            Next
        End Sub

        ''' <summary>Records the add-in, by its ProgId and file, among the add-ins Office loads.</summary>
        Public Shared Sub ADXRegister(ByVal t As Type)
            ' Unlike Add-in Express, which records the add-in in the Windows registry for Office
            ' to load, this stub only writes a line of ProgId, a tab and the assembly path to a
            ' text file under the user's application data folder, first dropping any line for the
            ' same ProgId so that a second call still leaves one entry.
            Dim sLines As List(Of String) = RegisteredLines().Where(Function(l) Not l.StartsWith(ProgIdOf(t) & vbTab)).ToList()
            sLines.Add(ProgIdOf(t) & vbTab & t.Assembly.Location)
            Directory.CreateDirectory(Path.GetDirectoryName(RegistryFile))
            File.WriteAllLines(RegistryFile, sLines)
        End Sub

        Public Shared Sub ADXUnregister(ByVal t As Type)
            ' Unregistering likewise only rewrites that text file without the type's line, where
            ' Add-in Express removes its registry entries; with no file yet, an empty file is
            ' written.
            File.WriteAllLines(RegistryFile, RegisteredLines().Where(Function(l) Not l.StartsWith(ProgIdOf(t) & vbTab)))
        End Sub

        Private Shared ReadOnly Property RegistryFile As String
            Get
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "AddinExpress", "Addins.txt")
            End Get
        End Property

        Private Shared Function RegisteredLines() As IEnumerable(Of String)
            Return If(File.Exists(RegistryFile), File.ReadAllLines(RegistryFile), New String() {})
        End Function

        Private Shared Function ProgIdOf(ByVal t As Type) As String
            Dim oProgId As ProgIdAttribute = CType(Attribute.GetCustomAttribute(t, GetType(ProgIdAttribute)), ProgIdAttribute)
            Return If(oProgId Is Nothing, t.FullName, oProgId.Value)
        End Function
    End Class

    ''' <summary>Raises the Outlook events the add-in handles.</summary>
    Public Class ADXOutlookAppEvents
        Inherits Component

        Private oExplorer As OL.Explorer

        Public Event CommandBarsUpdate(ByVal sender As Object, ByVal e As EventArgs)
        Public Event ExplorerFolderSwitch(ByVal sender As Object, ByVal explorer As Object)

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Friend Sub Attach(ByVal Explorer As OL.Explorer)
            oExplorer = Explorer
            AddHandler Explorer.FolderSwitch, Sub() RaiseEvent ExplorerFolderSwitch(Me, oExplorer)
            AddHandler Explorer.CommandBars.OnUpdate, Sub() RaiseEvent CommandBarsUpdate(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>The base of an Outlook options page.</summary>
    Public Class ADXOlPropertyPage
        Inherits System.Windows.Forms.UserControl

        Public Property Caption As String
    End Class

End Namespace
