Imports CamCamURLHistory

''' <summary>
''' Each test stores a history value in the registry through WithHistory, opens Main and checks what
''' ListView1 shows.
''' </summary>
Public Class HistoryTests
    ''' <summary>
    ''' CStr of a date uses the current culture, as the CamCam stub does with Now, so an entry dated
    ''' with this text falls on today.
    ''' </summary>
    Private Shared ReadOnly Today As String = CStr(Date.Today)

    <Fact>
    Public Sub LoadListsEachEntryLastStoredFirstAndMarksToday()
        ' The entries are stored oldest first. 5242880 is 5 × 1048576 and should read "5.00 MB";
        ' 1572864 is 1.5 × 1048576 and should read "1.50 MB".
        WithHistory("<old.mp4|5242880|01/02/2020 10:00:00|http://example.com/old.mp4>" &
                    "<new.mkv|1572864|" & Today & " 12:00:00|http://example.com/new.mkv>",
                    Sub()
                        Using form As New Main()
                            form.Show()
                            Dim rows As ListView.ListViewItemCollection = form.ListView1.Items
                            Assert.Equal(2, rows.Count)
                            Assert.Equal({"new.mkv", "1.50 MB", Today & " 12:00:00", "http://example.com/new.mkv"}, Texts(rows(0)))
                            Assert.Equal({"old.mp4", "5.00 MB", "01/02/2020 10:00:00", "http://example.com/old.mp4"}, Texts(rows(1)))
                            ' Today's row is expected to carry image 0 and a dark grey ForeColor,
                            ' and the older row image 1 and Gray.
                            Assert.Equal(0, rows(0).ImageIndex)
                            Assert.Equal(1, rows(1).ImageIndex)
                            Assert.Equal(Color.FromArgb(64, 64, 64).ToArgb(), rows(0).ForeColor.ToArgb())
                            Assert.Equal(Color.Gray.ToArgb(), rows(1).ForeColor.ToArgb())
                        End Using
                    End Sub)
    End Sub

    <Fact>
    Public Sub LoadLeavesTheListEmptyWithoutKeyOrValue()
        ' Passing Nothing leaves the key but removes the value. The key is then deleted outright,
        ' so both missing cases must leave the list empty.
        WithHistory(Nothing,
                    Sub()
                        Using form As New Main()
                            form.Show()
                            Assert.Empty(form.ListView1.Items)
                        End Using
                        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(KeyPath, False)
                        Using form As New Main()
                            form.Show()
                            Assert.Empty(form.ListView1.Items)
                        End Using
                    End Sub)
    End Sub

    <Fact>
    Public Sub RefreshListsTheNewEntriesOnce()
        WithHistory("<old.mp4|1048576|01/02/2020|http://example.com/old.mp4>",
                    Sub()
                        Using form As New Main()
                            form.Show()
                            ' This replaces the whole value, dropping old.mp4. The assertion
                            ' expects exactly b.mp4 then a.mp4, with nothing from the first load
                            ' and no repeats.
                            SetHistory("<a.mp4|1048576|01/02/2020|http://example.com/a.mp4><b.mp4|2097152|01/03/2020|http://example.com/b.mp4>")
                            ClickOn(form.Label3)
                            Assert.Equal({"b.mp4", "a.mp4"}, form.ListView1.Items.Cast(Of ListViewItem).Select(Function(row) row.Text))
                        End Using
                    End Sub)
    End Sub

    <Fact>
    Public Sub CopyUrlPutsTheSelectedUrlsOnTheClipboard()
        WithHistory("<a.mp4|1|01/02/2020|http://example.com/a.mp4><b.mp4|1|01/02/2020|http://example.com/b.mp4><c.mp4|1|01/02/2020|http://example.com/c.mp4>",
                    Sub()
                        Using form As New Main()
                            form.Show()
                            ' A known clipboard text shows whether copying with no row selected
                            ' leaves the clipboard alone.
                            Clipboard.SetText("untouched")
                            Assert.Equal("Error: copy again please", MessageOnClick(form.Label2))
                            Assert.Equal("untouched", Clipboard.GetText())

                            ' The list runs c, b, a, so rows 0 and 2 are c.mp4 and a.mp4. Each URL
                            ' is expected in list order, followed by a newline.
                            SelectRow(form.ListView1.Items(0))
                            SelectRow(form.ListView1.Items(2))
                            Assert.Equal("Link(s) Copied", MessageOnClick(form.Label2))
                            Assert.Equal("http://example.com/c.mp4" & Environment.NewLine & "http://example.com/a.mp4" & Environment.NewLine, Clipboard.GetText())
                        End Using
                    End Sub)
    End Sub

    <Fact>
    Public Sub SelectingARowOpensThatRowsUrlOnce()
        ' Mono here opens a local program but no web address (NOTES.md), so scripts stand for the URLs.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(folder)
        For Each name As String In {"a", "b"}
            ' Each script appends its own name to the "opened" file, so the file records every
            ' time a URL was opened.
            IO.File.WriteAllText(IO.Path.Combine(folder, name), "#!/bin/sh" & vbLf & "echo " & name & " >> '" & folder & "/opened'" & vbLf)
            Process.Start("chmod", "+x '" & IO.Path.Combine(folder, name) & "'").WaitForExit()
        Next
        WithHistory("<a|1|01/02/2020|" & folder & "/a><b|1|01/02/2020|" & folder & "/b>",
                    Sub()
                        Using form As New Main()
                            form.Show()
                            ' Both rows are selected in turn, and each selection is expected to
                            ' start its own script.
                            form.ListView1.Items(0).Selected = True
                            form.ListView1.Items(1).Selected = True
                        End Using
                    End Sub)
        ' The scripts run as separate processes after the form is gone, so the wait gives them
        ' time to write. Sorting the lines removes their finishing order, and exactly {"a", "b"}
        ' means each ran once.
        Threading.Thread.Sleep(1500)
        Assert.Equal({"a", "b"}, IO.File.ReadAllLines(IO.Path.Combine(folder, "opened")).OrderBy(Function(line) line))
        IO.Directory.Delete(folder, True)
    End Sub

    Private Shared Function Texts(row As ListViewItem) As String()
        ' SubItems begins with the item's own text, so the array reads name, size, date and URL.
        Return row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray()
    End Function

    ' Selecting a row hands its URL to Process.Start, which Mono here fails to open (NOTES.md);
    ' the selection itself stands.
    Private Shared Sub SelectRow(row As ListViewItem)
        Try
            row.Selected = True
        Catch ex As ComponentModel.Win32Exception
        End Try
    End Sub
End Class
