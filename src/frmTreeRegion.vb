' Builds a tree of regions, brands and outlets from the OUTL table and turns clicks on it into
' grid views, map actions and outlet forms. The tree built at load has four levels (root, region,
' MARKET or brand, outlet), and the click handler picks its query from the clicked node's level,
' text, Name and Parent.Name. Right-click on an outlet, or left-click on one, stores its ID in
' estacion, which the map, photo and one-pager menu handlers then read. With checkboxes on,
' checked outlet nodes are collected either into the shared gTreeCheckNodeWhere filter or into map
' circles through script calls on webBrowser1. ISCB, rThereCircles and flagCheckNode carry state
' between these handlers.
Imports System.IO
Imports System.Data
Imports System
Imports System.Drawing
Imports ZedGraph
Imports Ionic.Zip
Imports Microsoft.Office.Interop.PowerPoint
Imports Microsoft.Office.Interop.PowerPoint.PpSaveAsFileType
Public Class frmTreeRegion
    ''' <summary>
    ''' Outlet ID of the last left- or right-clicked outlet node, taken from the node text before
    ''' "/". The map, photo and data menu items all act on this value, so they refer to whichever
    ''' outlet was clicked most recently, and to 0 before any outlet has been clicked.
    ''' </summary>
    Dim estacion As Double
    Dim cSCBMenu As ContextMenu = New System.Windows.Forms.ContextMenu
    Dim Operation_Type() As String = {"N/A", "POT", "POD", "AFIL", "OTRO", "CER.", "E.C."}
    Dim LARadius As Integer = 2
    Dim Producto As Integer
    Dim CallBack As Image.GetThumbnailImageAbort = New Image.GetThumbnailImageAbort(AddressOf MycallBack)
    Dim address As String
    ''' <summary>
    ''' Header labels for the three volume columns in the outlet grids; the load handler swaps all
    ''' three when MODEL is "JPCST".
    ''' </summary>
    Dim vol1 As String = "GAS VOL"
    Dim vol2 As String = "DIESEL VOL"
    Dim vol3 As String = "T-C VOL"
    ''' <summary>
    ''' Index passed to the page's "OneCircle" script for each circle drawn, then incremented, so it
    ''' keeps counting up across every circle plot made while the form is open.
    ''' </summary>
    Dim ISCB As Integer = 0
    ''' <summary>
    ''' Set once circles have been requested, so that clearing only calls the page script when there
    ''' is something to clear.
    ''' </summary>
    Dim rThereCircles As Boolean = False
    ''' <summary>
    ''' Guard used by the AfterCheck handler so that checks set programmatically on child nodes
    ''' don't start a new cascade.
    ''' </summary>
    Dim flagCheckNode = False

    ''' <summary>
    ''' GetThumbnailImageAbort callback; returning False tells the image code never to abort the
    ''' thumbnail it is building.
    ''' </summary>
    Public Function MycallBack() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Doubles backslashes and single quotes so the text stays inside a single-quoted SQL literal,
    ''' e.g. A'B\C becomes A''B\\C. Nothing gives an empty string.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Fills the tree: a root node, then one node per region holding a MARKET child that lists
    ''' every outlet in that region, followed by one child per brand that lists that brand's
    ''' outlets. The click handler depends on these four levels (0 root, 1 region, 2 MARKET/brand, 3
    ''' outlet) and on node Name, Text and Tag being set as they are here.
    ''' </summary>
    Private Sub TreeView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try


            DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            ' MODEL selects the address column name and the volume header labels used later in the
            ' outlet grids.
            If MODEL = "JPCST" Then
                address = "ADDRESS"
                vol1 = "VOL 1"
                vol2 = "VOL 2"
                vol3 = "VOL 3"
            Else
                address = "ADDRESS_PRIMARY"
            End If


            Dim dtResults As System.Data.DataTable = New System.Data.DataTable
            Dim dt As System.Data.DataTable = New System.Data.DataTable
            ImageList1 = photoList
            Me.Text = "REGIONS"
            TreeView1.ImageList = ImageList1
            TreeView1.Nodes.Clear()
            ' The root's text is compared against node FullPath in the click handler to choose the
            ' volume expressions.
            Dim iNode3 As System.Windows.Forms.TreeNode = TreeView1.Nodes.Add(Me.Text + " - BASE CASE")
            iNode3.SelectedImageKey = "DORVANEX.bmp"
            iNode3.ImageKey = "DORVANEX.bmp"
            iNode3.TreeView.ShowPlusMinus = True
            Dim sqlSt3 As String = ""
            Dim dvf As DataView
            'filling the nodes of outlets
            sqlSt3 = "SELECT OUTL_ID,OUTL_NAME,P1_BR_NAME,REGION From OUTL where OUTL.TYPE_OF_OPERATION<5 order by OUTL_ID;"
            dtResults.Rows.Clear()
            dtResults = BD.QueryView(sqlSt3, "")
            ' FIELD returns a region's position in the list and 0 for regions not in it, so
            ' sorting descending gives IV (8), V (7), VI, VII, VIII, IX, X, XIV (1), with any
            ' other regions (0) last.
            sqlSt3 = "select distinct c.REGION from OUTL as c where c.TYPE_OF_OPERATION<5 order by FIELD(c.REGION,'XIV','X','IX','VIII','VII','VI' ,'V','IV') desc"
            dt = BD.QueryView(sqlSt3, "")
            Dim ImageName As String
            Dim reg As String = ""
            Dim jNode As System.Windows.Forms.TreeNode
            Dim ItjNode As System.Windows.Forms.TreeNode
            Dim varRowL As DataRow
            Dim dv As DataView
            If dt.Rows.Count > 0 Then
                For i = 0 To dt.Rows.Count - 1
                    varRowL = dt.Rows(i)
                    ' Only the first two rows are compared. If the second repeats the first
                    ' region, i is advanced so that region gets a single node. Changing i inside
                    ' the For loop also shifts the rest of the loop.
                    If i = 0 Then
                        reg = NZ(varRowL("REGION"), "")
                    ElseIf i = 1 Then
                        If reg = NZ(varRowL("REGION"), "") Then
                            i = i + 1
                            varRowL = dt.Rows(i)
                        End If
                    End If
                    ' Key and text are both the region name. Level-1 clicks read it from Name, and
                    ' level-2 clicks read it from Parent.Name.
                    jNode = iNode3.Nodes.Add(NZ(varRowL("REGION"), ""), NZ(varRowL("REGION"), ""), 1, 1)
                    ImageName = "WORLD.bmp"
                    jNode.ImageKey = ImageName
                    jNode.SelectedImageKey = ImageName
                    ' The MARKET child comes before the brand children. Its text "MARKET" is what
                    ' the click handlers test to show every outlet in the region instead of a
                    ' single brand.
                    ItjNode = jNode.Nodes.Add("MARKET", "MARKET", 1, 1)
                    ItjNode.ImageKey = "WORLD.bmp"
                    ItjNode.SelectedImageKey = "WORLD.bmp"
                    ItjNode.Tag = "MARKET"
                    ' DefaultView returns the table's single shared view, so dvf and dv are the
                    ' same object. Each RowFilter assignment replaces the previous one, which
                    ' works only because each filtered pass is fully read before the next filter
                    ' is set.
                    dvf = dtResults.DefaultView.Table.DefaultView()
                    ' Quotes are doubled because the region value is placed inside a quoted
                    ' DataView filter literal.
                    dvf.RowFilter = "REGION= '" & Replace(NZ(varRowL("REGION"), ""), "'", "''") & "'"

                    If dvf.Count > 0 Then
                        For k = 0 To dvf.Count - 1
                            Dim infoNode As System.Windows.Forms.TreeNode
                            ' Outlet node: key is OUTL_ID, text is "ID/NAME", image index 2. Click
                            ' handlers parse the ID back out of the text before "/", while
                            ' checked-node code reads it from Tag.
                            infoNode = ItjNode.Nodes.Add(dvf.Item(k).Row.Item(0), dvf.Item(k).Row.Item(0) & "/" & dvf.Item(k).Row.Item(1), 2, 2)
                            ' A logo file named after the brand in Logos_Dir is used when one
                            ' exists, otherwise "CVS.bmp". The file name is also the image key, so
                            ' the image list must hold an entry under that name.
                            If File.Exists(Logos_Dir & dvf.Item(k).Row.Item(2) & ".bmp") Then
                                ImageName = dvf.Item(k).Row.Item(2) & ".bmp"
                            Else
                                ImageName = "CVS.bmp"
                            End If
                            infoNode.ImageKey = ImageName
                            infoNode.SelectedImageKey = ImageName
                            infoNode.Tag = dvf.Item(k).Row.Item(0)
                        Next
                    End If
                    ' Brands are fetched per region from the database rather than from dtResults.
                    ' Each brand found here gets a node even if the in-memory filter below finds
                    ' no outlets for it.
                    sqlSt3 = "select distinct c.P1_BR_NAME from OUTL as c where c.TYPE_OF_OPERATION<5 and REGION like '" & SqlText(varRowL("REGION").ToString) & "' order by c.P1_BR_NAME"
                    Dim dt3 As System.Data.DataTable = BD.QueryView(sqlSt3, "")
                    For j = 0 To dt3.Rows.Count - 1
                        Dim varRowL3 As DataRow = dt3.Rows(j)
                        ' Key and text are the brand name. The level-2 click handler uses
                        ' e.Node.Text as the brand filter.
                        ItjNode = jNode.Nodes.Add(varRowL3("P1_BR_NAME"), varRowL3("P1_BR_NAME"), 1, 1)
                        If File.Exists(Logos_Dir & varRowL3("P1_BR_NAME") & ".bmp") Then
                            ImageName = varRowL3("P1_BR_NAME") & ".bmp"
                        Else
                            ImageName = "CVS.bmp"
                        End If
                        ItjNode.ImageKey = ImageName
                        ItjNode.SelectedImageKey = ImageName
                        ItjNode.Tag = varRowL3("P1_BR_NAME")
                        dv = dtResults.DefaultView.Table.DefaultView()
                        ' Appending "" turns a DBNull brand into an empty string before the quotes
                        ' are doubled, so a missing brand filters on P1_BR_NAME=''.
                        dv.RowFilter = "REGION= '" & Replace(NZ(varRowL("REGION"), ""), "'", "''") & "' AND P1_BR_NAME='" & Replace(varRowL3("P1_BR_NAME") & "", "'", "''") & "'"
                        If dv.Count > 0 Then
                            For k = 0 To dv.Count - 1
                                Dim infoNode As System.Windows.Forms.TreeNode
                                infoNode = ItjNode.Nodes.Add(dv.Item(k).Row.Item(0), dv.Item(k).Row.Item(0) & "/" & dv.Item(k).Row.Item(1), 2, 2)
                                If File.Exists(Logos_Dir & dv.Item(k).Row.Item(2) & ".bmp") Then
                                    ImageName = dv.Item(k).Row.Item(2) & ".bmp"
                                Else
                                    ImageName = "CVS.bmp"
                                End If
                                infoNode.ImageKey = ImageName
                                infoNode.SelectedImageKey = ImageName
                                infoNode.Tag = dv.Item(k).Row.Item(0)
                            Next
                        End If
                    Next

                Next

            End If
            With Me.DataGridView1
                .AutoSize = True
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .AlternatingRowsDefaultCellStyle.BackColor = Color.LightCyan
                .ColumnHeadersHeight = 40
                .AllowUserToAddRows = False
                .RowHeadersVisible = False
            End With
            dt.Dispose()

            ' Scrolls to the second region node. With fewer than two regions this index throws,
            ' and the Catch below shows the message and skips the remaining layout steps.
            TreeView1.Nodes.Item(0).Nodes.Item(1).EnsureVisible()
            VerticalSplitContainer.BorderStyle = BorderStyle.Fixed3D
            VerticalSplitContainer.Panel2.Enabled = True
            VerticalSplitContainer.Panel2.VerticalScroll.Enabled = True
            ' The right-hand panel stays collapsed until a left click on a node opens it.
            VerticalSplitContainer.Panel2Collapsed = True
        Catch ex As Exception
            ' Any failure while loading is only shown in a message box, which can leave the tree
            ' partly filled.
            MsgBox(ex.Message)
        End Try
    End Sub

   

    ''' <summary>
    ''' Only the root's FullPath lacks the path separator, so only the root's label edit is
    ''' cancelled.
    ''' </summary>
    Private Sub TreeView1_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs)
        e.CancelEdit = (e.Node.FullPath.IndexOf(TreeView1.PathSeparator) = -1)
    End Sub

    ''' <summary>
    ''' Dispatches on mouse button and node level. A right click only configures the context menu
    ''' (and, on an outlet, records estacion). A left click fills DataGridView1 for the clicked
    ''' node.
    ''' </summary>
    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        'APPLY QUERYS TO ALL NODES
        Try
            Dim where As String = ""
            Dim vol_ger As String = "" 'OUTL.P1_VOL
            Dim vol_die As String = "" 'OUTL.P2_VOL
            Dim NomRegion As String = TreeView1.Nodes(0).Text
            ' Compares the root text, minus its last character, with the same-length prefix of the
            ' clicked node's path. On a match, the base-case filter (type below 5, plain
            ' P1_VOL/P2_VOL) is used. Otherwise type 7 is also included, and each *_VOL_TAC value
            ' is preferred when positive.
            If NomRegion.Substring(0, NomRegion.Length - 1) = e.Node.FullPath.ToString.Substring(0, NomRegion.Length - 1) Then
                ' The where fragment always ends in "and ", so every query finishes it with "1=1"
                ' or a further condition, and level-1 code can append a region test to it.
                where = " OUTL.TYPE_OF_OPERATION < 5 and "
                vol_ger = "OUTL.P1_VOL"
                vol_die = "OUTL.P2_VOL"
            Else
                where = " (OUTL.TYPE_OF_OPERATION < 5 Or OUTL.TYPE_OF_OPERATION = 7) and "
                ' MySQL IF(cond, a, b): falls back to the plain volume when the alternative volume
                ' is zero or less.
                vol_ger = "If(OUTL.P1_VOL_TAC > 0, OUTL.P1_VOL_TAC, OUTL.P1_VOL)"
                vol_die = "If(OUTL.P2_VOL_TAC > 0, OUTL.P2_VOL_TAC, OUTL.P2_VOL)"
            End If
            ' MyMenu2 item visibility by level: root shows items 0 and 1, a region shows item 5
            ' only, and brand/MARKET and outlet nodes show items 2 to 5. The code depends on the
            ' menu items keeping these indexes.
            If e.Button = Windows.Forms.MouseButtons.Right And e.Node.Level = 0 Then
                TreeView1.ContextMenuStrip = MyMenu2
                MyMenu2.Items(0).Visible = True
                MyMenu2.Items(1).Visible = True
                MyMenu2.Items(2).Visible = False
                MyMenu2.Items(3).Visible = False
                MyMenu2.Items(4).Visible = False
                MyMenu2.Items(5).Visible = False
            ElseIf e.Button = Windows.Forms.MouseButtons.Right And e.Node.Level = 1 Then
                TreeView1.ContextMenuStrip = MyMenu2
                MyMenu2.Items(0).Visible = False
                MyMenu2.Items(1).Visible = False
                MyMenu2.Items(2).Visible = False
                MyMenu2.Items(3).Visible = False
                MyMenu2.Items(4).Visible = False
                MyMenu2.Items(5).Visible = True
            ElseIf e.Button = Windows.Forms.MouseButtons.Right And e.Node.Level = 2 Then
                TreeView1.ContextMenuStrip = MyMenu2
                MyMenu2.Items(0).Visible = False
                MyMenu2.Items(1).Visible = False
                MyMenu2.Items(2).Visible = True
                MyMenu2.Items(3).Visible = True
                MyMenu2.Items(4).Visible = True
                MyMenu2.Items(5).Visible = True
            ElseIf e.Button = Windows.Forms.MouseButtons.Right And e.Node.Level = 3 Then
                TreeView1.ContextMenuStrip = MyMenu2
                MyMenu2.Items(0).Visible = False
                MyMenu2.Items(1).Visible = False
                MyMenu2.Items(2).Visible = True
                MyMenu2.Items(3).Visible = True
                MyMenu2.Items(4).Visible = True
                MyMenu2.Items(5).Visible = True
                ' For text "1234/NAME", InStr finds "/" at 5, so Mid(text, 1, 4) yields "1234",
                ' which is converted into the Double estacion.
                Dim l As Integer = 0
                Dim first_space As Integer = 1
                l = InStr(first_space, e.Node.Text, "/")
                estacion = Mid(e.Node.Text, first_space, l - first_space)
            Else
                ' Left click on the root shows per-brand statistics over every qualifying outlet.
                If e.Button = Windows.Forms.MouseButtons.Left And e.Node.Level = 0 Then
                    MyMenu2.Items(2).Visible = False
                    MyMenu2.Items(3).Visible = False
                    MyMenu2.Items(4).Visible = False
                    VerticalSplitContainer.Panel2Collapsed = False
                    Me.Text = e.Node.Text
                    ' Three per-brand subqueries: P1 covers outlets with vol_ger above 0, P2 those
                    ' with vol_die above 0, and P3 those with either. Each gives count, rounded
                    ' average, total, outlet share (brand count over all counted outlets ×100),
                    ' market share (brand volume over total volume ×100), and an effectiveness
                    ' ratio (market share ÷ outlet share). Example: 10 of 50 outlets is 20%, and
                    ' 300 of 1000 volume is 30%, so the ratio is 1.5. Inner joins keep only brands
                    ' present in all three. Result columns are 0 Brand, 1–6 P1, 7–12 P2, 13–18 P3.
                    Dim sqlQuery As String = "select P1.*, P2.`D # EDS`, P2.`D Vol Avg`, P2.`D Vol Tot`, P2.`D Outl Shr`,P2.`D mkt Shr`,P2.`D Effct Ratio`, " &
                    "P3.`G+D # EDS`, P3.`G+D Vol Avg`, P3.`G+D Vol Tot`, P3.`G+D Outl Shr`,P3.`G+D mkt Shr`,P3.`G+D Effct Ratio` " &
                     " from (select c.P1_BR_NAME as Brand, count(*) as `G # EDS`, " &
                  "round(avg(" & vol_ger.Replace("OUTL", "c") & "),0) as `G Vol Avg`, " &
                  "sum(" & vol_ger.Replace("OUTL", "c") & ") as `G Vol Tot`, " &
                  " round(count(*)/(select count(*) from OUTL where " & where & " " & vol_ger & ">0)*100,2) as `G Outl Shr`, " &
                  "round( sum(" & vol_ger.Replace("OUTL", "c") & ")/(select sum(" & vol_ger & ") from OUTL where " & where & " 1=1)*100 ,2)as `G mkt Shr`, " &
                  " round( (sum(" & vol_ger.Replace("OUTL", "c") & ")/(select sum(" & vol_ger & ") from OUTL where " & where & " 1=1)*100 ) " &
                  " /  (count(*)/(select count(*) from OUTL where " & where & " " & vol_ger & ">0)*100) ,2) as `G Effct Ratio` " &
                  " from OUTL as c where " & vol_ger.Replace("OUTL", "c") & ">0 and " & where.Replace("OUTL", "c") & " 1=1 group by c.P1_BR_NAME ) as P1 inner join " &
                 " (select c.P1_BR_NAME as Brand, count(*) as `D # EDS`, round(avg(" & vol_die.Replace("OUTL", "c") & "),0) as`D Vol Avg`,sum(" & vol_die.Replace("OUTL", "c") & ") as `D Vol Tot`, " &
                  " round(count(*)/(select count(*) from OUTL where " & where & " " & vol_die & ">0)*100,2) as `D Outl Shr`, " &
                  " round(sum(" & vol_die.Replace("OUTL", "c") & ")/(select sum(" & vol_die & ") from OUTL where " & where & " 1=1)*100 ,2) as `D mkt Shr`, " &
                  " round(((sum(" & vol_die.Replace("OUTL", "c") & ")/(select sum(" & vol_die & ") from OUTL where " & where & " 1=1)*100) " &
                  " / (count(*)/(select count(*) from OUTL where " & where & " " & vol_die & ">0)*100)),2) as `D Effct Ratio` " &
                  " from OUTL as c where " & where.Replace("OUTL", "c") & " " & vol_die.Replace("OUTL", "c") & ">0 group by c.P1_BR_NAME ) as P2 on P1.Brand=P2.Brand inner join " &
                 " (select c.P1_BR_NAME as Brand1,c.P2_BR_NAME as Brand2, count(*) as `G+D # EDS`, round(avg(" & vol_ger.Replace("OUTL", "c") & "+" & vol_die.Replace("OUTL", "c") & "),0) as`G+D Vol Avg`,sum(" & vol_ger.Replace("OUTL", "c") & "+" & vol_die.Replace("OUTL", "c") & ") as `G+D Vol Tot`, " &
                  " round(count(*)/(select count(*) from OUTL where " & where & " (" & vol_ger & ">0 or " & vol_die & ">0))*100,2) as `G+D Outl Shr`, " &
                  " round(sum(" & vol_ger.Replace("OUTL", "c") & "+" & vol_die.Replace("OUTL", "c") & ")/(select sum(" & vol_ger & "+" & vol_die & ") from OUTL where " & where & " 1=1)*100 ,2) as `G+D mkt Shr`, " &
                  " round(((sum(" & vol_ger.Replace("OUTL", "c") & "+" & vol_die.Replace("OUTL", "c") & ")/(select sum(" & vol_ger & "+" & vol_die & ") from OUTL where " & where & " 1=1)*100) " &
                  " / (count(*)/(select count(*) from OUTL where " & where & " (" & vol_ger & ">0 or " & vol_die & ">0))*100)),2) as `G+D Effct Ratio` " &
                  " from OUTL as c where " & where.Replace("OUTL", "c") & " (" & vol_ger.Replace("OUTL", "c") & ">0 " &
                  " or " & vol_die.Replace("OUTL", "c") & ">0) group by c.P1_BR_NAME ) as P3 on P1.Brand=P3.Brand1 and  P2.Brand=P3.Brand2 "
                    Dim dttemp As DataTable = BD.QueryView(sqlQuery, "")
                    ' Builds a MARKET summary row. Counts (1, 7, 13) and totals (3, 9, 15) are
                    ' summed. Averages (2, 8, 14) are the plain mean of the brand averages, not
                    ' weighted by outlet count, e.g. brand averages 100 and 300 give 200. Shares
                    ' are fixed at 100 and ratios at 1.
                    Dim dRow As DataRow = dttemp.NewRow
                    dRow(0) = "MARKET"
                    dRow(1) = 0
                    dRow(2) = 0
                    dRow(3) = 0
                    dRow(7) = 0
                    dRow(8) = 0
                    dRow(9) = 0
                    ' With no brand rows the summary row is never added, so an empty result shows
                    ' no MARKET line.
                    If dttemp.Rows.Count > 0 Then
                        For Each reng As DataRow In dttemp.Rows
                            dRow(1) += reng(1)
                            dRow(3) += reng(3)
                            dRow(7) += reng(7)
                            dRow(9) += reng(9)
                            dRow(2) += reng(2)
                            dRow(8) += reng(8)
                        Next
                        ' Safe from division by zero here because this branch runs only when at
                        ' least one row exists.
                        dRow(2) /= dttemp.Rows.Count
                        dRow(8) /= dttemp.Rows.Count
                        dRow(4) = "100.00"
                        dRow(5) = "100.00"
                        dRow(10) = "100.00"
                        dRow(11) = "100.00"
                        dRow(6) = "1.00"
                        dRow(12) = "1.00"
                        dRow(13) = 0
                        dRow(14) = 0
                        dRow(15) = 0
                        For Each reng As DataRow In dttemp.Rows
                            dRow(13) += reng(13)
                            dRow(15) += reng(15)
                            dRow(14) += reng(14)
                        Next
                        dRow(14) /= dttemp.Rows.Count
                        dRow(16) = "100.00"
                        dRow(17) = "100.00"
                        dRow(18) = "1"

                        ' Added last, so the summary row appears below the brand rows.
                        dttemp.Rows.Add(dRow)
                    End If
                    Me.DataGridView1.DataSource = dttemp
                    ' Shades the P2 block (columns 7–12) to set it apart from the blocks on either
                    ' side.
                    DataGridView1.Columns(7).DefaultCellStyle.BackColor = Color.LightBlue
                    DataGridView1.Columns(8).DefaultCellStyle.BackColor = Color.LightBlue
                    DataGridView1.Columns(9).DefaultCellStyle.BackColor = Color.LightBlue
                    DataGridView1.Columns(10).DefaultCellStyle.BackColor = Color.LightBlue
                    DataGridView1.Columns(11).DefaultCellStyle.BackColor = Color.LightBlue
                    DataGridView1.Columns(12).DefaultCellStyle.BackColor = Color.LightBlue
                ElseIf e.Button = Windows.Forms.MouseButtons.Left And e.Node.Level = 1 Then
                    DataGridView1.Visible = True
                    MyMenu2.Items(2).Visible = False
                    MyMenu2.Items(3).Visible = False
                    MyMenu2.Items(4).Visible = False
                    Me.Text = e.Node.Text
                    If e.Node.Text = "MARKET" Then
                        Me.DataGridView1.DataSource = BD.QueryView("select c.OUTL_ID as ID, c.OUTL_NAME as NAME,  c.P1_BR_NAME as BRAND, c.ADDRESS_PRIMARY as ADDRESS,c.SUBURB, c.TYPE_OF_OPERATION as 'TYPE OPER.', " & vol_ger.Replace("OUTL", "c") & " as `AVG " & vol1 & "`, (" & vol_die.Replace("OUTL", "c") & ") as `AVG " & vol2 & "` , (c.P3_VOL) as `AVG " & vol3 & "` from OUTL as c where " & where.Replace("OUTL", "c") & " 1=1 order by c.OUTL_ID", "")
                    Else
                        ' The region test is appended to where, so every subquery, including each
                        ' share's denominator, is limited to this region. Shares are therefore
                        ' relative to the region, not the whole market.
                        where = where & " OUTL.REGION='" & SqlText(e.Node.Name) & "' and "
                        ' Same statistics as the root query, except P3 is joined on Brand1 only,
                        ' so no P2 brand match is required here.
                        Dim sqlQuery As String = "select P1.*, P2.`D # EDS`, P2.`D Vol Avg`, P2.`D Vol Tot`, P2.`D Outl Shr`,P2.`D mkt Shr`,P2.`D Effct Ratio`, " &
                    "P3.`G+D # EDS`, P3.`G+D Vol Avg`, P3.`G+D Vol Tot`, P3.`G+D Outl Shr`,P3.`G+D mkt Shr`,P3.`G+D Effct Ratio` " &
                     " from (select c.P1_BR_NAME as Brand, count(*) as `G # EDS`, " &
                  "round(avg(" & vol_ger.Replace("OUTL", "c") & "),0) as `G Vol Avg`, " &
                  "sum(" & vol_ger.Replace("OUTL", "c") & ") as `G Vol Tot`, " &
                  " round(count(*)/(select count(*) from OUTL where " & where & " " & vol_ger & ">0)*100,2) as `G Outl Shr`, " &
                  "round( sum(" & vol_ger.Replace("OUTL", "c") & ")/(select sum(" & vol_ger & ") from OUTL where " & where & " 1=1)*100 ,2)as `G mkt Shr`, " &
                  " round( (sum(" & vol_ger.Replace("OUTL", "c") & ")/(select sum(" & vol_ger & ") from OUTL where " & where & " 1=1)*100 ) " &
                  " /  (count(*)/(select count(*) from OUTL where " & where & " " & vol_ger & ">0)*100) ,2) as `G Effct Ratio` " &
                  " from OUTL as c where " & vol_ger.Replace("OUTL", "c") & ">0 and " & where.Replace("OUTL", "c") & " 1=1 group by c.P1_BR_NAME ) as P1 inner join " &
                 " (select c.P1_BR_NAME as Brand, count(*) as `D # EDS`, round(avg(" & vol_die.Replace("OUTL", "c") & "),0) as`D Vol Avg`,sum(" & vol_die.Replace("OUTL", "c") & ") as `D Vol Tot`, " &
                  " round(count(*)/(select count(*) from OUTL where " & where & " " & vol_die & ">0)*100,2) as `D Outl Shr`, " &
                  " round(sum(" & vol_die.Replace("OUTL", "c") & ")/(select sum(" & vol_die & ") from OUTL where " & where & " 1=1)*100 ,2) as `D mkt Shr`, " &
                  " round(((sum(" & vol_die.Replace("OUTL", "c") & ")/(select sum(" & vol_die & ") from OUTL where " & where & " 1=1)*100) " &
                  " / (count(*)/(select count(*) from OUTL where " & where & " " & vol_die & ">0)*100)),2) as `D Effct Ratio` " &
                  " from OUTL as c where " & where.Replace("OUTL", "c") & " " & vol_die.Replace("OUTL", "c") & ">0 group by c.P1_BR_NAME ) as P2 on P1.Brand=P2.Brand inner join " &
                 " (select c.P1_BR_NAME as Brand1,c.P2_BR_NAME as Brand2, count(*) as `G+D # EDS`, round(avg(" & vol_ger.Replace("OUTL", "c") & "+" & vol_die.Replace("OUTL", "c") & "),0) as`G+D Vol Avg`,sum(" & vol_ger.Replace("OUTL", "c") & "+" & vol_die.Replace("OUTL", "c") & ") as `G+D Vol Tot`, " &
                  " round(count(*)/(select count(*) from OUTL where " & where & " (" & vol_ger & ">0 or " & vol_die & ">0))*100,2) as `G+D Outl Shr`, " &
                  " round(sum(" & vol_ger.Replace("OUTL", "c") & "+" & vol_die.Replace("OUTL", "c") & ")/(select sum(" & vol_ger & "+" & vol_die & ") from OUTL where " & where & " 1=1)*100 ,2) as `G+D mkt Shr`, " &
                  " round(((sum(" & vol_ger.Replace("OUTL", "c") & "+" & vol_die.Replace("OUTL", "c") & ")/(select sum(" & vol_ger & "+" & vol_die & ") from OUTL where " & where & " 1=1)*100) " &
                  " / (count(*)/(select count(*) from OUTL where " & where & " (" & vol_ger & ">0 or " & vol_die & ">0))*100)),2) as `G+D Effct Ratio` " &
                  " from OUTL as c where " & where.Replace("OUTL", "c") & " (" & vol_ger.Replace("OUTL", "c") & ">0 " &
                  " or " & vol_die.Replace("OUTL", "c") & ">0) group by c.P1_BR_NAME ) as P3 on P1.Brand=P3.Brand1 "
                        ' The MARKET summary row below is built exactly as for the root, using the
                        ' same column indexes.
                        Dim dttemp As DataTable = BD.QueryView(sqlQuery, "")
                        Dim dRow As DataRow = dttemp.NewRow
                        dRow(0) = "MARKET"
                        dRow(1) = 0
                        dRow(2) = 0
                        dRow(3) = 0
                        dRow(7) = 0
                        dRow(8) = 0
                        dRow(9) = 0
                        If dttemp.Rows.Count > 0 Then
                            For Each reng As DataRow In dttemp.Rows
                                dRow(1) += reng(1)
                                dRow(3) += reng(3)
                                dRow(7) += reng(7)
                                dRow(9) += reng(9)
                                dRow(2) += reng(2)
                                dRow(8) += reng(8)
                            Next
                            dRow(2) /= dttemp.Rows.Count
                            dRow(8) /= dttemp.Rows.Count
                            dRow(4) = "100.00"
                            dRow(5) = "100.00"
                            dRow(10) = "100.00"
                            dRow(11) = "100.00"
                            dRow(6) = "1.00"
                            dRow(12) = "1.00"
                            dRow(13) = 0
                            dRow(14) = 0
                            dRow(15) = 0
                            For Each reng As DataRow In dttemp.Rows
                                dRow(13) += reng(13)
                                dRow(15) += reng(15)
                                dRow(14) += reng(14)
                            Next
                            dRow(14) /= dttemp.Rows.Count
                            dRow(16) = "100.00"
                            dRow(17) = "100.00"
                            dRow(18) = "1"
                            dttemp.Rows.Add(dRow)
                        End If
                        Me.DataGridView1.DataSource = dttemp
                    End If

                    DataGridView1.Columns(7).DefaultCellStyle.BackColor = Color.LightBlue
                    DataGridView1.Columns(8).DefaultCellStyle.BackColor = Color.LightBlue
                    DataGridView1.Columns(9).DefaultCellStyle.BackColor = Color.LightBlue
                    DataGridView1.Columns(10).DefaultCellStyle.BackColor = Color.LightBlue
                    DataGridView1.Columns(11).DefaultCellStyle.BackColor = Color.LightBlue
                    DataGridView1.Columns(12).DefaultCellStyle.BackColor = Color.LightBlue
                    VerticalSplitContainer.Panel2Collapsed = False
                    VerticalSplitContainer.Panel2.Enabled = True
                    VerticalSplitContainer.Panel2.VerticalScroll.Enabled = True
                ElseIf e.Button = Windows.Forms.MouseButtons.Left And e.Node.Level = 2 Then
                    DataGridView1.Visible = True
                    MyMenu2.Items(2).Visible = False
                    MyMenu2.Items(3).Visible = False
                    MyMenu2.Items(4).Visible = False
                    Me.Text = e.Node.Text
                    If e.Node.Text = "MARKET" Then
                        ' Lists every outlet of the parent region with its three volumes.
                        Dim sqlQuerys As String = "select c.OUTL_ID as ID, c.OUTL_NAME as NAME,  c.P1_BR_NAME as BRAND, c.ADDRESS_PRIMARY as ADDRESS,c.SUBURB, c.TYPE_OF_OPERATION as 'TYPE OPER.',  " & vol_ger.Replace("OUTL", "c") & " as `" & vol1 & "`, (" & vol_die.Replace("OUTL", "c") & ") as `" & vol2 & "` , (c.P3_VOL) as `" & vol3 & "` from OUTL as c where " & where.Replace("OUTL", "c") & " REGION='" & SqlText(e.Node.Parent.Name) & "'"
                        ' The summary row puts the outlet count in the ID column and NULL in the
                        ' five text columns, so both SELECTs return the same nine columns for the
                        ' UNION. Each volume is the rounded average.
                        Dim ssqlQuerys As String = "select count(*) as ID,NULL,NULL,NULL,NULL,NULL,round( AVG(" & vol_ger.Replace("OUTL", "c") & "),0) as `" & vol1 & "`,  round(AVG(" & vol_die.Replace("OUTL", "c") & "),0) as `" & vol2 & "` , round(AVG(c.P3_VOL),0) as `" & vol3 & "` from OUTL as c where " & where.Replace("OUTL", "c") & " REGION='" & SqlText(e.Node.Parent.Name) & "' group by REGION"
                        ' UNION without ALL also drops exact duplicate rows from the combined
                        ' result.
                        Me.DataGridView1.DataSource = BD.QueryView(sqlQuerys & " UNION " & ssqlQuerys, "")
                    Else
                        ' Same pair of queries, narrowed to the clicked brand (the node text)
                        ' inside the parent region.
                        Dim sqlQuerys As String = "select c.OUTL_ID as ID, c.OUTL_NAME as NAME,  c.P1_BR_NAME as BRAND, c.ADDRESS_PRIMARY as ADDRESS,c.SUBURB, c.TYPE_OF_OPERATION as 'TYPE OPER.', " & vol_ger.Replace("OUTL", "c") & " as `" & vol1 & "`, (" & vol_die.Replace("OUTL", "c") & ") as `" & vol2 & "` , (c.P3_VOL) as `" & vol3 & "` from OUTL as c where " & where.Replace("OUTL", "c") & " c.P1_BR_NAME= '" & SqlText(e.Node.Text) & "' and REGION='" & SqlText(e.Node.Parent.Name) & "'"
                        Dim ssqlQuerys As String = "select count(*) as ID,NULL,NULL,NULL,NULL,NULL,round( AVG(" & vol_ger.Replace("OUTL", "c") & "),0) as `" & vol1 & "`,  round(AVG(" & vol_die.Replace("OUTL", "c") & "),0) as `" & vol2 & "` , round(AVG(c.P3_VOL),0) as `" & vol3 & "` from OUTL as c where " & where.Replace("OUTL", "c") & " c.P1_BR_NAME= '" & SqlText(e.Node.Text) & "'  and REGION='" & SqlText(e.Node.Parent.Name) & "' group by c.P1_BR_NAME"
                        Me.DataGridView1.DataSource = BD.QueryView(sqlQuerys & " UNION " & ssqlQuerys, "")
                    End If

                    VerticalSplitContainer.Panel2Collapsed = False
                    VerticalSplitContainer.Panel2.Enabled = True
                    VerticalSplitContainer.Panel2.VerticalScroll.Enabled = True

                ElseIf e.Button = Windows.Forms.MouseButtons.Left And e.Node.Level = 3 Then
                    DataGridView1.Visible = True
                    MyMenu2.Items(2).Visible = True
                    MyMenu2.Items(3).Visible = True
                    MyMenu2.Items(4).Visible = True
                    Dim l As Integer = 0
                    Dim first_space As Integer = 1
                    l = InStr(first_space, e.Node.Text, "/")
                    Me.Text = "STORE: " & Mid(e.Node.Text, first_space, l - first_space)

                    VerticalSplitContainer.Panel2Collapsed = False
                    VerticalSplitContainer.Panel2.Enabled = True
                    VerticalSplitContainer.Panel2.VerticalScroll.Enabled = True
                    estacion = Mid(e.Node.Text, first_space, l - first_space)
                    ' Queries OUTL without an alias, so vol_ger, vol_die and where are used
                    ' unchanged. The ID is inserted unquoted as a number.
                    Me.DataGridView1.DataSource = BD.QueryView("select OUTL_ID as ID, OUTL_NAME as NAME,  P1_BR_NAME as BRAND, ADDRESS_PRIMARY as ADDRESS,SUBURB, TYPE_OF_OPERATION as 'TYPE OPER.',  " & vol_ger & " as `" & vol1 & "`, " & vol_die & " as `" & vol2 & "` , P3_VOL as `" & vol3 & "`  from OUTL where " & where & " OUTL_ID=" & Mid(e.Node.Text, first_space, l - first_space), "")
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Inserts a "Brand" image column at position 1, showing the same logo bitmap in every row.
    ''' </summary>
    Sub logo()
        Dim di As New DataGridViewImageColumn
        Dim bmp1 As New Bitmap(Logos_Dir & "Terpel.bmp")
        With di
            .Image = New Bitmap(bmp1)
            .Name = "Brand"
            .HeaderText = "Brand"
        End With
        DataGridView1.Columns.Insert(1, di)

        DataGridView1.AutoSize = True
    End Sub
    ''' <summary>
    ''' When the Brand column is formatted, displays the ContactName and Phone cells of the same row
    ''' joined by " : ".
    ''' </summary>
    Private Sub OnCellFormatting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
        'Indicate that the formatting has been done.
        If e.ColumnIndex = DataGridView1.Columns("Brand").Index Then
            e.FormattingApplied = True
            'Retrieve the appropriate data source field values.
            Dim row As DataGridViewRow = Me.DataGridView1.Rows(e.RowIndex)
            'Set the cell formatted value.
            e.Value = String.Format("{0} : {1}", _
                row.Cells("ContactName").Value, row.Cells("Phone").Value)
        End If

    End Sub

    ''' <summary>
    ''' Looks up the current estacion outlet and passes its LATY_NUM and LONX_NUM to the page's
    ''' "CenterMap" script. Because it also handles MyMenu2.Click, a click anywhere on that menu
    ''' runs it too.
    ''' </summary>
    Private Sub MapaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem3.Click, MyMenu2.Click
        Dim data As DataTable = New DataTable
        Dim sqlQuery As String = "SELECT * from OUTL where OUTL_ID= " & estacion & ";"
        data = BD.QueryView(sqlQuery, "")
        ' An unknown ID returns no rows, and the map is then left unchanged.
        If data.Rows.Count > 0 Then
            Dim varRowLocal As DataRow = data.Rows(0)
            Dim arg(1) As Object
            arg(0) = varRowLocal("LATY_NUM")
            arg(1) = varRowLocal("LONX_NUM")
            webBrowser1.Document.InvokeScript("CenterMap", arg)
        End If
    End Sub
    ''' <summary>
    ''' Sets the shared nSubjectOUTL (CInt rounds estacion) and opens the photo form only if
    ''' "&lt;id&gt;A.JPG" exists in Photos_Dir.
    ''' </summary>
    Private Sub FotoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem4.Click
        nSubjectOUTL = CInt(estacion)
        If Exist(Photos_Dir & nSubjectOUTL & "A.JPG") Then
            Dim infs As New MyPhotos
            infs.Show()
        Else
            MsgBox("No Picture available for outlet " & nSubjectOUTL)
        End If
    End Sub

    ''' <summary>
    ''' Sets nSubjectOUTL, then picks the one-pager form by comparing Market_Name in upper case. Any
    ''' market not listed gets the default form.
    ''' </summary>
    Private Sub DatosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem5.Click
        nSubjectOUTL = CInt(estacion)
        If Market_Name.ToUpper = "TEGUCIGALPA" Or Market_Name.ToUpper = "HONDURAS" Then
            Dim ops As New OnePAGERHonduras
            ops.Show()
        ElseIf Market_Name.ToUpper = "CHILE BOLICHES" Then
            Dim ops As New frmOnePagerOil
            ops.Show()
        ElseIf Market_Name.ToUpper = "SAPPORO" Then
            Dim ops As New frmOnePAGER_JP
            ops.Show()
        Else
            Dim ops As New frmOnePAGERgasLat
            ops.Show()
        End If
    End Sub

    ''' <summary>
    ''' After the splitter moves, turns on vertical-only scroll bars once the grid holds more than
    ''' 25 rows. Nothing here switches them back.
    ''' </summary>
    Private Sub VerticalSplitContainer_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles VerticalSplitContainer.SplitterMoved
        If Me.DataGridView1.RowCount > 25 Then
            Me.DataGridView1.ScrollBars = ScrollBars.Vertical
        End If
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem1.Click
        TreeView1.CheckBoxes = True
    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem2.Click
        TreeView1.CheckBoxes = False
    End Sub

    ''' <summary>
    ''' Sets the same check state on the node and its entire subtree. Each assignment raises
    ''' AfterCheck, which flagCheckNode keeps from cascading again.
    ''' </summary>
    Private Sub NodosCheckRecursive(ByVal n As TreeNode, ByVal check As Boolean)
        n.Checked = check
        Dim iNode As TreeNode
        For Each iNode In n.Nodes
            NodosCheckRecursive(iNode, check)
        Next
    End Sub
    ''' <summary>
    ''' Walks the whole subtree and appends " OUTL.OUTL_ID = &lt;Tag&gt; Or" for each checked outlet
    ''' node (level 3). The trailing "Or" is removed by the caller.
    ''' </summary>
    Private Sub GetSelectedNodes(ByVal nodes As TreeNodeCollection)

        For Each node As TreeNode In nodes
            If node.Checked And node.Level = 3 Then
                gTreeCheckNodeWhere &= " OUTL.OUTL_ID = " & node.Tag & " Or"
            End If

            GetSelectedNodes(node.Nodes)
        Next
    End Sub
    ''' <summary>
    ''' For each checked outlet node, reads its coordinates and calls "OneCircle" with latitude,
    ''' longitude and the running ISCB index. Outlets with no row are skipped and do not use up an
    ''' index.
    ''' </summary>
    Private Sub GetSelectedNodesCircle(ByVal nodes As TreeNodeCollection)
        Dim dt As DataTable
        For Each node As TreeNode In nodes
            If node.Checked And node.Level = 3 Then
                dt = BD.QueryView("select laty_num, lonx_num from OUTL where OUTL.OUTL_ID = " & node.Tag, "")
                If dt.Rows.Count > 0 Then
                    Dim arg(2) As Object
                    arg(0) = dt.Rows.Item(0).Item(0)
                    arg(1) = dt.Rows.Item(0).Item(1)
                    arg(2) = ISCB
                    webBrowser1.Document.InvokeScript("OneCircle", arg)
                    ISCB += 1
                End If
            End If

            GetSelectedNodesCircle(node.Nodes)
        Next
    End Sub

    ''' <summary>
    ''' Calls the page scripts in a fixed order: "setbounds", then one "OneCircle" per checked
    ''' outlet, then "plotcircles" and finally "fitbounds". rThereCircles is set even when nothing
    ''' was checked.
    ''' </summary>
    Private Sub CirclesToSelectionToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        Dim args(0) As Object
        rThereCircles = True
        args(0) = 0
        webBrowser1.Document.InvokeScript("setbounds", args)
        For Each node As TreeNode In TreeView1.Nodes
            GetSelectedNodesCircle(node.Nodes)
        Next
        webBrowser1.Document.InvokeScript("plotcircles", args)
        webBrowser1.Document.InvokeScript("fitbounds", args)
        rThereCircles = True
    End Sub

    ''' <summary>
    ''' Asks the page to clear circles only when circles were requested, and then resets the flag.
    ''' </summary>
    Private Sub ClearCirclesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        Dim args(0) As Object
        args(0) = 0
        If rThereCircles Then
            webBrowser1.Document.InvokeScript("clearcircles", args)
        Else
            Return
        End If

        rThereCircles = False
    End Sub

    ''' <summary>
    ''' Builds the shared gTreeCheckNodeWhere from the checked outlets. With outlets 12 and 34
    ''' checked it becomes " ( OUTL.OUTL_ID = 12 Or OUTL.OUTL_ID = 34 )". The variable is reset to "
    ''' (" on each call.
    ''' </summary>
    Private Sub ViewSelectionToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ViewSelectionToolStripMenuItem.Click
        gTreeCheckNodeWhere = " ("
        For Each node As TreeNode In TreeView1.Nodes
            GetSelectedNodes(node.Nodes)
        Next

        ' An unchanged " (" means no outlet is checked.
        If gTreeCheckNodeWhere = " (" Then
            MsgBox("No nodes selected")
        Else
            ' Removes the final "Or" (two characters), then closes the parenthesis before the page
            ' script "ShowMarkersTree" runs.
            gTreeCheckNodeWhere = gTreeCheckNodeWhere.Substring(0, gTreeCheckNodeWhere.Length - 2)
            gTreeCheckNodeWhere &= ")"
            webBrowser1.Document.InvokeScript("ShowMarkersTree")
        End If
    End Sub

    ''' <summary>
    ''' Cascades a check or uncheck to all descendants. The flag is set around the cascade so the
    ''' child AfterCheck events it raises return at once. The tree built at load stops at level 3,
    ''' so every node there cascades.
    ''' </summary>
    Private Sub TreeView1_AfterCheck_1(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCheck
        If Not (flagCheckNode) Then
            flagCheckNode = True
            If e.Node.Level <> 4 Then
                NodosCheckRecursive(e.Node, e.Node.Checked)
            End If
            flagCheckNode = False
        End If
    End Sub

    ''' <summary>
    ''' Formats grid cells while a data source is bound. Any exception, for example when a column
    ''' lookup fails, is swallowed, so formatting simply doesn't happen for that cell.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        Try
            If Me.DataGridView1.DataSource IsNot Nothing Then
                ' For a Brand column, the cell shows the brand twice, as "X : X".
                If e.ColumnIndex = DataGridView1.Columns("Brand").Index Then
                    e.FormattingApplied = True
                    'Retrieve the appropriate data source field values.
                    Dim row As DataGridViewRow = Me.DataGridView1.Rows(e.RowIndex)
                    'Set the cell formatted value.
                    e.Value = String.Format("{0} : {1}", row.Cells("Brand").Value, row.Cells("Brand").Value)
                ElseIf e.ColumnIndex = 6 Or e.ColumnIndex = 12 Or e.ColumnIndex = 18 Then
                    ' Columns 6, 12 and 18 are the effectiveness ratios in the statistics grids.
                    ' "0.#0#" always shows at least two decimals and at most three, e.g. 1.5 shows
                    ' as "1.50" and 1.2345 as "1.235".
                    e.CellStyle.Format = "0.#0#"
                    e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                Else
                    ' Other numeric cells show at most three decimals with trailing zeros dropped,
                    ' e.g. 2.5 shows as "2.5".
                    e.CellStyle.Format = "0.###"
                    e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                End If
            End If
        Catch ex As Exception

        End Try
        
    End Sub
End Class
