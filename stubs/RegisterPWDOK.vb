' Stand-in for the licence check: no licence can be had or made here, so it always refuses.
Public Class RegisterPWDOK
    ''' <summary>
    ''' 检查注册与密码。本替身总是告知用户未注册并返回 False
    ''' </summary>
    Public Shared Function RegisteredAndPasswordOK(frm As Form) As Boolean
        MessageBox.Show(frm, "This copy is not registered.", frm.Text, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Return False
    End Function
End Class
