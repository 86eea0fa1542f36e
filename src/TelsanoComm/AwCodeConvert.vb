Namespace Global.Telsano.ExEncoding

    ''' <summary>
    ''' Character codes: ASCII, ISO 840 and EIA RS-244 punched-tape codes of numerical control.
    ''' </summary>
    Public Enum AwCodeType
        Ascii
        Iso
        Eia
    End Enum

    ''' <summary>
    ''' Converts one byte between the codes of AwCodeType.
    ''' </summary>
    ''' <remarks>
    ''' ISO is 7-bit ASCII with even parity in bit 8 (&amp;H80). EIA has one case of letters, odd
    ''' parity in channel 5 (&amp;H10) and End of Block (LF) in channel 8 (&amp;H80). A character with no
    ''' EIA code gives 0, and so does an EIA code with no character.</remarks>
    Public Class AwCodeConvert

        ''' <summary>
        ''' The characters that EIA holds; EIA_CODES gives the code of each, in the same order.
        ''' </summary>
        Private Const EIA_CHARS As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ .,/+-%()&" & vbBack & vbTab & ChrW(&H7F) & vbLf
        Private Shared ReadOnly EIA_CODES As Byte() = { _
            &H20, &H1, &H2, &H13, &H4, &H15, &H16, &H7, &H8, &H19, _
            &H61, &H62, &H73, &H64, &H75, &H76, &H67, &H68, &H79, _
            &H51, &H52, &H43, &H54, &H45, &H46, &H57, &H58, &H49, _
            &H32, &H23, &H34, &H25, &H26, &H37, &H38, &H29, _
            &H10, &H6B, &H3B, &H31, &H70, &H40, &HB, &H1A, &H4A, &HE, _
            &H2A, &H3E, &H7F, &H80}

        Public Function ConvertToAscii(ByVal code As Byte, ByVal codeType As AwCodeType) As Byte
            Select Case codeType
                Case AwCodeType.Iso
                    Return CByte(code And &H7F)
                Case AwCodeType.Eia
                    Dim index As Integer = Array.IndexOf(EIA_CODES, code)
                    If index < 0 Then
                        Return 0
                    End If
                    Return CByte(AscW(EIA_CHARS(index)))
            End Select
            Return code
        End Function

        Public Function ConvertToIso(ByVal code As Byte, ByVal codeType As AwCodeType) As Byte
            Dim ascii As Integer = ConvertToAscii(code, codeType) And &H7F
            Dim bits As Integer = 0
            Dim rest As Integer = ascii
            While rest <> 0
                bits += rest And 1
                rest >>= 1
            End While
            If bits Mod 2 = 1 Then
                Return CByte(ascii Or &H80)
            End If
            Return CByte(ascii)
        End Function

        Public Function ConvertToEia(ByVal code As Byte, ByVal codeType As AwCodeType) As Byte
            Dim index As Integer = EIA_CHARS.IndexOf(Char.ToUpperInvariant(ChrW(ConvertToAscii(code, codeType))))
            If index < 0 Then
                Return 0
            End If
            Return EIA_CODES(index)
        End Function

    End Class

End Namespace
