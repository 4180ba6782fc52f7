' Stands in for the UIComponents XP panel library: ImageSet, a list of images of one size for panel captions.
Namespace UIComponents

    Public Class ImageSet
        Inherits Component

        Public Property Size As Size = New Size(16, 16)
        Public Property TransparentColor As Color = Color.Empty
        Public ReadOnly Property Images As New List(Of Image)

        ''' <summary>The image at index, or Nothing when index is outside the list.</summary>
        Public Function GetImage(ByVal index As Integer) As Image
            If index < 0 OrElse index >= Images.Count Then Return Nothing
            Return Images(index)
        End Function

    End Class

    ''' <summary>Which image of an ImageSet a panel caption shows in each state.</summary>
    Public Class PanelImageItems
        Public Property ImageSet As ImageSet
        Public Property Normal As Integer = -1
        Public Property Pressed As Integer = -1
        Public Property Highlight As Integer = -1
        Public Property Disabled As Integer = -1
    End Class

    ''' <summary>Caption text colours of one state.</summary>
    Public Class PanelTextColors
        Public Property Foreground As Color
        Public Sub New(ByVal foreground As Color)
            Me.Foreground = foreground
        End Sub
    End Class

End Namespace
