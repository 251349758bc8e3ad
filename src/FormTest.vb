' Clusters geographic points with a shared-nearest-neighbour method and shows the result in a grid
' and on a web map. The form's Load event runs main, which calls a fixed series of steps. Each
' query row becomes four points. Then come neighbour lists, shared-neighbour counts, densities,
' core labels, cluster spreading, noise and border assignment, and output. Every step reads and
' writes the SNNarray field and relies on fields set by earlier steps, so the call order in main
' must be kept. Core indices collected in MyColec drive the noise and border steps.
#Region "Imports"

Imports System.IO
Imports ZedGraph
#End Region

Public Class FormTest

    Dim VB_Name As String = "Module1"
    ''' <summary>
    ''' Lower bound of every loop over SNNarray and the neighbour lists, so element 0 of each array
    ''' is allocated but never filled or read. It also serves as the value 1 when marking links and
    ''' counting.
    ''' </summary>
    Dim Base As Integer = 1
    ''' <summary>
    ''' Point always equals the element's index in SNNarray, so IDs double as indices. ClusterID is
    ''' -1 until processed, 0 for noise and 1 or more for a cluster. Type is empty, "Core", "Noise"
    ''' or "Border".
    ''' </summary>
    Structure inf
        Dim Point As Integer  'ID
        Dim Type As String  'Tipo
        Dim CoordX As Double 'CoordX
        Dim CoordY As Double 'CoordY
        Dim knearest() As kinf 'k-nearest Neighbours
        Dim Density As Integer 'Density
        Dim ClusterID As Integer 'ClusterID
    End Structure
    ''' <summary>
    ''' IsLinked becomes 1 when the neighbour also lists the owning point. NumOfSharedNeigh is
    ''' counted only for such mutual links and is 0 otherwise.
    ''' </summary>
    Structure kinf
        Dim Point As Integer  'ID kInf
        Dim DistTo As Double 'DistTo kInf
        Dim NumOfSharedNeigh As Integer 'NumOfSharedNeigh kInf
        Dim IsLinked As Integer
    End Structure

    Public SNNarray() As inf
    ''' <summary>
    ''' EPS is the minimum shared-neighbour count for a link to matter, and MinPts is the minimum
    ''' density for a core point.
    ''' </summary>
    Public K, EPS, MinPts As Integer

    ''' <summary>
    ''' Holds the SNNarray indices of core points in ascending order, read with the Collection's
    ''' 1-based indexing.
    ''' </summary>
    Public MyColec As New Collection

    Public Const Path As String = "C:\...\DataSet1.txt"

    ''' <summary>
    ''' The query's result must expose Laty_Num and LonX_Num columns. ini_ can replace it.
    ''' </summary>
    Private QueryStringLoad As String = "SELECT  lat as Laty_Num, lon as LonX_Num  FROM test"

    Private Sub FormTest_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        main()
    End Sub

    Sub main()

        ' The divisions yield Doubles that are rounded when stored as Integer: 4*3/10 = 1.2 gives
        ' EPS 1, and 4*7/10 = 2.8 gives MinPts 3.
        K = 4
        EPS = K * 3 / 10
        MinPts = K * 7 / 10

        LoadDataSet() 'Load DataSet

        GetKnearest() 'Find K-nearest neighbor for each point

        SharedNearest() 'Calculate number of shared nearest neighbors

        CalcDensity() 'Calculate Density

        CheckCores() 'Check if a Point is a Core Point (If has some others points within EPS distance)

        GetClusters() 'Create new clusters with Core Points with EPS.

        NoisePoints() 'Look for noise points

        OthersPoints() 'Looking for other points belongs to the cluster

        BD.QueryDelete("delete from Results", "")
        StoreResults() 'Store results

        MsgBox("Clustering finished!", , "SNN Clustering")

    End Sub

    ''' <summary>
    ''' Must run before main, since only LoadDataSet reads the query.
    ''' </summary>
    Sub ini_(query As String)
        QueryStringLoad = query
    End Sub

    Sub LoadDataSet()

        Dim i As Integer = 0
        Dim dt As DataTable = BD.QueryView(QueryStringLoad, "")

        ' With n rows the upper bound is 4n, which leaves exactly indices 1 to 4n for four points
        ' per row, so UBound equals the point count.
        ReDim Preserve SNNarray(dt.Rows.Count * 4)

        i = 1


        ' Each row becomes the four corners of a square 0.001 wide centred on it. For example, lat
        ' 40 and lon -3 give (39.9995, -3.0005), (40.0005, -2.9995), (39.9995, -2.9995) and
        ' (40.0005, -3.0005).
        For il As Integer = 0 To dt.Rows.Count - 1

            'First
            SNNarray(i).CoordY = dt.Rows.Item(il).Item("Laty_Num") - 0.0005
            SNNarray(i).CoordX = dt.Rows.Item(il).Item("LonX_Num") - 0.0005
            SNNarray(i).Point = i
            SNNarray(i).ClusterID = -1
            SNNarray(i).Type = ""
            i = i + 1
            'Second
            SNNarray(i).CoordY = dt.Rows.Item(il).Item("Laty_Num") + 0.0005
            SNNarray(i).CoordX = dt.Rows.Item(il).Item("LonX_Num") + 0.0005
            SNNarray(i).Point = i
            SNNarray(i).ClusterID = -1
            SNNarray(i).Type = ""
            i = i + 1
            'Third
            SNNarray(i).CoordY = dt.Rows.Item(il).Item("Laty_Num") - 0.0005
            SNNarray(i).CoordX = dt.Rows.Item(il).Item("LonX_Num") + 0.0005
            SNNarray(i).Point = i
            SNNarray(i).ClusterID = -1
            SNNarray(i).Type = ""
            i = i + 1
            'Fourth
            SNNarray(i).CoordY = dt.Rows.Item(il).Item("Laty_Num") + 0.0005
            SNNarray(i).CoordX = dt.Rows.Item(il).Item("LonX_Num") - 0.0005
            SNNarray(i).Point = i
            SNNarray(i).ClusterID = -1
            SNNarray(i).Type = ""
            i = i + 1

        Next
    End Sub

    ''' <summary>
    ''' Brute-force search over all pairs, O(n²). The first K other points fill slots 1 to K. After
    ''' that, a candidate replaces the farthest entry found by GetMax only when it is strictly
    ''' closer. Each list is then sorted nearest first.
    ''' </summary>
    Public Sub GetKnearest()

        Dim DistTo As Double
        Dim k2 As Integer = 0
        Dim MaxIndex As Integer

        For i As Integer = Base To UBound(SNNarray)

            ' If fewer than K other points exist, the unfilled slots keep Point 0 and DistTo 0.
            ReDim Preserve SNNarray(i).knearest(K)

            k2 = 0

            For j As Integer = Base To UBound(SNNarray)

                If i <> j Then

                    k2 = k2 + 1

                    ' Euclidean distance on the raw coordinates, with degrees of latitude and
                    ' longitude weighted alike.
                    DistTo = ((SNNarray(i).CoordX - SNNarray(j).CoordX) * (SNNarray(i).CoordX - SNNarray(j).CoordX)) + _
                    ((SNNarray(i).CoordY - SNNarray(j).CoordY) * (SNNarray(i).CoordY - SNNarray(j).CoordY))
                    DistTo = Math.Sqrt(DistTo)

                    If k2 <= K Then
                        SNNarray(i).knearest(k2).Point = SNNarray(j).Point
                        SNNarray(i).knearest(k2).DistTo = DistTo
                        SNNarray(i).knearest(k2).IsLinked = 0
                    Else
                        MaxIndex = GetMax(SNNarray(i).knearest)
                        If SNNarray(i).knearest(MaxIndex).DistTo > DistTo Then
                            SNNarray(i).knearest(MaxIndex).DistTo = DistTo
                            SNNarray(i).knearest(MaxIndex).Point = SNNarray(j).Point
                            SNNarray(i).knearest(MaxIndex).IsLinked = 0
                        End If
                    End If

                End If

            Next

        Next

        OrderKnearestArray()

    End Sub

    ''' <summary>
    ''' Exchange sort of slots 1 to K, ascending by DistTo, so slot 1 holds the nearest neighbour
    ''' that StoreResults writes out.
    ''' </summary>
    Public Sub OrderKnearestArray()

        Dim Aux(1) As kinf

        For i As Integer = Base To UBound(SNNarray)

            For j As Integer = Base To UBound(SNNarray(i).knearest) - 1

                For k As Integer = j + 1 To UBound(SNNarray(i).knearest)

                    If SNNarray(i).knearest(j).DistTo > SNNarray(i).knearest(k).DistTo Then
                        Aux(Base) = SNNarray(i).knearest(j)
                        SNNarray(i).knearest(j) = SNNarray(i).knearest(k)
                        SNNarray(i).knearest(k) = Aux(Base)
                    End If

                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' For each neighbour of point i, first marks whether the link is mutual, then counts how many
    ''' of i's neighbours also appear in that neighbour's list. For example, if i lists {a,b,c,d}
    ''' and a lists {i,b,c,e}, the link to a is mutual and gets 2.
    ''' </summary>
    Public Sub SharedNearest()

        Dim NumOfShared As Integer

        For i As Integer = Base To UBound(SNNarray)

            For j As Integer = Base To UBound(SNNarray(i).knearest)

                NumOfShared = 0

                For k As Integer = Base To UBound(SNNarray)

                    ' Because Point equals the index, this scan stops on the one k that is the
                    ' neighbour itself.
                    If SNNarray(i).knearest(j).Point = SNNarray(k).Point Then

                        For l As Integer = Base To UBound(SNNarray(k).knearest)
                            If SNNarray(k).knearest(l).Point = SNNarray(i).Point Then
                                SNNarray(i).knearest(j).IsLinked = Base
                            End If
                        Next

                        If SNNarray(i).knearest(j).IsLinked = 0 Then
                            SNNarray(i).knearest(j).NumOfSharedNeigh = 0
                            ' A neighbour that is not mutual shares nothing; the next neighbour of
                            ' i is taken.
                            GoTo NextIteration 'Avoid DivByZero 
                        End If

                        ' GoTo NextLoop ends the inner scan at the first match, so each of i's
                        ' neighbours is counted at most once.
                        For ii As Integer = Base To UBound(SNNarray(i).knearest)

                            For l As Integer = Base To UBound(SNNarray(k).knearest)

                                If SNNarray(k).knearest(l).Point = SNNarray(i).knearest(ii).Point Then
                                    NumOfShared = NumOfShared + Base
                                    GoTo NextLoop
                                End If

                            Next
NextLoop:
                        Next

                        SNNarray(i).knearest(j).NumOfSharedNeigh = NumOfShared
                        ' The neighbour has been handled, so the scan over k ends and the next
                        ' slot j starts.
                        GoTo NextIteration

                    End If

                Next

NextIteration:
            Next
NextPoint:
        Next
    End Sub

    ''' <summary>
    ''' Density counts the mutual links whose shared count reaches EPS, so it lies between 0 and K.
    ''' With EPS 1, links with counts 2, 0 and 1 plus one non-mutual link give 2. Values are added
    ''' onto the existing Density, which therefore has to start at zero.
    ''' </summary>
    Public Sub CalcDensity()

        'Only point with Type="Core" can propagate Density to neighbours
        'Use EPS ONLY for CalcDensity()!
        For i As Integer = Base To UBound(SNNarray)
            For j As Integer = Base To UBound(SNNarray(i).knearest)
                If SNNarray(i).knearest(j).NumOfSharedNeigh >= EPS Then
                    SNNarray(i).Density = SNNarray(i).Density + (Base * SNNarray(i).knearest(j).IsLinked)
                Else
                    SNNarray(i).Density = SNNarray(i).Density + (0 * SNNarray(i).knearest(j).IsLinked)
                End If
            Next
        Next

    End Sub

    Public Sub CheckCores()

        'Criterion to separate Core and NoCore Points
        For i As Integer = Base To UBound(SNNarray)
            ' With MinPts 3, a core needs at least three qualifying mutual links.
            If SNNarray(i).Density >= MinPts Then
                SNNarray(i).Type = "Core"
                ' Indices are added in ascending order, and this order decides ties in
                ' OthersPoints.
                MyColec.Add(i)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Clusters are numbered 1, 2, 3 in order of the lowest-index core still unassigned. Cores
    ''' reached through ClusterNeighbours take that ID and never seed another cluster.
    ''' </summary>
    Public Sub GetClusters()

        Dim ClusterID As Integer = 0

        For i As Integer = Base To UBound(SNNarray)

            If SNNarray(i).Type = "Core" And SNNarray(i).ClusterID = -1 Then 'Check if we must create a new cluster(ClusterID=-1 means that the point have not been processed yet.

                ClusterID = ClusterID + 1
                SNNarray(i).ClusterID = ClusterID

                ClusterNeighbours(SNNarray(i).Point, ClusterID) 'We give the cluster to the original Core Point's neighbours

            End If
        Next
    End Sub

    ''' <summary>
    ''' Depth-first spread of ClusterID. A neighbour in the given point's own list receives the ID
    ''' if it is a core, still unassigned and linked with a shared count of at least EPS, and the
    ''' spread then continues from it. Setting ClusterID before recursing keeps a point from being
    ''' entered twice. Recursion depth can grow with the number of cores in one cluster.
    ''' </summary>
    Public Sub ClusterNeighbours(Point As Integer, ClusterID As Integer)

        Dim Neigh As Integer
        Dim kArray As kinf()

        For i As Integer = Base To UBound(SNNarray)
            If SNNarray(i).Point = Point Then
                ' Arrays are reference types, so kArray refers to the point's own list.
                kArray = SNNarray(i).knearest
                Exit For
            End If
        Next

        For j As Integer = Base To UBound(kArray)

            Neigh = kArray(j).Point

            For k As Integer = Base To UBound(SNNarray)
                If SNNarray(k).Point = Neigh Then
                    If SNNarray(k).Type = "Core" And SNNarray(k).ClusterID = -1 And kArray(j).NumOfSharedNeigh >= EPS Then
                        SNNarray(k).ClusterID = ClusterID
                        'checking neighbours of the neighbour.
                        ClusterNeighbours(Neigh, ClusterID) 'We give the cluster to the recently processed Core Point's neighbours
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Returns i's shared count for j only when j lists i and i lists j, and 0 otherwise. GoTo Out
    ''' leaves both loops at the first match.
    ''' </summary>
    Public Function CheckSimilarity(i As Integer, j As Integer) As Integer

        Dim Similarity As Integer = 0  'Similarity between Core Point and others points

        For jj As Integer = Base To UBound(SNNarray(j).knearest)
            If SNNarray(i).Point = SNNarray(j).knearest(jj).Point Then
                For ii As Integer = Base To UBound(SNNarray(i).knearest)
                    If SNNarray(j).Point = SNNarray(i).knearest(ii).Point Then
                        Similarity = SNNarray(i).knearest(ii).NumOfSharedNeigh
                        GoTo Out
                    End If
                Next
            End If
        Next
Out:

        Return Similarity

    End Function

    ''' <summary>
    ''' A non-core point becomes noise when even its best similarity to any core is below EPS. With
    ''' EPS 1, that means no core is a mutual neighbour sharing at least one neighbour. Noise gets a
    ''' non-empty Type, so OthersPoints skips it.
    ''' </summary>
    Public Sub NoisePoints()

        Dim MaxSimilarity As Integer
        Dim Similarity As Integer

        For i As Integer = Base To UBound(SNNarray)
            MaxSimilarity = 0
            If SNNarray(i).Type = "" Then 'Inefficient "Still not processed" detection
                For j As Integer = Base To MyColec.Count 'Only with Core Points
                    Similarity = CheckSimilarity(i, CInt(MyColec(j)))
                    If Similarity > MaxSimilarity Then
                        MaxSimilarity = Similarity
                    End If
                Next

                If MaxSimilarity < EPS Then
                    SNNarray(i).Type = "Noise"  'Is a noise point
                    SNNarray(i).ClusterID = 0  'Associated to a bad cluster
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Every point still untyped becomes Border and joins the cluster of its most similar core. The
    ''' strict comparison keeps the earliest core in MyColec on ties.
    ''' </summary>
    Public Sub OthersPoints()

        Dim MaxSimilarity As Integer
        Dim Similarity As Integer
        ' Not reset per point. Each point reaching this loop has a similarity of at least EPS to
        ' some core, so with EPS 1 it is set again for every point.
        Dim ClusterAux As Integer = 0

        For i As Integer = Base To UBound(SNNarray)
            MaxSimilarity = 0
            If SNNarray(i).Type = "" Then 'Inefficient "Still not processed" detection
                For j As Integer = Base To MyColec.Count 'Only with Core Points
                    Similarity = CheckSimilarity(i, CInt(MyColec(j)))
                    If Similarity > MaxSimilarity Then
                        ClusterAux = SNNarray(CInt(MyColec(j))).ClusterID
                        MaxSimilarity = Similarity
                    End If
                Next
                SNNarray(i).Type = "Border"  'Border type
                SNNarray(i).ClusterID = ClusterAux  'Associated to it's cluster
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds one row per point to the table read from Results and binds it to the grid. It then
    ''' clears the page in the browser control and passes it Border points through script calls.
    ''' </summary>
    Public Sub StoreResults()

        Dim Counter As Integer
        Dim cont As Integer
        Dim Drw As DataRow

        Dim dt2 As New DataTable
        dt2 = BD.QueryView("select * from Results", "")

        ' Do ... Loop While runs the body before testing, and cont starts at 0. It covers indices
        ' 1 through UBound and needs at least one point.
        Do

            Drw = dt2.NewRow

            cont = cont + 1

            ' Column order is ID, X, Y, cluster, nearest-neighbour distance, type and density, so
            ' the Results table needs at least seven compatible columns.
            Drw.Item(0) = SNNarray(cont).Point
            Drw.Item(1) = SNNarray(cont).CoordX
            Drw.Item(2) = SNNarray(cont).CoordY
            Drw.Item(3) = SNNarray(cont).ClusterID
            Drw.Item(4) = SNNarray(cont).knearest(1).DistTo
            Drw.Item(5) = SNNarray(cont).Type
            Drw.Item(6) = SNNarray(cont).Density

            dt2.Rows.Add(Drw)

            Drw = Nothing

        Loop While cont < UBound(SNNarray)

        Me.DataGridView1.DataSource = dt2 'WE SEE RESULTS IN DATAGRIDVIEW

        cont = 0

        Utilities.webBrowser1.Document.InvokeScript("PriceZonesClear")

        Dim args(2) As Object

        Counter = 0

        Do

            cont = cont + 1

            ' Only Border points are sent. Counter labels them 0, 1, 2 in the order sent, with
            ' latitude passed before longitude.
            If SNNarray(cont).Type = "Border" Then
                ' (Lat, Lng, Label)
                args(0) = SNNarray(cont).CoordY
                args(1) = SNNarray(cont).CoordX
                args(2) = Counter

                Utilities.webBrowser1.Document.InvokeScript("PriceZonesChargePoints", args)

                Counter = Counter + 1
            End If

        Loop While cont < UBound(SNNarray)

        args = New Object() {-1, "", "Zone ", Nothing}
        Utilities.webBrowser1.Document.InvokeScript("PriceZonesShow", args)
        Utilities.webBrowser1.Document.InvokeScript("zoomToPolyPtsHull")

    End Sub

    ''' <summary>
    ''' Returns the index of the largest DistTo from slot Base upward, keeping the earliest index on
    ''' ties. The seed test i = 1 relies on Base being 1.
    ''' </summary>
    Public Function GetMax(AuxArray() As kinf) As Integer

        Dim Max As Double
        Dim MaxIdx As Integer

        For i As Integer = Base To UBound(AuxArray)
            If i = 1 Then
                Max = AuxArray(i).DistTo
                MaxIdx = i
            Else
                If AuxArray(i).DistTo > Max Then
                    Max = AuxArray(i).DistTo
                    MaxIdx = i
                End If
            End If
        Next

        Return MaxIdx

    End Function
End Class
