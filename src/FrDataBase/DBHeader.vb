Namespace FrDataBase
    ''' <summary>
    ''' Holds the header fields. DataInput writes them in an order that differs from this
    ''' declaration order (DICT_ID first, DICT_VERSION before DICT_DESCREPTION), and readers must
    ''' follow the write order.
    ''' </summary>
    Public Class DBHeader
        Public DICT_CARA As DBEnums.DIC_CARAS
        Public DICT_ID As String
        Public PRODUCT_ID As DBEnums.TalnoViaProducts
        Public DICT_TYPE As DBEnums.DICTYPES
        Public DICT_DESCREPTION As String
        Public DICT_VERSION As UInteger
        Public XML_META As String
    End Class
End Namespace
