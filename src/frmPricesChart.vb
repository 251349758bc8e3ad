' Charts, for one price date and one product, each brand's rounded average price against the
' number of sites reporting it, and draws each brand as a single point marked with its logo
' bitmap. On load the form fills the location, date and product combos from the database, picks
' unit strings by model, and translates the captions of labels, buttons and check boxes.
' Matriz_desempeño builds and runs a per-brand SQL query, optionally limited to outlets that match
' a caller-supplied condition. It then adds up to five curves, each with a blue name label, to the
' pane held in myPane, which MyZEDGLabels and RemoveLabel_Click also use. setSelected wraps that
' drawing with error reporting, and Button1_Click either calls it for the whole market or outlines
' the chosen zone on the map through script calls into a shared web browser.
Imports MySql.Data.MySqlClient
Imports System.Drawing
Imports System.Windows.Forms
Imports ZedGraph
Public Class frmPricesChart
    Private startPt As PointF, startX As Double, startY As Double
    Private isDragPoint As Boolean = False
    Private dragCurve As CurveItem, dragIndex As Integer
    Private startPair As PointPair
    Private BrandSelected As String, ProductSelected As Integer, AsesorSelected As Integer
    Dim themysqlCommand As New MySqlCommand
    Dim dsAvgs As New DataSet
    ''' <summary>
    ''' Chart titles indexed by the Producto combo position; filled in frmPricesChart_Load.
    ''' </summary>
    Dim Nombre_prod As String()
    ''' <summary>
    ''' Six unit suffixes whose first entry is "N/A"; it stays Nothing when Utilities.MODEL is none
    ''' of the three models tested on load.
    ''' </summary>
    Dim Nombre_Unidad As Object()
    ''' <summary>
    ''' Fields are initialised in declaration order, so themysqlCommand already exists when it is
    ''' handed to this adapter.
    ''' </summary>
    Dim themysqlDataAdapter As New MySqlDataAdapter(themysqlCommand)
    Dim theDataSet As New DataSet
    Dim Sql_Strg As String
    ''' <summary>
    ''' Set by Matriz_desempeño from the control's pane and shared with MyZEDGLabels and
    ''' RemoveLabel_Click.
    ''' </summary>
    Dim myPane As GraphPane
    ''' <summary>
    ''' RemoveLabel_Click removes these four objects. MyZEDGLabels creates new TextObj instances, so
    ''' the brand labels are separate objects from these.
    ''' </summary>
    Dim Text0 As New TextObj
    Dim Text2 As New TextObj
    Dim Text3 As New TextObj
    Dim Text4 As New TextObj
    Dim avg_vol As Double = 0
    Dim max_vol As Double = 0
    Dim max_lvol As Double = 0
    Dim min_vol As Double = 0
    Dim min_lvol As Double = 0

    Private Sub frmPricesChart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The UNION appends a fixed 'GASOLINE & DIESEL' entry to the modeled product names.
        Dim dt = BD.QueryView("Select PROD_DESC_TXT From PRODS Where Modeled=1 union select 'GASOLINE & DIESEL'", "")
        ' ReDim takes an upper bound, so an N-row result gives N+1 slots and the last one stays
        ' Nothing.
        ReDim Nombre_prod(dt.Rows.Count)
        For a = 0 To dt.Rows.Count - 1
            Nombre_prod(a) = dt.Rows(a)(0)
        Next
        ' The extra row with value 0 is the whole-market choice that Button1_Click tests for.
        ' Ordering by ZONE_ID puts it ahead of the real zones.
        Utilities.FillComboBox(cboLocation, BD.QueryView("select distinct ZONE_ID, cast(concat('Zone ', ZONE_ID) as char) as des from PZ union select 0 , 'All Market' order by ZONE_ID", ""), False, "")
        ' The date serves as both value and display text; Matriz_desempeño reads the value back as
        ' a Date.
        Utilities.FillComboBox(cboDate, BD.QueryView("select distinct Date1,Date1 from PRICE", ""), False, "")
        Bind_Product_Combo()
        Bind_Operacion_Combo()
        If Utilities.MODEL = "JPCST" Then
            Nombre_Unidad = New String() {"N/A", "¥)", "¥)", "¥)", "¥)", "¥)"}
        ElseIf Utilities.MODEL = "HOCST" Then
            Nombre_Unidad = New String() {"N/A", "$)", "$)", "$)", "$)", "$)"}
        ElseIf Utilities.MODEL = "LAGAS" Then
            Nombre_Unidad = New String() {"N/A", "$)", "$)", "$)", "$)", "$)"}
        End If

        ' Translation reaches only top-level controls and the direct children of group boxes, so
        ' controls nested any deeper keep their text. A failure on one control is shown in a
        ' message box, and the loop goes on to the next control.
        For Each c As Object In Me.Controls
            If TypeName(c) = "GroupBox" Then
                For Each c2 As Object In c.Controls
                    If TypeName(c2) = "Label" Or TypeName(c2) = "Button" Or TypeName(c2) = "CheckBox" Then
                        Try
                            c2.Text = Utilities.Translated_Str(c2.Text)
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try

                    End If
                Next

            ElseIf TypeName(c) = "Label" Or TypeName(c) = "Button" Or TypeName(c) = "CheckBox" Then
                Try
                    c.Text = Utilities.Translated_Str(c.Text)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

            End If
        Next
        Me.Text = Utilities.Translated_Str(Me.Text)
    End Sub


    Sub Bind_Operacion_Combo()


    End Sub
    Sub Bind_Product_Combo()

        ' PROD becomes the selected value sent to the price query, and ABREVIATION is the text
        ' shown; only active products are listed.
        Utilities.FillComboBox(Producto, BD.QueryView("Select PROD, ABREVIATION from PRICE_PRODS Where Active=1", ""), False, "")
        Producto.SelectedValue = 1
    End Sub

    Private Sub Producto_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Producto.SelectedValueChanged

    End Sub

    ''' <summary>
    ''' selected is a SQL condition over OUTL columns, spliced verbatim into a subquery; an empty
    ''' string charts every outlet. The curves and objects are cleared first, so each call replaces
    ''' the previous chart instead of adding to it.
    ''' </summary>
    Public Sub Matriz_desempeño(ByVal base As ZedGraphControl, ByVal selected As String)
        myPane = base.GraphPane

        ' Set the title and axis labels
        myPane.CurveList.Clear()
        myPane.GraphObjList.Clear()
        ' The product name is taken by position: item n of the Producto combo is paired with entry
        ' n of Nombre_prod, so the PRODS query in frmPricesChart_Load and the PRICE_PRODS query in
        ' Bind_Product_Combo must list products in the same order.
        myPane.Title.Text = "Price - " & Nombre_prod(Producto.SelectedIndex) & " - " & Utilities.Market_Name
        myPane.XAxis.Title.Text = "# Sites "
        myPane.YAxis.Title.Text = "Actual Prices (Pesos) "


        If Producto.SelectedIndex = -1 Then Exit Sub
        ' Year, month and day are concatenated without zero padding, so month 3 and day 7 are
        ' written as 3-7 rather than 03-07, and MySQL has to read that relaxed date form.
        Dim selectDate As Date = cboDate.SelectedValue

        If selected.Length = 0 Then
            ' One row per brand: column 0 is the brand, 1 the rounded average price, 2 the site
            ' count, 3 the minimum and 4 the maximum. Only columns 0 to 2 are plotted.
            Sql_Strg = "Select P1_BR_NAME AS BRAND, ROUND(AVg(`PRICE`)) AS PRICE, Count(`PRICE`) AS N_SITES, MIN(PRICE), MAX(PRICE)" &
            " From OUTL Inner Join PRICE on OUTL.OUTL_ID=PRICE.`OUTL_ID` " &
                   " Where PRICE.DATE1='" & selectDate.Year & "-" & selectDate.Month & "-" & selectDate.Day & "' " &
                   " And `PRODUCT_ID`=" & Producto.SelectedValue & " Group By P1_BR_NAME;"
        Else
            ' Wrapping the condition in a derived table keeps it applied to outlet columns before
            ' the join with PRICE.
            Sql_Strg = "Select P1_BR_NAME AS BRAND, ROUND(AVg(`PRICE`)) AS PRICE, Count(`PRICE`) AS N_SITES, MIN(PRICE), MAX(PRICE)" &
           " From (select OUTL.* from OUTL where " & selected & ") as tb1 inner join PRICE on tb1.OUTL_ID=PRICE.`OUTL_ID`   " &
                  " Where PRICE.DATE1='" & selectDate.Year & "-" & selectDate.Month & "-" & selectDate.Day & "' " &
                  " And `PRODUCT_ID`=" & Producto.SelectedValue & " Group By P1_BR_NAME;"
        End If

        Dim theData_Set As New DataTable
        theData_Set = BD.queryDataTable(Sql_Strg)

        ' Each plotted brand gets its own list, so it becomes a separate curve with its own legend
        ' entry, tooltip label and logo.
        Dim list As New PointPairList
        Dim list2 As New PointPairList
        Dim list3 As New PointPairList
        Dim list4 As New PointPairList
        Dim list5 As New PointPairList
        Dim list6 As New PointPairList

        ' Branches on the index of the last brand row, so one to five brands are plotted, each as
        ' its own single-point curve; with six or more, the first five are. No rows gives -1, and
        ' then no curve is added.
        Select Case theData_Set.Rows.Count - 1
            Case 0
                With list
                    Dim i = 0
                    .Clear()
                    ' X is the site count and Y the average price; a brand with 12 sites averaging
                    ' 20 is plotted at (12, 20).
                    .Add(theData_Set.Rows(i)(2), theData_Set.Rows(i)(1))

                    ' Se prepara el guión
                    Dim myCurve As LineItem = myPane.AddCurve(theData_Set.Rows(i)(0), list, Color.Black, SymbolType.Square)
                    ' The logo path is Logos_Dir plus the brand name plus ".bmp", with a fallback
                    ' chosen by DoesImageexist. If that returns an empty string, Image.FromFile
                    ' throws, and setSelected reports the error.
                    Dim imagen As Bitmap = Image.FromFile(DoesImageexist(Utilities.Logos_Dir & theData_Set.Rows(i)(0).ToString & ".bmp"), True)
                    myCurve.Symbol.Size = 14
                    myCurve.Symbol.Border.IsVisible = False

                    ' A clamped image fill paints the logo inside the 14-point square symbol. The
                    ' border and the connecting line are hidden, so only the logo shows.
                    myCurve.Symbol.Fill = New Fill(imagen, System.Drawing.Drawing2D.WrapMode.Clamp)
                    myCurve.Line.IsVisible = False

                    ' Points(0) is the one point just added to this curve.
                    MyZEDGLabels(myCurve.Points(0), theData_Set.Rows(i)(0))
                End With
            ' Each block below repeats the single-brand steps for the next row index, using a
            ' different list so the curves stay separate.
            Case 1
                With list
                    Dim i = 0
                    .Clear()
                    .Add(theData_Set.Rows(i)(2), theData_Set.Rows(i)(1))

                    ' Se prepara el guión
                    Dim myCurve As LineItem = myPane.AddCurve(theData_Set.Rows(i)(0), list, Color.Black, SymbolType.Square)
                    Dim imagen As Bitmap = Image.FromFile(DoesImageexist(Utilities.Logos_Dir & theData_Set.Rows(i)(0).ToString & ".bmp"), True)
                    myCurve.Symbol.Size = 14
                    myCurve.Symbol.Border.IsVisible = False

                    myCurve.Symbol.Fill = New Fill(imagen, System.Drawing.Drawing2D.WrapMode.Clamp)
                    myCurve.Line.IsVisible = False

                    MyZEDGLabels(myCurve.Points(0), theData_Set.Rows(i)(0))
                End With
                With list2
                    Dim i = 1
                    .Clear()
                    .Add(theData_Set.Rows(i)(2), theData_Set.Rows(i)(1))

                    ' Se prepara el guión
                    Dim myCurve2 As LineItem = myPane.AddCurve(theData_Set.Rows(i)(0), list2, Color.Black, SymbolType.Square)
                    Dim imagen2 As Bitmap = Image.FromFile(DoesImageexist(Utilities.Logos_Dir & theData_Set.Rows(i)(0).ToString & ".bmp"), True)

                    myCurve2.Symbol.Size = 14
                    myCurve2.Symbol.Border.IsVisible = False

                    myCurve2.Symbol.Fill = New Fill(imagen2, System.Drawing.Drawing2D.WrapMode.Clamp)
                    myCurve2.Line.IsVisible = False
                    MyZEDGLabels(myCurve2.Points(0), theData_Set.Rows(i)(0))
                End With
            ' Three brand rows give a last index of 2, so rows 0, 1 and 2 are drawn.
            Case 2
                With list
                    Dim i = 0
                    .Clear()
                    .Add(theData_Set.Rows(i)(2), theData_Set.Rows(i)(1))

                    ' Se prepara el guión
                    Dim myCurve As LineItem = myPane.AddCurve(theData_Set.Rows(i)(0), list, Color.Black, SymbolType.Square)
                    Dim imagen As Bitmap = Image.FromFile(DoesImageexist(Utilities.Logos_Dir & theData_Set.Rows(i)(0).ToString & ".bmp"), True)
                    myCurve.Symbol.Size = 14
                    myCurve.Symbol.Border.IsVisible = False

                    myCurve.Symbol.Fill = New Fill(imagen, System.Drawing.Drawing2D.WrapMode.Clamp)
                    myCurve.Line.IsVisible = False

                    MyZEDGLabels(myCurve.Points(0), theData_Set.Rows(i)(0))
                End With
                With list2
                    Dim i = 1
                    .Clear()
                    .Add(theData_Set.Rows(i)(2), theData_Set.Rows(i)(1))

                    ' Se prepara el guión
                    Dim myCurve2 As LineItem = myPane.AddCurve(theData_Set.Rows(i)(0), list2, Color.Black, SymbolType.Square)
                    Dim imagen2 As Bitmap = Image.FromFile(DoesImageexist(Utilities.Logos_Dir & theData_Set.Rows(i)(0).ToString & ".bmp"), True)
                    myCurve2.Symbol.Size = 14
                    myCurve2.Symbol.Border.IsVisible = False

                    myCurve2.Symbol.Fill = New Fill(imagen2, System.Drawing.Drawing2D.WrapMode.Clamp)
                    myCurve2.Line.IsVisible = False
                    MyZEDGLabels(myCurve2.Points(0), theData_Set.Rows(i)(0))
                End With
                With list3
                    Dim i = 2
                    .Clear()
                    .Add(theData_Set.Rows(i)(2), theData_Set.Rows(i)(1))

                    ' Se prepara el guión
                    Dim myCurve3 As LineItem = myPane.AddCurve(theData_Set.Rows(i)(0), list3, Color.Black, SymbolType.Square)
                    Dim imagen3 As Bitmap = Image.FromFile(DoesImageexist(Utilities.Logos_Dir & theData_Set.Rows(i)(0).ToString & ".bmp"), True)
                    myCurve3.Symbol.Size = 14
                    myCurve3.Symbol.Border.IsVisible = False

                    myCurve3.Symbol.Fill = New Fill(imagen3, System.Drawing.Drawing2D.WrapMode.Clamp)
                    myCurve3.Line.IsVisible = False
                    MyZEDGLabels(myCurve3.Points(0), theData_Set.Rows(i)(0))
                End With
            Case 3
                With list
                    Dim i = 0
                    .Clear()
                    .Add(theData_Set.Rows(i)(2), theData_Set.Rows(i)(1))

                    ' Se prepara el guión
                    Dim myCurve As LineItem = myPane.AddCurve(theData_Set.Rows(i)(0), list, Color.Black, SymbolType.Square)
                    Dim imagen As Bitmap = Image.FromFile(DoesImageexist(Utilities.Logos_Dir & theData_Set.Rows(i)(0).ToString & ".bmp"), True)
                    myCurve.Symbol.Size = 14
                    myCurve.Symbol.Border.IsVisible = False

                    myCurve.Symbol.Fill = New Fill(imagen, System.Drawing.Drawing2D.WrapMode.Clamp)
                    myCurve.Line.IsVisible = False

                    MyZEDGLabels(myCurve.Points(0), theData_Set.Rows(i)(0))
                End With
                With list2
                    Dim i = 1
                    .Clear()
                    .Add(theData_Set.Rows(i)(2), theData_Set.Rows(i)(1))

                    ' Se prepara el guión
                    Dim myCurve2 As LineItem = myPane.AddCurve(theData_Set.Rows(i)(0), list2, Color.Black, SymbolType.Square)
                    Dim imagen2 As Bitmap = Image.FromFile(DoesImageexist(Utilities.Logos_Dir & theData_Set.Rows(i)(0).ToString & ".bmp"), True)
                    myCurve2.Symbol.Size = 14
                    myCurve2.Symbol.Border.IsVisible = False

                    myCurve2.Symbol.Fill = New Fill(imagen2, System.Drawing.Drawing2D.WrapMode.Clamp)
                    myCurve2.Line.IsVisible = False
                    MyZEDGLabels(myCurve2.Points(0), theData_Set.Rows(i)(0))
                End With
                With list3
                    Dim i = 2
                    .Clear()
                    .Add(theData_Set.Rows(i)(2), theData_Set.Rows(i)(1))

                    ' Se prepara el guión
                    Dim myCurve3 As LineItem = myPane.AddCurve(theData_Set.Rows(i)(0), list3, Color.Black, SymbolType.Square)
                    Dim imagen3 As Bitmap = Image.FromFile(DoesImageexist(Utilities.Logos_Dir & theData_Set.Rows(i)(0).ToString & ".bmp"), True)
                    myCurve3.Symbol.Size = 14
                    myCurve3.Symbol.Border.IsVisible = False

                    myCurve3.Symbol.Fill = New Fill(imagen3, System.Drawing.Drawing2D.WrapMode.Clamp)
                    myCurve3.Line.IsVisible = False
                    MyZEDGLabels(myCurve3.Points(0), theData_Set.Rows(i)(0))
                End With
                With list4
                    Dim i = 3
                    .Clear()
                    .Add(theData_Set.Rows(i)(2), theData_Set.Rows(i)(1))

                    ' Se prepara el guión
                    Dim myCurve4 As LineItem = myPane.AddCurve(theData_Set.Rows(i)(0), list4, Color.Black, SymbolType.Square)
                    Dim imagen4 As Bitmap = Image.FromFile(DoesImageexist(Utilities.Logos_Dir & theData_Set.Rows(i)(0).ToString & ".bmp"), True)
                    myCurve4.Symbol.Size = 14
                    myCurve4.Symbol.Border.IsVisible = False

                    myCurve4.Symbol.Fill = New Fill(imagen4, System.Drawing.Drawing2D.WrapMode.Clamp)
                    myCurve4.Line.IsVisible = False
                    MyZEDGLabels(myCurve4.Points(0), theData_Set.Rows(i)(0))
                End With
            ' Rows after index 4 are never read, so in this case brands beyond the fifth row are
            ' left off the chart.
            Case Is >= 4
                With list
                    Dim i = 0
                    .Clear()
                    .Add(theData_Set.Rows(i)(2), theData_Set.Rows(i)(1))

                    ' Se prepara el guión
                    Dim myCurve As LineItem = myPane.AddCurve(theData_Set.Rows(i)(0), list, Color.Black, SymbolType.Square)
                    Dim imagen As Bitmap = Image.FromFile(DoesImageexist(Utilities.Logos_Dir & theData_Set.Rows(i)(0).ToString & ".bmp"), True)
                    myCurve.Symbol.Size = 14
                    myCurve.Symbol.Border.IsVisible = False

                    myCurve.Symbol.Fill = New Fill(imagen, System.Drawing.Drawing2D.WrapMode.Clamp)
                    myCurve.Line.IsVisible = False
                    MyZEDGLabels(myCurve.Points(0), theData_Set.Rows(i)(0))
                End With
                With list2
                    Dim i = 1
                    .Clear()
                    .Add(theData_Set.Rows(i)(2), theData_Set.Rows(i)(1))

                    ' Se prepara el guión
                    Dim myCurve2 As LineItem = myPane.AddCurve(theData_Set.Rows(i)(0), list2, Color.Black, SymbolType.Square)
                    Dim imagen2 As Bitmap = Image.FromFile(DoesImageexist(Utilities.Logos_Dir & theData_Set.Rows(i)(0).ToString & ".bmp"), True)
                    myCurve2.Symbol.Size = 14
                    myCurve2.Symbol.Border.IsVisible = False

                    myCurve2.Symbol.Fill = New Fill(imagen2, System.Drawing.Drawing2D.WrapMode.Clamp)
                    myCurve2.Line.IsVisible = False
                    MyZEDGLabels(myCurve2.Points(0), theData_Set.Rows(i)(0))
                End With
                With list3
                    Dim i = 2
                    .Clear()
                    .Add(theData_Set.Rows(i)(2), theData_Set.Rows(i)(1))

                    ' Se prepara el guión
                    Dim myCurve3 As LineItem = myPane.AddCurve(theData_Set.Rows(i)(0), list3, Color.Black, SymbolType.Square)
                    Dim imagen3 As Bitmap = Image.FromFile(DoesImageexist(Utilities.Logos_Dir & theData_Set.Rows(i)(0).ToString & ".bmp"), True)
                    myCurve3.Symbol.Size = 14
                    myCurve3.Symbol.Border.IsVisible = False

                    myCurve3.Symbol.Fill = New Fill(imagen3, System.Drawing.Drawing2D.WrapMode.Clamp)
                    myCurve3.Line.IsVisible = False
                    MyZEDGLabels(myCurve3.Points(0), theData_Set.Rows(i)(0))
                End With
                With list4
                    Dim i = 3
                    .Clear()
                    .Add(theData_Set.Rows(i)(2), theData_Set.Rows(i)(1))

                    ' Se prepara el guión
                    Dim myCurve4 As LineItem = myPane.AddCurve(theData_Set.Rows(i)(0), list4, Color.Black, SymbolType.Square)
                    Dim imagen4 As Bitmap = Image.FromFile(DoesImageexist(Utilities.Logos_Dir & theData_Set.Rows(i)(0).ToString & ".bmp"), True)
                    myCurve4.Symbol.Size = 14
                    myCurve4.Symbol.Border.IsVisible = False

                    myCurve4.Symbol.Fill = New Fill(imagen4, System.Drawing.Drawing2D.WrapMode.Clamp)
                    myCurve4.Line.IsVisible = False
                    MyZEDGLabels(myCurve4.Points(0), theData_Set.Rows(i)(0))
                End With
                With list5
                    Dim i = 4
                    .Clear()
                    .Add(theData_Set.Rows(i)(2), theData_Set.Rows(i)(1))

                    ' Se prepara el guión
                    Dim myCurve5 As LineItem = myPane.AddCurve(theData_Set.Rows(i)(0), list5, Color.Black, SymbolType.Square)
                    Dim imagen5 As Bitmap = Image.FromFile(DoesImageexist(Utilities.Logos_Dir & theData_Set.Rows(i)(0).ToString & ".bmp"), True)
                    myCurve5.Symbol.Size = 14
                    myCurve5.Symbol.Border.IsVisible = False

                    myCurve5.Symbol.Fill = New Fill(imagen5, System.Drawing.Drawing2D.WrapMode.Clamp)
                    myCurve5.Line.IsVisible = False
                    MyZEDGLabels(myCurve5.Points(0), theData_Set.Rows(i)(0))
                End With
        End Select


        ' The chart area and the outer pane get 45-degree gradient fills behind the curves.
        myPane.Chart.Fill = New Fill(Color.White, Color.Khaki, 45.0F)

        myPane.Chart.Border.GradientFill = New Fill(Color.White, Color.SteelBlue, Color.White, 45.0F)
        myPane.Fill = New Fill(Color.White, Color.SteelBlue, Color.White, 45.0F)
        ' Turns on hover tooltips, whose text comes from MyPointValueEvent.
        base.IsShowPointValues = True
        ' AxisChange recomputes the axis ranges from the new points before the control is redrawn,
        ' so the logos fall inside the visible scale.
        base.AxisChange()
        base.Refresh()
        base.Invalidate()
    End Sub
    ''' <summary>
    ''' Anchors the brand name 2 Y-axis units above its point and left-aligned at the point's X, in
    ''' axis coordinates, so it moves with zoom and pan. A point at (12, 20) gets its label at (12,
    ''' 22).
    ''' </summary>
    Private Sub MyZEDGLabels(ByRef mypoint As PointPair, ByRef CurveName As String)
        Dim yposition As Double = 2
        Dim labelObj = New TextObj(CurveName, mypoint.X, mypoint.Y + yposition, CoordType.AxisXYScale, AlignH.Left, AlignV.Center)
        With labelObj
            .ZOrder = ZOrder.A_InFront
            .FontSpec.Border.IsVisible = False
            .FontSpec.Fill.IsVisible = False
            .FontSpec.Size = 9
            .FontSpec.FontColor = Color.Blue


        End With

        myPane.GraphObjList.Add(labelObj)
        ' The grace value adds headroom above the highest point so the label over it is not
        ' clipped. It is set on every call, always to the same value.
        myPane.YAxis.Scale.MaxGrace = 0.6
    End Sub
    ''' <summary>
    ''' Returns the given path if the file exists, otherwise a model-specific default logo. If
    ''' neither file exists, it warns the user and returns an empty string, which makes the caller's
    ''' Image.FromFile throw.
    ''' </summary>
    Private Function DoesImageexist(ByRef Imagen As String) As String
        If IO.File.Exists(Imagen) Then Return Imagen

        If Utilities.MODEL = "JPCST" Or Utilities.MODEL = "HOCST" Then
            If IO.File.Exists(Utilities.Logos_Dir & "CVS.bmp") Then Return Utilities.Logos_Dir & "CVS.bmp" Else MsgBox("Please place the default image in the logos folder") : Return String.Empty
        Else
            If IO.File.Exists(Utilities.Logos_Dir & "Pumpicon.bmp") Then Return Utilities.Logos_Dir & "Pumpicon.bmp" Else MsgBox("Please place the default image in the logos folder") : Return String.Empty
        End If
    End Function

    Private Sub frmPricesChart_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        SetSize()
    End Sub

    Private Sub SetSize()
        ' Layout the GraphPane.
        zg1.Location = New Point(10, 35)
        ' Leaves a 10-pixel margin on each side and 35 pixels at the top for the controls above
        ' the chart. An 800×600 client area gives a 780×550 graph.
        zg1.Size = New Size(Me.ClientRectangle.Width - 20, Me.ClientRectangle.Height - 50)
    End Sub

    ''' <summary>
    ''' ZedGraph raises this each time it builds its right-click menu, so the "Remove Label" item is
    ''' added fresh to every menu it shows.
    ''' </summary>
    Private Sub MyContextMenuBuilder(ByVal control As ZedGraphControl, _
ByVal menu As ContextMenuStrip, _
ByVal mousePt As Point, _
ByVal objState As ZedGraphControl.ContextMenuObjectState) Handles zg1.ContextMenuBuilder

        ' Define a handler when the user clicks on the menu item
        Dim handler As EventHandler = AddressOf RemoveLabel_Click

        Dim item As New ToolStripMenuItem()
        item.Name = "Remove Label"
        item.Tag = "Remove Label"
        item.Text = "Remove Label"
        AddHandler item.Click, handler
        menu.Items.Add(item)

    End Sub

    Private Sub FotoPoint(ByVal sender As Object, ByVal args As EventArgs)

    End Sub

    ''' <summary>
    ''' Only the four TextObj fields are removed, not the brand labels from MyZEDGLabels. No redraw
    ''' is requested here, so the change appears at the next repaint.
    ''' </summary>
    Private Sub RemoveLabel_Click(ByVal sender As Object, ByVal args As EventArgs)
        myPane.GraphObjList.Remove(Text0)
        myPane.GraphObjList.Remove(Text2)
        myPane.GraphObjList.Remove(Text3)
        myPane.GraphObjList.Remove(Text4)


    End Sub

    Private Sub zg1_ZoomEvent(ByVal control As ZedGraphControl, ByVal oldState As ZedGraph.ZoomState, ByVal newState As ZedGraph.ZoomState) Handles zg1.ZoomEvent

    End Sub


    ''' <summary>
    ''' InitializeComponent has to run first because it creates zg1, which the handler is attached
    ''' to.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler zg1.PointValueEvent, AddressOf MyPointValueEvent
    End Sub

    Private Function MyPointValueEvent(ByVal sender As ZedGraphControl, ByVal pane As GraphPane, ByVal curve As CurveItem, ByVal iPt As Integer) As String
        ' Because X holds the site count and Y the average price, the tooltip reads as the brand,
        ' its price and its site count, for example "Brand: 20 (12 Sites)".
        Return curve.Label.Text & ": " & curve.Points(iPt).Y & " (" & curve.Points(iPt).X & " Sites)"
    End Function

    ''' <summary>
    ''' Public entry point that draws the chart and then fits it to the form. Any exception from the
    ''' query, image loading or drawing is shown as a message instead of propagating.
    ''' </summary>
    Public Sub setSelected(ByVal selected As String)
        Try
            Matriz_desempeño(zg1, selected)
            SetSize()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim parameters As Object()

        ' Zone 0 is the "All Market" row added in frmPricesChart_Load and charts all outlets. For any other
        ' zone this handler only outlines the zone on the map and does not redraw the chart.
        If cboLocation.SelectedValue = 0 Then
            setSelected("")
            Exit Sub
        End If

        ' Removes any zone outline already on the map before the new one is loaded.
        Utilities.webBrowser1.Document.InvokeScript("PriceZonesClear")
        ' Ordering by ID keeps the polygon vertices in their stored sequence. The zone id is
        ' concatenated straight into the SQL.
        Dim coordinates = BD.QueryView("Select Lat, Lon from ZONES_COORDINATES where ZONE_ID=" & cboLocation.SelectedValue & " Order by ID", "")

        ' An upper bound of 2 gives three slots per call: latitude, longitude and the vertex
        ' index.
        parameters = New Object(2) {}
        For i = 0 To coordinates.Rows.Count - 1
            parameters(0) = coordinates.Rows(i)("Lat")
            parameters(1) = coordinates.Rows(i)("Lon")
            parameters(2) = i
            Utilities.webBrowser1.Document.InvokeScript("PriceZonesChargePoints", parameters)
        Next

        ' Four slots are allocated, but only indexes 0 to 2 are set, so the last stays Nothing.
        parameters = New Object(3) {}

        parameters(0) = 1
        parameters(1) = ""
        parameters(2) = cboLocation.Text
        Utilities.webBrowser1.Document.InvokeScript("PriceZonesChartShow", parameters)

        ' After the outline is shown, the map zooms to the hull of the loaded points.
        Utilities.webBrowser1.Document.InvokeScript("zoomToPolyPtsHull")
    End Sub



    Private Sub Producto_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Producto.SelectedValueChanged

    End Sub

End Class
