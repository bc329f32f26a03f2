Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the forms as a user does: buttons are clicked on their own tab, modal dialogs are
''' answered while they are open.
''' </summary>
Friend Module Ui

    Public Function NewMain(ByVal Interpreter As MQLInterpreter) As frmMain
        Dim frm As New frmMain()
        frm.LoadInterpreter(Interpreter)
        frm.Show()
        Return frm
    End Function

    ' shows the button's tab page, then clicks the button
    Public Sub Click(ByVal btn As Button)
        Dim page As Control = btn.Parent
        Do Until TypeOf page Is TabPage
            page = page.Parent
        Loop
        CType(page.Parent, TabControl).SelectedTab = CType(page, TabPage)
        btn.PerformClick()
    End Sub

    ' raises a control's event the way the user's mouse does, e.g. "OnDoubleClick"
    Public Sub Raise(ByVal ctl As Control, ByVal OnEvent As String)
        GetType(Control).GetMethod(OnEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Runs Open, which shows a modal dialog, and hands that dialog to Act, which closes it.
    ''' A failure inside Act is thrown again once Open has returned.
    ''' </summary>
    Public Sub WithDialog(ByVal Open As Action, ByVal Act As Action(Of Form))
        Dim failure As Exception = Nothing
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim dlg As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal)
                               If dlg Is Nothing Then Return
                               t.Stop()
                               Try
                                   Act(dlg)
                               Catch ex As Exception
                                   failure = ex
                                   dlg.Close()
                               End Try
                           End Sub
        t.Start()
        Try
            Open()
        Finally
            t.Dispose()
        End Try
        If failure IsNot Nothing Then Throw failure
    End Sub

    Public Sub Press(ByVal dlg As Form, ByVal Text As String)
        dlg.Controls.OfType(Of Button)().Single(Function(b) b.Text = Text).PerformClick()
    End Sub

    Public Sub AddIndicator(ByVal frm As frmMain, ByVal Name As String, ByVal Act As Action(Of Form))
        frm.lstAvailableIndicators.SelectedItems.Clear()
        frm.lstAvailableIndicators.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = Name).Selected = True
        WithDialog(Sub() Click(frm.btnAddIndicator), Act)
    End Sub

    ' the editor of a parameter's row in frmIndicator
    Public Function ParamBox(ByVal dlg As Form, ByVal Name As String) As Control
        Return dlg.Controls.Find("pnl" & Name, True).Single().Controls("value")
    End Function

    Public Sub FillLogic(ByVal dlg As Form, ByVal A As String, ByVal Compare As String, ByVal B As String)
        With CType(dlg, frmLogic)
            .txtStatementA.Text = A
            .cmbComparision.SelectedItem = Compare
            .txtStatementB.Text = B
        End With
    End Sub

    Public Sub AddLogic(ByVal btn As Button, ByVal A As String, ByVal Compare As String, ByVal B As String)
        WithDialog(Sub() Click(btn), Sub(dlg)
                                         FillLogic(dlg, A, Compare, B)
                                         Press(dlg, "&OK")
                                     End Sub)
    End Sub

    Public Function Texts(ByVal lv As ListView) As String()
        Return lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
    End Function
End Module
