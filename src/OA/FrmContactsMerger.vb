' Drives a four-page wizard that merges several Outlook contacts into one. The constructor copies
' the search results into the contacts array and builds a Save To menu whose items carry each
' contact's index. LoadContacts fills the left list with one contact's filtered properties, and
' checked rows are copied into the result list, keyed by property name. The second page previews
' the target chosen by selectedContactIndex. MergeWorker then runs Save2Contact on a background
' thread: it appends the other contacts' notes, writes the result rows into the target, can copy
' attachments, and deletes every other contact.
Imports System.Text.RegularExpressions
Imports System.Drawing.Drawing2D
Imports System.IO
Imports Outlook = Interop.Outlook

Friend Class FrmContactsMerger
    ''' <summary>
    ''' Starts True and is cleared only at the very end of a complete Save2Contact run, so any early
    ''' return leaves the merge reported as aborted.
    ''' </summary>
    Private bUserCanceled As Boolean = True
    ''' <summary>
    ''' Index of the next contact LoadContacts will show, not the one on screen. LoadContacts
    ''' increments it after drawing, and CmdNextContact_Click wraps it back to 0 past the end.
    ''' </summary>
    Private activeContactId As Integer = 0
    ''' <summary>
    ''' Index of the merge target in contacts. It is 0 by default, set from a Save To menu item's
    ''' Tag, and reset to 0 by the default radio button. AppendNotes, Save2Contact,
    ''' DeleteDuplicateContacts and GetMergedContact all rely on it.
    ''' </summary>
    Private selectedContactIndex As Integer = 0
    ''' <summary>
    ''' Zero-based copy of the one-based Outlook results, grown one slot per result in the
    ''' constructor.
    ''' </summary>
    Private contacts() As Outlook.ContactItem
    ''' <summary>
    ''' Regex alternation built from the exclusion file, for example "(Body|EntryID)". It stays
    ''' empty when the file has no non-empty lines.
    ''' </summary>
    Private excludePropPattern As String = String.Empty

    ''' <summary>
    ''' Three name/value label pairs on the second page, filled in order by LoadSaveToContactProfile
    ''' with extra fields of the previewed contact.
    ''' </summary>
    Private saveContactNames() As Label
    Private saveContactValues() As Label

    ''' <summary>
    ''' Builds the controls only. The contacts array stays unset, so the merge steps need the
    ''' constructor that takes results.
    ''' </summary>
    Private Sub New()
        MyBase.New()
        InitializeComponent()
        ' add any initialization after the InitializeComponent() call.
    End Sub

    Public Sub New(ByVal results As Outlook.Results)
        MyBase.New()
        InitializeComponent()
        CmdSave.Image = My.Resources.arrowdown
        CmdBack2TabPage1.Image = My.Resources.back
        CmdBack2TabPage2.Image = My.Resources.back
        OKButton.Image = My.Resources.greentick

        With ListViewContactResult
            .Clear()
            .View = View.Details
            .GridLines = True
            .LabelEdit = True
            .FullRowSelect = True
            .CheckBoxes = False
            .Sorting = Windows.Forms.SortOrder.Ascending
            .AllowColumnReorder = True
            If .Columns.Count = 0 Then
                Dim fields As ColumnHeader
                Dim values As ColumnHeader

                ' The names column gets 40 % of the list width and the values column the rest
                ' minus the right margin. A 500-pixel list gives 200 and 300 less the margin.
                fields = .Columns.Add("names", "Contact Fields")
                fields.Width = 0.4 * .Width
                values = .Columns.Add("values", "Contact Values")
                values.Width = .Width - fields.Width - .Margin.Right
            End If
        End With

        If Not IsNothing(results) Then
            ' With fewer than two results the form returns here, after only the result list is set
            ' up, so contacts, the menu and the labels stay unset.
            If results.Count < 2 Then Exit Sub

            Dim i As Integer
            Dim index As Integer
            Dim menu As ToolStripMenuItem

            ' The label's designer text serves as a format template, and {0} becomes the number of
            ' results.
            StatusToolStripLabel.Text = String.Format(StatusToolStripLabel.Text, results.Count)

            ' Outlook results are indexed from 1 and contacts from 0, so result i lands in
            ' contacts(i - 1).
            For i = 1 To results.Count
                index = i - 1
                ReDim Preserve contacts(index)
                contacts(index) = results.Item(i)

                Application.DoEvents()

                ' One menu entry per contact. Its Tag holds the zero-based index that both the
                ' ItemClicked and Click handlers read back.
                menu = SaveToContextMenuStrip.Items.Add(String.Format("Save To Contact {0} [In Folder: {1}]", (index + 1).ToString, contacts(index).Parent.Name))
                menu.Tag = index
                menu.Image = Pics.Images.Item("contact")
                AddHandler menu.Click, AddressOf SaveContactToolStripMenuItem_Click
            Next

            ' Must run before LoadContacts, because ValidOutlookProperty filters rows through the
            ' pattern this builds.
            LoadExclusionProperties(ThisAssembly.inst.userPath + "/" + My.Settings.ContactExclusionListFile)
            LoadContacts(contacts(0), ListViewContact)

            ' Within this block there are always at least two results, so Next is enabled here.
            CmdNextContact.Enabled = (results.Count > 1)

            ' The radio button's designer text is a template, and {0} becomes the folder of the
            ' first contact, the default target.
            MergeContactDefaultRadioButton.Text = String.Format(MergeContactDefaultRadioButton.Text, contacts(0).Parent.Name)

            SaveContactNameLabel.Text = String.Empty
            SaveContactInFolderLabel.Text = String.Empty
            SaveContactEmailAddressLabel.Text = String.Empty

            ReDim saveContactNames(2)
            saveContactNames(0) = SaveContactCustom1NameLabel
            saveContactNames(1) = SaveContactCustom2NameLabel
            saveContactNames(2) = SaveContactCustom3NameLabel

            ReDim saveContactValues(2)
            saveContactValues(0) = SaveContactCustom1Label
            saveContactValues(1) = SaveContactCustom2Label
            saveContactValues(2) = SaveContactCustom3Label

            For i = 0 To saveContactNames.Length - 1
                saveContactNames(i).Text = String.Empty
                saveContactValues(i).Text = String.Empty
                Application.DoEvents()
            Next i

        End If
    End Sub

    ''' <summary>
    ''' Fires alongside SaveToContextMenuStrip_ItemClicked. This handler fixes the merge target,
    ''' while the other only refreshes the preview.
    ''' </summary>
    Private Sub SaveContactToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim itemMI As ToolStripMenuItem

        itemMI = TryCast(sender, ToolStripMenuItem)
        If Not IsNothing(itemMI) Then
            selectedContactIndex = CType(itemMI.Tag, Integer)
        Else
            Log("ERROR saving to an unknown contact source", TraceLevel.Error)
        End If

    End Sub
    ''' <summary>
    ''' Builds excludePropPattern from a per-user file, creating that file first from the embedded
    ''' CH_Props resource when it is missing. Each non-empty line is trimmed and joined with "|",
    ''' and the whole is wrapped in parentheses, so lines "Body" and "Entry ID" give "(Body|Entry
    ''' ID)". Errors are logged, and whatever pattern was built so far is kept.
    ''' </summary>
    Private Sub LoadExclusionProperties(ByVal filename As String)
        Dim readStream As StringReader = Nothing
        Dim sr As StreamReader = Nothing
        Dim sw As StreamWriter = Nothing
        Dim line As String = String.Empty

        Try
            ' Seeds the user's copy once. After that, edits to the file on disk decide the
            ' exclusions.
            If Not IO.File.Exists(filename) Then
                readStream = New StringReader(My.Resources.CH_Props)
                sw = New StreamWriter(filename)
                Do
                    line = readStream.ReadLine
                    If Not IsNothing(line) Then sw.WriteLine(line)
                    Application.DoEvents()
                Loop Until line = Nothing
                sw.Close()
                sw = Nothing
            End If

            sr = New StreamReader(filename)

            While Not sr.EndOfStream
                line = sr.ReadLine
                If Not IsNothing(line) AndAlso line.Length > 0 Then
                    If excludePropPattern = String.Empty Then
                        excludePropPattern = line.Trim
                    Else
                        ' Lines are joined as raw regex text, so characters such as "." or "(" in
                        ' a line act as regex syntax.
                        excludePropPattern = String.Format("{0}|{1}", excludePropPattern, line.Trim)
                    End If
                End If
                Application.DoEvents()
            End While

            ' An empty file leaves the pattern empty, which excludes nothing.
            If excludePropPattern <> String.Empty Then excludePropPattern = String.Format("({0})", excludePropPattern)
            sr.Close()

        Catch ex As Exception
            Log(ex.ToString, TraceLevel.Error)
        Finally
            If Not IsNothing(sr) Then : sr.Close() : sr = Nothing : End If
            If Not IsNothing(sw) Then : sw.Close() : sw = Nothing : End If
        End Try

    End Sub

    Private WriteOnly Property InfoInFolder() As String
        Set(ByVal value As String)
            InfoInFolderLabel.Text = "In Folder: " & value
        End Set
    End Property

    Private WriteOnly Property InfoName() As String
        Set(ByVal value As String)
            InfoNameLabel.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Log entries are tagged "CM" plus the thread id, which tells entries from the merge worker
    ''' apart from those of the UI thread.
    ''' </summary>
    Private Sub Log(ByVal text As String, ByVal level As TraceLevel)
        OA.Log.WriteLog(String.Empty, text, "CM" & Threading.Thread.CurrentThread.ManagedThreadId.ToString, level)
    End Sub
    ''' <summary>
    ''' Rebuilds the given list with one checkable row per property of c that passes
    ''' ValidOutlookProperty. It returns the row count, or -1 when c is Nothing or reading the
    ''' properties throws. Each row's key is the property name, which Add2ResultList uses to match
    ''' rows across contacts.
    ''' </summary>
    Private Function LoadContacts(ByVal c As Outlook.ContactItem, ByVal list As ListView) As Integer
        Dim rowCount As Integer = -1
        If IsNothing(c) Then Return rowCount

        Dim item As Outlook.ItemProperty = Nothing
        Dim listItem As ListViewItem
        Dim i As Integer
        Dim field, value As ColumnHeader
        'http://support.microsoft.com/kb/306022

        With list
            .Clear()
            .View = View.Details
            .GridLines = True
            .LabelEdit = True
            .FullRowSelect = True
            .CheckBoxes = True
            .Sorting = Windows.Forms.SortOrder.Ascending
            .AllowColumnReorder = True
            If .Columns.Count = 0 Then
                field = .Columns.Add("names", "Contact Fields")
                field.Width = 0.4 * .Width
                value = .Columns.Add("values", "Contact Values")
                value.Width = .Width - field.Width
            End If
        End With

        'end column header setup


        Contact1GroupBox.Text = String.Format("Contact {0} of {1}", activeContactId + 1, contacts.Length)
        ' The header above shows the position before this increment. With three contacts it reads
        ' "Contact 1 of 3" and leaves activeContactId at 1 for the next click.
        activeContactId += 1

        InfoInFolder = c.Parent.Name
        InfoName = String.Format("{0} [{1}]", c.FullName, GetSmtpEmailAddress(c, "Email1Address"))
        AttachmentCountLabel.Text = String.Format(CType(AttachmentCountLabel.Tag, String), c.Attachments.Count)

        Try
            ' Outlook's ItemProperties is indexed from 0 here, unlike the results collection.
            For i = 0 To c.ItemProperties.Count - 1
                item = c.ItemProperties.Item(i)
                If ValidOutlookProperty(item) Then
                    ' Key and text are both the property name, and image 0 is the first image of
                    ' the list's image list.
                    listItem = list.Items.Add(item.Name, item.Name, 0)
                    listItem.Checked = False
                    ' Email address fields are resolved through GetSmtpEmailAddress rather than
                    ' shown as the raw property value.
                    If item.Name = "Email1Address" Or item.Name = "Email2Address" Or item.Name = "Email3Address" Then
                        listItem.SubItems.Add(GetSmtpEmailAddress(c, item.Name))
                    ElseIf Not IsNothing(item.Value) Then
                        listItem.SubItems.Add(item.Value)
                    End If
                End If
                Application.DoEvents()
                item = Nothing
            Next
            rowCount = list.Items.Count
        Catch ex As Exception
            Log("Error loading contact", TraceLevel.Warning)
            Log("item name = " & item.Name, TraceLevel.Error)
            Log("item type = " & item.Type.ToString, TraceLevel.Error)
            Log(ex.ToString, TraceLevel.Error)
        End Try

        Return rowCount
    End Function

    Private Function ValidOutlookProperty(ByVal item As Outlook.ItemProperty) As Boolean
        Dim bValid As Boolean = True

        ' Returns False for a missing property and for user-defined properties, so only built-in
        ' fields are listed.
        If IsNothing(item) OrElse item.IsUserProperty Then Return Not bValid

        ' No anchors and IgnoreCase mean any name containing a listed word is dropped: "(Body)"
        ' excludes both "Body" and "HTMLBody". IgnorePatternWhitespace also makes spaces inside
        ' the pattern count for nothing.
        Dim exclusions As MatchCollection = Regex.Matches(item.Name, excludePropPattern, RegexOptions.IgnorePatternWhitespace Or RegexOptions.IgnoreCase)

        ' The empty-pattern test is needed because an empty pattern matches every name at position
        ' 0, which would exclude all properties.
        If excludePropPattern <> String.Empty AndAlso exclusions.Count > 0 Then Return Not bValid

        ' Text is listed only when non-empty, numbers and dates always, internal values only when
        ' they parse as a date, and every other type never.
        Select Case item.Type
            Case Outlook.OlUserPropertyType.olText
                Dim text As String
                text = TryCast(item.Value, String)
                bValid = Not IsNothing(text) AndAlso text.Length > 0
            Case Outlook.OlUserPropertyType.olNumber
                bValid = True
            Case Outlook.OlUserPropertyType.olDateTime
                bValid = True
            Case Outlook.OlUserPropertyType.olOutlookInternal
                bValid = IsDate(item.Value)
            Case Else
                bValid = False

        End Select

        Return bValid
    End Function

    ''' <summary>
    ''' Toggles between ascending and descending on each header click and re-sorts. Without a custom
    ''' comparer the ListView sorts by the row text, which is the field name.
    ''' </summary>
    Private Sub ListViewContact_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListViewContact.ColumnClick
        Dim list As ListView

        list = Nothing
        list = TryCast(sender, ListView)

        If IsNothing(list) Then Log(list.Name + " column sort: sender reference not set", TraceLevel.Error)

        If list.Sorting = Windows.Forms.SortOrder.Ascending Then
            list.Sorting = Windows.Forms.SortOrder.Descending
        Else
            list.Sorting = Windows.Forms.SortOrder.Ascending
        End If

        list.Sort()
    End Sub

    Private Delegate Function SafeGetNextListViewItem(ByVal i As Integer) As ListViewItem

    ''' <summary>
    ''' Lets the merge worker read a result row. Off the UI thread it re-invokes itself through
    ''' Invoke, and on the UI thread it returns the row, or Nothing for an index outside 0 to Count
    ''' - 1.
    ''' </summary>
    Private Function GetListViewContactResult(ByVal i As Integer) As ListViewItem
        Dim item As ListViewItem = Nothing
        Dim GetItem As SafeGetNextListViewItem

        If Me.InvokeRequired Then
            GetItem = New SafeGetNextListViewItem(AddressOf GetListViewContactResult)
            item = CType(Me.Invoke(GetItem, New Object() {i}), ListViewItem)
        Else
            If (i >= 0) And (i < ListViewContactResult.Items.Count) Then Return ListViewContactResult.Items.Item(i)
        End If

        Return item
    End Function

    Private Sub GetListViewContactResult(ByVal i As Integer, ByRef name As String, ByRef value As String)
        Dim MyDelegate As SafeGetNextListViewItem
        Dim item As ListViewItem

        If Me.InvokeRequired Then
            MyDelegate = New SafeGetNextListViewItem(AddressOf GetListViewContactResult)
            Me.Invoke(MyDelegate, New Object() {i, name, value})
        Else
            If (i >= 0) And (i < ListViewContactResult.Items.Count) Then
                item = ListViewContactResult.Items.Item(i)
                If Not IsNothing(item) Then
                    name = item.Text
                    value = item.SubItems.Item(1).Text
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on MergeWorker's thread. Progress goes 5, 15, then a share per result row up to 50,
    ''' then 55, 60, 80 and 100 after the deletions. Each result row's name and value are handed to
    ''' OutlookContactAccess.Convert2SupportedValue before the contact is saved.
    ''' </summary>
    Private Sub Save2Contact(ByVal contactIndex As Integer, Optional ByVal deleteDuplicates As Boolean = True)
        Dim contactAccess As OutlookContactAccess
        Dim i, progBase As Integer
        Dim Name As String = String.Empty
        Dim value As String = String.Empty
        Dim item As ListViewItem = Nothing

        contactAccess = Nothing
        Try
            MergeWorker.ReportProgress(5)

            If IsNothing(contacts(contactIndex)) Then
                Log("Saving Contact => c reference not set", TraceLevel.Error)
                Exit Sub
            End If

            contactAccess = New OutlookContactAccess(contacts(contactIndex))

            ' The notes are merged into the target's Body before the fields are converted and
            ' before the first save.
            AppendNotes()

            MergeWorker.ReportProgress(15)

            ' Integer division spreads 35 points over the rows. With 7 rows progBase is 5 and the
            ' loop reports 20, 25 … 50. With 10 rows it is 3 and the loop ends at 45.
            progBase = (50 - 15) \ ListViewContactResult.Items.Count

            For i = 0 To ListViewContactResult.Items.Count - 1
                ' Rows are fetched through the Invoke wrapper because this runs off the UI thread.
                item = GetListViewContactResult(i)
                Name = item.Text
                value = item.SubItems.Item(1).Text
                If Not IsNothing(Name) AndAlso Not IsNothing(value) Then
                    contactAccess.Convert2SupportedValue(Name, value)
                End If
                MergeWorker.ReportProgress(15 + (progBase * (i + 1)))
                Application.DoEvents()
            Next

            MergeWorker.ReportProgress(50)
            ' A cancel stops the merge before anything is saved or deleted.
            If MergeWorker.CancellationPending Then Exit Sub
            If Not contactAccess.Save() Then
                Log("Saving Contact => " & contactAccess.LastError, TraceLevel.Error)
                Exit Sub
            End If
            MergeWorker.ReportProgress(55)
            Application.DoEvents()

            MergeWorker.ReportProgress(60)
            ' Passes the whole contacts array, the target included, to CopyAttachments.
            If CopyFileAttach2ContactRadioButton.Checked Then
                contactAccess.CopyAttachments(contacts)
                ' The copied attachments are kept only once the contact is saved again.
                If Not contactAccess.Save() Then
                    Log("Saving Contact => " & contactAccess.LastError, TraceLevel.Error)
                    Exit Sub
                End If
            End If

            MergeWorker.ReportProgress(80)

            ' Deletion comes last. An exception or a cancel in any earlier step skips it, which
            ' leaves the duplicates in place.
            If MergeWorker.CancellationPending Then Exit Sub
            DeleteDuplicateContacts()
            MergeWorker.ReportProgress(100)

            ' This is cleared only after every step has run. An exception or an early exit leaves
            ' UserCanceled True, and the form reports the merge as aborted.
            bUserCanceled = False

        Catch ex As Exception
            Log("Error merging contact", TraceLevel.Warning)
            If Not IsNothing(Name) Then Log("item name = " & Name, TraceLevel.Error)
            If Not IsNothing(value) Then Log("item value = " & value, TraceLevel.Error)
            Log(ex.ToString, TraceLevel.Error)
        Finally
            If Not IsNothing(contactAccess) Then
                contactAccess = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Concatenates the non-empty Body text of every contact other than the target, in array order
    ''' and with no separator, then appends it to the target's Body after one newline. Bodies "A"
    ''' and "B" turn a target body "T" into "T", a newline, then "AB".
    ''' </summary>
    Private Sub AppendNotes()
        Dim i As Integer
        Dim notes As String = String.Empty
        Dim targetContact As Outlook.ContactItem

        ' An out-of-range selectedContactIndex skips the whole append, so the target's Body is
        ' left unchanged.
        If selectedContactIndex >= 0 And selectedContactIndex < contacts.Length Then
            targetContact = contacts(selectedContactIndex)
            For i = 0 To contacts.Length - 1
                If Not IsNothing(contacts(i)) AndAlso contacts(i) IsNot targetContact Then
                    If contacts(i).Body <> String.Empty Then
                        notes &= contacts(i).Body
                    End If
                End If
            Next

            targetContact.Body &= Environment.NewLine & notes

            targetContact = Nothing
        End If

    End Sub

    Friend ReadOnly Property UserCanceled() As Boolean
        Get
            Return bUserCanceled
        End Get
    End Property


    ''' <summary>
    ''' Returns the target contact, or Nothing when selectedContactIndex is outside the array.
    ''' </summary>
    Friend Function GetMergedContact() As Outlook.ContactItem
        If selectedContactIndex >= 0 And selectedContactIndex < contacts.Length Then
            Return contacts(selectedContactIndex)
        Else : Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Deletes every contact except the one at selectedContactIndex, and reports progress between
    ''' 80 and 100. With 3 contacts progBase is 20 \ 3 = 6, and deleting indices 1 and 2 reports 92
    ''' and 98.
    ''' </summary>
    Private Sub DeleteDuplicateContacts()
        If contacts.Length <= 0 Then Return
        Dim contactAccess As OutlookContactAccess
        Dim i, progBase As Integer

        progBase = (100 - 80) \ contacts.Length
        For i = 0 To contacts.Length - 1
            If i <> selectedContactIndex Then
                contactAccess = New OutlookContactAccess(contacts(i))
                contactAccess.Delete()
                contactAccess = Nothing
                MergeWorker.ReportProgress((progBase * (i + 1)) + 80)
            End If
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Loads the contact at activeContactId and wraps to the first once past the last. The
    ''' select-all box is then cleared without unchecking rows, because its handler acts only on
    ''' checking.
    ''' </summary>
    Private Sub CmdNextContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNextContact.Click
        If activeContactId >= contacts.Length Then
            activeContactId = 0
            LoadContacts(contacts(activeContactId), ListViewContact)
        Else
            LoadContacts(contacts(activeContactId), ListViewContact)
        End If

        ContactSelectAllCheckBox.Checked = False

    End Sub

    ''' <summary>
    ''' Setting Checked raises ItemCheck for each row, so checking all also copies every row into
    ''' the result list.
    ''' </summary>
    Private Sub SelectAllCheckBox(ByVal checked As Boolean)
        Dim i As Integer

        If ListViewContact.Items.Count > 0 Then
            For i = 0 To ListViewContact.Items.Count - 1
                ListViewContact.Items.Item(i).Checked = checked
                Application.DoEvents()
            Next
        End If

    End Sub

    Private Sub ContactSelectAllCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContactSelectAllCheckBox.CheckedChanged
        ' Unchecking the box does nothing, so rows already checked stay checked and stay in the
        ' result list.
        If ContactSelectAllCheckBox.Checked Then SelectAllCheckBox(True)
    End Sub

    ''' <summary>
    ''' Adds the row to the result list, or overwrites the value of the row with the same key. A
    ''' field checked on a second contact therefore replaces the value taken from the first contact.
    ''' </summary>
    Private Sub Add2ResultList(ByVal item As ListViewItem)
        'not thread safe
        Dim resultList As ListViewEx
        Dim resultRow As ListViewItem

        Try
            SuspendLayout()

            resultList = ListViewContactResult
            ' Looks up the row by key, which LoadContacts and this method both set to the property
            ' name.
            resultRow = resultList.Items.Item(item.Name)
            If Not IsNothing(resultRow) Then
                resultRow.SubItems.Item(1).Text = item.SubItems.Item(1).Text
            Else
                resultRow = resultList.Items.Add(item.Name, item.Name, 0)
                resultRow.SubItems.Add(item.SubItems.Item(1).Text)
            End If

            resultList = Nothing

        Catch ex As Exception
        Finally
            ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Removes the result row whose key equals the unchecked row's name, whichever contact supplied
    ''' its value.
    ''' </summary>
    Private Sub RemoveFromResultList(ByVal item As ListViewItem)
        'not thread safe
        Dim resultList As ListViewEx
        Dim resultRow As ListViewItem
        ' It may be produce overhead here but it guarantees that data is consistent

        resultList = ListViewContactResult

        resultRow = resultList.Items.Item(item.Name)
        If Not IsNothing(resultRow) Then
            resultRow.Remove()
        End If

        resultList = Nothing
    End Sub

    ''' <summary>
    ''' e.NewValue is the state the row is about to take, because ItemCheck fires before Checked
    ''' changes.
    ''' </summary>
    Private Sub ListViewContact_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListViewContact.ItemCheck
        If e.NewValue = CheckState.Checked Then 'In this case checked=False
            Add2ResultList(ListViewContact.Items.Item(e.Index))
        Else
            RemoveFromResultList(ListViewContact.Items.Item(e.Index))
        End If
    End Sub

    ''' <summary>
    ''' Re-syncs the result list with the row's checked state whenever a row is selected or
    ''' deselected.
    ''' </summary>
    Private Sub ListViewContact_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListViewContact.ItemSelectionChanged
        If IsNothing(e.Item) Then Exit Sub
        If e.Item.Checked Then
            Add2ResultList(e.Item)
        Else
            RemoveFromResultList(e.Item)
        End If

    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim location As New System.Drawing.Point(0, CmdSave.Size.Height)
        ' Opens the Save To menu just below the button's bottom-left corner.
        SaveToContextMenuStrip.Show(CmdSave, location)

    End Sub

    Private Sub EditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.Click
        ListViewContactResult.EditCell()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        ListViewContactResult.DeleteRow()

    End Sub

    Private Sub ContactBinPanel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ContactBinPanel.Paint
        Dim tcPanel As LinearGradientBrush
        tcPanel = New LinearGradientBrush(ContactBinPanel.ClientRectangle, Color.White, Color.CornflowerBlue, 45.0F)
        e.Graphics.FillRectangle(tcPanel, ContactBinPanel.ClientRectangle)
    End Sub
    ''' <summary>
    ''' Step two needs at least one result row. The preview then shows the first contact, the
    ''' default target.
    ''' </summary>
    Private Sub CmdNext2TabPage2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNext2TabPage2.Click
        If ListViewContactResult.Items.Count < 1 Then
            MessageBox.Show("Tick the checkboxes on the left to mark data for merging into a single contact", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        MainTabControl.SelectedTab = TabPage2

        If Not IsNothing(contacts) AndAlso contacts.Length > 0 Then
            LoadSaveToContactProfile(0)
        End If

    End Sub

    Private Sub CmdBack2TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBack2TabPage1.Click
        MainTabControl.SelectedTab = TabPage1
    End Sub

    Private Sub CmdNext2TabPage3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNext2TabPage3.Click
        MainTabControl.SelectedTab = TabPage3
    End Sub

    ''' <summary>
    ''' Fills the second-page preview for contacts(index): name, folder, primary email, attachment
    ''' count, and up to three further fields listed in the user's contact config file. An
    ''' out-of-range index leaves the preview unchanged.
    ''' </summary>
    Private Sub LoadSaveToContactProfile(ByVal index As Integer)
        If index >= 0 And index < contacts.Length Then
            SaveContactNameLabel.Text = contacts(index).FullName
            ShowContactData(SaveContactInFolderLabel, contacts(index).Parent.Name)
            ShowContactData(SaveContactEmailAddressLabel, GetSmtpEmailAddress(contacts(index), "Email1Address"))
            SelectedContactAttachCountToolStripStatusLabel.Text = String.Format(CType(SelectedContactAttachCountToolStripStatusLabel.Tag, String), contacts(index).Attachments.Count)

            Dim item As Outlook.ItemProperty
            Dim filename As String
            Dim fields As OutlookFields
            Dim i As Integer
            Dim slot As Integer = 0

            filename = ThisAssembly.inst.userPath + "/" + My.Settings.ContactConfigFile
            fields = OutlookFields.Load(filename)

            ' Slots this contact does not fill keep nothing of the contact shown before.
            For i = 0 To saveContactNames.Length - 1
                saveContactNames(i).Text = String.Empty
                saveContactValues(i).Text = String.Empty
            Next i

            For i = 0 To fields.Count - 1

                ' FullName and Email1Address have their own labels, so they are skipped here.
                ' IsMatch ignores case and matches anywhere in the MapiId.
                If Not Regex.IsMatch(fields(i).MapiId, "FullName", RegexOptions.IgnoreCase) And Not Regex.IsMatch(fields(i).MapiId, "Email1Address", RegexOptions.IgnoreCase) Then
                    ' Looks up the property by the configured MapiId name. Only properties that
                    ' have a value take a slot.
                    item = contacts(index).ItemProperties.Item(fields(i).MapiId)
                    If Not IsNothing(item) AndAlso Not IsNothing(item.Value) Then
                        saveContactNames(slot).Text = fields(i).FriendlyName
                        If item.Name = "Email2Address" Or item.Name = "Email3Address" Then
                            ShowContactData(saveContactValues(slot), GetSmtpEmailAddress(contacts(index), item.Name))
                        Else
                            ShowContactData(saveContactValues(slot), item.Value)
                        End If
                        item = Nothing
                        ' Stops after the third slot is filled, so any further configured fields
                        ' are not shown.
                        If slot >= saveContactNames.Length - 1 Then Exit For
                        slot += 1
                    End If
                End If
                Application.DoEvents()
            Next
        End If

    End Sub

    ''' <summary>
    ''' The label is late-bound, and an empty or missing value shows "Unavailable".
    ''' </summary>
    Private Sub ShowContactData(ByVal label As Object, ByVal value As String)
        If Not IsNothing(value) AndAlso value.Length > 0 Then
            label.Text = value
        Else
            label.Text = "Unavailable"
        End If
    End Sub

    Private Sub SaveToContextMenuStrip_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles SaveToContextMenuStrip.ItemClicked
        Dim menu As ToolStripMenuItem
        Dim selectedIndex As Integer

        ' Shows the chosen contact in the preview. The merge target itself is set by
        ' SaveContactToolStripMenuItem_Click.
        menu = DirectCast(e.ClickedItem, ToolStripMenuItem)
        selectedIndex = DirectCast(menu.Tag, Integer)

        LoadSaveToContactProfile(selectedIndex)
    End Sub

    Private Sub CmdBack2TabPage2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBack2TabPage2.Click
        MainTabControl.SelectedTab = TabPage2
    End Sub

    Private Sub CmdDoMerge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDoMerge.Click
        ' Save2Contact then runs on the worker's thread while this page shows its progress.
        MergeWorker.RunWorkerAsync()
        MainTabControl.SelectedTab = TabPage4
    End Sub

    Private Sub CopyFileAttachmentPanel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim g As Graphics
        Dim l As LinearGradientBrush

        g = e.Graphics
        l = New LinearGradientBrush(e.ClipRectangle, Color.White, Color.LightSteelBlue, LinearGradientMode.Vertical)

        g.FillRectangle(l, e.ClipRectangle)
    End Sub

    Private Sub MergeWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles MergeWorker.DoWork
        ' The same selectedContactIndex is also read inside AppendNotes and
        ' DeleteDuplicateContacts, so all three act on one target.
        Save2Contact(selectedContactIndex, True)
    End Sub


    Private Sub MergeWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles MergeWorker.ProgressChanged
        MergeProgressLabel.Text = String.Format("Please wait, copying contact data. {0}% Completed", e.ProgressPercentage)
    End Sub

    Private Sub MergeWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles MergeWorker.RunWorkerCompleted
        TabPage4CopyingContactsPanel.Hide()
        ' The message depends on bUserCanceled, which Save2Contact clears only after finishing
        ' every step.
        If e.Cancelled Or bUserCanceled Then
            MergeFinishedLabel.Text = "Aborted before copying all of the contact data"
        Else
            MergeFinishedLabel.Text = "Contact data has been successfully copied"
        End If

        TabPage4FinishedPanel.Show()
    End Sub

    Private Sub CmdCancelMerge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancelMerge.Click
        CmdCancelMerge.Enabled = False
        ' CancellationPending is checked in Save2Contact only before the first save and before
        ' deletion. A cancel after the second check still lets the deletions run.
        MergeWorker.CancelAsync()
        MergeProgressLabel.Text = "Canceling ..."
    End Sub

    Private Sub MergeLocateContactLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim contact As Outlook.ContactItem

        ' Opens the target contact in its Outlook window through Display, provided the index is in
        ' range.
        If selectedContactIndex >= 0 And selectedContactIndex < contacts.Length Then
            contact = contacts(selectedContactIndex)
            If Not IsNothing(contact) Then
                contact.Display()
            End If
        End If
    End Sub

    Private Sub TabPage4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage4.Paint
        Dim g As Graphics
        Dim l As LinearGradientBrush

        g = e.Graphics
        l = New LinearGradientBrush(TabPage4.ClientRectangle, Color.White, Color.FromArgb(214, 223, 247), LinearGradientMode.Vertical)

        g.FillRectangle(l, TabPage4.ClientRectangle)
    End Sub

    Private Sub TabPage1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage1.Paint
        Dim g As Graphics
        Dim l As LinearGradientBrush

        g = e.Graphics
        l = New LinearGradientBrush(TabPage1.ClientRectangle, Color.White, Color.FromArgb(214, 223, 247), LinearGradientMode.Vertical)

        g.FillRectangle(l, TabPage1.ClientRectangle)
    End Sub

    Private Sub TabPage2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage2.Paint
        Dim g As Graphics
        Dim l As LinearGradientBrush

        g = e.Graphics
        l = New LinearGradientBrush(TabPage2.ClientRectangle, Color.White, Color.FromArgb(214, 223, 247), LinearGradientMode.Vertical)

        g.FillRectangle(l, TabPage2.ClientRectangle)
    End Sub

    Private Sub TabPage3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage3.Paint
        Dim g As Graphics
        Dim l As LinearGradientBrush

        g = e.Graphics
        l = New LinearGradientBrush(TabPage3.ClientRectangle, Color.White, Color.FromArgb(214, 223, 247), LinearGradientMode.Vertical)

        g.FillRectangle(l, TabPage3.ClientRectangle)
    End Sub

    Private Sub MergeContactCustomPickRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MergeContactCustomPickRadioButton.CheckedChanged
        ' Shows the Save To button, whose menu lets the user pick a target other than the first
        ' contact.
        CmdSave.Visible = True
    End Sub

    Private Sub MergeContactDefaultRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MergeContactDefaultRadioButton.CheckedChanged
        CmdSave.Visible = False
        ' The default option keeps the first contact again, also after another was picked from the
        ' menu. The preview is reset to it only while step 2 is on screen.
        If MergeContactDefaultRadioButton.Checked Then selectedContactIndex = 0
        If MergeContactDefaultRadioButton.Checked And MainTabControl.SelectedTab Is TabPage2 Then LoadSaveToContactProfile(0)
    End Sub

End Class
