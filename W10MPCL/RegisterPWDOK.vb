''' <summary>
''' The licence check. No registration can be verified in this build and no key is made, so it
''' tells the user that this copy is not registered and refuses.
''' </summary>
Public Module RegisterPWDOK

    Public Function RegisteredAndPasswordOK(ByVal Owner As Form) As Boolean
        MessageBox.Show(Owner, "This copy is not registered.", Owner.Text, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Return False
    End Function

End Module
