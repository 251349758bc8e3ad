' Declares the controls, shared state and cleanup of a Windows Forms form that is exposed to COM
' and implements IMapControlInteractable. With ClassInterfaceType.None, COM clients see no
' generated class interface, only the interfaces the class implements. Its fields fall into a few
' groups: WithEvents control references, public arrays of per-point data with separate count
' fields, flow arrays, a latitude/longitude bounding box, the previous map view, and a gdi32
' BitBlt import for copying pixels between device contexts. Dispose releases the designer's
' component container before the base form releases its window.
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic
Imports UserInactivityMonitoring
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports System.Windows.Forms
Imports System.Security.Permissions
Imports Microsoft.Office.Interop


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Runtime.InteropServices.ComVisible(True)> _
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> _
Partial Public Class form1
    Inherits System.Windows.Forms.Form
    Implements DrareDor.MISAVEL.WebControlInWinforms.IMapControlInteractable

    ''' <summary>
    ''' Holds non-control components, such as the ImageList, Timer and ToolTip, that the designer
    ''' registers so they can be disposed together in Dispose; it stays Nothing when no such
    ''' component was added.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any method of the class bind to these controls' events with a Handles
    ''' clause. Assigning a new object to one of these fields moves those handlers from the old
    ''' instance to the new one automatically.
    ''' </summary>
    Friend WithEvents ComboIconOUTL As DrareDor.ComboIcon
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Labels As System.Windows.Forms.CheckBox
    Friend WithEvents OUTL As System.Windows.Forms.CheckBox
    Friend WithEvents MapView As System.Windows.Forms.ComboBox
    Friend WithEvents chbDistanceCalculator As System.Windows.Forms.CheckBox
    Friend WithEvents chbPTA As System.Windows.Forms.CheckBox
    Friend WithEvents chbLabelsBoth As System.Windows.Forms.CheckBox
    Friend WithEvents chTraffic As System.Windows.Forms.CheckBox
    Friend WithEvents cboLabel As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents butOpen As System.Windows.Forms.Button
    Friend WithEvents chbThematichMarker As System.Windows.Forms.CheckBox
    Friend WithEvents chbIsocrome As System.Windows.Forms.CheckBox
    Friend WithEvents cbPlotPoly As System.Windows.Forms.CheckBox
    Friend WithEvents butOpenOldXLS As System.Windows.Forms.Button
    Friend WithEvents txtOpenOldXLSfile As System.Windows.Forms.TextBox
    Friend WithEvents butChileBoliche As System.Windows.Forms.Button
    Friend WithEvents TimerADDRESS As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cboLabelSize As System.Windows.Forms.ComboBox
    Friend WithEvents cboActions As System.Windows.Forms.ComboBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnalisysToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSavePlotPoly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnalisysToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmIsochrone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSetPerimeter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearTAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QueryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SQLQueryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThemeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThemeToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncomeToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HHDensityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OUTLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LocationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chbNewOUTL As System.Windows.Forms.CheckBox
    Friend WithEvents chbDragOUTL As System.Windows.Forms.CheckBox
    Friend WithEvents ActiveRegionsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmDORVANEX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RunCRToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DistancesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CargarTacticasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyTacticToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadBoundariesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertBoundariesFromKmlToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanamaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RoutingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PRICINGToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateZonesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveWindowAsImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveWindowOnClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ListBox1 As DrareDor.ListBoxIcon
    Friend WithEvents ShowZonesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CleanZonesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckLatLonFromAddressToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConcaxHullToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadZonesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TAautomatizationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartPowerPointToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TreeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IsochroneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MigrarFromOUTLbkpToOUTlToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarkerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarketQualityControlToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangePasswordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateFlujosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chbOrderTraffic As System.Windows.Forms.CheckBox
    Friend WithEvents CreatePicForTrafficToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopulateFitFromAccessToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem


    Private cntl As System.Windows.Forms.Control



    Private path1 As String

    ''' <summary>
    ''' These fields are public, so other forms and modules can read and replace them directly.
    ''' Num_Outl and Num_Flujos are plain integers, and nothing here ties them to any array length,
    ''' so code that resizes an array must update the matching count itself.
    ''' </summary>
    Public Num_Outl As Integer
    Public Num_Flujos As Integer
    ''' <summary>
    ''' Arrays declared without bounds are Nothing until a ReDim or assignment, so indexing one
    ''' before that raises NullReferenceException.
    ''' </summary>
    Public Latitudes() As Double
    Public Longitudes() As Double
    Public Label() As String
    Public Label2() As String
    Public HTML_LABEL() As String
    Public Brand() As String
    Public OUTL_ID() As String
    Public TYPE_OF_BUSINESS() As String
    ''' <summary>
    ''' Six volume arrays of the same shape; each element is a Double, so fractional volumes are
    ''' kept.
    ''' </summary>
    Public P1_Vol() As Double
    Public P2_Vol() As Double
    Public P3_Vol() As Double
    Public P4_Vol() As Double
    Public P5_Vol() As Double
    Public P6_Vol() As Double
    Private ChartLabelsCount As Integer

    ''' <summary>
    ''' FlujosID holds integers, while the other Flujos arrays hold text and coordinates.
    ''' </summary>
    Public Flujos() As String
    Public FlujosID() As Integer
    Public FlujosLatitudes() As Double
    Public FlujosLongitudes() As Double

    ''' <summary>
    ''' Typed as the interface, so any monitor implementation can be assigned; it is Nothing until
    ''' set.
    ''' </summary>
    Private inactivityMonitor As UserInactivityMonitoring.IInactivityMonitor

    Private UserId As Integer

    Private STORE As Integer

    ''' <summary>
    ''' A DataTable field starts as Nothing, and reading its Rows before assignment throws.
    ''' </summary>
    Private tbCalcRoute As DataTable

    ''' <summary>
    ''' Single keeps about seven significant digits. A coordinate between 32 and 64 degrees is
    ''' stored in steps of 2^-18, about 3.8e-6 degrees, so two nearby points can compare equal or
    ''' differ slightly from their Double sources.
    ''' </summary>
    Private limit_max_lon As Single
    Private limit_min_lon As Single
    Private limit_max_lat As Single
    Private limit_min_lat As Single

    ''' <summary>
    ''' There is no As clause, so the field is typed Object, and any member call on it is resolved
    ''' at run time rather than checked at compile time.
    ''' </summary>
    Private frmOpenForm

    Private frmThematic As frmThematic



    ''' <summary>
    ''' These are Single, while previousLat and previousLng are Double, so values moved between the
    ''' two pairs lose or gain precision in the conversion.
    ''' </summary>
    Private Last_Lat As Single
    Private Last_Lon As Single



    ''' <summary>
    ''' Raster-operation code passed as dwRop to BitBlt, telling it to copy source pixels unchanged
    ''' into the destination.
    ''' </summary>
    Private Const SRCCOPY As Integer = &HCC0020

    ''' <summary>
    ''' A map position and an integer zoom level held together, so a saved view can be compared
    ''' against or restored later.
    ''' </summary>
    Private previousLat As Double
    Private previousLng As Double
    Private previousZoom As Integer

    Private frmPricesChart1 As frmPricesChart
    Private frmShowZones1 As frmPricesShowZones

    Private tbCheckLatLonFromAddress As DataTable
    Private iCheckLatLonFromAddress As Integer

    ''' <summary>
    ''' Win32 BitBlt copies an nWidth by nHeight pixel block from (xSrc, ySrc) in hSrcDC to (x, y)
    ''' in hDestDC; it returns zero on failure. Both handles must be valid device contexts for the
    ''' duration of the call.
    ''' </summary>
    Public Declare Function BitBlt Lib "gdi32" (ByVal hDestDC As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As IntPtr, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal dwRop As Integer) As Integer

    ''' <summary>
    ''' When Just My Code is enabled, the debugger steps over this method.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base form still releases its window handle even if disposing the
        ' components throws.
        Try
            ' disposing is False when the call comes from the finalizer, where other managed
            ' objects may already be finalized, so the container is disposed only on an explicit
            ' Dispose.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passes the same flag so the base Form and Control apply their own managed versus
            ' unmanaged cleanup rules.
            MyBase.Dispose(disposing)
        End Try
    End Sub


End Class
