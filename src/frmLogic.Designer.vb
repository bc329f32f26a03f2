Option Strict On
Option Explicit On 

Partial Class frmLogic
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents mnuIndicators As System.Windows.Forms.ContextMenu
    Friend WithEvents cmbOperator As System.Windows.Forms.ComboBox
    Friend WithEvents txtStatementA As System.Windows.Forms.TextBox
    Friend WithEvents txtStatementB As System.Windows.Forms.TextBox
    Friend WithEvents cmbComparision As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmbOperator = New System.Windows.Forms.ComboBox
        Me.txtStatementA = New System.Windows.Forms.TextBox
        Me.mnuIndicators = New System.Windows.Forms.ContextMenu
        Me.txtStatementB = New System.Windows.Forms.TextBox
        Me.cmbComparision = New System.Windows.Forms.ComboBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmbOperator
        '
        Me.cmbOperator.DisplayMember = "23"
        Me.cmbOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOperator.Items.AddRange(New Object() {"AND", "OR"})
        Me.cmbOperator.Location = New System.Drawing.Point(8, 40)
        Me.cmbOperator.Name = "cmbOperator"
        Me.cmbOperator.Size = New System.Drawing.Size(52, 21)
        Me.cmbOperator.TabIndex = 3
        '
        'txtStatementA
        '
        Me.txtStatementA.ContextMenu = Me.mnuIndicators
        Me.txtStatementA.Location = New System.Drawing.Point(68, 40)
        Me.txtStatementA.Name = "txtStatementA"
        Me.txtStatementA.Size = New System.Drawing.Size(224, 20)
        Me.txtStatementA.TabIndex = 0
        Me.txtStatementA.Text = ""
        '
        'txtStatementB
        '
        Me.txtStatementB.ContextMenu = Me.mnuIndicators
        Me.txtStatementB.Location = New System.Drawing.Point(356, 40)
        Me.txtStatementB.Name = "txtStatementB"
        Me.txtStatementB.Size = New System.Drawing.Size(224, 20)
        Me.txtStatementB.TabIndex = 2
        Me.txtStatementB.Text = ""
        '
        'cmbComparision
        '
        Me.cmbComparision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbComparision.Items.AddRange(New Object() {"=", "!=", ">", ">=", "<", "<="})
        Me.cmbComparision.Location = New System.Drawing.Point(300, 40)
        Me.cmbComparision.Name = "cmbComparision"
        Me.cmbComparision.Size = New System.Drawing.Size(48, 21)
        Me.cmbComparision.TabIndex = 1
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(188, 88)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(296, 88)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "&Cancel"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Operator"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(144, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Statement A"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(292, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Comparision"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(428, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Statement B"
        '
        'frmLogic
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(590, 132)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cmbComparision)
        Me.Controls.Add(Me.txtStatementB)
        Me.Controls.Add(Me.txtStatementA)
        Me.Controls.Add(Me.cmbOperator)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogic"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmLogic"
        Me.ResumeLayout(False)

    End Sub

End Class
