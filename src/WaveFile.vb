''' <summary>
''' Reads the header of a RIFF/WAVE file.
''' </summary>
Public Module WaveFile

    ''' <summary>
    ''' Waveファイルのヘッダ情報取得関数
    ''' Walks the chunks: "fmt " gives the format, "data" the byte offset of the first sample and
    ''' the number of frames. Other chunks are stepped over, with the pad byte of an odd size. For
    ''' WAVE_FORMAT_EXTENSIBLE the sub-format's code and the valid bits are reported.
    ''' </summary>
    Public Function GetWavInfo(ByVal path As String, ByRef iFormatType As Integer, ByRef iChNum As Integer, ByRef iHz As Integer, ByRef iBit As Integer, _
                               ByRef lSamples As Long, ByRef ValidBitsPerSample As Integer, ByRef lwPositionByte As Long) As Boolean
        GetWavInfo = False
        Dim ascii As System.Text.Encoding = System.Text.Encoding.ASCII
        Dim chunkId As String
        Dim chunkSize As Long
        Dim chunkStart As Long
        Dim dataSize As Long = -1
        Dim hasFmt As Boolean = False

        Try
            Using reader As New System.IO.BinaryReader(New System.IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read))
                If ascii.GetString(reader.ReadBytes(4)) <> "RIFF" Then Exit Function
                reader.ReadUInt32()
                If ascii.GetString(reader.ReadBytes(4)) <> "WAVE" Then Exit Function

                Do While reader.BaseStream.Position + 8 <= reader.BaseStream.Length AndAlso (hasFmt = False OrElse dataSize < 0)
                    chunkId = ascii.GetString(reader.ReadBytes(4))
                    chunkSize = reader.ReadUInt32()
                    chunkStart = reader.BaseStream.Position
                    If chunkId = "fmt " Then
                        iFormatType = reader.ReadUInt16()
                        iChNum = reader.ReadUInt16()
                        iHz = reader.ReadInt32()
                        reader.ReadInt32()  'バイトレート
                        reader.ReadUInt16() 'ブロックサイズ
                        iBit = reader.ReadUInt16()
                        ValidBitsPerSample = iBit
                        If iFormatType = &HFFFE AndAlso chunkSize >= 40 Then
                            reader.ReadUInt16() '拡張サイズ
                            ValidBitsPerSample = reader.ReadUInt16()
                            reader.ReadUInt32() 'チャンネルマスク
                            'サブフォーマットGUIDの先頭2バイトが形式コード
                            iFormatType = reader.ReadUInt16()
                        End If
                        hasFmt = True
                    ElseIf chunkId = "data" Then
                        lwPositionByte = chunkStart
                        dataSize = chunkSize
                    End If
                    reader.BaseStream.Position = chunkStart + chunkSize + (chunkSize And 1)
                Loop
            End Using
            If hasFmt = False OrElse dataSize < 0 Then Exit Function

            lSamples = dataSize \ (iChNum * (iBit \ 8))
            GetWavInfo = True
        Catch ex As Exception
            GetWavInfo = False
        End Try
    End Function

End Module
