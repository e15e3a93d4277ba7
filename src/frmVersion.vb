''' <summary>
''' The version dialog: the program's name and the assembly's version. OK closes it through its
''' DialogResult.
''' </summary>
Public Class frmVersion

    Private Sub frmVersion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        バージョン.Text = "バージョン " & Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()

    End Sub

End Class
