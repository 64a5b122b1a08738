Namespace FendaNor
Public Class Index
    Inherits System.Web.UI.Page

    'Required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'Placeholder declaration required by the Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Strsql is shared by FirstLoad and Login. Each one assigns its own query text just before
    ''' using it, so the value left between calls means nothing.
    ''' </summary>
    Dim Strsql As String
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        '
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        '
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' This runs on every request, postbacks included, so the labels are rebuilt from the database
    ''' each time. On a button postback it runs before Button1_Click, while Label15 still holds
    ''' whatever it showed before.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Call FirstLoad()
    End Sub
    ''' <summary>
    ''' FirstLoad fills the page labels from two queries: fixed HTML blocks picked by their ino
    ''' value, then news rows sorted into per-category tables with caps. Each label is assigned, not
    ''' appended, at its start, so running it twice in one request (from Page_Load, then from Login)
    ''' does not duplicate content.
    ''' </summary>
    Sub FirstLoad()
        'ข่าวกิจกรรม
        Strsql = " select  * from  TB_Codeforweb order by 1"
        Dim dt As DataTable
        dt = GetDataTable(Strsql, "tvbc")
        Dim dr As DataRow
        Dim i As Integer
        Dim drr As DataRow


        ' Label4 shows the ino 10 block above the CID 5 column; it is emptied first, as a postback
        ' brings back the last page's text.
        Label4.Text = ""
        ' Each listed ino value maps to one label, and rows with other ino values are ignored. If
        ' two rows share an ino, the later one in column-1 order wins, because each match
        ' overwrites the label.
        If dt.Rows.Count > 0 Then
            For i = 0 To dt.Rows.Count - 1
                dr = dt.Rows(i)
                If dr("ino") = 1 Then
                    ' Paragraph tags are replaced by spaces. Replace compares case-sensitively by
                    ' default, so lowercase <p> tags are left as they are.
                    Label1.Text = Replace(dr("CD_HTML"), "<P>", " ")
                    Label1.Text = Replace(Label1.Text, "</P>", " ")
                End If

                If dr("ino") = 5 Then
                    Label2.Text = dr("CD_HTML")

                End If

                If dr("ino") = 10 Then
                    ' This text becomes the start of Label4, and the news table opened further
                    ' down is appended after it.
                    Label4.Text = dr("cd_html")

                End If
                If dr("ino") = 15 Then
                    Label8.Text = dr("cd_html")

                End If
                If dr("ino") = 16 Then
                    Label9.Text = dr("cd_html")

                End If
                If dr("ino") = 17 Then
                    Label10.Text = dr("cd_html")

                End If
                If dr("ino") = 18 Then
                    Label11.Text = dr("cd_html")

                End If


            Next

        End If

        'ข่าว
        Strsql = "select * from dbo.TB_NewsActivity Where  Sid=1 and Lid=1   order by nid desc"
        ' Rows come newest first (nid desc), so the caps below keep the highest-nid rows of each
        ' category.
        Dim dt_n As DataTable
        dt_n = GetDataTable(Strsql, "tvbc")
        ' These are per-category row counters, and as locals they restart at zero on each call:
        ' sum_n counts CID 5, sum_a CID 6, sum_f CID 7, sum_g CID 8 and sum_k CID 9.
        Dim sum_n As Integer
        Dim sum_f As Integer
        Dim sum_a As Integer
        Dim sum_g As Integer
        Dim sum_k As Integer
        ' Every table is opened here and closed after the loop even when no rows match, so an
        ' empty result still renders an empty table.
        Label3.Text = "<table width=400 border=0 cellspacing=0 cellpadding=0>"
        Label4.Text += "<table width=300 border=0 cellspacing=0 cellpadding=0>"
        Label5.Text = "<table width=300 border=0 cellspacing=0 cellpadding=0>"
        Label6.Text = "<table width=300 border=0 cellspacing=0 cellpadding=0>"
        Label7.Text = "<table width=300 border=0 cellspacing=0 cellpadding=0>"
        Label20.Text = "<table width=300 border=0 cellspacing=0 cellpadding=0>"

        If dt_n.Rows.Count > 0 Then
            For i = 0 To dt_n.Rows.Count - 1
                drr = dt_n.Rows(i)
                ' CID 1 rows have no cap. Each one adds its image, a red headline, its summary and
                ' a read-more link built from its CID and NID.
                If drr("CID") = 1 Then
                    Label3.Text += "<tr><td align=center>" & drr("Img") & "</td></tr><tr><td>&nbsp;</td></tr>"
                    Label3.Text += "<tr><td><table width=100% border=0 cellspacing=0 cellpadding=0>"
                    Label3.Text += "<tr><td width=9 px valign=top><img src=Images/Dot2.jpg width=9 height=15 /></td><td width=10>&nbsp;</td><td width=385px  valign=top style=font-size:14px><font color=#FF0000><h5>" & drr("NHeadLine") & "</h5></font></td></tr>"
                    Label3.Text += "<tr><td width=10 px valign=middle></td><td width=10>&nbsp;</td><td width=385px  valign=top style=font-size:14px>" & drr("Nmin") & "</td></tr>"
                    Label3.Text += "</table></td>"
                    Label3.Text += "</tr> <tr><td  valign=top style=font-size:14px align=right ><a href=News_Activity3.Aspx?MM=2&CID=" & drr("CID") & "&NID=" & drr("NID") & " target=_blank>อ่านต่อ... </a></td></tr><tr><td  valign=top style=font-size:14px align=right > &nbsp;</td></tr>"
                End If


                ' Label15 holds the Company_ID set by Login, so this picks the signed-in layout
                ' when that text is longer than five characters. For example, "1234567" (7) shows
                ' summaries, while empty text or "12345" (5) takes the Else branch.
                If Len(Label15.Text) > 5 Then
                    ' CID 5 and 6 take up to six rows each, and CID 7 up to five. Label15 does not
                    ' change inside the loop, so only one of the two branches adds rows during a
                    ' call.
                    If drr("CID") = 5 And sum_n < 6 Then
                        sum_n += 1
                        Label4.Text += "<tr><td><table width=280 border=0 cellspacing=0 cellpadding=0>"
                        Label4.Text += "<tr><td width=9 px valign=top><img src=Images/Dot2.jpg width=9 height=15 /></td><td width=10>&nbsp;</td><td width=280px  valign=top style=font-size:14px>" & drr("Nmin") & "</td></tr>"
                        Label4.Text += "</table></td></tr>"
                    End If

                    If drr("CID") = 6 And sum_a < 6 Then
                        sum_a = sum_a + 1
                        Label5.Text += "<tr><td><table width=310 border=0 cellspacing=0 cellpadding=0>"
                        Label5.Text += "<tr><td width=10 px valign=top><img src=Images/Dot2.jpg width=9 height=15 /></td><td width=10>&nbsp;</td><td width=300px  valign=top style=font-size:14px><font color=#FF0000><h5>" & drr("Nmin") & "</h5></font></td></tr>"
                        Label5.Text += "</table></td></tr>"
                    End If

                    If drr("CID") = 7 And sum_f < 5 Then
                        sum_f = sum_f + 1
                        Label6.Text += "<tr><td><table width=310 border=0 cellspacing=0 cellpadding=0>"
                        Label6.Text += "<tr><td width=10 px valign=top><img src=Images/Dot2.jpg width=9 height=15 /></td><td width=10>&nbsp;</td><td width=300px  valign=top style=font-size:14px><font color=#FF0000><h5>" & drr("Nmin") & "</h5></font></td></tr>"
                        Label6.Text += "</table></td></tr>"
                    End If

                Else

                    ' Without a qualifying ID, the three columns show linked grey headlines
                    ' instead of red or plain summaries, under the same caps.
                    If drr("CID") = 5 And sum_n < 6 Then
                        sum_n += 1
                        Label4.Text += "<tr><td><table width=280 border=0 cellspacing=0 cellpadding=0>"
                        Label4.Text += "<tr><td width=9 px valign=top><img src=Images/Dot2.jpg width=9 height=15 /></td><td width=10>&nbsp;</td><td width=280px  valign=top style=font-size:14px><h5><a href=News_Activity3.aspx?CID=5&MM=2&NID=5&INO=19><font color=#333333>" & drr("Nheadline") & "</font></a></h5></td></tr>"
                        Label4.Text += "</table></td></tr>"
                    End If

                    If drr("CID") = 6 And sum_a < 6 Then
                        sum_a = sum_a + 1
                        Label5.Text += "<tr><td><table width=310 border=0 cellspacing=0 cellpadding=0>"
                        Label5.Text += "<tr><td width=10 px valign=top><img src=Images/Dot2.jpg width=9 height=15 /></td><td width=10>&nbsp;</td><td width=300px  valign=top style=font-size:14px><h5><a href=News_Activity3.aspx?CID=5&MM=2&NID=5&INO=19><font color=#333333>" & drr("Nheadline") & "</font></a></h5></td></tr>"
                        Label5.Text += "</table></td></tr>"
                    End If

                    If drr("CID") = 7 And sum_f < 5 Then
                        sum_f = sum_f + 1
                        Label6.Text += "<tr><td><table width=310 border=0 cellspacing=0 cellpadding=0>"
                        Label6.Text += "<tr><td width=10 px valign=top><img src=Images/Dot2.jpg width=9 height=15 /></td><td width=10>&nbsp;</td><td width=300px  valign=top style=font-size:14px><h5><a href=News_Activity3.aspx?CID=5&MM=2&NID=5&INO=19><font color=#333333>" & drr("Nheadline") & "</font></a></h5></td></tr>"
                        Label6.Text += "</table></td></tr>"
                    End If

                End If

                ' CID 8 and 9 rows are added the same way whatever Label15 holds, up to five each.
                ' CID 9 uses the CID 1 layout but goes into Label20.
                If drr("CID") = 8 And sum_g < 5 Then
                    sum_g = sum_g + 1
                    Label7.Text += "<tr><td><table width=310 border=0 cellspacing=0 cellpadding=0>"
                    Label7.Text += "<tr><td width=10 px valign=top><img src=Images/Dot2.jpg width=9 height=15 /></td><td width=10>&nbsp;</td><td width=300px  valign=top style=font-size:14px><h5><font  color=#FF0000>" & drr("Nheadline") & "</font></h5></td></tr>"
                    Label7.Text += "<tr><td width=10 px valign=middle></td><td width=10>&nbsp;</td><td width=280px  valign=top style=font-size:14px>" & drr("Nmin") & "</td></tr>"
                    Label7.Text += "</table></td></tr>"
                    Label7.Text += " <tr><td  valign=top style=font-size:14px align=right ><a href=News_Activity3.Aspx?MM=2&CID=" & drr("CID") & "&NID=" & drr("NID") & " target=_blank>อ่านต่อ... </a></td></tr><tr><td  valign=top style=font-size:14px align=right > &nbsp;</td></tr>"
                End If
                If drr("CID") = 9 And sum_k < 5 Then
                    sum_k = sum_k + 1
                    Label20.Text += "<tr><td align=center>" & drr("Img") & "</td></tr><tr><td>&nbsp;</td></tr>"
                    Label20.Text += "<tr><td><table width=100% border=0 cellspacing=0 cellpadding=0>"
                    Label20.Text += "<tr><td width=9 px valign=top><img src=Images/Dot2.jpg width=9 height=15 /></td><td width=10>&nbsp;</td><td width=385px  valign=top style=font-size:14px><font color=#FF0000><h5>" & drr("NHeadLine") & "</h5></font></td></tr>"
                    Label20.Text += "<tr><td width=10 px valign=middle></td><td width=10>&nbsp;</td><td width=385px  valign=top style=font-size:14px>" & drr("Nmin") & "</td></tr>"
                    Label20.Text += "</table></td>"
                    Label20.Text += "</tr> <tr><td  valign=top style=font-size:14px align=right ><a href=News_Activity3.Aspx?MM=2&CID=" & drr("CID") & "&NID=" & drr("NID") & " target=_blank>อ่านต่อ... </a></td></tr><tr><td  valign=top style=font-size:14px align=right > &nbsp;</td></tr>"
                End If
            Next

        End If
        ' The closing tags must come after the loop so that Label4's table, opened after the ino
        ' 10 HTML, is closed as well.
        Label3.Text += "</table>"
        Label4.Text += "</table>"
        Label5.Text += "</table>"
        Label6.Text += "</table>"
        Label7.Text += "</table>"
        Label20.Text += "</table>"
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call Login()
    End Sub
    Sub Login()
        ' Signs in only the member whose user name and password were entered.
        Dim cls As New MISSQL
        cls.Database = "tvbc"
        ' The entered texts go in as parameters, so they are compared as values and never become
        ' part of the SQL text.
        Strsql = "select * from Member where M_UserName=@User and M_Password=@Pass"
        ' Fill opens the adapter's connection itself and closes it again afterwards when it found
        ' it closed.
        Dim DA As New SqlClient.SqlDataAdapter(Strsql, cls.Strcon)
        DA.SelectCommand.Parameters.AddWithValue("@User", TextBox1.Text)
        DA.SelectCommand.Parameters.AddWithValue("@Pass", TextBox2.Text)
        Dim Member As New DataTable
        DA.Fill(Member)
        ' When no row matches, the sign-in form stays as it was and no message is shown.
        If Member.Rows.Count = 0 Then Exit Sub

        ' The input controls are hidden and the member display labels are shown in their place.
        TextBox1.Visible = False
        TextBox2.Visible = False
        Button1.Visible = False
        Label14.Visible = True
        Label15.Visible = True
        Label16.Visible = True
        Label12.Text = "รหัสสมาชิก"
        Label13.Text = "ชื่อสมาชิก"
        ' When several rows match, only the first one is used.
        Label15.Text = Member.Rows(0)("Company_ID")
        Label16.Text = Member.Rows(0)("Company_TH")
        ' Session("ID") keeps the Company_ID for later requests, while Label15 keeps it for
        ' FirstLoad's layout test.
        Session("ID") = Label15.Text

        ' FirstLoad already ran in Page_Load before this click handler, while Label15 was not yet
        ' set. It runs again here so this same response shows the signed-in layout.
        If Len(Label15.Text) > 5 Then
            Call FirstLoad()
        End If

    End Sub

End Class
End Namespace
