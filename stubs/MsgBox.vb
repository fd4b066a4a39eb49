' Stand-in for the MessageBoxDemo.xDialogs message-box library, which no registry serves: it hands
' on to Windows Forms' MessageBox, with an OK button and an information or error icon.
Namespace MessageBoxDemo.xDialogs

    Public Class MsgBox
        Public Enum Buttons
            OK
        End Enum

        Public Enum MsgIcon
            Info
            [Error]
        End Enum

        Public Enum AnimateStyle
            FadeIn
        End Enum

        Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal button As Buttons, ByVal icon As MsgIcon, ByVal style As AnimateStyle) As DialogResult
            Return MessageBox.Show(text, caption, MessageBoxButtons.OK, If(icon = MsgIcon.Info, MessageBoxIcon.Information, MessageBoxIcon.Error))
        End Function
    End Class

End Namespace
