Namespace FendaNor
Public Class WebForm4
    Inherits System.Web.UI.Page
    Private designerPlaceholderDeclaration As System.Object
    ''' <summary>
    ''' Shared by firstload and LoadImage; each sets it before running its own query, so neither
    ''' depends on the other's value.
    ''' </summary>
    Dim strsql As String

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs on every request, including postbacks, so both labels are rebuilt each time, with
    ''' firstload before LoadImage.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        firstload()
        LoadImage()
    End Sub
    Sub firstload()

        Label1.Text = "<img src=Images/Eco_th.jpg width=135 height=35 />"

        ' Rows come newest first by nid; categories 6 and 7 are fetched too, but the loop below
        ' renders only category 5.
        strsql = "select * from dbo.TB_NewsActivity Where cid in (5,6,7) and Sid=1 and Lid=1   order by nid desc"

        Dim Dt As DataTable = GetDataTable(strsql, "tvbc")

        ' The opening tag is written even when no rows return, giving an empty table that is
        ' closed after the loop.
        Label4.Text = "<table width=300 border=0 cellspacing=0 cellpadding=0>"

        If Dt.Rows.Count > 0 Then

            For i As Integer = 0 To Dt.Rows.Count - 1

                Dim objR As DataRow = Dt.Rows(i)

                ' Each category 5 row adds a nested table holding its headline and its Nmin text.
                If objR("CID") = 5 Then


                    Label4.Text += "<tr><td><table width=280 border=0 cellspacing=0 cellpadding=0>"
                    Label4.Text += "<tr><td width=9 px valign=top><img src=Images/Dot2.jpg width=9 height=15 /></td><td width=10>&nbsp;</td><td width=280px  valign=top style=font-size:14px><font color=#FF0000><h5>" & objR("NHeadLine") & "</h5></font></td></tr>"

                    Label4.Text += "<tr><td width=10 px valign=middle></td><td width=10>&nbsp;</td><td width=280px  valign=top style=font-size:14px>" & objR("Nmin") & "</td></tr>"
                    Label4.Text += "</table></td>"

                    ' Closes the headline row, then adds a right-aligned link to
                    ' News_Activity3.Aspx carrying the row's CID and NID, followed by a spacer
                    ' row.
                    Label4.Text += "</tr> <tr><td  valign=top style=font-size:14px align=right ><a href=News_Activity3.Aspx?MM=2&CID=" & objR("CID") & "&NID=" & objR("NID") & " target=_blank>อ่านต่อ.. </a>&nbsp; &nbsp; &nbsp; </td></tr><tr><td  valign=top style=font-size:14px align=right > &nbsp;</td></tr>"


                End If
            Next

        End If
        Label4.Text += "</table>"

    End Sub

    Sub LoadImage()

        strsql = " select  * from  TB_Codeforweb order by 1"
        Dim Dt As DataTable = GetDataTable(strsql, "tvbc")

        If Dt.Rows.Count > 0 Then

            For i As Integer = 0 To Dt.Rows.Count - 1

                Dim objR As DataRow = Dt.Rows(i)

                ' Every row is scanned; if several have ino 18, the last one's cd_html wins, and
                ' if none do, Label7 keeps its previous text.
                If objR("ino") = 18 Then

                    Label7.Text = objR("cd_html")

                End If
            Next

        End If
    End Sub

End Class
End Namespace
