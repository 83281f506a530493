''' <summary>
''' Converts a Decimal to 16 bytes and back: the four 32-bit parts from Decimal.GetBits are written
''' in platform byte order and then read back in that order.
''' </summary>
Module modDecimalFunction
    Friend Function DecimalToByteArray(dec As Decimal) As Byte()
        Dim bits = Decimal.GetBits(dec)
        Dim bytes = New List(Of Byte)()
        For Each ints In bits
            bytes.AddRange(System.BitConverter.GetBytes(ints))
        Next
        Return bytes.ToArray()
    End Function

    Friend Function ByteArrayToDecimal(bytes As Byte()) As Decimal
        ' ReDim Preserve pads a shorter array with zeros and cuts a longer one to 16 bytes; only
        ' the local copy of the reference changes.
        ReDim Preserve bytes(15)
        Dim bits = New Integer(3) {}
        For i = 0 To 15 Step 4
            bits(i \ 4) = BitConverter.ToInt32(bytes, i)
        Next
        Return New Decimal(bits)
    End Function
End Module
