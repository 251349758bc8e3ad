''' <summary>
''' Picks the regions of OUTL that the map shows. The choice is kept in
''' Setting_Active_Region_String and gTreeCheckNodeWhere as a WHERE fragment:
''' "OUTL.REGION = 'A'", or "(OUTL.REGION = 'A' or OUTL.REGION = 'B')" for several, or "" for all.
''' </summary>
Public Class frmActiveRegions

    Private Sub frmActiveRegions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim tb As DataTable = BD.QueryView("select distinct REGION from OUTL where REGION is not null order by REGION", "")
        For Each row As DataRow In tb.Rows
            Dim region As String = row(0).ToString
            CheckedListBox1.Items.Add(region, My.Settings.Setting_Active_Region_String.Contains(RegionCondition(region)))
        Next

        ' translator code
        For Each ctrl In Me.Controls
            If TypeName(ctrl) = "Label" Or TypeName(ctrl) = "Button" Or TypeName(ctrl) = "CheckBox" Then
                Try
                    ctrl.Text = Utilities.Translated_Str(ctrl.Text)
                Catch ex As Exception
                    MsgBox(ex.Message())
                End Try
            End If
        Next

        Me.Text = Utilities.Translated_Str(Me.Text)

    End Sub

    ''' <summary>
    ''' The fragment is SQL text spliced into LoadOUTL's queries, so the value is escaped for MySQL.
    ''' </summary>
    Private Shared Function RegionCondition(ByVal region As String) As String
        Return "OUTL.REGION = '" & region.Replace("\", "\\").Replace("'", "''") & "'"
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim parts As New List(Of String)
        For Each region As String In CheckedListBox1.CheckedItems
            parts.Add(RegionCondition(region))
        Next

        Dim where As String = String.Join(" or ", parts)
        If parts.Count > 1 Then where = "(" & where & ")"

        My.Settings.Setting_Active_Region_String = where
        Utilities.gTreeCheckNodeWhere = where
        My.Settings.Save()
        Me.Close()

    End Sub

End Class
