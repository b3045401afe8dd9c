''' <summary>
''' Dialog that shows the saved Quake 3 executable path, lets the user type or browse for another,
''' and saves it through Q3PathHelper only on OK. The DialogResult tells the caller whether the
''' setting was written: OK after saving, Cancel from the Cancel button.
''' </summary>
Public Class frmQ3Path

    Dim pathProvider As New Q3PathHelper

    Private Sub frmQ3Path_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load the current settings and apply them to them to be displayed
        txtPath.Text = pathProvider.GetPath
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' An empty box keeps the dialog open; text of only spaces still passes and is saved.
        If String.IsNullOrEmpty(txtPath.Text) = True Then
            MessageBox.Show("Please provide the path field with a value.")
        Else
            ' Save path
            pathProvider.SetPath(txtPath.Text)
            ' Set dialog result to ok
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            ' Close the dialog
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        ' Browsing only fills the box; nothing is saved until OK.
        If fileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtPath.Text = fileDialog.FileName
        End If
    End Sub
End Class
