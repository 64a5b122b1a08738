Namespace Thai_GarviVel
Public Class TVB_Application_Report
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region

    Dim Strsql As String
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Reload_Data()
    End Sub
    Sub Reload_Data()
        Dim Tmp_Mem_ID As String = Request.QueryString("ID")
        ' Only the signed-in member sees their own application.
        If Tmp_Mem_ID <> Session("ID") Then Exit Sub
        Strsql = " select M.* ,BST.Business_Desc,TOM.Member_Type_Desc From Member M,Type_of_Business BST,Type_Of_Member TOM Where M.Business_Type=BST.Business_type_id and M.Member_Type=TOM.Member_Type_ID and M.Status <>2 and TOM.Status <>2 and BST.Status <>2 and M.Company_ID='" & Replace(Tmp_Mem_ID, "'", "''") & "'"
        Dim Tmp_Dt As DataTable = GetDataTable(Strsql, "tvbc")
        If Tmp_Dt.Rows.Count > 0 Then
            Dim Tmp_Dr As DataRow = Tmp_Dt.Rows(0)
            Label3.Text = Tmp_Dr.Item("Company_TH")
            Label4.Text = Tmp_Dr.Item("Company_EN")
            Label5.Text = Tmp_Dr.Item("Aut_Name_TH")
            Label7.Text = Tmp_Dr.Item("Aut_Name_EN")
            Label6.Text = Tmp_Dr.Item("Aut_Position_TH")
            Label8.Text = Tmp_Dr.Item("Aut_Position_EN")
            Label9.Text = Tmp_Dr.Item("Business_Desc")
            Label10.Text = Tmp_Dr.Item("Company_ID")
            Label11.Text = Tmp_Dr.Item("Capital")
            Label12.Text = Tmp_Dr.Item("Address1")
            Label13.Text = Tmp_Dr.Item("Phone")
            Label14.Text = Tmp_Dr.Item("MobilePhone")
            Label15.Text = Tmp_Dr.Item("FAX")
            Label16.Text = Tmp_Dr.Item("MMail")
            Label17.Text = Tmp_Dr.Item("Member_Type_Desc")
            Label18.Text = Tmp_Dr.Item("M_UserName")
            Label19.Text = Tmp_Dr.Item("M_Password")
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SendMsg("การสมัครสมาชิกสำเร็จ โปรดตรวจสอบข้อมูลได้ตาม E-Mail ที่แจ้งไว้")
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Response.Redirect("TVB_Application.aspx?EDIT=2&ID=" & Request.QueryString("ID"))
    End Sub
End Class
End Namespace
