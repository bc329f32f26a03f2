' Main window of a tool where the user picks indicators, builds buy, sell and close rules from
' them, and saves the code the interpreter generates. PostInitialize loads an MQLInterpreter, and
' the interpreter's AllIndicators fill the available list. Each chosen indicator is cloned, given
' an ID, optionally configured, then registered in the interpreter's RequiredIndicators and shown
' in the selected list. Rules are BooleanLogic values kept in the Tag of items in three lists, and
' _lstLastFocus decides which list the remove and move buttons act on. Compiling copies the text
' fields and the three lists into the interpreter, calls Interpret and writes the result to a
' chosen file.
Imports System.IO

Public Class frmMain

    ''' <summary>
    ''' Last ID handed out, starting at 0, so the first indicator gets 1. A candidate is given
    ''' _IDCounter + 1 but the counter only advances once the indicator is actually added. Example:
    ''' add one (ID 1), cancel the next (it was given 2 and is disposed, counter stays 1), and the
    ''' next added one gets 2.
    ''' </summary>
    Private _IDCounter As Integer

    Public Sub New()
        MyBase.New()

        ' Visual styles must be enabled before InitializeComponent creates the controls, and the
        ' handlers are hooked first so that later failures reach HandleGlobalException.
        Application.EnableVisualStyles()
        AddHandler Application.ThreadException, AddressOf onMainThreadException
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf onUnhandledException

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Must follow InitializeComponent because it uses the text boxes and list views created
        ' there.
        Me.PostInitialize()

    End Sub

    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New frmMain)
    End Sub

    ''' <summary>
    ''' Set by LoadInterpreter and used by most handlers without a Nothing check, so LoadInterpreter
    ''' has to run before the user can act; PostInitialize does this.
    ''' </summary>
    Private _Interpreter As ICodeInterpreter
    ''' <summary>
    ''' Stays Nothing until one of the three logic lists has been entered, and until then the remove
    ''' and move buttons do nothing.
    ''' </summary>
    Private _lstLastFocus As System.Windows.Forms.ListView

#Region " Global exceptions handlers "

    Private Shared Sub onMainThreadException(ByVal sender As Object, _
        ByVal e As System.Threading.ThreadExceptionEventArgs)
        HandleGlobalException(e.Exception)
    End Sub

    Private Shared Sub onUnhandledException(ByVal sender As Object, _
        ByVal e As UnhandledExceptionEventArgs)
        HandleGlobalException(CType(e.ExceptionObject, Exception))
    End Sub

    Private Shared Sub HandleGlobalException(ByVal e As Exception)
        ' An aborted thread raises ThreadAbortException, and that is not shown to the user as an
        ' error.
        If Not TypeOf e Is System.Threading.ThreadAbortException Then
            MsgBox("An exception occurred: " + e.Message, MsgBoxStyle.Critical)
        End If
    End Sub

#End Region

#Region " Public methods "

    Public Sub PostInitialize()
        Me.LoadInterpreter(New MQLInterpreter)

        ' CompileCode later reads all four fields with Integer.Parse; txtLots uses a different
        ' filter from the other three.
        AddHandler txtSL.KeyPress, AddressOf ShareLibrary.NumberOnly_KeyPress
        AddHandler txtTP.KeyPress, AddressOf ShareLibrary.NumberOnly_KeyPress
        AddHandler txtTS.KeyPress, AddressOf ShareLibrary.NumberOnly_KeyPress
        AddHandler txtLots.KeyPress, AddressOf ShareLibrary.DigitOnly_KeyPress
    End Sub

    Public Sub LoadInterpreter(ByVal Interpreter As ICodeInterpreter)
        _Interpreter = Interpreter

        Me.LoadIndicators(Interpreter.AllIndicators)
    End Sub

    Public Sub LoadIndicators(ByVal Indicators As IndicatorsCollection)
        ' Each item's text is the indicator name and its Tag is the indicator object itself, which
        ' the add handlers read back.
        SyncLock lstAvailableIndicators
            lstAvailableIndicators.Items.Clear()
            Dim indicator As IIndicator
            For Each indicator In Indicators.Values
                lstAvailableIndicators.Items.Add(indicator.Name).Tag = indicator
            Next
        End SyncLock
    End Sub

    Public Sub AddIndicator(ByVal Indicator As IIndicator)
        If Not Indicator Is Nothing Then
            Dim added As Boolean
            Dim newIndicator As IIndicator
            ' The clone keeps the template in the available list unchanged, so the same indicator
            ' can be added several times, each with its own parameters and ID.
            newIndicator = CType(Indicator.Clone, IIndicator)
            newIndicator.ID = _IDCounter + 1
            ' Only indicators with parameters open the dialog; the others are accepted straight
            ' away. A dialog result other than OK leaves added False, and the clone is disposed.
            If newIndicator.Parameters.Count > 0 Then
                Dim frmIndicator As New frmIndicator(newIndicator)
                If frmIndicator.ShowDialog() = Windows.Forms.DialogResult.OK Then added = True
            Else
                added = True
            End If

            If added = True Then
                _IDCounter = _IDCounter + 1
                _Interpreter.RequiredIndicators.Add(newIndicator, True)
                SyncLock lstSelectedIndicators
                    lstSelectedIndicators.Items.Add(newIndicator.GetNameID).Tag = newIndicator
                End SyncLock
            Else
                newIndicator.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Edits the already selected instance in place; the dialog result is not checked.
    ''' </summary>
    Public Sub ConfigureIndicator(ByVal Indicator As IIndicator)
        If Not Indicator Is Nothing AndAlso _
            Indicator.Parameters.Count > 0 Then
            Dim frmIndicator As New frmIndicator(Indicator)
            frmIndicator.ShowDialog()
        End If
    End Sub

    Public Sub RemoveIndicator(ByVal Indicator As IIndicator)
        If Not Indicator Is Nothing Then

            ' RequiredIndicators is looked up by GetShortNameID, while the list text comes from
            ' GetNameID. Contains is checked first, so an indicator that is not registered is
            ' simply not removed there.
            If _Interpreter.RequiredIndicators.Contains(Indicator.GetShortNameID) Then
                _Interpreter.RequiredIndicators.Remove(Indicator.GetShortNameID)
            End If

            SyncLock lstSelectedIndicators
                Dim item As ListViewItem
                For Each item In lstSelectedIndicators.Items
                    If item.Tag Is Indicator Then
                        lstSelectedIndicators.Items.Remove(item)
                    End If
                Next
            End SyncLock
        End If
    End Sub

#End Region

#Region " Indicators setup tab handlers "

    Private Sub btnAddIndicator_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddIndicator.Click
        ' Only the first selected item is used.
        If lstAvailableIndicators.SelectedItems.Count > 0 Then
            Me.AddIndicator(CType(lstAvailableIndicators.SelectedItems(0).Tag, IIndicator))
        End If
    End Sub

    Private Sub lstAvailableIndicators_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAvailableIndicators.DoubleClick
        If lstAvailableIndicators.SelectedItems.Count > 0 Then
            Me.AddIndicator(CType(lstAvailableIndicators.SelectedItems(0).Tag, IIndicator))
        End If
    End Sub

    Private Sub lstSelectedIndicators_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSelectedIndicators.DoubleClick
        If lstSelectedIndicators.SelectedItems.Count > 0 Then
            Me.ConfigureIndicator(CType(lstSelectedIndicators.SelectedItems(0).Tag, IIndicator))
        End If
    End Sub

    Private Sub btnRemoveIndicator_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveIndicator.Click
        If lstSelectedIndicators.SelectedItems.Count > 0 Then
            Me.RemoveIndicator(CType(lstSelectedIndicators.SelectedItems(0).Tag, IIndicator))
        End If
    End Sub

#End Region

#Region " System Logics tab handlers "

    ''' <summary>
    ''' ShowNew returns a BooleanLogic, and an empty StatementA is treated as no rule entered, so
    ''' nothing is added to the list.
    ''' </summary>
    Private Sub NewLogic(ByVal ListView As System.Windows.Forms.ListView)
        ' The rule editor receives the indicators currently required, so rules can only draw on
        ' what was selected on the indicators tab.
        Dim frmLogic As New frmLogic(_Interpreter.RequiredIndicators)
        Dim logic As BooleanLogic
        logic = frmLogic.ShowNew()
        If logic.StatementA <> "" Then
            Dim lstItem As New ListViewItem(LogicToString(logic))
            lstItem.Tag = logic

            ListView.Items.Add(lstItem)
        End If
    End Sub

    Private Sub EditLogic(ByVal ListItem As ListViewItem)
        Dim frmLogic As New frmLogic(_Interpreter.RequiredIndicators)
        Dim result As BooleanLogic
        ' With an empty StatementA the item keeps its previous Tag and text.
        result = frmLogic.ShowEdit(CType(ListItem.Tag, BooleanLogic))
        If result.StatementA <> "" Then
            ListItem.Tag = result
            ListItem.Text = LogicToString(result)
        End If
    End Sub

    Private Sub RemoveLogic(ByVal ListItem As ListViewItem)
        ListItem.Remove()
    End Sub

    ''' <summary>
    ''' Returns without change when ItemIndex2 is past the end, ItemIndex1 is negative, or both are
    ''' equal. The first slot gets a clone of the second item, because the second item is still in
    ''' the list. The original first item then moves into the second slot. Example: called with (3,
    ''' 2), slot 3 gets a copy of item 2, and the selected item object moves to slot 2.
    ''' </summary>
    Private Sub SwapListItems(ByVal lv As System.Windows.Forms.ListView, ByVal ItemIndex1 As Integer, ByVal ItemIndex2 As Integer)
        If Not lv Is Nothing Then
            If ItemIndex2 >= lv.Items.Count Then Return
            If ItemIndex1 < 0 Then Return
            If ItemIndex1 = ItemIndex2 Then Return

            Dim temp As ListViewItem
            SyncLock lv
                temp = lv.Items.Item(ItemIndex1)
                lv.Items.Item(ItemIndex1) = CType(lv.Items.Item(ItemIndex2).Clone, ListViewItem)
                lv.Items.Item(ItemIndex2) = temp
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Joins the operator name upper-cased, StatementA, the comparison text from
    ''' InterpreterInterface and StatementB, separated by spaces.
    ''' </summary>
    Private Function LogicToString(ByVal Logic As BooleanLogic) As String
        Return Logic.LogicalOperator.ToString.ToUpper & " " & _
            Logic.StatementA & " " & _
            InterpreterInterface.CompareMethodToString(Logic.CompareMethod) & " " & _
            Logic.StatementB
    End Function

    Private Sub btnAddBuyLogic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddBuyLogic.Click
        Me.NewLogic(lstBuyLogics)
    End Sub

    Private Sub btnAddSellLogic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddSellLogic.Click
        Me.NewLogic(lstSellLogics)
    End Sub

    Private Sub btnAddCloseLogic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddCloseLogic.Click
        Me.NewLogic(lstCloseLogics)
    End Sub

    Private Sub lstBuyLogics_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstBuyLogics.DoubleClick
        If lstBuyLogics.SelectedItems.Count > 0 Then
            Me.EditLogic(lstBuyLogics.SelectedItems(0))
        End If
    End Sub

    Private Sub lstSellLogics_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSellLogics.DoubleClick
        If lstSellLogics.SelectedItems.Count > 0 Then
            Me.EditLogic(lstSellLogics.SelectedItems(0))
        End If
    End Sub

    Private Sub lstCloseLogics_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCloseLogics.DoubleClick
        If lstCloseLogics.SelectedItems.Count > 0 Then
            Me.EditLogic(lstCloseLogics.SelectedItems(0))
        End If
    End Sub

    Private Sub btnRemLogic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemLogic.Click
        If Not _lstLastFocus Is Nothing AndAlso _lstLastFocus.SelectedItems.Count > 0 Then
            RemoveLogic(_lstLastFocus.SelectedItems(0))
        End If
    End Sub

    Private Sub btnMoveUpLogic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveUpLogic.Click
        If Not _lstLastFocus Is Nothing AndAlso _lstLastFocus.SelectedItems.Count > 0 Then
            Dim item As ListViewItem
            item = _lstLastFocus.SelectedItems(0)

            ' The first item cannot move up. SwapListItems moves the original item object, so item
            ' still refers to it and can be selected again.
            If item.Index > 0 Then
                SwapListItems(_lstLastFocus, item.Index, item.Index - 1)
                item.Selected = True
            End If
        End If
        ' Clicking the button takes focus from the list; focusing it again keeps the selection
        ' visible and keeps _lstLastFocus on that list.
        If Not _lstLastFocus Is Nothing Then _lstLastFocus.Focus()
    End Sub

    Private Sub btnMoveDownLogic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveDownLogic.Click
        If Not _lstLastFocus Is Nothing AndAlso _lstLastFocus.SelectedItems.Count > 0 Then
            Dim item As ListViewItem
            item = _lstLastFocus.SelectedItems(0)

            If item.Index < (_lstLastFocus.Items.Count - 1) Then
                SwapListItems(_lstLastFocus, item.Index, item.Index + 1)
                item.Selected = True
            End If
        End If
        If Not _lstLastFocus Is Nothing Then _lstLastFocus.Focus()
    End Sub

    ''' <summary>
    ''' When a list is active, the buttons follow whether it has a selection; otherwise they stay
    ''' enabled, and the click handlers check the selection themselves.
    ''' </summary>
    Private Sub UpdateButtonsState()
        If TypeOf Me.ActiveControl Is ListView Then
            Dim lv As ListView
            lv = CType(Me.ActiveControl, ListView)

            If lv.SelectedItems.Count > 0 Then
                btnRemLogic.Enabled = True
                btnMoveUpLogic.Enabled = True
                btnMoveDownLogic.Enabled = True
            Else
                btnRemLogic.Enabled = False
                btnMoveUpLogic.Enabled = False
                btnMoveDownLogic.Enabled = False
            End If
        Else
            btnRemLogic.Enabled = True
            btnMoveUpLogic.Enabled = True
            btnMoveDownLogic.Enabled = True
        End If
    End Sub

    Private Sub lstBuyLogics_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstBuyLogics.SelectedIndexChanged
        Me.UpdateButtonsState()
    End Sub

    Private Sub lstSellLogics_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSellLogics.SelectedIndexChanged
        Me.UpdateButtonsState()
    End Sub

    Private Sub lstCloseLogics_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCloseLogics.SelectedIndexChanged
        Me.UpdateButtonsState()
    End Sub

    ''' <summary>
    ''' Hooked to both GotFocus and Enter so the list is recorded however it gains focus.
    ''' </summary>
    Private Sub lstBuyLogics_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstBuyLogics.GotFocus, lstBuyLogics.Enter
        _lstLastFocus = CType(sender, ListView)
    End Sub

    Private Sub lstSellLogics_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSellLogics.GotFocus, lstSellLogics.Enter
        _lstLastFocus = CType(sender, ListView)
    End Sub

    Private Sub lstCloseLogics_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCloseLogics.GotFocus, lstCloseLogics.Enter
        _lstLastFocus = CType(sender, ListView)
    End Sub

#End Region

#Region " Output tab handlers "

    ''' <summary>
    ''' Integer.Parse throws on empty or non-integer text. The exception leaves btnCompile_Click
    ''' before the save dialog opens and reaches the thread exception handler, which shows its
    ''' message.
    ''' </summary>
    Private Function CompileCode() As String
        With _Interpreter.Variables
            .Author = txtAuthor.Text
            .SystemName = txtSysName.Text
            .DefaultLots = Integer.Parse(txtLots.Text)
            .DefaultSL = Integer.Parse(txtSL.Text)
            .DefaultTP = Integer.Parse(txtTP.Text)
            .DefaultTrailingStop = Integer.Parse(txtTS.Text)
        End With

        _Interpreter.BuyLogics = Me.GetLogicsFromListView(Me.lstBuyLogics)
        _Interpreter.SellLogics = Me.GetLogicsFromListView(Me.lstSellLogics)
        _Interpreter.CloseLogics = Me.GetLogicsFromListView(lstCloseLogics)

        Return _Interpreter.Interpret()
    End Function

    ''' <summary>
    ''' Tags are copied in display order, so the move buttons set the order in which rules reach the
    ''' interpreter. Every Tag must be a BooleanLogic for the typed ToArray, and an empty list gives
    ''' an empty array.
    ''' </summary>
    Private Function GetLogicsFromListView(ByVal lv As System.Windows.Forms.ListView) As BooleanLogic()
        If lv Is Nothing Then
            Return Nothing
        Else
            Dim result As System.Collections.ArrayList
            result = New System.Collections.ArrayList

            Dim item As ListViewItem
            SyncLock lv
                For Each item In lv.Items
                    result.Add(item.Tag)
                Next
            End SyncLock

            Return CType(result.ToArray(GetType(BooleanLogic)), BooleanLogic())
        End If
    End Function

    Private Sub btnCompile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCompile.Click
        Dim mql As String
        mql = CompileCode()

        ' The code is generated before the dialog opens, so cancelling just discards it.
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            Dim fstr As StreamWriter
            ' CreateText overwrites an existing file, and Finally closes the writer even if Write
            ' fails.
            fstr = File.CreateText(SaveFileDialog1.FileName)
            Try
                fstr.Write(mql)
                fstr.Flush()
            Finally
                fstr.Close()
            End Try
        End If
    End Sub

#End Region

    Private Sub btnAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        ' Shown modally, so the main window waits until it closes.
        Dim frm As New frmAbout
        frm.ShowDialog()
    End Sub
End Class
