' Stops the mouse wheel from changing grid combo box values: the column sets a cell template, the
' cell's EditType points the grid at the editing control, and that control drops wheel messages.
Imports System.Windows.Forms

Public Class NotWheelDataGridViewComboBoxColumn
    Inherits DataGridViewComboBoxColumn

    Public Sub New()
        ' Cells added to this column are cloned from this template.
        CellTemplate = New NotWheelDataGridViewComboBoxCell()
    End Sub
End Class


Public Class NotWheelDataGridViewComboBoxCell
    Inherits DataGridViewComboBoxCell
    Public Overrides ReadOnly Property EditType() As System.Type
        Get
            Return GetType(NotWheelDataGridViewComboBoxEditControl)
        End Get
    End Property
End Class

Public Class NotWheelDataGridViewComboBoxEditControl
    Inherits DataGridViewComboBoxEditingControl

    Private Const WM_MOUSEWHEEL As Integer = &H20A

    <DebuggerStepThrough()> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Returning before the base WndProc swallows every wheel message, so the wheel never
        ' changes the selection.
        If m.Msg = WM_MOUSEWHEEL Then Return

        MyBase.WndProc(m)
    End Sub
End Class
