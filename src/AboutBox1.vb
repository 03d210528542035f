''' <summary>
''' The version dialog that ヘルプ > バージョン情報(A) opens; OK closes it.
''' </summary>
Public Class AboutBox1

    Public Sub New()
        InitializeComponent()
        Me.Text = "バージョン情報"
        LabelProductName.Text = My.Application.Info.ProductName
        LabelVersion.Text = "バージョン " & My.Application.Info.Version.ToString()
    End Sub
End Class
