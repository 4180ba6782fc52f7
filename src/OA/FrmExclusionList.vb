' Edits a list of names or email addresses to exclude, stored one per line in a text file under
' the user path with its name taken from a setting. The constructor fills the list box from that
' file. Adds and removals change only the box. OK overwrites the file with the box's contents, and
' Cancel closes without saving.
Imports System.IO

Class FrmExclusionList

    Sub New()
        InitializeComponent()
        LoadList()
    End Sub

    ' load the list from the text file
    Private Sub LoadList()
        Dim exclusionNamesOrEmailAddressPath As String = ThisAssembly.Inst.userPath & "/" & My.Settings.ContactExclusionNamesOrEmailAddress
        ' If the file is missing, the box starts empty and nothing is created until OK is pressed.
        If Not File.Exists(exclusionNamesOrEmailAddressPath) Then
            Return
        End If
        Dim sr As New StreamReader(exclusionNamesOrEmailAddressPath)
        Dim s As String

        Do  'till null
            s = sr.ReadLine()
            If Not IsNothing(s) Then

                If s <> String.Empty Then

                    s = s.Trim()
                    If s.Length > 0 Then
                        Me.ExclusionListBox.Items.Add(s)
                    End If

                End If
            End If
            Application.DoEvents()
        Loop While (Not IsNothing(s))
        sr.Close()
    End Sub
    Private Sub SaveList()  'save to file resets
        Dim s As String
        ' The writer truncates or creates the file, so the saved file holds exactly the box's
        ' current entries.
        Dim sw As New StreamWriter(ThisAssembly.Inst.userPath & "/" & My.Settings.ContactExclusionNamesOrEmailAddress)
        sw.AutoFlush = True

        For Each s In ExclusionListBox.Items

            If Not IsNothing(s) Then

                If s <> String.Empty Then

                    s = s.Trim()
                    If s.Length > 0 Then
                        sw.WriteLine(s)
                    End If
                    Application.DoEvents()

                End If

            End If
        Next s
        sw.Close()
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        SaveList()
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    'add string to list if not already added
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        If IsNothing(Me.InputTextBox.Text) Then
            Return
        End If
        Me.InputTextBox.Text = Me.InputTextBox.Text.Trim()
        If Me.InputTextBox.Text <> String.Empty And Not Me.ExclusionListBox.Items.Contains(Me.InputTextBox.Text) Then
            Me.ExclusionListBox.Items.Add(Me.InputTextBox.Text)
            Me.InputTextBox.Text = String.Empty
        End If

        If Me.ExclusionListBox.Items.Count > 0 Then
            Me.RemoveButton.Enabled = True
        End If
    End Sub

    Private Sub RemoveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveButton.Click
        Me.ExclusionListBox.RemoveSelectedItems()
        If Me.ExclusionListBox.Items.Count <= 0 Then
            Me.RemoveButton.Enabled = False
        End If
    End Sub

    Private Sub ExclusionListBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ExclusionListBox.KeyDown
        If e.KeyCode = Keys.Delete Then
            Me.RemoveButton.PerformClick()
        End If
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        ' An empty clip rectangle is skipped because a gradient brush cannot be built on a
        ' zero-sized area.
        If Not e.ClipRectangle.IsEmpty Then
            Dim br As New Drawing2D.LinearGradientBrush(e.ClipRectangle, Color.White, Color.CornflowerBlue, Drawing2D.LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(br, e.ClipRectangle)
            br.Dispose()
        End If
    End Sub
End Class
