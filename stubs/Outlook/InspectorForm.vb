' Stand-in for Outlook's inspector window (Interop.Outlook): a plain form showing a mail (header,
' body, and Send for an unsent mail) or a contact (its filled-in fields).
Imports System.Drawing
Imports System.Windows.Forms

Namespace Interop.Outlook
    Friend Class InspectorForm
        Inherits Form
        Private ReadOnly myBoxes As New Dictionary(Of String, TextBox)

        Public Sub New(ByVal inspector As Inspector, ByVal item As OutlookItem)
            Size = New Size(760, 520)
            Dim body As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill, .ReadOnly = True}
            Dim header As New TableLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True, .ColumnCount = 2, .Padding = New Padding(4)}
            header.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
            header.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            Controls.Add(body)
            Controls.Add(header)
            Dim mail As MailItem = TryCast(item, MailItem)
            If mail IsNot Nothing Then
                Text = If(String.IsNullOrEmpty(mail.Subject), "Untitled", mail.Subject) & " - Message"
                Dim editable As Boolean = Not mail.Sent
                AddRow(header, "From", If(mail.SenderEmailAddress Is Nothing, mail.SenderName, String.Format("{0} <{1}>", mail.SenderName, mail.SenderEmailAddress)), False)
                AddRow(header, "To", mail.To, editable)
                AddRow(header, "Cc", mail.CC, editable)
                AddRow(header, "Subject", mail.Subject, editable)
                If mail.Sent Then AddRow(header, "Sent", mail.SentOn.ToString("g"), False)
                body.Text = mail.Body
                body.ReadOnly = Not editable
                If editable Then
                    Dim send As New Button With {.Text = "Send", .Dock = DockStyle.Top}
                    AddHandler send.Click, Sub()
                                               mail.To = myBoxes("To").Text
                                               mail.CC = myBoxes("Cc").Text
                                               mail.Subject = myBoxes("Subject").Text
                                               mail.Body = body.Text
                                               Try
                                                   mail.Send()
                                                   Close()
                                               Catch ex As Exception
                                                   MessageBox.Show(ex.Message, "Microsoft Office Outlook", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                               End Try
                                           End Sub
                    Controls.Add(send)
                End If
            Else
                ' An item that is neither a mail nor a contact makes CType throw here. Outlook
                ' instead opens appointments, tasks and its other items in inspectors of their
                ' own.
                Dim contact As ContactItem = CType(item, ContactItem)
                Text = contact.FullName & " - Contact"
                Dim lines As New List(Of String)
                ' A contact shows only as read-only lines of its non-empty text properties,
                ' without MessageClass and EntryID, with line breaks in a value joined by commas.
                ' Outlook shows an editable contact form instead.
                For Each p As ItemProperty In contact.ItemProperties
                    Dim v As Object = p.Value
                    If p.Type = OlUserPropertyType.olText AndAlso Not String.IsNullOrEmpty(CStr(v)) AndAlso p.Name <> "MessageClass" AndAlso p.Name <> "EntryID" Then lines.Add(p.Name & ": " & CStr(v).Replace(vbCrLf, ", "))
                Next
                body.Text = String.Join(vbCrLf, lines.ToArray)
            End If
        End Sub

        Private Sub AddRow(ByVal t As TableLayoutPanel, ByVal label As String, ByVal value As String, ByVal editable As Boolean)
            t.Controls.Add(New Label With {.Text = label & ":", .AutoSize = True, .Anchor = AnchorStyles.Left})
            Dim box As New TextBox With {.Text = value, .ReadOnly = Not editable, .Dock = DockStyle.Fill}
            t.Controls.Add(box)
            myBoxes(label) = box
        End Sub
    End Class
End Namespace
