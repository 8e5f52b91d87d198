''' <summary>
''' 카드 결제 방식 (OPT_VanKind 와 같은 값). 1 은 가맹점 번호를 영수증에 찍는 VAN, 2 는 PG.
''' </summary>
Public Enum VAN_KIND
    KOCES = 1
    FIRST_DATA = 2
End Enum
