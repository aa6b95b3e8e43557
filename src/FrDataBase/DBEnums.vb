Namespace FrDataBase
    ''' <summary>
    ''' Each enum has a single member, whose value 0 is what DataInput writes into the file header.
    ''' </summary>
    Public Class DBEnums

        Public Enum DIC_CARAS
            百科
        End Enum

        Public Enum TalnoViaProducts
            Normal
        End Enum

        Public Enum DICTYPES
            DicZh
        End Enum
    End Class
End Namespace
