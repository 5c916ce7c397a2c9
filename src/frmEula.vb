''' <summary>
''' Displays the licence file named by the shared value field from the MyPath folder. Cancelling, or
''' a missing file, sets the shared abort flag for the caller to check once the dialog closes.
''' </summary>
Public Class frmEula

    Private Sub frmEula_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim f As String
        Dim sr As IO.StreamReader

        f = MyPath + "\" + value
        If Not System.IO.File.Exists(f) Then
            MsgBox("Cannot find EULA file", MsgBoxStyle.Critical, "Installation Error")
            abort = True
            Exit Sub
        End If

        sr = New IO.StreamReader(f)
        txtEula.Text = sr.ReadToEnd()
        ' An oversized position puts the caret at the end of the text.
        txtEula.SelectionStart = 999999
        sr.Close()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        abort = True
        Me.Close()
    End Sub

    Private Sub cmdInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInstall.Click
        Me.Close()
    End Sub

    Private Sub chkAgree_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAgree.CheckedChanged
        ' Install can be clicked only while the agree box is ticked.
        cmdInstall.Enabled = chkAgree.Checked
    End Sub
End Class
