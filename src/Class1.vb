' Provides independent helper functions for the application: deciding whether a date is a day off,
' reading the target of a Windows shortcut through the Windows Script Host COM library,
' recognising the application's text data file by its extension and first line, and giving the
' number of days in a month. No state is shared between the functions and none depends on another
' being called first; each builds its arrays, COM objects or readers afresh on every call.
Imports System.IO
Imports System.Text
Imports IWshRuntimeLibrary

Public Class Class1
    '祝日判定,  国民の祝日(振替休日を含む）は休みにする
    Public Function CheckDate(ChDate As Date) As Boolean
        ' The caller never sees the False set here, because every path below ends in an explicit
        ' Return.
        CheckDate = False

        ' 日曜日は休み
        If ChDate.DayOfWeek = DayOfWeek.Sunday Then
            ' Sunday is decided before the table is searched, so Sundays are off in any year; a
            ' Saturday counts as off only when it appears in the table.
            Return True
        End If

        '国民の祝日(振替休日を含む）は休みにする
        Dim Holidays() As DateTime = {New Date(2010, 1, 1),
            New Date(2010, 1, 11), New Date(2010, 2, 11), New Date(2010, 3, 21), New Date(2010, 3, 22), New Date(2010, 4, 29),
            New Date(2010, 5, 3), New Date(2010, 5, 4), New Date(2010, 5, 5), New Date(2010, 7, 19), New Date(2010, 9, 20),
            New Date(2010, 9, 23), New Date(2010, 10, 11), New Date(2010, 11, 3), New Date(2010, 11, 23), New Date(2010, 12, 23),
            New Date(2011, 1, 1), New Date(2011, 1, 10), New Date(2011, 2, 11), New Date(2011, 3, 21), New Date(2011, 4, 29),
            New Date(2011, 5, 3), New Date(2011, 5, 4), New Date(2011, 5, 5), New Date(2011, 7, 18), New Date(2011, 9, 19),
            New Date(2011, 9, 23), New Date(2011, 10, 10), New Date(2011, 11, 3), New Date(2011, 11, 23), New Date(2011, 12, 23),
            New Date(2012, 1, 1), New Date(2012, 1, 2), New Date(2012, 1, 9), New Date(2012, 2, 11), New Date(2012, 3, 20),
            New Date(2012, 4, 29), New Date(2012, 4, 30), New Date(2012, 5, 3), New Date(2012, 5, 4), New Date(2012, 5, 5),
            New Date(2012, 7, 16), New Date(2012, 9, 17), New Date(2012, 9, 22), New Date(2012, 10, 8), New Date(2012, 11, 3),
            New Date(2012, 11, 23), New Date(2012, 12, 23), New Date(2012, 12, 24), New Date(2013, 1, 1), New Date(2013, 1, 14),
            New Date(2013, 2, 11), New Date(2013, 3, 20), New Date(2013, 4, 29), New Date(2013, 5, 3), New Date(2013, 5, 4),
            New Date(2013, 5, 5), New Date(2013, 5, 6), New Date(2013, 7, 15), New Date(2013, 9, 16), New Date(2013, 9, 23),
            New Date(2013, 10, 14), New Date(2013, 11, 3), New Date(2013, 11, 4), New Date(2013, 11, 23), New Date(2013, 12, 23),
            New Date(2014, 1, 1), New Date(2014, 1, 13), New Date(2014, 2, 11), New Date(2014, 3, 21), New Date(2014, 4, 29),
            New Date(2014, 5, 3), New Date(2014, 5, 4), New Date(2014, 5, 5), New Date(2014, 5, 6), New Date(2014, 7, 21),
            New Date(2014, 9, 15), New Date(2014, 9, 23), New Date(2014, 10, 13), New Date(2014, 11, 3), New Date(2014, 11, 23),
            New Date(2014, 11, 24), New Date(2014, 12, 23), New Date(2015, 1, 1), New Date(2015, 1, 12), New Date(2015, 2, 11),
            New Date(2015, 3, 21), New Date(2015, 4, 29), New Date(2015, 5, 3), New Date(2015, 5, 4), New Date(2015, 5, 5),
            New Date(2015, 5, 6), New Date(2015, 7, 20), New Date(2015, 9, 21), New Date(2015, 9, 22), New Date(2015, 9, 23),
            New Date(2015, 10, 12), New Date(2015, 11, 3), New Date(2015, 11, 23), New Date(2015, 12, 23), New Date(2016, 1, 1),
            New Date(2016, 1, 11), New Date(2016, 2, 11), New Date(2016, 3, 20), New Date(2016, 3, 21), New Date(2016, 4, 29),
            New Date(2016, 5, 3), New Date(2016, 5, 4), New Date(2016, 5, 5), New Date(2016, 7, 18), New Date(2016, 9, 19),
            New Date(2016, 9, 22), New Date(2016, 10, 10), New Date(2016, 11, 3), New Date(2016, 11, 23), New Date(2016, 12, 23),
            New Date(2017, 1, 1), New Date(2017, 1, 2), New Date(2017, 1, 9), New Date(2017, 2, 11), New Date(2017, 3, 20),
            New Date(2017, 4, 29), New Date(2017, 5, 3), New Date(2017, 5, 4), New Date(2017, 5, 5), New Date(2017, 7, 17),
            New Date(2017, 9, 18), New Date(2017, 9, 23), New Date(2017, 10, 9), New Date(2017, 11, 3), New Date(2017, 11, 23),
            New Date(2017, 12, 23), New Date(2018, 1, 1), New Date(2018, 1, 8), New Date(2018, 2, 11), New Date(2018, 2, 12),
            New Date(2018, 3, 21), New Date(2018, 4, 29), New Date(2018, 4, 30), New Date(2018, 5, 3), New Date(2018, 5, 4),
            New Date(2018, 5, 5), New Date(2018, 7, 16), New Date(2018, 9, 17), New Date(2018, 9, 23), New Date(2018, 9, 24),
            New Date(2018, 10, 8), New Date(2018, 11, 3), New Date(2018, 11, 23), New Date(2018, 12, 23), New Date(2018, 12, 24),
            New Date(2019, 1, 1), New Date(2019, 1, 14), New Date(2019, 2, 11), New Date(2019, 3, 21), New Date(2019, 4, 29),
            New Date(2019, 5, 3), New Date(2019, 5, 4), New Date(2019, 5, 5), New Date(2019, 5, 6), New Date(2019, 7, 15),
            New Date(2019, 9, 16), New Date(2019, 9, 23), New Date(2019, 10, 14), New Date(2019, 11, 3), New Date(2019, 11, 4),
            New Date(2019, 11, 23), New Date(2020, 1, 1), New Date(2020, 1, 13), New Date(2020, 2, 11), New Date(2020, 3, 20),
            New Date(2020, 4, 29), New Date(2020, 5, 3), New Date(2020, 5, 4), New Date(2020, 5, 5), New Date(2020, 5, 6),
            New Date(2020, 9, 21), New Date(2020, 9, 22), New Date(2020, 11, 3), New Date(2020, 11, 23),
            New Date(2016, 8, 11), New Date(2017, 8, 11), New Date(2018, 8, 11), New Date(2019, 8, 11), New Date(2019, 8, 12),
            New Date(2020, 8, 10), New Date(2019, 4, 30), New Date(2019, 5, 1), New Date(2019, 5, 2), New Date(2019, 10, 22),
            New Date(2020, 2, 23), New Date(2020, 2, 24), New Date(2020, 7, 23), New Date(2020, 7, 24),
            New Date(2021, 1, 1), New Date(2021, 1, 11), New Date(2021, 2, 11), New Date(2021, 2, 23), New Date(2021, 3, 20),
            New Date(2021, 4, 29), New Date(2021, 5, 3), New Date(2021, 5, 4), New Date(2021, 5, 5), New Date(2021, 7, 22),
            New Date(2021, 7, 23), New Date(2021, 8, 8), New Date(2021, 8, 9), New Date(2021, 9, 20), New Date(2021, 9, 23),
            New Date(2021, 11, 3), New Date(2021, 11, 23),
            New Date(2022, 1, 1), New Date(2022, 1, 10), New Date(2022, 2, 11), New Date(2022, 2, 23), New Date(2022, 3, 21),
            New Date(2022, 4, 29), New Date(2022, 5, 3), New Date(2022, 5, 4), New Date(2022, 5, 5), New Date(2022, 7, 18),
            New Date(2022, 8, 11), New Date(2022, 9, 19), New Date(2022, 9, 23), New Date(2022, 10, 10), New Date(2022, 11, 3),
            New Date(2022, 11, 23),
            New Date(2023, 1, 1), New Date(2023, 1, 2), New Date(2023, 1, 9), New Date(2023, 2, 11), New Date(2023, 2, 23),
            New Date(2023, 3, 21), New Date(2023, 4, 29), New Date(2023, 5, 3), New Date(2023, 5, 4), New Date(2023, 5, 5),
            New Date(2023, 7, 17), New Date(2023, 8, 11), New Date(2023, 9, 18), New Date(2023, 9, 23), New Date(2023, 10, 9),
            New Date(2023, 11, 3), New Date(2023, 11, 23),
            New Date(2024, 1, 1), New Date(2024, 1, 8), New Date(2024, 2, 11), New Date(2024, 2, 12), New Date(2024, 2, 23),
            New Date(2024, 3, 20), New Date(2024, 4, 29), New Date(2024, 5, 3), New Date(2024, 5, 4), New Date(2024, 5, 5),
            New Date(2024, 5, 6), New Date(2024, 7, 15), New Date(2024, 8, 11), New Date(2024, 8, 12), New Date(2024, 9, 16),
            New Date(2024, 9, 22), New Date(2024, 9, 23), New Date(2024, 10, 14), New Date(2024, 11, 3), New Date(2024, 11, 4),
            New Date(2024, 11, 23),
            New Date(2025, 1, 1), New Date(2025, 1, 13), New Date(2025, 2, 11), New Date(2025, 2, 23), New Date(2025, 2, 24),
            New Date(2025, 3, 20), New Date(2025, 4, 29), New Date(2025, 5, 3), New Date(2025, 5, 4), New Date(2025, 5, 5),
            New Date(2025, 5, 6), New Date(2025, 7, 21), New Date(2025, 8, 11), New Date(2025, 9, 15), New Date(2025, 9, 23),
            New Date(2025, 10, 13), New Date(2025, 11, 3), New Date(2025, 11, 23), New Date(2025, 11, 24)}

        ' The table holds fixed dates from 2010 to 2025 and is not in date order, which does no
        ' harm because IndexOf scans every element. Matching uses DateTime equality on ticks, so
        ' ChDate must carry no time of day: 2025-11-24 00:00 is found and returns True, but
        ' 2025-11-24 09:00 is not found and returns False. A weekday outside 2010 to 2025 is never
        ' treated as a holiday here.
        If Array.IndexOf(Holidays, ChDate) >= 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Builds a WshShell, asks it for the shortcut object of fname, then reads TargetPath from that
    ''' object. objSc is declared Object, so TargetPath is resolved by late binding at run time.
    ''' Nothing is caught here, so COM errors reach the caller.
    ''' </summary>
    Public Function GetlnkFile(fname As String) As String
        'リンクファイルの情報を取得する関数

        'WshShellオブジェクトを作成
        Dim objSh As WshShell = New WshShell()
        '.lnkファイルのショートカットオブジェクトを取得
        Dim objSc As Object = objSh.CreateShortcut(fname)
        'ショートカット先へのパスを取得
        Return objSc.TargetPath

    End Function

    'テキスト形式のファイルかをチェック
    Public Function CheckFile(fname As String) As Boolean
        '拡張子が.txtであるか調べる   2022.03.17
        If String.Compare(Path.GetExtension(fname), ".txt", True) <> 0 Then
            ' The comparison ignores case, so a name ending in .TXT or .Txt passes; a name such as
            ' data.csv returns False here without the file being opened.
            CheckFile = False
            Exit Function
        End If
        '1行目がらくらく血圧記録か調べる
        Dim MyRead As StreamReader
        ' StreamReaderで読み込み
        Try
            ' Only the constructor is guarded: a missing, locked or unreadable file makes
            ' CheckFile return False, while errors later in Peek or ReadLine are not caught. Bytes
            ' are decoded as Shift_JIS unless a byte order mark selects another encoding.
            MyRead = New StreamReader(fname, Encoding.GetEncoding("shift_jis"))
        Catch
            CheckFile = False
            Exit Function

        End Try
        ' Peek returns -1 when the file has no characters, so an empty file is rejected; both
        ' branches close the reader before the function ends.
        If MyRead.Peek() = -1 Then
            MyRead.Close()
            MyRead.Dispose()
            CheckFile = False
        Else
            ' Only the first line is read; ReadLine drops the line terminator, so a header
            ' followed by CR LF still compares equal.
            Dim sLine As String = MyRead.ReadLine()
            MyRead.Close()
            MyRead.Dispose()
            ' Any extra characters on the first line, such as trailing spaces, make the file fail
            ' the check.
            If sLine = "[らくらく血圧記録データファイル]" Then
                CheckFile = True
            Else
                CheckFile = False
            End If
        End If


    End Function

    '各月の最終日を取得する
#Region "各月の最終日を取得する"
    ''' <summary>
    ''' Returns the number of days in month imonth of iyear by the Gregorian leap-year rule. Index 0
    ''' of the table is a placeholder so that months 1 to 12 index directly; imonth 0 returns 0, and
    ''' a value below 0 or above 12 throws IndexOutOfRangeException.
    ''' </summary>
    Public Function MaxDays(iyear As Integer, imonth As Integer) As Integer
        ' The table is created anew on each call, so setting February to 29 for a leap year never
        ' carries over into a later call.
        Dim aDays() As Integer = New Integer() {0, 31, 28, 31, 30, 31, 30, 31, 31, 30, 31, 30, 31}
        If iyear Mod 4 = 0 Then
            ' Worked cases: for 2024, Mod 100 is 24, so February becomes 29; for 1900, Mod 100 is
            ' 0 and Mod 400 is 300, so it stays 28; for 2000, Mod 400 is 0, so it becomes 29.
            If iyear Mod 100 <> 0 OrElse iyear Mod 400 = 0 Then
                aDays(2) = 29
            End If
        Else
            If iyear Mod 400 = 0 Then
                aDays(2) = 29
            End If

        End If
        Return aDays(imonth)
    End Function
#End Region

End Class
