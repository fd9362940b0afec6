''' <summary>
''' Help > About. MDIParent1 sets MDIParent1Form before showing it; the box shows the product's
''' title as the main window has it and the program's version.
''' </summary>
Public Class AboutBox

    Private m_MDIParent1Form As MDIParent1

    Public WriteOnly Property MDIParent1Form() As MDIParent1
        Set(ByVal value As MDIParent1)
            m_MDIParent1Form = value
        End Set
    End Property

    Private Sub AboutBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About " & m_MDIParent1Form.ProdTitle
        ProductNameLabel.Text = m_MDIParent1Form.ProdTitle
        VersionLabel.Text = "Version " & My.Application.Info.Version.ToString
        CopyrightLabel.Text = My.Application.Info.Copyright
    End Sub

End Class
