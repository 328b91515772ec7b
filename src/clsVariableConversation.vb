''' <summary>
''' Packs booleans, bytes and numbers into byte arrays and reads them back, in the register layout
''' clsModbus builds its frames with. Every method takes a position by reference and moves it past
''' the bytes it handles, so a caller can chain calls through one buffer. 16-bit values go high byte
''' first. 32-bit values go as two such 16-bit words, low word first. The to methods undo the
''' matching write methods, so a value round-trips at the same offset.
''' </summary>
Public Class clsVariableConversation
    ''' <summary>
    ''' A bit outside 0 to 7 leaves the array unchanged. As in toBit, only writing bit 7 advances
    ''' index, so a caller writing bits 0 to 7 in order moves on to the next byte.
    ''' </summary>
    Public Sub bittobytes(ByVal b As Boolean, ByVal bit As Integer, ByRef index As Integer, ByRef ARRAY() As Byte)
        Try
            Select Case bit
                Case 0
                    If b Then
                        ARRAY(index) = ARRAY(index) Or 1
                    Else
                        ' Or sets the bit and Xor then clears it, whatever its state was. Example:
                        ' 0x0F with bit 2 False gives (0x0F Or 4) Xor 4 = 0x0B.
                        ARRAY(index) = (ARRAY(index) Or 1) Xor 1
                    End If
                Case 1
                    If b Then
                        ARRAY(index) = ARRAY(index) Or 2
                    Else
                        ARRAY(index) = (ARRAY(index) Or 2) Xor 2
                    End If
                Case 2
                    If b Then
                        ARRAY(index) = ARRAY(index) Or 4
                    Else
                        ARRAY(index) = (ARRAY(index) Or 4) Xor 4
                    End If
                Case 3
                    If b Then
                        ARRAY(index) = ARRAY(index) Or 8
                    Else
                        ARRAY(index) = (ARRAY(index) Or 8) Xor 8
                    End If
                Case 4
                    If b Then
                        ARRAY(index) = ARRAY(index) Or 16
                    Else
                        ARRAY(index) = (ARRAY(index) Or 16) Xor 16
                    End If
                Case 5
                    If b Then
                        ARRAY(index) = ARRAY(index) Or 32
                    Else
                        ARRAY(index) = (ARRAY(index) Or 32) Xor 32
                    End If
                Case 6
                    If b Then
                        ARRAY(index) = ARRAY(index) Or 64
                    Else
                        ARRAY(index) = (ARRAY(index) Or 64) Xor 64
                    End If
                Case 7
                    If b Then
                        ARRAY(index) = ARRAY(index) Or 128
                    Else
                        ARRAY(index) = (ARRAY(index) Or 128) Xor 128
                    End If
                    index += 1
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub bytetobytes(ByVal b As Byte, ByRef start As Integer, ByRef ARRAY() As Byte)
        Try
            ' An index past the array's end throws, and start is not advanced.
            ARRAY(start) = b
            start += 1
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Only the low 16 bits of i are written. A literal or expression passed as start is copied, so
    ''' the caller sees no advance, as in the clsModbus calls.
    ''' </summary>
    Public Sub inttobytes(ByVal i As Integer, ByRef start As Integer, ByRef ARRAY() As Byte)
        Dim tmp(1) As Byte
        Try
            ' BitConverter gives the bytes low first on little-endian systems, so bytes 1 and 0
            ' are swapped here. Example: 300 (0x012C) stores 1, then 44.
            tmp = BitConverter.GetBytes(i)
            ARRAY(start) = tmp(1)
            ARRAY(start + 1) = tmp(0)
            start += 2
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub Longtobytes(ByVal l As Long, ByRef start As Integer, ByRef ARRAY() As Byte)
        Dim tmp(3) As Byte
        Try
            ' Only the lowest four of the Long's eight bytes are used, so values outside the Int32
            ' range lose their upper part. Example: 0x00012345 stores 0x23, 0x45, 0x00, 0x01.
            tmp = BitConverter.GetBytes(l)
            ARRAY(start + 0) = tmp(1)
            ARRAY(start + 1) = tmp(0)
            ARRAY(start + 2) = tmp(3)
            ARRAY(start + 3) = tmp(2)

            start += 4
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub Singletobytes(ByVal s As Single, ByRef start As Integer, ByRef ARRAY() As Byte)
        Dim tmp(3) As Byte
        Try
            ' The four IEEE bytes of the Single are split into the same two words, low word first,
            ' that Longtobytes uses.
            tmp = BitConverter.GetBytes(s)
            ARRAY(start + 0) = tmp(1)
            ARRAY(start + 1) = tmp(0)
            ARRAY(start + 2) = tmp(3)
            ARRAY(start + 3) = tmp(2)
            start += 4
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function toBit(ByVal ARRAY() As Byte, ByRef index As Integer, ByVal bit As Integer) As Boolean
        Try
            ' A bit outside 0 to 7 returns False and leaves index unchanged.
            Select Case bit
                Case 0
                    Return (ARRAY(index) And 1) <> 0
                Case 1
                    Return (ARRAY(index) And 2) <> 0
                Case 2
                    Return (ARRAY(index) And 4) <> 0
                Case 3
                    Return (ARRAY(index) And 8) <> 0
                Case 4
                    Return (ARRAY(index) And 16) <> 0
                Case 5
                    Return (ARRAY(index) And 32) <> 0
                Case 6
                    Return (ARRAY(index) And 64) <> 0
                Case 7
                    toBit = (ARRAY(index) And 128) <> 0
                    index += 1
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function toByte(ByVal ARRAY() As Byte, ByRef Index As Integer) As Byte
        Dim tmp As Byte
        Try
            tmp = ARRAY(Index)
            Index += 1
        Catch ex As Exception
            Throw ex
        End Try
        Return tmp
    End Function
    Public Function toInt(ByVal ARRAY() As Byte, ByRef Index As Integer) As Integer
        Dim tmp(1) As Byte
        Dim res As Integer


        Try

            ' The two bytes are reversed into an Int16, so the result is sign-extended. Example:
            ' 0xFF, 0xFE gives -2, not 65534.
            tmp(0) = ARRAY(Index + 1)
            tmp(1) = ARRAY(Index + 0)
            res = BitConverter.ToInt16(tmp, 0)
            Index += 2
        Catch ex As Exception
            Throw ex
        End Try
        Return res
    End Function
    Public Function toLong(ByVal ARRAY() As Byte, ByRef Index As Integer) As Long
        Dim tmp(3) As Byte
        Dim res As Long
        Try
            ' Undoes Longtobytes: the first word is the low half. The result is an Int32 widened
            ' to Long, so it lies between -2^31 and 2^31-1.
            tmp(0) = ARRAY(Index + 1)
            tmp(1) = ARRAY(Index + 0)
            tmp(2) = ARRAY(Index + 3)
            tmp(3) = ARRAY(Index + 2)
            res = BitConverter.ToInt32(tmp, 0)
            Index += 4
        Catch ex As Exception
            Throw ex
        End Try
        Return res
    End Function
    Public Function toSingle(ByVal ARRAY() As Byte, ByRef Index As Integer) As Single
        Dim tmp(3) As Byte
        ' Undoes Singletobytes with the same word order. Unlike the other readers, it has no
        ' handler around the reads, but an index out of range still throws.
        tmp(0) = ARRAY(Index + 1)
        tmp(1) = ARRAY(Index + 0)
        tmp(2) = ARRAY(Index + 3)
        tmp(3) = ARRAY(Index + 2)
        Dim res As Single = BitConverter.ToSingle(tmp, 0)
        Index += 4
        Return res
    End Function

End Class
