' Stands in for Outlook, the program that hosts the add-in (OUTLOOK.exe): it loads the mailbox, creates
' the add-in OA.AddinModule by its ProgId, connects it through the ObroVik framework, opens the
' inspector of each mail named on the command line, runs until the inspector windows close and then
' shuts the add-in down.
'   OUTLOOK.exe [/mailbox <mailbox file>] <subject or EntryID of a mail> ...
' Without /mailbox the mailbox is $OUTLOOK_MAILBOX (or the Outlook stand-in's default file).
Imports Outlook = Interop.Outlook

Module Host
    ''' <summary>
    ''' Outlook is not a managed program, so an add-in runs in an AppDomain that has no entry
    ''' assembly (there My.Application.Info describes the add-in). The host does its part in such a
    ''' domain, based on its own folder, the add-ins' folder.
    ''' </summary>
    <STAThread()> Sub Main(ByVal args() As String)
        Dim domain As AppDomain = AppDomain.CreateDomain("Outlook", Nothing, AppDomain.CurrentDomain.SetupInformation)
        domain.SetData("args", args)
        domain.DoCallBack(AddressOf Run)
    End Sub

    Sub Run()
        Dim mails As New List(Of String)(CType(AppDomain.CurrentDomain.GetData("args"), String()))
        If mails.Count > 1 AndAlso mails(0) = "/mailbox" Then
            Environment.SetEnvironmentVariable("OUTLOOK_MAILBOX", IO.Path.GetFullPath(mails(1)))
            mails.RemoveRange(0, 2)
        End If
        Dim app As New Outlook.Application
        ' Like Outlook, the host reports an add-in's unhandled error and goes on running.
        AddHandler Application.ThreadException, Sub(sender, e) Console.Error.WriteLine(e.Exception.Message)
        Dim addin As ObroVik.MSO.ADXAddinModule = CType(CreateObject("OA.AddinModule"), ObroVik.MSO.ADXAddinModule)
        addin.OnConnection(app)
        ' Every inspector, also one the add-in opens, keeps the host running until the last closes.
        AddHandler app.Inspectors.NewInspector, Sub(i) AddHandler i.Window.FormClosed, Sub() If app.Inspectors.Count = 0 Then Application.ExitThread()
        For Each key As String In mails
            Dim mail As Outlook.MailItem = Find(app.Session.Folders, key)
            If mail Is Nothing Then Console.Error.WriteLine("No mail has the subject or EntryID " & key) Else mail.Display()
        Next
        If app.Inspectors.Count > 0 Then Application.Run()
        addin.OnBeginShutdown()
        addin.OnDisconnection()
    End Sub

    ''' <summary>The first mail in these folders or their subfolders whose subject or EntryID is key.</summary>
    Function Find(ByVal folders As Outlook.Folders, ByVal key As String) As Outlook.MailItem
        For Each folder As Outlook.MAPIFolder In folders
            For Each item As Object In folder.Items
                Dim mail As Outlook.MailItem = TryCast(item, Outlook.MailItem)
                If mail IsNot Nothing AndAlso (mail.Subject = key OrElse mail.EntryID = key) Then Return mail
            Next
            Find = Find(folder.Folders, key)
            If Find IsNot Nothing Then Return Find
        Next
        Return Nothing
    End Function
End Module
