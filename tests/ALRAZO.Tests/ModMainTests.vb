''' <summary>modMain's message boxes and the print-layout helpers (Korean text is two bytes wide).</summary>
Public Class ModMainTests
    <Fact>
    Public Sub MessageBoxesShowTheTextAndGiveTheAnswer()
        Ui.Reset()
        Ui.Run(Sub() MyMsgBox("저장되었습니다.", ""))
        Assert.True(Ui.MessageShown("저장되었습니다."))
        ' Ui.YesNoAnswer is the button the box returns, and MyYesNoMsgBox gives True only for Yes.
        Ui.YesNoAnswer = DialogResult.No
        Assert.False(Ui.Run(Function() MyYesNoMsgBox("삭제하시겠습니까?", "")))
        Ui.YesNoAnswer = DialogResult.Yes
        Assert.True(Ui.Run(Function() MyYesNoMsgBox("삭제하시겠습니까?", "")))
    End Sub

    <Fact>
    Public Sub PrintWidthsCountKoreanAsTwoBytes()
        ' Each Korean syllable counts two and each ASCII letter one: 2 + 2 + 1 = 5.
        Assert.Equal(5, hLen("가나a"))
        Assert.Equal("가나  ", RPad("가나", 6))
        ' RPad never shortens its text, so 8 bytes stay whole past a width of 6.
        Assert.Equal("가나다라", RPad("가나다라", 6))
        Assert.Equal("가나", HLeft("가나다", 4))
        ' A cut that would split 나 stops before it and pads with a space, so 3 bytes give "가 ".
        Assert.Equal("가 ", HLeft("가나다", 3))
        Assert.Equal("a가  ", HLeft("a가", 5))
    End Sub

    <Fact>
    Public Sub ColumnWidthsAreKeptForTheBaseScreen()
        g_dMulty = 2
        SetColWD("ColWdTest.txt", "A01=140", "B02=0")
        ' Stored widths are divided by g_dMulty (140 / 2 = 70). A stored 0 or a missing key
        ' returns the default given.
        Assert.Equal(70, GetRecentColWD1("ColWdTest.txt", "01", 50))
        Assert.Equal(35, GetRecentColWD1("ColWdTest.txt", "02", 35))
        Assert.Equal(60, GetRecentColWD1("ColWdTest.txt", "03", 60))
        g_dMulty = 1
        IO.File.Delete(APP_Path & "/ColWdTest.txt")
    End Sub
End Class
