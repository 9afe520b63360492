' Stands in for WPF's System.Windows.Input.Keyboard.IsKeyDown and System.Windows.Input.Key
' (PresentationCore), which Mono does not have. The state comes from the program's own windows: a
' table of the keys down, kept by a message filter that watches the key messages of the WinForms
' message loop, and Control.ModifierKeys for Shift, Ctrl and Alt.
Namespace System.Windows.Input

    ''' <summary>
    ''' The WPF keys the program queries, with their WPF values.
    ''' </summary>
    Public Enum Key
        Tab = 3
        D2 = 36
        D7 = 41
        A = 44
        B = 45
        E = 48
        J = 53
        P = 59
        R = 61
        T = 63
        W = 66
        LeftShift = 116
        LeftCtrl = 118
        LeftAlt = 120
    End Enum

    Public NotInheritable Class Keyboard

        Private Shared ReadOnly Filtre As New FiltreTouches

        Shared Sub New()
            Application.AddMessageFilter(Filtre)
        End Sub

        Private Sub New()
        End Sub

        Public Shared Function IsKeyDown(ByVal k As Key) As Boolean
            Select Case k
                Case Key.LeftShift
                    Return (Control.ModifierKeys And Keys.Shift) = Keys.Shift OrElse Filtre.Enfoncee(Keys.ShiftKey) OrElse Filtre.Enfoncee(Keys.LShiftKey)
                Case Key.LeftCtrl
                    Return (Control.ModifierKeys And Keys.Control) = Keys.Control OrElse Filtre.Enfoncee(Keys.ControlKey) OrElse Filtre.Enfoncee(Keys.LControlKey)
                Case Key.LeftAlt
                    Return (Control.ModifierKeys And Keys.Alt) = Keys.Alt OrElse Filtre.Enfoncee(Keys.Menu) OrElse Filtre.Enfoncee(Keys.LMenu)
                Case Else
                    Return Filtre.Enfoncee(VersKeys(k))
            End Select
        End Function

        Private Shared Function VersKeys(ByVal k As Key) As Keys
            Select Case k
                Case Key.Tab : Return Keys.Tab
                Case Key.D2 : Return Keys.D2
                Case Key.D7 : Return Keys.D7
                Case Key.A To Key.W : Return CType(Keys.A + (k - Key.A), Keys)
            End Select
            Return Keys.None
        End Function

        ''' <summary>
        ''' Keeps the virtual-key codes of the keys pressed and not yet released in the program's
        ''' windows.
        ''' </summary>
        Private Class FiltreTouches
            Implements IMessageFilter

            Private Const WM_KEYDOWN As Integer = &H100
            Private Const WM_KEYUP As Integer = &H101
            Private Const WM_SYSKEYDOWN As Integer = &H104
            Private Const WM_SYSKEYUP As Integer = &H105

            Private ReadOnly Enfoncees As New HashSet(Of Integer)

            Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
                Dim Vk As Integer = CInt(m.WParam.ToInt64 And &HFF)
                SyncLock Enfoncees
                    Select Case m.Msg
                        Case WM_KEYDOWN, WM_SYSKEYDOWN
                            Enfoncees.Add(Vk)
                        Case WM_KEYUP, WM_SYSKEYUP
                            Enfoncees.Remove(Vk)
                    End Select
                End SyncLock
                Return False
            End Function

            Public Function Enfoncee(ByVal k As Keys) As Boolean
                SyncLock Enfoncees
                    Return Enfoncees.Contains(CInt(k))
                End SyncLock
            End Function
        End Class

    End Class

End Namespace
