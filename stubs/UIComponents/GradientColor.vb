' Stands in for the UIComponents XP panel library: GradientColor, a start and an end colour. Stored in .resx as a
' BinaryFormatter payload with two Int32 members, "Start" and "End" (the colours' ARGB values).
Imports System.Runtime.Serialization

Namespace UIComponents

    <Serializable()>
    Public Class GradientColor
        Implements ISerializable

        Public Property Start As Color
        Public Property [End] As Color

        Public Sub New()
            Me.New(Color.White, Color.White)
        End Sub

        Public Sub New(ByVal startColor As Color, ByVal endColor As Color)
            Start = startColor
            [End] = endColor
        End Sub

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            Me.New(Color.FromArgb(info.GetInt32("Start")), Color.FromArgb(info.GetInt32("End")))
        End Sub

        Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
            info.AddValue("Start", Start.ToArgb())
            info.AddValue("End", [End].ToArgb())
        End Sub

        ''' <summary>A brush over rect (at least 1x1) in the given direction.</summary>
        Friend Function CreateBrush(ByVal rect As Rectangle, ByVal mode As LinearGradientMode) As Brush
            If rect.Width < 1 OrElse rect.Height < 1 Then rect = New Rectangle(rect.X, rect.Y, Math.Max(1, rect.Width), Math.Max(1, rect.Height))
            Return New LinearGradientBrush(rect, Start, [End], mode)
        End Function

    End Class

End Namespace
