Imports System.Runtime.InteropServices

Namespace MISAVEL.WebControlInWinforms
    ''' <summary>
    ''' What the map page may call on form1 through window.external (form1 exposes no class interface).
    ''' The second OUTL_Run_Action, the marker click, reaches the page as OUTL_Run_Action_2.
    ''' </summary>
    <ComVisible(True), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)>
    Public Interface IMapControlInteractable
        ''' <summary>
        ''' Because the interface is dispatch-only, the page reaches members by name, so this first
        ''' overload keeps the plain OUTL_Run_Action name while the marker-click overload below is
        ''' renamed.
        ''' </summary>
        Sub OUTL_Run_Action(ByVal OUTL_ID1 As Integer, ByVal OUTL_ID2 As Integer, ByVal dist As String)
        ''' <summary>
        ''' form1 handles this by storing OUTL_ID in nSubjectOUTL first and then acting on
        ''' cboActions.Text: Photo opens the photo form, Data opens a one-pager chosen by market
        ''' name or MODEL, and T.A. with TA_Source 1 draws the trade area.
        ''' </summary>
        Sub OUTL_Run_Action(ByVal OUTL_ID As Integer, ByVal name1 As String)
        Sub addNewPoint(ByVal lat As String, ByVal lon As String)
        Sub addNewPointOUTL(ByVal lat As String, ByVal lon As String)
        Sub addNewPointTraffic(ByVal lat As String, ByVal lon As String)
        Sub Save_OUTL_Moved(ByVal OUTL_ID As Integer, ByVal lat As String, ByVal lon As String)
        Sub Save_Flujos_Moved(ByVal Id As Integer, ByVal lat As String, ByVal lon As String)
        Sub Edit_Flujos(ByVal id As Integer)
        Sub callfunction()
        Sub selectCombo(ByVal OUTL As String)
        Sub MapCenter(ByVal LatLon As String)
        Sub setZoom(ByVal zoom As String)
        ''' <summary>
        ''' Unlike the other coordinate callbacks, which take lat and lon as text, this one takes
        ''' them as Single, so they keep only single precision, about seven significant digits.
        ''' </summary>
        Sub SavePolygone(ByVal Lat As Single, ByVal Lon As Single, ByVal Area_ID As Integer)
        Sub SaveMarkerInPolygone(ByVal OUTL As String, ByVal Area_ID As Integer)
        Sub SaveFlujoInPolygone(ByVal flujo As String, ByVal Area_ID As Integer)
        Sub SaveLatLongFromAddress(ByVal outletId As Integer, ByVal lat As String, ByVal lon As String)
        Sub ShowMarkersTree()
        Sub saveLatLonPriceZone(ByVal zone_Id As Integer, ByVal lat As String, ByVal lon As String)
        Sub saveLatLonPolygoneTAautomat(ByVal area_ID As Integer, ByVal lat As String, ByVal lon As String)
        Sub CheckLatLonFromAddress(ByVal OUTL_Id As Integer, ByVal lat As String, ByVal lon As String)
        Sub SaveCalRout(ByVal from As Integer, ByVal OutletTo As Integer, ByVal Dist As Double)
        Sub TAShowSelected(ByVal selected As String)
        Sub PriceChartShowSelected(ByVal selected As String)
        Sub PriceShowSelected(ByVal selected As String, ByVal level As Integer, ByVal myOUTL As String)
    End Interface
End Namespace
