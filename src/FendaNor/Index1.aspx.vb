' Builds the home page content by reading two tables through GetDataTable and writing the results
' into labels as text and HTML. Page_Load calls FirstLoad on every request. FirstLoad first fills
' Label1, Label2 and Label4 from TB_Codeforweb rows keyed by ino. It then opens a table in each of
' Label3 to Label6, appends one block per news row according to its CID, and closes every table.
' The Strsql field is reused for both queries, and Label4 must be filled by the first pass before
' the second pass appends to it.
Imports System.Data.SqlClient

Namespace FendaNor
Partial Public Class Index1
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

#End Region

    ''' <summary>
    ''' Holds only the SQL text of the query about to run; FirstLoad overwrites it before each
    ''' GetDataTable call.
    ''' </summary>
    Dim Strsql As String

    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        InitializeComponent()
    End Sub

    Private Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' There is no IsPostBack test, so the labels are rebuilt from the database on postbacks
        ' too.
        Call FirstLoad()


    End Sub

    Public Sub FirstLoad()

        '================================

        Strsql = " select  * from  TB_Codeforweb order by 1"
        Dim Dtb1 As DataTable = GetDataTable(Strsql, "M_TVcouncil")

        ' With no rows, Label1, Label2 and Label4 keep whatever text they already had, and Label4
        ' is still appended to below.
        If Dtb1.Rows.Count > 0 Then
            For I As Integer = 0 To Dtb1.Rows.Count - 1
                Dim MyRow As DataRow = Dtb1.Rows(I)
                ' The ino value is compared through late binding on Object, and rows with any
                ' other ino are skipped. If several rows share an ino, the last one in
                ' first-column order wins, because each match overwrites the label.
                If MyRow("ino") = 1 Then
                    ' Replace is case sensitive here, so "<P>Hi</P>" becomes " Hi " while
                    ' lowercase "<p>" tags pass through unchanged.
                    Label1.Text = Replace(MyRow("CD_HTML"), "<P>", " ")
                    Label1.Text = Replace(Label1.Text, "</P>", " ")
                End If
                If MyRow("ino") = 5 Then
                    Label2.Text = MyRow("CD_HTML")

                End If
                If MyRow("ino") = 10 Then
                    Label4.Text = MyRow("cd_html")

                End If


            Next

        End If

        ' ข่าว ทบ.
        Strsql = "select * from dbo.TB_NewsActivity Where  Sid=1 and Lid=1   order by nid desc"
        ' Reusing Dtb1 drops the first query's rows. Sorting by nid descending puts the newest
        ' item at the top of each column.
        Dtb1 = GetDataTable(Strsql, "tvbc")
        Label3.Text = "<table width=400 border=0 cellspacing=0 cellpadding=0>"
        ' Label4 keeps the ino 10 block above the CID 5 column.
        Label4.Text += "<table width=300 border=0 cellspacing=0 cellpadding=0>"
        Label5.Text = "<table width=300 border=0 cellspacing=0 cellpadding=0>"
        Label6.Text = "<table width=300 border=0 cellspacing=0 cellpadding=0>"

        If Dtb1.Rows.Count > 0 Then
            Dim myrow2 As DataRow
            For I As Integer = 0 To Dtb1.Rows.Count - 1
                myrow2 = Dtb1.Rows(I)

                ' Each row lands in at most one column: CID 1 goes to Label3, 5 to Label4, 6 to
                ' Label5 and 7 to Label6. Any other CID is dropped.
                If myrow2("CID") = 1 Then


                    ' Only the CID 1 column shows the row's Img value, inserted as markup above
                    ' the headline block.
                    Label3.Text += "<tr><td align=center>" & myrow2("Img") & "</td></tr><tr><td>&nbsp;</td></tr>"


                    Label3.Text += "<tr><td><table width=100% border=0 cellspacing=0 cellpadding=0>"

                    Label3.Text += "<tr><td width=9 px valign=top><img src=Images/Dot.jpg width=9 height=8 /></td><td width=10>&nbsp;</td><td width=385px  valign=top style=font-size:14px><font color=#FF0000><h5>" & myrow2("NHeadLine") & "</h5></font></td></tr>"

                    Label3.Text += "<tr><td width=10 px valign=middle></td><td width=10>&nbsp;</td><td width=385px  valign=top style=font-size:14px>" & myrow2("Nmin") & "</td></tr>"

                    Label3.Text += "</table></td>"
                    ' These tags close the row opened at 79 and add a link row. For example, CID 1
                    ' and NID 42 give News_Activity3.Aspx?MM=2&CID=1&NID=42.
                    Label3.Text += "</tr> <tr><td  valign=top style=font-size:14px align=right ><a href=News_Activity3.Aspx?MM=2&CID=" & myrow2("CID") & "&NID=" & myrow2("NID") & " target=_blank>อ่านต่อ... </a></td></tr><tr><td  valign=top style=font-size:14px align=right > &nbsp;</td></tr>"


                End If

                If myrow2("CID") = 5 Then


                    Label4.Text += "<tr><td><table width=300 border=0 cellspacing=0 cellpadding=0>"

                    Label4.Text += "<tr><td width=9 px valign=top><img src=Images/Dot.jpg width=9 height=8 /></td><td width=10>&nbsp;</td><td width=300px  valign=top style=font-size:14px><font color=#FF0000><h5>" & myrow2("NHeadLine") & "</h5></font></td></tr>"

                    Label4.Text += "<tr><td width=10 px valign=middle></td><td width=10>&nbsp;</td><td width=280px  valign=top style=font-size:14px>" & myrow2("Nmin") & "</td></tr>"

                    Label4.Text += "</table></td>"
                    Label4.Text += "</tr> <tr><td  valign=top style=font-size:14px align=right ><a href=News_Activity3.Aspx?MM=2&CID=" & myrow2("CID") & "&NID=" & myrow2("NID") & " target=_blank>อ่านต่อ... </a></td></tr><tr><td  valign=top style=font-size:14px align=right > &nbsp;</td></tr>"


                End If


                If myrow2("CID") = 6 Then


                    ' Columns 6 and 7 use a 310-wide inner table and a 10-wide dot cell, while the
                    ' CID 5 column uses 300 and 9.
                    Label5.Text += "<tr><td><table width=310 border=0 cellspacing=0 cellpadding=0>"

                    Label5.Text += "<tr><td width=10 px valign=top><img src=Images/Dot.jpg width=9 height=8 /></td><td width=10>&nbsp;</td><td width=300px  valign=top style=font-size:14px><font color=#FF0000><h5>" & myrow2("NHeadLine") & "</h5></font></td></tr>"

                    Label5.Text += "<tr><td width=10 px valign=middle></td><td width=10>&nbsp;</td><td width=280px  valign=top style=font-size:14px>" & myrow2("Nmin") & "</td></tr>"

                    Label5.Text += "</table></td>"
                    Label5.Text += "</tr> <tr><td  valign=top style=font-size:14px align=right ><a href=News_Activity3.Aspx?MM=2&CID=" & myrow2("CID") & "&NID=" & myrow2("NID") & " target=_blank>อ่านต่อ... </a></td></tr><tr><td  valign=top style=font-size:14px align=right > &nbsp;</td></tr>"


                End If

                If myrow2("CID") = 7 Then


                    Label6.Text += "<tr><td><table width=310 border=0 cellspacing=0 cellpadding=0>"

                    Label6.Text += "<tr><td width=10 px valign=top><img src=Images/Dot.jpg width=9 height=8 /></td><td width=10>&nbsp;</td><td width=300px  valign=top style=font-size:14px><font color=#FF0000><h5>" & myrow2("NHeadLine") & "</h5></font></td></tr>"

                    Label6.Text += "<tr><td width=10 px valign=middle></td><td width=10>&nbsp;</td><td width=280px  valign=top style=font-size:14px>" & myrow2("Nmin") & "</td></tr>"

                    Label6.Text += "</table></td>"
                    Label6.Text += "</tr> <tr><td  valign=top style=font-size:14px align=right ><a href=News_Activity3.Aspx?MM=2&CID=" & myrow2("CID") & "&NID=" & myrow2("NID") & " target=_blank>อ่านต่อ... </a></td></tr><tr><td  valign=top style=font-size:14px align=right > &nbsp;</td></tr>"


                End If


            Next

        End If
        ' Each table is closed even when no news row matched its CID, so such a column renders as
        ' an empty table.
        Label3.Text += "</table>"
        Label4.Text += "</table>"
        Label5.Text += "</table>"
        Label6.Text += "</table>"


        '================================

    End Sub
End Class
End Namespace
