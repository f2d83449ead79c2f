' Stand-in for the SPCControls library of the sheets' shared controls: SPCNavBar (the bottom bar of
' Back, Home, Save, Help, Next and Finish buttons), DataGridHeader (a row of header cells drawn
' over the columns of a grid) and ReadonlyColumn (a grid text column that cannot be edited).
Option Strict Off
Option Explicit On

Namespace SPCControls

    Public Class SPCNavBar
        Inherits UserControl

        Public Event BackClicked As EventHandler
        Public Event HomeClicked As EventHandler
        Public Event SaveClicked As EventHandler
        Public Event HelpClicked As EventHandler
        Public Event NextClicked As EventHandler
        Public Event FinishClicked As EventHandler

        Private cmdBack As Button = MakeButton("< &Back", 0)
        Private cmdHome As Button = MakeButton("&Home", 1)
        Private cmdSave As Button = MakeButton("&Save", 2)
        Private cmdHelp As Button = MakeButton("He&lp", 3)
        Private cmdNext As Button = MakeButton("&Next >", 4)
        Private cmdFinish As Button = MakeButton("&Finish", 5)

        Public Sub New()
            AddHandler cmdBack.Click, Sub(s, e) RaiseEvent BackClicked(Me, e)
            AddHandler cmdHome.Click, Sub(s, e) RaiseEvent HomeClicked(Me, e)
            AddHandler cmdSave.Click, Sub(s, e) RaiseEvent SaveClicked(Me, e)
            AddHandler cmdHelp.Click, Sub(s, e) RaiseEvent HelpClicked(Me, e)
            AddHandler cmdNext.Click, Sub(s, e) RaiseEvent NextClicked(Me, e)
            AddHandler cmdFinish.Click, Sub(s, e) RaiseEvent FinishClicked(Me, e)
            Me.Height = 41
        End Sub

        Private Function MakeButton(ByVal sText As String, ByVal iPos As Integer) As Button
            Dim cmd As New Button With {.Text = sText, .Name = "cmd" & iPos, .Size = New Size(96, 28), .Location = New Point(8 + iPos * 102, 6), .TabIndex = iPos}
            Me.Controls.Add(cmd)
            Return cmd
        End Function

        Public Property BackEnabled() As Boolean
            Get
                Return cmdBack.Enabled
            End Get
            Set(ByVal Value As Boolean)
                cmdBack.Enabled = Value
            End Set
        End Property

        Public Property HomeEnabled() As Boolean
            Get
                Return cmdHome.Enabled
            End Get
            Set(ByVal Value As Boolean)
                cmdHome.Enabled = Value
            End Set
        End Property

        Public Property SaveEnabled() As Boolean
            Get
                Return cmdSave.Enabled
            End Get
            Set(ByVal Value As Boolean)
                cmdSave.Enabled = Value
            End Set
        End Property

        Public Property HelpEnabled() As Boolean
            Get
                Return cmdHelp.Enabled
            End Get
            Set(ByVal Value As Boolean)
                cmdHelp.Enabled = Value
            End Set
        End Property

        Public Property NextEnabled() As Boolean
            Get
                Return cmdNext.Enabled
            End Get
            Set(ByVal Value As Boolean)
                cmdNext.Enabled = Value
            End Set
        End Property

        Public Property FinishEnabled() As Boolean
            Get
                Return cmdFinish.Enabled
            End Get
            Set(ByVal Value As Boolean)
                cmdFinish.Enabled = Value
            End Set
        End Property
    End Class

    Public Class HeaderCell
        Public Text As String = ""
        Public ColSpan As Integer = 1
    End Class

    ''' <summary>
    ''' NumCells cells, each over ColSpan columns of Grid's first table style, left to right.
    ''' </summary>
    Public Class DataGridHeader
        Inherits Control

        Private m_Cells As New List(Of HeaderCell)
        Private m_Grid As DataGrid
        Public CellBorderStyle As Border3DStyle = Border3DStyle.RaisedInner
        Public TextAlign As ContentAlignment = ContentAlignment.MiddleCenter

        Public Property NumCells() As Integer
            Get
                Return m_Cells.Count
            End Get
            Set(ByVal Value As Integer)
                Do While m_Cells.Count < Value
                    m_Cells.Add(New HeaderCell)
                Loop
                If m_Cells.Count > Value Then m_Cells.RemoveRange(Value, m_Cells.Count - Value)
                Invalidate()
            End Set
        End Property

        Public ReadOnly Property Cells(ByVal i As Integer) As HeaderCell
            Get
                Return m_Cells(i)
            End Get
        End Property

        Public Property Grid() As DataGrid
            Get
                Return m_Grid
            End Get
            Set(ByVal Value As DataGrid)
                m_Grid = Value
                If m_Grid IsNot Nothing Then AddHandler m_Grid.Scroll, Sub(s, e) Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim x As Integer = 0
            Dim iCol As Integer = 0
            Dim cols As GridColumnStylesCollection = Nothing
            If m_Grid IsNot Nothing AndAlso m_Grid.TableStyles.Count > 0 Then cols = m_Grid.TableStyles(0).GridColumnStyles
            For Each c As HeaderCell In m_Cells
                Dim iWidth As Integer = 0
                For j As Integer = 0 To c.ColSpan - 1
                    iWidth += If(cols IsNot Nothing AndAlso iCol < cols.Count, cols(iCol).Width, 75)
                    iCol += 1
                Next
                Dim r As New Rectangle(x, 0, iWidth, Height)
                ControlPaint.DrawBorder3D(e.Graphics, r, CellBorderStyle)
                Dim fmt As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                Using br As New SolidBrush(ForeColor)
                    e.Graphics.DrawString(c.Text, Font, br, r, fmt)
                End Using
                x += iWidth
            Next
        End Sub
    End Class

    Public Class ReadonlyColumn
        Inherits DataGridTextBoxColumn

        Public BackColor As Color = Color.White

        Public Sub New()
            MyBase.New()
            [ReadOnly] = True
        End Sub

        ''' <summary>
        ''' The cell is never put into edit mode.
        ''' </summary>
        Protected Overloads Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
        End Sub

        Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
            Using br As New SolidBrush(BackColor)
                MyBase.Paint(g, bounds, source, rowNum, br, foreBrush, alignToRight)
            End Using
        End Sub
    End Class

End Namespace
