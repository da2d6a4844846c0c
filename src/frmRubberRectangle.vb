Imports System.Drawing.Drawing2D, System.Drawing.Text, System.Runtime.InteropServices

Partial Public Class frmRubberRectangle
    Dim _Selection As Rectangle = Rectangle.Empty
    ''' <summary>
    ''' Frame in screen coordinates. During a free drag its Width or Height can be negative;
    ''' Rectangle and CheckRect turn it into a copy with positive size.
    ''' </summary>
    Public _Rectangle As Drawing.Rectangle
    ''' <summary>
    ''' Drag start point, kept as a Size so that it can be subtracted from MousePosition.
    ''' </summary>
    Dim _anchor As Drawing.Size

    ''' <summary>
    ''' At 0x0, which equals Nothing, the form uses the free drag. Any other size makes Load start
    ''' the fixed-size frame instead.
    ''' </summary>
    Public FixedSize As New Drawing.Size

    Dim txRubberLeftMouse As String = "Rubberband darf nur bei gedrückter linker Maustaste gestartet werden"


    Private Sub frmRubberRectangle_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Escape and Enter end the same way, storing the normalized current rectangle before
        ' closing.
        If e.KeyCode = Keys.Escape _
        Or e.KeyCode = Keys.Enter Then
            Complete()
        End If
    End Sub

    Private Sub frmRubberRectangle_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Cursor = Cursors.Cross


        ' Comparing a Size structure with Nothing tests for its default 0x0 value.
        If Me.FixedSize = Nothing Then
            'muss nix machen

        Else
            StartFixed()
        End If
    End Sub

    ''' <summary>
    ''' A frame of FixedSize follows the mouse until a button is released.
    ''' </summary>
    Private Sub StartFixed()
        ' The frame starts at the cursor with FixedSize and is drawn once before any mouse move.
        Me._Rectangle = New Drawing.Rectangle(MousePosition, Me.FixedSize)
        Me.DrawRect()
        AddHandler Me.MouseMove, AddressOf ctl_MouseMoveFixed
        AddHandler Me.MouseUp, AddressOf ctl_MouseUp2
    End Sub

    ''' <summary>
    ''' The free drag starts at the mouse, the anchor, and ends when the button is released.
    ''' </summary>
    Private Sub frmRubberRectangle_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' In fixed-size mode, presses are handled by the handlers that StartFixed attached.
        If Not Me.FixedSize = Nothing Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me._anchor = New Drawing.Size(MousePosition)
            Me._Rectangle = New Drawing.Rectangle(MousePosition, Drawing.Size.Empty)
            AddHandler Me.MouseMove, AddressOf ctl_MouseMove
            AddHandler Me.MouseUp, AddressOf ctl_MouseUp
        Else
            MsgBox(txRubberLeftMouse, MsgBoxStyle.SystemModal)
        End If
    End Sub

    Private Sub Complete()
        Me._Rectangle = Me.CheckRect
        ClearSelection()
        Me.Close()
    End Sub


    Private Sub CompleteShort()
        ClearSelection()
        Me.Close()
    End Sub

    Private Sub ClearSelection()
        Me.Invalidate(_Selection)
        _Selection = Rectangle.Empty
    End Sub

    Public ReadOnly Property Rectangle As Drawing.Rectangle
        Get
            ' Works on a copy, so _Rectangle keeps its signed size. For example, X=100 and
            ' Width=-30 gives X=70 and Width=30.
            Dim rect As Drawing.Rectangle = Me._Rectangle
            With rect
                If .Width < 0 Then
                    .X += .Width
                    .Width = -.Width
                End If
                If .Height < 0 Then
                    .Y += .Height
                    .Height = -.Height
                End If
                Return rect
            End With
        End Get
    End Property

    Private Function CheckRect() As Drawing.Rectangle
        Dim rect As Drawing.Rectangle = Me._Rectangle
        With rect
            Dim unten As Double = .Bottom
            Dim oben As Double = .Top
            Dim links As Double = .Left
            Dim rechts As Double = .Right

            ' Example: X=100, Width=-30 gives Left 100 and Right 70, so X becomes 70 and Width
            ' becomes 30.
            If rechts < links Then .X = rechts
            If oben > unten Then .Y = unten

            .Width = Math.Abs(rechts - links)
            .Height = Math.Abs(unten - oben)

            Return rect
        End With
    End Function

    Private Sub ctl_MouseMoveFixed(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' DrawReversibleFrame inverts screen pixels, so drawing the same frame again erases it.
        ' The old frame is erased before the move and the new one is drawn after.
        Me.DrawRect()
        Me._Rectangle.Location = MousePosition
        Me.DrawRect()
    End Sub

    Private Sub ctl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.DrawRect()
        Me.Hide()
        ' Dragging from (200,200) to (150,260) gives a size of (-50,60). This negative width is
        ' later folded back by CheckRect.
        Me._Rectangle.Size = New Drawing.Size(MousePosition - Me._anchor)
        Me.Show()
        Me.DrawRect()
    End Sub

    Private Sub ctl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Erases the last frame before closing, because an inverted frame is not removed by
        ' repainting.
        Me.DrawRect()
        With DirectCast(sender, Control)
            RemoveHandler .MouseMove, AddressOf ctl_MouseMove
            RemoveHandler .MouseUp, AddressOf ctl_MouseUp
        End With
        Complete()
    End Sub

    Private Sub ctl_MouseUp2(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.DrawRect()
        Me.Hide()
        With DirectCast(sender, Control)
            RemoveHandler .MouseMove, AddressOf ctl_MouseMove
            RemoveHandler .MouseUp, AddressOf ctl_MouseUp2
        End With
        CompleteShort()
    End Sub

    Private Sub DrawRect()
        ' The rectangle is given in screen coordinates, matching MousePosition.
        ControlPaint.DrawReversibleFrame(Me._Rectangle, Color.Yellow, Windows.Forms.FrameStyle.Dashed)
    End Sub

End Class
