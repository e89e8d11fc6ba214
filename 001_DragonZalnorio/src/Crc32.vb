' Computes CRC-32 checksums from a 256-entry lookup table built from a polynomial constant. Crc32A
' has two byte-array routines: one uses the table its shared constructor fills, the other builds
' its own table on its first call. Crc32 adds a checksum that can be resumed, plus helpers that
' hash an ASCII string into eight hex digits.
Imports System.Text

Public Class Crc32A

    Private Shared table As UInteger() = Nothing

    Shared Sub New()
        Dim poly As UInteger = 3988292384
        table = New UInteger(255) {}
        Dim temp As UInteger = 0
        ' Each entry is its index shifted right eight times, XORing in the polynomial whenever the
        ' bit shifted out is 1. Index 0 never shifts out a 1, so table(0) is 0.
        For i As UInteger = 0 To table.Length - 1
            temp = i
            For j As Integer = 8 To 1 Step -1
                If (temp And 1) = 1 Then
                    temp = CUInt(temp >> 1 Xor poly)
                Else
                    temp >>= 1
                End If
            Next
            table(CInt(i)) = temp
        Next
    End Sub

    Public Shared Function CRC32(ByVal data As Byte()) As UInteger
        Static crcTemp As UInteger
        Static crctable As UInteger() = New UInteger(255) {}
        If data.Length = 0 Then
            Return 0
        End If
        ' crcTemp is zero only before the first call. Setting it to 1 afterwards marks the static
        ' table as built, so later calls skip this loop.
        If crcTemp = 0 Then
            For i As Short = 0 To 255
                crcTemp = CUInt(i)
                For j As Byte = 0 To 7
                    If (crcTemp And 1) <> 0 Then
                        crcTemp = (crcTemp >> 1) Xor 3988292384
                    Else
                        crcTemp = crcTemp >> 1
                    End If
                Next
                crctable(i) = crcTemp
            Next
            crcTemp = 1
        End If

        ' The register starts at all ones and is inverted on return; an empty array has already
        ' returned 0 above.
        CRC32 = UInteger.MaxValue
        For Each udata As Byte In data
            Dim temp As Byte = udata
            temp = CByte(temp Xor CRC32 And &HFF)
            CRC32 = CRC32 >> 8
            CRC32 = CRC32 Xor crctable(temp)
        Next
        Return Not CRC32
    End Function

    Public Shared Function ComputeChecksum(bytes As Byte()) As UInteger
        Dim crc As UInteger = &HFFFFFFFFUI
        For i As Integer = 0 To bytes.Length - 1
            Dim index As Byte = CByte((crc And &HFF) Xor bytes(i))
            crc = (crc >> 8) Xor table(index)
        Next
        Return Not crc
    End Function

End Class

Public Class Crc32
    Private Shared table() As UInteger

    Shared Sub New()
        Dim crc As UInteger
        ReDim table(255)
        For i As UInteger = 0 To CUInt(table.Length - 1)
            crc = i
            For j As Integer = 0 To 7
                If (crc And 1UI) = 1UI Then
                    crc = (crc >> 1) Xor 3988292384UI
                Else
                    crc >>= 1
                End If
            Next
            table(i) = crc
        Next
    End Sub

    Shared Function cs(ByVal BA() As Byte, Optional ByVal Init As Boolean = True) As UInteger
        Static CRC As UInteger
        ' With Init False, the static CRC carries over from the previous call, so long input can
        ' be fed in pieces: call once with True, then with False for each later piece.
        If Init Then CRC = &HFFFFFFFFUI

        For Each Value As Byte In BA
            CRC = (CRC >> 8) Xor table(CRC And &HFFUI Xor Value)
        Next

        Return Not CRC

    End Function

    Shared Function Str2BA(ByVal Str As String) As Byte()
        Return Encoding.ASCII.GetBytes(Str)
    End Function

    Shared Function HexF(ByVal Value As UInteger, ByVal Digits As Integer) As String
        Dim Res As String = Hex(Value)

        ' For example, Value 255 gives "FF", six characters short of 8, so the result is
        ' "000000FF".
        If Len(Res) < Digits Then
            Return StrDup(Digits - Len(Res), "0") + Res
        Else
            Return Res
        End If

    End Function

    Shared Function GetHash(ByVal Str As String) As String

        Dim Val As UInteger = cs(Str2BA(Str))
        GetHash = HexF(Val, 8)

    End Function

End Class
