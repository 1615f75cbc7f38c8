Imports POSMySQL
Imports MySql.Data.MySqlClient

Partial Public Class Questions_Question_Edit
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared by every handler in the page; Page_Load assigns the open connection from
    ''' EstablishConnection, and Page_Unload closes it at the end of each request.
    ''' </summary>
    Dim objDB As New POSMySQL.POSControl.CDBUtil
    Dim objCnn As New MySqlConnection
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If CInt(Me.User.Identity.IsAuthenticated) <= 0 Then
            ' Any request without a positive StaffID in session is sent to the logout page before
            ' any database work is done.
            If Session("StaffID") <= 0 Then
                Response.Redirect("../Logout.aspx")
            End If
            objCnn = objDB.EstablishConnection()
            ' The browser confirm dialog returns false on cancel, which stops the button's
            ' postback, so the server click handler never runs.
            btSaveQuestion.Attributes.Add("OnClick", "javascript:if (!confirm('คุณต้องการบันทึกข้อมูลนี้ใช่หรือไม่')) return false")
            btUpdateQuestion.Attributes.Add("OnClick", "javascript:if (!confirm('คุณต้องการบันทึกแก้ไขข้อมูลนี้ใช่หรือไม่')) return false")
            ' QuestionHeader 1 keeps the page in add mode with the Save button; 2 switches it to
            ' edit mode by hiding Save and showing Update.
            If CDbl(Request.QueryString("QuestionHeader")) = 1 Then
                lbQuestionHeader.Text = "เพิ่มข้อมูลคำถาม"
            ElseIf CDbl(Request.QueryString("QuestionHeader")) = 2 Then
                lbQuestionHeader.Text = "แก้ไขข้อมูลคำถาม"
                btSaveQuestion.Visible = False
                btUpdateQuestion.Visible = True
            End If
            ' The type list is bound only on the first request, and view state keeps its items and
            ' selection across postbacks. It must be filled before the stored QDDTypeID is
            ' selected below.
            If Not IsPostBack Then
                GetUDDType()
            End If
            If Not Request.QueryString("QDDID") Is Nothing And IsNumeric(Request.QueryString("QDDID")) Then
                Dim tblData As New DataTable
                ' The row is read on every request, but the guard below copies it into the
                ' controls only on the first one.
                tblData = objDB.List("SELECT * FROM QuestionDefineData WHERE QDDID=" & Request.QueryString("QDDID"), objCnn)
                ' Copying on postbacks too would overwrite the user's edits before the Update
                ' handler reads the text boxes.
                If Not Page.IsPostBack And tblData.Rows.Count > 0 Then
                    If Not IsDBNull(tblData.Rows(0).Item("QDDName")) Then
                        txtQDDName.Text = CStr(tblData.Rows(0).Item("QDDName"))
                    End If
                    If Not IsDBNull(tblData.Rows(0).Item("QDDDisplayNameInFront")) Then
                        txtQDDDisplayInFront.Text = CStr(tblData.Rows(0).Item("QDDDisplayNameInFront"))
                    End If
                    If Not IsDBNull(tblData.Rows(0).Item("QDDTypeID")) Then
                        ' Setting SelectedValue works only if the stored type ID matches one of
                        ' the items bound by GetUDDType.
                        ddlQDDType.SelectedValue = CStr(tblData.Rows(0).Item("QDDTypeID"))
                    End If
                    If Not IsDBNull(tblData.Rows(0).Item("IsRequired")) Then
                        ddlIsRequired.SelectedValue = CStr(tblData.Rows(0).Item("IsRequired"))
                    End If
                    If Not IsDBNull(tblData.Rows(0).Item("QDDOrdering")) Then
                        txtQDDOrdering.Text = CStr(tblData.Rows(0).Item("QDDOrdering"))
                    End If
                End If
            End If
        End If
    End Sub
    Protected Sub Page_Unload(sender As Object, e As EventArgs) Handles Me.Unload
        ' Closes the connection at the end of the request; the click handlers reopen it if its
        ' state is not Open.
        objCnn.Close()
    End Sub

    Protected Sub btSaveQuestion_Click(sender As Object, e As EventArgs) Handles btSaveQuestion.Click
        Try
            Dim intQDDID As Int32 = 0
            Dim tblData As New DataTable
            ' The new ID is the current maximum plus one. For example, a highest QDDID of 7 gives
            ' 8, and an empty table returns DBNull, which gives 1.
            tblData = objDB.List("SELECT MAX(QDDID)FROM QuestionDefineData", objCnn)
            If IsDBNull(tblData.Rows(0).Item(0)) Then
                intQDDID = 1
            Else
                intQDDID = CInt(tblData.Rows(0).Item(0) + 1)
            End If
            Dim strSQL As String
            ' QDDGID is always inserted as 0; the other columns come from the form through
            ' parameters.
            strSQL = "INSERT INTO QuestionDefineData(QDDID,QDDName,QDDDisplayNameInFront,QDDTypeID,QDDGID,QDDOrdering,IsRequired)VALUES(" & _
                     "@QDDID,@QDDName,@QDDDisplayNameInFront,@QDDTypeID,0,@QDDOrdering,@IsRequired)"
            If objCnn.State <> ConnectionState.Open Then
                objCnn.Open()
            End If
            Using cmd As New MySqlCommand(strSQL, objCnn)
                cmd.Parameters.AddWithValue("@QDDID", intQDDID)
                cmd.Parameters.AddWithValue("@QDDName", txtQDDName.Text)
                cmd.Parameters.AddWithValue("@QDDDisplayNameInFront", txtQDDDisplayInFront.Text)
                cmd.Parameters.AddWithValue("@QDDTypeID", ddlQDDType.SelectedValue)
                ' CLng throws on empty or non-numeric ordering text, and the Catch below shows
                ' that message in ErrMsg instead of saving.
                cmd.Parameters.AddWithValue("@QDDOrdering", CLng(txtQDDOrdering.Text))
                cmd.Parameters.AddWithValue("@IsRequired", ddlIsRequired.SelectedValue)
                cmd.ExecuteNonQuery()
            End Using
            ' The redirect back to the setup list happens only after the insert succeeds.
            Response.Redirect("../Questions/Question_Setup.aspx")
        Catch ex As Exception
            ErrMsg.InnerText = ex.Message
        End Try
    End Sub

    Protected Sub btUpdateQuestion_Click(sender As Object, e As EventArgs) Handles btUpdateQuestion.Click
        Try
            Dim strSQL As String
            strSQL = "UPDATE QuestionDefineData SET QDDName=@QDDName,QDDDisplayNameInFront=@QDDDisplayNameInFront" & _
                     ",QDDTypeID=@QDDTypeID,QDDOrdering=@QDDOrdering,IsRequired=@IsRequired" & _
                     " WHERE QDDID=@QDDID"
            If objCnn.State <> ConnectionState.Open Then
                objCnn.Open()
            End If
            Using cmd As New MySqlCommand(strSQL, objCnn)
                cmd.Parameters.AddWithValue("@QDDName", txtQDDName.Text)
                cmd.Parameters.AddWithValue("@QDDDisplayNameInFront", txtQDDDisplayInFront.Text)
                cmd.Parameters.AddWithValue("@QDDTypeID", ddlQDDType.SelectedValue)
                cmd.Parameters.AddWithValue("@QDDOrdering", CLng(txtQDDOrdering.Text))
                cmd.Parameters.AddWithValue("@IsRequired", ddlIsRequired.SelectedValue)
                ' The row to update is identified by the QDDID query-string value, converted with
                ' CLng, so a missing or non-numeric value ends in the Catch block.
                cmd.Parameters.AddWithValue("@QDDID", CLng(Request.QueryString("QDDID")))
                cmd.ExecuteNonQuery()
            End Using
            Response.Redirect("../Questions/Question_Setup.aspx")
        Catch ex As Exception
            ErrMsg.InnerText = ex.Message
        End Try
    End Sub
    Protected Sub btCancel_Click(sender As Object, e As EventArgs) Handles btCancel.Click
        Response.Redirect("../Questions/Question_Setup.aspx")
    End Sub
    Sub GetUDDType()
        Dim tblData As New DataTable
        ' Only UDDType rows with UDDTypeID 4 are offered as question data types.
        tblData = objDB.List("SELECT * FROM UDDType WHERE UDDTypeID in(4)", objCnn)
        ddlQDDType.DataTextField = "UDDTypeName"
        ddlQDDType.DataValueField = "UDDTypeID"
        ddlQDDType.DataSource = tblData
        ddlQDDType.DataBind()
        ' The placeholder is inserted after DataBind so it sits at index 0, and its empty value
        ' means no type was chosen.
        ddlQDDType.Items.Insert(0, " -- เลือกชนิดของข้อมูล -- ")
        ddlQDDType.Items(0).Value = ""
    End Sub
End Class
