Imports System.IO
Imports System.Text

''' <summary>
''' bmBase and bmBK3 helpers on the cases their callers rest on: the ini and the logs as the start
''' and the menu use them, and the amounts, dates and fixed-width Chinese text of the POS screens
''' and receipts.
''' </summary>
Public Class BaseHelperTests
    Public Sub New()
        TestDB.Open()
    End Sub

    ''' <summary>InitGlobal takes the format keys of the ini it is given and names the day's logs after the log ID.</summary>
    <Fact>
    Public Sub InitGlobal_ReadsTheIniKeys_AndNamesTheLogs()
        Dim lsName As String = "T" & Format(Now, "HHmmssfff") & ".ini"
        Dim lsFile As String = App.Path & "\..\DAT\" & lsName
        Dim lsMark As String = "InitGlobal test " & Guid.NewGuid().ToString()
        Try
            File.WriteAllText(lsFile, "[PARAM]" & vbCrLf & "AmtFmt=#,##0.00" & vbCrLf & "Calendar=yyyy-MM-dd" & vbCrLf & "LLID=en" & vbCrLf)
            InitGlobal(lsName, "TST")
            Assert.Equal("#,##0.00", gAmtFmt)
            Assert.Equal("yyyy-MM-dd", gCalendar)
            Assert.Equal("-", gDateSep)
            Assert.Equal("EN", LLID)
            ' fmGroupRight reads a typed freeze date through DateAddSep.
            Assert.Equal("2026-12-05", DateAddSep("20261205"))
            Assert.Equal(AddBackslash(gWorkDir) & "TST_" & Format(Now, "yyyyMMdd") & ".LOG", gLOGFile)
            WriteLog(lsMark)
            Assert.Contains(lsMark, File.ReadAllText(gLOGFile))
        Finally
            File.Delete(lsFile)
            InitGlobal("AP7.ini", "")
        End Try
        ' The project's ini sets no formats, so the defaults hold; its connection keys are read.
        Assert.Equal("#,##0", gAmtFmt)
        Assert.Equal("yyyy/MM/dd", gCalendar)
        Assert.Equal("/", gDateSep)
        Assert.Equal("", LLID)
        Assert.Contains("DATABASE=BK35MENU", getIni("PARAM", "GCNTMENU"))
        Assert.Equal(getIni("PARAM", "GCNT"), getIni(gINIFile, "param", "gcnt"))
    End Sub

    ''' <summary>
    ''' putIni/getIni as the menu's cmdINICustName writes the shop name: on an existing ini in the
    ''' Taiwan machine's Big5, keeping its other keys and its encoding; a write that fails goes to
    ''' the error log.
    ''' </summary>
    <Fact>
    Public Sub PutIni_GetIni_RoundTrip_KeepsTheFile()
        Dim lsFile As String = Path.Combine(gWorkDir, "T" & Format(Now, "HHmmssfff") & ".ini")
        Try
            File.WriteAllBytes(lsFile, gBig5.GetBytes("[PARAM]" & vbCrLf & "CustName=舊店名" & vbCrLf & "GCNT=abc" & vbCrLf & vbCrLf & "[OTHER]" & vbCrLf & "X = ""1"" " & vbCrLf))
            Assert.Equal("舊店名", getIni(lsFile, "PARAM", "CustName"))
            Assert.True(putIni(lsFile, "PARAM", "CustName", "好吃小館"))
            Assert.True(putIni(lsFile, "PARAM", "NoMenu", "Y"))
            Assert.True(putIni(lsFile, "NEW", "K", "v"))

            Assert.Equal("好吃小館", getIni(lsFile, "param", "custname"))
            Assert.Equal("Y", getIni(lsFile, "PARAM", "NoMenu"))
            Assert.Equal("abc", getIni(lsFile, "PARAM", "GCNT"))
            Assert.Equal("1", getIni(lsFile, "OTHER", "X"))
            Assert.Equal("v", getIni(lsFile, "NEW", "K"))
            Assert.Equal("", getIni(lsFile, "OTHER", "CustName"))
            Dim lsText As String = gBig5.GetString(File.ReadAllBytes(lsFile))
            Assert.Equal(1, Split(lsText, "CustName=").Length - 1)
            Assert.Contains("CustName=好吃小館", lsText)
            Assert.True(lsText.IndexOf("NoMenu=Y") < lsText.IndexOf("[OTHER]"))
        Finally
            File.Delete(lsFile)
        End Try

        Dim lsBad As String = Path.Combine(gWorkDir, "no-such-dir-" & Guid.NewGuid().ToString("N"), "AP7.ini")
        Assert.Equal("", getIni(lsBad, "PARAM", "CustName"))
        Assert.False(putIni(lsBad, "PARAM", "CustName", "x"))
        Assert.Contains("putIni", File.ReadAllText(gERRFile))
        Assert.Contains(lsBad, File.ReadAllText(gERRFile))
    End Sub

    ''' <summary>Amounts in gAmtFmt and read back with ValFS, as the POS labels and discounts do.</summary>
    <Fact>
    Public Sub Amounts_FormatAndReadBack()
        Assert.Equal("#,##0", gAmtFmt)
        Assert.Equal("1,234,567", FormatFS(1234567, gAmtFmt))
        Assert.Equal("-50", FormatFS(-50, gAmtFmt))
        Assert.Equal("1,234", FormatFS("1234", gAmtFmt))
        Assert.Equal("", FormatFS("", gAmtFmt))
        Assert.Equal(1234.5, ValFS("1,234.5"))
        Assert.Equal(-1234.0, ValFS("-1,234"))
        Assert.Equal(0.0, ValFS(""))
        Assert.Equal(0.0, ValFS(DBNull.Value))
        ' fmAP03's RoundDiscount rounds through the format; a pay label "1,234" reads back by "#0".
        Assert.Equal(1235.0, ValFS(FormatFS(1234.5, gAmtFmt)))
        Assert.Equal(1234.0, ValFS(FormatFS("1,234", "#0")))
        Assert.Equal(1235D, TrimAmtFS("1,234.5"))
    End Sub

    ''' <summary>Dates in gCalendar, the capitals of VB6 formats, the ROC year and a 24-hour hh.</summary>
    <Fact>
    Public Sub Dates_InCalendar_And_RocYear()
        Dim d As Date = #12/5/2026 1:04:05 PM#
        Assert.Equal("2026/12/05", FormatFS(d, gCalendar))
        Assert.Equal("2026/12/05", FormatFS("20261205", gCalendar))
        Assert.Equal("20261205", FormatFS("2026/12/05", "yyyyMMdd"))
        Assert.Equal("2026/12/05", FormatFS(d, "YYYY/MM/DD"))
        Assert.Equal("202612", FormatFS(d, "YYYYMM"))
        Assert.Equal("115/12/05 13:04:05", FormatFS(d, "YYY/MM/DD HH:mm:SS"))
        ' fmAP03 compares FormatFS(Now, "hhmm") with slots such as "1100-1400".
        Assert.Equal("1304", FormatFS(d, "hhmm"))
        Assert.Equal("", FormatFS("", gCalendar))
        Assert.Equal(d.Date, CVDate("20261205"))
        Assert.Equal(d.Date, CVDate(FormatFS(d, gCalendar)))
        Assert.Equal("2026/12/05", CStr(d.Date))
    End Sub

    ''' <summary>
    ''' Chinese text: LenB and the FixLen helpers count Big5 columns, LeftFS/RightFS characters;
    ''' _T puts its argument into the caption.
    ''' </summary>
    <Fact>
    Public Sub ChineseText_Widths_And_Captions()
        Assert.Equal("第3/10筆資料", _T("第%%筆資料", "3/10"))
        Assert.Equal("查詢", _T("查詢"))
        Assert.Equal(9, LenB("牛肉麵 x2"))
        ' fmOPQuery's shift report: labels right-aligned in 14 columns, amounts in 10.
        Assert.Equal("    未買單金額", FixLenRight(_T("未買單金額", ""), 14))
        Assert.Equal("日累計營收淨額", FixLenRight("當日累計營收淨額", 14))
        Assert.Equal("     1,234", FixLenRight(FormatFS(1234, gAmtFmt), 10))
        ' fmAPMenu's test receipt: item text padded to 30 columns, a Chinese character never split.
        Dim lsLine As String = FixLenLeft("餐點第8項ABCdef-(大) x8", 30)
        Assert.Equal(30, LenB(lsLine))
        Assert.StartsWith("餐點第8項ABCdef-(大) x8", lsLine)
        Assert.Equal("牛肉 ", FixLenLeft("牛肉麵", 5))
        Assert.Equal(" 肉麵", FixLenRight("牛肉麵", 5))
        Assert.Equal("00000123", FixLenRightWith0("123", 8))
        ' Callers compare LeftFS(name, 2) with two Chinese characters.
        Assert.Equal("外帶", LeftFS("外帶便當", 2))
        Assert.Equal("便當", RightFS("外帶便當", 2))
        Assert.Equal("05", RightFS("2026/12/05", 2))
        Assert.Equal("", LeftFS("", 2))
    End Sub
End Class
