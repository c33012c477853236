''' <summary>
''' WAV files made for the tests, and the main window started as the program starts it.
''' </summary>
Friend Module Fixture

    ''' <summary>
    ''' A new empty folder.
    ''' </summary>
    Friend Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "JalvaLorTests", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' Writes a 16-bit PCM file of interleaved samples, optionally with a LIST chunk before
    ''' "data" or as WAVE_FORMAT_EXTENSIBLE.
    ''' </summary>
    Friend Function WriteWav(ByVal fileName As String, ByVal channels As Integer, ByVal hz As Integer, ByVal samples As Short(),
                             Optional ByVal listChunk As Boolean = False, Optional ByVal extensible As Boolean = False) As String
        Using writer As New BinaryWriter(File.Create(fileName))
            Dim ascii As Text.Encoding = Text.Encoding.ASCII
            Dim fmtSize As Integer = If(extensible, 40, 16)
            writer.Write(ascii.GetBytes("RIFF"))
            writer.Write(4 + 8 + fmtSize + If(listChunk, 8 + 5 + 1, 0) + 8 + samples.Length * 2)
            writer.Write(ascii.GetBytes("WAVEfmt "))
            writer.Write(fmtSize)
            writer.Write(CUShort(If(extensible, &HFFFE, 1)))
            writer.Write(CUShort(channels))
            writer.Write(hz)
            writer.Write(hz * channels * 2)
            writer.Write(CUShort(channels * 2))
            writer.Write(CUShort(16))
            If extensible Then
                writer.Write(CUShort(22))
                writer.Write(CUShort(16))
                writer.Write(3)
                writer.Write(New Guid("00000001-0000-0010-8000-00aa00389b71").ToByteArray)
            End If
            If listChunk Then
                'odd size, so a pad byte follows
                writer.Write(ascii.GetBytes("LIST"))
                writer.Write(5)
                writer.Write(ascii.GetBytes("INFOx"))
                writer.Write(CByte(0))
            End If
            writer.Write(ascii.GetBytes("data"))
            writer.Write(samples.Length * 2)
            For Each s As Short In samples
                writer.Write(s)
            Next
        End Using
        Return fileName
    End Function

    ''' <summary>
    ''' Frames of a file, made by a function of channel (1-based) and frame.
    ''' </summary>
    Friend Function Samples(ByVal channels As Integer, ByVal frames As Integer, ByVal value As Func(Of Integer, Integer, Short)) As Short()
        Dim result(channels * frames - 1) As Short
        For i As Integer = 0 To frames - 1
            For ch As Integer = 1 To channels
                result(i * channels + ch - 1) = value(ch, i)
            Next
        Next
        Return result
    End Function

    ''' <summary>
    ''' Reads a file the program wrote: the 44-byte header's channel count, rate and samples.
    ''' </summary>
    Friend Function ReadWav(ByVal fileName As String, ByRef channels As Integer, ByRef hz As Integer) As Short()
        Using reader As New BinaryReader(File.OpenRead(fileName))
            reader.BaseStream.Position = 22
            channels = reader.ReadUInt16
            hz = reader.ReadInt32
            reader.BaseStream.Position = 40
            Dim result(reader.ReadInt32 \ 2 - 1) As Short
            For i As Integer = 0 To result.Length - 1
                result(i) = reader.ReadInt16
            Next
            Return result
        End Using
    End Function

    ''' <summary>
    ''' JalvaLor.dt4 beside the program.
    ''' </summary>
    Friend Function SettingsFile() As String
        Return Path.Combine(Path.GetDirectoryName(GetType(frmMain).Assembly.Location), "JalvaLor.dt4")
    End Function

    ''' <summary>
    ''' Starts the main window with no JalvaLor.dt4, or with the one that is there.
    ''' </summary>
    Friend Function StartMain(Optional ByVal fresh As Boolean = True) As frmMain
        If fresh Then File.Delete(SettingsFile)
        Dim frm As New frmMain
        frm.Show()
        Return frm
    End Function

    Friend Function Settings(ByVal frm As frmMain) As Preserve
        Return CType(GetType(frmMain).GetField("g_Preserve", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(frm), Preserve)
    End Function

    ''' <summary>
    ''' Drops files on the list, as lstPath_DragDrop receives them.
    ''' </summary>
    Friend Sub DropFiles(ByVal frm As frmMain, ByVal ParamArray files As String())
        Dim args As New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
        GetType(frmMain).GetMethod("lstPath_DragDrop", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, New Object() {frm.lstPath, args})
    End Sub

    Friend Function ListItems(ByVal frm As frmMain) As String()
        Return frm.lstPath.Items.Cast(Of String).ToArray
    End Function
End Module
