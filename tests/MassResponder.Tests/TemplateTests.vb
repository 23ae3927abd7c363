Imports System.Reflection
Imports Microsoft.Office.Core
Imports MassResponder

''' <summary>
''' The reply templates as a user manages them: the options page's grid (New, Edit, Delete) and the
''' template form (name, text, attachment list), on a database and files the test makes.
''' </summary>
Public Class TemplateTests
    Implements IDisposable

    ' The files a user attaches, each holding its name.
    Private ReadOnly sFiles As String = Path.Combine(Path.GetTempPath(), "mr-files-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' This runs before each test. Each file holds its own name, so Stored shows a file copied from
    ''' here as "alpha.txt=alpha.txt" and one written by AddTemplate as "=stored".
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(sFiles)
        For Each sName As String In {"alpha.txt", "beta.txt", "gamma.txt"}
            File.WriteAllText(Path.Combine(sFiles, sName), sName)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
        ' The folder is deleted with its files, because recursive is True.
        Directory.Delete(sFiles, True)
    End Sub

    ''' <summary>A template as the form leaves it: its row, attachment rows and files in Attachments\id.</summary>
    Private Shared Sub AddTemplate(ByVal sDir As String, ByVal nId As Integer, ByVal sName As String, ParamArray Files As String())
        ' The ID is given explicitly so that tests can refer to templates 1 and 2 by number.
        Execute(sDir, "INSERT INTO tblMail (ID, Active, Name, MailText) VALUES (" & nId & ", 1, '" & sName & "', 'text')")
        Directory.CreateDirectory(Path.Combine(sDir, "Attachments", CStr(nId)))
        For Each sFile As String In Files
            Execute(sDir, "INSERT INTO tblAttachments (MailId, Attachments) VALUES (" & nId & ", '" & sFile & "')")
            ' The content "stored" marks files that existed before the test, as distinct from
            ' files the user attached.
            File.WriteAllText(Path.Combine(sDir, "Attachments", CStr(nId), sFile), "stored")
        Next
    End Sub

    ''' <summary>A template's attachment rows, then its folder's files with what they hold.</summary>
    Private Shared Function Stored(ByVal sDir As String, ByVal nId As Integer) As String
        Dim sFolder As String = Path.Combine(sDir, "Attachments", CStr(nId))
        ' Rows are sorted by file name, so the result does not depend on insertion order.
        Dim oRows = Execute(sDir, "SELECT Attachments FROM tblAttachments WHERE MailId=" & nId & " ORDER BY Attachments").Rows.Cast(Of DataRow).Select(Function(r) r(0))
        ' A missing folder shows as "no folder", which tells a deleted template apart from an
        ' empty one. For example, template 1 with alpha.txt gives "alpha.txt / alpha.txt=stored",
        ' no rows with an empty folder gives " / ", and no rows with no folder gives " / no
        ' folder".
        Dim oFiles = If(Directory.Exists(sFolder), Directory.GetFiles(sFolder).OrderBy(Function(f) f).Select(Function(f) Path.GetFileName(f) & "=" & File.ReadAllText(f)), {"no folder"})
        Return String.Join(",", oRows) & " / " & String.Join(",", oFiles)
    End Function

    Private Shared Function ShowOptions(ByVal Host As OutlookHost.HostForm) As Form
        Dim frmOptions As Form = Host.OptionsPage()
        ' The page is shown modelessly, so the test keeps running and drives the page while it
        ' stays open.
        frmOptions.Show()
        Return frmOptions
    End Function

    ''' <summary>What the user sees of the named grid: its DataGridView.</summary>
    Private Shared Function View(ByVal Parent As Control, ByVal sGrid As String) As DataGridView
        ' Pending messages, such as a grid refresh after a save or delete, are handled before the
        ' grid is read.
        Application.DoEvents()
        ' The control named sGrid is searched for among all descendants. Its first DataGridView
        ' child holds the rows. Indexing with (0) throws if no control has that name.
        Return Parent.Controls.Find(sGrid, True)(0).Controls.OfType(Of DataGridView)().First()
    End Function

    Private Shared Function Shown(ByVal Parent As Control, ByVal sGrid As String, ByVal sColumn As String) As String()
        ' Every cell of the column is read through CStr, one string per row in grid order.
        Return View(Parent, sGrid).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(sColumn).Value)).ToArray()
    End Function

    Private Shared Sub ClickAdd(ByVal Parent As Control, ByVal sGrid As String)
        ' The first Button inside the named grid's container is taken as its add button.
        Parent.Controls.Find(sGrid, True)(0).Controls.OfType(Of Button)().First().PerformClick()
    End Sub

    ''' <summary>A click on a button cell: it becomes current, then the view reports the click.</summary>
    Private Shared Sub ClickCell(ByVal Parent As Control, ByVal sGrid As String, ByVal sColumn As String, ByVal nRow As Integer)
        Dim dgvView As DataGridView = View(Parent, sGrid)
        ' The clicked row becomes the current cell first, because code that reads the current row
        ' must see the row that was clicked.
        dgvView.CurrentCell = dgvView(sColumn, nRow)
        ' OnCellContentClick is protected, so it is reached through reflection. It raises
        ' CellContentClick with this column's index and row.
        GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dgvView, {New DataGridViewCellEventArgs(dgvView.Columns(sColumn).Index, nRow)})
    End Sub

    ''' <summary>Runs what opens a form modally, and the user's part in it once a form of that type shows.</summary>
    Private Shared Sub InForm(ByVal sFormType As String, ByVal Open As Action, ByVal UserPart As Action(Of Form))
        ' An exception thrown inside the timer's Tick would not reach the test. It is kept here
        ' and rethrown after Open returns.
        Dim exFailed As Exception = Nothing
        ' This is the Windows Forms timer, so its Tick runs on the UI thread, including inside the
        ' modal loop that Open starts.
        Dim tmrWait As New Timer With {.Interval = 50}
        AddHandler tmrWait.Tick,
            Sub()
                ' The form opened last is taken to be the one that just appeared.
                Dim frmShown As Form = Application.OpenForms.Cast(Of Form).LastOrDefault()
                ' Until a visible form of the wanted type is open, the timer keeps polling every
                ' 50 ms.
                If frmShown Is Nothing OrElse frmShown.GetType().Name <> sFormType OrElse Not frmShown.Visible Then Exit Sub
                ' The timer stops before the user's part runs. That part may open further modal
                ' dialogs, and a later tick must not start it a second time.
                tmrWait.Stop()
                Try
                    UserPart(frmShown)
                    ' A form the user's part left open fails the test rather than hangs it.
                    If frmShown.Visible AndAlso frmShown.DialogResult = DialogResult.None Then frmShown.Close()
                Catch ex As Exception
                    exFailed = ex
                    ' Closing the form ends its modal loop, so Open returns and the failure can be
                    ' rethrown.
                    frmShown.Close()
                End Try
            End Sub
        tmrWait.Start()
        ' The timer joins MessageBoxTimers, so stopping every timer in that list, as the delete
        ' test does, stops this one too.
        MessageBoxTimers.Add(tmrWait)
        ' Open blocks while the modal form is shown. The timer does the user's part inside that
        ' wait.
        Open()
        ' The failure is rethrown with the form type in its message and the original exception as
        ' its inner exception.
        If exFailed IsNot Nothing Then Throw New Exception("In " & sFormType & ": " & exFailed.Message, exFailed)
    End Sub

    ''' <summary>The first template's Edit button, the user's part in the template form, then Save.</summary>
    Private Shared Sub EditFirst(ByVal frmOptions As Form, ByVal UserPart As Action(Of Form))
        ' The Edit cell of row 0 is clicked, which opens the first listed template in the form.
        InForm("frmAdd", Sub() ClickCell(frmOptions, "ugMassResponder", "Edit", 0),
               Sub(f)
                   UserPart(f)
                   ' Save runs after the user's part. If Save closes the form, InForm's own close
                   ' is skipped.
                   ClickSave(f)
               End Sub)
    End Sub

    ''' <summary>The attachment list's add button, then in the dialog the folder and the name, each with Open.</summary>
    Private Sub AttachFile(ByVal frmTemplate As Form, ByVal sFile As String)
        ' Mono's dialog opens on the last folder used, or on a Desktop that takes no full path (and
        ' may say it is missing, a message the test answers), so the folder goes first.
        InForm("DialogForm", Sub() ClickAdd(frmTemplate, "ugFileAttach"),
               Sub(f)
                   ' The dialog's controls are nested, so they are gathered from every level.
                   Dim oControls As List(Of Control) = AllControls(f)
                   ' The file-name box is the editable combo box (DropDown style), which sets it
                   ' apart from any drop-down-list combo.
                   Dim cboName As ComboBox = oControls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                   ' The first Open moves the dialog into the test's file folder, and the second
                   ' picks the named file there.
                   For Each sTyped As String In {sFiles, sFile}
                       cboName.Text = sTyped
                       ' Ampersands are removed so that a mnemonic caption such as "&Open" still
                       ' matches.
                       oControls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                   Next
               End Sub)
    End Sub

    Private Shared Function AllControls(ByVal Parent As Control) As List(Of Control)
        Dim oControls As New List(Of Control)
        ' The search is depth first, with each control listed before its own children.
        For Each oControl As Control In Parent.Controls
            oControls.Add(oControl)
            oControls.AddRange(AllControls(oControl))
        Next
        Return oControls
    End Function

    ''' <summary>Types name and text; returns the editor's Value, which is what Save stores.</summary>
    Private Shared Function Fill(ByVal frmTemplate As Form, ByVal sName As String, ByVal sText As String) As Object
        frmTemplate.Controls.Find("utxtName", True)(0).Text = sName
        ' DirectCast throws unless the control really is that formatted text editor.
        Dim urtbText = DirectCast(frmTemplate.Controls.Find("urtbMailText", True)(0), Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor)
        urtbText.Value = sText
        ' The editor's Value is read back rather than sText, and the assertions compare the stored
        ' MailText with it.
        Return urtbText.Value
    End Function

    Private Shared Sub ClickSave(ByVal frmTemplate As Form)
        DirectCast(frmTemplate.Controls.Find("ubtnSave", True)(0), Button).PerformClick()
    End Sub

    Private Shared Function DropDown(ByVal Host As OutlookHost.HostForm) As String()
        ' The template list is the third control on the "GC Mass Responder" bar, at index 2.
        Dim oList As CommandBarComboBox = DirectCast(Bar(Host, "GC Mass Responder").Controls(2), CommandBarComboBox)
        ' The CommandBarComboBox list is 1-based, so Range(1, ListCount) reads each entry. With
        ' two templates it reads List(1) and List(2).
        Return Enumerable.Range(1, oList.ListCount).Select(Function(i) oList.List(i)).ToArray()
    End Function

    <Fact>
    Public Sub List_ShowsEveryTemplateWithItsActiveFlagAndName()
        Dim sDir As String = NewAddinDir()
        ' Both rows go in with one insert, Thanks first, which is the order the grid is expected
        ' to show.
        Execute(sDir, "INSERT INTO tblMail (Active, Name, MailText) VALUES (1, 'Thanks', 'a'), (0, 'Retired', 'b')")
        Dim frmOptions As Form = ShowOptions(StartHost(sDir))
        ' Only visible columns are compared, so hidden columns do not affect the check.
        Assert.Equal({"Active", "Name", "Edit", "Delete"}, View(frmOptions, "ugMassResponder").Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.Name).ToArray())
        ' The Boolean Active values come out as "True" and "False" through CStr.
        Assert.Equal({"True", "False"}, Shown(frmOptions, "ugMassResponder", "Active"))
        Assert.Equal({"Thanks", "Retired"}, Shown(frmOptions, "ugMassResponder", "Name"))
    End Sub

    <Fact>
    Public Sub Add_AsksForANameThenSavesTheTemplateAndItsFiles()
        Dim sDir As String = NewAddinDir()
        Dim frmHost = StartHost(sDir)
        Dim frmOptions As Form = ShowOptions(frmHost)
        Dim oMessages As List(Of String) = AnswerMessageBoxes(DialogResult.OK)
        Dim bStayedOpen As Boolean
        Dim oText As Object = Nothing
        InForm("frmAdd", Sub() ClickAdd(frmOptions, "ugMassResponder"),
               Sub(f)
                   ' Save with no name must warn and leave the form open. The rest of the user's
                   ' part then fills it in and saves again.
                   ClickSave(f)
                   bStayedOpen = f.Visible
                   ' The text has two lines joined by vbCrLf, and it is the editor's Value that is
                   ' checked against the database.
                   oText = Fill(f, "Welcome", "Line one" & vbCrLf & "Line two")
                   AttachFile(f, "alpha.txt")
                   AttachFile(f, "beta.txt")
                   ClickSave(f)
               End Sub)
        Assert.Equal("Please enter the profile name.", oMessages(0))
        Assert.True(bStayedOpen)
        Dim oRow As DataRow = Execute(sDir, "SELECT ID, Active, Name, MailText FROM tblMail").Rows.Cast(Of DataRow).Single()
        ' A new template is stored as active, under the typed name and with the editor's Value as
        ' its text.
        Assert.Equal({True, "Welcome", oText}, {oRow("Active"), oRow("Name"), oRow("MailText")})
        ' The files were copied from the test's folder, so each holds its own name instead of
        ' "stored".
        Assert.Equal("alpha.txt,beta.txt / alpha.txt=alpha.txt,beta.txt=beta.txt", Stored(sDir, CInt(oRow("ID"))))
        Assert.Equal({"Welcome"}, Shown(frmOptions, "ugMassResponder", "Name"))
        ' The toolbar's template list picks up the new template as well.
        Assert.Equal({"Welcome"}, DropDown(frmHost))
    End Sub

    <Fact>
    Public Sub Add_ThatTheDatabaseRefusesKeepsTheFormOpenAndSavesOnTheNextTry()
        Dim sDir As String = NewAddinDir()
        ' Template 1 takes ID 1, so the template added here gets ID 2.
        AddTemplate(sDir, 1, "Other")
        Dim sDatabase As String = Path.Combine(sDir, "MassResponder.mdb")
        Dim frmOptions As Form = ShowOptions(StartHost(sDir))
        Dim oMessages As List(Of String) = AnswerMessageBoxes(DialogResult.OK)
        Dim bStayedOpen As Boolean
        InForm("frmAdd", Sub() ClickAdd(frmOptions, "ugMassResponder"),
               Sub(f)
                   Fill(f, "Welcome", "Hello")
                   AttachFile(f, "alpha.txt")
                   ' The database is away (moved, or its share gone) when Save is clicked.
                   File.Move(sDatabase, sDatabase & ".away")
                   ' This Save fails on the missing file, and its error text is shown in a message
                   ' box.
                   ClickSave(f)
                   bStayedOpen = f.Visible
                   ' The database is put back before the second Save, which then has to succeed.
                   File.Move(sDatabase & ".away", sDatabase)
                   ClickSave(f)
               End Sub)
        Assert.True(bStayedOpen)
        Assert.Contains("Could not find file", oMessages(0))
        ' The failed Save added no row, and the second one added exactly one "Welcome".
        Assert.Equal("Other,Welcome", Execute(sDir, "SELECT group_concat(Name) FROM tblMail").Rows(0)(0))
        ' Template 1 gained no attachment rows and no files.
        Assert.Equal(" / ", Stored(sDir, 1))
        ' The new template's attachment row and copied file are both under ID 2.
        Assert.Equal("alpha.txt / alpha.txt=alpha.txt", Stored(sDir, 2))
    End Sub

    <Fact>
    Public Sub Edit_UpdatesTheTemplateAndKeepsItsFilesInStep()
        Dim sDir As String = NewAddinDir()
        AddTemplate(sDir, 1, "Welcome", "alpha.txt", "beta.txt")
        Dim frmOptions As Form = ShowOptions(StartHost(sDir))
        ' Yes answers the attachment list's delete question.
        AnswerMessageBoxes(DialogResult.Yes)
        Dim sShownName As String = Nothing
        Dim oText As Object = Nothing
        EditFirst(frmOptions,
            Sub(f)
                sShownName = f.Controls.Find("utxtName", True)(0).Text
                oText = Fill(f, "Welcome back", "New one" & vbCrLf & "New two")
                ' The Delete row is found from alpha.txt's position, so the grid's order does not
                ' matter.
                ClickCell(f, "ugFileAttach", "Delete", Array.IndexOf(Shown(f, "ugFileAttach", "File Name"), "alpha.txt"))
                AttachFile(f, "gamma.txt")
            End Sub)
        Assert.Equal("Welcome", sShownName)
        Assert.Equal({"Welcome back", oText}, Execute(sDir, "SELECT Name, MailText FROM tblMail").Rows(0).ItemArray)
        ' beta.txt keeps its "stored" content. alpha.txt loses both its row and its file, and
        ' gamma.txt is copied in.
        Assert.Equal("beta.txt,gamma.txt / beta.txt=stored,gamma.txt=gamma.txt", Stored(sDir, 1))
        Assert.Equal({"Welcome back"}, Shown(frmOptions, "ugMassResponder", "Name"))
    End Sub

    ''' <summary>With no files before, all are copied; with none after, all are deleted.</summary>
    <Fact>
    Public Sub EditCompare_CopiesAllOrDeletesAllWhenOneListIsEmpty()
        Dim sDir As String = NewAddinDir()
        AddTemplate(sDir, 1, "Plain")
        Dim frmOptions As Form = ShowOptions(StartHost(sDir))
        AnswerMessageBoxes(DialogResult.Yes)
        EditFirst(frmOptions,
            Sub(f)
                ' The template starts with no files, so both attached files have to be copied.
                AttachFile(f, "alpha.txt")
                AttachFile(f, "beta.txt")
            End Sub)
        Assert.Equal("alpha.txt,beta.txt / alpha.txt=alpha.txt,beta.txt=beta.txt", Stored(sDir, 1))
        ' The second edit deletes row 0 twice, since the remaining row moves up after each delete.
        EditFirst(frmOptions,
            Sub(f)
                ClickCell(f, "ugFileAttach", "Delete", 0)
                ClickCell(f, "ugFileAttach", "Delete", 0)
            End Sub)
        ' The rows and files are gone, but the folder stays (" / " rather than " / no folder").
        Assert.Equal(" / ", Stored(sDir, 1))
    End Sub

    <Fact>
    Public Sub Delete_RemovesTheTemplateItsFilesAndListing_NoKeepsThem()
        Dim sDir As String = NewAddinDir()
        AddTemplate(sDir, 1, "Keep")
        AddTemplate(sDir, 2, "Gone", "alpha.txt")
        Dim frmHost = StartHost(sDir)
        Dim frmOptions As Form = ShowOptions(frmHost)
        ' No answers the delete question, so nothing must change.
        AnswerMessageBoxes(DialogResult.No)
        ' Row 1 is "Gone", the template that has an attachment.
        ClickCell(frmOptions, "ugMassResponder", "Delete", 1)
        Assert.Equal({"Keep", "Gone"}, Shown(frmOptions, "ugMassResponder", "Name"))
        Assert.Equal("alpha.txt / alpha.txt=stored", Stored(sDir, 2))
        ' The timers answering No are stopped, so only the new Yes answerer replies.
        MessageBoxTimers.ForEach(Sub(t) t.Stop())
        Dim oMessages As List(Of String) = AnswerMessageBoxes(DialogResult.Yes)
        ClickCell(frmOptions, "ugMassResponder", "Delete", 1)
        ' Only the page's own question: the grid's prompt is turned off.
        Assert.Equal({"Are you sure you wish to delete this response template?"}, oMessages)
        Assert.Equal({"Keep"}, Shown(frmOptions, "ugMassResponder", "Name"))
        Assert.Equal("Keep", Execute(sDir, "SELECT group_concat(Name) FROM tblMail").Rows(0)(0))
        ' Deleting the template removes its attachment folder as well.
        Assert.Equal(" / no folder", Stored(sDir, 2))
        Assert.Equal({"Keep"}, DropDown(frmHost))
    End Sub

    <Fact>
    Public Sub Delete_ThatTheDatabaseRefusesKeepsTheFilesAndListing()
        Dim sDir As String = NewAddinDir()
        AddTemplate(sDir, 1, "Kept", "alpha.txt")
        Dim frmOptions As Form = ShowOptions(StartHost(sDir))
        Dim sDatabase As String = Path.Combine(sDir, "MassResponder.mdb")
        ' The database is moved away before Delete is clicked, so the delete fails.
        File.Move(sDatabase, sDatabase & ".away")
        Dim oMessages As List(Of String) = AnswerMessageBoxes(DialogResult.Yes)
        ClickCell(frmOptions, "ugMassResponder", "Delete", 0)
        File.Move(sDatabase & ".away", sDatabase)
        ' Contains is used because the confirmation question is collected along with the error.
        Assert.Contains(oMessages, Function(m) m.StartsWith("Could not find file"))
        Assert.Equal({"Kept"}, Shown(frmOptions, "ugMassResponder", "Name"))
        Assert.Equal("alpha.txt / alpha.txt=stored", Stored(sDir, 1))
    End Sub

    <Fact>
    Public Sub AttachmentList_AddsPickedFilesAndDeletesAfterYesToEmpty()
        StartHost(NewAddinDir())
        Dim frmTemplate As New frmAdd(0)
        frmTemplate.Show()
        ' Yes answers each delete question from the attachment list.
        AnswerMessageBoxes(DialogResult.Yes)
        AttachFile(frmTemplate, "alpha.txt")
        AttachFile(frmTemplate, "beta.txt")
        Assert.Equal({"alpha.txt", "beta.txt"}, Shown(frmTemplate, "ugFileAttach", "File Name"))
        ' The first delete removes alpha.txt, and the second, on row 0 again, removes beta.txt.
        ClickCell(frmTemplate, "ugFileAttach", "Delete", 0)
        Assert.Equal({"beta.txt"}, Shown(frmTemplate, "ugFileAttach", "File Name"))
        ClickCell(frmTemplate, "ugFileAttach", "Delete", 0)
        Assert.Empty(Shown(frmTemplate, "ugFileAttach", "File Name"))
    End Sub

    <Fact>
    Public Sub GetAllFileName_MakesTheColumnsThenAppendsARowEachCall()
        ' Using disposes each form at the end of its block.
        Using frmTemplate As New frmAdd(0)
            ' Nothing given and no columns yet: the columns only.
            Dim oFirst As DataTable = frmTemplate.GetAllFileName("", "").Tables(0)
            Assert.Equal({"File Name", "Path"}, oFirst.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray())
            Assert.Equal(0, oFirst.Rows.Count)
            ' With the columns there, every call adds a row, even an empty one, and returns a copy.
            Assert.Equal({"", ""}, frmTemplate.GetAllFileName("", "").Tables(0).Rows(0).ItemArray)
            ' The row count is 2: the empty row added above, then a.txt.
            Assert.Equal(2, frmTemplate.GetAllFileName("a.txt", "C:\Docs\").Tables(0).Rows.Count)
            ' The first table is unchanged, so each call returns a table of its own.
            Assert.Equal(0, oFirst.Rows.Count)
        End Using
        Using frmTemplate As New frmAdd(0)
            ' A name and folder with no columns yet: the columns and that row.
            Assert.Equal({"a.txt", "C:\Docs\"}, frmTemplate.GetAllFileName("a.txt", "C:\Docs\").Tables(0).Rows.Cast(Of DataRow).Single().ItemArray)
        End Using
    End Sub

End Class
