' Stand-in for Crownwood.DotNetMagic.Controls.TabPage (commercial, not to be had here): a panel
' with the title that the wizard finds its pages by, and the properties that the designer sets.
Namespace Controls
    Public Class TabPage
        Inherits Panel

        Public Property Title As String
        Public Property ToolTip As String
        Public Property Selected As Boolean
        Public Property InactiveBackColor As Color
        Public Property InactiveTextBackColor As Color
        Public Property InactiveTextColor As Color
        Public Property SelectBackColor As Color
        Public Property SelectTextBackColor As Color
        Public Property SelectTextColor As Color
    End Class
End Namespace
