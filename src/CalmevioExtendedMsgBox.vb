Namespace CalmevioExtendedMsgBox

    ' The values are those of MessageBoxIcon, MessageBoxButtons and MessageBoxDefaultButton.
    Public Enum MsgTypes
        [Error] = MessageBoxIcon.Error
        Question = MessageBoxIcon.Question
    End Enum

    Public Enum ButtonList
        OkOnly = MessageBoxButtons.OK
        OkCancel = MessageBoxButtons.OKCancel
    End Enum

    Public Enum DefaultButtons
        Button1 = MessageBoxDefaultButton.Button1
        Button2 = MessageBoxDefaultButton.Button2
    End Enum

    Public Enum SoundTypes
        None
    End Enum

    Public Module ExtendedMsgBox

        ' Shows a modal box with the text, the icon of its type, its buttons and default button, and
        ' returns the DialogResult of the button pressed. Without a title the program's title is shown,
        ' as with MsgBox. A TopMost box without an owner stays above all other windows.
        Public Function MsgBoxEx(Text As String, MsgType As MsgTypes, Optional Title As String = Nothing, Optional Buttons As ButtonList = ButtonList.OkOnly, Optional DefaultButton As DefaultButtons = DefaultButtons.Button1, Optional Sound As SoundTypes = SoundTypes.None, Optional Owner As IWin32Window = Nothing, Optional TopMost As Boolean = False) As DialogResult
            Using TopOwner As Form = If(TopMost AndAlso Owner Is Nothing, New Form With {.TopMost = True}, Nothing)
                Return MessageBox.Show(If(TopOwner, Owner), Text, If(Title, My.Application.Info.Title), CType(Buttons, MessageBoxButtons), CType(MsgType, MessageBoxIcon), CType(DefaultButton, MessageBoxDefaultButton))
            End Using
        End Function

    End Module

End Namespace
