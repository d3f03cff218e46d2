'''<summary>ComputeStringHash</summary>
Friend NotInheritable Class StringHash

    '''<summary>
    ''' Calcola l'hash FNV-1a a 32 bit della stringa.
    '''</summary>
    '''<param name="s">La stringa da cui creare l'hash</param>
    Friend Shared Function ComputeStringHash(ByVal s As String) As UInt32

        Dim FNV1A As UInt32 = 2166136261UI

        ' Null and empty strings both return the offset basis 2166136261.
        If s IsNot Nothing Then

            For i As Int32 = 0 To s.Length - 1 Step 1
                ' Each UTF-16 code unit is XORed in before multiplying, as FNV-1a requires.
                FNV1A = CUInt((CULng(CUInt(AscW(s(i))) Xor FNV1A) * 16777619UL) And &HFFFFFFFFUL)
            Next

        End If

        Return (FNV1A)

    End Function

End Class
