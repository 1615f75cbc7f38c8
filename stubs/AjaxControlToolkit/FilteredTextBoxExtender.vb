' Stand-in for the AjaxControlToolkit package, which NuGet does not serve here:
' only the members the page's markup sets. It makes the target text box take digits only in the browser.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Enum FilterTypes
    Numbers = 1
End Enum

Public Class FilteredTextBoxExtender
    Inherits Control

    Public Property TargetControlID As String
    Public Property FilterType As FilterTypes

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        Dim txtTarget As WebControl = NamingContainer.FindControl(TargetControlID)
        If FilterType = FilterTypes.Numbers Then
            txtTarget.Attributes("oninput") = "this.value=this.value.replace(/[^0-9]/g,'')"
        End If
    End Sub
End Class
