' Windows Script Host (IWshRuntimeLibrary) の代わりのスタブです。
' COM のない環境で Class1.GetlnkFile が使う WshShell.CreateShortcut と TargetPath だけを持ち、
' ショートカット (.lnk, Shell Link バイナリ形式) のファイルからリンク先のパスを読み取ります。
Imports System.IO
Imports System.Text

Namespace Global.IWshRuntimeLibrary

    Public Class WshShell
        Public Function CreateShortcut(PathLink As String) As Object
            Return New WshShortcut(PathLink)
        End Function
    End Class

    Public Class WshShortcut
        Public ReadOnly TargetPath As String = ""

        Public Sub New(PathLink As String)
            Dim b() As Byte = File.ReadAllBytes(PathLink)
            ' ヘッダは 76 バイト、LinkFlags は 0x14 の UInt32
            Dim flags As UInteger = BitConverter.ToUInt32(b, &H14)
            Dim pos As Integer = 76
            ' HasLinkTargetIDList: IDList のサイズ (UInt16) とその内容を飛ばす
            If (flags And 1UI) <> 0 Then pos += 2 + BitConverter.ToUInt16(b, pos)
            ' HasLinkInfo: LocalBasePath と CommonPathSuffix をつなげる
            If (flags And 2UI) <> 0 Then
                TargetPath = AnsiString(b, pos + BitConverter.ToInt32(b, pos + &H10)) &
                             AnsiString(b, pos + BitConverter.ToInt32(b, pos + &H18))
            End If
        End Sub

        Private Shared Function AnsiString(b() As Byte, start As Integer) As String
            Dim last As Integer = Array.IndexOf(b, CByte(0), start)
            Return Encoding.GetEncoding("shift_jis").GetString(b, start, last - start)
        End Function
    End Class

End Namespace
