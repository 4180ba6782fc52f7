' Example for OutlookHandle: OutlookHandleExample.exe [mailbox.xml] [ticks.xml]
' Shows an OutlookFolderTree of all stores of the mailbox file (else OUTLOOK_MAILBOX or the default
' one) with check boxes; "Save ticks" writes the ticked folders to the ticks file, "Load ticks" ticks them again.
Imports System.Windows.Forms
Imports OutlookHandle

Public Class ExampleForm
    Inherits Form
    Private ReadOnly tree As New OutlookFolderTree With {.Dock = DockStyle.Fill, .MultipleSelectFolder = True}
    Private ReadOnly file As New TextBox With {.Dock = DockStyle.Fill}

    Public Sub New(ByVal ticksFile As String)
        Text = "OutlookHandle example - " & Interop.Outlook.MailboxFile.Path
        Size = New Drawing.Size(420, 520)
        tree.OutlookTreeView.Dock = DockStyle.Fill
        Dim bar As New TableLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .ColumnCount = 3}
        bar.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        bar.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        bar.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        Dim save As New Button With {.Text = "Save ticks", .AutoSize = True}
        Dim load As New Button With {.Text = "Load ticks", .AutoSize = True}
        file.Text = ticksFile
        bar.Controls.AddRange(New Control() {file, save, load})
        Controls.Add(tree)
        Controls.Add(bar)
        AddHandler save.Click, Sub() tree.SaveTree(file.Text)
        AddHandler load.Click, Sub() tree.LoadTree(file.Text)
        tree.PopulateTree(New Interop.Outlook.Application)
        tree.OutlookTreeView.ExpandAll()
    End Sub

    <STAThread()>
    Public Shared Sub Main(ByVal args As String())
        If args.Length > 0 Then Interop.Outlook.MailboxFile.Open(IO.Path.GetFullPath(args(0)))
        Dim ticks As String = If(args.Length > 1, args(1), IO.Path.Combine(IO.Path.GetDirectoryName(Interop.Outlook.MailboxFile.Path), "ticked-folders.xml"))
        Application.EnableVisualStyles()
        Application.Run(New ExampleForm(IO.Path.GetFullPath(ticks)))
    End Sub
End Class
