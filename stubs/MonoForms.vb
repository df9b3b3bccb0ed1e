' Mono only, compiled into TellaNor off Windows beside the serial-port stand-in. It works around
' three ways Mono's Windows Forms part from Windows:
' - A dialog that ends ShowDialog by hiding itself (CommPortDialog, DataLog, StripChart, SaveAll and
'   Sensor do) leaves the forms it disabled for ShowDialog disabled, where Windows enables them
'   again. Once such a dialog is hidden, this enables those forms as Windows would.
' - Under X without a compositor, a window that uncovers part of the strip chart repaints only that
'   part, and DrawStripChart sizes the chart from the clip. The clip is widened to the whole box
'   before Form1's own Paint handler draws, as a composited Windows desktop repaints it.
' - DataGridView raises CellValueChanged whenever a cell's Value is set, where Windows raises it only
'   when the value changes; RampSoak.UpdateDisplay, which sets every cell from within that handler,
'   then never ends. RampSoak's handler is called here only on a change, as on Windows.
Imports System.Reflection

Partial Public Class Form1
    Private Shared ReadOnly DisabledByDialog As FieldInfo = GetType(Form).GetField("disabled_by_showdialog", BindingFlags.Instance Or BindingFlags.NonPublic)
    Private Shared ReadOnly DefaultInstances As FieldInfo() = GetType(My.MyProject.MyForms).GetFields()

    Private Sub Form1_MonoFixes(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler Application.Idle, AddressOf EnableAfterHiddenDialog
        RemoveHandler PictureBox2.Paint, AddressOf PictureBox2_Paint
        AddHandler PictureBox2.Paint, AddressOf PictureBox2_WholeClip
        AddHandler PictureBox2.Paint, AddressOf PictureBox2_Paint
    End Sub

    Private Sub PictureBox2_WholeClip(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        e.Graphics.SetClip(PictureBox2.ClientRectangle)
    End Sub

    Private Sub EnableAfterHiddenDialog(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each Field As FieldInfo In DefaultInstances
            Dim Dialog As Form = TryCast(Field.GetValue(My.Forms), Form)
            If Dialog Is Nothing OrElse Dialog.Visible OrElse Dialog.IsDisposed Then Continue For
            Dim Disabled As ArrayList = CType(DisabledByDialog.GetValue(Dialog), ArrayList)
            For Each Owner As Form In Disabled
                Owner.Enabled = True
            Next
            Disabled.Clear()
        Next
    End Sub
End Class

Partial Public Class RampSoak
    Private ReadOnly CellValues As New Dictionary(Of Point, Object)
    Private GridEventsOnChange As Boolean

    ' Handles MyBase events are joined before InitializeComponent, so this runs while it builds the form.
    Private Sub RampSoak_GridEventsOnChange(ByVal sender As Object, ByVal e As ControlEventArgs) Handles MyBase.ControlAdded
        If GridEventsOnChange OrElse DG Is Nothing Then Exit Sub
        GridEventsOnChange = True
        RemoveHandler DG.CellValueChanged, AddressOf DG_CellValueChanged
        AddHandler DG.CellValueChanged, AddressOf DG_CellValueChangedOnChange
    End Sub

    Private Sub DG_CellValueChangedOnChange(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            Dim Cell As New Point(e.ColumnIndex, e.RowIndex)
            Dim Previous As Object = Nothing
            Dim Value As Object = DG.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            CellValues.TryGetValue(Cell, Previous)
            If Object.Equals(Previous, Value) Then Exit Sub
            CellValues(Cell) = Value
        End If
        DG_CellValueChanged(sender, e)
    End Sub
End Class
