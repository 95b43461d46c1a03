''' <summary>
''' Watches the application's messages and hands each key-down to the form, so the arrow keys move
''' the window whichever control has the focus. Every message goes on as before.
''' </summary>
Public Class MyAppFilter
    Implements IMessageFilter
    Private Const WM_KEYDOWN As Integer = &H100
    Private Form As FormMain

    Public Sub New(ByVal Form As FormMain)
        Me.Form = Form
    End Sub

    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        If m.Msg = WM_KEYDOWN Then
            Form.FormMain_KeyDown(Control.ModifierKeys.HasFlag(Keys.Shift), New KeyEventArgs(CType(m.WParam.ToInt32(), Keys)))
        End If
        Return False
    End Function
End Class
