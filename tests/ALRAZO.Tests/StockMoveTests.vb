Imports System.IO

''' <summary>Stock moves: FrmMove 재고이동 (command 009) and current stock FrmInvnReal 재고현황.</summary>
Public Class StockMoveTests
    ''' <summary>
    ''' Matches the dealdate text that Moves reads back, so the expected rows can be written as
    ''' tab-joined strings.
    ''' </summary>
    Private Shared ReadOnly Today As String = Format(Now, "yyyy-MM-dd")

    ' Offices 1 and 2; stores 1 and 2 of office 1, store 3 of office 2; P1 and P2 (12 a box) in store 1.
    ' The move goes from office 1 store 1 to office 1 store 2 (the kept choices).
    Private Shared Sub Seed()
        Behind.Login()
        ' Each test empties these tables first, so rows from an earlier test never count in its
        ' expected moves or stock.
        Behind.Clear("office", "local_user", "storehouse", "office_store", "product_m", "product_d", "invn_real", "invn_move", "invn_move_plan", "pclass")
        Behind.Sql("INSERT INTO office (code, compname) VALUES (1, '본사'), (2, '지점');" &
                   "INSERT INTO local_user (code, ocode, name) VALUES ('01', 1, '홍길동');" &
                   "INSERT INTO storehouse (code, name) VALUES (1, '본창고'), (2, '이층창고'), (3, '지점창고');" &
                   "INSERT INTO office_store VALUES (1, 1), (1, 2), (2, 3);" &
                   "INSERT INTO product_m (code, name, norm, packqnt, classcode) VALUES ('P1', '사과', '1kg', 0, '0101'), ('P2', '배', '5kg', 12, '0102');" &
                   "INSERT INTO product_d (pcode, ocode, buyprice, saleprice) VALUES ('P1', 1, 800, 1000), ('P2', 1, 1500, 2000);" &
                   "INSERT INTO invn_real VALUES (1, 1, 'P1', 30), (1, 1, 'P2', 40)")
        ' These are the kept choices FrmMove reads on opening: sending office 1, store 1,
        ' receiving office 1, and receiving store 2 set below.
        For Each k In {"CulOffice", "CulStore", "IpOffice"}
            SetRegeditValue("FrmMove_Cmb" & k, 1)
        Next
        SetRegeditValue("FrmMove_CmbIpStore", 2)
        SetRegeditValue("FrmInput_CmbProdSel", 0)
        ' The rights are turned on here, and single tests turn one off later to check the refusal
        ' message.
        OPT_FRMSLIP_INVNMOVE = True
        OPT_FRMSLIP_INVNMOVE_PLAN = True
        OPT_SHOW_INVN_REAL = True
        ' Runs after the flags and kept choices are set; the box test calls it again after
        ' changing SelectBoxAutoCalc.
        Option_Check()
    End Sub

    Private Shared Function OpenMove() As FrmMove
        ' Ui.Open shows the form and pumps messages for 100 ms so that its Load has run before the
        ' test touches it.
        Return Ui.Open(Of FrmMove)()
    End Function

    ' FrmMain opens the printer its terminal kind names: the AT970 (kind 2) and the MC8800p (kind 3).
    Private Shared Sub OpenPrinters(ByVal f As Form)
        ' Assigns the shared print and dllPrinter objects that the print buttons use.
        print = New PrinterDLL_Net.Printer()
        print.PrnDef_OpenEx()
        dllPrinter = New M3PosDllNet.M3PosPrinterNet
        ' Ties the second printer to the form's handle on COM2 at 9600 baud.
        dllPrinter.Init_Printer(f.Handle, "COM2:", 9600)
    End Sub

    ''' <summary>
    ''' The plan test passes invn_move_plan, because plans are kept in their own table with the same
    ''' columns.
    ''' </summary>
    Private Shared Function Moves(Optional ByVal table As String = "invn_move") As String()
        ' Columns are dealdate, sending office and store, receiving office and store, product,
        ' boxes, pieces, total and the user code; each row comes back tab-joined.
        Return Behind.Rows("SELECT dealdate, ocode_o, scode_o, ocode_i, scode_i, pcode, boxqnt, piceqnt, qnt, regucode FROM " & table & " ORDER BY code")
    End Function

    Private Shared Function Stock() As String()
        Return Behind.Rows("SELECT ocode, scode, pcode, qnt FROM invn_real ORDER BY ocode, scode, pcode")
    End Function

    <Fact>
    Public Sub MoveOpensOnTheKeptOfficesAndStores()
        Seed()
        Dim f = OpenMove()
        Ui.Run(Sub()
                   ' Store list holds 2 items because office_store gives office 1 stores 1 and 2.
                   Assert.Equal({"1", "1", "1", "2"}, {CStr(f.CmbCulOffice.SelectedValue), CStr(f.CmbCulStore.SelectedValue), CStr(f.CmbIpOffice.SelectedValue), CStr(f.CmbIpStore.SelectedValue)})
                   Assert.Equal(2, f.CmbCulStore.Items.Count)
                   ' another office brings its own stores, and the choice is kept
                   f.CmbIpOffice.SelectedValue = "2"
                   ' Office 2 has only store 3 in office_store, so the receiving list shrinks to
                   ' one item and selects it.
                   Assert.Equal(1, f.CmbIpStore.Items.Count)
                   Assert.Equal("3", f.CmbIpStore.SelectedValue)
                   Assert.Equal("1", f.CmbCulStore.SelectedValue)
                   ' The date picker is off for a plain move and turns on once MenuItem5 switches
                   ' the form to a plan.
                   Assert.False(f.DTPstore.Enabled)
                   f.MenuItem5.PerformClick()
                   Assert.Equal("재고이동계획", f.Text)
                   Assert.True(f.DTPstore.Enabled)
                   f.Close()
               End Sub)
        ' Closing writes the last choices back, so these keys now hold office 2 and store 3.
        Assert.Equal({"2", "3"}, {GetRegeditValue("FrmMove_CmbIpOffice", ""), GetRegeditValue("FrmMove_CmbIpStore", "")})
        SetRegeditValue("FrmMove_CmbIpOffice", 1)
        f = OpenMove()
        Ui.Run(Sub()
                   Assert.Equal("1", f.CmbIpOffice.SelectedValue)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub MoveTakesLinesByKeysPadAndGrid()
        Seed()
        Dim f = OpenMove()
        ' The number pad that opens as a modal form is answered by this handler, which supplies
        ' the box count of 2 used below.
        Ui.OnModal = StockCountTests.Pad("2")
        Ui.Run(Sub()
                   ' Enter in the product box searches, Enter in the quantity saves
                   f.txtStorePro.Text = "P1"
                   Raise(f.txtStorePro, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                   Assert.Equal("사과", f.txtStorePro.Text)
                   f.btnStorePlus.PerformClick()
                   f.btnStorePlus.PerformClick()
                   f.btnStoreMinus.PerformClick()
                   Raise(f.txtStoreNum, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                   ' several products go to the grid; the box count comes from the number pad
                   f.txtStorePro.Text = ""
                   f.btnStoreProSel.PerformClick()
                   Assert.True(f.pnlProductStore.Visible)
                   ' Row 1 of the product grid is P2, which fills the code box.
                   f.DGProductStore.CurrentCell = New DataGridCell(1, 1)
                   Assert.Equal("P2", f.txtStoreProCode.Text)
                   Raise(f.TxtBoxQnt, "OnGotFocus")
                   f.txtStoreNum.Text = "0"
                   f.btnStoreSave.PerformClick()
                   ' 전체상품 lists every line of the move
                   Assert.Equal({"배|2|0|24"}, StockCountTests.GridRows(f.DGStore, 1, 3, 4, 5))
                   ' With ChkAll set, BtnSelect lists every line of the move, including the P1
                   ' line saved by Enter.
                   f.ChkAll.Checked = True
                   f.BtnSelect.PerformClick()
                   Assert.Equal({"사과|0|2|2", "배|2|0|24"}, StockCountTests.GridRows(f.DGStore, 1, 3, 4, 5))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub MoveSavesTwoProductsWithTheirStock()
        Seed()
        Dim f = OpenMove()
        Ui.Run(Sub()
                   StockCountTests.Count(f, "사과", 0, 3)
                   ' Count works by code as well as by name. P2 packs 12 a box, so 2 boxes and 1
                   ' piece are 2*12+1 = 25.
                   StockCountTests.Count(f, "P2", 2, 1)
                   ' The save panel stays up until PicSave is clicked.
                   Assert.True(f.PnlSave.Visible)
                   Raise(f.PicSave, "OnClick")
                   Assert.False(f.PnlSave.Visible)
               End Sub)
        ' P1 has packqnt 0, so its 3 pieces total 3. Both rows carry user code 01 from local_user.
        Assert.Equal({Today & vbTab & "1	1	1	2	P1	0	3	3	01", Today & vbTab & "1	1	1	2	P2	2	1	25	01"}, Moves())
        ' Store 1 loses what store 2 gains: P1 30-3=27 and P2 40-25=15.
        Assert.Equal({"1	1	P1	27", "1	1	P2	15", "1	2	P1	3", "1	2	P2	25"}, Stock())
        Ui.Run(Sub()
                   f.ChkAll.Checked = True
                   f.BtnSelect.PerformClick()
                   ' Office and store names come from office and storehouse, and the user name
                   ' comes from local_user.
                   Assert.Equal({Today & "|사과|3|본사|본창고|본사|이층창고|홍길동", Today & "|배|25|본사|본창고|본사|이층창고|홍길동"},
                                StockCountTests.GridRows(f.DGStore, 0, 1, 5, 6, 7, 8, 9, 10))
                   f.BtnClose.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub MovePrintsOnEachPrinterAndKeepsGridWidths()
        Seed()
        Dim widths As String = Path.Combine(APP_Path, "FrmMove.txt")
        ' Removing the width file before and after the test keeps saved widths from another run
        ' out of the check.
        File.Delete(widths)
        Dim f = OpenMove()
        Ui.Run(Sub()
                   OpenPrinters(f)
                   f.BtnPrint.PerformClick()
                   ' Printing before any line is selected only shows the no-data message.
                   Assert.True(Ui.MessageShown("출력할 데이터가 없습니다."))
                   StockCountTests.Count(f, "사과", 0, 3)
                   StockCountTests.Count(f, "P2", 2, 1)
                   f.ChkAll.Checked = True
                   f.BtnSelect.PerformClick()
               End Sub)
        ' Bip1300, AT970, STM7100, Woosim, MC8800p, STM7700
        For Each kind In {0, 4, 6, 8, 11, 15}
            ' Each printer kind writes to a fresh file, which Printed reads back.
            Dim file = Behind.NewPrintFile()
            SetOptionValue("Printer", kind)
            Ui.Run(Sub() f.BtnPrint.PerformClick())
            Dim text = Behind.Printed(file)
            ' Some kinds space the title and some do not. The kind and the text go into the
            ' failure message.
            Assert.True(text.Contains("재고 이동 내역") Or text.Contains("재고이동내역"), kind & ": " & text)
            Assert.Contains("입고창고: 이층창고", text)
            ' 25 is P2's 2 boxes and 1 piece. The regex allows any run of spaces before it.
            Assert.Matches("배/5kg +25", text)
            ' The item count is 2, for P1 and P2.
            Assert.Contains("품목수량 : 2 개", text)
        Next
        Ui.Run(Sub()
                   ' The width is changed in the first table style, saved through menuSaveGrid and
                   ' checked again after MenuItem4. Column 0 keeps its width of 70.
                   f.DGStore.TableStyles(0).GridColumnStyles(1).Width = 123
                   f.menuSaveGrid.PerformClick()
                   f.MenuItem4.PerformClick()
                   Assert.Equal(123, f.DGStore.TableStyles(0).GridColumnStyles(1).Width)
                   Assert.Equal(70, f.DGStore.TableStyles(0).GridColumnStyles(0).Width)
                   f.Close()
               End Sub)
        File.Delete(widths)
    End Sub

    <Fact>
    Public Sub MoveNeedsItsRight()
        Seed()
        Dim f = OpenMove()
        Ui.Run(Sub()
                   ' The right is turned off after the form has opened, so the refusal comes when
                   ' a line is saved.
                   OPT_FRMSLIP_INVNMOVE = False
                   StockCountTests.Count(f, "P1", 0, 3)
                   Assert.True(Ui.MessageShown("재고이동 메뉴를 사용 할 권한이 없습니다."))
                   ' a plan needs its own right, and moves no stock
                   f.MenuItem5.PerformClick()
                   ' In plan mode the 4 pieces are saved even though the move right is off.
                   StockCountTests.Count(f, "P1", 0, 4)
                   OPT_FRMSLIP_INVNMOVE_PLAN = False
                   ' Without the plan right this save is refused too.
                   StockCountTests.Count(f, "P1", 0, 5)
                   Assert.True(Ui.MessageShown("재고이동계획 메뉴를 사용 할 권한이 없습니다."))
                   f.Close()
               End Sub)
        Assert.Empty(Moves())
        ' Only the plan line of 4 is stored, and stock below stays as seeded.
        Assert.Equal({Today & vbTab & "1	1	1	2	P1	0	4	4	01"}, Moves("invn_move_plan"))
        Assert.Equal({"1	1	P1	30", "1	1	P2	40"}, Stock())
    End Sub

    <Fact>
    Public Sub MoveToTheSameStoreOrWithoutAProductIsRefused()
        Seed()
        Dim f = OpenMove()
        Ui.Run(Sub()
                   ' Saving with no product chosen shows the choose-a-product message.
                   f.btnStoreSave.PerformClick()
                   ' Office 1 store 1 is now both sender and receiver, so the next save is
                   ' refused.
                   f.CmbIpStore.SelectedValue = "1"
                   StockCountTests.Count(f, "P1", 0, 3)
                   f.Close()
               End Sub)
        Assert.True(Ui.MessageShown("상품을 선택하세요."))
        Assert.True(Ui.MessageShown("같은 사업장의 같은 창고로는 이동 할 수 없습니다."))
        Assert.Empty(Moves())
    End Sub

    <Fact>
    Public Sub MoveTurnsBoxesIntoPiecesAndAddsToTheDaysLine()
        Seed()
        ' With automatic box counting on, loose pieces are folded into whole boxes.
        SetOptionValue("SelectBoxAutoCalc", "True")
        Option_Check()
        Dim f = OpenMove()
        Ui.Run(Sub()
                   ' 2 boxes and 30 pieces of 12 a box are 54: 4 boxes and 6 pieces
                   StockCountTests.Count(f, "P2", 2, 30)
                   StockCountTests.Count(f, "P2", 0, 6)
                   f.Close()
               End Sub)
        ' The second line of 0 boxes and 6 pieces adds to the day's line field by field: boxes
        ' 4+0=4, pieces 6+6=12, total 54+6=60.
        Assert.Equal({Today & vbTab & "1	1	1	2	P2	4	12	60	01"}, Moves())
        ' Store 1 goes below zero to 40-60=-20, and the move is still saved.
        Assert.Equal({"1	1	P1	30", "1	1	P2	-20", "1	2	P2	60"}, Stock())
    End Sub

    <Fact>
    Public Sub InvnRealShowsStockByOfficeClassAndTextAndPrintsIt()
        Seed()
        ' Store 2 ends up with 107 stocked products: 105 Q products at 1 each, plus P1 and P2.
        Behind.Sql("INSERT INTO pclass (code, name, plevel) VALUES ('0101', '과일', 2), ('0102', '채소', 2);" &
                   "INSERT INTO product_m (code, name) WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 105) SELECT CONCAT('Q', i), CONCAT('상품', i) FROM n;" &
                   "INSERT INTO invn_real SELECT 1, 2, code, 1 FROM product_m WHERE code LIKE 'Q%';" &
                   "INSERT INTO invn_real VALUES (1, 2, 'P1', 3), (1, 2, 'P2', 25)")
        Ui.Run(Sub()
                   Using m As New FrmMain
                       m.MenuItem17.PerformClick()
                   End Using
               End Sub)
        ' MenuItem17 of FrmMain opens the stock screen, and Single requires exactly one such form
        ' to be open.
        Dim f As FrmInvnReal = Ui.Run(Function() Application.OpenForms.OfType(Of FrmInvnReal)().Single())
        Ui.Run(Sub()
                   OpenPrinters(f)
                   f.BtnPrt.PerformClick()
                   ' No search has run yet, so the grid is empty and printing is refused.
                   Assert.True(Ui.MessageShown("출력할 데이터가 없습니다."))
                   Assert.Equal({"1 본사", "2 지점"}, f.CmbOffice.Items.Cast(Of String)())
                   Assert.Equal({"0000 전체분류", "0101 과일", "0102 채소"}, f.CmbBunru.Items.Cast(Of String)())
                   ' Index 1 is store 2 of office 1.
                   f.CmbStore.SelectedIndex = 1
                   f.btnMoveProSel.PerformClick()
                   ' The first selection shows 100 of the 107 rows, and index 1 of CmbSelectCount
                   ' shows the other 7.
                   Assert.Equal(100, CType(f.DGMain.DataSource, DataTable).Rows.Count)
                   f.CmbSelectCount.SelectedIndex = 1
                   f.btnMoveProSel.PerformClick()
                   Assert.Equal(7, CType(f.DGMain.DataSource, DataTable).Rows.Count)
                   f.CmbSelectCount.SelectedIndex = 0
                   ' The Q products are named differently, so the text search matches only P2.
                   f.TxtFind.Text = "배"
                   f.btnMoveProSel.PerformClick()
                   Assert.Equal({"배|5kg|25"}, StockCountTests.GridRows(f.DGMain, 0, 1, 2))
                   f.TxtFind.Text = ""
                   ' Index 1 is class 0101, which only P1 belongs to.
                   f.CmbBunru.SelectedIndex = 1
                   f.btnMoveProSel.PerformClick()
                   Assert.Equal({"사과|1kg|3"}, StockCountTests.GridRows(f.DGMain, 0, 1, 2))
               End Sub)
        ' Bip1300, AT970, STM7100, Woosim, MC8800p, STM7700
        For Each kind In {0, 4, 6, 8, 11, 15}
            Dim file = Behind.NewPrintFile()
            SetOptionValue("Printer", kind)
            Ui.Run(Sub() f.BtnPrt.PerformClick())
            Dim text = Behind.Printed(file)
            Assert.Contains("창  고: 2 이층창고", text)
            Assert.Matches("내 +역", text)
            ' Some kinds leave out the size, and the line may end in CRLF or LF.
            Assert.Matches(" 사과( 1kg)? +3\r?\n", text)
            ' The class filter left one product, so the count is 1.
            Assert.Contains("품목수량 : 1 개", text)
        Next
        Ui.Run(Sub() f.BtnClose.PerformClick())
    End Sub

    <Fact>
    Public Sub InvnRealNeedsItsRight()
        Seed()
        ' The right is off before FrmMain opens the screen, so the menu click shows the refusal.
        OPT_SHOW_INVN_REAL = False
        Ui.Run(Sub()
                   Using m As New FrmMain
                       m.MenuItem17.PerformClick()
                   End Using
               End Sub)
        Assert.True(Ui.MessageShown("재고현황을 열람할 권한이 없습니다."))
        ' After the refusal no FrmInvnReal remains open.
        Assert.Empty(Ui.Run(Function() Application.OpenForms.OfType(Of FrmInvnReal)().ToArray()))
    End Sub
End Class
