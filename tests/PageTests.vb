''' <summary>
''' Checks the rendered HTML of the FendaNor and Thai_GarviVel pages, using Browser to open pages
''' and post forms and Site.Sql to write rows into the "tvbc" and "M_TVcouncil" databases. The
''' databases belong to the shared Site fixture and outlive each test, so a test first reseeds the
''' tables it reads through SeedNews or SeedMembers. Seeded texts carry their row numbers, which
''' lets Marks and Count turn a span into a short string or number to compare. SignIn gives a
''' browser whose session is signed in, for tests of what only members see.
''' </summary>
<Collection("Site")>
Public Class PageTests
    ReadOnly Site As Site

    Public Sub New(ByVal Site As Site)
        Me.Site = Site
    End Sub

    <Fact>
    Public Sub WebForm2ShowsItsFormAndControls()
        Dim Page As String = New Browser().Open("FendaNor/WebForm2.aspx")
        ' The form must post back to WebForm2.aspx itself, and each of the 17 labels must render
        ' as a bare span with that id.
        Assert.Contains("<form method=""post"" action=""WebForm2.aspx""", Page)
        For Each Id As String In {"Label1", "Label2", "Label3", "Label4", "Label5", "Label6", "Label7", "Label8", "Label9", "Label10", "Label11", "Label12", "Label13", "Label14", "Label15", "Label16", "Label17"}
            Assert.Contains("<span id=""" & Id & """>", Page)
        Next
        Assert.Matches("<input [^>]*name=""TextBox1""", Page)
        Assert.Matches("<input [^>]*name=""TextBox2""", Page)
        Assert.Matches("<input type=""submit"" name=""Button1""", Page)
        Assert.Contains("id=""HyperLink1""", Page)
    End Sub

    ' News rows whose texts carry their NID: headline H<NID>|, summary S<NID>|, full text F<NID>|, picture P<NID>.jpg.
    ' CID 1: 11-12, CID 5: 51-57, CID 6: 61-67, CID 7: 71-76, CID 8: 81-86, CID 9: 91-96, all Sid=1 and Lid=1;
    ' 13 (Sid=2) and 14 (Lid=2) are CID 1 rows that no page lists.
    Sub SeedNews()
        ' Clearing first keeps rows left by earlier tests in the shared database from changing
        ' which NIDs the columns list.
        Site.Sql("tvbc", "DELETE FROM TB_NewsActivity")
        ' Each pair is {CID, row count}: {5, 7} gives NIDs 5*10+1 to 5*10+7, that is 51 to 57.
        For Each Column As Integer() In {({1, 2}), ({5, 7}), ({6, 7}), ({7, 6}), ({8, 6}), ({9, 6})}
            For N As Integer = 1 To Column(1)
                News(Column(0) * 10 + N, Column(0), 1, 1)
            Next
        Next
        News(13, 1, 2, 1)
        News(14, 1, 1, 2)
        ' Uses SQLite's || concatenation, so block INO 5 becomes <P>Block5</P> and a span shows
        ' which INO the page read.
        Site.Sql("tvbc", "UPDATE TB_Codeforweb SET CD_HTML = '<P>Block' || INO || '</P>'")
    End Sub

    Sub News(ByVal NID As Integer, ByVal CID As Integer, ByVal Sid As Integer, ByVal Lid As Integer)
        Site.Sql("tvbc", "INSERT INTO TB_NewsActivity (NID, CID, SID, LID, Img, NHeadLine, NMin, NFull) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
                 NID, CID, Sid, Lid, "<img src=P" & NID & ".jpg>", "H" & NID & "|", "S" & NID & "|", "F" & NID & "|")
    End Sub

    ' The headline and summary marks (H<NID>|, S<NID>|) in a text, in the order they stand.
    Shared Function Marks(ByVal Text As String) As String
        ' Joins the marks in document order: a column listing NIDs 57 down to 52 with headlines
        ' only gives "H57|H56|H55|H54|H53|H52|".
        Return String.Concat(Regex.Matches(Text, "[HS]\d+\|"))
    End Function

    Shared Function Count(ByVal Text As String, ByVal Pattern As String) As Integer
        ' Pattern is a regular expression, so callers escape "?" and use \d for the NID digits.
        Return Regex.Matches(Text, Pattern).Count
    End Function

    <Fact>
    Public Sub HomePageShowsBlocksAndNewsColumns()
        SeedNews()
        Dim Home As New Browser
        Home.Open("FendaNor/index.aspx")
        ' Label1 holds block 1 with its <P> tags dropped and a space on each side.
        Assert.Equal(" Block1 ", Home.Span("Label1"))
        Assert.Equal("<P>Block5</P>", Home.Span("Label2"))
        ' Labels 8 to 11 hold blocks 15 to 18 in that order.
        Assert.Equal("<P>Block15</P><P>Block16</P><P>Block17</P><P>Block18</P>", Home.Span("Label8") & Home.Span("Label9") & Home.Span("Label10") & Home.Span("Label11"))
        Dim Column1 As String = Home.Span("Label3")
        Assert.Contains("<img src=P12.jpg>", Column1)
        Assert.Contains("S12|", Column1)
        Assert.Contains("<a href=News_Activity3.Aspx?MM=2&CID=1&NID=12 target=_blank>", Column1)
        ' Newest first, and only two H1x marks, so NIDs 13 (Sid=2) and 14 (Lid=2) stay out.
        Assert.True(Column1.IndexOf("H12|") < Column1.IndexOf("H11|"))
        Assert.Equal(2, Count(Column1, "H1\d\|"))
        Assert.StartsWith("<P>Block10</P><table", Home.Span("Label4"))
        ' CID 5 has seven rows but only six marks, 57 down to 52, so NID 51 is not shown.
        Assert.Equal("H57|H56|H55|H54|H53|H52|", Marks(Home.Span("Label4")))
        ' Each of the six items links to the same fixed INO=19 address, not to its own NID.
        Assert.Equal(6, Count(Home.Span("Label4"), "<a href=News_Activity3.aspx\?CID=5&MM=2&NID=5&INO=19>"))
        Assert.Equal("H67|H66|H65|H64|H63|H62|", Marks(Home.Span("Label5")))
        Assert.Equal("H76|H75|H74|H73|H72|", Marks(Home.Span("Label6")))
        ' The CID 8 column shows headline and summary for five rows, 86 down to 82.
        Assert.Equal("H86|S86|H85|S85|H84|S84|H83|S83|H82|S82|", Marks(Home.Span("Label7")))
        Assert.Equal(5, Count(Home.Span("Label7"), "<a href=News_Activity3.Aspx\?MM=2&CID=8&NID=8\d target=_blank>"))
        Assert.Equal("H96|S96|H95|S95|H94|S94|H93|S93|H92|S92|", Marks(Home.Span("Label20")))
        Assert.Contains("<img src=P96.jpg>", Home.Span("Label20"))
        Assert.Equal(5, Count(Home.Span("Label20"), "<a href=News_Activity3.Aspx\?MM=2&CID=9&NID=9\d target=_blank>"))
    End Sub

    <Fact>
    Public Sub SignInShowsTheMemberAndOpensNewsDetail()
        SeedNews()
        SeedMembers()
        ' A wrong password leaves the sign-in form, and the CID 5 column still shows headlines.
        Dim Home As Browser = SignIn("one", "wrong")
        Assert.Contains("name=""TextBox1""", Home.Page)
        Assert.Equal("H57|H56|H55|H54|H53|H52|", Marks(Home.Span("Label4")))
        Home.Click("Button1", "TextBox1", "one", "TextBox2", "secret")
        Assert.DoesNotContain("name=""TextBox1""", Home.Page)
        Assert.DoesNotContain("name=""TextBox2""", Home.Page)
        Assert.DoesNotContain("name=""Button1""", Home.Page)
        ' Labels 12, 15, 13 and 16 joined give the member code and name of TV0001.
        Assert.Equal("รหัสสมาชิก TV0001 ชื่อสมาชิก บริษัท ตัวอย่าง จำกัด", String.Join(" ", Home.Span("Label12"), Home.Span("Label15"), Home.Span("Label13"), Home.Span("Label16")))
        ' Once signed in, the columns show summaries (S marks) instead of headlines.
        Assert.Equal("S57|S56|S55|S54|S53|S52|", Marks(Home.Span("Label4")))
        Assert.Equal("S67|S66|S65|S64|S63|S62|", Marks(Home.Span("Label5")))
        Assert.Equal("S76|S75|S74|S73|S72|", Marks(Home.Span("Label6")))
        Assert.DoesNotContain("INO=19", Home.Page)
        Home.Open("FendaNor/News_Activity3.Aspx?MM=2&CID=1&NID=12")
        ' A signed-in reader gets the full text of NID 12.
        Assert.Equal("F12|", Home.Span("Label1"))
    End Sub

    <Fact>
    Public Sub NewsDetailNeedsSignInExceptForCid8And9()
        SeedNews()
        ' Block 19 gets a marker text, so a detail page that falls back to that block is
        ' recognisable.
        Site.Sql("tvbc", "UPDATE TB_Codeforweb SET CD_HTML = 'Members only' WHERE INO = 19")
        Dim Reader As New Browser
        Dim Home As String = Reader.Open("FendaNor/index.aspx")
        Dim HomeAddress As Uri = Reader.Location
        ' Each triple is {CID, NID, expected Label1}: CID 1 falls back to block 19 for a
        ' signed-out reader, while CID 8 and 9 show the full text.
        For Each Item As String() In {({"1", "12", "Members only"}), ({"8", "86", "F86|"}), ({"9", "96", "F96|"})}
            ' The link is taken from the home page HTML and resolved against the home address, so
            ' its relative path works.
            Dim Link As String = Regex.Match(Home, "<a href=(News_Activity3.Aspx\?MM=2&CID=" & Item(0) & "&NID=" & Item(1) & ") ").Groups(1).Value
            Reader.Open(New Uri(HomeAddress, Link).ToString())
            Assert.Equal(Item(2), Reader.Span("Label1"))
        Next
        Reader.Open("Thai_GarviVel/News_Activity3.aspx?CID=1&NID=12")
        Assert.Equal("Members only", Reader.Span("Label1"))
    End Sub

    <Fact>
    Public Sub NewsListShowsTheCategoryAndLinksToDetail()
        SeedNews()
        Dim Reader As New Browser
        Reader.Open("Thai_GarviVel/News_Activity3.aspx?CID=9")
        ' CID 9 picks its own heading image.
        Assert.Equal("<img src=Images/CSR_Con.jpg width=372 height=35 />", Reader.Span("Label3"))
        Dim List As String = Reader.Span("Label1")
        ' All six CID 9 rows, 96 down to 91, each with headline then summary.
        Assert.Equal("H96|S96|H95|S95|H94|S94|H93|S93|H92|S92|H91|S91|", Marks(List))
        Assert.Contains("<img src=P91.jpg>", List)
        Dim Link As String = Regex.Match(List, "<a href=(News_Activity3.aspx\?CID=9&NID=93) ").Groups(1).Value
        Reader.Open(New Uri(Reader.Location, Link).ToString())
        Assert.Equal("F93|", Reader.Span("Label1"))
        Reader.Open("Thai_GarviVel/News_Activity3.aspx?CID=1")
        ' CID 1 lists only NIDs 12 and 11; 13 and 14 are filtered out.
        Assert.Equal("H12|S12|H11|S11|", Marks(Reader.Span("Label1")))
        ' A plain HttpClient, with no session, must get the picture as image/jpeg.
        Assert.Equal("image/jpeg", New HttpClient().GetAsync(New Uri(Reader.Location, "Images/NewsandActivity_TH1.jpg")).Result.Content.Headers.ContentType.MediaType)
    End Sub

    <Fact>
    Public Sub Index1ShowsCouncilBlocksAndFourColumns()
        SeedNews()
        ' Council blocks read <P>Council<INO></P>, so spans show that Index1 reads M_TVcouncil
        ' rather than tvbc.
        Site.Sql("M_TVcouncil", "UPDATE TB_Codeforweb SET CD_HTML = '<P>Council' || INO || '</P>'")
        Dim Page As New Browser
        Page.Open("FendaNor/Index1.aspx")
        Assert.Equal(" Council1 ", Page.Span("Label1"))
        Assert.StartsWith("<P>Council10</P><table", Page.Span("Label4"))
        Assert.Equal("<P>Council5</P>", Page.Span("Label2"))
        For Each Column As String() In {({"Label3", "1", "H12|S12|H11|S11|"}), ({"Label4", "5", "H57|S57|H56|S56|H55|S55|H54|S54|H53|S53|H52|S52|H51|S51|"}),
                                         ({"Label5", "6", "H67|S67|H66|S66|H65|S65|H64|S64|H63|S63|H62|S62|H61|S61|"}), ({"Label6", "7", "H76|S76|H75|S75|H74|S74|H73|S73|H72|S72|H71|S71|"})}
            Assert.Equal(Column(2), Marks(Page.Span(Column(0))))
            ' Each item adds H<NID>|S<NID>|, which is 8 characters for two-digit NIDs, so length \
            ' 8 is the item count: for CID 1, 16 \ 8 = 2 links.
            Assert.Equal(Column(2).Length \ 8, Count(Page.Span(Column(0)), "<a href=News_Activity3.Aspx\?MM=2&CID=" & Column(1) & "&NID=\d+ target=_blank>"))
        Next
        ' Index1 has no CID 8 column.
        Assert.DoesNotContain("H86|", Page.Page)
    End Sub

    <Fact>
    Public Sub EconomicNewsShowsCid5AndItsBlock()
        SeedNews()
        Dim Page As New Browser
        Page.Open("FendaNor/WebForm1.aspx")
        Assert.Equal("<img src=Images/Eco_th.jpg width=135 height=35 />", Page.Span("Label1"))
        Dim Items As String = Page.Span("Label4")
        Assert.Equal("H57|S57|H56|S56|H55|S55|H54|S54|H53|S53|H52|S52|H51|S51|", Marks(Items))
        Assert.Contains("<a href=News_Activity3.Aspx?MM=2&CID=5&NID=57 target=_blank>", Items)
        ' Label7 on WebForm1 holds block 18.
        Assert.Equal("<P>Block18</P>", Page.Span("Label7"))
    End Sub

    <Fact>
    Public Sub ApplicationReportShowsTheMember()
        SeedMembers()
        Dim Visitor As New Browser
        Visitor.Open("Thai_GarviVel/TVB_Application_Report.aspx?ID=TV0001")
        ' A visitor who has not signed in sees these labels empty.
        Assert.Equal("", Visitor.Span("Label3") & Visitor.Span("Label18") & Visitor.Span("Label19"))
        Dim Report As Browser = SignIn("one", "secret")
        Report.Open("Thai_GarviVel/TVB_Application_Report.aspx?ID=TV0001")
        ' Label10 shows the member code, and labels 3 to 19 follow the Member columns as seeded,
        ' ending with user name and password.
        Assert.Equal("TV0001|บริษัท ตัวอย่าง จำกัด|Sample Co|นายหนึ่ง|กรรมการ|Mr One|Director|ค้าปลีก|5000000|1 ถนนสุขุมวิท|021234567|0812345678|021234568|one@example.com|สมาชิกสามัญ|one|secret",
                     String.Join("|", {10, 3, 4, 5, 6, 7, 8, 9, 11, 12, 13, 14, 15, 16, 17, 18, 19}.Select(Function(N) Report.Span("Label" & N))))
        ' Button1 on the report answers with a confirmation alert in the page.
        Report.Click("Button1")
        Assert.Contains("alert(""การสมัครสมาชิกสำเร็จ โปรดตรวจสอบข้อมูลได้ตาม E-Mail ที่แจ้งไว้"")", Report.Page)
        Dim Removed As Browser = SignIn("two", "secret")
        Removed.Open("Thai_GarviVel/TVB_Application_Report.aspx?ID=TV0002")
        ' TV0002 has Status 2, so even its own signed-in user sees an empty report.
        Assert.Equal("", Removed.Span("Label3") & Removed.Span("Label10") & Removed.Span("Label17"))
    End Sub

    ' Member TV0001, user one (business type 1, member type 2), and TV0002, user two (Status 2, so the report leaves it out).
    Sub SeedMembers()
        ' The Member INSERTs list values without column names, so they follow the column order of
        ' the Member table's schema.
        Site.Sql("tvbc", "DELETE FROM Member; DELETE FROM Type_of_Business; DELETE FROM Type_Of_Member;" &
                 "INSERT INTO Type_of_Business VALUES (1, 'ค้าปลีก', 1); INSERT INTO Type_Of_Member VALUES (2, 'สมาชิกสามัญ', 1);" &
                 "INSERT INTO Member VALUES ('TV0001', 'บริษัท ตัวอย่าง จำกัด', 'Sample Co', 'นายหนึ่ง', 'Mr One', 'กรรมการ', 'Director', 1, 2, 1, 5000000, '1 ถนนสุขุมวิท', '021234567', '0812345678', '021234568', 'one@example.com', 'one', 'secret');" &
                 "INSERT INTO Member VALUES ('TV0002', 'บริษัท สอง', 'Two Co', 'นายสอง', 'Mr Two', 'กรรมการ', 'Director', 1, 2, 2, 1000, 'ที่อยู่', '02', '08', '02', 'two@example.com', 'two', 'secret')")
    End Sub

    ' A browser that has signed in on the home page with that user name and password.
    Shared Function SignIn(ByVal User As String, ByVal Password As String) As Browser
        Dim Member As New Browser
        Member.Open("FendaNor/index.aspx")
        Member.Click("Button1", "TextBox1", User, "TextBox2", Password)
        Return Member
    End Function

    <Fact>
    Public Sub ReportEditButtonEditsTheApplication()
        SeedMembers()
        ' Without a signed-in session, Reload_Data exits because ID differs from Session("ID"), so
        ' no boxes are filled.
        Assert.DoesNotContain("Sample Co", New Browser().Open("Thai_GarviVel/TVB_Application.aspx?EDIT=2&ID=TV0001"))
        Dim Report As Browser = SignIn("one", "secret")
        Report.Open("Thai_GarviVel/TVB_Application_Report.aspx?ID=TV0001")
        Report.Click("Button2")
        ' Button2 redirects to the editor with EDIT=2 and the same ID.
        Assert.Equal("/Thai_GarviVel/TVB_Application.aspx?EDIT=2&ID=TV0001", Report.Location.PathAndQuery)
        Assert.Contains("value=""Sample Co""", Report.Page)
        Assert.Contains("value=""021234567""", Report.Page)
        ' Only TextBox2 (Company_EN) and TextBox9 (Phone) change; Button1_Click writes all twelve
        ' boxes back and redirects to the report.
        Report.Click("Button1", "TextBox2", "Sample Trading Co", "TextBox9", "029999999")
        Assert.Equal("/Thai_GarviVel/TVB_Application_Report.aspx?ID=TV0001", Report.Location.PathAndQuery)
        ' The Thai company name (Label3) and capital (Label11) keep their seeded values, so the
        ' unchanged boxes were written back as loaded.
        Assert.Equal("Sample Trading Co|029999999|บริษัท ตัวอย่าง จำกัด|5000000", String.Join("|", Report.Span("Label4"), Report.Span("Label13"), Report.Span("Label3"), Report.Span("Label11")))
    End Sub

    <Fact>
    Public Sub EditorLoadsPreviewsAndSavesABlock()
        ' INO 5 differs in the two databases, so the output shows which database fed each control.
        Site.Sql("M_TVcouncil", "UPDATE TB_Codeforweb SET CD_HTML = 'Council5', HTML_MEMO = 'CouncilMemo5' WHERE INO = 5")
        Site.Sql("tvbc", "UPDATE TB_Codeforweb SET CD_HTML = '<b>Tvbc5</b>', HTML_MEMO = 'TvbcMemo5' WHERE INO = 5")
        Dim Editor As New Browser
        Editor.Open("Thai_GarviVel/WebForm1.aspx")
        ' TextBox1 selects the INO and TextBox2 selects the column: 1 shows CD_HTML, with the
        ' council text in Label1 and the tvbc text HTML-encoded in the textarea.
        Editor.Click("Button3", "TextBox1", "5", "TextBox2", "1")
        Assert.Equal("Council5", Editor.Span("Label1"))
        Assert.Contains(">&lt;b&gt;Tvbc5&lt;/b&gt;</textarea>", Editor.Page)
        ' TextBox1 keeps 5 from the page; 2 switches both controls to HTML_MEMO.
        Editor.Click("Button3", "TextBox2", "2")
        Assert.Equal("CouncilMemo5", Editor.Span("Label1"))
        Assert.Contains(">TvbcMemo5</textarea>", Editor.Page)
        ' Button2 previews the editor1 text in Label1 without saving.
        Editor.Click("Button2", "TextBox2", "1", "editor1", "<i>ใหม่</i>")
        Assert.Equal("<i>ใหม่</i>", Editor.Span("Label1"))
        Editor.Click("Button1")
        Dim Home As New Browser
        Home.Open("FendaNor/index.aspx")
        ' After Button1 saves, the home page's Label2 (tvbc block 5) shows the new text.
        Assert.Equal("<i>ใหม่</i>", Home.Span("Label2"))
    End Sub
End Class
