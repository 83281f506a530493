Module ConstantsBLE
    ''' <summary>
    ''' The 16-byte initialization vector fnEncrypt and fnDecrypt hand to Rijndael. The frames use
    ''' ECB, which ignores it, but Rijndael still requires one of the block size.
    ''' </summary>
    Friend ReadOnly OEM_KEY_Vector As Byte() = {&H42, &H45, &H4C, &H4C, &H45, &H54, &H49, &H58, &H2D, &H42, &H4C, &H45, &H2D, &H49, &H56, &H31}
End Module
