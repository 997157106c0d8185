' Stand-in for Infragistics.Win (not served): the appearance objects and enums that the designers
' set. They only hold their values.
Namespace Infragistics.Win

    Public Enum DefaultableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum GradientStyle
        None
        Vertical
    End Enum

    Public Enum Alpha
        [Default]
        Transparent
    End Enum

    Public Class FontData
        Public Property Name As String
        Public Property SizeInPoints As Single
        Public Property BoldAsString As String
    End Class

    Public Class Appearance
        Public Property BackColor As Color
        Public Property BackColor2 As Color
        Public Property BackGradientStyle As GradientStyle
        Public Property ForeColor As Color
        Public Property ThemedElementAlpha As Alpha
        Public ReadOnly Property FontData As New FontData
    End Class

End Namespace
