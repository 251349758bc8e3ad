' Sets up the main map form. The Load handler reads the database settings, product list, brand
' logos, traffic points and label choices into the form's shared fields and controls, then hands
' layout to Acomodarcheckboxes. SaveCalRout is the callback for the embedded map page. Each call
' stores one computed route distance in the CR table, then asks the page's obtenerRutaDistance
' script for the next row of tbCalcRoute, using i_address as the cursor between calls. WEB_Exist
' checks whether a URL answers a HEAD request.
Imports Comp = System.ComponentModel
Imports MC = UserInactivityMonitoring
Imports System.Timers
Imports System.Threading
Imports System.IO
Imports System.Security.Cryptography
Imports System.Drawing.Drawing2D
Imports System.Collections.ObjectModel
Imports System.Net
Imports MySql.Data.MySqlClient
Imports System.Data.Odbc.OdbcConnection
Imports System.Data.OleDb.OleDbConnection
Imports System.Globalization
Imports DrareDor.MISAVEL.WebControlInWinforms
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Tab
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window


Partial Public Class form1
    Inherits System.Windows.Forms.Form
    Implements IMapControlInteractable

    ''' <summary>
    ''' Returns True only when a HEAD request gets status 200. Any other status, or a WebException,
    ''' returns False. Any other exception reaches the outer Catch, and the function then returns
    ''' Boolean's default, False, because nothing is assigned.
    ''' </summary>
    Public Function WEB_Exist(ByVal dir As String) As Boolean
        Try
            Try
                Dim request As WebRequest = WebRequest.Create(dir)
                request.Method = "HEAD"
                request.Credentials = CredentialCache.DefaultCredentials
                Using response As HttpWebResponse = DirectCast(request.GetResponse(), HttpWebResponse)
                    If response.StatusCode = HttpStatusCode.OK Then
                        Return True
                    End If
                End Using
                Return False
            Catch e As WebException
                Dim response As HttpWebResponse = DirectCast(e.Response, HttpWebResponse)
                If response.StatusCode = HttpStatusCode.NotFound Then
                Else
                End If
                Return False
            End Try
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' i_address already points one past the row whose distance has just arrived, because the
    ''' increment follows each request. For example, after row 2 is requested, i_address is 3. The
    ''' callback for row 2 then updates CR, a failed update re-requests row 2 (i_address - 1), and a
    ''' good one requests row 3 and sets i_address to 4.
    ''' </summary>
    Sub SaveCalRout(ByVal from As Integer, ByVal OutletTo As Integer, ByVal Dist As Double) Implements MISAVEL.WebControlInWinforms.IMapControlInteractable.SaveCalRout

        ' A distance of -1 writes -1 into GM without checking the update's result, and the loop
        ' moves on to the next row.
        If Dist = -1 Then
            BD_ACCESS.QueryUpdate("UPDATE CR set GM=" & -1 & " where FR_OUTL_ID= " & from & " and  TO_OUTL_ID=" & OutletTo, "BD.mdb")

        Else
            ' GM and CONV_RATE both get Dist times the same factor, so 1000 becomes 0.621371192.
            ' The number is concatenated into the SQL under the en-US culture set in Load, which
            ' keeps the decimal point a dot.
            If BD_ACCESS.QueryUpdate("UPDATE CR set GM=" & Dist * 0.000621371192 & ", CONV_RATE=" & Dist * 0.000621371192 & " where FR_OUTL_ID= " & from & " and  TO_OUTL_ID=" & OutletTo, "") Then
            Else
                ' On a failed update, waits and then re-requests the same row's distance. Exit Sub
                ' keeps i_address unchanged, so the retry repeats until the update succeeds.
                Delay(5)
                Utilities.webBrowser1.Document.InvokeScript("obtenerRutaDistance", New Object(7) {tbCalcRoute.Rows(i_address - 1).Item("lat1"), tbCalcRoute.Rows(i_address - 1).Item("lon1"), tbCalcRoute.Rows(i_address - 1).Item("LATY_NUM"), tbCalcRoute.Rows(i_address - 1).Item("LONX_NUM"), tbCalcRoute.Rows(i_address - 1).Item("fromID"), tbCalcRoute.Rows(i_address - 1).Item("ToID"), Nothing, Nothing})
                Exit Sub
            End If
        End If

        Text = "rotuing " & i_address
        ' When the cursor reaches the row count, every row has been requested and the chain of
        ' callbacks stops.
        If i_address < tbCalcRoute.Rows.Count Then

            Utilities.webBrowser1.Document.InvokeScript("obtenerRutaDistance", New Object(7) {tbCalcRoute.Rows(i_address).Item("lat1"), tbCalcRoute.Rows(i_address).Item("lon1"), tbCalcRoute.Rows(i_address).Item("LATY_NUM"), tbCalcRoute.Rows(i_address).Item("LONX_NUM"), tbCalcRoute.Rows(i_address).Item("fromID"), tbCalcRoute.Rows(i_address).Item("ToID"), Nothing, Nothing})
            i_address = i_address + 1
        Else
            MsgBox("finished")
        End If
    End Sub
    Private Sub DORVANEXBrowser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim dView As DataTable
        If ApplicationEmpresaUser = "DORVANEX" And My.Computer.Name = "WORKSTATION-01" Then
            ProductionModeLimit = True
        End If
        Me.Text = ""

        ' The saved active region belongs to one database. A different database name clears it and
        ' records the new name, while the same name restores the region filter and puts it in the
        ' title.
        If BD.getBDname <> My.Settings.Setting_Latest_BD Then
            My.Settings.Setting_Active_Region_String = ""
            My.Settings.Setting_Latest_BD = BD.getBDname
            My.Settings.Save()
        Else
            If My.Settings.Setting_Active_Region_String.Length > 0 Then
                DisplayMarkersTree = True
                gTreeCheckNodeWhere = My.Settings.Setting_Active_Region_String
                Me.Text = "DORVANEX Analizer - " & Market_Name & " - Active Region: " & gTreeCheckNodeWhere.Replace("OUTL.REGION =", "")
            End If
        End If
        tbTranslation = BD.QueryView("Select " & Language & ", upper(TEXTO) as `TEXT` from TRANSLATIONS where " & Language & " is not null and " & Language & " not like '';", "")
        ' The thread and the application are both forced to en-US, so numbers concatenated into
        ' SQL later use a dot decimal separator whatever the machine locale is.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US")
        My.Application.ChangeCulture("en-US")
        My.Application.ChangeUICulture("en-US")
        dView = BD.QueryView("select REF_PROD, ABREVIACION from PRODS where MODELED = 1 ", "")
        For k As Integer = 0 To dView.Rows.Count - 1
            Dim dr As DataRow = dView.Rows(k)
            ' Tag is set through index k, so this relies on the dropdown starting empty, which
            ' makes item k the one just added. The label shows the first product as active.
            DDLPRODUCT.DropDownItems.Add(dr("ABREVIACION"), Nothing, AddressOf Product_handle_Click)
            DDLPRODUCT.DropDownItems(k).Tag = dr("REF_PROD")
            If k = 0 Then tsLabelProduct.Text = "Active(Product) : " & dr("ABREVIACION")
        Next
        Try
            Is_It_Loading = False

            ' Interval 900000 ms is 15 minutes of no keyboard or mouse input. Only users other
            ' than DORVANEX have it enabled.
            inactivityMonitor = MC.MonitorCreator.CreateInstance(MC.MonitorType.ApplicationMonitor)
            inactivityMonitor.SynchronizingObject = Me
            inactivityMonitor.MonitorKeyboardEvents = True
            inactivityMonitor.MonitorMouseEvents = True
            inactivityMonitor.Interval = 900000

            ' The handler is attached before either branch sets Enabled, so the monitor is wired
            ' before it can run.
            AddHandler inactivityMonitor.Elapsed, AddressOf TimeElapsed
            If ApplicationEmpresaUser <> "DORVANEX" Then
                tsmDORVANEX.Visible = False
                chbDragOUTL.Visible = False
                inactivityMonitor.Enabled = True
                MarkerToolStripMenuItem.Visible = False
                chbNewTraffic.Visible = False
            Else
                inactivityMonitor.Enabled = False
                chbNewTraffic.Visible = True
            End If

            verify()
            If versionUnregister Then
                ' Closes without the exit question, whose No would keep the window open unlicensed.
                timeElapsedWrongPwd = True
                Me.Close()
                Exit Sub
            End If

            Try
                ' Collects every distinct brand name that appears in any of the four brand columns
                ' of OUTL.
                Dim dtBR_NAME As DataTable = BD.queryDataTable("select distinct BR_NAME from (Select distinct P1_BR_NAME as BR_NAME From OUTL union Select distinct P2_BR_NAME as BR_NAME From OUTL union Select distinct P3_BR_NAME as BR_NAME From OUTL union Select distinct P4_BR_NAME as BR_NAME From OUTL) as tab1")
                photoList.TransparentColor = Color.Blue
                photoList.ColorDepth = ColorDepth.Depth8Bit
                photoList.ImageSize = New Size(16, 16)

                Dim cols, fileName As String, dvBrname As DataView, i As Integer
                Dim Files As ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(Logos_Dir, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "*.bmp")
                ' ReDim takes an upper bound, so the array has Files.Count + 1 slots. Slots from i
                ' onward stay Nothing when some files don't match.
                ReDim PhotoListName(Files.Count)
                i = 0

                For Each fileName In My.Computer.FileSystem.GetFiles(Logos_Dir, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "*.bmp")
                    dvBrname = dtBR_NAME.DefaultView.Table.DefaultView
                    cols = fileName.Substring(fileName.LastIndexOf("\") + 1).ToString()
                    ' Removes the four-character ".bmp", so "C:\logos\ACME.bmp" is filtered as
                    ' "ACME".
                    cols = cols.Substring(0, cols.Length - 4)

                    ' Single quotes are doubled so that a name containing one does not break the
                    ' RowFilter expression.
                    dvBrname.RowFilter = "[BR_NAME] = '" & cols.Replace("'", "''") & "'"

                    ' A logo is kept if its name matches a brand found in OUTL or is one of the
                    ' fixed names listed here. Images are keyed by file name with its extension,
                    ' and PhotoListName keeps the same name in upper case.
                    If dvBrname.Count > 0 Or cols.ToUpper = "DORVANEX1" Or cols.ToUpper = "CVS" Or cols.ToUpper = "SIN MARCA" Or cols.ToUpper = "BLANCA" Or cols.ToUpper = "WORLD" _
                       Or cols.ToUpper = "INDEPENDIENTE" Or cols.ToUpper = "DORVANEX3" Or cols.ToUpper = "PUMPICON" Or cols.ToUpper = "CLOSED" Then
                        photoList.Images.Add(fileName.Substring(fileName.LastIndexOf("\") + 1).ToString(), Image.FromFile(fileName))
                        PhotoListName(i) = fileName.Substring(fileName.LastIndexOf("\") + 1).ToString.ToUpper()
                        i = i + 1
                    End If
                Next
                ImageList1 = photoList

            Catch ex As Exception
                MsgBox(ex.Message)

            End Try

            Me.cboActions.Text = "Data"
            Dim tbSettings As DataTable
            tbSettings = BD.QueryView("select C.MODEL, C.LANGUAGES ,C.PHOTOS_DIR, C.Market_Name,C.KML_DIR, C.Isochrone, C.MAX_LAT,C.MIN_LAT,C.MAX_LON,C.MIN_LON, C.PRICING_MODULE from SETTINGS as C", "")

            ' An empty SETTINGS table ends the load here, and everything below, including map and
            ' traffic setup, is skipped.
            If tbSettings.Rows.Count = 0 Then
                MsgBox("Table Settings is empty.  Program cannot continue...")
                Exit Sub
            End If

            Photos_Dir = tbSettings.Rows(0)("PHOTOS_DIR")
            MODEL = tbSettings.Rows(0)("MODEL")
            Market_Name = tbSettings.Rows(0)("Market_Name")
            ''******************* INICIO KML *******************************

            KML_DIR = NZ(tbSettings.Rows(0)("KML_DIR"), "")
            limit_max_lon = NZ(tbSettings.Rows(0)("MAX_LON"), "")
            limit_min_lon = NZ(tbSettings.Rows(0)("MIN_LON"), "")
            limit_max_lat = NZ(tbSettings.Rows(0)("MAX_LAT"), "")
            limit_min_lat = NZ(tbSettings.Rows(0)("MIN_LAT"), "")

            If NZ(tbSettings.Rows(0)("PRICING_MODULE"), 0) = 0 Then
                tsmPricing.Visible = False
            Else
                tsmPricing.Visible = True
            End If

            ' Models not listed leave DefaultLogo as it was.
            If MODEL = "JPCST" Then
                DefaultLogo = "CVS.BMP"
                chbDragOUTL.Visible = True
            ElseIf MODEL = "HOCST" Then
                DefaultLogo = "CVS.BMP"
            ElseIf MODEL = "LAGAS" Then
                DefaultLogo = "SIN MARCA.BMP"
            End If

            Language = My.Settings.Setting_Language
            Version = 2

            chbIsocrome.Visible = False
            tsmIsochrone.Visible = False

            ' A null Isochrone value counts as False, so the option is added only when the setting
            ' is set.
            If NZ(tbSettings.Rows(0)("Isochrone"), False) Then
                Me.cboActions.Items.Add("Isochrone")
            End If

            ''******************* FIN KML *******************************

            webBrowser1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            webBrowser1.Location = New System.Drawing.Point(24, 56)
            webBrowser1.Name = "webBrowser"
            webBrowser1.ScrollBarsEnabled = False
            webBrowser1.Size = New Size(1258, 575)
            webBrowser1.TabIndex = 39
            Me.Controls.Add(webBrowser1)

            'atacheando el look del browser a un metodo el transtodo el browser de manera que todo browser cargado podra ejecutar el codgio

            AddHandler webBrowser1.DocumentCompleted, AddressOf webBrowser_DocumentCompleted


            LoadOUTL()
            With Me.MapView
                MapView.Items.Clear()
                MapView.Items.Add("ROAD")
                MapView.Items.Add("SATELLITE")
                MapView.Items.Add("HYBRID")
                MapView.Items.Add("TERRAIN")
                MapView.Items.Add("DORVANEX1")
                MapView.Items.Add("DORVANEX2")
                MapView.Items.Add("arcgis")
            End With


            'Loading Flujos
            Dim tbflujos As DataTable
            Dim row As DataRow
            tbflujos = BD.QueryView("select * from FLUJOS ;", "")

            Num_Flujos = tbflujos.Rows.Count
            ' ReDim gives each array Num_Flujos + 1 slots, and the loop fills indexes 0 to
            ' Num_Flujos - 1.
            ReDim FlujosID(Num_Flujos)
            ReDim FlujosLatitudes(Num_Flujos)
            ReDim FlujosLongitudes(Num_Flujos)
            ReDim Flujos(Num_Flujos)

            For m As Integer = 0 To Num_Flujos - 1
                row = tbflujos.Rows(m)
                ' The traffic check boxes are shown only when FLUJOS has at least one row, because
                ' this runs on the first iteration.
                If m = 0 Then
                    Me.chTraffic.Visible = True

                    If ApplicationEmpresaUser <> "DORVANEX" Then
                        Me.chbDragTraffic.Visible = False
                    Else
                        Me.chbDragTraffic.Visible = True
                    End If
                End If


                FlujosID(m) = row("ID")
                FlujosLatitudes(m) = row("latiY")
                FlujosLongitudes(m) = row("longX")
                If NZ(row("GASOLINE_TRAFFIC"), -1) <> -1 Then
                    Flujos(m) = row("GASOLINE_TRAFFIC") & "/"
                End If
                If NZ(row("GNV_TRAFFIC"), -1) <> -1 Then
                    Flujos(m) = Flujos(m) & row("GNV_TRAFFIC") & "/"
                End If
                If NZ(row("DIESEL_TRAFFIC"), -1) <> -1 Then
                    Flujos(m) = Flujos(m) & row("DIESEL_TRAFFIC") & "/"
                End If
                ' When all three values are null, Flujos(m) is still Nothing, Len returns 0 and
                ' nothing is trimmed.
                If Len(Flujos(m)) > 0 Then Flujos(m) = Flujos(m).ToString().Substring(0, Flujos(m).ToString().Length - 1)


                If ApplicationEmpresaUser = "DORVANEX" Then
                    Flujos(m) = Flujos(m) & "<BR>T" & NZ(row("TC_Territory"), "0") & "-" & NZ(row("TC_Order"), "0") & " / " & NZ(row("SiteID_1"), "") & "/" & NZ(row("StreetName"), "")

                End If

                ' The point's ID is always appended after five non-breaking spaces, so every entry
                ' ends with it, even when it has no traffic values.
                Flujos(m) = Flujos(m) & "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & row("ID")
            Next m


            OUTL.Checked = True
            Labels.Checked = True


            ' Each label's caption comes from the active language column, or from english when
            ' that column is empty.
            FillComboBox(cboLabel, BD.QueryView("Select NameID, if(" & Language & " = '',english," & Language & ") from OUTL_LABEL " & "order by " & Language, ""), True, "")

            cboLabel.SelectedValue = "OUTL_ID"
            cboLabelSize.SelectedText = 12


            flag = True
            flagLabel = True

            Try
                ComboIconOUTL.SelectedIndex = -1
            Catch ex As Exception

            End Try

            If Market_Name.ToUpper = "CHILE BOLICHES" Then
                butChileBoliche.Text = "Switch EDS"
            End If

            If Market_Name.ToUpper = "CHILE" Or Market_Name.ToUpper = "CHILE BOLICHES" Then
                txtOpenOldXLSfile.Visible = True
                butOpenOldXLS.Visible = True
                butChileBoliche.Visible = True
            Else
                txtOpenOldXLSfile.Visible = False
                butOpenOldXLS.Visible = False
                butChileBoliche.Visible = False
            End If


            ' Is_It_Loading stays False through setup and becomes True only once the controls are
            ' filled, just before translation() and layout run.
            Is_It_Loading = True
            DisplayMarkersTree = False 'esto permite que marker tree no se vaya a cargar despues del move end, lo ideal es que unicamente se cargue cuando cambie el tree y no el mapa. 
            translation()

            Acomodarcheckboxes()
            ' The title stays empty unless a saved region set it earlier, so this supplies the
            ' default title.
            If Me.Text = "" Then
                Me.Text = "DORVANEX Analizer - " & Market_Name
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Reads the position and width of chbNewOUTL, and later of chbLabelsBoth. It passes them, with
    ''' each control in turn, to workWithCheckBoxes, first for the tool check boxes and then for the
    ''' label controls.
    ''' </summary>
    Sub Acomodarcheckboxes()
        Dim a As Integer
        a = chbNewOUTL.Location.X
        Dim b As Integer
        b = chbNewOUTL.Location.Y

        Dim a1 As Integer
        a1 = chbNewOUTL.Size.Width


        workWithCheckBoxes(cbPlotPoly, a, a1, b)
        workWithCheckBoxes(chbDistanceCalculator, a, a1, b)
        workWithCheckBoxes(chbDragOUTL, a, a1, b)
        workWithCheckBoxes(chbIsocrome, a, a1, b)
        workWithCheckBoxes(chTraffic, a, a1, b)
        workWithCheckBoxes(chbNewTraffic, a, a1, b)
        workWithCheckBoxes(chbDragTraffic, a, a1, b)
        workWithCheckBoxes(chbOrderTraffic, a, a1, b)
        workWithCheckBoxes(chbPTA, a, a1, b)

        ' The button and the two combo boxes get a Y two pixels smaller than the check boxes in
        ' the same group.
        workWithCheckBoxes(butChileBoliche, a, a1, b - 2)


        ' The second group is measured from chbLabelsBoth instead of chbNewOUTL.
        a = chbLabelsBoth.Location.X
        b = chbLabelsBoth.Location.Y
        a1 = chbLabelsBoth.Size.Width

        workWithCheckBoxes(OUTL, a, a1, b)
        workWithCheckBoxes(Labels, a, a1, b)
        workWithCheckBoxes(cboLabel, a, a1, b - 2)
        workWithCheckBoxes(chbThematichMarker, a, a1, b)
        workWithCheckBoxes(cboLabelSize, a, a1, b - 2)
    End Sub


End Class
