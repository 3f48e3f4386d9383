''' <summary>
''' Shows an about dialog: the constructor builds two labels and an OK button in code, and the Load
''' handler fills the caption, product name and version from the application's assembly info.
''' </summary>
Public Class AboutBox1
    Inherits System.Windows.Forms.Form

    Friend WithEvents LabelProductName As Label
    Friend WithEvents LabelVersion As Label
    Friend WithEvents OKButton As Button

    Public Sub New()
        LabelProductName = New Label With {.Location = New Point(20, 20), .AutoSize = True}
        LabelVersion = New Label With {.Location = New Point(20, 45), .AutoSize = True}
        OKButton = New Button With {.Location = New Point(160, 80), .Text = "OK", .DialogResult = DialogResult.OK}
        Me.Controls.AddRange({LabelProductName, LabelVersion, OKButton})
        ' Enter clicks OK, and its DialogResult closes the dialog when it is shown with
        ' ShowDialog.
        Me.AcceptButton = OKButton
        Me.ClientSize = New Size(255, 115)
    End Sub

    Private Sub AboutBox1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "About " & My.Application.Info.Title
        LabelProductName.Text = My.Application.Info.ProductName
        LabelVersion.Text = "Version " & My.Application.Info.Version.ToString
    End Sub

End Class
