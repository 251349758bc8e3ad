''' <summary>
''' Builds a tree of outlets in two roots, a base case and a projects view, each holding a flat
''' MARKET list of all outlets followed by one node per brand with that brand's outlets, and fills
''' the grid beside it with query results for the clicked node. Load reads the OUTL table once,
''' limited to one area when ini_ has set a non-zero area beforehand. NodeMouseClick decides from
''' the clicked node's root whether to use the plain volume columns or the positive
''' P1_VOL_TAC/P2_VOL_TAC values, then builds a brand summary, an outlet list or a single outlet row
''' by Level. Right clicks and outlet clicks store the outlet ID in estacion, which the menu
''' handlers use to centre the map in webBrowser1, open the photo form or open a one-pager form.
''' Checked nodes are turned into a shared OR filter or into circle plots sent to the browser page
''' as script calls.
''' </summary>
Public Class frmTreeViewAnalysis
    ''' <summary>
    ''' Outlet ID of the last outlet node clicked, taken from the node text before the "/"; it is 0
    ''' until such a click and is concatenated into the SQL of the menu handlers.
    ''' </summary>
    Private estacion As Double
    Private cSCBMenu As New System.Windows.Forms.ContextMenu

    Private Operation_Type() As String = {"N/A", "POT", "POD", "AFIL", "OTRO", "CER.", "E.C."}
    Private LARadius As Integer = 2

    Private Producto As Integer
    ''' <summary>
    ''' Delegate of the type Image.GetThumbnailImage takes as its abort callback, bound to
    ''' MycallBack.
    ''' </summary>
    Private CallBack As New System.Drawing.Image.GetThumbnailImageAbort(AddressOf MycallBack)

    ''' <summary>
    ''' Column name read for the Address column of the single-outlet query; Load picks it from
    ''' MODEL, so it is empty until the form has loaded.
    ''' </summary>
    Private address As String
    ''' <summary>
    ''' Area filter for every query; zero means the whole OUTL table, any other value adds a join to
    ''' AREAS_OUTL on this Area_ID.
    ''' </summary>
    Private myArea_ID As Integer
    ''' <summary>
    ''' Grid headers for the three volume columns; they are also placed inside backticks in the SQL,
    ''' and Load replaces them with generic names when MODEL is JPCST.
    ''' </summary>
    Private vol1 As String = "GAS VOL"
    Private vol2 As String = "DIESEL VOL"
    Private vol3 As String = "T-C VOL"

    ''' <summary>
    ''' Returns False, which tells the thumbnail call not to abort.
    ''' </summary>
    Public Function MycallBack() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Stores the area filter; call it before the form is shown, because Load reads myArea_ID once
    ''' to build the tree queries and the title.
    ''' </summary>
    Public Sub ini_(ByVal id As Integer)
        myArea_ID = id
    End Sub

    ''' <summary>
    ''' Running index passed as the third argument to the page's OneCircle script; it rises by one
    ''' per circle drawn and is not reset anywhere in this class.
    ''' </summary>
    Private ISCB As Integer = 0
    ''' <summary>
    ''' Set after circles are plotted so the clear handler only calls the page's clearcircles script
    ''' when something was drawn.
    ''' </summary>
    Private rThereCircles As Boolean = False
    ''' <summary>
    ''' Re-entry guard for AfterCheck: setting Checked inside that handler raises AfterCheck again
    ''' for every changed node.
    ''' </summary>
    Private flagCheckNode As Boolean = False

    ''' <summary>
    ''' Root 0 is the base case and root 1 the projects view; NodeMouseClick relies on this order
    ''' and on root 0's text to tell the two apart. Under each root, index 0 is MARKET and the brand
    ''' nodes follow in brand order. Any exception is shown in a message box and leaves the tree as
    ''' far as it got.
    ''' </summary>
    Private Sub TreeView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim MyNode As System.Windows.Forms.TreeNode
            Dim VNODO As String
            Dim rPerece, rFather As DataRow
            Dim dtRecord, dtRecord1 As New DataTable
            Dim npdvNode As System.Windows.Forms.TreeNode
            Dim nodoPdv As System.Windows.Forms.TreeNode

            ' Copying cells from the grid always includes the column header text.
            DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            ' JPCST reads the ADDRESS column and shows generic volume headers; every other model
            ' reads ADDRESS_PRIMARY and keeps the default headers.
            If MODEL = "JPCST" Then
                address = "ADDRESS"
                vol1 = "VOL 1"
                vol2 = "VOL 2"
                vol3 = "VOL 3"
            Else
                address = "ADDRESS_PRIMARY"
            End If

            ' All image keys set below, such as the root and MARKET bitmaps, must exist in
            ' photoList or the node shows no image.
            ImageList1 = photoList
            Dim mySql As String
            ' Distinct brand names for the base case; these rows become the level-1 brand nodes
            ' after the MARKET node.
            If myArea_ID <> 0 Then
                mySql = "select distinct c.P1_BR_NAME from OUTL as c inner join AREAS_OUTL as a on c.OUTL_ID=a.OUTL_ID where c.TYPE_OF_OPERATION<5 and a.Area_ID=" & myArea_ID.ToString & " order by c.P1_BR_NAME"
            Else
                mySql = "select distinct c.P1_BR_NAME from OUTL as c where c.TYPE_OF_OPERATION<5 order by c.P1_BR_NAME"
            End If

            dtRecord = BD.QueryView(mySql, "")
            If myArea_ID <> 0 Then
                ' The title becomes the area name, and that text starts both root labels; if the
                ' area row is missing, Rows(0) throws and the Catch reports it.
                Me.Text = BD.QueryView("select Area_Name from AREAS where AREA_ID=" & myArea_ID.ToString, "").Rows(0).Item(0)
            Else
                Me.Text = Market_Name
            End If

            TreeView1.ImageList = ImageList1
            TreeView1.Nodes.Clear()

            ' Base-case root; its text ends in " - BASE CASE", which NodeMouseClick compares
            ' against clicked paths.
            npdvNode = TreeView1.Nodes.Add(Me.Text + " - BASE CASE")
            npdvNode.SelectedImageKey = "DORVANEX.bmp"
            npdvNode.ImageKey = "DORVANEX.bmp"
            npdvNode.TreeView.ShowPlusMinus = True

            ' MARKET node with key and text "MARKET"; the index 1 images are replaced by the keys
            ' set after it.
            nodoPdv = npdvNode.Nodes.Add("MARKET", "MARKET", 1, 1)
            nodoPdv.SelectedImageKey = "WORLD.bmp"
            nodoPdv.ImageKey = "WORLD.bmp"



            ' Outlet rows in the column order ID, name, brand; the brand loop below reads them by
            ' position 0, 1 and 2, so the SELECT order must stay.
            If myArea_ID <> 0 Then
                mySql = "SELECT OUTL.OUTL_ID,OUTL.OUTL_NAME,OUTL.P1_BR_NAME From OUTL inner join AREAS_OUTL as a on OUTL.OUTL_ID=a.OUTL_ID where OUTL.TYPE_OF_OPERATION<5 and a.Area_ID=" & myArea_ID.ToString & " order by OUTL.OUTL_ID;"
            Else
                mySql = "SELECT OUTL_ID,OUTL_NAME,P1_BR_NAME From OUTL where OUTL.TYPE_OF_OPERATION<5 order by OUTL_ID;"
            End If

            dtRecord1.Rows.Clear()
            dtRecord1 = BD.QueryView(mySql, "")

            If dtRecord1.Rows.Count > 0 Then
                For x = 0 To dtRecord1.Rows.Count - 1
                    rFather = dtRecord1.Rows(x)

                    ' Node key is the outlet ID and the text is "ID/NAME", for example outlet 105
                    ' named STATION A gives "105/STATION A"; the click handlers recover the ID
                    ' from the text before the "/".
                    MyNode = nodoPdv.Nodes.Add(rFather.Item("OUTL_ID"), rFather.Item("OUTL_ID") & "/" & rFather.Item("OUTL_NAME"), 2, 2)

                    ' Uses the brand's own bitmap name when that file exists in Logos_Dir,
                    ' otherwise a fallback key; the chosen key must also be present in the image
                    ' list to be drawn.
                    If IO.File.Exists(Logos_Dir & rFather.Item("P1_BR_NAME") & ".bmp") Then
                        VNODO = rFather.Item("P1_BR_NAME") & ".bmp"
                    Else
                        VNODO = "CVS.bmp"
                    End If

                    ' Tag carries the outlet ID, which GetSelectedNodes and GetSelectedNodesCircle
                    ' place into SQL.
                    MyNode.Tag = rFather.Item("OUTL_ID")
                    MyNode.ImageKey = VNODO
                    MyNode.SelectedImageKey = VNODO
                    MyNode.Checked = False
                Next
            End If

            If dtRecord.Rows.Count > 0 Then
                For y = 0 To dtRecord.Rows.Count - 1
                    rPerece = dtRecord.Rows(y)

                    ' Brand node at level 1, keyed and labelled with the brand name;
                    ' NodeMouseClick later uses this text as the brand in its WHERE clause.
                    nodoPdv = npdvNode.Nodes.Add(rPerece.Item("P1_BR_NAME"), rPerece.Item("P1_BR_NAME"), 1, 1)
                    If IO.File.Exists(Logos_Dir & rPerece.Item("P1_BR_NAME") & ".bmp") Then
                        VNODO = rPerece.Item("P1_BR_NAME") & ".bmp"
                    Else
                        VNODO = "CVS.bmp"
                    End If

                    nodoPdv.ImageKey = VNODO
                    nodoPdv.SelectedImageKey = VNODO


                    ' The same outlet table is reused for every brand, with RowFilter reassigned
                    ' each pass so the view holds only that brand's outlets. Appending "" turns a
                    ' DBNull brand into an empty string, and doubling quotes keeps a brand such as
                    ' O'HARA a valid filter literal.
                    Dim dtView As DataView = dtRecord1.DefaultView.Table.DefaultView
                    dtView.RowFilter = "P1_BR_NAME= " & "'" & Replace(rPerece.Item("P1_BR_NAME") & "", "'", "''") & "'"

                    If dtView.Count > 0 Then
                        For x = 0 To dtView.Count - 1

                            ' Row(0), Row(1) and Row(2) are ID, name and brand, matching the
                            ' outlet SELECT above.
                            MyNode = nodoPdv.Nodes.Add(dtView.Item(x).Row(0), dtView.Item(x).Row(0) & "/" & dtView.Item(x).Row(1), 2, 2)
                            If IO.File.Exists(Logos_Dir & dtView.Item(x).Row(2) & ".bmp") Then
                                VNODO = dtView.Item(x).Row(2) & ".bmp"
                            Else
                                VNODO = "CVS.bmp"
                            End If

                            MyNode.ImageKey = VNODO
                            MyNode.SelectedImageKey = VNODO
                            MyNode.Tag = dtView.Item(x).Row(0)
                        Next
                    End If
                Next
            End If


            '**********************************************************************************************
            'Para el base case proyectado
            If myArea_ID <> 0 Then
                ' The projects view also takes TYPE_OF_OPERATION 7 in addition to the values below
                ' 5 used by the base case.
                mySql = "select distinct c.P1_BR_NAME from OUTL as c inner join AREAS_OUTL as a on c.OUTL_ID=a.OUTL_ID where (c.TYPE_OF_OPERATION<5 or c.TYPE_OF_OPERATION=7) and a.Area_ID=" & myArea_ID.ToString & " order by c.P1_BR_NAME"
            Else
                mySql = "select distinct c.P1_BR_NAME from OUTL as c where (c.TYPE_OF_OPERATION<5 or c.TYPE_OF_OPERATION=7) order by c.P1_BR_NAME"
            End If

            dtRecord = BD.QueryView(mySql, "")

            ' Projects root, always Nodes(1), built the same way as the base case from the wider
            ' outlet set.
            npdvNode = TreeView1.Nodes.Add(Me.Text + " - PROJECTS")
            npdvNode.SelectedImageKey = "DORVANEX.bmp"
            npdvNode.ImageKey = "DORVANEX.bmp"
            npdvNode.TreeView.ShowPlusMinus = True

            nodoPdv = npdvNode.Nodes.Add("MARKET", "MARKET", 1, 1)
            nodoPdv.SelectedImageKey = "WORLD.bmp"
            nodoPdv.ImageKey = "WORLD.bmp"

            mySql = "SELECT * From OUTL order by OUTL_ID;"
            If myArea_ID <> 0 Then
                ' Same three-column order as the base-case query, which the brand loop reads by
                ' position.
                mySql = "SELECT OUTL.OUTL_ID,OUTL.OUTL_NAME,OUTL.P1_BR_NAME From OUTL inner join AREAS_OUTL as a on OUTL.OUTL_ID=a.OUTL_ID where (OUTL.TYPE_OF_OPERATION<5 or OUTL.TYPE_OF_OPERATION=7) and a.Area_ID=" & myArea_ID.ToString & " order by OUTL.OUTL_ID;"
            Else
                mySql = "SELECT OUTL.OUTL_ID,OUTL.OUTL_NAME,OUTL.P1_BR_NAME From OUTL where (OUTL.TYPE_OF_OPERATION<5 or OUTL.TYPE_OF_OPERATION=7) order by OUTL_ID;"
            End If

            dtRecord1.Rows.Clear()
            dtRecord1 = BD.QueryView(mySql, "")

            If dtRecord1.Rows.Count > 0 Then
                For x = 0 To dtRecord1.Rows.Count - 1
                    rFather = dtRecord1.Rows(x)

                    MyNode = nodoPdv.Nodes.Add(rFather.Item("OUTL_ID"), rFather.Item("OUTL_ID") & "/" & rFather.Item("OUTL_NAME"), 2, 2)

                    If IO.File.Exists(Logos_Dir & rFather.Item("P1_BR_NAME") & ".bmp") Then
                        VNODO = rFather.Item("P1_BR_NAME") & ".bmp"
                    Else
                        VNODO = "CVS.bmp"
                    End If

                    MyNode.ImageKey = VNODO
                    MyNode.SelectedImageKey = VNODO
                    MyNode.Checked = False
                    MyNode.Tag = rFather.Item("OUTL_ID")
                Next
            End If

            If dtRecord.Rows.Count > 0 Then
                For y = 0 To dtRecord.Rows.Count - 1
                    rPerece = dtRecord.Rows(y)

                    nodoPdv = npdvNode.Nodes.Add(rPerece.Item("P1_BR_NAME"), rPerece.Item("P1_BR_NAME"), 1, 1)
                    If IO.File.Exists(Logos_Dir & rPerece.Item("P1_BR_NAME") & ".bmp") Then
                        VNODO = rPerece.Item("P1_BR_NAME") & ".bmp"
                    Else
                        VNODO = "CVS.bmp"
                    End If

                    nodoPdv.ImageKey = VNODO
                    nodoPdv.SelectedImageKey = VNODO

                    ' Same per-brand filtering as in the base case, now over the projects outlet
                    ' set.
                    Dim dtView As DataView = dtRecord1.DefaultView.Table.DefaultView
                    dtView.RowFilter = "P1_BR_NAME= " & "'" & Replace(rPerece.Item("P1_BR_NAME") & "", "'", "''") & "'"

                    If dtView.Count > 0 Then
                        For x = 0 To dtView.Count - 1

                            MyNode = nodoPdv.Nodes.Add(dtView.Item(x).Row(0), dtView.Item(x).Row(0) & "/" & dtView.Item(x).Row(1), 2, 2)
                            If IO.File.Exists(Logos_Dir & dtView.Item(x).Row(2) & ".bmp") Then
                                VNODO = dtView.Item(x).Row(2) & ".bmp"
                            Else
                                VNODO = "CVS.bmp"
                            End If

                            MyNode.ImageKey = VNODO
                            MyNode.SelectedImageKey = VNODO
                            MyNode.Tag = dtView.Item(x).Row(0)
                        Next
                    End If
                Next
            End If
            '**********************************************************************************************


            With DataGridView1
                ' Grid layout for every result bound later: columns fill the width, headers
                ' centred, alternating rows tinted and no blank new-row line.
                .AutoSize = True
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .AlternatingRowsDefaultCellStyle.BackColor = Color.LightCyan
                .ColumnHeadersHeight = 40
                .AllowUserToAddRows = False
                .RowHeadersVisible = False
            End With
            dtRecord.Dispose()

            ' Nodes(0).Nodes(1) is the first brand node of the base case, because MARKET sits at
            ' index 0; EnsureVisible expands its parents and scrolls to it. With no brands this
            ' index throws and the Catch shows the message.
            TreeView1.Nodes(0).Nodes(1).EnsureVisible()

            VerticalSplitContainer.BorderStyle = BorderStyle.Fixed3D
            VerticalSplitContainer.Panel2.Enabled = True
            VerticalSplitContainer.Panel2.VerticalScroll.Enabled = True

            ' The grid panel stays hidden until a node is left-clicked.
            VerticalSplitContainer.Panel2Collapsed = True

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A root node's FullPath holds no PathSeparator, so IndexOf returns -1 and the edit is
    ''' cancelled; deeper nodes stay editable.
    ''' </summary>
    Private Sub TreeView1_BeforeLabelEdit(ByVal sender As Object, ByVal e As  _
        System.Windows.Forms.NodeLabelEditEventArgs)
        ' Don't allow editing the top level label.
        e.CancelEdit = (e.Node.FullPath.IndexOf( _
            TreeView1.PathSeparator) = -1)
    End Sub

    ''' <summary>
    ''' First picks the outlet filter and volume expressions from the root the node belongs to, then
    ''' branches on button and Level. Right clicks only choose menu items and may set estacion. Left
    ''' clicks on a root show a brand summary, on a level-1 node an outlet list, and on a level-2
    ''' node one outlet.
    ''' </summary>
    Private Sub TreeView1_NodeMouseClick(ByVal sender As _
                Object, ByVal e As  _
        System.Windows.Forms.TreeNodeMouseClickEventArgs) _
        Handles TreeView1.NodeMouseClick

        Dim IO1 As Integer = 0
        Dim IO2 As Integer = 1
        Dim mySql As String
        Dim mySql1 As String
        Dim mySql2 As String

        Dim cstrFilter As String = ""
        Dim cstrVOL1, cstrVOL2 As String
        cstrVOL1 = ""
        cstrVOL2 = ""

        ' Compares root 0's text, minus its last character, with the same-length prefix of the
        ' clicked path. " - BASE CASE" is one character longer than " - PROJECTS", so the projects
        ' root's own path is exactly that length and Substring does not run past it, while its
        ' text differs at the end.
        Dim VNODE0 As String = TreeView1.Nodes(0).Text
        If VNODE0.Substring(0, VNODE0.Length - 1) = e.Node.FullPath.ToString.Substring(0, VNODE0.Length - 1) Then
            cstrFilter = " OUTL.TYPE_OF_OPERATION < 5 and "
            cstrVOL1 = "OUTL.P1_VOL"
            cstrVOL2 = "OUTL.P2_VOL"
        Else
            ' Projects view: adds type 7 outlets and, through the SQL IF function, uses the _TAC
            ' volume whenever it is above zero, falling back to the plain volume.
            cstrFilter = " (OUTL.TYPE_OF_OPERATION < 5 Or OUTL.TYPE_OF_OPERATION = 7) and "

            cstrVOL1 = "If(OUTL.P1_VOL_TAC > 0, OUTL.P1_VOL_TAC, OUTL.P1_VOL)"
            cstrVOL2 = "If(OUTL.P2_VOL_TAC > 0, OUTL.P2_VOL_TAC, OUTL.P2_VOL)"
        End If

        ' Right click on a root shows only menu items 0 and 1.
        If e.Button = MouseButtons.Right And e.Node.Level = 0 Then
            TreeView1.ContextMenuStrip = MyMenu2
            MyMenu2.Items.Item(0).Visible = True
            MyMenu2.Items.Item(1).Visible = True
            MyMenu2.Items.Item(2).Visible = False
            MyMenu2.Items.Item(3).Visible = False
            MyMenu2.Items.Item(4).Visible = False
            MyMenu2.Items.Item(5).Visible = False
        ElseIf e.Button = MouseButtons.Right And e.Node.Level = 1 Then
            TreeView1.ContextMenuStrip = MyMenu2
            MyMenu2.Items.Item(0).Visible = False
            MyMenu2.Items.Item(1).Visible = False
            MyMenu2.Items.Item(2).Visible = False
            MyMenu2.Items.Item(3).Visible = False
            MyMenu2.Items.Item(4).Visible = False
            MyMenu2.Items.Item(5).Visible = True
        ElseIf e.Button = MouseButtons.Right And e.Node.Level = 2 Then
            ' For "105/STATION A", InStr gives 4 and Mid takes 3 characters, "105", which is
            ' converted to Double on assignment.
            estacion = Mid(e.Node.Text, 1, InStr(1, e.Node.Text, "/") - 1)
            TreeView1.ContextMenuStrip = MyMenu2
            MyMenu2.Items.Item(0).Visible = False
            MyMenu2.Items.Item(1).Visible = False
            MyMenu2.Items.Item(2).Visible = True
            MyMenu2.Items.Item(3).Visible = True
            MyMenu2.Items.Item(4).Visible = True
            MyMenu2.Items.Item(5).Visible = True
        ElseIf e.Button = MouseButtons.Right And e.Node.Level = 3 Then

            ' Same parsing as above, reading from position IO2 up to the character before the "/".
            IO1 = 0
            IO2 = 1
            IO1 = InStr(IO2, e.Node.Text, "/")
            estacion = Mid(e.Node.Text, IO2, IO1 - IO2)
        ElseIf e.Button = MouseButtons.Left And e.Node.Level = 0 Then
            MyMenu2.Items.Item(2).Visible = False
            MyMenu2.Items.Item(3).Visible = False
            MyMenu2.Items.Item(4).Visible = False
            VerticalSplitContainer.Panel2Collapsed = False

            Me.Text = e.Node.Text

            ' P1 builds the G columns from the first volume and P2 the D columns from the second,
            ' each per brand over outlets with that volume above zero, joined on brand, so a brand
            ' missing from either side is dropped. Outlet share is brand outlets over all outlets
            ' times 100, market share is brand volume over total volume times 100, and the ratio
            ' is market share over outlet share: 10 of 50 outlets (20.00) with 300 of 1000 volume
            ' (30.00) gives 1.50. Replace("OUTL", "c") moves the shared expressions onto the alias
            ' c.
            If myArea_ID <> 0 Then
                mySql = "select P1.*, P2.`D # EDS`, P2.`D Vol Avg`, P2.`D Vol Tot`, P2.`D Outl Shr`,P2.`D mkt Shr`,P2.`D Effct Ratio` " & _
                         " from (select c.P1_BR_NAME as Brand, count(*) as `G # EDS`, round(avg(" & cstrVOL1.Replace("OUTL", "c") & "),0) as `G Vol Avg`, sum(" & cstrVOL1.Replace("OUTL", "c") & ") as `G Vol Tot`," & _
                         "  round(count(*)/(select count(*) from OUTL inner join AREAS_OUTL as a on OUTL.OUTL_ID=a.OUTL_ID where " & cstrFilter & " a.Area_ID=" & myArea_ID.ToString & ")*100,2) as `G Outl Shr`, " & _
                         "round( sum(" & cstrVOL1.Replace("OUTL", "c") & ")/(select sum(" & cstrVOL1 & ") from OUTL inner join AREAS_OUTL as a on OUTL.OUTL_ID=a.OUTL_ID where " & cstrFilter & " a.Area_ID=" & myArea_ID.ToString & ")*100 ,2)as `G mkt Shr`," & _
                         " round((( sum(" & cstrVOL1.Replace("OUTL", "c") & ")/(select sum(" & cstrVOL1 & ") from OUTL inner join AREAS_OUTL as a on OUTL.OUTL_ID=a.OUTL_ID where" & cstrFilter & " a.Area_ID=" & myArea_ID.ToString & ")*100) " & _
                         " / (count(*)/(select count(*) from OUTL inner join AREAS_OUTL as a on OUTL.OUTL_ID=a.OUTL_ID where " & cstrFilter & " a.Area_ID=" & myArea_ID.ToString & ")*100)),2) as `G Effct Ratio` " & _
                         " from OUTL as c inner join AREAS_OUTL as a on c.OUTL_ID=a.OUTL_ID where " & cstrFilter.Replace("OUTL", "c") & " a.Area_ID=" & myArea_ID.ToString & " and " & cstrVOL1.Replace("OUTL", "c") & ">0 and " & cstrFilter.Replace("OUTL", "c") & " 1=1 " & _
                         " group by c.P1_BR_NAME ) as P1 inner join " & _
                         " (select c.P1_BR_NAME as Brand, count(*) as `D # EDS`, round(avg(" & cstrVOL2.Replace("OUTL", "c") & "),0) as`D Vol Avg`," & _
                         "sum(" & cstrVOL2.Replace("OUTL", "c") & ") as `D Vol Tot`," & _
                         "  round(count(*)/(select count(*) from OUTL inner join AREAS_OUTL as a on OUTL.OUTL_ID=a.OUTL_ID where" & cstrFilter & " a.Area_ID=" & myArea_ID.ToString & ")*100,2) as `D Outl Shr`, " & _
                         " round(sum(" & cstrVOL2.Replace("OUTL", "c") & ")/(select sum(" & cstrVOL2 & ") from OUTL inner join AREAS_OUTL as a on OUTL.OUTL_ID=a.OUTL_ID where " & cstrFilter & " a.Area_ID=" & myArea_ID.ToString & ")*100 ,2) as `D mkt Shr`, " & _
                         " round(((sum(" & cstrVOL2.Replace("OUTL", "c") & ")/(select sum(" & cstrVOL2 & ") from OUTL inner join AREAS_OUTL as a on OUTL.OUTL_ID=a.OUTL_ID where " & cstrFilter & " a.Area_ID=" & myArea_ID.ToString & ")*100) " & _
                         " / (count(*)/(select count(*) from OUTL inner join AREAS_OUTL as a on OUTL.OUTL_ID=a.OUTL_ID where " & cstrFilter & " a.Area_ID=" & myArea_ID.ToString & ")*100)),2) as `D Effct Ratio` " & _
                         " from OUTL as c inner join AREAS_OUTL as a on c.OUTL_ID=a.OUTL_ID where " & cstrFilter.Replace("OUTL", "c") & " a.Area_ID=" & myArea_ID.ToString & " and " & cstrVOL2.Replace("OUTL", "c") & ">0 group by c.P1_BR_NAME ) as P2 on P1.Brand=P2.Brand "
            Else
                ' Whole-table version: outlet counts in the denominators only take outlets with
                ' that volume above zero, while the volume totals take every outlet that passes
                ' the filter.
                mySql = "select P1.*, P2.`D # EDS`, P2.`D Vol Avg`, P2.`D Vol Tot`, P2.`D Outl Shr`,P2.`D mkt Shr`,P2.`D Effct Ratio` " & _
                        " from (select c.P1_BR_NAME as Brand, count(*) as `G # EDS`, round(avg(" & cstrVOL1.Replace("OUTL", "c") & "),0) as `G Vol Avg`, sum(" & cstrVOL1.Replace("OUTL", "c") & ") as `G Vol Tot`," & _
                        "  round(count(*)/(select count(*) from OUTL where " & cstrFilter & " " & cstrVOL1 & ">0)*100,2) as `G Outl Shr`, " & _
                        "round( sum(" & cstrVOL1.Replace("OUTL", "c") & ")/(select sum(" & cstrVOL1 & ") from OUTL where " & cstrFilter & " 1=1)*100 ,2)as `G mkt Shr`, " & _
                        " round( (sum(" & cstrVOL1.Replace("OUTL", "c") & ")/(select sum(" & cstrVOL1 & ") from OUTL where " & cstrFilter & " 1=1)*100 ) " & _
                        " / " & _
                        " (count(*)/(select count(*) from OUTL where " & cstrFilter & " " & cstrVOL1 & ">0)*100) ,2) as `G Effct Ratio` " & _
                        " from OUTL as c where " & cstrVOL1.Replace("OUTL", "c") & ">0 and " & cstrFilter.Replace("OUTL", "c") & " 1=1 group by c.P1_BR_NAME ) as P1 inner join " & _
                        " (select c.P1_BR_NAME as Brand, count(*) as `D # EDS`, round(avg(" & cstrVOL2.Replace("OUTL", "c") & "),0) as`D Vol Avg`," & _
                        "sum(" & cstrVOL2.Replace("OUTL", "c") & ") as `D Vol Tot`," & _
                        "  round(count(*)/(select count(*) from OUTL where " & cstrFilter & " " & cstrVOL2 & ">0)*100,2) as `D Outl Shr`, " & _
                        " round(sum(" & cstrVOL2.Replace("OUTL", "c") & ")/(select sum(" & cstrVOL2 & ") from OUTL where " & cstrFilter & " 1=1)*100 ,2) as `D mkt Shr`, " & _
                        " round(((sum(" & cstrVOL2.Replace("OUTL", "c") & ")/(select sum(" & cstrVOL2 & ") from OUTL where " & cstrFilter & " 1=1)*100) " & _
                        " /" & _
                        " (count(*)/(select count(*) from OUTL where " & cstrFilter & " " & cstrVOL2 & ">0)*100)),2) as `D Effct Ratio` " & _
                        " from OUTL as c where " & cstrFilter.Replace("OUTL", "c") & " " & cstrVOL2.Replace("OUTL", "c") & ">0 group by c.P1_BR_NAME ) as P2 on P1.Brand=P2.Brand "
            End If

            ' Column positions follow the SELECT: 0 brand, 1 to 6 the G count, average, total,
            ' outlet share, market share and ratio, 7 to 12 the same for D.
            Dim dtRecord As DataTable = BD.QueryView(mySql, "")
            Dim rNewRow As DataRow = dtRecord.NewRow()

            ' Counts and totals start at zero so the loop below can add each brand's values.
            rNewRow.Item(0) = "MARKET"
            rNewRow.Item(1) = 0
            rNewRow.Item(2) = 0
            rNewRow.Item(3) = 0
            rNewRow.Item(7) = 0
            rNewRow.Item(8) = 0
            rNewRow.Item(9) = 0

            ' With no brand rows no total row is added and the grid shows the empty result.
            If dtRecord.Rows.Count > 0 Then
                For i = 0 To dtRecord.Rows.Count - 1
                    ' Counts and volume totals are summed across brands.
                    rNewRow(1) += dtRecord.Rows(i).Item(1)
                    rNewRow(3) += dtRecord.Rows(i).Item(3)
                    rNewRow(7) += dtRecord.Rows(i).Item(7)
                    rNewRow(9) += dtRecord.Rows(i).Item(9)

                    rNewRow(2) += dtRecord.Rows(i).Item(2)
                    rNewRow(8) += dtRecord.Rows(i).Item(8)
                Next


                ' The MARKET average is the plain mean of the brand averages, not weighted by
                ' outlet count: brands averaging 200 and 400 give 300 whatever their sizes.
                rNewRow(2) /= dtRecord.Rows.Count
                rNewRow(8) /= dtRecord.Rows.Count
                ' Shares of the whole market are set to 100 and the ratios to 1, since the market
                ' against itself has no other value.
                rNewRow(4) = "100.00"
                rNewRow(5) = "100.00"
                rNewRow(10) = "100.00"
                rNewRow(11) = "100.00"

                rNewRow(6) = "1.00"
                rNewRow(12) = "1.00"

                dtRecord.Rows.Add(rNewRow)
            End If

            DataGridView1.DataSource = dtRecord

        ElseIf e.Button = MouseButtons.Left And e.Node.Level = 1 Then
            DataGridView1.Visible = True
            MyMenu2.Items.Item(2).Visible = False
            MyMenu2.Items.Item(3).Visible = False
            MyMenu2.Items.Item(4).Visible = False
            Me.Text = e.Node.Text

            ' MARKET lists every outlet in the current root's set with its three volumes, headed
            ' "AVG " plus each volume name.
            If e.Node.Text = "MARKET" Then

                If myArea_ID <> 0 Then
                    DataGridView1.DataSource = BD.QueryView("select c.OUTL_ID as ID, c.OUTL_NAME as Name, c.P1_BR_NAME as Brand, " & cstrVOL1.Replace("OUTL", "c") & " as `AVG " & vol1 & "`, (" & cstrVOL2.Replace("OUTL", "c") & ") as `AVG " & vol2 & "` , (c.P3_VOL) as `AVG " & vol3 & "` from OUTL as c inner join AREAS_OUTL as a on c.OUTL_ID=a.OUTL_ID where " & cstrFilter.Replace("OUTL", "c") & " a.Area_ID=" & myArea_ID.ToString & " order by c.OUTL_ID", "")
                Else
                    DataGridView1.DataSource = BD.QueryView("select c.OUTL_ID as ID, c.OUTL_NAME as Name, c.P1_BR_NAME as Brand, " & cstrVOL1.Replace("OUTL", "c") & " as `AVG " & vol1 & "`, (" & cstrVOL2.Replace("OUTL", "c") & ") as `AVG " & vol2 & "` , (c.P3_VOL) as `AVG " & vol3 & "` from OUTL as c where " & cstrFilter.Replace("OUTL", "c") & " 1=1 order by c.OUTL_ID", "")
                End If

            Else
                ' Escapes the brand for a quoted SQL string: backslashes are doubled, then quotes
                ' are doubled, so O'HARA becomes O''HARA.
                Dim brandText As String = e.Node.Text.Replace("\", "\\").Replace("'", "''")
                If myArea_ID <> 0 Then
                    ' mySql1 lists the brand's outlets; mySql2 adds one summary row whose ID
                    ' column holds the outlet count and whose averages are rounded to whole
                    ' numbers.
                    mySql1 = "select c.OUTL_ID as ID,c.Client_ID as `Client ID`,c.OUTL_NAME as Name, " & cstrVOL1.Replace("OUTL", "c") & " as `" & vol1 & "`, (" & cstrVOL2.Replace("OUTL", "c") & ") as `" & vol2 & "` , (c.P3_VOL) as `" & vol3 & "` from OUTL as c " & _
                          " inner join AREAS_OUTL as a on c.OUTL_ID=a.OUTL_ID where " & cstrFilter.Replace("OUTL", "c") & " a.Area_ID=" & myArea_ID.ToString & " and c.P1_BR_NAME= '" & brandText & "'"
                    ' The two NULLs fill the Client ID and Name positions, because UNION needs
                    ' both SELECTs to return the same number of columns.
                    mySql2 = "select count(*) as ID,NULL,NULL, round( AVG(" & cstrVOL1.Replace("OUTL", "c") & "),0) as `" & vol1 & "`, " & _
                         " round(AVG(" & cstrVOL2.Replace("OUTL", "c") & "),0) as `" & vol2 & "` , " & _
                         " round(AVG(c.P3_VOL),0) as `" & vol3 & "` from OUTL as c inner join AREAS_OUTL as a on c.OUTL_ID=a.OUTL_ID where " & cstrFilter.Replace("OUTL", "c") & " a.Area_ID=" & myArea_ID.ToString & " and c.P1_BR_NAME= '" & brandText & "' group by c.P1_BR_NAME"
                Else
                    mySql1 = "select c.OUTL_ID as ID,c.Client_ID as `Client ID`,c.OUTL_NAME as Name, " & cstrVOL1.Replace("OUTL", "c") & " as `" & vol1 & "`, (" & cstrVOL2.Replace("OUTL", "c") & ") as `" & vol2 & "` , (c.P3_VOL) as `" & vol3 & "` from OUTL as c where " & cstrFilter.Replace("OUTL", "c") & " c.P1_BR_NAME= '" & brandText & "'"
                    mySql2 = "select count(*) as ID,NULL,NULL,round( AVG(" & cstrVOL1.Replace("OUTL", "c") & "),0) as `" & vol1 & "`, " & _
                         " round(AVG(" & cstrVOL2.Replace("OUTL", "c") & "),0) as `" & vol2 & "` , " & _
                         " round(AVG(c.P3_VOL),0) as `" & vol3 & "` from OUTL as c where " & cstrFilter.Replace("OUTL", "c") & " c.P1_BR_NAME= '" & brandText & "' group by c.P1_BR_NAME"
                End If

                ' UNION also removes duplicate rows, so two identical outlet rows would show once.
                DataGridView1.DataSource = BD.QueryView(mySql1 & " UNION " & mySql2, "")

            End If

            VerticalSplitContainer.Panel2Collapsed = False
            VerticalSplitContainer.Panel2.Enabled = True
            VerticalSplitContainer.Panel2.VerticalScroll.Enabled = True
        ElseIf e.Button = MouseButtons.Left And e.Node.Level = 2 Then
            DataGridView1.Visible = True

            MyMenu2.Items.Item(2).Visible = True
            MyMenu2.Items.Item(3).Visible = True
            MyMenu2.Items.Item(4).Visible = True

            IO1 = 0
            IO2 = 1
            IO1 = InStr(IO2, e.Node.Text, "/")
            ' The title shows the outlet ID, taken from the text before the "/" as for right
            ' clicks.
            Me.Text = "STORE: " & Mid(e.Node.Text, IO2, IO1 - IO2)

            VerticalSplitContainer.Panel2Collapsed = False
            VerticalSplitContainer.Panel2.Enabled = True
            VerticalSplitContainer.Panel2.VerticalScroll.Enabled = True
            ' Updates estacion so the menu actions now work on this outlet.
            estacion = Mid(e.Node.Text, IO2, IO1 - IO2)
            DataGridView1.DataSource = BD.QueryView("select OUTL_ID as ID, Client_ID, OUTL_NAME as Name, P1_BR_NAME as Brand, " & address & " as `Address`,  " & cstrVOL1 & " as `" & vol1 & "`, " & cstrVOL2 & " as `" & vol2 & "` , P3_VOL as `" & vol3 & "`  from OUTL where " & cstrFilter & " OUTL_ID=" & Mid(e.Node.Text, IO2, IO1 - IO2), "")
        End If
    End Sub
    ''' <summary>
    ''' Inserts an image column named Brand at index 1 that shows one fixed bitmap from Logos_Dir on
    ''' every row; the loaded bitmap is copied into a new Bitmap for the column image.
    ''' </summary>
    Public Sub logo()

        Dim imageColumn As New System.Windows.Forms.DataGridViewImageColumn()
        With imageColumn
            Dim book_image As New Drawing.Bitmap(Logos_Dir & "Terpel.bmp")

            .Image = New System.Drawing.Bitmap(book_image)

            .Name = "Brand"
            .HeaderText = "Brand"
        End With
        DataGridView1.Columns.Insert(1, imageColumn)
        DataGridView1.AutoSize = True
    End Sub

    ''' <summary>
    ''' For cells in the Brand column, the shown value becomes the row's ContactName and Phone
    ''' joined by " : ", and FormattingApplied stops any further formatting of that value.
    ''' </summary>
    Private Sub OnCellFormatting(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)

        If e.ColumnIndex = DataGridView1.Columns("Brand").Index Then

            e.FormattingApplied = True

            Dim row As System.Windows.Forms.DataGridViewRow = DataGridView1.Rows(e.RowIndex)

            e.Value = String.Format("{0} : {1}", _
            row.Cells("ContactName").Value, _
            row.Cells("Phone").Value)

        End If

    End Sub
    ''' <summary>
    ''' Looks up the outlet in estacion and calls the page's CenterMap script with its LATY_NUM and
    ''' LONX_NUM values; this needs webBrowser1 to hold a loaded document that defines that
    ''' function. When no row matches, nothing happens.
    ''' </summary>
    Private Sub MapaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyMenu2.Click, ToolStripMenuItem3.Click
        Dim dtRecord As New DataTable
        Dim mySql As String = "SELECT * from OUTL where OUTL_ID= " & estacion & ";"

        dtRecord = BD.QueryView(mySql, "")

        If dtRecord.Rows.Count > 0 Then
            Dim rNewRow As DataRow = dtRecord.Rows(0)

            webBrowser1.Document.InvokeScript("CenterMap", New Object() {rNewRow.Item("LATY_NUM"), rNewRow.Item("LONX_NUM")})

        End If

    End Sub
    ''' <summary>
    ''' nSubjectOUTL is set before the photo form is created, the only way this code hands it the
    ''' outlet. The check looks for the outlet ID followed by "A.JPG", so outlet 105 needs
    ''' Photos_Dir plus "105A.JPG".
    ''' </summary>
    Private Sub FotoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        nSubjectOUTL = estacion

        If Exist(Photos_Dir & nSubjectOUTL & "A.JPG") Then
            Dim f9 As MyPhotos
            f9 = New MyPhotos
            f9.Show()
        Else
            MsgBox("No Picture available for outlet " & nSubjectOUTL)
        End If
    End Sub

    ''' <summary>
    ''' Like the photo handler, the outlet passes to the new form only through nSubjectOUTL. LAGAS
    ''' and every model not listed open the same form.
    ''' </summary>
    Private Sub DatosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        nSubjectOUTL = estacion
        ' The one-pager form is chosen by MODEL, or by market name for the Chile market.
        If MODEL = "HOCST" Then
            Dim f6 As OnePAGERHonduras
            f6 = New OnePAGERHonduras
            f6.Show()
        ElseIf Market_Name.ToUpper = "CHILE BOLICHES" Then
            Dim f6 As frmOnePagerOil
            f6 = New frmOnePagerOil
            f6.Show()
        ElseIf MODEL = "JPCST" Then
            Dim f6 As frmOnePAGER_JP
            f6 = New frmOnePAGER_JP
            f6.Show()
        ElseIf MODEL = "LAGAS" Then
            Dim f6 As frmOnePAGERgasLat
            f6 = New frmOnePAGERgasLat
            f6.Show()
        Else
            Dim f6 As frmOnePAGERgasLat
            f6 = New frmOnePAGERgasLat
            f6.Show()
        End If
    End Sub

    ''' <summary>
    ''' Once the grid holds more than 25 rows, moving the splitter turns on its vertical scroll bar;
    ''' the setting is not switched back for shorter results.
    ''' </summary>
    Private Sub VerticalSplitContainer_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles VerticalSplitContainer.SplitterMoved
        If DataGridView1.RowCount > 25 Then
            DataGridView1.ScrollBars = ScrollBars.Vertical
        End If
    End Sub

    ''' <summary>
    ''' Shows check boxes on every tree node so outlets can be picked for the selection actions.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        TreeView1.CheckBoxes = True
    End Sub

    ''' <summary>
    ''' Hides the check boxes; Checked values already set on nodes are not cleared.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        TreeView1.CheckBoxes = False
    End Sub

    ''' <summary>
    ''' Gives a node and all its descendants the same Checked value, depth first; each assignment
    ''' raises AfterCheck, which flagCheckNode keeps from starting another pass.
    ''' </summary>
    Private Sub NodosCheckRecursive(ByVal n As TreeNode, ByVal check As Boolean)

        Dim xNode As TreeNode

        n.Checked = check

        For Each xNode In n.Nodes
            NodosCheckRecursive(xNode, check)
        Next xNode
    End Sub
    ''' <summary>
    ''' Walks the whole collection depth first and appends " OUTL.OUTL_ID = &lt;Tag&gt; Or" for
    ''' every checked outlet node at Level 2. An outlet checked under both MARKET and its brand is
    ''' added twice, which leaves the OR result unchanged.
    ''' </summary>
    Private Sub GetSelectedNodes(ByVal nodes As TreeNodeCollection)
        Dim n As TreeNode
        For Each n In nodes
            If n.Checked And n.Level = 2 Then
                gTreeCheckNodeWhere &= " OUTL.OUTL_ID = " & n.Tag & " Or"
            End If
            GetSelectedNodes(n.Nodes)
        Next
    End Sub

    ''' <summary>
    ''' For every checked node at Level 3 in the subtree, reads its coordinates and calls the page's
    ''' OneCircle with latitude, longitude and the running ISCB index; nodes without a matching row
    ''' are skipped and do not use up an index.
    ''' </summary>
    Private Sub GetSelectedNodesCircle(ByVal nodes As TreeNodeCollection)
        Dim n As TreeNode
        For Each n In nodes
            If n.Checked And n.Level = 3 Then
                Dim myqueTal As DataTable = BD.QueryView("select laty_num, lonx_num from OUTL where OUTL.OUTL_ID = " & n.Tag, "")
                If myqueTal.Rows.Count > 0 Then
                    webBrowser1.Document.InvokeScript("OneCircle", New Object() {myqueTal.Rows(0).Item(0), myqueTal.Rows(0).Item(1), ISCB})
                    ISCB = ISCB + 1
                End If
            End If
            GetSelectedNodesCircle(n.Nodes)
        Next
    End Sub

    ''' <summary>
    ''' Order of script calls: setbounds first, then one OneCircle per checked node, then
    ''' plotcircles and fitbounds so the map fits the circles just added.
    ''' </summary>
    Private Sub CirclesToSelectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim n As TreeNode
        rThereCircles = True
        webBrowser1.Document.InvokeScript("setbounds", New Object() {0})
        For Each n In TreeView1.Nodes
            GetSelectedNodesCircle(n.Nodes)
        Next
        webBrowser1.Document.InvokeScript("plotcircles", New Object() {0})
        webBrowser1.Document.InvokeScript("fitbounds", New Object() {0})
        rThereCircles = True
    End Sub

    ''' <summary>
    ''' Only calls the page when circles were plotted, then clears the flag so a second click does
    ''' nothing.
    ''' </summary>
    Private Sub ClearCirclesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If rThereCircles Then
            webBrowser1.Document.InvokeScript("clearcircles", New Object() {0})
        Else
            Exit Sub
        End If
        rThereCircles = False
    End Sub

    ''' <summary>
    ''' The script call passes no arguments, so the built filter reaches the rest of the program
    ''' only through the shared gTreeCheckNodeWhere.
    ''' </summary>
    Private Sub ViewSelectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewSelectionToolStripMenuItem.Click
        Dim n As TreeNode
        gTreeCheckNodeWhere = " ("
        For Each n In TreeView1.Nodes
            GetSelectedNodes(n.Nodes)
        Next

        ' The text is still " (" only when no checked outlet node added a term.
        If gTreeCheckNodeWhere = " (" Then
            MsgBox("No nodes selected")
        Else
            ' Drops the trailing "Or" and closes the bracket: " ( OUTL.OUTL_ID = 105 Or" becomes "
            ' ( OUTL.OUTL_ID = 105 )".
            gTreeCheckNodeWhere = gTreeCheckNodeWhere.Substring(0, gTreeCheckNodeWhere.Length - 2)
            gTreeCheckNodeWhere &= ")"
            webBrowser1.Document.InvokeScript("ShowMarkersTree")
        End If

    End Sub

    ''' <summary>
    ''' Checking or unchecking a node gives its descendants the same state, so a brand node selects
    ''' all its outlets and a root selects its whole tree. The flag is set before the recursive
    ''' pass, so the AfterCheck events raised by that pass return at once instead of walking the
    ''' subtrees again.
    ''' </summary>
    Private Sub TreeView1_AfterCheck_1(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCheck
        If Not flagCheckNode Then
            flagCheckNode = True
            If Not e.Node.Level = 4 Then
                NodosCheckRecursive(e.Node, e.Node.Checked)
            End If
            flagCheckNode = False
        End If
    End Sub
End Class
