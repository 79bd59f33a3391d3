' Stand-in for the commercial C1.Win.C1FlexGrid grid control (not to be had here): a control that
' holds, draws and edits cells, with only the members the program calls.
Imports System.ComponentModel
Imports System.IO

Namespace C1.Win.C1FlexGrid.Util.BaseControls
    Public Enum BorderStyleEnum
        None
        FixedSingle
        Fixed3D
    End Enum
End Namespace

Namespace C1.Win.C1FlexGrid
    Public Enum AllowDraggingEnum : None : Columns : Rows : Both : End Enum
    Public Enum AllowResizingEnum : None : Columns : Rows : Both : End Enum
    Public Enum DisplayEnum : TextOnly : ImageOnly : Stack : Overlay : End Enum
    Public Enum DropModeEnum : None : Manual : Automatic : End Enum
    Public Enum EditFlags : None = 0 : End Enum
    Public Enum FileFlags : None = 0 : End Enum
    Public Enum FileFormatEnum : TextComma = 0 : TextTab = 1 : TextCustom = 2 : Binary = 3 : Excel = 4 : End Enum
    Public Enum FocusRectEnum : None : Light : Heavy : End Enum
    Public Enum HighLightEnum : Never : Always : WithFocus : End Enum
    Public Enum ImageAlignEnum : LeftCenter : CenterCenter : End Enum
    Public Enum KeyActionEnum : None : MoveDown : End Enum
    Public Enum SelectionModeEnum : [Default] : Cell : CellRange : Row : RowRange : End Enum
    Public Enum ShowThemedHeadersEnum : None : Columns : Rows : Both : End Enum
    Public Enum SortFlags : None = 0 : Ascending = 1 : Descending = 2 : End Enum
    Public Enum TextAlignEnum : LeftCenter : CenterCenter : End Enum

    Public Class RowColEventArgs
        Inherits EventArgs
        Public ReadOnly Row As Integer, Col As Integer
        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            Me.Row = row : Me.Col = col
        End Sub
    End Class

    Public Class CellStyle
        Public Name As String
        Public BackColor As Color = Color.Empty
        Public ForeColor As Color = Color.Empty
        Public Font As Font
        Public DataType As Type
        Public ImageAlign As ImageAlignEnum
        Public TextAlign As TextAlignEnum
        Public ComboList As String
        Public Trimming As StringTrimming
        Public Display As DisplayEnum
    End Class

    Public Class CellStyleCollection
        Private ReadOnly Items As New Dictionary(Of String, CellStyle)(StringComparer.OrdinalIgnoreCase)
        Public Function Add(ByVal name As String) As CellStyle
            If Not Items.ContainsKey(name) Then Items(name) = New CellStyle With {.Name = name}
            Return Items(name)
        End Function
        Default Public ReadOnly Property Item(ByVal name As String) As CellStyle
            Get
                Return Add(name)
            End Get
        End Property
        Public ReadOnly Property Normal As CellStyle
            Get
                Return Add("Normal")
            End Get
        End Property
        Public ReadOnly Property Highlight As CellStyle
            Get
                Return Add("Highlight")
            End Get
        End Property
        Public ReadOnly Property NewRow As CellStyle
            Get
                Return Add("NewRow")
            End Get
        End Property
    End Class

    Friend Class Cell
        Public Value As Object
        Public Style As CellStyle
        Public Image As Image
    End Class

    Public Class Row
        Friend ReadOnly Cells As New List(Of Cell)
        Friend Grid As C1FlexGrid
        Public Height As Integer = -1
        Public AllowEditing As Boolean = True
        Private mVisible As Boolean = True
        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                mVisible = value : Grid.Changed()
            End Set
        End Property
    End Class

    Public Class Column
        Friend Grid As C1FlexGrid
        Public Width As Integer = -1
        Public AllowEditing As Boolean = True
        Public Visible As Boolean = True
        ' Moves this column, with its cells, to position index.
        Public Sub Move(ByVal index As Integer)
            Dim from As Integer = Grid.Cols.Items.IndexOf(Me)
            Grid.Cols.Items.RemoveAt(from) : Grid.Cols.Items.Insert(index, Me)
            For Each r As Row In Grid.Rows.Items
                Dim c As Cell = r.Cells(from)
                r.Cells.RemoveAt(from) : r.Cells.Insert(index, c)
            Next
            Grid.Changed()
        End Sub
    End Class

    Public Class RowCollection
        Friend ReadOnly Items As New List(Of Row)
        Friend Grid As C1FlexGrid
        Public Fixed As Integer = 1
        Public DefaultSize As Integer = 17
        Public MinSize As Integer
        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                Return Items(index)
            End Get
        End Property
        Public Property Count As Integer
            Get
                Return Items.Count
            End Get
            Set(ByVal value As Integer)
                While Items.Count > value : Items.RemoveAt(Items.Count - 1) : End While
                While Items.Count < value : Items.Add(Grid.NewRow()) : End While
                Grid.Changed()
            End Set
        End Property
    End Class

    Public Class ColumnCollection
        Friend ReadOnly Items As New List(Of Column)
        Friend Grid As C1FlexGrid
        Public Fixed As Integer = 1
        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Return Items(index)
            End Get
        End Property
        Public Property Count As Integer
            Get
                Return Items.Count
            End Get
            Set(ByVal value As Integer)
                While Items.Count > value
                    Items.RemoveAt(Items.Count - 1)
                    For Each r As Row In Grid.Rows.Items : r.Cells.RemoveAt(r.Cells.Count - 1) : Next
                End While
                While Items.Count < value
                    Items.Add(New Column With {.Grid = Grid})
                    For Each r As Row In Grid.Rows.Items : r.Cells.Add(New Cell) : Next
                End While
                Grid.Changed()
            End Set
        End Property
    End Class

    Public Class CellRange
        Private ReadOnly Grid As C1FlexGrid
        Public ReadOnly TopRow As Integer, LeftCol As Integer, BottomRow As Integer, RightCol As Integer
        Friend Sub New(ByVal grid As C1FlexGrid, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer)
            Me.Grid = grid
            TopRow = Math.Min(r1, r2) : BottomRow = Math.Max(r1, r2) : LeftCol = Math.Min(c1, c2) : RightCol = Math.Max(c1, c2)
        End Sub
        Public WriteOnly Property Style As CellStyle
            Set(ByVal value As CellStyle)
                For r As Integer = TopRow To BottomRow
                    For c As Integer = LeftCol To RightCol : Grid.SetCellStyle(r, c, value) : Next
                Next
            End Set
        End Property
    End Class

    Public Class C1FlexGrid
        Inherits ScrollableControl
        Implements ISupportInitialize

        Public ReadOnly Rows As New RowCollection
        Public ReadOnly Cols As New ColumnCollection
        Public ReadOnly Styles As New CellStyleCollection
        Public Event AfterEdit As EventHandler(Of RowColEventArgs)
        Public AllowEditing As Boolean = True
        Public ExtendLastCol As Boolean
        Public SelectionMode As SelectionModeEnum
        Public AllowDragging As AllowDraggingEnum
        Public AllowResizing As AllowResizingEnum
        Public BorderStyle As Util.BaseControls.BorderStyleEnum
        Public EditOptions As EditFlags
        Public FocusRect As FocusRectEnum
        Public HighLight As HighLightEnum = HighLightEnum.Always
        Public KeyActionEnter As KeyActionEnum
        Public ShowSort As Boolean
        Public ShowThemedHeaders As ShowThemedHeadersEnum
        Public StyleInfo As String
        Public ScrollBars As ScrollBars
        Public AutoEllipsis As Boolean
        Private mRow As Integer = -1, mCol As Integer = -1, mRowSel As Integer = -1, mColSel As Integer = -1
        Private mRedraw As Boolean = True
        Private Editor As Control

        Public Sub New()
            Rows.Grid = Me : Cols.Grid = Me
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
            AutoScroll = True
            Cols.Count = 10 : Rows.Count = 50
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Changed()
        End Sub

        Friend Function NewRow() As Row
            Dim r As New Row With {.Grid = Me}
            For i As Integer = 1 To Cols.Count : r.Cells.Add(New Cell) : Next
            Return r
        End Function

        Default Public Property Item(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                Return Rows(row).Cells(col).Value
            End Get
            Set(ByVal value As Object)
                Rows(row).Cells(col).Value = value : Changed()
            End Set
        End Property

        Public Property DropMode As DropModeEnum
            Get
                Return If(AllowDrop, DropModeEnum.Manual, DropModeEnum.None)
            End Get
            Set(ByVal value As DropModeEnum)
                AllowDrop = value <> DropModeEnum.None
            End Set
        End Property

        ' On Windows a drag that enters a control gets its DragOver at once, and the program sets
        ' the drop effect there; Mono takes an XDND drop only if the effect was set on entry.
        Protected Overrides Sub OnDragEnter(ByVal drgevent As DragEventArgs)
            MyBase.OnDragEnter(drgevent)
            OnDragOver(drgevent)
        End Sub

        ' Windows lets the program pick any effect the source allows; an X11 drag offers one action
        ' (mostly Copy) and Mono refuses any other, so an effect the program takes becomes that one.
        Protected Overrides Sub OnDragOver(ByVal drgevent As DragEventArgs)
            MyBase.OnDragOver(drgevent)
            If drgevent.Effect <> DragDropEffects.None AndAlso (drgevent.Effect And drgevent.AllowedEffect) = 0 Then drgevent.Effect = drgevent.AllowedEffect
        End Sub

        Public Property Redraw As Boolean
            Get
                Return mRedraw
            End Get
            Set(ByVal value As Boolean)
                mRedraw = value : Changed()
            End Set
        End Property

        Public Property ScrollPosition As Point
            Get
                Return AutoScrollPosition
            End Get
            Set(ByVal value As Point)
                AutoScrollPosition = New Point(-value.X, -value.Y)
            End Set
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return mRow
            End Get
        End Property
        Public ReadOnly Property Col As Integer
            Get
                Return mCol
            End Get
        End Property
        Public Property RowSel As Integer
            Get
                Return mRowSel
            End Get
            Set(ByVal value As Integer)
                mRowSel = value : Changed()
            End Set
        End Property
        Public ReadOnly Property ColSel As Integer
            Get
                Return mColSel
            End Get
        End Property
        Public ReadOnly Property Selection As CellRange
            Get
                Return New CellRange(Me, mRow, mCol, mRowSel, mColSel)
            End Get
        End Property

        Public Sub [Select](ByVal row As Integer, ByVal col As Integer, ByVal rowSel As Integer, ByVal colSel As Integer, ByVal show As Boolean)
            mRow = row : mCol = col : mRowSel = rowSel : mColSel = colSel
            Changed()
        End Sub

        Public Sub SetCellStyle(ByVal row As Integer, ByVal col As Integer, ByVal style As Object)
            Rows(row).Cells(col).Style = If(TypeOf style Is CellStyle, style, Styles(CStr(style)))
            Changed()
        End Sub
        Public Function GetCellStyle(ByVal row As Integer, ByVal col As Integer) As CellStyle
            Return Rows(row).Cells(col).Style
        End Function
        Public Sub SetCellImage(ByVal row As Integer, ByVal col As Integer, ByVal image As Image)
            Rows(row).Cells(col).Image = image : Changed()
        End Sub
        Public Function GetCellRange(ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer) As CellRange
            Return New CellRange(Me, r1, c1, r2, c2)
        End Function

        ' Adds a row at the end whose cells, from column 0 on, take the tab-separated parts of text.
        Public Sub AddItem(ByVal text As String)
            Dim r As Row = NewRow()
            Dim parts() As String = text.Split(ControlChars.Tab)
            For i As Integer = 0 To Math.Min(parts.Length, Cols.Count) - 1 : r.Cells(i).Value = parts(i) : Next
            Rows.Items.Add(r) : Changed()
        End Sub
        Public Sub RemoveItem(ByVal index As Integer)
            Rows.Items.RemoveAt(index) : Changed()
        End Sub
        ' Clears the contents, styles and images of every cell; rows and columns stay.
        Public Sub Clear()
            For Each r As Row In Rows.Items
                For Each c As Cell In r.Cells : c.Value = Nothing : c.Style = Nothing : c.Image = Nothing : Next
            Next
            Changed()
        End Sub

        Public Sub Sort(ByVal order As SortFlags, ByVal col As Integer)
            Dim body As List(Of Row) = Rows.Items.GetRange(Rows.Fixed, Rows.Count - Rows.Fixed)
            Dim sorted = body.OrderBy(Function(r) CStr(If(r.Cells(col).Value, ""))).ToList()
            If order = SortFlags.Descending Then sorted.Reverse()
            Rows.Items.RemoveRange(Rows.Fixed, body.Count) : Rows.Items.AddRange(sorted)
            Changed()
        End Sub

        Public Sub AutoSizeCol(ByVal col As Integer)
            Dim w As Integer = 20
            For Each r As Row In Rows.Items
                w = Math.Max(w, TextRenderer.MeasureText(CStr(If(r.Cells(col).Value, "")), Font).Width + 6)
            Next
            Cols(col).Width = w : Changed()
        End Sub

        ' Writes every cell's value to file: rows, columns, then per cell a kind (0 none, 1 text,
        ' 2 Boolean) and the value. All formats are written the same way.
        Public Sub SaveGrid(ByVal fileName As String, Optional ByVal format As FileFormatEnum = FileFormatEnum.Binary, Optional ByVal flags As FileFlags = FileFlags.None)
            Using w As New BinaryWriter(File.Create(fileName))
                w.Write(Rows.Count) : w.Write(Cols.Count)
                For Each r As Row In Rows.Items
                    For Each c As Cell In r.Cells
                        If c.Value Is Nothing Then
                            w.Write(CByte(0))
                        ElseIf TypeOf c.Value Is Boolean Then
                            w.Write(CByte(2)) : w.Write(CBool(c.Value))
                        Else
                            w.Write(CByte(1)) : w.Write(CStr(c.Value))
                        End If
                    Next
                Next
            End Using
        End Sub

        ' Reads back what SaveGrid wrote; the grid takes the file's rows, columns and values.
        Public Sub LoadGrid(ByVal fileName As String, Optional ByVal format As FileFormatEnum = FileFormatEnum.Binary, Optional ByVal flags As FileFlags = FileFlags.None)
            Using rd As New BinaryReader(File.OpenRead(fileName))
                Dim nRows As Integer = rd.ReadInt32(), nCols As Integer = rd.ReadInt32()
                Rows.Items.Clear() : Cols.Count = nCols : Rows.Count = nRows
                For Each r As Row In Rows.Items
                    For Each c As Cell In r.Cells
                        Select Case rd.ReadByte()
                            Case 1 : c.Value = rd.ReadString()
                            Case 2 : c.Value = rd.ReadBoolean()
                        End Select
                    Next
                Next
            End Using
            Changed()
        End Sub

        Friend Sub Changed()
            If Not mRedraw Then Return
            Dim w As Integer = 0, h As Integer = 0
            For i As Integer = 0 To Cols.Count - 1 : w += ColWidth(i) : Next
            For i As Integer = 0 To Rows.Count - 1 : h += RowHeight(i) : Next
            AutoScrollMinSize = New Size(If(ExtendLastCol, 0, w), h)
            Invalidate()
        End Sub

        Private Function ColWidth(ByVal c As Integer) As Integer
            If Not Cols(c).Visible Then Return 0
            Return If(Cols(c).Width < 0, 100, Cols(c).Width)
        End Function
        Private Function RowHeight(ByVal r As Integer) As Integer
            If Not Rows(r).Visible Then Return 0
            Return Math.Max(If(Rows(r).Height < 0, Rows.DefaultSize, Rows(r).Height), Rows.MinSize)
        End Function

        Private Function CellBounds(ByVal row As Integer, ByVal col As Integer) As Rectangle
            Dim x As Integer = AutoScrollPosition.X, y As Integer = AutoScrollPosition.Y
            For i As Integer = 0 To col - 1 : x += ColWidth(i) : Next
            For i As Integer = 0 To row - 1 : y += RowHeight(i) : Next
            Dim w As Integer = ColWidth(col)
            If ExtendLastCol AndAlso col = Cols.Count - 1 Then w = Math.Max(w, ClientSize.Width - x)
            Return New Rectangle(x, y, w, RowHeight(row))
        End Function

        Private Function IsSelected(ByVal row As Integer, ByVal col As Integer) As Boolean
            If HighLight = HighLightEnum.Never OrElse mRow < 0 OrElse row < Rows.Fixed Then Return False
            Dim sel As CellRange = Selection
            If row < sel.TopRow OrElse row > sel.BottomRow Then Return False
            Return SelectionMode = SelectionModeEnum.Row OrElse SelectionMode = SelectionModeEnum.RowRange OrElse (col >= sel.LeftCol AndAlso col <= sel.RightCol)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not mRedraw Then Return
            For r As Integer = 0 To Rows.Count - 1
                If Not Rows(r).Visible Then Continue For
                For c As Integer = 0 To Cols.Count - 1
                    If Not Cols(c).Visible Then Continue For
                    Dim b As Rectangle = CellBounds(r, c)
                    If b.Height <= 0 OrElse Not b.IntersectsWith(e.ClipRectangle) Then Continue For
                    Dim cell As Cell = Rows(r).Cells(c)
                    Dim st As CellStyle = If(cell.Style, Styles.Normal)
                    Dim back As Color = If(st.BackColor.IsEmpty, If(r < Rows.Fixed, SystemColors.Control, BackColor), st.BackColor)
                    If IsSelected(r, c) Then back = If(Styles.Highlight.BackColor.IsEmpty, SystemColors.Highlight, Styles.Highlight.BackColor)
                    If back.A > 0 Then Using br As New SolidBrush(back) : e.Graphics.FillRectangle(br, b) : End Using
                    e.Graphics.DrawRectangle(Pens.DarkGray, b.X, b.Y, b.Width - 1, b.Height - 1)
                    Dim textBox As Rectangle = b
                    If cell.Image IsNot Nothing Then
                        Dim img As Rectangle = New Rectangle(b.X, b.Y, Math.Min(cell.Image.Width, b.Width), Math.Min(cell.Image.Height, b.Height))
                        If st.ImageAlign = ImageAlignEnum.CenterCenter Then img.Offset((b.Width - img.Width) \ 2, (b.Height - img.Height) \ 2) Else img.Offset(0, (b.Height - img.Height) \ 2)
                        e.Graphics.DrawImage(cell.Image, img)
                        textBox = New Rectangle(img.Right, b.Y, b.Right - img.Right, b.Height)
                    End If
                    If st.Display = DisplayEnum.ImageOnly AndAlso cell.Image IsNot Nothing Then Continue For
                    If st.DataType Is GetType(Boolean) Then
                        ControlPaint.DrawCheckBox(e.Graphics, textBox.X + 2, textBox.Y + (textBox.Height - 13) \ 2, 13, 13, If(IsTrue(cell.Value), ButtonState.Checked, ButtonState.Normal))
                    ElseIf cell.Value IsNot Nothing Then
                        Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or If(st.TextAlign = TextAlignEnum.CenterCenter, TextFormatFlags.HorizontalCenter, TextFormatFlags.Left)
                        TextRenderer.DrawText(e.Graphics, CStr(cell.Value), If(st.Font, Font), textBox, If(st.ForeColor.IsEmpty, ForeColor, st.ForeColor), flags)
                    End If
                Next
            Next
        End Sub

        Private Shared Function IsTrue(ByVal value As Object) As Boolean
            Dim b As Boolean
            Return value IsNot Nothing AndAlso Boolean.TryParse(CStr(value), b) AndAlso b
        End Function

        Private Function HitTest(ByVal p As Point, ByRef row As Integer, ByRef col As Integer) As Boolean
            For r As Integer = 0 To Rows.Count - 1
                For c As Integer = 0 To Cols.Count - 1
                    If CellBounds(r, c).Contains(p) AndAlso Rows(r).Visible AndAlso Cols(c).Visible Then row = r : col = c : Return True
                Next
            Next
            Return False
        End Function

        ' A click selects the cell; on an editable cell a check box toggles at once, a ComboList
        ' opens a drop-down and other cells a text box; AfterEdit follows the change.
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            EndEdit()
            Dim r As Integer, c As Integer
            If HitTest(e.Location, r, c) Then
                [Select](r, c, r, c, True)
                If e.Button = MouseButtons.Left AndAlso AllowEditing AndAlso r >= Rows.Fixed AndAlso Rows(r).AllowEditing AndAlso Cols(c).AllowEditing Then StartEdit(r, c)
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Private Sub StartEdit(ByVal r As Integer, ByVal c As Integer)
            Dim st As CellStyle = If(Rows(r).Cells(c).Style, Styles.Normal)
            If st.DataType Is GetType(Boolean) Then
                Me(r, c) = Not IsTrue(Me(r, c))
                RaiseEvent AfterEdit(Me, New RowColEventArgs(r, c))
                Return
            End If
            If Not String.IsNullOrEmpty(st.ComboList) Then
                Dim combo As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
                combo.Items.AddRange(st.ComboList.Split("|"c))
                combo.SelectedItem = CStr(Me(r, c))
                AddHandler combo.SelectionChangeCommitted, Sub() EndEdit()
                Editor = combo
            ElseIf Rows(r).Cells(c).Image Is Nothing Then
                Editor = New TextBox With {.Text = CStr(Me(r, c))}
                AddHandler Editor.KeyDown, Sub(s, k) If k.KeyCode = Keys.Enter Then EndEdit()
            Else
                Return
            End If
            Editor.Bounds = CellBounds(r, c) : Editor.Tag = New Point(r, c)
            Controls.Add(Editor) : Editor.Focus()
            If TypeOf Editor Is ComboBox Then DirectCast(Editor, ComboBox).DroppedDown = True
        End Sub

        Private Sub EndEdit()
            If Editor Is Nothing Then Return
            Dim ed As Control = Editor, at As Point = CType(Editor.Tag, Point)
            Editor = Nothing
            Dim value As String = If(TypeOf ed Is ComboBox, CStr(DirectCast(ed, ComboBox).SelectedItem), ed.Text)
            Controls.Remove(ed) : ed.Dispose()
            If value IsNot Nothing AndAlso value <> CStr(Me(at.X, at.Y)) Then
                Me(at.X, at.Y) = value
                RaiseEvent AfterEdit(Me, New RowColEventArgs(at.X, at.Y))
            End If
        End Sub
    End Class
End Namespace
