Imports System.Threading
Imports CamCamURLHistory

''' <summary>
''' Each control is rendered to a bitmap, and any pixel whose colour differs from the control's
''' BackColor counts as ink. The ZakuTextbox tests also show a form and type real keys into it.
''' </summary>
Public Class ControlsTests

    ''' <summary>Types through the X server with xdotool, as at the keyboard, and lets the forms take it.</summary>
    Private Shared Sub Keyboard(xdotoolArgs As String)
        ' WaitForExit ensures xdotool has sent every key first. Twenty rounds of DoEvents with 25
        ' ms pauses (about half a second) then let the queued key messages reach the form before
        ' the caller checks anything.
        Process.Start("xdotool", xdotoolArgs).WaitForExit()
        For i = 1 To 20
            Application.DoEvents()
            Thread.Sleep(25)
        Next
    End Sub

    ''' <summary>The control as its own Paint handlers draw it.</summary>
    Private Shared Function Painted(control As Control) As Bitmap
        Dim image As New Bitmap(control.Width, control.Height)
        ' The PPNEW and SplitterCustom tests paint controls that are never added to a form, so
        ' this rendering is their only source of pixels.
        control.DrawToBitmap(image, New Rectangle(0, 0, control.Width, control.Height))
        Return image
    End Function

    Private Shared Function Pixels(image As Bitmap) As Integer()
        ' The ARGB values are flattened row by row. Two paintings of the same size are therefore
        ' equal under Assert.Equal only if every pixel matches.
        Return (From y In Enumerable.Range(0, image.Height) From x In Enumerable.Range(0, image.Width) Select image.GetPixel(x, y).ToArgb()).ToArray()
    End Function

    ''' <summary>The rows painted over the background in column x.</summary>
    Private Shared Function InkRows(control As Control, x As Integer) As Integer()
        Dim image As Bitmap = Painted(control)
        ' The rows come back in ascending order, so a line drawn at y = 1 and y = 19 yields {1,
        ' 19}.
        Return Enumerable.Range(0, image.Height).Where(Function(y) image.GetPixel(x, y).ToArgb() <> control.BackColor.ToArgb()).ToArray()
    End Function

    ''' <summary>The columns painted over the background in row y.</summary>
    Private Shared Function InkColumns(control As Control, y As Integer) As Integer()
        Dim image As Bitmap = Painted(control)
        Return Enumerable.Range(0, image.Width).Where(Function(x) image.GetPixel(x, y).ToArgb() <> control.BackColor.ToArgb()).ToArray()
    End Function

    ''' <summary>A shown ZakuTextbox with the keys typed into it and Tab pressed; returns whether TabTo was raised.</summary>
    Private Shared Function TypedInto(box As ZakuTextbox, form As Form, keys As String) As Boolean
        Dim tabbed As Boolean = False
        ' Checking the sender keeps a TabTo raised by any other control from setting the flag. The
        ' pumping in Keyboard lets the handler run before the function returns.
        AddHandler box.TabTo, Sub(sender) tabbed = sender Is box
        ' A height of 24 puts row 12, which the tests scan with InkColumns, through the middle of
        ' the box.
        box.Size = New Size(120, 24)
        form.Controls.Add(box)
        ' Show and Activate give the form focus so that xdotool's keys land in it, and SelectMe
        ' then moves focus into the box.
        form.Show()
        form.Activate()
        box.SelectMe(Nothing)
        Keyboard("type " & keys)
        ' Tab also stops the caret, so the paintings below hold the text alone.
        Keyboard("key Tab")
        Return tabbed
    End Function

    <Fact>
    Public Sub ZakuTextboxTakesTypedKeysAndTab()
        Sta(Sub()
                Using form As New Form(), box As New ZakuTextbox()
                    Assert.True(TypedInto(box, form, "abc"))
                    Assert.Equal("abc", box.CustomText)
                    Assert.NotEmpty(InkColumns(box, 12))
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub ZakuTextboxMasksAndPaintsAsterisksWhenPasswordProtected()
        Sta(Sub()
                Using form As New Form(), box As New ZakuTextbox With {.PasswordProtected = True}
                    TypedInto(box, form, "abc")
                    ' The inner TextBox, reached as the box's first child, must carry the asterisk
                    ' mask itself.
                    Assert.Equal("*"c, DirectCast(box.Controls(0), TextBox).PasswordChar)
                    Dim masked As Integer() = Pixels(Painted(box))
                    Assert.NotEmpty(InkColumns(box, 12))
                    box.CustomText = "xyz"
                    ' "xyz" has the same length as "abc", so an unchanged painting shows that only
                    ' the masked characters are drawn, not the text.
                    Assert.Equal(masked, Pixels(Painted(box)))
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub PpnewDrawsEdgeLinesOnlyWithCustomLineOff()
        Using panel As New PPNEW With {.Size = New Size(100, 20)}
            ' With the default settings, the test expects no line across column 50.
            Assert.Empty(InkRows(panel, 50))
            panel.CustomLine = False
            panel.DRawPosition1 = PPNEW.DrawPosition.Top
            Assert.Equal({1}, InkRows(panel, 50))
            panel.DRawPosition1 = PPNEW.DrawPosition.Bottom
            ' On a panel 20 pixels high, the bottom line is expected at row 19, the last row.
            Assert.Equal({19}, InkRows(panel, 50))
            panel.DRawPosition1 = PPNEW.DrawPosition.Both
            Assert.Equal({1, 19}, InkRows(panel, 50))
        End Using
    End Sub

    <Fact>
    Public Sub SplitterCustomDrawsItsLineAndShadow()
        Using splitter As New SplitterCustom With {.Size = New Size(40, 20)}
            ' On a splitter 40 pixels wide, the line is expected at column 39, the last column.
            ' Turning Shadow on adds the four columns 35–38 to its left.
            Assert.Equal({39}, InkColumns(splitter, 10))
            splitter.Shadow = True
            Assert.Equal({35, 36, 37, 38, 39}, InkColumns(splitter, 10))
            splitter.Shadow = False
            splitter.PolaritySettings = SplitterCustom.POLS.Vertical
            ' After switching to Vertical with the shadow off, a single row, 19, is expected at
            ' column 20.
            Assert.Equal({19}, InkRows(splitter, 20))
        End Using
    End Sub
End Class
