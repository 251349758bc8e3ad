' Holds the form's shared state and its setup. The constructor creates the shared web browser,
' points path1 at the Webpage folder beside the executable, and exposes the form to page scripts.
' ini and setUserID record the store scope and the user in fields.
Imports ZedGraph
Imports DrareDor.BD
Imports DrareDor.form1

Imports Ionic.Zip
Imports System.Xml.XPath

Imports Microsoft.Office.Interop

Imports System.IO
Imports DrareDor.MISAVEL.WebControlInWinforms


Partial Public Class form1
    Inherits System.Windows.Forms.Form
    Implements IMapControlInteractable



    Dim ActiveProduct As Integer = 1
    Dim P1_Vol_Label As String = "P1_Vol"
    Dim P2_Vol_Label As String = "P2_Vol"
    Dim P3_Vol_Label As String = "P3_Vol"
    Dim P4_Vol_Label As String = "P4_Vol"
    Dim P5_Vol_Label As String = "P5_Vol"
    Dim P6_Vol_Label As String = "P6_Vol"
    Dim versionUnregister As Boolean = True
    Dim Is_It_Loading As Boolean = False
    Dim KML_DIR As String = ""
    ''' <summary>
    ''' This delegate points at MycallBack, which always returns False, so thumbnail creation is
    ''' never cancelled.
    ''' </summary>
    Dim CallBack As Image.GetThumbnailImageAbort = New Image.GetThumbnailImageAbort(AddressOf MycallBack)

    Dim userName As String
    Dim password As String
    Dim database As String

    Dim DrareDorVersion As String

    Dim all_STORES As Boolean = True
    Dim timeElapsedWrongPwd As Boolean = False

    Dim tbAutoComplete As New DataTable()
    Dim fromWhereLabel As String = ""
    Dim i_address As Integer = 0

    Dim ProductionModeLimit As Boolean = False

    Dim entro As Integer = 0
    Dim FirstTraffic As Boolean = False
    Dim labelFlag As Boolean = True
    Dim flag As Boolean = False
    Dim flagLabel As Boolean = False
    Dim CenterZoom As Double = 10
    Dim saved As Boolean = False

    Dim size_perimeter As Single = 1.0F
    Dim tabZONES_COORDINATES As New DataTable
    Dim notCenterOUTL As Boolean = False
    Dim flagPoly As Boolean = False
    ''' <summary>
    ''' This is a field initializer, so the query runs during construction, before the constructor
    ''' body. It fetches OUTL rows with ID from 1071 up and a null LATY_NUM, ordered by ID.
    ''' </summary>
    Dim tb = BD.QueryView("select * from OUTL where ID >= 1071 and LATY_NUM is null order by ID", "")
    Dim loadBoundryFlag As Boolean = False
    Dim Edit_Flujos_Secuence As Integer = 0

    Dim DisplayMarkersTree As Boolean = False
    Private pathSavePic As String = ""
    Dim frmFindAddress As New frmFindAddress

    Public Sub New()
        Utilities.webBrowser1 = New System.Windows.Forms.WebBrowser()
        InitializeComponent()

        Utilities.webBrowser1.ScriptErrorsSuppressed = True

        path1 = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Webpage")

        InitializeWebBrowser()
        ' Scripts in loaded pages can call this form's public members through window.external.
        Utilities.webBrowser1.ObjectForScripting = Me
        Utilities.webBrowser1.ScriptErrorsSuppressed = True

    End Sub


    Public Sub setUserID(ByVal ID As Integer)
        Me.UserId = ID
    End Sub

    Public Function MycallBack() As Boolean
        ' Returning False tells GetThumbnailImage to carry on.
        Return False
    End Function


    Public Sub ini(ByVal ID As Integer)
        ' An ID of 0 selects every store. Any other value limits the form to one store, so ini(5)
        ' clears all_STORES and sets STORE to 5.
        If ID = 0 Then
            Me.all_STORES = True
        Else
            Me.all_STORES = False
            Me.STORE = ID

        End If


    End Sub

End Class
