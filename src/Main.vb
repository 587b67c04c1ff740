' Reads a history string from a registry value under the current user and shows each record in
' ListView1, one row per record enclosed in angle brackets. GETALL fetches the value into RAW and
' hands it to filtering, which splits each record on "|" and builds a row through ListViewMakeRow.
' Both form load and Label3 go through GETALL. Selecting a row or clicking a label opens or copies
' the text in SubItems(3), which holds a record's fourth field. PIC is a double-buffered
' PictureBox.
Imports Microsoft.Win32
Imports System.Text.RegularExpressions

Public Class Main
    Public RAW As String

#Region "Initilization"

    Private regKey As RegistryKey
    Private rowFont As New Font("Arial", 8.25!, FontStyle.Bold)

#End Region

#Region "SHOW_ALL_HISTORY"
    Public Sub GETALL()
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Quamenex\CamCam", True)
        ' If the key is missing, the list and RAW are left as they were.
        If regKey Is Nothing Then Exit Sub
        RAW = regKey.GetValue("history")
        regKey.Close()
        ' Any exception while parsing is swallowed, so rows built before a bad record stay in the
        ' list and the rest are dropped. A record with fewer than four fields or a non-numeric
        ' size is bad input.
        Try
            filtering(RAW, "<", ">")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        GETALL()

    End Sub
#End Region

#Region "Regex_filtering"
    Public Sub filtering(source As String, id1 As String, id2 As String, Optional place As Integer = 0)
        Dim ms As MatchCollection

        ' The delimiters go into the pattern unescaped, so they are read as regex syntax. The lazy
        ' group with Singleline stops each match at the first closing delimiter, even across line
        ' breaks. For example "<a|2097152|b|c>" gives "a|2097152|b|c".
        ms = Regex.Matches(source, id1 & "(.+?)" & id2, RegexOptions.Singleline)
        If ms.Count > 0 Then
            For Each match As Match In ms

                Dim value As String = match.Groups(1).Value
                ' Use the matched string...

                Dim subitems As String()
                Dim sizeText As String
                Dim fields As String() = value.Split("|")
                ' Bytes become megabytes with two decimals: 2097152 / 1024 / 1024 = 2, shown as
                ' "2.00 MB".
                sizeText = String.Format("{0:f2}", CDec(CDbl(fields(1)) / 1024 / 1024)) & " MB"
                subitems = {sizeText, fields(2), fields(3)}
                ListViewMakeRow(ListView1, 0, fields(0), subitems)

            Next

        End If
    End Sub

    Sub ListViewMakeRow(ByVal lvw As System.Windows.Forms.ListView, ByVal image_index As Integer, ByVal item_title As String, ByVal ParamArray subitem_titles() As String)



        ' Create the first item.
        lvw.Items.Insert(0, item_title)
        ' Each row is inserted at index 0, so the last record in the string ends up at the top.
        Dim new_item As ListViewItem = lvw.Items(0)
        new_item.ImageIndex = 1
        new_item.ForeColor = Color.Gray
        new_item.UseItemStyleForSubItems = True
        new_item.Font = rowFont
        ' The date is turned into text in the current culture's format. A subitem containing that
        ' text marks the row as today's, giving image 0 and a darker gray in place of image 1 and
        ' plain gray.
        Dim todayText As String = My.Computer.Clock.LocalTime.Date

        ' Add some subitems.
        Dim contains As Boolean = False
        Dim i As Integer
        For i = subitem_titles.GetLowerBound(0) To subitem_titles.GetUpperBound(0)
            new_item.SubItems.Add(subitem_titles(i))
            If subitem_titles(i).Contains(todayText) Then
                contains = True
                new_item.ImageIndex = 0
            End If
        Next i
        If (contains = True) Then
            new_item.ForeColor = Color.FromArgb(64, 64, 64)
        End If
    End Sub


#End Region

#Region "Draw_Design"
    Private Sub ListView1_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles ListView1.DrawColumnHeader
        e.DrawText()

    End Sub
    Private Sub ListView1_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles ListView1.DrawItem
        ' Rows use default drawing, while headers draw only their text.
        e.DrawDefault = True
    End Sub
    Private Sub ListView1_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles ListView1.DrawSubItem
        e.DrawDefault = True
    End Sub
#End Region

#Region "Own Event"

    Private Sub ListView1_EnabledChanged(sender As Object, e As EventArgs) Handles ListView1.EnabledChanged
        'Called When Enable Chagne
    End Sub


    Private Sub ListView1_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
        'Called On Mouse DoubleClick
    End Sub

    Private Sub ListView1_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles ListView1.ItemSelectionChanged
        'Called On Item Selected
        If e.IsSelected Then
            ' The fourth field is passed to the shell, which opens it with its default handler.
            System.Diagnostics.Process.Start(e.Item.SubItems.Item(3).Text)

        End If

    End Sub

#End Region

#Region "Own Items Interaction"

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click
        Dim copy As String
        For Each lvItem As ListViewItem In ListView1.SelectedItems
            ' copy starts as Nothing, which VB concatenation treats as empty, and each selected
            ' link is followed by a newline.
            copy += lvItem.SubItems.Item(3).Text + Environment.NewLine

        Next
        Try
            ' With no selection copy stays Nothing, SetText throws, and the error message is shown
            ' instead.
            My.Computer.Clipboard.SetText(copy)
            MsgBox("Link(s) Copied")

        Catch ex As Exception
            MsgBox("Error: copy again please")
        End Try

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click


        For Each lvItem As ListViewItem In ListView1.SelectedItems

            System.Diagnostics.Process.Start(lvItem.SubItems.Item(3).Text)

        Next
    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click
        ' The list is cleared first because GETALL inserts rows without replacing them, so rows
        ' would otherwise be duplicated.
        ListView1.Items.Clear()
        GETALL()
    End Sub
#End Region

End Class

' A picture control with anti flickering capabilities. Inherits from PictureBox.

Public Class PIC
    Inherits PictureBox

    Public Sub New()
        ' Painting goes to an off-screen buffer first.
        DoubleBuffered = True 'Removes flicker
    End Sub
End Class
