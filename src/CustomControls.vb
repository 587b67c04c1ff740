' Provides three owner-drawn WinForms controls: a panel that can draw a faint edge line, a text
' box built on that panel, and a label used as a divider line. The text box hides a zero-size
' TextBox that receives the keystrokes. It copies that TextBox's text into a field on every key
' event and paints the text, asterisks and a blinking caret itself. A 500 ms timer flips a caret
' flag, and the caret is painted only while the inner TextBox has focus. Each control's property
' setters repaint only in design mode; at runtime the next paint shows the change.
Imports System.Drawing.Drawing2D

#Region "Mainc"


Public Class PPNEW
    Inherits Panel

    'Inlines because easy on eyes
    Public _POsition As DrawPosition = PPNEW.DrawPosition.Bottom
    ''' <summary>
    ''' The edge line is drawn only when this is False, so with the default True the panel paints
    ''' nothing itself.
    ''' </summary>
    Public _CUSTOMLINE As Boolean = True


    Public Enum DrawPosition
        Top
        Bottom
        Both
    End Enum

    'Creat.
    Public Sub New()
        MyBase.New()
        ' Double buffering matters because subclasses repaint on every key event and timer tick.
        MyBase.DoubleBuffered = True
    End Sub

    'EDITOR-Position
    Public Property DRawPosition1() As DrawPosition
        Get
            Return Me._POsition

        End Get
        Set(Value As DrawPosition)
            Me._POsition = Value
            If Me.DesignMode = True Then
                Me.Invalidate()
            End If
        End Set
    End Property

    'EDITOR-Custom line
    Public Property CustomLine() As Boolean
        Get
            Return _CUSTOMLINE
        End Get
        Set(value As Boolean)
            _CUSTOMLINE = value
            If DesignMode Then Invalidate()
        End Set
    End Property

    'Draw
    Private Sub PPNEW_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Returning here also skips disposing the pen, which has not been created yet at this
        ' point.
        If CustomLine = True Then Exit Sub
        ' The alpha is 25 of 255, so the line is very faint over whatever lies behind it.
        Dim edgePen As New Pen(Color.FromArgb(25, 10, 25, 10))

        Select Case Me._POsition



            Case PPNEW.DrawPosition.Bottom
                ' The rectangle starts on the last pixel row and extends two rows past the
                ' control, so only its top side shows along the bottom edge.
                e.Graphics.DrawRectangle(edgePen, 1, Me.Height - 1, Me.Width - 3, 2)

            Case PPNEW.DrawPosition.Top
                ' Starting at y = -1 pushes the rectangle's top side off the control, leaving its
                ' lower side and short ends near the top edge.
                e.Graphics.DrawRectangle(edgePen, 1, -1, Me.Width - 3, 2)

            Case PPNEW.DrawPosition.Both
                e.Graphics.DrawRectangle(edgePen, 1, -1, Me.Width - 3, 2)
                e.Graphics.DrawRectangle(edgePen, 1, Me.Height - 1, Me.Width - 3, 2)

        End Select
        edgePen.Dispose()
    End Sub
    'End Draw

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
#End Region

#Region "Textbox"
Public Class ZakuTextbox
    Inherits PPNEW

#Region "Deklarácie"

    ''' <summary>
    ''' Gets keyboard input and focus but has zero size, so it never shows; the panel paints its
    ''' text instead.
    ''' </summary>
    Private WithEvents textBox1 As TextBox


    ''' <summary>
    ''' Painted copy of the inner TextBox's text, refreshed on KeyDown, KeyPress and KeyUp.
    ''' </summary>
    Public _CustomText As String


    Private _PProtect As Boolean = False


    ''' <summary>
    ''' Raised when Tab is pressed in the inner TextBox, so the host can move focus to another
    ''' control.
    ''' </summary>
    Public Event TabTo(sender As ZakuTextbox)

    Friend WithEvents Blinker As New Timer
    ''' <summary>
    ''' Caret visibility, toggled by each Blinker tick.
    ''' </summary>
    Dim Blink As Boolean = False



#End Region

#Region "Focus stuff"
    Private Sub textBox1_GotFocus(sender As Object, e As EventArgs) Handles textBox1.GotFocus
        imselected = True
    End Sub
    Private Sub textBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles textBox1.KeyDown

        ' KeyDown arrives before the TextBox applies the key, so this copy still holds the
        ' previous text; KeyUp refreshes it.
        _CustomText = sender.Text

        If e.KeyCode = Keys.Tab Then
            RaiseEvent TabTo(Me)
            ' Stopping the timer and clearing Blink hides the caret while focus moves on. SelectMe
            ' restarts it.
            Blinker.Stop()
            Blink = False
        End If
        Me.Invalidate()
    End Sub

    Private Sub ZakuTextbox_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick
        textBox1.Focus()
        textBox1.Select()
    End Sub
#End Region

    ''' <summary>
    ''' True while the inner TextBox has focus; the caret is drawn and the timer repaints only while
    ''' this is set.
    ''' </summary>
    Dim imselected As Boolean = False
    ''' <summary>
    ''' Gives the inner TextBox focus and shows the caret at once rather than waiting up to one 500
    ''' ms tick.
    ''' </summary>
    Public Sub SelectMe(sender As Object)
        textBox1.Focus()
        textBox1.Select()
        imselected = True
        Blinker.Start()
        Blink = True
        Me.Invalidate()
    End Sub

#Region "Draw"

    Private Sub ZakuTextbox_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        Dim textBrush As New SolidBrush(Me.ForeColor)
        e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
        ' The caret position is taken from the measured width of the text. In password mode it is
        ' measured again from the asterisk string.
        Dim textSize As SizeF = e.Graphics.MeasureString(Me._CustomText, Me.Font)

        If _PProtect = True Then
            Dim Asterisk As String = ""

            ' One asterisk per character at a fixed 6-pixel step from x = 3. For example, 4
            ' characters draw at x = 3, 9, 15 and 21.
            For i = 0 To Len(_CustomText) - 1
                e.Graphics.DrawString("*", Me.Font, textBrush, 3 + (i * 6), 5)
                Asterisk &= "*"

            Next
            textSize = e.Graphics.MeasureString(Asterisk, Me.Font)

            If imselected = True Then
                If Blink = True Then
                    ' The measured asterisk width is scaled by 1.4 to match the 6-pixel spacing.
                    ' For example, a width of 30 places the caret at x = 42.
                    e.Graphics.DrawString("|", Me.Font, Brushes.Black, textSize.Width * 1.4, 4)

                End If
            End If

        Else
            If imselected = True Then
                If Blink = True Then
                    ' The caret sits 1 pixel right of the measured text, whose drawing starts at x
                    ' = 2.
                    e.Graphics.DrawString("|", Me.Font, Brushes.Black, textSize.Width + 1, 4)

                End If
            End If

            e.Graphics.DrawString(Me._CustomText, Me.Font, textBrush, 2, 5)

        End If
        textBrush.Dispose()
    End Sub
    Private Sub textBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles textBox1.KeyPress


        _CustomText = sender.Text
        Me.Invalidate()

    End Sub

    Private Sub textBox1_KeyUp(sender As Object, e As KeyEventArgs) Handles textBox1.KeyUp
        ' KeyUp is the first key event where the TextBox already contains the edit, so this read
        ' keeps the painted text current.
        _CustomText = sender.Text
        Me.Invalidate()
    End Sub

    Public Sub New()
        Me.textBox1 = New System.Windows.Forms.TextBox
        Me.textBox1.Name = "textBox1"
        ' Zero size keeps the real TextBox invisible while it still receives focus and keystrokes.
        Me.textBox1.Size = New System.Drawing.Size(0, 0)
        Me.textBox1.Location = New System.Drawing.Point(0, 0)


        If _PProtect = True Then
            Me.textBox1.PasswordChar = Chr(42)
        End If
        Me.textBox1.BorderStyle = BorderStyle.None

        Me.Controls.Add(Me.textBox1)
        Me.textBox1.Focus()
        Me.textBox1.Select()

        Blinker.Interval = 500
        ' The timer runs from construction onward, but ticks repaint only while imselected is set.
        Blinker.Start()
    End Sub
    Private Sub Blinker_Tick(sender As Object, e As EventArgs) Handles Blinker.Tick

        If imselected = True Then
            ' The repaint is only queued here, so it runs after Blink is flipped below and shows
            ' the new state.
            Me.Invalidate()
        End If

        If Blink = False Then
            Blink = True
        Else
            Blink = False
        End If
    End Sub
#End Region

    Private Sub textBox1_LostFocus(sender As Object, e As EventArgs) Handles textBox1.LostFocus
        imselected = False
    End Sub
#Region "Editor"
    Public Property CustomText() As String
        Get
            Return Me._CustomText

        End Get
        Set(Value As String)
            Me._CustomText = Value
            If Me.DesignMode = True Then
                Me.Invalidate()
            End If
        End Set
    End Property

    Public Property PasswordProtected() As Boolean
        Get
            Return Me._PProtect

        End Get
        Set(Value As Boolean)
            Me._PProtect = Value
            If Me._PProtect = True Then
                ' Keeps the inner TextBox masked in step with the asterisks this control paints.
                ' Chr(42) is '*'.
                Me.textBox1.PasswordChar = Chr(42)
            Else
                Me.textBox1.PasswordChar = Nothing
            End If

            If Me.DesignMode = True Then
                Me.Invalidate()
            End If
        End Set

    End Property
#End Region
End Class

#End Region

#Region "Oddelovac"
Public Class SplitterCustom
    Inherits Label
#Region " Deklaracie "


#Region "Enums"

    Enum POLS
        Vertical
        Horizontal

    End Enum


#End Region
    ''' <summary>
    ''' In Horizontal mode the line is drawn at the right edge; in Vertical mode it is drawn at the
    ''' bottom edge.
    ''' </summary>
    Private POLARITY As POLS = POLS.Horizontal
    ''' <summary>
    ''' In Horizontal mode this widens the rectangle past the right edge. In Vertical mode it moves
    ''' the line down, so a positive value pushes it below the visible area.
    ''' </summary>
    Private _offset As Integer = 0
    Private _shadow As Boolean = False

#End Region
#Region "Dizajn"

    Public Property PolaritySettings() As POLS
        Get
            Return Me.POLARITY
        End Get
        Set(Value As POLS)
            Me.POLARITY = Value
            If Me.DesignMode = True Then
                Me.Invalidate()
            End If
        End Set
    End Property

    Public Property Shadow() As Boolean
        Get
            Return Me._shadow
        End Get
        Set(Value As Boolean)
            Me._shadow = Value

            If Me.DesignMode = True Then
                Me.Invalidate()
            End If
        End Set
    End Property

    Public Property Offset() As Integer
        Get
            Return Me._offset

        End Get
        Set(Value As Integer)
            Me._offset = Value
            If Me.DesignMode = True Then
                Me.Invalidate()
            End If
        End Set
    End Property

#End Region

    Public Sub New()
        MyBase.New()
        MyBase.DoubleBuffered = True
    End Sub
    Private Sub SplitterCustom_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Select Case POLARITY


            Case POLS.Horizontal

                ' The left side lands on the last pixel column, and the height of Height - 2 stops
                ' it 2 pixels short of the bottom.
                e.Graphics.DrawRectangle(New Pen(Color.FromArgb(25, 10, 25, 10)), Me.Width - 1, 0, Me._offset + 1, sender.height - 2)


                If Me._shadow = True Then

                    ' The five fills each start 1 pixel further left with alpha 30, 20, 15, 10 and
                    ' 5. Where they overlap the shading adds up, so it is darkest at the edge and
                    ' fades inward.
                    e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(30, Color.Black)), Me.Width - 1, 0, Me._offset + 1, sender.height - 2)
                    e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(20, Color.Black)), Me.Width - 2, 0, Me._offset + 1, sender.height - 2)

                    e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(15, Color.Black)), Me.Width - 3, 0, Me._offset + 1, sender.height - 2)

                    e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(10, Color.Black)), Me.Width - 4, 0, Me._offset + 1, sender.height - 2)


                    e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(5, Color.Black)), Me.Width - 5, 0, Me._offset + 1, sender.height - 2)

                End If

            Case POLS.Vertical


                ' For example, with Height 10 and offset 0 the top side falls on row 9, the last
                ' visible row; the rest lies below the control.
                e.Graphics.DrawRectangle(New Pen(Color.FromArgb(25, 10, 25, 10)), -1, Me._offset + Me.Height - 1, Me.Width + 2, Me.Height + 1)

                If Me._shadow = True Then


                    ' The shadow bands step up one row each, from Height - 1 to Height - 5, with
                    ' alpha 20, 10, 5, 3 and 1, so the darkness fades upward from the bottom edge.
                    e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(20, Color.Black)), -1, Me._offset + Me.Height - 1, Me.Width + 2, Me.Height + 1)
                    e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(10, Color.Black)), -1, Me._offset + Me.Height - 2, Me.Width + 2, Me.Height + 1)
                    e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(5, Color.Black)), -1, Me._offset + Me.Height - 3, Me.Width + 2, Me.Height + 1)
                    e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(3, Color.Black)), -1, Me._offset + Me.Height - 4, Me.Width + 2, Me.Height + 1)
                    e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(1, Color.Black)), -1, Me._offset + Me.Height - 5, Me.Width + 2, Me.Height + 1)

                End If
        End Select


    End Sub

End Class
#End Region
