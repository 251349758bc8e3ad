' Builds SQL for the outlet list of the active model or market and copies the returned rows into
' the form's shared per-outlet arrays, the outlet icon combo and the autocomplete table. VOL_CHART
' is read first because its six expressions become volume columns, and its labels serve both as
' the SQL aliases and as the keys used to read those columns back. The presence of VVSR_TAC, along
' with MODEL, Market_Name and DisplayMarkersTree, picks one of seven query branches, each paired
' with a baseline query of per-column maxima. Index i in every filled array refers to the same
' outlet, the i-th row of the ordered result.
Imports ZedGraph
Imports Excel = Microsoft.Office.Interop.Excel                      'Libreria para Autometizar los Reportes Exceles
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports DrareDor.MISAVEL.WebControlInWinforms


Partial Public Class form1
    Inherits System.Windows.Forms.Form
    Implements IMapControlInteractable

    ''' <summary>
    ''' Refills the outlet data in place, and callers read the results from form fields such as
    ''' Num_Outl, Latitudes, Brand, P1_Vol to P6_Vol and fromWhereLabel rather than from a return
    ''' value. When the outlet query returns no rows, Num_Outl becomes 0 but the arrays, combo items
    ''' and autocomplete rows keep whatever they held before.
    ''' </summary>
    Public Sub LoadOUTL()

        ' The title shows the tree filter text with the "OUTL.REGION =" prefix stripped, so a
        ' filter of that form leaves just the region value, and any other filter text appears
        ' unchanged.
        If DisplayMarkersTree = True Then
            Me.Text = "DORVANEX Analizer - " & Market_Name & " - Active Region: " & gTreeCheckNodeWhere.Replace("OUTL.REGION =", "")
        End If

        'Create Tactics Dictionaries Arrays
        Dim OUTL_DATA_SET As DataSet
        Dim OutletYesQuery As String
        ' j and nTACTIC are fixed at 1 and 0 here, so every VVSR_TAC join below matches Ref_Prod=1
        ' and Tactic_ID=0, and every offer filter becomes OUTL.P1_OFFR_ANS=1.
        Dim j As Integer = 1
        Dim nTACTIC As Integer = 0
        ' Each slot defaults to the SQL literal 0, so when VOL_CHART has fewer than six rows the
        ' missing volume columns come back as zeros, and their labels keep whatever the
        ' P*_Vol_Label fields held before this call.
        Dim strP1_Vol As String = "0"
        Dim strP2_Vol As String = "0"
        Dim strP3_Vol As String = "0"
        Dim strP4_Vol As String = "0"
        Dim strP5_Vol As String = "0"
        Dim strP6_Vol As String = "0"
        ' Receives the six baseline maxima read from query_vol; only indexes 0 to 5 are written.
        Dim DefaultTacticID(6) As Object
        DefaultTacticID(0) = 0
        DefaultTacticID(1) = 0
        DefaultTacticID(2) = 0
        DefaultTacticID(3) = 0
        DefaultTacticID(4) = 0
        DefaultTacticID(5) = 0

        Dim TableLabelsVol As DataTable
        ' Column 0 of each VOL_CHART row is spliced verbatim into the SELECT list as a SQL
        ' expression, and column 1 becomes its backticked alias. Rows are taken in the order
        ' returned and any beyond the sixth are ignored, though ChartLabelsCount still counts
        ' them.
        TableLabelsVol = BD.queryDataTable("select * from VOL_CHART")

        'cargamos las variables de las etiquetas de los volumenes
        ChartLabelsCount = TableLabelsVol.Rows.Count
        For i As Integer = 0 To TableLabelsVol.Rows.Count - 1
            If i = 0 Then strP1_Vol = TableLabelsVol.Rows(i)(0)
            If i = 1 Then strP2_Vol = TableLabelsVol.Rows(i)(0)
            If i = 2 Then strP3_Vol = TableLabelsVol.Rows(i)(0)
            If i = 3 Then strP4_Vol = TableLabelsVol.Rows(i)(0)
            If i = 4 Then strP5_Vol = TableLabelsVol.Rows(i)(0)
            If i = 5 Then strP6_Vol = TableLabelsVol.Rows(i)(0)
            If i = 0 Then P1_Vol_Label = TableLabelsVol.Rows(i)(1)
            If i = 1 Then P2_Vol_Label = TableLabelsVol.Rows(i)(1)
            If i = 2 Then P3_Vol_Label = TableLabelsVol.Rows(i)(1)
            If i = 3 Then P4_Vol_Label = TableLabelsVol.Rows(i)(1)
            If i = 4 Then P5_Vol_Label = TableLabelsVol.Rows(i)(1)
            If i = 5 Then P6_Vol_Label = TableLabelsVol.Rows(i)(1)
        Next

        Dim ExisteVVSR As DataTable
        ' A non-empty result to this SHOW TABLES pattern means VVSR_TAC exists, which is what lets
        ' the branches below join it; without it the volume expressions must resolve against OUTL
        ' alone.
        ExisteVVSR = BD.QueryView("show tables like 'VVSR_TAC'", "")


        Dim query_vol As String = ""


        ' MODEL is tested before Market_Name, so the CHILE BOLICHES branch is reached only when
        ' MODEL is neither HOCST nor JPCST.
        If MODEL = "HOCST" Then

            If ExisteVVSR.Rows.Count <> 0 Then


                'Volumenes TACTICO
                OutletYesQuery = "Select OUTL.OUTL_ID, OUTL.OUTL_NAME, OUTL.LATY_NUM, OUTL.LONX_NUM, OUTL.TYPE_BUSINESS_LK as P1_BR_NAME,0 as TYPE_OF_OPERATION,"
                'añadimos los volumenes
                OutletYesQuery &= strP1_Vol & " as `" & P1_Vol_Label & "`,"
                OutletYesQuery &= strP2_Vol & " as `" & P2_Vol_Label & "`,"
                OutletYesQuery &= strP3_Vol & " as `" & P3_Vol_Label & "`,"
                OutletYesQuery &= strP4_Vol & " as `" & P4_Vol_Label & "`,"
                OutletYesQuery &= strP5_Vol & " as `" & P5_Vol_Label & "`,"
                OutletYesQuery &= strP6_Vol & " as `" & P6_Vol_Label & "`"
                ' The match conditions sit in the ON clause of a LEFT join, so outlets with no
                ' matching VVSR_TAC row are still listed with null VVSR_TAC columns.
                ' fromWhereLabel is a form field, so this FROM/WHERE tail stays available after
                ' the call.
                fromWhereLabel = " FROM OUTL LEFT join VVSR_TAC on (OUTL.OUTL_ID=VVSR_TAC.OUTL_ID and VVSR_TAC.Ref_Prod=" & j & " and VVSR_TAC.Tactic_ID=" & nTACTIC & ") where OUTL.P" & j & "_OFFR_ANS=1 order by OUTL.OUTL_ID;"
                OutletYesQuery &= fromWhereLabel


                'volumenes del baseline
                query_vol = "select "
                query_vol &= "max(" & strP1_Vol & ") as `" & P1_Vol_Label & "`,"
                query_vol &= "max(" & strP2_Vol & ") as `" & P2_Vol_Label & "`,"
                query_vol &= "max(" & strP3_Vol & ") as `" & P3_Vol_Label & "`,"
                query_vol &= "max(" & strP4_Vol & ") as `" & P4_Vol_Label & "`,"
                query_vol &= "max(" & strP5_Vol & ") as `" & P5_Vol_Label & "`,"
                query_vol &= "max(" & strP6_Vol & ") as `" & P6_Vol_Label & "`"
                ' This baseline has no offer filter, so its maxima span every outlet, not just
                ' those returned by OutletYesQuery.
                query_vol &= " FROM OUTL LEFT join VVSR_TAC on (OUTL.OUTL_ID=VVSR_TAC.OUTL_ID and VVSR_TAC.Ref_Prod=" & j & " and VVSR_TAC.Tactic_ID=" & nTACTIC & ");"
            Else


                'Volumenes TACTICO
                OutletYesQuery = "Select OUTL.OUTL_ID, OUTL.OUTL_NAME, OUTL.LATY_NUM, OUTL.LONX_NUM, OUTL.TYPE_BUSINESS_LK as P1_BR_NAME,0 as TYPE_OF_OPERATION,"
                'añadimos los volumenes
                OutletYesQuery &= strP1_Vol & " as `" & P1_Vol_Label & "`,"
                OutletYesQuery &= strP2_Vol & " as `" & P2_Vol_Label & "`,"
                OutletYesQuery &= strP3_Vol & " as `" & P3_Vol_Label & "`,"
                OutletYesQuery &= strP4_Vol & " as `" & P4_Vol_Label & "`,"
                OutletYesQuery &= strP5_Vol & " as `" & P5_Vol_Label & "`,"
                OutletYesQuery &= strP6_Vol & " as `" & P6_Vol_Label & "`"
                fromWhereLabel = " FROM OUTL where OUTL.P" & j & "_OFFR_ANS=1 order by OUTL_ID;"
                OutletYesQuery &= fromWhereLabel

                'volumenes del baseline
                query_vol = "select "
                query_vol &= "max(" & strP1_Vol & ") as `" & P1_Vol_Label & "`,"
                query_vol &= "max(" & strP2_Vol & ") as `" & P2_Vol_Label & "`,"
                query_vol &= "max(" & strP3_Vol & ") as `" & P3_Vol_Label & "`,"
                query_vol &= "max(" & strP4_Vol & ") as `" & P4_Vol_Label & "`,"
                query_vol &= "max(" & strP5_Vol & ") as `" & P5_Vol_Label & "`,"
                query_vol &= "max(" & strP6_Vol & ") as `" & P6_Vol_Label & "`"
                query_vol &= " FROM OUTL"
            End If


        ElseIf MODEL = "JPCST" Then

            If ExisteVVSR.Rows.Count <> 0 Then


                'Volumenes TACTICO
                OutletYesQuery = "Select moved, OUTL.OUTL_ID, OUTL.OUTL_NAME, OUTL.LATY_NUM as laty_num, OUTL.LONX_NUM as lonx_num, OUTL.P" & ActiveProduct & "_BR_Name As P1_BR_NAME ,OUTL.TYPE_BUSINESS_LK as TYPE_BUSSINES, OUTL.TYPE_OF_OPERATION as TYPE_OF_OPERATION,"
                'añadimos los volumenes
                OutletYesQuery &= strP1_Vol & " as `" & P1_Vol_Label & "`,"
                OutletYesQuery &= strP2_Vol & " as `" & P2_Vol_Label & "`,"
                OutletYesQuery &= strP3_Vol & " as `" & P3_Vol_Label & "`,"
                OutletYesQuery &= strP4_Vol & " as `" & P4_Vol_Label & "`,"
                OutletYesQuery &= strP5_Vol & " as `" & P5_Vol_Label & "`,"
                OutletYesQuery &= strP6_Vol & " as `" & P6_Vol_Label & "`"

                ' Only the JPCST branches select moved and TYPE_BUSINESS_LK aliased as
                ' TYPE_BUSSINES; the row loop reads TYPE_BUSSINES only when MODEL is JPCST, so the
                ' other branches can leave that column out.
                fromWhereLabel = " FROM OUTL LEFT join VVSR_TAC on (OUTL.OUTL_ID=VVSR_TAC.OUTL_ID and VVSR_TAC.Ref_Prod=" & j & " and VVSR_TAC.Tactic_ID=" & nTACTIC & ") where OUTL.P" & j & "_OFFR_ANS=1 "

                ' gTreeCheckNodeWhere is inserted as raw SQL and wrapped in parentheses so an OR
                ' inside it cannot escape the AND with the offer filter.
                If DisplayMarkersTree = True Then fromWhereLabel &= " and ( " & gTreeCheckNodeWhere & " )"
                fromWhereLabel &= " order by OUTL.OUTL_ID"

                OutletYesQuery &= fromWhereLabel

                'volumenes del baseline
                query_vol = "select "
                query_vol &= "max(" & strP1_Vol & ") as `" & P1_Vol_Label & "`,"
                query_vol &= "max(" & strP2_Vol & ") as `" & P2_Vol_Label & "`,"
                query_vol &= "max(" & strP3_Vol & ") as `" & P3_Vol_Label & "`,"
                query_vol &= "max(" & strP4_Vol & ") as `" & P4_Vol_Label & "`,"
                query_vol &= "max(" & strP5_Vol & ") as `" & P5_Vol_Label & "`,"
                query_vol &= "max(" & strP6_Vol & ") as `" & P6_Vol_Label & "`"

                ' The baseline ignores the tree filter, so its maxima come from every outlet
                ' rather than only those shown for the region.
                query_vol &= " FROM OUTL LEFT join VVSR_TAC on (OUTL.OUTL_ID=VVSR_TAC.OUTL_ID and VVSR_TAC.Ref_Prod=" & j & " and VVSR_TAC.Tactic_ID=" & nTACTIC & ")"
            Else

                'Volumenes TACTICO
                OutletYesQuery = "Select moved, OUTL_ID, OUTL_NAME, LATY_NUM_NEW as LATY_NUM, LONX_NUM_NEW as LONX_NUM, P" & ActiveProduct & "_BR_Name As P1_BR_NAME, OUTL.TYPE_BUSINESS_LK as TYPE_BUSSINES, OUTL.TYPE_OF_OPERATION as TYPE_OF_OPERATION,"
                'añadimos los volumenes
                OutletYesQuery &= strP1_Vol & " as `" & P1_Vol_Label & "`,"
                OutletYesQuery &= strP2_Vol & " as `" & P2_Vol_Label & "`,"
                OutletYesQuery &= strP3_Vol & " as `" & P3_Vol_Label & "`,"
                OutletYesQuery &= strP4_Vol & " as `" & P4_Vol_Label & "`,"
                OutletYesQuery &= strP5_Vol & " as `" & P5_Vol_Label & "`,"
                OutletYesQuery &= strP6_Vol & " as `" & P6_Vol_Label & "`"

                fromWhereLabel = " FROM OUTL where OUTL.P" & j & "_OFFR_ANS=1  order by OUTL_ID"
                OutletYesQuery &= fromWhereLabel

                'volumenes del baseline
                query_vol = "select "
                query_vol &= "max(" & strP1_Vol & ") as `" & P1_Vol_Label & "`,"
                query_vol &= "max(" & strP2_Vol & ") as `" & P2_Vol_Label & "`,"
                query_vol &= "max(" & strP3_Vol & ") as `" & P3_Vol_Label & "`,"
                query_vol &= "max(" & strP4_Vol & ") as `" & P4_Vol_Label & "`,"
                query_vol &= "max(" & strP5_Vol & ") as `" & P5_Vol_Label & "`,"
                query_vol &= "max(" & strP6_Vol & ") as `" & P6_Vol_Label & "`"
                query_vol &= " FROM OUTL"
            End If

        ElseIf Market_Name = "CHILE BOLICHES" Then


            ' Rows come from BOLICHES rather than OUTL, with every volume column a literal 0 under
            ' the current labels, so every per-outlet volume ends up 0.
            OutletYesQuery = "Select OUTL_ID, OUTL_NAME, LATY_NUM, LONX_NUM, TYPE_BUSINESS_LK as P1_BR_NAME,0 as TYPE_OF_OPERATION,0 as `" & P1_Vol_Label & "`,0 as `" & P2_Vol_Label & "`,0 as `" & P3_Vol_Label & "`, 0 as `" & P4_Vol_Label & "`,0 as `" & P5_Vol_Label & "`,0 as `" & P6_Vol_Label & "` FROM BOLICHES order by OUTL_ID;"
            fromWhereLabel = " FROM BOLICHES order by OUTL_ID"

            'volumenes del baseline
            query_vol = "select "
            query_vol &= "0 as `" & P1_Vol_Label & "`,"
            query_vol &= "0 as `" & P2_Vol_Label & "`,"
            query_vol &= "0 as `" & P3_Vol_Label & "`,"
            query_vol &= "0 as `" & P4_Vol_Label & "`,"
            query_vol &= "0 as `" & P5_Vol_Label & "`,"
            query_vol &= "0 as `" & P6_Vol_Label & "`"
            ' This returns one row of zeros, whatever OUTL holds, and that row is read below.
            query_vol &= " FROM DUAL"
        Else

            ' In this default branch the tree filter, when on, is the only WHERE condition; there
            ' is no offer filter, so every outlet matching the filter is listed.
            If ExisteVVSR.Rows.Count = 0 Then

                'Volumenes TACTICO
                OutletYesQuery = "Select OUTL_ID, OUTL_NAME, LATY_NUM, LONX_NUM, P" & ActiveProduct & "_BR_Name As P1_BR_NAME, TYPE_OF_OPERATION,"
                'añadimos los volumenes
                OutletYesQuery &= strP1_Vol & " as `" & P1_Vol_Label & "`,"
                OutletYesQuery &= strP2_Vol & " as `" & P2_Vol_Label & "`,"
                OutletYesQuery &= strP3_Vol & " as `" & P3_Vol_Label & "`,"
                OutletYesQuery &= strP4_Vol & " as `" & P4_Vol_Label & "`,"
                OutletYesQuery &= strP5_Vol & " as `" & P5_Vol_Label & "`,"
                OutletYesQuery &= strP6_Vol & " as `" & P6_Vol_Label & "`"

                If DisplayMarkersTree = True Then
                    fromWhereLabel = " FROM OUTL Where  " & gTreeCheckNodeWhere & "  order by OUTL_ID;"
                    OutletYesQuery &= fromWhereLabel
                Else
                    fromWhereLabel = " FROM OUTL order by OUTL_ID"
                    OutletYesQuery &= fromWhereLabel
                End If

                'volumenes del baseline
                query_vol = "select "
                query_vol &= "max(" & strP1_Vol & ") as `" & P1_Vol_Label & "`,"
                query_vol &= "max(" & strP2_Vol & ") as `" & P2_Vol_Label & "`,"
                query_vol &= "max(" & strP3_Vol & ") as `" & P3_Vol_Label & "`,"
                query_vol &= "max(" & strP4_Vol & ") as `" & P4_Vol_Label & "`,"
                query_vol &= "max(" & strP5_Vol & ") as `" & P5_Vol_Label & "`,"
                query_vol &= "max(" & strP6_Vol & ") as `" & P6_Vol_Label & "`"
                query_vol &= " FROM OUTL"
            Else

                'Volumenes TACTICO
                OutletYesQuery = "Select OUTL.OUTL_ID, OUTL.OUTL_NAME, OUTL.LATY_NUM, OUTL.LONX_NUM, OUTL.P" & ActiveProduct & "_BR_Name As P1_BR_NAME, OUTL.TYPE_OF_OPERATION,"
                'añadimos los volumenes
                OutletYesQuery &= strP1_Vol & " as `" & P1_Vol_Label & "`,"
                OutletYesQuery &= strP2_Vol & " as `" & P2_Vol_Label & "`,"
                OutletYesQuery &= strP3_Vol & " as `" & P3_Vol_Label & "`,"
                OutletYesQuery &= strP4_Vol & " as `" & P4_Vol_Label & "`,"
                OutletYesQuery &= strP5_Vol & " as `" & P5_Vol_Label & "`,"
                OutletYesQuery &= strP6_Vol & " as `" & P6_Vol_Label & "`"

                fromWhereLabel = " FROM OUTL LEFT join VVSR_TAC on (OUTL.OUTL_ID=VVSR_TAC.OUTL_ID and VVSR_TAC.Ref_Prod=" & j & " and VVSR_TAC.Tactic_ID=" & nTACTIC & ") "
                ' Here the filter becomes the whole WHERE clause, placed after the join's ON
                ' clause.
                If DisplayMarkersTree = True Then fromWhereLabel &= " where ( " & gTreeCheckNodeWhere & " ) "
                fromWhereLabel &= " order by OUTL.OUTL_ID "
                OutletYesQuery &= fromWhereLabel

                'volumenes del baseline
                query_vol = "select "
                query_vol &= "max(" & strP1_Vol & ") as `" & P1_Vol_Label & "`,"
                query_vol &= "max(" & strP2_Vol & ") as `" & P2_Vol_Label & "`,"
                query_vol &= "max(" & strP3_Vol & ") as `" & P3_Vol_Label & "`,"
                query_vol &= "max(" & strP4_Vol & ") as `" & P4_Vol_Label & "`,"
                query_vol &= "max(" & strP5_Vol & ") as `" & P5_Vol_Label & "`,"
                query_vol &= "max(" & strP6_Vol & ") as `" & P6_Vol_Label & "`"
                query_vol &= "FROM OUTL LEFT join VVSR_TAC on (OUTL.OUTL_ID=VVSR_TAC.OUTL_ID and VVSR_TAC.Ref_Prod=" & j & " and VVSR_TAC.Tactic_ID=" & nTACTIC & ")"
            End If
        End If

        'Obtenemos los volumenes del Baseline del a 6 Primeras tacticas del Producto 1

        If query_vol.Length > 0 Then
            Dim TableVol As DataTable

            ' query_vol is non-empty after every branch above, and an aggregate or FROM DUAL
            ' select without GROUP BY yields exactly one row, so Rows(0) exists; on an empty OUTL
            ' the max() values come back as DBNull.
            TableVol = BD.queryDataTable(query_vol)

            ' Each maximum is read back by its label, so the alias text in query_vol and the
            ' lookup key here must stay identical.
            DefaultTacticID(0) = TableVol.Rows(0).Item(P1_Vol_Label)
            DefaultTacticID(1) = TableVol.Rows(0).Item(P2_Vol_Label)
            DefaultTacticID(2) = TableVol.Rows(0).Item(P3_Vol_Label)
            DefaultTacticID(3) = TableVol.Rows(0).Item(P4_Vol_Label)
            DefaultTacticID(4) = TableVol.Rows(0).Item(P5_Vol_Label)
            DefaultTacticID(5) = TableVol.Rows(0).Item(P6_Vol_Label)
        End If


        If ProductionModeLimit = True Then

        End If


        OUTL_DATA_SET = BD.QueryViewDataSet(OutletYesQuery, "")
        ' Only the first table of the returned DataSet is read, and its row count sizes every
        ' array below.
        Num_Outl = OUTL_DATA_SET.Tables(0).Rows.Count

        If Num_Outl > 0 Then


            ' ReDim without Preserve discards the old contents, and ReDim x(n) gives indexes 0 to
            ' n, so each array has one spare slot at index Num_Outl that the loop never fills. For
            ' example, 40 outlets give 41 slots, with 0 to 39 filled.
            ReDim Latitudes(Num_Outl)
            ReDim Longitudes(Num_Outl)
            ReDim Label(Num_Outl)
            ReDim Label2(Num_Outl)
            ReDim HTML_LABEL(Num_Outl)
            ReDim Brand(Num_Outl)
            ReDim OUTL_ID(Num_Outl)
            ReDim P1_Vol(Num_Outl)
            ReDim P2_Vol(Num_Outl)
            ReDim P3_Vol(Num_Outl)
            ReDim P4_Vol(Num_Outl)
            ReDim P5_Vol(Num_Outl)
            ReDim P6_Vol(Num_Outl)


            ReDim TYPE_OF_BUSINESS(OUTL_DATA_SET.Tables(0).Rows.Count)

            Dim autoComplete As New AutoCompleteStringCollection

            ' The autocomplete table loses both its rows and its columns and is rebuilt with word
            ' then brand, in that order, because rows below are filled by position as row(0) and
            ' row(1).
            If Not tbAutoComplete Is Nothing Then
                tbAutoComplete.Clear()
                tbAutoComplete.Columns.Clear()
            End If


            Dim aux As DataColumn
            aux = New DataColumn()
            aux.DataType = System.Type.GetType("System.String")
            aux.ColumnName = "word"
            tbAutoComplete.Columns.Add(aux)
            aux = Nothing

            aux = New DataColumn()
            aux.DataType = System.Type.GetType("System.String")
            aux.ColumnName = "brand"
            tbAutoComplete.Columns.Add(aux)

            ' combo is another reference to ComboIconOUTL, so clearing its items clears the
            ' control, while setting combo to Nothing at the end drops only the reference.
            Dim combo As ComboIcon
            combo = ComboIconOUTL
            combo.ImageList = Me.ImageList1
            combo.Items.Clear()

            ' Rows arrive in the query's ORDER BY OUTL_ID order, and that order fixes the index
            ' shared by every array, the combo items and the autocomplete rows.
            For index As Integer = 0 To Num_Outl - 1
                Dim dataRow As DataRow
                dataRow = OUTL_DATA_SET.Tables(0).Rows(index)

                Latitudes(index) = NZ(dataRow("LATY_NUM"), 0)
                Longitudes(index) = NZ(dataRow("LONX_NUM"), 0)

                Label(index) = NZ(dataRow("OUTL_NAME"), "")
                HTML_LABEL(index) = NZ(dataRow("OUTL_NAME"), "")

                If MODEL = "JPCST" Then

                    ' For JPCST an empty brand name becomes CVS, and a null one counts as empty
                    ' because DBNull.ToString gives an empty string. The column is asked for as
                    ' P1_BR_Name while the SQL alias is P1_BR_NAME; DataRow lookups fall back to a
                    ' case-insensitive match, so both spellings reach the same column.
                    Brand(index) = NZ(dataRow("P1_BR_Name").ToString, "CVS")
                    If MODEL = "JPCST" And NZ(dataRow("P1_BR_Name").ToString, "") = "" Then Brand(index) = "CVS"

                Else

                    Brand(index) = NZ(dataRow("P1_BR_Name").ToString, "")
                    If MODEL = "JPCST" And NZ(dataRow("P1_BR_Name").ToString, "") = "" Then Brand(index) = ""

                End If

                OUTL_ID(index) = dataRow("OUTL_ID")
                ' JPCST maps TYPE_BUSSINES into two codes: 2 or 3 gives 7 and anything else gives
                ' 1. Other models copy TYPE_OF_OPERATION straight in.
                If MODEL = "JPCST" Then

                    If NZ(dataRow("TYPE_BUSSINES"), 0) = 2 Or NZ(dataRow("TYPE_BUSSINES"), 0) = 3 Then

                        TYPE_OF_BUSINESS(index) = 7

                    Else
                        TYPE_OF_BUSINESS(index) = 1

                    End If

                    If (NZ(dataRow("TYPE_OF_OPERATION"), 0) = 6) Then Brand(index) = "CLOSED"

                Else
                    TYPE_OF_BUSINESS(index) = NZ(dataRow("TYPE_OF_OPERATION"), 0)

                End If

                ' Brand overrides run in a fixed order: JPCST marks TYPE_OF_OPERATION 6 as CLOSED,
                ' LAGAS and HOCST mark 5 and above as CLOSED, and the check for 7 runs last for
                ' every model, so PROYECTO wins. For a LAGAS row with 7, Brand goes to CLOSED and
                ' then to PROYECTO; with 6 it stays CLOSED.
                If MODEL = "LAGAS" AndAlso (NZ(dataRow("TYPE_OF_OPERATION"), 0) >= 5) Then
                    Brand(index) = "CLOSED"
                ElseIf MODEL = "HOCST" AndAlso (NZ(dataRow("TYPE_OF_OPERATION"), 0) >= 5) Then
                    Brand(index) = "CLOSED"
                End If


                If (NZ(dataRow("TYPE_OF_OPERATION"), 0) = 7) Then Brand(index) = "PROYECTO"

                P1_Vol(index) = 0
                P2_Vol(index) = 0
                P3_Vol(index) = 0

                ' Each volume is read by its label, the same alias written into OutletYesQuery, so
                ' P1_Vol to P6_Vol follow the VOL_CHART row order; the zeroing just above is
                ' always overwritten.
                P1_Vol(index) = NZ(dataRow.Item(P1_Vol_Label), 0)
                P2_Vol(index) = NZ(dataRow.Item(P2_Vol_Label), 0)
                P3_Vol(index) = NZ(dataRow.Item(P3_Vol_Label), 0)
                P4_Vol(index) = NZ(dataRow.Item(P4_Vol_Label), 0)
                P5_Vol(index) = NZ(dataRow.Item(P5_Vol_Label), 0)
                P6_Vol(index) = NZ(dataRow(P6_Vol_Label), 0)

                ' Label2 holds the outlet ID, while Label and HTML_LABEL both hold the name.
                Label2(index) = dataRow("OUTL_ID")


                ' The combo text is "ID / name", and the final Brand, after the CVS, CLOSED and
                ' PROYECTO overrides, is what goes to Utilities.Key_Num for the item rather than
                ' the raw brand name.
                combo.Items.Add((New ComboBoxIconItem((dataRow("OUTL_ID") & " / " & NZ(dataRow("OUTL_NAME"), "")), Utilities.Key_Num(Brand(index)))))


                Dim row As DataRow = tbAutoComplete.NewRow()
                row(0) = (dataRow("OUTL_ID") & " / " & NZ(dataRow("OUTL_NAME"), "")).ToString

                ' Unlike Brand, the brand column here takes P1_BR_Name directly, so a JPCST outlet
                ' with a blank brand is CVS in the combo but blank here, and a CLOSED or PROYECTO
                ' outlet keeps its own brand name.
                row(1) = NZ(dataRow("P1_BR_Name"), "").ToString
                tbAutoComplete.Rows.Add(row)


            Next

            ' Index 0 is valid because this block runs only with at least one outlet, so the first
            ' outlet in OUTL_ID order becomes the selection.
            combo.SelectedIndex = 0
            combo.DropDownWidth = 62
            combo.DropDownHeight = 200

            combo = Nothing

        End If

    End Sub

End Class
