Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' One test for each task a user does, driven through frmMain as a user drives it.
''' </summary>
Public Class JobTests

    <Fact>
    Public Sub Start_ShowsFourTabsAndTheCatalogue()
        Using frm As New frmMain()
            ' The tab captions must appear in exactly this order.
            Assert.Equal({"Welcome", "1. Indicators Setup", "2. System Logics", "3. Output"}, frm.tabsMain.TabPages.Cast(Of TabPage)().Select(Function(p) p.Text))
            ' Sorted before comparing, so the test fixes only which six catalogue indicators are
            ' listed, not their display order.
            Assert.Equal({"Close Price", "Commodity Channel Index", "MACD", "Momentum", "Moving Average", "Relative Strength Index"}, Texts(frm.lstAvailableIndicators).OrderBy(Function(s) s))
            ' Each available item carries its indicator object in Tag, which later steps clone
            ' when adding.
            Assert.All(frm.lstAvailableIndicators.Items.Cast(Of ListViewItem)(), Sub(i) Assert.IsAssignableFrom(Of IIndicator)(i.Tag))
        End Using
    End Sub

    <Fact>
    Public Sub About_ShowsNameAndVersionAndOkCloses()
        ' NewMain loads this interpreter into the form and shows it, so later clicks act on a
        ' visible form.
        Using frm As frmMain = NewMain(New MQLInterpreter())
            Dim about As Form = Nothing
            ' Click returns only after the modal dialog closes, so the assertions inside Act run
            ' while the dialog is open.
            WithDialog(Sub() Click(frm.btnAbout), Sub(dlg)
                                                      about = dlg
                                                      Assert.Equal(Application.ProductName, CType(dlg, frmAbout).lblProduct.Text)
                                                      Assert.Contains(Application.ProductVersion, CType(dlg, frmAbout).lblVersion.Text)
                                                      Press(dlg, "&OK")
                                                  End Sub)
            ' The dialog is captured inside Act so that, after OK, the test can check it was
            ' closed rather than left open.
            Assert.False(about.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub AddIndicator_OkAddsWithItsOwnIdCancelAddsNothing()
        Dim interp As New MQLInterpreter()
        Using frm As frmMain = NewMain(interp)
            AddIndicator(frm, "Moving Average", Sub(dlg)
                                                    ' a row each for Period and Mode, none for the private Shift
                                                    Assert.Equal({"pnlMode", "pnlPeriod"}, dlg.Controls.Find("value", True).Select(Function(c) c.Parent.Name).OrderBy(Function(s) s))
                                                    ' Mode has a value range in the catalogue, so its
                                                    ' editor is a ComboBox; Period gets a plain text
                                                    ' box.
                                                    Assert.IsType(Of ComboBox)(ParamBox(dlg, "Mode"))
                                                    ParamBox(dlg, "Period").Text = "21"
                                                    Press(dlg, "&OK")
                                                End Sub)
            ' Cancel adds nothing and uses no ID, so the next accepted Moving Average becomes
            ' number 2.
            AddIndicator(frm, "Moving Average", Sub(dlg) Press(dlg, "&Cancel"))
            ' OK without edits keeps the catalogue default Period of 14.
            AddIndicator(frm, "Moving Average", Sub(dlg) Press(dlg, "&OK"))
            ' no parameters: added without a dialog
            AddIndicator(frm, "Close Price", Nothing)

            ' IDs run 1, 2, 3 across all added indicators regardless of type, and the cancelled
            ' dialog took none.
            Assert.Equal({"Moving Average (1)", "Moving Average (2)", "Close Price (3)"}, Texts(frm.lstSelectedIndicators))
            ' The interpreter keys required indicators by short name plus ID, e.g. "MA (1)", while
            ' the list shows the full name.
            Assert.Equal("21", interp.RequiredIndicators("MA (1)").Parameters("Period").Value)
            Assert.Equal("14", interp.RequiredIndicators("MA (2)").Parameters("Period").Value)
            ' The catalogue entry still holds 14, so the dialog edited a copy rather than the
            ' catalogue's own indicator.
            Assert.Equal("14", interp.AllIndicators("Moving Average").Parameters("Period").Value)
        End Using
    End Sub

    <Fact>
    Public Sub Reconfigure_OkWritesBackCancelLeaves()
        Dim interp As New MQLInterpreter()
        Using frm As frmMain = NewMain(interp)
            AddIndicator(frm, "Moving Average", Sub(dlg) Press(dlg, "&OK"))
            ' The double click acts on the selected item, so the row is selected first.
            frm.lstSelectedIndicators.Items(0).Selected = True
            ' Raise invokes the protected OnDoubleClick, which is what opens the parameter dialog
            ' for the selected indicator.
            WithDialog(Sub() Raise(frm.lstSelectedIndicators, "OnDoubleClick"), Sub(dlg)
                                                                                   CType(ParamBox(dlg, "Mode"), ComboBox).SelectedItem = "MODE_EMA"
                                                                                   ParamBox(dlg, "Period").Text = "30"
                                                                                   Press(dlg, "&OK")
                                                                               End Sub)
            ' The second dialog changes Period to 40 and then cancels, which must leave the value
            ' 30 from the first dialog.
            WithDialog(Sub() Raise(frm.lstSelectedIndicators, "OnDoubleClick"), Sub(dlg)
                                                                                   ParamBox(dlg, "Period").Text = "40"
                                                                                   Press(dlg, "&Cancel")
                                                                               End Sub)
            ' The formula shows Period 30 and MODE_EMA from the first dialog, not 40 from the
            ' cancelled one. Its shift of 0 comes from the Current sub indicator.
            Assert.Equal("iMA(30,MODE_EMA,0)", interp.RequiredIndicators("MA (1)").SubIndicators("Current").ToFormula())
        End Using
    End Sub

    <Fact>
    Public Sub RemoveIndicator_LeavesListAndInterpreter()
        Dim interp As New MQLInterpreter()
        Using frm As frmMain = NewMain(interp)
            AddIndicator(frm, "Close Price", Nothing)
            AddIndicator(frm, "Close Price", Nothing)
            frm.lstSelectedIndicators.Items(0).Selected = True
            ' This removes the first Close Price, whose ID is 1.
            Click(frm.btnRemoveIndicator)
            Assert.Equal({"Close Price (2)"}, Texts(frm.lstSelectedIndicators))
            ' The remaining indicator keeps its ID 2; IDs are not renumbered after a removal.
            Assert.Equal({"Close (2)"}, interp.RequiredIndicators.Keys.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub AddLogic_MenuInsertsSubIndicatorOkAddsCancelDoesNot()
        Using frm As frmMain = NewMain(New MQLInterpreter())
            AddIndicator(frm, "Close Price", Nothing)
            WithDialog(Sub() Click(frm.btnAddBuyLogic), Sub(dlg)
                                                            Dim logic As frmLogic = CType(dlg, frmLogic)
                                                            ' The indicator menu inserts into the active text
                                                            ' box, so StatementA is made active before the menu
                                                            ' item is clicked.
                                                            logic.ActiveControl = logic.txtStatementA
                                                            ' The menu has one entry per required indicator,
                                                            ' named by short name and ID, with one submenu item
                                                            ' per sub indicator.
                                                            Dim mnu As MenuItem = logic.mnuIndicators.MenuItems.Cast(Of MenuItem)().Single(Function(m) m.Text = "Close (1)")
                                                            mnu.MenuItems.Cast(Of MenuItem)().Single(Function(m) m.Text = "Current").PerformClick()
                                                            ' The text the menu inserted is passed back as A, so
                                                            ' StatementA keeps "Close (1) Current".
                                                            FillLogic(dlg, logic.txtStatementA.Text, ">", "1.5")
                                                            Press(dlg, "&OK")
                                                        End Sub)
            WithDialog(Sub() Click(frm.btnAddSellLogic), Sub(dlg)
                                                             FillLogic(dlg, "a", ">", "b")
                                                             Press(dlg, "&Cancel")
                                                         End Sub)
            ' A new logic is listed as "AND", then A, the comparison and B.
            Assert.Equal({"AND Close (1) Current > 1.5"}, Texts(frm.lstBuyLogics))
            ' The sell dialog was cancelled, so its list stays empty.
            Assert.Empty(Texts(frm.lstSellLogics))
        End Using
    End Sub

    <Fact>
    Public Sub EditLogic_OkReplacesCancelLeaves()
        Using frm As frmMain = NewMain(New MQLInterpreter())
            AddLogic(frm.btnAddCloseLogic, "x", "=", "1")
            frm.lstCloseLogics.Items(0).Selected = True
            WithDialog(Sub() Raise(frm.lstCloseLogics, "OnDoubleClick"), Sub(dlg)
                                                                            ' The edit dialog opens with the stored logic
                                                                            ' already filled in.
                                                                            Assert.Equal("x", CType(dlg, frmLogic).txtStatementA.Text)
                                                                            CType(dlg, frmLogic).cmbOperator.SelectedItem = "OR"
                                                                            FillLogic(dlg, "y", "<=", "2")
                                                                            Press(dlg, "&OK")
                                                                        End Sub)
            WithDialog(Sub() Raise(frm.lstCloseLogics, "OnDoubleClick"), Sub(dlg)
                                                                            FillLogic(dlg, "z", "<", "3")
                                                                            Press(dlg, "&Cancel")
                                                                        End Sub)
            ' OK replaced the entry with the OR logic, and the cancelled edit to "z < 3" left it
            ' as it was.
            Assert.Equal({"OR y <= 2"}, Texts(frm.lstCloseLogics))
        End Using
    End Sub

    <Fact>
    Public Sub OrderLogics_ButtonsActOnTheListLastEntered()
        Using frm As frmMain = NewMain(New MQLInterpreter())
            ' The buy and sell lists get matching a, b, c entries, so an action on the wrong list
            ' would show up in the assertions.
            For Each s As String In {"a", "b", "c"}
                AddLogic(frm.btnAddBuyLogic, s, "=", "1")
                AddLogic(frm.btnAddSellLogic, s, "=", "2")
            Next
            ' a click on a list item enters the list; under Mono it raises no GotFocus
            frm.lstBuyLogics.Items(2).Selected = True
            Raise(frm.lstBuyLogics, "OnEnter")
            ' Moving index 2 ("c") up swaps it with "b", and the selection follows it to index 1.
            Click(frm.btnMoveUpLogic)
            Assert.Equal({"AND a = 1", "AND c = 1", "AND b = 1"}, Texts(frm.lstBuyLogics))
            Assert.True(frm.lstBuyLogics.Items(1).Selected)
            frm.lstBuyLogics.Items(1).Selected = False
            frm.lstBuyLogics.Items(0).Selected = True
            ' Moving index 0 ("a") down swaps it with "c" at index 1.
            Click(frm.btnMoveDownLogic)
            Assert.Equal({"AND c = 1", "AND a = 1", "AND b = 1"}, Texts(frm.lstBuyLogics))

            frm.lstSellLogics.Items(0).Selected = True
            ' Entering the sell list makes it the target of the shared buttons, so Remove deletes
            ' "a = 2" there.
            Raise(frm.lstSellLogics, "OnEnter")
            Click(frm.btnRemLogic)
            Assert.Equal({"AND b = 2", "AND c = 2"}, Texts(frm.lstSellLogics))
            ' The buy list still has all three entries after the remove on the sell list.
            Assert.Equal(3, frm.lstBuyLogics.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Compile_SavesTheFilledTemplateOrShowsTheError()
        Using frm As frmMain = NewMain(New MQLInterpreter())
            AddIndicator(frm, "Moving Average", Sub(dlg)
                                                    ParamBox(dlg, "Period").Text = "21"
                                                    Press(dlg, "&OK")
                                                End Sub)
            AddIndicator(frm, "Close Price", Nothing)
            ' Logic statements use the names shown on screen, such as "MA (1) Current"; compiling
            ' turns them into variable names.
            AddLogic(frm.btnAddBuyLogic, "MA (1) Current", ">", "Close (2) Current")
            AddLogic(frm.btnAddBuyLogic, "MA (1) Previous", "<", "Close (2) Previous")
            ' The "=" shown in the dialog must come out as MQL "==" in the compiled output.
            AddLogic(frm.btnAddSellLogic, "MA (1) Current", "=", "0")
            frm.txtSysName.Text = "Cross"
            frm.txtAuthor.Text = "Ann"
            frm.txtLots.Text = "2"
            frm.txtSL.Text = "30"
            frm.txtTP.Text = "60"
            frm.txtTS.Text = "15"
            ' A GUID file name in the temp folder keeps separate runs from writing to the same
            ' file.
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".mql")
            ' The file name is set before compiling so that pressing Save in the save dialog
            ' writes to this path.
            frm.SaveFileDialog1.FileName = path
            WithDialog(Sub() Click(frm.btnCompile), Sub(dlg) Press(dlg, "Save"))

            Dim mql As String = File.ReadAllText(path)
            File.Delete(path)
            ' No "{Word}" placeholder may be left unfilled in the saved template.
            Assert.DoesNotMatch("\{[A-Za-z]+\}", mql)
            ' Each variable is named by lowercase short name, ID and shift, e.g. "MA (1) Previous"
            ' becomes ma1_1 = iMA(21,MODE_SMA,1). The two buy logics are joined by " and" on a new
            ' line, and a list with no logics gives "If (False) Then".
            For Each s As String In {"Name := Cross", "Author := Ann", "Version " & Application.ProductVersion,
                    "DefLots(2), DefStopLoss(30), DefTakeProfit(60), DefTrailingStop(15);",
                    "ma1_0 = iMA(21,MODE_SMA,0);", "ma1_1 = iMA(21,MODE_SMA,1);", "close2_0 = Close[0];", "close2_1 = Close[1];",
                    "If ((ma1_0 > close2_0)" & vbCrLf & " and (ma1_1 < close2_1)) Then", "If ((ma1_0 == 0)) Then", "If (False) Then"}
                Assert.Contains(s, mql)
            Next
            ' Every variable used must be declared once as name(0) after cnt(0); the order is not
            ' fixed.
            Assert.Equal({"ma1_0(0)", "ma1_1(0)", "close2_0(0)", "close2_1(0)"}.OrderBy(Function(v) v),
                         Regex.Match(mql, "Var: cnt\(0\), (.*);").Groups(1).Value.Split(","c).OrderBy(Function(v) v))

            frm.txtLots.Text = ""
            ' An empty Lots box makes compiling throw FormatException out of the click instead of
            ' saving.
            Assert.Throws(Of FormatException)(Sub() Click(frm.btnCompile))
        End Using
    End Sub
End Class
