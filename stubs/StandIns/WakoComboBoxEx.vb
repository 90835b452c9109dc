' Stand-in for the maker's WakoComboBoxEx control, which can't be had here: a ComboBox whose
' back colour is OnBackColor while it has the focus and OutBackColor otherwise.
Namespace WakoCombBoxEx
    Public Class WakoComboBoxEx
        Inherits System.Windows.Forms.ComboBox

        Public Property OnBackColor As System.Drawing.Color = System.Drawing.Color.White
        Public Property OutBackColor As System.Drawing.Color = System.Drawing.Color.White

        Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
            BackColor = OnBackColor
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
            BackColor = OutBackColor
            MyBase.OnLeave(e)
        End Sub
    End Class
End Namespace
