' Designer-generated part of a PanelHandle-derived class that declares its menu items, button and
' text box lists, wait and error helpers, and state for an Outlook search and contact. Dispose
' frees the designer's component container before handing off to the base class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class ContactHandle
    Inherits OA.PanelHandle

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextBoxPasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBoxCutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GoToURLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Friend Const moduleName As String = "Associated Contact"
    ''' <summary>
    ''' ArrayList is untyped, so items read back as Object and need casting.
    ''' </summary>
    Friend buttons As New ArrayList
    Friend textBoxes As New ArrayList
    Friend InfWait As New IndefiniteWait
    Friend fatalErr As New FatalError

    ''' <summary>
    ''' Fields holding the state of an Outlook search and its results.
    ''' </summary>
    Private myResultCount As Integer
    Private mySearch As Interop.Outlook.Search
    Private mySearchCompleteResults As Interop.Outlook.Results
    Private myContact As New OutlookContactAccess

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The check skips the container when the designer created none, and skips managed cleanup
        ' when called from finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths, so the base class always disposes.
        MyBase.Dispose(disposing)
    End Sub

End Class
