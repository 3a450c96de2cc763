' A dialog that shows a comment in a text box and returns it through Comment; OK and Cancel both
' only close the form, leaving the text as edited.
Namespace Designer
Public Class frmComment

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Comment As String
        Get
            Return txtComment.Text
        End Get
        Set(ByVal Value As String)
            txtComment.Text = Value
            ' Puts the caret after the last character, so typing continues the existing comment
            ' instead of starting at its front.
            txtComment.SelectionStart = Len(txtComment.Text)
        End Set
    End Property

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
End Namespace
