' Declares enums numbered from zero: enmProductFields runs from PName = 0 to BasePrice = 17.
Imports System.Text.Encoding
Imports System.Security.Cryptography
Imports System.IO.Stream
Imports System.Data.SqlClient


Public Enum PaymentType
    PAY
    CANCEL_PAY
    CASH_RECEIPT
    CANCEL_CASH_RECEIPT
End Enum

Public Enum enmProductFields
    PName
    PNorm
    Taxmode
    PackQnt
    ClassCode
    Unit
    bManage
    CCode
    code2
    bcode
    bcode2
    bcode3
    bcode4
    bcode5
    bcode6
    BuyPrice
    SalePrice
    BasePrice
End Enum

Public Enum enmCustomerFields
    CompName
    CompAlias
    Taxmode
    BizPart
    MultyPriceNo
    SaleDC
End Enum

Namespace DateTimePickerControl
    Public Enum DateTimePickerFormat
        ''' <summary>
        ''' Brackets let the keywords Long and Short serve as member names.
        ''' </summary>
        [Long]
        [Short]
    End Enum
End Namespace
