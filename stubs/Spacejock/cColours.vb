' Stand-in for the outside library Spacejock (cColours): the ink colours used for list entries.
Namespace Spacejock

    Public Class cColours
        Public Shared ReadOnly PurpleInk As Color = Color.FromArgb(128, 0, 128)
        Public Shared ReadOnly OrangeInk As Color = Color.FromArgb(224, 112, 0)
        Public Shared ReadOnly RedInk As Color = Color.FromArgb(192, 0, 0)
        Public Shared ReadOnly GreyInk As Color = Color.FromArgb(128, 128, 128)
    End Class

End Namespace
