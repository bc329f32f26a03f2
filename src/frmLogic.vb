' A dialog for building or editing one BooleanLogic condition: an operator, two statement text
' boxes and a comparison method. The constructor fills a menu with each indicator and its
' sub-indicators, and clicking a sub-indicator types a reference into the focused text box.
' ShowNew or ShowEdit load values into the controls and show the form modally. On OK, they read
' the controls back into a new BooleanLogic.
Option Strict On
Option Explicit On 

Public Class frmLogic

    Public Sub New(ByVal Indicators As IndicatorsCollection)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        PopulateIndicators(Indicators)
    End Sub

    Private Sub PopulateIndicators(ByVal Indicators As IndicatorsCollection)
        ' A null collection leaves the indicators menu empty.
        If (Indicators Is Nothing) Then Exit Sub

        ' Locks the collection while enumerating it, so other code that locks the same object
        ' cannot change it mid-loop.
        SyncLock Indicators
            For Each Indicator As IIndicator In Indicators.Values
                Dim mnuIndicator As New System.Windows.Forms.MenuItem(Indicator.GetShortNameID)
                mnuIndicators.MenuItems.Add(mnuIndicator)

                For Each SubIndicator As ISubIndicator In Indicator.SubIndicators.Values
                    Dim mnuSub As New System.Windows.Forms.MenuItem(SubIndicator.Name)
                    AddHandler mnuSub.Click, AddressOf Me.MenuClick
                    mnuIndicator.MenuItems.Add(mnuSub)
                Next
            Next
        End SyncLock
    End Sub
    Private Sub MenuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Clicks while focus is not on a text box do nothing.
        If TypeOf Me.ActiveControl Is TextBox Then
            Dim tbox As TextBox = CType(Me.ActiveControl, TextBox)
            Dim mnuCurr As MenuItem = CType(sender, MenuItem)
            Dim mnuParent As MenuItem = CType(mnuCurr.Parent, MenuItem)

            ' The parent item is the indicator's short name, so the text becomes that name, a
            ' space, then the sub-indicator name, replacing any selection.
            tbox.SelectedText = mnuParent.Text & " " & mnuCurr.Text
        End If
    End Sub
    Public Function ShowNew() As BooleanLogic
        Dim logicNew As BooleanLogic
        logicNew.LogicalOperator = LogicalOperatorEnum.And
        logicNew.CompareMethod = LogicCompareMethodEnum.Equal

        PopulateLogic(logicNew)
        ' On any result other than OK, the function ends without Return and yields BooleanLogic's
        ' default value.
        If (Me.ShowDialog() = DialogResult.OK) Then
            Return GetLogic()
        End If
    End Function
    Public Function ShowEdit(ByVal Logic As BooleanLogic) As BooleanLogic
        PopulateLogic(Logic)

        If (Me.ShowDialog = DialogResult.OK) Then
            Return GetLogic()
        End If
    End Function
    Private Sub PopulateLogic(ByVal Logic As BooleanLogic)
        Me.cmbOperator.SelectedItem = Logic.LogicalOperator.ToString.ToUpper
        Me.txtStatementA.Text = Logic.StatementA
        Me.cmbComparision.SelectedItem = InterpreterInterface.CompareMethodToString(Logic.CompareMethod)
        Me.txtStatementB.Text = Logic.StatementB
    End Sub
    Private Function GetLogic() As BooleanLogic
        Dim Logic As New BooleanLogic
        ' Any selection other than "AND", including none, becomes Or.
        Dim strOperator As String = Convert.ToString(Me.cmbOperator.SelectedItem).ToUpper
        If (strOperator = "AND") Then
            Logic.LogicalOperator = LogicalOperatorEnum.And
        Else
            Logic.LogicalOperator = LogicalOperatorEnum.Or
        End If
        Logic.StatementA = Me.txtStatementA.Text
        Logic.CompareMethod = InterpreterInterface.StringToCompareMethod(CStr(Me.cmbComparision.SelectedItem))
        Logic.StatementB = Me.txtStatementB.Text

        Return Logic
    End Function
End Class
