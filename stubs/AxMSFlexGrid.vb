' Stand-in for the MSFlexGrid ActiveX control (AxMSFlexGridLib.AxMSFlexGrid), which needs COM.
' It holds Rows x Cols cell texts, draws them as 72 x 18 pixel cells with row 0 shaded as the
' header, and raises LeaveCell and ClickEvent for a click on a cell below row 0. Only the members
' the program uses are here.
Namespace AxMSFlexGridLib

    Public Class AxMSFlexGrid
        Inherits System.Windows.Forms.Control

        Private Const CellWidth As Integer = 72
        Private Const CellHeight As Integer = 18
        ''' <summary>
        ''' The grid starts with one row and one column in this stub, unlike MSFlexGrid, which
        ''' starts with two rows and two columns. Row and Col are reached only after Rows and Cols
        ''' are set.
        ''' </summary>
        Private cells(0, 0) As String

        Public Event ClickEvent As System.EventHandler
        Public Event LeaveCell As System.EventHandler

        Public Sub New()
            SetStyle(System.Windows.Forms.ControlStyles.ResizeRedraw Or System.Windows.Forms.ControlStyles.OptimizedDoubleBuffer, True)
            BackColor = System.Drawing.Color.White
        End Sub

        Public Property Row As Integer
        Public Property Col As Integer

        Public Property Rows As Integer
            Get
                Return cells.GetLength(0)
            End Get
            Set(ByVal value As Integer)
                Dim grown(value - 1, Cols - 1) As String
                For r As Integer = 0 To System.Math.Min(value, Rows) - 1
                    For c As Integer = 0 To Cols - 1
                        grown(r, c) = cells(r, c)
                    Next
                Next
                cells = grown
                Invalidate()
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return cells.GetLength(1)
            End Get
            Set(ByVal value As Integer)
                ReDim Preserve cells(Rows - 1, value - 1)
                Invalidate()
            End Set
        End Property

        ' The text of the current cell (Row, Col).
        Public Shadows Property Text As String
            Get
                Return If(cells(Row, Col), "")
            End Get
            Set(ByVal value As String)
                cells(Row, Col) = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim r As Integer = e.Y \ CellHeight
            Dim c As Integer = e.X \ CellWidth
            If r < 1 Or r >= Rows Or c >= Cols Then Exit Sub
            RaiseEvent LeaveCell(Me, System.EventArgs.Empty)
            Row = r
            Col = c
            RaiseEvent ClickEvent(Me, System.EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            For r As Integer = 0 To Rows - 1
                For c As Integer = 0 To Cols - 1
                    Dim box As New System.Drawing.Rectangle(c * CellWidth, r * CellHeight, CellWidth - 1, CellHeight - 1)
                    If r = 0 Then e.Graphics.FillRectangle(System.Drawing.SystemBrushes.Control, box)
                    e.Graphics.DrawRectangle(System.Drawing.Pens.Gray, box)
                    System.Windows.Forms.TextRenderer.DrawText(e.Graphics, cells(r, c), Font, box, ForeColor, System.Windows.Forms.TextFormatFlags.VerticalCenter)
                Next
            Next
        End Sub
    End Class

End Namespace
