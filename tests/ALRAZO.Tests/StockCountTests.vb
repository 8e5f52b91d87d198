Imports System.Reflection

''' <summary>Stock counts: FrmSilsa 재고실사 (command 007) and FrmConSilsa 위탁재고실사 (command 150).</summary>
Public Class StockCountTests
    Private Shared ReadOnly Today As String = Format(Now, "yyyy-MM-dd")

    ' Two stores of office 1 (the user's is the second), two products (P2 packs 12 a box, box barcode
    ' B2) with stock in store 2, and a consignment customer C1 owning store 3.
    Private Shared Sub Seed(Optional ByVal qtyAdd As Boolean = False)
        Behind.Login()
        ' The options table is cleared too, so the 사용자기본창고고정 row inserted by one test doesn't fix
        ' the store in the others.
        Behind.Clear("storehouse", "office_store", "product_m", "product_d", "invn_real", "invn_chk", "consign_chk", "customer", "options")
        Behind.Sql("INSERT INTO storehouse (code, name, ccode) VALUES (1, '본창고', ''), (2, '이층창고', ''), (3, '가나위탁', 'C1');" &
                   "INSERT INTO office_store VALUES (1, 1), (1, 2);" &
                   "INSERT INTO product_m (code, name, norm, packqnt, bcode2) VALUES ('P1', '사과', '1kg', 0, ''), ('P2', '배', '5kg', 12, 'B2');" &
                   "INSERT INTO product_d (pcode, ocode, buyprice, saleprice) VALUES ('P1', 1, 800, 1000), ('P2', 1, 1500, 2000);" &
                   "INSERT INTO invn_real VALUES (1, 2, 'P1', 30), (1, 2, 'P2', 40), (1, 3, 'P1', 7), (1, 3, 'P2', 0);" &
                   "INSERT INTO customer (code, compname, part, ocode, con_sale) VALUES ('C1', '가나상회', '1', 1, 1), ('C2', '다라상회', '1', 1, 0)")
        OPT_SHOW_INVN_REAL = True
        OPT_FRMRPT_INVNCHK = True
        ' Store 2 becomes the user's store. SilsaQtyType 1 makes counts of the same product and
        ' day add up, while 0 makes each count replace the last, as
        ' SilsaAccumulatesOrReplacesByItsMode shows.
        SetOptionValue("MyStore", 2)
        SetOptionValue("SilsaQtyType", If(qtyAdd, 1, 0))
        ' Option_Check runs after the SetOptionValue calls, and SilsaCountsBoxesAsTheirPieces
        ' repeats it after changing SelectBoxUse.
        Option_Check()
        SetRegeditValue("FrmInput_CmbCusSel", 0)
    End Sub

    Private Shared Function OpenSilsa() As FrmSilsa
        Return Ui.Open(Of FrmSilsa)()
    End Function

    ' Searches a product and saves the quantity in boxes and pieces.
    Friend Shared Sub Count(ByVal f As Form, ByVal product As String, ByVal boxes As Integer, ByVal pieces As Integer)
        ' Controls are found by name through nested containers, so the helper serves both FrmSilsa
        ' and FrmConSilsa, which use the same names. A missing name makes the index throw.
        Dim c = Function(name As String) f.Controls.Find(name, True)(0)
        c("txtStorePro").Text = product
        CType(c("btnStoreProSel"), Button).PerformClick()
        c("TxtBoxQnt").Text = CStr(boxes)
        c("txtStoreNum").Text = CStr(pieces)
        ' The product is searched before the quantities are typed, because a search can set the
        ' quantity boxes itself; the box barcode B2, for example, sets 1 and 0.
        CType(c("btnStoreSave"), Button).PerformClick()
    End Sub

    ''' <summary>The grid's rows, the given columns of each joined by "|".</summary>
    Friend Shared Function GridRows(ByVal dg As DataGrid, ParamArray cols() As Integer) As String()
        Return CType(dg.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", cols.Select(Function(c) CStr(r(c))))).ToArray()
    End Function

    ''' <summary>Answers the number pad: types the digits, then [적용] or [저장].</summary>
    Friend Shared Function Pad(ByVal digits As String, Optional ByVal save As Boolean = False) As Func(Of Form, Boolean)
        Return Function(m As Form)
                   Dim n As FrmNum = TryCast(m, FrmNum)
                   If n Is Nothing Then Return False
                   For Each c As Char In digits
                       CType(n.Controls.Find("Btn" & c, True)(0), Button).PerformClick()
                   Next
                   ' [저장] also saves the line, which SilsaSavesAsCommand007AndShowsItAgain relies
                   ' on.
                   If save Then n.BtnSave.PerformClick() Else n.BtnApply.PerformClick()
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub SilsaOpensOnTheUsersFixedStoreAndQueriesItsCounts()
        Seed()
        Behind.Sql("INSERT INTO options VALUES ('사용자기본창고고정', '1');" &
                   "INSERT INTO invn_chk (dealdate, ocode, scode, pcode, qnt) VALUES ('" & Today & "', 1, 2, 'P1', 4), ('" & Today & "', 1, 1, 'P2', 9), ('2001-01-01', 1, 2, 'P2', 8)")
        Dim f = OpenSilsa()
        Ui.Run(Sub()
                   ' Store 3 is not linked to office 1 in office_store, so only stores 1 and 2
                   ' list.
                   Assert.Equal({"1 본창고", "2 이층창고"}, f.CmbStore.Items.Cast(Of String)())
                   Assert.Equal("2 이층창고", f.CmbStore.SelectedItem)
                   ' The fixed-store option selects the user's store 2 and locks the choice.
                   Assert.False(f.CmbStore.Enabled)
                   Assert.Equal(Now.Date, f.DTPstore.Value.Date)
                   ' With SilsaQtyType 0, the label shows the replacing mode.
                   Assert.Equal("수량저장:수정", f.Label4.Text)
                   Assert.Equal(0, f.DGStore.VisibleRowCount)    ' no blank row to tap a count into
                   f.BtnSel.PerformClick()
                   ' Only today's count in store 2 lists: the 9 belongs to store 1 and the 8 to
                   ' 2001. The 30 is P1's stock in store 2.
                   Assert.Equal({"사과|4|30|P1"}, GridRows(f.DGStore, 0, 2, 3, 4))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub SilsaTakesAProductAndItsQuantity()
        Seed()
        Dim f = OpenSilsa()
        Ui.OnModal = Pad("7")
        Ui.Run(Sub()
                   f.txtStorePro.Text = "없는상품"
                   f.btnStoreProSel.PerformClick()
                   ' The refusal comes as an open FrmMessageBox, so its text is read and btnOK
                   ' closes it before the next search.
                   Dim box As FrmMessageBox = Application.OpenForms.OfType(Of FrmMessageBox)().Single()
                   Assert.Equal("검색된 상품이 없습니다", box.txtLabel.Text)
                   box.btnOK.PerformClick()
                   ' by code: one product is taken at once
                   f.txtStorePro.Text = "P2"
                   ' A code matching one product fills its code and name without opening the
                   ' product grid.
                   f.btnStoreProSel.PerformClick()
                   Assert.Equal("P2", f.txtStoreProCode.Text)
                   Assert.Equal("배", f.txtStorePro.Text)
                   ' by name: several go to the product grid, a tap takes one
                   f.txtStorePro.Text = ""
                   f.btnStoreProSel.PerformClick()
                   Assert.True(f.pnlProductStore.Visible)
                   ' Selecting row 1 of the product grid, which holds P1 here, takes it and closes
                   ' the panel.
                   f.DGProductStore.CurrentCell = New DataGridCell(0, 1)
                   Assert.False(f.pnlProductStore.Visible)
                   Assert.Equal("P1", f.txtStoreProCode.Text)
                   f.BtnSilsaPlus.PerformClick()
                   f.BtnSilsaPlus.PerformClick()
                   f.BtnSilsaMinus.PerformClick()
                   Assert.Equal("2", f.txtStoreNum.Text)
                   Raise(f.TxtBoxQnt, "OnGotFocus")
                   ' Focus on the box quantity opens the number pad, which is answered with 7.
                   Assert.Equal("7", f.TxtBoxQnt.Text)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub SilsaSavesAsCommand007AndShowsItAgain()
        Seed()
        Dim f = OpenSilsa()
        Ui.OnModal = Pad("6", save:=True)
        Ui.Run(Sub()
                   Count(f, "사과", 0, 3)
                   ' A saved count shows the save panel.
                   Assert.True(f.PnlSave.Visible)
                   ' [저장] on the number pad saves the line
                   f.txtStorePro.Text = "P2"
                   f.btnStoreProSel.PerformClick()
                   Raise(f.txtStoreNum, "OnGotFocus")
                   ' Focus on the pieces box opens the pad, whose [저장] saves 6 for P2 and clears
                   ' the chosen product.
                   Assert.Equal("", f.txtStoreProCode.Text)
                   ' 자동: a product found is saved at once with the quantity shown
                   f.ChkStoreAutSave.Checked = True
                   f.txtStorePro.Text = "P1"
                   ' With 자동 on, the found P1 is saved at once with the quantity shown, 1. That
                   ' replaces the earlier 3, because Seed leaves counts in replacing mode.
                   f.btnStoreProSel.PerformClick()
               End Sub)
        Assert.Equal({"P1" & vbTab & "1", "P2" & vbTab & "6"}, Behind.Rows("SELECT pcode, qnt FROM invn_chk WHERE dealdate = '" & Today & "' AND ocode = 1 AND scode = 2 AND regucode = '01' ORDER BY pcode"))
        Ui.Run(Sub()
                   f.BtnSel.PerformClick()
                   ' Each row shows the count next to the stock in store 2, which is 30 for 사과 and
                   ' 40 for 배.
                   Assert.Equal({"사과|1|30", "배|6|40"}, GridRows(f.DGStore, 0, 2, 3))
                   Raise(f.PicHelp, "OnClick")
                   f.MenuItem3.PerformClick()
                   ' MenuItem3 closes the screen. The help text asserted below was shown by the
                   ' PicHelp click.
                   Assert.False(f.Visible)
               End Sub)
        Assert.True(Ui.MessageShown("실사 등록을 하면 현재고를 수정하는게 아닌 실사재고를 입력합니다"))
    End Sub

    <Fact>
    Public Sub SilsaAccumulatesOrReplacesByItsMode()
        For Each add In {False, True}
            Seed(add)
            Dim f = OpenSilsa()
            Ui.OnModal = Pad("5")
            Ui.Run(Sub()
                       Count(f, "P1", 0, 3)
                       Count(f, "P2", 0, 4)
                       Count(f, "P1", 0, 2)
                       ' Counting P1 as 3 and then 2 gives 2 when replacing and 3 + 2 = 5 when
                       ' adding.
                       Assert.Equal({"P1|" & If(add, 5, 2), "P2|4"}, GridRows(f.DGStore, 4, 2))
                       f.BtnSel.PerformClick()
                       ' a count changed in the grid goes the same way
                       f.DGStore.CurrentCell = New DataGridCell(Array.IndexOf(GridRows(f.DGStore, 4), "P2"), 2)
                       ' P2 becomes 5 when replacing and 4 + 5 = 9 when adding.
                       Assert.Equal({"P1|" & If(add, 5, 2), "P2|" & If(add, 9, 5)}, GridRows(f.DGStore, 4, 2))
                       ' the same count as the one shown is added again when counts accumulate
                       f.DGStore.CurrentCell = New DataGridCell(Array.IndexOf(GridRows(f.DGStore, 4), "P1"), 2)
                       ' Entering 5 on P1's 5 leaves 5 when replacing and makes 10 when adding.
                       Assert.Equal({"P1|" & If(add, 10, 5), "P2|" & If(add, 9, 5)}, GridRows(f.DGStore, 4, 2))
                       f.Close()
                   End Sub)
            ' The stored counts match the grid.
            Assert.Equal({"P1" & vbTab & If(add, 10, 5), "P2" & vbTab & If(add, 9, 5)}, Behind.Rows("SELECT pcode, qnt FROM invn_chk ORDER BY pcode"))
        Next
    End Sub

    <Fact>
    Public Sub SilsaCountsBoxesAsTheirPieces()
        Seed()
        SetOptionValue("SelectBoxUse", "True")
        Option_Check()
        Dim f = OpenSilsa()
        Ui.Run(Sub() Count(f, "P2", 2, 5))
        ' With SelectBoxUse on, 2 boxes of 12 plus 5 pieces are stored as 2 × 12 + 5 = 29.
        Assert.Equal({"29"}, Behind.Rows("SELECT qnt FROM invn_chk WHERE pcode = 'P2'"))
        Ui.Run(Sub()
                   ' the box barcode makes it one box and no pieces
                   f.txtStorePro.Text = "B2"
                   f.btnStoreProSel.PerformClick()
                   Assert.Equal({"1", "0"}, {f.TxtBoxQnt.Text, f.txtStoreNum.Text})
                   f.btnStoreSave.PerformClick()
                   f.Close()
               End Sub)
        ' The box count replaces the earlier 29 with 1 × 12 = 12.
        Assert.Equal({"12"}, Behind.Rows("SELECT qnt FROM invn_chk WHERE pcode = 'P2'"))
    End Sub

    <Fact>
    Public Sub SaveWithoutAProductIsRefused()
        Seed()
        Dim f = OpenSilsa()
        Ui.Run(Sub()
                   f.btnStoreSave.PerformClick()
                   f.Close()
               End Sub)
        ' Saving with no product chosen is refused and writes nothing.
        Assert.True(Ui.MessageShown("상품을 선택하세요."))
        Assert.Empty(Behind.Rows("SELECT * FROM invn_chk"))
    End Sub

    <Fact>
    Public Sub ConSilsaFromTheInputScreenSavesAsCommand150()
        Seed()
        ' 배 has no stock row in C1's store: its count still lists, with stock 0
        Behind.Sql("DELETE FROM invn_real WHERE scode = 3 AND pcode = 'P2'")
        Dim rows() As String = Nothing, failure As Exception = Nothing, once As Boolean
        Ui.OnModal = Function(m As Form)
                         Dim c As FrmConSilsa = TryCast(m, FrmConSilsa)
                         ' Only the first FrmConSilsa is worked through. Later ones are still
                         ' claimed, and any other modal form is left alone.
                         If c Is Nothing OrElse once Then Return c IsNot Nothing
                         once = True
                         Try
                             c.txtCName.Text = "가나"
                             c.BtnCustom.PerformClick()
                             Assert.Equal("C1", c.txtCcode.Text)
                             Count(c, "P1", 0, 3)
                             Count(c, "P2", 1, 2)
                             Count(c, "P1", 0, 2)
                             c.BtnSel.PerformClick()
                             rows = GridRows(c.DGStore, 0, 2, 3)
                         Catch ex As Exception
                             ' An assert that fails inside the handler is kept rather than thrown,
                             ' so BtnClose still closes the modal screen. It is rethrown once the
                             ' menu call returns.
                             failure = ex
                         End Try
                         c.BtnClose.PerformClick()
                         Return True
                     End Function
        Ui.Run(Sub()
                   Using i As New FrmInput
                       ' MenuItem10 of FrmInput opens FrmConSilsa, which the handler above
                       ' answers.
                       i.MenuItem10.PerformClick()
                   End Using
               End Sub)
        If failure IsNot Nothing Then Throw failure
        ' a second count of the day adds to the first
        Assert.Equal({"사과|5|7", "배|14|0"}, rows)
        Assert.Equal({"P1" & vbTab & "5", "P2" & vbTab & "14"}, Behind.Rows("SELECT pcode, qnt FROM consign_chk WHERE dealdate = '" & Today & "' AND ocode = 1 AND scode = 3 ORDER BY pcode"))
    End Sub

    <Fact>
    Public Sub ConSilsaTakesTheCustomerByInitialAndReplacesACountInTheGrid()
        Seed()
        ' C1's store 3 already has a count of 4 for P1 today.
        Behind.Sql("INSERT INTO consign_chk (dealdate, ocode, scode, pcode, qnt) VALUES ('" & Today & "', 1, 3, 'P1', 4)")
        Dim f As FrmConSilsa = Ui.Run(Function()
                                          Dim x As New FrmConSilsa
                                          x.Show()
                                          Return x
                                      End Function)
        Dim cho As String = "ㄷ"
        Ui.OnModal = Function(m As Form)
                         Dim c As FrmChoSung = TryCast(m, FrmChoSung)
                         ' Any modal other than the initial chooser gets the number pad, answered
                         ' with 9.
                         If c Is Nothing Then Return Pad("9")(m)
                         ' BtnCho03 answers ㄷ and BtnCho01 answers ㄱ.
                         Call If(cho = "ㄷ", c.BtnCho03, c.BtnCho01).PerformClick()
                         Return True
                     End Function
        Ui.Run(Sub()
                   ' ㄷ finds 다라상회, which holds no consignment
                   f.BtnChoSel01.PerformClick()
                   ' 다라상회 has con_sale 0, so no customer is taken and no grid row lists.
                   Assert.Equal("", f.txtCcode.Text)
                   Assert.Equal(0, f.DGStore.VisibleRowCount)
                   cho = "ㄱ"
                   f.BtnChoSel01.PerformClick()
                   Assert.Equal("C1", f.txtCcode.Text)
                   f.BtnSel.PerformClick()
                   f.DGStore.CurrentCell = New DataGridCell(0, 2)
                   ' A count changed in the grid replaces the 4 with 9.
                   Assert.Equal({"사과|9"}, GridRows(f.DGStore, 0, 2))
                   ' 다라상회 refused after C1: a count no longer goes to C1's store
                   cho = "ㄷ"
                   f.BtnChoSel01.PerformClick()
                   Count(f, "P1", 0, 2)
                   f.Close()
               End Sub)
        Assert.True(Ui.MessageShown("위탁계약처가 아닙니다."))
        ' The stored count is the 9 set in the grid, neither 4 nor 9 + 2.
        Assert.Equal({"9"}, Behind.Rows("SELECT qnt FROM consign_chk WHERE pcode = 'P1' AND scode = 3"))
    End Sub
End Class
