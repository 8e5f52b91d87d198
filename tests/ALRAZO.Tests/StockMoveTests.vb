''' <summary>Stock moves: FrmMove 재고이동 (command 009) and current stock FrmInvnReal 재고현황.</summary>
Public Class StockMoveTests
    Private Shared Sub Seed()
        Behind.Login()
        Behind.Clear("office", "local_user", "storehouse", "office_store", "product_m", "product_d", "invn_real", "invn_move", "invn_move_plan", "pclass", "options")
        Behind.Sql("INSERT INTO office (code, compname) VALUES (1, '본사'), (2, '지점');" &
                   "INSERT INTO local_user (code, ocode, name) VALUES ('01', 1, '홍길동');" &
                   "INSERT INTO storehouse (code, name) VALUES (1, '본창고'), (2, '이층창고'), (3, '지점창고');" &
                   "INSERT INTO office_store VALUES (1, 1), (1, 2), (2, 3);" &
                   "INSERT INTO product_m (code, name, norm, packqnt, classcode) VALUES ('P1', '사과', '1kg', 0, '0101'), ('P2', '배', '5kg', 12, '0102');" &
                   "INSERT INTO product_d (pcode, ocode, buyprice, saleprice) VALUES ('P1', 1, 800, 1000), ('P2', 1, 1500, 2000);" &
                   "INSERT INTO invn_real VALUES (1, 1, 'P1', 30), (1, 1, 'P2', 40)")
        For Each k In {"CulOffice", "CulStore", "IpOffice"}
            SetRegeditValue("FrmMove_Cmb" & k, 1)
        Next
        SetRegeditValue("FrmMove_CmbIpStore", 2)
        SetRegeditValue("FrmInput_CmbProdSel", 0)
        Option_Check()
    End Sub

    <Fact>
    Public Sub Explore2()
        Seed()
        Behind.Sql("INSERT INTO pclass (code, name, plevel) VALUES ('0101', '과일', 2), ('0102', '채소', 2); INSERT INTO invn_real VALUES (1, 2, 'P1', 5)")
        Dim f As FrmMove = Ui.Run(Function()
                                      Dim x As New FrmMove
                                      x.Show()
                                      Return x
                                  End Function)
        Ui.Pump()
        Ui.Run(Sub()
                   print = New PrinterDLL_Net.Printer() : print.PrnDef_OpenEx()
                   dllPrinter = New M3PosDllNet.M3PosPrinterNet : dllPrinter.Init_Printer(f.Handle, "COM2:", 9600)
                   f.btnStoreSave.PerformClick()
                   f.CmbIpStore.SelectedValue = "1"
                   f.txtStorePro.Text = "사과"
                   f.btnStoreProSel.PerformClick()
                   f.btnStoreSave.PerformClick()
                   f.CmbIpOffice.SelectedValue = "2"
                   Console.WriteLine("cul=" & CStr(f.CmbCulOffice.SelectedValue) & "/" & CStr(f.CmbCulStore.SelectedValue) & " ip=" & CStr(f.CmbIpOffice.SelectedValue) & "/" & CStr(f.CmbIpStore.SelectedValue) & " n=" & f.CmbIpStore.Items.Count)
                   Console.WriteLine("reg " & GetRegeditValue("FrmMove_CmbIpOffice", "") & GetRegeditValue("FrmMove_CmbIpStore", ""))
                   f.btnStoreSave.PerformClick()
                   f.MenuItem5.PerformClick()
                   f.txtStorePro.Text = "배"
                   f.btnStoreProSel.PerformClick()
                   f.btnStoreSave.PerformClick()
                   Console.WriteLine("text=" & f.Text & " rows=" & CType(f.DGStore.DataSource, DataTable).Rows.Count)
               End Sub)
        For Each p In {4, 11}
            Dim file = Behind.NewPrintFile()
            SetOptionValue("Printer", p)
            Ui.Run(Sub() f.BtnPrint.PerformClick())
            Console.WriteLine("PRINTER " & p & ":" & vbLf & Behind.Printed(file))
        Next
        For Each r In Behind.Rows("SELECT * FROM invn_move") : Console.WriteLine("M " & r) : Next
        For Each r In Behind.Rows("SELECT * FROM invn_move_plan") : Console.WriteLine("P " & r) : Next
        For Each r In Behind.Rows("SELECT * FROM invn_real") : Console.WriteLine(r) : Next
        For Each m In Ui.Messages : Console.WriteLine("MSG " & m) : Next
        Ui.Run(Sub() f.Close())
        Dim g As FrmInvnReal = Ui.Run(Function()
                                      Dim x As New FrmInvnReal
                                      x.Show()
                                      Return x
                                  End Function)
        Ui.Run(Sub()
                   Console.WriteLine("off=" & CStr(g.CmbOffice.SelectedItem) & " store=" & CStr(g.CmbStore.SelectedItem) & " bunru=" & g.CmbBunru.Items.Count)
                   g.btnMoveProSel.PerformClick()
                   Dim dt As DataTable = g.DGMain.DataSource
                   For Each r As DataRow In dt.Rows
                       Console.WriteLine(String.Join("|", r.ItemArray.Select(Function(o) CStr(o))))
                   Next
                   g.CmbStore.SelectedIndex = 1
                   g.CmbBunru.SelectedIndex = 1
                   g.btnMoveProSel.PerformClick()
                   dt = g.DGMain.DataSource
                   For Each r As DataRow In dt.Rows
                       Console.WriteLine(String.Join("|", r.ItemArray.Select(Function(o) CStr(o))))
                   Next
               End Sub)
        For Each p In {0, 4, 6, 8, 11, 15}
            Dim file = Behind.NewPrintFile()
            SetOptionValue("Printer", p)
            Ui.Run(Sub() g.BtnPrt.PerformClick())
            Console.WriteLine("PRINTER " & p & ":" & vbLf & Behind.Printed(file))
        Next
        Ui.Run(Sub() g.Close())
    End Sub

    <Fact>
    Public Sub Explore()
        Seed()
        Dim f As FrmMove = Ui.Run(Function()
                                      Dim x As New FrmMove
                                      x.Show()
                                      Return x
                                  End Function)
        Ui.Pump()
        Ui.Run(Sub()
                   Console.WriteLine("cul=" & CStr(f.CmbCulOffice.SelectedValue) & "/" & CStr(f.CmbCulStore.SelectedValue) & " ip=" & CStr(f.CmbIpOffice.SelectedValue) & "/" & CStr(f.CmbIpStore.SelectedValue) & " text=" & f.Text)
                   f.txtStorePro.Text = "사과"
                   f.btnStoreProSel.PerformClick()
                   f.txtStoreNum.Text = "3"
                   f.btnStoreSave.PerformClick()
                   f.txtStorePro.Text = "P2"
                   f.btnStoreProSel.PerformClick()
                   f.TxtBoxQnt.Text = "2"
                   f.txtStoreNum.Text = "1"
                   f.btnStoreSave.PerformClick()
                   f.ChkAll.Checked = True
                   f.BtnSelect.PerformClick()
                   Dim dt As DataTable = f.DGStore.DataSource
                   For Each r As DataRow In dt.Rows
                       Console.WriteLine(String.Join("|", r.ItemArray.Select(Function(o) CStr(o))))
                   Next
               End Sub)
        For Each p In {0, 4, 6, 8, 11, 15}
            Dim file = Behind.NewPrintFile()
            SetOptionValue("Printer", p)
            Ui.Run(Sub() f.BtnPrint.PerformClick())
            Console.WriteLine("PRINTER " & p & ":" & vbLf & Behind.Printed(file))
        Next
        For Each r In Behind.Rows("SELECT * FROM invn_move") : Console.WriteLine(r) : Next
        For Each r In Behind.Rows("SELECT * FROM invn_real") : Console.WriteLine(r) : Next
        For Each m In Ui.Messages : Console.WriteLine("MSG " & m) : Next
        Ui.Run(Sub() f.Close())
    End Sub
End Class
