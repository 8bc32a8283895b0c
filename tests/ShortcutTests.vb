Imports System.Text

''' <summary>Opening a data file through a Windows shortcut (.lnk).</summary>
Public Class ShortcutTests

    ' A .lnk with a small IDList and a LinkInfo whose local base path and common path suffix
    ' together name the target.
    Private Shared Function WriteLink(lnk As String, basePath As String, suffix As String) As String
        Dim b As New List(Of Byte)
        ' 76 bytes, the header size the reader skips before the IDList.
        Dim header(75) As Byte
        header(0) = &H4C
        ' Bits 1 and 2 of LinkFlags, at offset 0x14.
        BitConverter.GetBytes(&H3UI).CopyTo(header, &H14)   'HasLinkTargetIDList, HasLinkInfo
        b.AddRange(header)
        ' An IDList size of 4 followed by four bytes, so the reader skips 2 + 4 bytes to reach
        ' LinkInfo.
        b.AddRange(BitConverter.GetBytes(CUShort(4)))
        b.AddRange({1, 2, 3, 4})
        Dim baseBytes() As Byte = Encoding.ASCII.GetBytes(basePath & vbNullChar)
        ' A 0x1C-byte LinkInfo header; its offsets count from the start of LinkInfo.
        Dim info(&H1B) As Byte
        BitConverter.GetBytes(&H1C + baseBytes.Length + suffix.Length + 1).CopyTo(info, 0)
        BitConverter.GetBytes(&H1C).CopyTo(info, &H4)
        BitConverter.GetBytes(1).CopyTo(info, &H8)
        BitConverter.GetBytes(&H1C).CopyTo(info, &H10)
        ' The suffix starts right after the base path's terminating zero: a 5-character base path
        ' plus its zero is 6 bytes, so the suffix offset is 0x1C + 6 = 0x22.
        BitConverter.GetBytes(&H1C + baseBytes.Length).CopyTo(info, &H18)
        b.AddRange(info)
        b.AddRange(baseBytes)
        b.AddRange(Encoding.ASCII.GetBytes(suffix & vbNullChar))
        File.WriteAllBytes(lnk, b.ToArray())
        Return lnk
    End Function

    <Fact>
    Public Sub Shortcut_LeadsToTheDataFileAndTheMainWindowOpensIt()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString()) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        File.Copy(Sample, dir & "kiroku.txt")
        Dim lnk As String = WriteLink(dir & "kiroku.lnk", dir, "kiroku.txt")

        ' GetlnkFile joins the base path and suffix into the copied file's path.
        Assert.Equal(dir & "kiroku.txt", New Class1().GetlnkFile(lnk))
        Ui.Run(Sub()
                   Using main As New frmMain
                       ' OpenFile follows the .lnk to the copy and loads all 90 rows.
                       main.OpenFile(lnk)
                       Assert.Equal(90, main.dtData.Rows.Count)
                   End Using
               End Sub)
        Directory.Delete(dir, True)
    End Sub
End Class
