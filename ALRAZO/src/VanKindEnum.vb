''' <summary>
''' 카드 결제 방식 (OPT_VanKind: 환경설정 CmbCardKind 의 저장 순번, 0 은 선택안함).
''' 1 은 VAN(KSNET) 단말로 단말번호를 쓰며 pdacard.cardPayType 1, 2 는 단말번호가 없는 방식으로
''' cardPayType 2 (PG 결제도 2 로 저장된다).
''' </summary>
Public Enum VanKindEnum
    KSNet_Tele = 1
    KSNet_ADSL = 2
End Enum
