Namespace Thai_GarviVel
Public Class WebForm1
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
        If IsPostBack Then
        Else
            editor1.InnerText = ""
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Val(TextBox2.Text) = 1 Then
            Strsql = "Update TB_Codeforweb set CD_HTML='" & Replace(editor1.InnerText, "'", "''") & "' Where INO=" & Val(TextBox1.Text)
        ElseIf Val(TextBox2.Text) = 2 Then
            Strsql = "Update TB_Codeforweb set HTML_MEMO='" & Replace(editor1.InnerText, "'", "''") & "' Where INO=" & Val(TextBox1.Text)
        End If
        GetExec(Strsql, "tvbc")
    End Sub

    Private Sub editor1_ServerChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles editor1.ServerChange

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Label1.Text = editor1.InnerText
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Val(TextBox2.Text) = 1 Then
            Strsql = " select * from TB_Codeforweb where INO=" & Val(TextBox1.Text)
            Label1.Text = GetDataCol(Strsql, "M_TVCouncil", "CD_HTML")
            editor1.InnerText = GetDataCol(Strsql, "tvbc", "CD_HTML")
        ElseIf Val(TextBox2.Text) = 2 Then
            Strsql = " select * from TB_Codeforweb where INO=" & Val(TextBox1.Text)
            Label1.Text = GetDataCol(Strsql, "M_TVCouncil", "HTML_MEMO")
            editor1.InnerText = GetDataCol(Strsql, "tvbc", "HTML_MEMO")
        End If
    End Sub
End Class
End Namespace
