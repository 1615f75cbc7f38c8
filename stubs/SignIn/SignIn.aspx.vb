' Stand-in for the larger program's sign-in: it sets Session("StaffID") to the staff id typed in,
' with no password, and goes on to the question page's add form.
Public Class SignIn
    Inherits System.Web.UI.Page
    Protected WithEvents txtStaffID As System.Web.UI.WebControls.TextBox
    Protected WithEvents btSignIn As System.Web.UI.WebControls.Button

    Protected Sub btSignIn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSignIn.Click
        Session("StaffID") = CInt(Val(txtStaffID.Text))
        Response.Redirect("Questions/Question_Edit.aspx?QuestionHeader=1")
    End Sub
End Class
