<Collection("Site")>
Public Class PageTests
    ReadOnly Site As Site

    Public Sub New(ByVal Site As Site)
        Me.Site = Site
    End Sub

    <Fact>
    Public Sub WebForm2ShowsItsFormAndControls()
        Dim Page As String = New Browser().Open("FendaNor/WebForm2.aspx")
        Assert.Contains("<form method=""post"" action=""WebForm2.aspx""", Page)
        For Each Id As String In {"Label1", "Label2", "Label3", "Label4", "Label5", "Label6", "Label7", "Label8", "Label9", "Label10", "Label11", "Label12", "Label13", "Label14", "Label15", "Label16", "Label17"}
            Assert.Contains("<span id=""" & Id & """>", Page)
        Next
        Assert.Matches("<input [^>]*name=""TextBox1""", Page)
        Assert.Matches("<input [^>]*name=""TextBox2""", Page)
        Assert.Matches("<input type=""submit"" name=""Button1""", Page)
        Assert.Contains("id=""HyperLink1""", Page)
    End Sub
End Class
