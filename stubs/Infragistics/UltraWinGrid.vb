' Stand-in for the Infragistics WinForms controls (commercial, not to be had here): the grid of
' Infragistics.Win.UltraWinGrid, drawn by a WinForms DataGridView. It shows the first table of its
' DataSource, keeps the rows, columns and cells the callers read (keys found whatever their case),
' writes the user's edits back to the table and raises the grid's events.
Imports System.ComponentModel
Imports System.Collections.Generic

Namespace Infragistics.Win.UltraWinGrid

    Public Enum AllowAddNew
        [Default]
        No
        Yes
        TemplateOnTop
    End Enum

    Public Enum AutoFitStyle
        None
        ResizeAllColumns
    End Enum

    Public Enum ColumnStyle
        [Default]
        CheckBox
        Button
        Image
    End Enum

    Public Enum ButtonDisplayStyle
        [Default]
        Always
        WhenRowIsActive
    End Enum

    Public Enum CellClickAction
        [Default]
        CellSelect
        RowSelect
    End Enum

    Public Enum SelectType
        [Default]
        None
        [Single]
    End Enum

    Public Class UltraGrid
        Inherits UserControl
        Implements ISupportInitialize

        Public Event InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs)
        Public Event InitializeRow(ByVal sender As Object, ByVal e As InitializeRowEventArgs)
        Public Event BeforeRowInsert(ByVal sender As Object, ByVal e As BeforeRowInsertEventArgs)
        Public Event BeforeRowsDeleted(ByVal sender As Object, ByVal e As BeforeRowsDeletedEventArgs)
        Public Event ClickCellButton(ByVal sender As Object, ByVal e As CellEventArgs)

        Private ReadOnly oLayout As New UltraGridLayout
        Private ReadOnly oRows As New RowsCollection
        Private ReadOnly dgvView As New DataGridView
        Private ReadOnly lblCaption As New Label
        Private ReadOnly btnAddNew As New Button
        Private oDataSource As Object
        Private oTable As DataTable
        Private oActiveRow As UltraGridRow
        Private oPendingAddRow As UltraGridRow
        Private bRendering As Boolean

        Public Sub New()
            dgvView.Dock = DockStyle.Fill
            dgvView.AllowUserToAddRows = False
            dgvView.AllowUserToDeleteRows = False
            dgvView.RowHeadersVisible = False
            lblCaption.Dock = DockStyle.Top
            lblCaption.Visible = False
            btnAddNew.Dock = DockStyle.Top
            btnAddNew.Visible = False
            Me.Controls.Add(dgvView)
            Me.Controls.Add(btnAddNew)
            Me.Controls.Add(lblCaption)
            AddHandler dgvView.CellValueChanged, AddressOf View_CellValueChanged
            AddHandler dgvView.CurrentCellDirtyStateChanged, AddressOf View_CurrentCellDirtyStateChanged
            AddHandler dgvView.CellContentClick, AddressOf View_CellContentClick
            AddHandler dgvView.CurrentCellChanged, AddressOf View_CurrentCellChanged
            AddHandler dgvView.RowLeave, AddressOf View_RowLeave
            AddHandler dgvView.Leave, AddressOf View_Leave
            AddHandler btnAddNew.Click, AddressOf AddNew_Click
        End Sub

        Public ReadOnly Property DisplayLayout As UltraGridLayout
            Get
                Return oLayout
            End Get
        End Property

        Public ReadOnly Property Rows As RowsCollection
            Get
                Return oRows
            End Get
        End Property

        Public ReadOnly Property ActiveRow As UltraGridRow
            Get
                Return oActiveRow
            End Get
        End Property

        Public Property UseOsThemes As DefaultableBoolean

        ''' <summary>The caption shown above the rows.</summary>
        <Browsable(True)>
        Public Overrides Property Text As String
            Get
                Return lblCaption.Text
            End Get
            Set(ByVal value As String)
                lblCaption.Text = value
                lblCaption.Visible = Not String.IsNullOrEmpty(value)
            End Set
        End Property

        ''' <summary>
        ''' A DataTable, or a DataSet whose first table is shown. Setting it rebuilds the columns,
        ''' raises InitializeLayout, then InitializeRow for every row.
        ''' </summary>
        Public Property DataSource As Object
            Get
                Return oDataSource
            End Get
            Set(ByVal value As Object)
                oDataSource = value
                ' A DataSet gives only its first table here, with no child bands for its
                ' relations, where UltraGrid builds a band for each relation.
                oTable = If(TypeOf value Is DataSet, DirectCast(value, DataSet).Tables(0), TryCast(value, DataTable))
                oPendingAddRow = Nothing
                oActiveRow = Nothing
                Dim oBand As UltraGridBand = oLayout.Bands(0)
                oBand.Columns.Clear()
                oRows.Clear()
                If oTable IsNot Nothing Then
                    For Each oColumn As DataColumn In oTable.Columns
                        Dim oGridColumn As UltraGridColumn = oBand.Columns.Add(oColumn.ColumnName)
                        oGridColumn.IsBound = True
                        oGridColumn.Hidden = (oColumn.ColumnMapping = MappingType.Hidden)
                    Next
                    RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(oLayout))
                    ' Rows are read from the table only here, so rows that code adds to or deletes
                    ' from the table later, outside the grid, do not show until DataSource is set
                    ' again, where UltraGrid follows the changes of the list it is bound to.
                    For Each oView As DataRowView In oTable.DefaultView
                        oRows.Add(New UltraGridRow(Me, oView.Row, False))
                    Next
                    For Each oRow As UltraGridRow In oRows.ToArray()
                        RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(oRow))
                    Next
                End If
                Render()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private ReadOnly Property HasTemplateRow As Boolean
            Get
                Return oLayout.Override.AllowAddNew = UltraWinGrid.AllowAddNew.TemplateOnTop AndAlso oTable IsNot Nothing
            End Get
        End Property

        ''' <summary>Removes a row after BeforeRowsDeleted lets it go and, when asked, the user agrees.</summary>
        Friend Sub DeleteRow(ByVal oRow As UltraGridRow, ByVal bDisplayPrompt As Boolean)
            Dim e As New BeforeRowsDeletedEventArgs(bDisplayPrompt)
            RaiseEvent BeforeRowsDeleted(Me, e)
            If e.Cancel Then Exit Sub
            If e.DisplayPromptMsg AndAlso MessageBox.Show("You have selected 1 row for deletion." & vbCrLf & "Choose Yes to delete the row or No to exit.", "Delete Rows", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
            If oRow.IsAddRow Then
                oPendingAddRow = Nothing
            ElseIf oRow.ListObject.RowState <> DataRowState.Detached Then
                oRow.ListObject.Delete()
            End If
            oRows.Remove(oRow)
            If oActiveRow Is oRow Then oActiveRow = Nothing
            RequestRender()
        End Sub

        ''' <summary>Called by a row when one of its cells changes; the row is initialised again.</summary>
        Friend Sub OnCellChanged(ByVal oRow As UltraGridRow)
            If Not bRendering AndAlso oRows.Contains(oRow) Then
                RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(oRow))
                RequestRender()
            End If
        End Sub

        Private Sub RequestRender()
            If Me.IsHandleCreated Then
                Me.BeginInvoke(New MethodInvoker(AddressOf Render))
            Else
                Render()
            End If
        End Sub

        ''' <summary>Draws the columns and rows of the model into the DataGridView.</summary>
        Private Sub Render()
            bRendering = True
            Try
                dgvView.Rows.Clear()
                dgvView.Columns.Clear()
                Dim oBand As UltraGridBand = oLayout.Bands(0)
                btnAddNew.Visible = oTable IsNot Nothing AndAlso oLayout.Override.AllowAddNew = UltraWinGrid.AllowAddNew.Yes
                btnAddNew.Text = If(String.IsNullOrEmpty(oBand.AddButtonCaption), "Add", oBand.AddButtonCaption)
                dgvView.ColumnHeadersVisible = oBand.ColHeadersVisible
                dgvView.AutoSizeColumnsMode = If(oLayout.AutoFitStyle = AutoFitStyle.ResizeAllColumns, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
                For Each oColumn As UltraGridColumn In oBand.Columns
                    Dim oViewColumn As DataGridViewColumn
                    Select Case oColumn.Style
                        ' An Image column is drawn here as a button whose text is the column key,
                        ' so the cell's image is never shown, where UltraGrid draws the image in
                        ' the cell.
                        Case ColumnStyle.Button, ColumnStyle.Image
                            oViewColumn = New DataGridViewButtonColumn With {.Text = oColumn.Key, .UseColumnTextForButtonValue = True}
                        Case ColumnStyle.CheckBox
                            oViewColumn = New DataGridViewCheckBoxColumn
                        Case Else
                            If oColumn.IsBound AndAlso oTable.Columns(oColumn.Key).DataType Is GetType(Boolean) Then
                                oViewColumn = New DataGridViewCheckBoxColumn
                            Else
                                oViewColumn = New DataGridViewTextBoxColumn
                            End If
                    End Select
                    oViewColumn.Name = oColumn.Key
                    oViewColumn.HeaderText = If(oColumn.Header.Caption, oColumn.Key)
                    oViewColumn.Visible = Not oColumn.Hidden
                    oViewColumn.ReadOnly = Not oColumn.IsBound
                    If oColumn.Width > 0 Then
                        oViewColumn.Width = Math.Max(oColumn.Width, 5)
                        oViewColumn.FillWeight = oViewColumn.Width
                    End If
                    dgvView.Columns.Add(oViewColumn)
                Next
                If dgvView.Columns.Count = 0 Then Exit Sub
                If HasTemplateRow Then
                    Dim nTemplate As Integer = dgvView.Rows.Add()
                    If oPendingAddRow IsNot Nothing Then ShowRow(nTemplate, oPendingAddRow)
                End If
                For Each oRow As UltraGridRow In oRows
                    ShowRow(dgvView.Rows.Add(), oRow)
                    If oRow Is oActiveRow Then dgvView.CurrentCell = FirstVisibleCell(dgvView.Rows(dgvView.Rows.Count - 1))
                Next
            Finally
                bRendering = False
            End Try
        End Sub

        Private Sub ShowRow(ByVal nIndex As Integer, ByVal oRow As UltraGridRow)
            Dim oViewRow As DataGridViewRow = dgvView.Rows(nIndex)
            oViewRow.Tag = oRow
            For Each oColumn As UltraGridColumn In oLayout.Bands(0).Columns
                If oColumn.IsBound Then
                    Dim oValue As Object = oRow.Cells(oColumn.Key).Value
                    oViewRow.Cells(oColumn.Key).Value = If(IsDBNull(oValue), Nothing, oValue)
                End If
            Next
        End Sub

        Private Function FirstVisibleCell(ByVal oViewRow As DataGridViewRow) As DataGridViewCell
            For Each oCell As DataGridViewCell In oViewRow.Cells
                If oCell.Visible Then Return oCell
            Next
            Return Nothing
        End Function

        Private Sub View_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' Check boxes commit at once, as the grid's own check cells do.
            If TypeOf dgvView.CurrentCell Is DataGridViewCheckBoxCell Then dgvView.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Sub

        ''' <summary>
        ''' A typed value goes back to its row. Typing into the template row starts an add row,
        ''' which joins the table when the user leaves it.
        ''' </summary>
        Private Sub View_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If bRendering OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            Dim oViewRow As DataGridViewRow = dgvView.Rows(e.RowIndex)
            Dim sKey As String = dgvView.Columns(e.ColumnIndex).Name
            Dim oValue As Object = oViewRow.Cells(e.ColumnIndex).Value
            Dim oRow As UltraGridRow = TryCast(oViewRow.Tag, UltraGridRow)
            If oRow Is Nothing Then
                If Not HasTemplateRow OrElse e.RowIndex <> 0 Then Exit Sub
                Dim oNewRow As DataRow = oTable.NewRow()
                oRow = New UltraGridRow(Me, oNewRow, True)
                oViewRow.Tag = oRow
                oPendingAddRow = oRow
                oRow.SetValue(sKey, oValue)
                RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(oRow))
            ElseIf oRow.IsAddRow Then
                oRow.SetValue(sKey, oValue)
            Else
                oRow.Cells(sKey).Value = oValue
            End If
        End Sub

        Private Sub View_RowLeave(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            ' After the cell being left has given its value to the row.
            If Not bRendering AndAlso oPendingAddRow IsNot Nothing Then Me.BeginInvoke(New MethodInvoker(AddressOf CommitAddRowIfLeft))
        End Sub

        ''' <summary>Mono raises RowLeave for Tab within the row too: the add row joins only once another row is current.</summary>
        Private Sub CommitAddRowIfLeft()
            If dgvView.CurrentRow Is Nothing OrElse dgvView.CurrentRow.Tag IsNot oPendingAddRow Then CommitAddRow()
        End Sub

        Private Sub View_Leave(ByVal sender As Object, ByVal e As EventArgs)
            If dgvView.IsCurrentCellInEditMode Then dgvView.EndEdit()
            CommitAddRow()
        End Sub

        ''' <summary>The pending add row joins the table and is initialised as an ordinary row.</summary>
        Private Sub CommitAddRow()
            Dim oRow As UltraGridRow = oPendingAddRow
            If oRow Is Nothing Then Exit Sub
            oPendingAddRow = Nothing
            oTable.Rows.Add(oRow.ListObject)
            oRow.IsAddRow = False
            oRows.Add(oRow)
            RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(oRow))
            RequestRender()
        End Sub

        Private Sub View_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
            If bRendering Then Exit Sub
            oActiveRow = If(dgvView.CurrentRow Is Nothing, Nothing, TryCast(dgvView.CurrentRow.Tag, UltraGridRow))
        End Sub

        Private Sub View_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse Not TypeOf dgvView.Columns(e.ColumnIndex) Is DataGridViewButtonColumn Then Exit Sub
            Dim oRow As UltraGridRow = TryCast(dgvView.Rows(e.RowIndex).Tag, UltraGridRow)
            If oRow Is Nothing Then Exit Sub
            oActiveRow = oRow
            RaiseEvent ClickCellButton(Me, New CellEventArgs(oRow.Cells(dgvView.Columns(e.ColumnIndex).Name)))
        End Sub

        ''' <summary>The add button asks BeforeRowInsert; unless cancelled, a new row joins the table.</summary>
        Private Sub AddNew_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim oArgs As New BeforeRowInsertEventArgs
            RaiseEvent BeforeRowInsert(Me, oArgs)
            If oArgs.Cancel OrElse oTable Is Nothing Then Exit Sub
            Dim oNewRow As DataRow = oTable.NewRow()
            oTable.Rows.Add(oNewRow)
            Dim oRow As New UltraGridRow(Me, oNewRow, False)
            oRows.Add(oRow)
            oActiveRow = oRow
            RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(oRow))
            RequestRender()
        End Sub

    End Class

    Public Class UltraGridLayout
        Private ReadOnly oBands As New BandsCollection
        Private ReadOnly oOverride As New UltraGridOverride
        Private ReadOnly oBandsSerializer As New BandsSerializer(oBands)

        Public Sub New()
            oBands.Add(New UltraGridBand)
        End Sub

        ''' <summary>Takes the band the designer made as the grid's band.</summary>
        Public ReadOnly Property BandsSerializer As BandsSerializer
            Get
                Return oBandsSerializer
            End Get
        End Property

        Public Property AddNewBox As New AddNewBox
        Public Property GroupByBox As New GroupByBox
        Public Property Appearance As Appearance
        Public Property CaptionAppearance As Appearance
        ''' <summary>
        ''' CaptionVisible is never read: the caption shows whenever Text is not empty, where
        ''' UltraGrid hides it when this is False.
        ''' </summary>
        Public Property CaptionVisible As DefaultableBoolean
        Public Property FixedHeaderOffImage As Image
        Public Property FixedHeaderOnImage As Image
        Public Property FixedRowOffImage As Image
        Public Property FixedRowOnImage As Image
        Public Property ScrollBarLook As UltraWinScrollBar.ScrollBarLook

        Public ReadOnly Property Bands As BandsCollection
            Get
                Return oBands
            End Get
        End Property

        Public ReadOnly Property Override As UltraGridOverride
            Get
                Return oOverride
            End Get
        End Property

        Public Property AutoFitStyle As AutoFitStyle
    End Class

    ''' <summary>
    ''' Of this class only AllowAddNew of the layout's Override is ever read; the band's Override,
    ''' AllowUpdate, AllowDelete, CellClickAction, the select types and every appearance are stored
    ''' without effect, where UltraGrid applies them, so bound cells stay editable here even with
    ''' AllowUpdate False.
    ''' </summary>
    Public Class UltraGridOverride
        Public Property AllowAddNew As AllowAddNew
        Public Property CellClickAction As CellClickAction
        Public Property AllowDelete As DefaultableBoolean
        Public Property AllowUpdate As DefaultableBoolean
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property BorderStyleHeader As UIElementBorderStyle
        Public Property BorderStyleRow As UIElementBorderStyle
        Public Property ButtonStyle As UIElementButtonStyle
        Public Property HeaderStyle As HeaderStyle
        Public Property RowSelectors As DefaultableBoolean
        Public Property SelectTypeCell As SelectType
        Public Property SelectTypeCol As SelectType
        Public Property SelectTypeRow As SelectType
        Public Property ActiveRowAppearance As Appearance
        Public Property CardAreaAppearance As Appearance
        Public Property CellAppearance As Appearance
        Public Property CellButtonAppearance As Appearance
        Public Property FilterCellAppearance As Appearance
        Public Property FilterClearButtonAppearance As Appearance
        Public Property FilterRowPromptAppearance As Appearance
        Public Property HeaderAppearance As Appearance
        Public Property RowAlternateAppearance As Appearance
        Public Property RowAppearance As Appearance
        Public Property RowSelectorAppearance As Appearance
        Public Property SelectedCellAppearance As Appearance
        Public Property SelectedRowAppearance As Appearance
    End Class

    Public Class AddNewBox
        Public Property Appearance As Appearance
        Public Property ButtonAppearance As Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property ButtonConnectorColor As Color
        Public Property ButtonStyle As UIElementButtonStyle
        Public Property Hidden As Boolean = True
        Public Property Prompt As String
    End Class

    Public Class GroupByBox
        Public Property Appearance As Appearance
        Public Property ButtonBorderStyle As UIElementBorderStyle
    End Class

    Public Class BandsSerializer
        Private ReadOnly oBands As BandsCollection

        Friend Sub New(ByVal Bands As BandsCollection)
            oBands = Bands
        End Sub

        ''' <summary>
        ''' Each call replaces band 0 instead of adding a band, so of several bands handed over by
        ''' designer code the last one wins and one band is all the grid ever has, where UltraGrid
        ''' adds each band.
        ''' </summary>
        Public Sub Add(ByVal Band As UltraGridBand)
            oBands(0) = Band
        End Sub
    End Class

    Public Class BandsCollection
        Inherits List(Of UltraGridBand)
    End Class

    Public Class UltraGridBand
        Private ReadOnly oColumns As New ColumnsCollection
        Private ReadOnly oOverride As New UltraGridOverride
        Private ReadOnly oHeader As New ColumnHeader

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Key and ParentIndex are ignored, so a band made this way has no key and no parent band,
        ''' unlike UltraGrid.
        ''' </summary>
        Public Sub New(ByVal Key As String, ByVal ParentIndex As Integer)
        End Sub

        Public ReadOnly Property Header As ColumnHeader
            Get
                Return oHeader
            End Get
        End Property

        Public Property GroupHeadersVisible As Boolean

        Public ReadOnly Property Columns As ColumnsCollection
            Get
                Return oColumns
            End Get
        End Property

        Public ReadOnly Property Override As UltraGridOverride
            Get
                Return oOverride
            End Get
        End Property

        Public Property ColHeadersVisible As Boolean = True
        Public Property AddButtonCaption As String
    End Class

    ''' <summary>The band's columns, found by key whatever its case, or by position.</summary>
    Public Class ColumnsCollection
        Inherits List(Of UltraGridColumn)

        Default Public Overloads ReadOnly Property Item(ByVal Key As String) As UltraGridColumn
            Get
                Dim oColumn As UltraGridColumn = Me.Find(Function(c) String.Equals(c.Key, Key, StringComparison.OrdinalIgnoreCase))
                If oColumn Is Nothing Then Throw New ArgumentException("Key not found: " & Key, "Key")
                Return oColumn
            End Get
        End Property

        Default Public Overloads ReadOnly Property Item(ByVal Index As Integer) As UltraGridColumn
            Get
                Return MyBase.Item(Index)
            End Get
        End Property

        ''' <summary>Adds an unbound column with the given key.</summary>
        Public Overloads Function Add(ByVal Key As String) As UltraGridColumn
            If Me.Exists(Function(c) String.Equals(c.Key, Key, StringComparison.OrdinalIgnoreCase)) Then Throw New ArgumentException("Key already exists: " & Key, "Key")
            Dim oColumn As New UltraGridColumn(Key)
            MyBase.Add(oColumn)
            Return oColumn
        End Function
    End Class

    Public Class UltraGridColumn
        Private ReadOnly sKey As String
        Private ReadOnly oHeader As New ColumnHeader

        Friend Sub New(ByVal Key As String)
            sKey = Key
        End Sub

        Public ReadOnly Property Key As String
            Get
                Return sKey
            End Get
        End Property

        Public ReadOnly Property Header As ColumnHeader
            Get
                Return oHeader
            End Get
        End Property

        Public Property Hidden As Boolean
        Public Property Width As Integer
        Public Property Style As ColumnStyle
        ''' <summary>
        ''' ButtonDisplayStyle is stored but never read, so button cells always show their button,
        ''' where UltraGrid with WhenRowIsActive shows it only on the active row.
        ''' </summary>
        Public Property ButtonDisplayStyle As ButtonDisplayStyle
        Friend Property IsBound As Boolean
    End Class

    Public Class ColumnHeader
        Public Property Caption As String
    End Class

    Public Class RowsCollection
        Inherits List(Of UltraGridRow)
    End Class

    ''' <summary>A row of the grid over one DataRow of its table.</summary>
    Public Class UltraGridRow
        Private ReadOnly oGrid As UltraGrid
        Private ReadOnly oDataRow As DataRow
        Private ReadOnly oCells As CellsCollection
        Private ReadOnly oUnbound As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal Grid As UltraGrid, ByVal Row As DataRow, ByVal AddRow As Boolean)
            oGrid = Grid
            oDataRow = Row
            IsAddRow = AddRow
            oCells = New CellsCollection(Me)
        End Sub

        Public Property IsAddRow As Boolean

        Friend ReadOnly Property ListObject As DataRow
            Get
                Return oDataRow
            End Get
        End Property

        Public ReadOnly Property Cells As CellsCollection
            Get
                Return oCells
            End Get
        End Property

        Public ReadOnly Property Activated As Boolean
            Get
                Return oGrid.ActiveRow Is Me
            End Get
        End Property

        Public Sub Delete(Optional ByVal DisplayPrompt As Boolean = True)
            oGrid.DeleteRow(Me, DisplayPrompt)
        End Sub

        Friend ReadOnly Property Grid As UltraGrid
            Get
                Return oGrid
            End Get
        End Property

        Friend Function GetValue(ByVal Key As String) As Object
            If oDataRow.Table.Columns.Contains(Key) Then Return oDataRow(Key)
            Dim oValue As Object = Nothing
            oUnbound.TryGetValue(Key, oValue)
            Return oValue
        End Function

        Friend Sub SetValue(ByVal Key As String, ByVal Value As Object)
            If oDataRow.Table.Columns.Contains(Key) Then
                oDataRow(Key) = If(Value Is Nothing, DBNull.Value, Value)
            Else
                oUnbound(Key) = Value
            End If
        End Sub
    End Class

    ''' <summary>The cells of a row, found by column key whatever its case, or by position.</summary>
    Public Class CellsCollection
        Private ReadOnly oRow As UltraGridRow
        Private ReadOnly oCells As New Dictionary(Of String, UltraGridCell)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal Row As UltraGridRow)
            oRow = Row
        End Sub

        Default Public ReadOnly Property Item(ByVal Key As String) As UltraGridCell
            Get
                Dim oColumn As UltraGridColumn = oRow.Grid.DisplayLayout.Bands(0).Columns(Key)
                Dim oCell As UltraGridCell = Nothing
                If Not oCells.TryGetValue(oColumn.Key, oCell) Then
                    oCell = New UltraGridCell(oRow, oColumn)
                    oCells(oColumn.Key) = oCell
                End If
                Return oCell
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As UltraGridCell
            Get
                Return Me.Item(oRow.Grid.DisplayLayout.Bands(0).Columns(Index).Key)
            End Get
        End Property
    End Class

    Public Class UltraGridCell
        Private ReadOnly oRow As UltraGridRow
        Private ReadOnly oColumn As UltraGridColumn

        Friend Sub New(ByVal Row As UltraGridRow, ByVal Column As UltraGridColumn)
            oRow = Row
            oColumn = Column
        End Sub

        Public ReadOnly Property Row As UltraGridRow
            Get
                Return oRow
            End Get
        End Property

        Public ReadOnly Property Column As UltraGridColumn
            Get
                Return oColumn
            End Get
        End Property

        Public Property ButtonAppearance As New Appearance

        Public Property Value As Object
            Get
                Return oRow.GetValue(oColumn.Key)
            End Get
            Set(ByVal value As Object)
                oRow.SetValue(oColumn.Key, value)
                oRow.Grid.OnCellChanged(oRow)
            End Set
        End Property
    End Class

    Public Class InitializeLayoutEventArgs
        Inherits EventArgs

        Private ReadOnly oLayout As UltraGridLayout

        Public Sub New(ByVal Layout As UltraGridLayout)
            oLayout = Layout
        End Sub

        Public ReadOnly Property Layout As UltraGridLayout
            Get
                Return oLayout
            End Get
        End Property
    End Class

    Public Class InitializeRowEventArgs
        Inherits EventArgs

        Private ReadOnly oRow As UltraGridRow

        Public Sub New(ByVal Row As UltraGridRow)
            oRow = Row
        End Sub

        Public ReadOnly Property Row As UltraGridRow
            Get
                Return oRow
            End Get
        End Property
    End Class

    Public Class BeforeRowInsertEventArgs
        Inherits CancelEventArgs
    End Class

    Public Class BeforeRowsDeletedEventArgs
        Inherits CancelEventArgs

        Public Sub New(ByVal DisplayPromptMsg As Boolean)
            Me.DisplayPromptMsg = DisplayPromptMsg
        End Sub

        Public Property DisplayPromptMsg As Boolean
    End Class

    Public Class CellEventArgs
        Inherits EventArgs

        Private ReadOnly oCell As UltraGridCell

        Public Sub New(ByVal Cell As UltraGridCell)
            oCell = Cell
        End Sub

        Public ReadOnly Property Cell As UltraGridCell
            Get
                Return oCell
            End Get
        End Property
    End Class

End Namespace
