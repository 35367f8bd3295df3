''' <summary>
''' On load it disables Form1's Button3, then runs Form1's purge, insert and remote-filter routines
''' in order; Button1 closes the form.
''' </summary>
Public Class notification

    Private Sub notification_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Form1.Button3.Enabled = False
        Form1.purgedata()
        Form1.insertmeplease()
        Form1.filterRemote()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
