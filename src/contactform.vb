''' <summary>
''' Fills the contact label on load with a help sentence built around the product title from the
''' project's resources.
''' </summary>
Public Class contactform

    Private Sub contactform_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lbl_contact.Text = "For help with " & My.Resources.product_title & ", please contact the product's author."
    End Sub
End Class
