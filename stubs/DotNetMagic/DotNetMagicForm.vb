' Stand-in for Crownwood.DotNetMagic.Forms.DotNetMagicForm (commercial, not to be had here):
' a plain Windows Forms form that the dialogs inherit.
Namespace Forms
    Public Class DotNetMagicForm
        Inherits Form
    End Class
End Namespace
