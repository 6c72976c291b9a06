' Stand-in for the MineCraft game client, a host program that is not rebuilt here. It does what
' MineBack sees of the game: "MineCraft.exe [world folder [level name]]" saves that world's
' level.dat and exits. With no argument it only prints that it ran.
Imports System.IO
Imports System.IO.Compression

Module MineCraft

    Function Main(ByVal args As String()) As Integer
        If args.Length = 0 Then
            Console.WriteLine("MineCraft stand-in ran.")
            Return 0
        End If

        Dim strFolder As String = args(0)
        Dim strLevelName As String = If(args.Length > 1, args(1), Path.GetFileName(strFolder.TrimEnd("/"c, "\"c)))
        Directory.CreateDirectory(strFolder)

        ' level.dat is gzip NBT: an unnamed root compound holding the compound Data.
        Dim msLevel As New MemoryStream
        WriteTagHead(msLevel, 10, "")
        WriteTagHead(msLevel, 10, "Data")
        WriteTagHead(msLevel, 4, "LastPlayed")
        WriteBigEndian(msLevel, DateTimeOffset.UtcNow.ToUnixTimeMilliseconds(), 8)
        WriteTagHead(msLevel, 8, "LevelName")
        WriteText(msLevel, strLevelName)
        msLevel.WriteByte(0) 'End of Data
        msLevel.WriteByte(0) 'End of root

        Using gzs As New GZipStream(File.Create(Path.Combine(strFolder, "level.dat")), CompressionMode.Compress)
            msLevel.WriteTo(gzs)
        End Using

        Console.WriteLine("Saved world '" & strLevelName & "' in " & strFolder)
        Return 0
    End Function

    Private Sub WriteTagHead(ByVal msOut As Stream, ByVal bType As Byte, ByVal strName As String)
        msOut.WriteByte(bType)
        WriteText(msOut, strName)
    End Sub

    ''' <summary>
    ''' NBT text: a big-endian two-byte length, then the UTF-8 bytes.
    ''' </summary>
    Private Sub WriteText(ByVal msOut As Stream, ByVal strText As String)
        Dim bText As Byte() = Text.Encoding.UTF8.GetBytes(strText)
        WriteBigEndian(msOut, bText.Length, 2)
        msOut.Write(bText, 0, bText.Length)
    End Sub

    Private Sub WriteBigEndian(ByVal msOut As Stream, ByVal lValue As Long, ByVal iBytes As Integer)
        For iShift As Integer = (iBytes - 1) * 8 To 0 Step -8
            msOut.WriteByte(CByte((lValue >> iShift) And &HFF))
        Next
    End Sub

End Module
