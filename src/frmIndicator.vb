' Builds a dialog that edits an indicator's parameters. The constructor stores the indicator and
' then calls Initialize after InitializeComponent, because Initialize fills pnlParams. Initialize
' adds one row per parameter from CreateParamPanel, and each row pairs a label with an editor
' named "value" whose Tag holds its parameter. Clicking OK runs UpdateValues, which copies each
' editor's text back into its parameter.
Imports System.Windows.Forms

Public Class frmIndicator

    Public Sub New(ByVal Indicator As IIndicator)
        MyBase.New()

        If Not Indicator Is Nothing Then
            _Indicator = Indicator
        Else
            Me.Dispose()
        End If


        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Initialize()


    End Sub

    Private _Indicator As IIndicator

    Public Sub Initialize()
        Me.Text = _Indicator.ShortName & " (" & _Indicator.ID & ")"
        Dim parameter As IndicatorParameter
        For Each parameter In _Indicator.Parameters.Values
            Me.pnlParams.Controls.Add(CreateParamPanel(parameter))
        Next
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        UpdateValues()
    End Sub

    Public Sub UpdateValues()
        Dim pnl As Control, ctl As Control
        Dim ip As IndicatorParameter
        For Each pnl In Me.pnlParams.Controls
            For Each ctl In pnl.Controls
                ' Only the editors are named "value", so labels are skipped. The parameter comes
                ' from the editor's Tag, so no lookup by name is needed.
                If ctl.Name = "value" Then
                    ip = CType(ctl.Tag, IndicatorParameter)
                    ip.Value = ctl.Text
                End If
            Next
        Next
    End Sub

    Public Function CreateParamPanel(ByVal Param As IndicatorParameter) As Panel
        ' Private parameters get no row, and the function then returns Nothing.
        If Not Param.IsPrivate Then
            Try
                ' Layout is suspended while the row is built, and the Finally block resumes it
                ' even if building throws.
                Me.SuspendLayout()
                Dim lbl As New Label
                With lbl
                    .Name = "lbl" & Param.Name
                    .Text = Param.Description
                    .Location = New Point(8, 8)
                    .Size = New Size(120, 16)
                    .TextAlign = ContentAlignment.MiddleRight
                End With
                Dim ctlValue As Control
                ' A missing or empty range gives a free-entry textbox limited to six characters
                ' with a digit-only key filter. Otherwise a fixed drop-down list offers only the
                ' range values.
                If Param.ValueRange Is Nothing OrElse Param.ValueRange.Length = 0 Then
                    Dim txtValue As New TextBox
                    With txtValue
                        .Name = "value"
                        .Location = New Point(140, 4)
                        .Size = New Size(144, 20)
                        .Text = Param.Value
                        .Tag = Param
                        .MaxLength = 6
                        AddHandler .KeyPress, AddressOf ShareLibrary.DigitOnly_KeyPress
                    End With
                    ctlValue = txtValue
                Else
                    Dim cbo As New ComboBox
                    With cbo
                        .Name = "value"
                        .Location = New Point(140, 4)
                        .Size = New Size(144, 20)
                        Dim v As String
                        For Each v In Param.ValueRange
                            .Items.Add(v)
                        Next
                        ' If Param.Value is not among the items, the list starts with no
                        ' selection.
                        .SelectedItem = Param.Value
                        .DropDownStyle = ComboBoxStyle.DropDownList
                        .Tag = Param
                    End With
                    ctlValue = cbo
                End If
                Dim pnl As New Panel()
                With pnl
                    .Name = "pnl" & Param.Name
                    .Location = New Point(0, 0)
                    .Size = New Size(284, 28)
                    ' Top docking stretches each row to the panel's width and stacks the rows, so
                    ' the Location set above has no effect.
                    .Dock = DockStyle.Top
                    .Controls.Add(lbl)
                    .Controls.Add(ctlValue)
                End With
                Return pnl
            Finally
                Me.ResumeLayout()
            End Try
        End If
    End Function
End Class
