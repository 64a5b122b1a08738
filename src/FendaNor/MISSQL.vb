Namespace FendaNor
Public Class MISSQL
    Public Database As String

    ReadOnly Property Strcon() As String
        Get
            ' Set Database before reading this: its value is appended after database= to the
            ' configured "SqlServer" connection string.
            Return ConfigurationManager.ConnectionStrings("SqlServer").ConnectionString & ";database=" & Database
        End Get
    End Property

    Function Execute(ByVal Strsql As String) As Integer
        Dim Sqlcnn As New SqlClient.SqlConnection(Strcon)
        ' A failing open or query is skipped rather than thrown, which leaves Execute at 0, the
        ' same as a statement that changed no rows.
        On Error Resume Next
        Sqlcnn.Open()
        Execute = New SqlClient.SqlCommand(Strsql, Sqlcnn).ExecuteNonQuery
        Sqlcnn.Close()
    End Function
End Class
End Namespace
