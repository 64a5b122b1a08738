Imports System.Data.SqlClient
Imports System.Web
Namespace FendaNor
Module Module1
    ''' <summary>
    ''' Runs the CHECKPROG stored procedure with both values as parameters. It returns "Yes" when
    ''' the procedure yields at least one row, and otherwise "NO" after writing the login redirect.
    ''' Callers must compare against this exact casing, which differs from CheckMenu and CHECKLVL.
    ''' </summary>
    Function CHECKPASS(ByVal TPASS As String, ByVal PName As Integer) As String
        Dim DA As System.Data.SqlClient.SqlDataAdapter
        Dim DS As DataSet
        Dim mySqlecon As String = "Server=(local);uid=sa;pwd=<password>;"
        Dim myWorkDatabase As String = "Server=192.168.0.145;uid=sa;pwd=<password>;database=M_user"
        Dim dt As DataTable
        DA = New SqlClient.SqlDataAdapter("EXEC CHECKPROG @TPASS,@PName", myWorkDatabase)
        DA.SelectCommand.Parameters.AddWithValue("@TPASS", TPASS)
        DA.SelectCommand.Parameters.AddWithValue("@PName", PName)
        DS = New DataSet
        ' From here on, errors are skipped. If Fill fails, DS has no tables, so the next line
        ' raises and is passed over, dt stays Nothing, and the Nothing check below takes the "NO"
        ' branch.
        On Error Resume Next
        DA.Fill(DS)
        dt = DS.Tables(0)
        ' Val reads only leading digits, so an empty or non-numeric TPASS counts as 0 and writes
        ' the redirect before the row check. Such a call can therefore write the redirect and
        ' still return "Yes" if the procedure returns rows.
        If Val(TPASS) < 1 Then
            CALLLOGIN()
        End If
        If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
            CHECKPASS = "Yes"
        Else
            CHECKPASS = "NO"
            CALLLOGIN()
        End If

    End Function
    ''' <summary>
    ''' Returns "YES" when M_special1 has a row for this program whose U_ID belongs to the login
    ''' named by codempid, and "NO" otherwise. No error trap is set here, so connection or query
    ''' failures reach the caller.
    ''' </summary>
    Function CheckMenu(ByVal codempid As String, ByVal ProgramID As Integer) As String
        Dim cls As New MISSQL
        cls.Database = "M_User"
        Dim strcon As String = cls.Strcon
        Dim Strsql As String
        Strsql = "Select * from M_special1 where mp_id = " & ProgramID
        Strsql = Strsql & " and U_ID in (Select U_id from M_login where U_user=@codempid)"
        Dim DA As New SqlClient.SqlDataAdapter(Strsql, strcon)
        ' A Nothing codempid is sent as an empty string, so the parameter always has a value.
        DA.SelectCommand.Parameters.AddWithValue("@codempid", If(codempid, ""))
        Dim dsL As New DataSet
        DA.Fill(dsL)
        Dim dt As DataTable = dsL.Tables(0)
        If dt.Rows.Count > 0 Then
            Return "YES"
        Else
            Return "NO"
        End If
    End Function
    ''' <summary>
    ''' Only writes a meta refresh tag that sends the browser to SUB_LOGIN.ASPX after half a second.
    ''' The response is not ended, so the caller's code and any later output still run. It needs a
    ''' current HttpContext.
    ''' </summary>
    Sub CALLLOGIN()
        Dim Str As String = "<META HTTP-EQUIV=refresh CONTENT=0.5;URL=SUB_LOGIN.ASPX>"
        HttpContext.Current.Response.Write(Str)
    End Sub

    ''' <summary>
    ''' Looks up the level stored for menu detail MNUID and returns "YES" when that level is at most
    ''' LVL. For example, a stored level of 3 gives "YES" for LVL 5 and "NO" for LVL 2.
    ''' </summary>
    Function CHECKLVL(ByVal LVL As Integer, ByVal MNUID As Integer) As String
        Dim ReturnStr As String
        Dim ClientLevel As Integer
        Dim Level As String = GetDataCol("SELECT NUMLVL FROM MENU_DETAIL WHERE DNU_ID = " & MNUID & "", "M_USE", "NUMLVL")
        ' GetDataCol gives "NO" when there is no row and "" for a null column. Neither is numeric,
        ' so both deny access here instead of failing on the conversion below.
        If Not IsNumeric(Level) Then Return "NO"
        ClientLevel = Level
        If ClientLevel <= LVL Then
            ReturnStr = "YES"
        Else
            ReturnStr = "NO"
        End If
        Return ReturnStr
    End Function
    ''' <summary>
    ''' Fills a DataSet from the database named by the second argument. Errors are skipped, so a
    ''' failed query returns a DataSet with no tables, and callers should check Tables.Count before
    ''' reading Tables(0).
    ''' </summary>
    Function GetDataSet(ByVal Strsql As String, ByVal Datatable As String) As DataSet
        Dim cls As New MISSQL
        cls.Database = Datatable
        Dim strcon As String = cls.Strcon
        Dim DA As New SqlClient.SqlDataAdapter(Strsql, strcon)
        Dim Ds As New DataSet
        On Error Resume Next
        DA.Fill(Ds)
        Return Ds
    End Function
    ''' <summary>
    ''' Returns column Fname of the first row as a string, "" when that column is null, and "NO"
    ''' when the query returns no rows. A stored value of "NO" therefore looks the same as a missing
    ''' row. Errors, including an unknown column name, reach the caller.
    ''' </summary>
    Function GetDataCol(ByVal StrSql As String, ByVal DataTable As String, ByVal Fname As String) As String
        Dim cls As New MISSQL
        cls.Database = DataTable
        Dim strcon As String = cls.Strcon
        Dim DA As New SqlClient.SqlDataAdapter(StrSql, strcon)
        Dim Ds As New DataSet
        Dim Dt As DataTable
        DA.Fill(Ds)
        Dt = Ds.Tables(0)
        If Dt.Rows.Count > 0 Then
            Dim Dr As DataRow = Dt.Rows(0)
            GetDataCol = If(IsDBNull(Dr(Fname)), "", Dr(Fname))
        Else
            GetDataCol = "NO"
        End If
    End Function
    ''' <summary>
    ''' Returns the first result table. A statement that produces no result set makes Tables(0)
    ''' raise.
    ''' </summary>
    Function GetDataTable(ByVal strsql As String, ByVal Datatable As String) As DataTable
        Dim cls As New MISSQL
        cls.Database = Datatable
        Dim strcon As String = cls.Strcon
        Dim DA As New SqlClient.SqlDataAdapter(strsql, strcon)
        Dim Ds As New DataSet
        DA.Fill(Ds)
        Dim Dt As DataTable
        Dt = Ds.Tables(0)
        Return Dt
    End Function
    ''' <summary>
    ''' Runs every statement in the list inside one serializable transaction. Rtn counts statements
    ''' whose ExecuteNonQuery result is zero or less, and the batch commits only when that count
    ''' stays 0. For example, statements touching 2, 0 and 1 rows give Rtn 1 and a rollback. An
    ''' empty list commits nothing and returns 0.
    ''' </summary>
    Function GetTransaction(ByVal StrSql As ArrayList, ByVal Datatable As String) As Integer
        Dim I As Integer
        Dim Cls As New MISSQL
        Cls.Database = Datatable
        Dim Rtn As Integer
        Dim strcon As String = Cls.Strcon
        Dim Sqlcnn As New SqlConnection(strcon)
        ' The open happens before the Try, so a connection failure raises to the caller instead of
        ' being counted in the result.
        Sqlcnn.Open()
        Dim sqlcmd As New SqlCommand
        Dim SQLTran As SqlTransaction
        Dim Exqty As Integer
        Dim Err As Exception
        Try
            SQLTran = Sqlcnn.BeginTransaction(IsolationLevel.Serializable)
            For I = 0 To StrSql.Count - 1
                sqlcmd = New SqlCommand(StrSql(I), Sqlcnn, SQLTran)
                Exqty = sqlcmd.ExecuteNonQuery
                If Exqty <= 0 Then Rtn += 1
            Next
            If Rtn = 0 Then
                SQLTran.Commit()
            Else
                SQLTran.Rollback()
            End If
        Catch Err
            SQLTran.Rollback()
            Rtn += 1
        Finally
            Sqlcnn.Close()
        End Try
        Return Rtn
    End Function

    ''' <summary>
    ''' Same transaction handling as GetTransaction, but affected-row counts are ignored. It returns
    ''' 0 after a commit, and 1 when any statement raises and the batch is rolled back.
    ''' </summary>
    Function GetTransaction1(ByVal StrSql As ArrayList, ByVal Datatable As String) As Integer
        Dim I, Rtn As Integer
        Dim Cls As New MISSQL
        Cls.Database = Datatable
        Dim strcon As String = Cls.Strcon
        Dim Sqlcnn As New SqlConnection(strcon)
        Sqlcnn.Open()
        Dim sqlcmd As New SqlCommand
        Dim SQLTran As SqlTransaction
        Dim Err As Exception
        Try
            SQLTran = Sqlcnn.BeginTransaction(IsolationLevel.Serializable)
            For I = 0 To StrSql.Count - 1
                sqlcmd = New SqlCommand(StrSql(I), Sqlcnn, SQLTran)
                Dim Exqty As Integer = sqlcmd.ExecuteNonQuery
            Next
            SQLTran.Commit()
            GetTransaction1 = 0
        Catch Err
            SQLTran.Rollback()
            Rtn += 1
            GetTransaction1 = Rtn
        Finally
            Sqlcnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Runs one statement through MISSQL.Execute on the named database. When the result is above
    ''' zero it returns a fixed message. Otherwise it returns a different fixed message followed by
    ''' &lt;BR&gt; and the statement text, so the output is meant for an HTML page.
    ''' </summary>
    Function GetExec(ByVal Strsql As String, ByVal datatable As String) As String
        Dim Rtn As Integer
        Dim cls As New MISSQL
        cls.Database = datatable
        Rtn = cls.Execute(Strsql)

        If Rtn > 0 Then
            GetExec = "การบันทึกเสร็จสมบูรณ์"
        Else
            GetExec = "การบันทึกข้อมูลผิดพลาดไม่สามารถบันทึกข้อมูลได้<BR>" & Strsql
        End If

    End Function

    ''' <summary>
    ''' Returns Execute's result as a string. GetRunning and getcounter convert it back to a number
    ''' and test it against zero.
    ''' </summary>
    Function GetExec1(ByVal Strsql As String, ByVal datatable As String) As String
        Dim Rtn As Integer
        Dim cls As New MISSQL
        cls.Database = datatable
        Rtn = cls.Execute(Strsql)
        GetExec1 = (Rtn)

    End Function
    ''' <summary>
    ''' Starts a SQL Server Agent job through msdb's sp_start_job. Quotes in the name are doubled so
    ''' it stays one string literal. GetDataSet skips errors, so a missing job or a failed start
    ''' gives no sign here, and the function returns Nothing.
    ''' </summary>
    Function RunJob(ByVal JobName As String)
        Dim STR As String
        STR = "EXEC sp_start_job @job_name = '" & Replace(JobName, "'", "''") & "'"
        GetDataSet(STR, "msdb")
    End Function
    ''' <summary>
    ''' Maps a fixed set of codes to database names, so 34 gives "M_Manu_KR". Any code not listed
    ''' leaves the String result at its default of Nothing.
    ''' </summary>
    Function DbName(ByVal DbNum As Integer) As String
        If DbNum = 32 Then
            DbName = "M_Manu_Am1"
        ElseIf DbNum = 33 Then
            DbName = "M_Manu_BP"
        ElseIf DbNum = 34 Then
            DbName = "M_Manu_KR"
        ElseIf DbNum = 35 Then
            DbName = "M_Manu_Am4"
        ElseIf DbNum = 36 Then
            DbName = "M_Manu_Am5"
        ElseIf DbNum = 29 Then
            DbName = "M_Office_Supply"
        End If
    End Function

    ''' <summary>
    ''' Splits a minute total by repeated subtraction, first into whole days of DayMin minutes, then
    ''' hours, then leftover minutes. With 1500 and 480 it finds 3 days (1440), then 1 hour, then 0
    ''' minutes. DayMin must be above zero, because at zero the first loop never ends. A negative
    ''' total skips both loops and shows 0 days, 0 hours and the negative minutes.
    ''' </summary>
    Function ChangeMintoDay(ByVal TotalMin As Integer, ByVal DayMin As Integer) As String
        Dim TxtPDay As String
        Dim ITxtPDay, ITxtPHour As Integer
        ITxtPDay = 0
        ITxtPHour = 0
        While TotalMin >= DayMin
            TotalMin = TotalMin - DayMin
            ITxtPDay += 1
        End While
        While TotalMin >= 60
            TotalMin = TotalMin - 60
            ITxtPHour += 1
        End While
        TxtPDay = ITxtPDay & " วัน " & ITxtPHour & " ชม. " & TotalMin & " นาที"
        Return TxtPDay
    End Function
    ''' <summary>
    ''' Builds "day-monthname-year" from the database server's clock rather than the web server's.
    ''' The month name comes from DATENAME, so its language follows the SQL session. If the query
    ''' fails, errors are skipped and the result is Nothing.
    ''' </summary>
    Function GetDate() As String
        Dim cls As New MISSQL
        cls.Database = "M_user"
        Dim strcon As String = cls.Strcon
        Dim DA As New SqlClient.SqlDataAdapter("Select Day(getdate()) DD,DateName (month,getdate()) MM,Year(getdate()) YY", strcon)
        Dim Ds As New DataSet
        On Error Resume Next
        DA.Fill(Ds)
        Dim Dt As DataTable
        Dt = Ds.Tables(0)
        Dim Dr As DataRow = Dt.Rows(0)
        GetDate = Dr("DD") & "-" & Dr("MM") & "-" & Dr("YY")

    End Function
    ''' <summary>
    ''' Same server clock, but with a numeric month and a Buddhist-era year: any year below 2500
    ''' gets 543 added, so 2024 becomes 2567. Parts are not zero-padded, giving for example
    ''' "5-3-2567".
    ''' </summary>
    Function GetDate2() As String
        Dim cls As New MISSQL
        cls.Database = "M_user"
        Dim strcon As String = cls.Strcon
        Dim DA As New SqlClient.SqlDataAdapter("Select Day(getdate()) DD,month(getdate()) MM,Year(getdate()) YY", strcon)
        Dim Ds As New DataSet
        On Error Resume Next
        DA.Fill(Ds)
        Dim Dt As DataTable
        Dim YY As String
        Dt = Ds.Tables(0)
        Dim Dr As DataRow = Dt.Rows(0)
        If Dr("YY") < 2500 Then
            YY = Dr("YY") + 543
        Else
            YY = Dr("YY")
        End If
        GetDate2 = Dr("DD") & "-" & Dr("MM") & "-" & YY

    End Function
    ''' <summary>
    ''' Expects "D/M/YYYY" with a four-digit year as the last four characters. The month length is
    ''' the total length minus the first slash position minus 5, which covers the second slash and
    ''' the year. "5/3/2024" gives month "3", day "5" and year 2567, so the result is 25670305, a
    ''' Buddhist-era yyyymmdd number.
    ''' </summary>
    Function ChangeD2N(ByVal S_Date As String) As Integer
        Dim EYY, MM_1 As Integer
        Dim MM As String
        Dim DD As String
        If Val(Right(S_Date, 4)) < 2500 Then
            EYY = Val(Right(S_Date, 4)) + 543
        Else
            EYY = Right(S_Date, 4)
        End If
        MM_1 = InStr(S_Date, "/")
        MM = Mid(S_Date, MM_1 + 1, Len(S_Date) - MM_1 - 5)
        DD = Left(S_Date, MM_1 - 1)
        If Len(MM) < 2 Then MM = "0" & MM
        If Len(DD) < 2 Then DD = "0" & DD
        ChangeD2N = EYY & MM & DD
    End Function
    ''' <summary>
    ''' Normalizes the input through SetDateYYYYMMDD into a Gregorian "yyyy-mm-dd" string, then
    ''' reads its parts again. "2024-03-05" becomes 25670305. Errors in that normalizing call reach
    ''' the caller, because the error trap is set only after it.
    ''' </summary>
    Function ChangeD2N1(ByVal S_Date As String) As Integer
        Dim EYY As Integer
        Dim MM As String
        Dim DD As String
        S_Date = SetDateYYYYMMDD(S_Date)
        On Error Resume Next
        EYY = Year(S_Date)
        If EYY < 2500 Then
            EYY = EYY + 543
        Else
            EYY = Right(S_Date, 4)
        End If
        MM = Month(S_Date)
        DD = Day(S_Date)
        If Len(MM) < 2 Then MM = "0" & MM
        If Len(DD) < 2 Then DD = "0" & DD
        ChangeD2N1 = EYY & MM & DD
    End Function
    ''' <summary>
    ''' Mirror of ChangeD2N that yields a Gregorian yyyymmdd. A year above 2500 loses 543, so
    ''' "5/3/2567" gives 20240305, while a year of exactly 2500 or less is kept as written.
    ''' </summary>
    Function ChangeD2NE(ByVal S_Date As String) As Integer
        Dim EYY, MM_1 As Integer
        Dim MM As String
        Dim DD As String
        If Val(Right(S_Date, 4)) > 2500 Then
            EYY = Val(Right(S_Date, 4)) - 543
        Else
            EYY = Right(S_Date, 4)
        End If
        MM_1 = InStr(S_Date, "/")
        MM = Mid(S_Date, MM_1 + 1, Len(S_Date) - MM_1 - 5)
        DD = Left(S_Date, MM_1 - 1)
        If Len(MM) < 2 Then MM = "0" & MM
        If Len(DD) < 2 Then DD = "0" & DD
        ChangeD2NE = EYY & MM & DD
    End Function

    ''' <summary>
    ''' Converts a Buddhist-era year to Gregorian and leaves lower years unchanged. A value of
    ''' exactly 2500 matches neither branch and returns 0. ThYear behaves the same way at 2500.
    ''' </summary>
    Function EngYear(ByVal S_year As String) As Integer
        If Val(S_year) > 2500 Then
            EngYear = CDbl(S_year) - 543
        ElseIf Val(S_year) < 2500 Then
            EngYear = S_year
        End If

    End Function

    Function ThYear(ByVal S_year As String) As Integer
        If Val(S_year) > 2500 Then
            ThYear = S_year
        ElseIf Val(S_year) < 2500 Then
            ThYear = CDbl(S_year) + 543
        End If
    End Function
    ''' <summary>
    ''' Maps 1 to 12 to month names, each with a leading space so it can be appended directly after
    ''' a day number. Any other value returns Nothing.
    ''' </summary>
    Function GETTHAIMONTH(ByVal Mon As Integer) As String
        Dim ThMon As String
        Select Case Mon
            Case 1
                ThMon = " มกราคม"
            Case 2
                ThMon = " กุมภาพันธ์"
            Case 3
                ThMon = " มีนาคม"
            Case 4
                ThMon = " เมษายน"
            Case 5
                ThMon = " พฤษภาคม"
            Case 6
                ThMon = " มิถุนายน"
            Case 7
                ThMon = " กรกฎาคม"
            Case 8
                ThMon = " สิงหาคม"
            Case 9
                ThMon = " กันยายน"
            Case 10
                ThMon = " ตุลาคม"
            Case 11
                ThMon = " พฤศจิกายน"
            Case 12
                ThMon = " ธันวาคม"
        End Select
        Return ThMon

    End Function
    ''' <summary>
    ''' Parses the text with the VB Day, Month and Year functions, so how it is read follows the
    ''' current culture. It zero-pads the day and month, moves a year above 2500 back by 543, and
    ''' returns "yyyy-mm-dd". A date read as 5 March 2567 gives "2024-03-05". Unparseable text
    ''' raises.
    ''' </summary>
    Function SetDateYYYYMMDD(ByVal ThisDate As String) As String
        Dim YY As Double
        Dim MM As Double
        Dim Day As Double
        Dim txDay As String
        Dim txMonth As String
        Dim txYear As String
        Day = Microsoft.VisualBasic.Day(ThisDate)
        MM = Microsoft.VisualBasic.Month(ThisDate)
        YY = Year(ThisDate)
        txDay = Day
        txMonth = MM
        txYear = YY
        If Len(txDay) = 1 Then
            txDay = "0" & txDay
        End If
        If Len(txMonth) = 1 Then
            txMonth = "0" & txMonth
        End If
        ' txYear is a string here, and comparing it to a number converts it to Double first.
        If txYear > 2500 Then
            txYear = CDbl(txYear) - 543
        End If
        SetDateYYYYMMDD = txYear & "-" & txMonth & "-" & txDay

    End Function
    ''' <summary>
    ''' Same parsing as SetDateYYYYMMDD, but it moves years below 2500 forward by 543 and joins the
    ''' parts with no separators. 5 March 2024 gives "25670305".
    ''' </summary>
    Function SetDateYYYYMMDD1(ByVal ThisDate As String) As String
        Dim YY As Double
        Dim MM As Double
        Dim Day As Double
        Dim txDay As String
        Dim txMonth As String
        Dim txYear As String
        Day = Microsoft.VisualBasic.Day(ThisDate)
        MM = Microsoft.VisualBasic.Month(ThisDate)
        YY = Year(ThisDate)
        txDay = Day
        txMonth = MM
        txYear = YY
        If Len(txDay) = 1 Then
            txDay = "0" & txDay
        End If
        If Len(txMonth) = 1 Then
            txMonth = "0" & txMonth
        End If
        If txYear < 2500 Then
            txYear = CDbl(txYear) + 543
        End If
        SetDateYYYYMMDD1 = txYear & txMonth & txDay

    End Function
    ''' <summary>
    ''' Same Buddhist-era year rule, but with the day first and dashes between parts, so 5 March
    ''' 2024 gives "05-03-2567".
    ''' </summary>
    Function SetDateYYYYMMDD2(ByVal ThisDate As String) As String
        Dim YY As Double
        Dim MM As Double
        Dim Day As Double
        Dim txDay As String
        Dim txMonth As String
        Dim txYear As String
        Day = Microsoft.VisualBasic.Day(ThisDate)
        MM = Microsoft.VisualBasic.Month(ThisDate)
        YY = Year(ThisDate)
        txDay = Day
        txMonth = MM
        txYear = YY
        If Len(txDay) = 1 Then
            txDay = "0" & txDay
        End If
        If Len(txMonth) = 1 Then
            txMonth = "0" & txMonth
        End If
        If txYear < 2500 Then
            txYear = CDbl(txYear) + 543
        End If
        SetDateYYYYMMDD2 = txDay & "-" & txMonth & "-" & txYear

    End Function

    ''' <summary>
    ''' Takes the next number from the running table for RunID. It reads Rcount, adds one, and
    ''' writes the new value only where Rcount still holds the old one, so two callers reading the
    ''' same value cannot both succeed. With Rcount 41 it returns "42". If the update changes no
    ''' row, the result is Nothing. The row must exist, because a "NO" from GetDataCol makes CDbl
    ''' raise.
    ''' </summary>
    Function GetRunning(ByVal RunID) As String
        Dim RCn, RNum, StrSql As String
        RCn = GetDataCol("select Rcount from running where RID=" & RunID, "M_Information", "Rcount")
        RCn = CDbl(RCn) + 1
        StrSql = "Update Running set Rcount=" & RCn & "  where rid=" & RunID & " and Rcount=" & CDbl(RCn) - 1
        RNum = GetExec1(StrSql, "m_information")
        If RNum > 0 Then
            GetRunning = RCn
        End If
    End Function
    ''' <summary>
    ''' Returns "yyyy-monthname-dd" with a Gregorian year, since years above 2500 lose 543, and a
    ''' Thai month name.
    ''' </summary>
    Function ThaiDate(ByVal ThisDate As String) As String
        Dim YY As Double
        Dim MM As Double
        Dim Day As Double
        Dim txDay As String
        Dim txMonth As String
        Dim txYear As String
        Day = Microsoft.VisualBasic.Day(ThisDate)
        MM = Microsoft.VisualBasic.Month(ThisDate)
        YY = Year(ThisDate)
        txDay = Day
        txMonth = MM
        txYear = YY
        If Len(txDay) = 1 Then
            txDay = "0" & txDay
        End If
        If Len(txMonth) = 1 Then
            txMonth = "0" & txMonth
        End If
        If txYear > 2500 Then
            txYear = CDbl(txYear) - 543
        End If
        ' After the month text is replaced by a name, Val of that name is 0, so none of the later
        ' tests can match again. That is why the sequence of separate Ifs assigns at most one
        ' name.
        If Val(txMonth) = 1 Then
            txMonth = "มกราคม"
        End If
        If Val(txMonth) = 2 Then
            txMonth = "กุมภาพันธ์"
        End If
        If Val(txMonth) = 3 Then
            txMonth = "มีนาคม"
        End If
        If Val(txMonth) = 4 Then
            txMonth = "เมษายน"
        End If
        If Val(txMonth) = 5 Then
            txMonth = "พฤษภาคม"
        End If
        If Val(txMonth) = 6 Then
            txMonth = "มิถุนายน"
        End If
        If Val(txMonth) = 7 Then
            txMonth = "กรกฎาคม"
        End If
        If Val(txMonth) = 8 Then
            txMonth = "สิงหาคม"
        End If
        If Val(txMonth) = 9 Then
            txMonth = "กันยายน"
        End If
        If Val(txMonth) = 10 Then
            txMonth = "ตุลาคม"
        End If
        If Val(txMonth) = 11 Then
            txMonth = "พฤศจิกายน"
        End If
        If Val(txMonth) = 12 Then
            txMonth = "ธันวาคม"
        End If
        ThaiDate = txYear & "-" & txMonth & "-" & txDay
    End Function
    ''' <summary>
    ''' Same steps as ThaiDate but with English month names, so 5 March 2567 gives "2024-March-05".
    ''' </summary>
    Function TDate(ByVal ThisDate As String) As String
        Dim YY As Double
        Dim MM As Double
        Dim Day As Double
        Dim txDay As String
        Dim txMonth As String
        Dim txYear As String
        Day = Microsoft.VisualBasic.Day(ThisDate)
        MM = Microsoft.VisualBasic.Month(ThisDate)
        YY = Year(ThisDate)
        txDay = Day
        txMonth = MM
        txYear = YY
        If Len(txDay) = 1 Then
            txDay = "0" & txDay
        End If
        If Len(txMonth) = 1 Then
            txMonth = "0" & txMonth
        End If
        If txYear > 2500 Then
            txYear = CDbl(txYear) - 543
        End If
        If Val(txMonth) = 1 Then
            txMonth = "January"
        End If
        If Val(txMonth) = 2 Then
            txMonth = "February"
        End If
        If Val(txMonth) = 3 Then
            txMonth = "March"
        End If
        If Val(txMonth) = 4 Then
            txMonth = "April"
        End If
        If Val(txMonth) = 5 Then
            txMonth = "May"
        End If
        If Val(txMonth) = 6 Then
            txMonth = "June"
        End If
        If Val(txMonth) = 7 Then
            txMonth = "July"
        End If
        If Val(txMonth) = 8 Then
            txMonth = "August"
        End If
        If Val(txMonth) = 9 Then
            txMonth = "September"
        End If
        If Val(txMonth) = 10 Then
            txMonth = "October"
        End If
        If Val(txMonth) = 11 Then
            txMonth = "November"
        End If
        If Val(txMonth) = 12 Then
            txMonth = "December"
        End If
        TDate = txYear & "-" & txMonth & "-" & txDay

    End Function
    ''' <summary>
    ''' Builds a two-digit Buddhist-era year from the web server's clock, followed by a two-digit
    ''' month. If ThYear gives 2567, the year part is "67": Vint 3 gives "6703", and Vint 0 gives
    ''' "6612", December of the year before. Values outside 0 to 12 return Nothing.
    ''' </summary>
    Function DsGroup_month(ByVal Vint As Integer) As String
        Dim YY As String
        YY = CStr(ThYear(Microsoft.VisualBasic.Year(Now)))
        YY = Right(YY, 2)

        If Vint = 0 Then
            DsGroup_month = CDbl(YY) - 1 & "12"
        ElseIf Vint = 1 Then
            DsGroup_month = YY & "01"
        ElseIf Vint = 2 Then
            DsGroup_month = YY & "02"
        ElseIf Vint = 3 Then
            DsGroup_month = YY & "03"
        ElseIf Vint = 4 Then
            DsGroup_month = YY & "04"
        ElseIf Vint = 5 Then
            DsGroup_month = YY & "05"
        ElseIf Vint = 6 Then
            DsGroup_month = YY & "06"
        ElseIf Vint = 7 Then
            DsGroup_month = YY & "07"
        ElseIf Vint = 8 Then
            DsGroup_month = YY & "08"
        ElseIf Vint = 9 Then
            DsGroup_month = YY & "09"
        ElseIf Vint = 10 Then
            DsGroup_month = YY & "10"
        ElseIf Vint = 11 Then
            DsGroup_month = YY & "11"
        ElseIf Vint = 12 Then
            DsGroup_month = YY & "12"
        End If

    End Function

    ''' <summary>
    ''' Replaces five punctuation characters and several listed Thai substrings with single spaces,
    ''' so the result can be shorter than the input.
    ''' </summary>
    Function ChkTXTWord(ByVal Str As String) As String
        Dim Newstr As String
        '* Convert ****
        Newstr = Replace(Str, "+", " ")
        Newstr = Replace(Newstr, "%", " ")
        Newstr = Replace(Newstr, "&", " ")
        Newstr = Replace(Newstr, "\", " ")
        Newstr = Replace(Newstr, "~", " ")
        ' A longer listed substring is replaced before a shorter one it contains. This turns the
        ' longer one into a single space instead of leaving fragments of it behind.
        Newstr = Replace(Newstr, "เหี้ย", " ")
        Newstr = Replace(Newstr, "หี", " ")
        Newstr = Replace(Newstr, "ควย", " ")
        Newstr = Replace(Newstr, "ไอ้", " ")
        Newstr = Replace(Newstr, "อี", " ")

        ChkTXTWord = Newstr
    End Function
    ''' <summary>
    ''' Writes an inline script that shows Message in an alert box. JavaScriptStringEncode escapes
    ''' quotes and line breaks, so the text stays inside the string literal.
    ''' </summary>
    Sub SendMsg(ByVal Message As String)
        'msgbox 
        HttpContext.Current.Response.Write("<SCRIPT LANGUAGE=""JavaScript"">" & vbCrLf)
        HttpContext.Current.Response.Write("alert(""" & HttpUtility.JavaScriptStringEncode(Message) & """)" & vbCrLf)
        HttpContext.Current.Response.Write("</SCRIPT>")
    End Sub
    Sub OpenWin(ByVal StrURL As String)
        HttpContext.Current.Response.Write("<script language=JavaScript>function opensmall(pname) {")
        HttpContext.Current.Response.Write("win=open(pname,"""",""toolbar=1,directories=0,status=1,scrollbars=1,menubar=1,resizable=1,width=600,height=400"");}</script>")
        ' The URL sits inside a JavaScript string inside an HTML attribute, so it is encoded for
        ' JavaScript first and then for the attribute.
        HttpContext.Current.Response.Write("<body onload=""opensmall('" & HttpUtility.HtmlAttributeEncode(HttpUtility.JavaScriptStringEncode(StrURL)) & "');"">")
    End Sub
    ''' <summary>
    ''' Same as OpenWin, but the window width and height come from the caller. Both are integers, so
    ''' they go into the feature string without encoding.
    ''' </summary>
    Sub OpenWinSize(ByVal StrURL As String, ByVal SetWidth As Integer, ByVal SetHeight As Integer)
        HttpContext.Current.Response.Write("<script language=JavaScript>function opensmall(pname) {")
        HttpContext.Current.Response.Write("win=open(pname,"""",""toolbar=1,directories=0,status=1,scrollbars=1,menubar=1,resizable=1,width=" & SetWidth & ",height=" & SetHeight & """);}</script>")
        HttpContext.Current.Response.Write("<body onload=""opensmall('" & HttpUtility.HtmlAttributeEncode(HttpUtility.JavaScriptStringEncode(StrURL)) & "');"">")
    End Sub
    ''' <summary>
    ''' CloseWin, PrintWin and BackWin each write an extra body tag whose onload handler runs once
    ''' the page has loaded. They act only if the browser honours that tag in the page as written.
    ''' </summary>
    Sub CloseWin()
        HttpContext.Current.Response.Write("<body onload=""window.close();""> ")
    End Sub
    Sub PrintWin()
        HttpContext.Current.Response.Write("<body onload=""window.print();""> ")
    End Sub
    Sub BackWin()
        HttpContext.Current.Response.Write("<body onload=""history.back();""> ")
    End Sub
    ''' <summary>
    ''' Gives out the current value of a counter column, found by table, key column and key value,
    ''' and moves the stored value up by one. Unlike GetRunning, it returns the value from before
    ''' the increment. Only the key value is quoted; the database, table and column names go into
    ''' the SQL as given.
    ''' </summary>
    Function getcounter(ByVal DBNAME As String, ByVal TBNAME As String, ByVal COLNAME As String, ByVal ROWNAME As String, ByVal COLRETURN As String) As Integer
        Dim STRSQL As String
        Dim DOCNO As Integer

        STRSQL = "SELECT " & COLRETURN & " FROM " & TBNAME & " WHERE " & COLNAME & "='" & Replace(ROWNAME, "'", "''") & "'"
        On Error Resume Next
        DOCNO = GetDataCol(STRSQL, DBNAME, COLRETURN)
        ' The extra condition on the old value means the update succeeds only if no other call
        ' changed the counter after it was read. With a stored 7, the update sets 8 and the
        ' function returns 7.
        STRSQL = "UPDATE " & TBNAME & " SET " & COLRETURN & "=" & (DOCNO + 1) & " WHERE " & COLNAME & "='" & Replace(ROWNAME, "'", "''") & "' AND " & COLRETURN & "=" & DOCNO
        STRSQL = GetExec1(STRSQL, DBNAME)
        ' A missing row, or a count that another call moved first, changes nothing and gives -1.
        getcounter = IIf(Val(STRSQL) > 0, DOCNO, -1)
    End Function

End Module
End Namespace
