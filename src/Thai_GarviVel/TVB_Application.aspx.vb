Namespace Thai_GarviVel
Public Class TVB_Application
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
    ' The Member fields that the report shows, in the order of TextBox1 to TextBox12.
    ReadOnly Fields As String() = {"Company_TH", "Company_EN", "Aut_Name_TH", "Aut_Name_EN", "Aut_Position_TH", "Aut_Position_EN", "Capital", "Address1", "Phone", "MobilePhone", "FAX", "MMail"}

    Function Boxes() As System.Web.UI.WebControls.TextBox()
        Return {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox9, TextBox10, TextBox11, TextBox12}
    End Function

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then Reload_Data()
    End Sub
    Sub Reload_Data()
        ' Only the signed-in member reads or changes their own application.
        If Request.QueryString("ID") <> Session("ID") Then Exit Sub
        Dim cls As New MISSQL
        cls.Database = "tvbc"
        Strsql = "select * From Member Where Company_ID=@ID"
        Dim DA As New SqlClient.SqlDataAdapter(Strsql, cls.Strcon)
        DA.SelectCommand.Parameters.AddWithValue("@ID", Request.QueryString("ID"))
        Dim Ds As New DataSet
        DA.Fill(Ds)
        Dim Tmp_Dt As DataTable = Ds.Tables(0)
        If Tmp_Dt.Rows.Count > 0 Then
            Dim Tmp_Dr As DataRow = Tmp_Dt.Rows(0)
            For I As Integer = 0 To Fields.Length - 1
                Boxes()(I).Text = Tmp_Dr.Item(Fields(I))
            Next
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Request.QueryString("ID") <> Session("ID") Then Exit Sub
        Dim cls As New MISSQL
        cls.Database = "tvbc"
        Strsql = "Update Member set Company_TH=@Company_TH, Company_EN=@Company_EN, Aut_Name_TH=@Aut_Name_TH, Aut_Name_EN=@Aut_Name_EN, Aut_Position_TH=@Aut_Position_TH, Aut_Position_EN=@Aut_Position_EN,"
        Strsql = Strsql & " Capital=@Capital, Address1=@Address1, Phone=@Phone, MobilePhone=@MobilePhone, FAX=@FAX, MMail=@MMail Where Company_ID=@ID"
        Dim Sqlcnn As New SqlClient.SqlConnection(cls.Strcon)
        Dim sqlcmd As New SqlClient.SqlCommand(Strsql, Sqlcnn)
        For I As Integer = 0 To Fields.Length - 1
            sqlcmd.Parameters.AddWithValue("@" & Fields(I), Boxes()(I).Text)
        Next
        sqlcmd.Parameters.AddWithValue("@ID", Request.QueryString("ID"))
        Sqlcnn.Open()
        sqlcmd.ExecuteNonQuery()
        Sqlcnn.Close()
        Response.Redirect("TVB_Application_Report.aspx?ID=" & Server.UrlEncode(Request.QueryString("ID")))
    End Sub
End Class
End Namespace
