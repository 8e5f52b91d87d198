Imports System.Runtime.InteropServices

''' <summary>
''' Status codes, style constants and the PrinterControl entry points for PRN_DLL.dll. Every group
''' is a plain Integer, so nothing stops a value from one group being passed where another group is
''' expected.
''' </summary>
Module ModSTM7100Prt
    ''' <summary>
    ''' Success is 999 and every failure is 1000 or above. Test a result with = PRINTER_OK; a zero
    ''' or nonzero check treats every outcome alike.
    ''' </summary>
    Public Const PRINTER_OK = 999
    Public Const PRINTER_ERROR = 1000
    ''' <summary>
    ''' Codes from 1001 up narrow PRINTER_ERROR down by cause. A value with no constant here, such
    ''' as 1016, has no meaning given in this module.
    ''' </summary>
    Public Const PRINTER_ERROR_POWERON = 1001
    Public Const PRINTER_ERROR_POWEROFF = 1002
    ''' <summary>
    ''' Serial-port failures sit at 1010 to 1013, apart from the power failures at 1001 and 1002.
    ''' The tens digit therefore separates the two families.
    ''' </summary>
    Public Const PRINTER_ERROR_SERIAL_OPEN = 1010
    Public Const PRINTER_ERROR_SERIAL_CLOSE = 1011
    Public Const PRINTER_ERROR_SERIAL_CLEAR = 1012
    Public Const PRINTER_ERROR_SERIAL_DATA = 1013
    Public Const PRINTER_ERROR_FILE_SETTING = 1014
    ''' <summary>
    ''' Per the notes on PrinterBarcodeW and PrinterBarcodeS, 1015 is the extra result those two
    ''' calls may return.
    ''' </summary>
    Public Const PRINTER_ERROR_BARCODE = 1015
    Public Const PRINTER_ERROR_PAPER = 1017
    Public Const PRINTER_ERROR_OVERHEATED = 1018

    ' Font Kind 
    Public Const PRINTER_FONT = 2000
    ''' <summary>
    ''' Each group starts with a base constant equal to its first member, so PRINTER_FONT =
    ''' PRINTER_FONT_NORMAL = 2000 and the base cannot be told apart from that member. 2000 is also
    ''' CARDREADER_OK in modSTMCardReader, so a bare 2000 does not say which device produced it.
    ''' </summary>
    Public Const PRINTER_FONT_NORMAL = 2000
    Public Const PRINTER_FONT_SMALL = 2001
    Public Const PRINTER_FONT_BOLD = 2002
    Public Const PRINTER_FONT_UNDERLINE = 2003
    Public Const PRINTER_FONT_DOUBLEWIDTH = 2004
    Public Const PRINTER_FONT_DOUBLEHEIGHT = 2005
    Public Const PRINTER_FONT_INVERT = 2006
    Public Const PRINTER_FONT_FLIP = 2007
    Public Const PRINTER_FONT_ROTATE = 2008
    ''' <summary>
    ''' The two KS5601 values skip 2009 to 2011, so the font codes are not one contiguous range.
    ''' </summary>
    Public Const PRINTER_FONT_KS5601_42 = 2012
    Public Const PRINTER_FONT_KS5601_32 = 2013

    ' UnderLine Kind
    Public Const PRINTER_UNDERLINE = 2050
    ''' <summary>
    ''' PRINTER_UNDERLINE_NONE equals the group base 2050. PrinterSetUnderLine takes one of these
    ''' three values.
    ''' </summary>
    Public Const PRINTER_UNDERLINE_NONE = 2050
    Public Const PRINTER_UNDERLINE_NORMAL = 2051
    Public Const PRINTER_UNDERLINE_THICK = 2052

    ' Align Kind 
    Public Const PRINTER_ALIGN = 2100
    ''' <summary>
    ''' Align values 2100 to 2102 are the nMode values for PrinterSetAlign, with the base equal to
    ''' LEFT.
    ''' </summary>
    Public Const PRINTER_ALIGN_LEFT = 2100
    Public Const PRINTER_ALIGN_CENTER = 2101
    Public Const PRINTER_ALIGN_RIGHT = 2102

    ' Barcode Kind 
    Public Const PRINTER_BARCODE = 2200
    ' Wide Barcode
    Public Const PRINTER_BARCODE_W_UPCA = 65
    Public Const PRINTER_BARCODE_W_UPCE = 66
    Public Const PRINTER_BARCODE_W_JAN13 = 67
    Public Const PRINTER_BARCODE_W_JAN8 = 68
    Public Const PRINTER_BARCODE_W_CODE39 = 69
    Public Const PRINTER_BARCODE_W_ITF = 70
    Public Const PRINTER_BARCODE_W_CODEBAR = 71
    Public Const PRINTER_BARCODE_W_CODE93 = 72
    Public Const PRINTER_BARCODE_W_CODE128 = 73
    ' Standard Barcode
    Public Const PRINTER_BARCODE_S_UPCA = 0
    Public Const PRINTER_BARCODE_S_UPCE = 1
    Public Const PRINTER_BARCODE_S_JAN13 = 2
    Public Const PRINTER_BARCODE_S_JAN8 = 3
    Public Const PRINTER_BARCODE_S_CODE39 = 4
    Public Const PRINTER_BARCODE_S_ITF = 5
    Public Const PRINTER_BARCODE_S_CODEBAR = 6

    ''' <summary>
    ''' Width and position follow the same base-equals-first-member rule. PRINTER_BARCODE_WIDTH is
    ''' THIN (2210) and PRINTER_BARCODE_POSITION is NORMAL (2220).
    ''' </summary>
    Public Const PRINTER_BARCODE_WIDTH = 2210
    Public Const PRINTER_BARCODE_WIDTH_THIN = 2210
    Public Const PRINTER_BARCODE_WIDTH_NORMAL = 2211
    Public Const PRINTER_BARCODE_WIDTH_THICK = 2212
    Public Const PRINTER_BARCODE_WIDTH_MORETHICK = 2213
    Public Const PRINTER_BARCODE_WIDTH_MOSTTHICK = 2214
    Public Const PRINTER_BARCODE_POSITION = 2220
    Public Const PRINTER_BARCODE_POSITION_NORMAL = 2220
    Public Const PRINTER_BARCODE_POSITION_ABOVE = 2221
    Public Const PRINTER_BARCODE_POSITION_BELOW = 2222
    Public Const PRINTER_BARCODE_POSITION_BOTH = 2223

    ' Image
    Public Const MAX_IMAGE_SIZE = 1048576 'BIT MAP 파일 크기 

    ''' <summary>
    ''' Image modes 2300 to 2303 are the nMode values for PrinterImage, with the base equal to
    ''' NORMAL.
    ''' </summary>
    Public Const PRINTER_IMAGE = 2300
    Public Const PRINTER_IMAGE_NORMAL = 2300
    Public Const PRINTER_IMAGE_DOUBLEWIDTH = 2301
    Public Const PRINTER_IMAGE_DOUBLEHEIGHT = 2302
    Public Const PRINTER_IMAGE_QUADRUPLE = 2303

    ''' <summary>
    ''' Shared wrappers over PRN_DLL.dll exports, each bound by member name. Renaming a member
    ''' breaks its call at run time, not at compile time, and a missing DLL or export surfaces only
    ''' on the first call. Flags documented as TRUE/FALSE are declared as Integer, so pass 1 and 0.
    ''' </summary>
    Public Class PrinterControl
        ' Function Name  : PrinterOpen()
        ' Parameter      : none
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : Printer를 Open하여 Device Name을 Return한다. 
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterOpen() As Integer
        End Function

        ' Function Name  : PrinterClose()
        ' Parameter      : none
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : Printer를 Close한다. 
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterClose() As Integer
        End Function

        ' Function Name  : PrinterWaitComplete()
        ' Parameter      : none
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : 프린트 작업이 완료될때까지 대기한다.
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterWaitComplete() As Integer
        End Function

        ' Function Name  : PrinterPrint(char *Data)
        ' Parameter      : 출력 데이터 버퍼
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : 문자열 데이터를 출력한다.
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterPrint(ByVal strData As String) As Integer
        End Function

        ' Function Name  : PrinterLineFeed(int nNum)
        ' Parameter      : nNum : Linefeed 수
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : 라인 피드
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterLineFeed(ByVal nNum As Integer) As Integer
        End Function

        ' Function Name  : PrinterTab(int nNum)
        ' Parameter      : nNum : Tab 수
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : Tab
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterTab(ByVal nNum As Integer) As Integer
        End Function
        '    typedef struct tagPrinterSetFont {
        '    BOOL bStyle;    // TRUE: SetFontSmall    FALSE: SetFontNormal
        '    BOOL bBold;     // TRUE: SetFontBold     FALSE: SetFontNormal
        '    BOOL bUnderLine; // TRUE: SetFontUnderLine FALSE: SetFontNormal
        '    BOOL bWidth;    // TRUE: SetFontDoubleWidth FALSE: SetFontNormal
        '    BOOL bHeight;   // TRUE: SetFontDoubleHeight FALSE: SetFontNormal
        '    BOOL bInvert;   // TRUE: SetFontInvert   FALSE: SetFontNormal
        '} PrinterSetFont;

        'int PrinterSetFont(int nMode, int nBold, int nHeight, int nWidth, int nUnder)
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterSetFont(ByVal nMode As Integer, ByVal nBold As Integer, ByVal nHeight As Integer, ByVal nWidth As Integer, ByVal nUnder As Integer) As Integer
        End Function
        '    PRINTER_FONT_SMALL bStyle;    // TRUE: SetFontSmall    FALSE: SetFontNormal
        '    PRINTER_BOLD bBold;     // TRUE: SetFontBold     FALSE: SetFontNormal
        '    PRINTER_UNDERLINE bUnderLine; // TRUE: SetFontUnderLine FALSE: SetFontNormal
        '    PRINTER_FONT_DOUBLEWIDTH bWidth;    // TRUE: SetFontDoubleWidth FALSE: SetFontNormal
        '    PRINTER_FONT_DOUBLEHEIGHT bHeight;   // TRUE: SetFontDoubleHeight FALSE: SetFontNormal
        '    PRINTER_FONT_INVERT bInvert;   // TRUE: SetFontInvert   FALSE: SetFontNormal
        ' Function Name  : PrinterSetFontSize(int nWidth, int nHeight)
        ' Parameter      : nWidth , nHeight : 1~4 배
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : Font Size을 설정한다.
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterSetFontSize(ByVal nWidth As Integer, ByVal nHeight As Integer) As Integer
        End Function

        ' Function Name  : PrinterSetInvert(int nInvert)
        ' Parameter      : nInvert : TRUE - 반전 ON, FALSE - 반전 OFF
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : 문자열 반전을 설정한다.
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterSetInvert(ByVal nInvert As Integer) As Integer
        End Function

        ' Function Name  : PrinterSetFlip(int nFlip)
        ' Parameter      : nFlip : TRUE - 상하 역전 ON, FALSE - 상하 역전 OFF
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : 문자열 상하 역전을 설정한다.
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterSetFlip(ByVal nFlip As Integer) As Integer
        End Function

        ' Function Name  : PrinterSetRotate(int nRotate)
        ' Parameter      : nRotate : TRUE - 90도 회전 ON, FALSE - 90도 회전 OFF
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : 문자열 90도 회전을 설정한다.
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterSetRotate(ByVal nRotate As Integer) As Integer
        End Function

        ' Function Name  : PrinterSetUnderLine(int nUnder)
        ' Parameter      : bUnder - 밑줄종류
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : 밑줄을 설정/해제시킨다. 
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterSetUnderLine(ByVal nUnder As Integer) As Integer
        End Function

        ' Function Name  : PrinterSetBold(int nBold)
        ' Parameter      : bBold : Bold - TRUE, No Bold - FALSE
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : 굵은글자를 설정/해제시킨다.
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterSetBold(ByVal nBold As Integer) As Integer
        End Function

        ' Function Name  : PrinterSetAlign(int nMode)
        ' Parameter      : nMode : Align 종류
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : 문자열의 Align을 설정/해제 시킨다.
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterSetAlign(ByVal nMode As Integer) As Integer
        End Function

        ' Function Name  : PrinterSetSpacingLine(int nLineNumber)
        ' Parameter      : nLineNumber : 60 Line : 아주 좁은 라인
        '                                72 Line : 좁은 라인
        '                                90 Line : 다음 라인 (Default)
        '                                120 Line : 넓은 라인
        '                                180 Line : 아주 넓은 라인
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : 라인 간격을 설정한다.
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterSetSpacingLine(ByVal nLineNumber As Integer) As Integer
        End Function

        ' Function Name  : PrinterSetBarcodeText(int nVal) --> SetFontSmall,SetFontNormal,SetFontBold 적용 
        ' Parameter      : nVal : 바코드 출력시 Text 출력. 
        '                         BARCODE_TEXT_DONT_PRINT (0) - Text를 출력하지 않음
        '                         BARCODE_TEXT_PRINT (1) - Text를 출력함.
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : 바코드 출력시 문자열도 출력할 것인가를 설정한다.
        ' *** 바코드 문자 출력시 출력 방향은 출력 방향과 연관이 없이 항상 좌-->우로 출력 된다.
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterSetBarcodeText(ByVal nVal As Integer) As Integer
        End Function

        ' 1D Barcode
        ' Function Name  : PrinterSetBarCodeHeight(int nHeight)
        ' Parameter      : nHeight : 바코드 인쇄 높이
        '                            HEIGHT_NORMAL ( 48 )
        '                            HEIGHT_DOUBLE 
        '                            HEIGHT_TRIPLE 
        '                            HEIGHT_QUADRUPLE
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : 바코드 출력시 길이를 설정한다.
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterSetBarCodeHeight(ByVal nHeight As Integer) As Integer
        End Function


        ' Function Name  : PrinterSetBarCodeWidth(int nWidth)
        ' Parameter      : nWidth : 바코드 출력시 폭을 설정한다.
        '                           STANDARD ( 3 )
        '                           DOUBLE ( 2 )
        '                           TRIPLE ( 3 )
        '                           QUADRUPLE ( 4 )
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : 바코드 출력시 폭을 설정한다.
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterSetBarCodeWidth(ByVal nWidth As Integer) As Integer
        End Function

        ' Function Name  : PrinterSetLeftMargin(int nVal)
        ' Parameter      : nVal : Printer Left Margin
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : 프린터 출력시 Left Margin을 설정한다. 설정 후의 
        '                  프린트 출력부터 적용
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterSetLeftMargin(ByVal nVal As Integer) As Integer
        End Function

        ' Function Name  : PrinterBarcodeW(int nSystem, int nData, char *pszBarcode)
        ' Parameter      : nSystem : Barcode System
        '                            PRINTER_BARCODE_W_UPCA 
        '                            PRINTER_BARCODE_W_UPCE 
        '                            PRINTER_BARCODE_W_JAN13 
        '                            PRINTER_BARCODE_W_JAN8 
        '                            PRINTER_BARCODE_W_CODE39 
        '                            PRINTER_BARCODE_W_ITF 
        '                            PRINTER_BARCODE_W_CODEBAR 
        '                            PRINTER_BARCODE_W_CODE93 
        '                            PRINTER_BARCODE_W_CODE128 
        '                  nData : Barcode Length 설정 (1 - 150)
        '                  *pszBarcode : Barcode 문자열
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        '                    PRINTER_ERROR_BARCODE
        ' Description    : 바코드 인쇄
        ' ** Barcode 종류에 Code 128을 제외한 나머지 Barcod
        '    System은 nData 필드가 무시된다. ***
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterBarcodeW(ByVal nSystem As Integer, ByVal nData As Integer, ByVal pszBarcode As String) As Integer
        End Function

        ' Function Name  : PrinterBarcodeS(int nSystem, char *pszBarcode)
        ' Parameter      : nSystem : Barcode System
        '                            PRINTER_BARCODE_S_UPCA 
        '                            PRINTER_BARCODE_S_UPCE 
        '                            PRINTER_BARCODE_S_JAN13 
        '                            PRINTER_BARCODE_S_JAN8 
        '                            PRINTER_BARCODE_S_CODE39 
        '                            PRINTER_BARCODE_S_ITF 
        '                            PRINTER_BARCODE_S_CODEBAR
        '                 nData : Barcode Length 설정
        '                         Barcode에 따라 자리수가 다르다.
        '                         PRINTER_BARCODE_S_UPCA - 12    
        '                         PRINTER_BARCODE_S_UPCE - 6
        '                         PRINTER_BARCODE_S_JAN13 - 13
        '                         PRINTER_BARCODE_S_JAN8 - 8
        '                         PRINTER_BARCODE_S_CODE39 - 1 ~ 24
        '                         PRINTER_BARCODE_S_ITF - 4 ~ 49
        '                         PRINTER_BARCODE_S_CODEBAR - 4 ~ 49
        '                 *pszBarcode : Barcode String
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        '                    PRINTER_ERROR_BARCODE
        ' Description    : 바코드 인쇄
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterBarcodeS(ByVal nSystem As Integer, ByVal pszBarcode As String) As Integer
        End Function

        '
        ' Bitmap Image Function Start
        ' iPOS Driver에서는 프린트 하기전에 파일을 선로드 하여 데이터를 
        ' 메모리로 Loading 하여 프린트 하도록 수정 하였음
        ' Function Name  : PrinterLoadImageFile(char *pszFile)
        ' Parameter      : pszFile : BitMap File Name
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : 프린터에서 파일을 열어서 파일을 메모리로 Load 시키고
        '                  파일을 닫는다. PrinterLoadImageFile()을 실행후
        '                  프린트 작업이나 다른 작업을 하여도 무방하다.-
        '                  (단 Image Size는 1M를 넘어서는 안된다.) 
        '                  PrinterCloseImageFile()을 호출하면 파일을 닫은후 메모리 해재
        ' ** PrinterLoadImageFile()을 호출하기 전에는 PrinterImage()를 호출하여
        ' ** PrinterLoadImageFile()을 실행후 새로 프린트 하던지
        ' ** PrinterCloseImageFile()을 호출하여 메모리를 해재후 실행하여야한다.

        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterCloseImageFile() As Integer
        End Function

        ''' <summary>
        ''' pszFile names a file on the device. The image must fit within MAX_IMAGE_SIZE, which is
        ''' 1048576 bytes, that is 1024 × 1024.
        ''' </summary>
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterLoadImageFile(ByVal pszFile As String) As Integer
        End Function

        ' Function Name  : PrinterImage(int nMode)
        ' Parameter      : nMode : Print Mode
        '                 PRINTER_IMAGE_NORMAL : 출력 데이터 그대로 출력
        '                 PRINTER_IMAGE_DOUBLEWIDTH : 출력 데이터의 폭을 2배로 출력
        '                 PRINTER_IMAGE_DOUBLEHEIGHT : 출력 데이터의 높이를 2배로 출력
        '                 PRINTER_IMAGE_QUADRUPLE : 출력 데이터를 4배로 출력
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : Bitmap 파일형식의 이미지를 출력한다.
        ' 이 함수를 호출하기 전에 파일을 선로드 하여야 한다.
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterImage(ByVal nMode As Integer) As Integer
        End Function

        ' Function Name  : PrinterSetBlackMark(int nMode)
        ' Parameter      : nMode : 1(사용), 0(사용하지않음), 공장출하(0)
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : 블랙마크 모드를 설정한다.
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterSetBlackMark(ByVal nMode As Integer) As Integer
        End Function

        ' Function Name  : PrinterSkipMark(int nFeed)
        ' Parameter      : nFeed : 30 - 150 mm , 30 =< nFeed =< 150
        ' Return Values  :   PRINTER_OK
        '                    PRINTER_ERROR
        ' Description    : 블랙마크 모드시,
        '                  출력 명령에서 마지막 블랙마크가 있으면, 
        '                  그후 Block Feeding 한다.(Default : 5cm)
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterSkipMark(ByVal nFeed As Integer) As Integer
        End Function

        ' 아시아권 지원 폰트 명령에 관한 function
        '	int PrinterSetFontLang(int nMode)
        <DllImport("PRN_DLL.dll")> _
        Public Shared Function PrinterSetFontLang(ByVal nMode As Integer) As Integer
        End Function
    End Class

End Module
