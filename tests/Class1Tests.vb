''' <summary>
''' Checks three Class1 methods against fixed cases. MaxDays must return the length of a month under
''' Gregorian leap rules, including a century year that is not a leap year and one that is.
''' CheckDate must be true for Sundays and listed holidays, among them a substitute Monday and a
''' third-Monday holiday, and false for a Saturday, an ordinary weekday and the day after a holiday.
''' CheckFile must accept existing .txt files in either letter case whose first line is the expected
''' header, and refuse other extensions and missing, empty or wrongly headed files, all written in a
''' temporary folder removed at the end.
''' </summary>
Public Class Class1Tests
    Private ReadOnly cls As New Class1

    <Theory>
    <InlineData(2024, 2, 29)>
    <InlineData(1900, 2, 28)>
    <InlineData(2000, 2, 29)>
    <InlineData(2023, 2, 28)>
    <InlineData(2023, 4, 30)>
    <InlineData(2023, 12, 31)>
    Public Sub MaxDays_FollowsTheGregorianCalendar(year As Integer, month As Integer, days As Integer)
        Assert.Equal(days, cls.MaxDays(year, month))
    End Sub

    <Fact>
    Public Sub CheckDate_SundaysAndListedHolidaysAreDaysOff()
        Assert.True(cls.CheckDate(New Date(2025, 11, 30)))    '日曜日
        Assert.True(cls.CheckDate(New Date(2025, 11, 24)))    '振替休日 (月曜日)
        Assert.False(cls.CheckDate(New Date(2025, 11, 1)))    '土曜日
        Assert.False(cls.CheckDate(New Date(2025, 11, 4)))    '平日
        Assert.True(cls.CheckDate(New Date(2023, 9, 18)))     '敬老の日 (第3月曜日)
        Assert.False(cls.CheckDate(New Date(2023, 9, 19)))    'その翌日
    End Sub

    <Fact>
    Public Sub CheckFile_AcceptsOnlyTxtFilesWithTheHeaderLine()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(dir)
        Dim sjis = Text.Encoding.GetEncoding("shift_jis")
        Dim good As String = "[らくらく血圧記録データファイル]" & vbCrLf & "名前" & vbCrLf
        File.WriteAllText(Path.Combine(dir, "a.txt"), good, sjis)
        File.WriteAllText(Path.Combine(dir, "b.TXT"), good, sjis)
        File.WriteAllText(Path.Combine(dir, "c.csv"), good, sjis)
        File.WriteAllText(Path.Combine(dir, "d.txt"), "")
        File.WriteAllText(Path.Combine(dir, "e.txt"), "[血圧記録]" & vbCrLf, sjis)

        Assert.True(cls.CheckFile(Path.Combine(dir, "a.txt")))
        Assert.True(cls.CheckFile(Path.Combine(dir, "b.TXT")))
        Assert.False(cls.CheckFile(Path.Combine(dir, "c.csv")))
        Assert.False(cls.CheckFile(Path.Combine(dir, "missing.txt")))
        Assert.False(cls.CheckFile(Path.Combine(dir, "d.txt")))
        Assert.False(cls.CheckFile(Path.Combine(dir, "e.txt")))
        Directory.Delete(dir, True)
    End Sub
End Class
