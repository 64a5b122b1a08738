' Renders a news and activity page into labels, driven by the CID, MM and NID query-string values
' and the session ID. Page_Load calls FirstLoad, which sets a header image for some categories and
' then fills Label1 in one of three ways: a category list, one item's full text, or a fixed HTML
' block. Label2 holds the encoded NID and Loadfordetail reads it back, so FirstLoad must set it
' first. Strsql is shared by every query method.
Namespace Thai_GarviVel
Public Class News_Activity3
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Dim Strsql As String
    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        InitializeComponent()

    End Sub
    Private Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        FirstLoad()
    End Sub

    Sub FirstLoad()
        ' A missing MM or CID converts to 0, while a non-numeric value makes CInt throw.
        Dim MM As Integer = CInt(Request.QueryString("MM"))
        Dim C As Integer = CInt(Request.QueryString("CID"))
        Label2.Text = Server.HtmlEncode(Request.QueryString("NID"))
        If C = 1 Then
            Label3.Text = "<img src=Images/NewsandActivity_TH1.jpg width=230 height=35 />"
        ElseIf C = 2 Then
            Label3.Text = "<img src=Images/NewsandActivity_TH1.jpg width=230 height=35 />"
        ElseIf C = 9 Then
            Label3.Text = "<img src=Images/CSR_Con.jpg width=372 height=35 />"
        ElseIf C = 4 Then
            Label3.Text = "<img src=Images/interview.jpg width=148 height=35 />"
        End If
        ' Val of a missing NID is 0, so CID=9 alone lists the category, while CID=9&NID=12 goes to
        ' the detail branches.
        If C > 0 And Val(Server.HtmlDecode(Label2.Text)) < 1 Then
            TotalList()
        ElseIf MM = 2 Or Len(Session("ID")) <= 5 Then
            ' Category 8 and 9 items are open to everyone; other items need a session ID longer
            ' than five characters, with or without MM=2.
            If Len(Session("ID")) > 5 Or C = 8 Or C = 9 Then
                Loadfordetail()
            Else
                NoSession()
            End If
        Else
            ' Reached when MM is not 2 and the session ID is longer than five characters.
            Loadfordetail()
        End If
    End Sub
    Sub TotalList()
        ' Rows are sorted on their first column, descending, and limited to Sid=1 and Lid=1.
        Strsql = " select * from dbo.TB_NewsActivity Where Cid=" & CInt(Request.QueryString("CID")).ToString() & " and Sid=1 and Lid=1 order by 1 desc"
        Dim Dt As Data.DataTable = GetDataTable(Strsql, "tvbc")
        ' With no rows, Label1 keeps whatever it held before.
        If Dt.Rows.Count > 0 Then
            Dim Content As String = "<table width=900 border=0 cellspacing=0 cellpadding=0>"
            Content &= "<tr><td width=196>&nbsp;</td>"
            Content &= "<td width=11>&nbsp;</td>"
            Content &= "<td width=693>&nbsp;</td></tr>"
            For I As Integer = 0 To Dt.Rows.Count - 1
                Dim dR As DataRow = Dt.Rows(I)
                Content &= "<TR>"
                Content += "<td>" & dR("Img") & "</td><td>&nbsp;</td>"
                Content += "<td valign=top><h3><font color=#FF0000>" & dR("NHeadLine") & "</font></h3>"
                ' Each link carries the item's CID and no MM.
                Content += "</P>" & dR("NMin") & " <a href=News_Activity3.aspx?CID=" & dR("CID") & "&NID=" & dR("NID") & " target=_blank><font color=#FF0000 style=font-size:12px>อ่านต่อ..</font></a></td></tr>"
                Content &= "<tr><td>&nbsp;</td><td>&nbsp;</td> <td></td></tr>"
            Next
            Content &= "</table>"
            Label1.Text = Content
        End If
    End Sub
    Sub Loadfordetail()
        ' Val keeps only the leading number, so NID "12abc" queries Nid=12.
        Strsql = " Select * from TB_NewsActivity where Nid=" & CLng(Val(Server.HtmlDecode(Label2.Text))).ToString()
        Label1.Text = GetDataCol(Strsql, "tvbc", "Nfull")
    End Sub
    Sub NoSession()
        ' Row INO=19 supplies the HTML shown in place of the item.
        Strsql = " Select * from TB_Codeforweb where INO=19"
        Label1.Text = GetDataCol(Strsql, "tvbc", "CD_HTML")
    End Sub
End Class
End Namespace
