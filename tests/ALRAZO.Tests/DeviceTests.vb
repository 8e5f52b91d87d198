Imports System.IO

''' <summary>
''' The devices through their stand-ins: the single-instance check of the login screen, the
''' signature pad, and a test page from each printer family (Woosim: FrmOptionTests).
''' </summary>
Public Class DeviceTests
    <Fact>
    Public Sub SecondCopyOfTheProgramIsRefused()
        Behind.Login()
        ' The first copy: the program started in a folder of its own, as start.sh starts it.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "alrazo-copy-" & Guid.NewGuid().ToString("N"))
        Dim exe As String = GetType(FrmLogin).Assembly.Location
        Directory.CreateDirectory(dir)
        File.Copy(exe, Path.Combine(dir, "ALRAZO.exe"))
        Dim psi As New ProcessStartInfo("mono", "ALRAZO.exe") With {.WorkingDirectory = dir, .UseShellExecute = False}
        psi.EnvironmentVariables("TMPDIR") = dir
        psi.EnvironmentVariables("MONO_PATH") = Path.GetDirectoryName(exe)
        Dim first As Process = Process.Start(psi)
        Dim tmp As String = Environment.GetEnvironmentVariable("TMPDIR")
        Dim second As FrmLogin = Nothing
        Try
            ' It passed its check: it went on to create its local database.
            For i As Integer = 1 To 150
                If File.Exists(dir & "/DBS/dbMain.sdf") Then Exit For
                Threading.Thread.Sleep(200)
            Next
            Assert.True(File.Exists(dir & "/DBS/dbMain.sdf"))
            ' The second copy (this process, the same machine-wide mutex) is told and ends the program:
            ' Application.Exit closes the screen (kept open here to count it).
            Environment.SetEnvironmentVariable("TMPDIR", dir)
            Dim exits As Integer = 0
            second = Ui.Run(Function()
                                Dim x As New FrmLogin
                                AddHandler x.FormClosing, Sub(s, e)
                                                              If e.CloseReason = CloseReason.ApplicationExitCall Then exits += 1 : e.Cancel = True
                                                          End Sub
                                x.Show()
                                Return x
                            End Function)
            Assert.True(Ui.MessageShown("이미 프로그램 실행중입니다."))
            Assert.Equal(1, exits)
        Finally
            Environment.SetEnvironmentVariable("TMPDIR", tmp)
            If second IsNot Nothing Then Ui.Run(Sub() second.Dispose())
            first.Kill()
            first.WaitForExit()
            Directory.Delete(dir, True)
        End Try
    End Sub

    Private Shared Sub Pen(ByVal pad As Control, ByVal name As String, ByVal x As Integer, ByVal y As Integer)
        Dim args As Object = If(name = "OnClick", EventArgs.Empty, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pad, {args})
    End Sub

    <Fact>
    Public Sub SignPadSavesTheDrawnSignatureForTheSlip()
        Behind.Login()
        File.Delete("\Sign.bmp")
        ' The customer signs (a stroke from (10,10) to (60,40)) and confirms.
        Ui.OnModal = Function(frm)
                         Dim pad As Control = frm.Controls.Find("signature1", True)(0)
                         Dim save As Button = CType(frm.Controls.Find("BtnSave", True)(0), Button)
                         Pen(pad, "OnMouseDown", 10, 10)
                         Pen(pad, "OnMouseMove", 60, 40)
                         Pen(pad, "OnMouseUp", 60, 40)
                         Pen(pad, "OnClick", 60, 40)
                         save.PerformClick()
                         Return True
                     End Function
        Assert.Equal(DialogResult.OK, Ui.Run(Function() New FrmSignPad().ShowDialog()))
        Using bmp As New Bitmap(New MemoryStream(File.ReadAllBytes("\Sign.bmp")))
            Assert.Equal(Color.Black.ToArgb(), bmp.GetPixel(35, 25).ToArgb())
            Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(35, 5).ToArgb())
        End Using
        ' A card slip prints it through the Bluebird printer as FrmCard's CardPrn_1300 does.
        Dim slip As String = Behind.NewPrintFile()
        Dim printer As New Bluebird.BIP.Printer.Printer
        Assert.True(printer.Open(0))
        printer.PrintText("영 수 증" & vbCrLf, 58)
        Assert.True(printer.PrintBitmap("\Sign.bmp", 0))
        printer.WaitUntilPrintEnd()
        printer.Close()
        Assert.Equal("영 수 증" & vbLf & "[BITMAP Sign.bmp]" & vbLf, Behind.Printed(slip))
    End Sub

    Private Shared Function OpenMain() As FrmMain
        Return Ui.Run(Function()
                          Dim m As New FrmMain
                          m.Show()
                          Return m
                      End Function)
    End Function

    <Fact>
    Public Sub EachPrinterFamilyPrintsATestPage()
        Behind.Login()
        Dim file As String = Behind.NewPrintFile()
        ' AT970: FrmMain opens it for PDA kind 2, and its menu prints the test page.
        SetOptionValue("CmbPda", 2)
        Dim m As FrmMain = OpenMain()
        Ui.Run(Sub() m.MenuItem21.PerformClick())
        Ui.Run(Sub() m.Close())
        ' M3 MC-8800p: FrmMain opens it for PDA kind 3; slips go through its spool.
        SetOptionValue("CmbPda", 3)
        m = OpenMain()
        Ui.Run(Sub()
                   dllPrinter.Save_Spool_Printer("M3 시험인쇄" & vbCrLf, 0, False)
                   dllPrinter.Print_Spool_Printer(True)
                   m.Close()
               End Sub)
        ' STM7100
        Assert.Equal(PRINTER_OK, PrinterControl.PrinterOpen())
        PrinterControl.PrinterPrint("STM 시험인쇄" & vbCrLf)
        Assert.Equal(PRINTER_OK, PrinterControl.PrinterWaitComplete())
        PrinterControl.PrinterClose()
        Assert.Empty(Ui.Messages)
        Dim printed As String = Behind.Printed(file)
        Assert.Contains("데모소프트 AT970 TEST Prt" & vbLf & "데모소프트 AT970 TEST Prt", printed)
        Assert.Contains("M3 시험인쇄" & vbLf & "STM 시험인쇄", printed)
        LocalDbTests.FreshDb()
        Option_Check()
    End Sub
End Class
