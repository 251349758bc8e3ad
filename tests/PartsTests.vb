Imports DrareDor

''' <summary>Parts the jobs rest on: the photo check, the date list and the combo that moves on at Enter.</summary>
Public Class PartsTests
    <Fact>
    Public Sub Photo_check_on_the_web_answers_no_when_the_server_cannot_be_reached()
        Dim old = Utilities.Photos_Dir
        ' Nothing normally listens on loopback port 1, so the request fails at once and Exist must
        ' answer False rather than throw.
        Utilities.Photos_Dir = "http://127.0.0.1:1/"
        Try
            Assert.False(Utilities.Exist("http://127.0.0.1:1/7A.JPG"))
        Finally
            ' Restored in Finally so later tests that read the shared directory are unaffected
            ' even when the assertion fails.
            Utilities.Photos_Dir = old
        End Try
    End Sub

    <Fact>
    Public Sub Date_list_can_start_with_an_empty_item()
        Dim c As New ComboBox
        Dim tb As New DataTable
        tb.Columns.Add("d1", GetType(Date))
        tb.Columns.Add("d2", GetType(Date))
        ' One row of two equal dates; with the third argument True the list gains a leading DBNull
        ' row, giving two rows.
        tb.Rows.Add(#1/8/2024#, #1/8/2024#)
        Utilities.FillComboBoxDate(c, tb, True)
        Dim items = CType(c.DataSource, DataTable)
        Assert.Equal(2, items.Rows.Count)
        Assert.True(IsDBNull(items.Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub Lookup_combo_hands_each_key_on_to_the_window_handlers()
        Dim c As New ComboDORVANEX
        Dim keys As New List(Of Char)
        AddHandler c.KeyPress, Sub(s, e) keys.Add(e.KeyChar)
        ' Run calls the protected OnKeyPress by name, since it cannot be reached from outside the
        ' control.
        MainWindow.Run(c, "OnKeyPress", New KeyPressEventArgs("a"c))
        Assert.Equal({"a"c}, keys)
    End Sub
End Class
