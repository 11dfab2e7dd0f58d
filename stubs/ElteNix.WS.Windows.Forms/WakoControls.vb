' Stand-ins for the control libraries WakoTextBoxEx and WakoDateTimePicker.

Namespace WakoTextBoxEx

    ''' <summary>A TextBox showing OnBackColor while it has focus and OutBackColor otherwise.</summary>
    Public Class WakoTextBoxEx
        Inherits TextBox

        Public Property OnBackColor As Color = Color.White
        Public Property OutBackColor As Color = Color.White

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            BackColor = OnBackColor
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            BackColor = OutBackColor
            MyBase.OnLeave(e)
        End Sub
    End Class

End Namespace

Namespace WakoDateTimePicker

    Public Class WakoDateTimePicker
        Inherits DateTimePicker
    End Class

End Namespace
