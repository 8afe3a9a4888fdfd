' Adds a COM-visible ArcGIS command to ArcMap that opens the ColorTool form when clicked. When the
' assembly is registered for COM, registration hooks place the class in the ArcMap command
' category. The constructor loads the button image from an embedded resource. OnCreate stores the
' application hook and enables the command only under ArcMap. OnClick then gives that hook to a
' new frmColorTool and shows it modally, so OnCreate must run before OnClick can use m_app.
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Windows.Forms
Imports ESRI.ArcGIS.Catalog
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Output
Imports ESRI.ArcGIS.GISClient
Imports ESRI.ArcGIS.Display
Imports ESRI.ArcGIS.CartoUI
Imports ESRI.ArcGIS.SystemUI
Imports Microsoft.VisualBasic
Imports System.Reflection
Imports System
Imports System.Math
Imports System.Data.SqlClient
Imports System.Configuration.ConfigurationSettings
Imports ESRI.ArcGIS.Utility.CATIDs
Imports ESRI.ArcGIS.GeoDatabaseUI
Imports ESRI.ArcGIS.DataSourcesRaster
Imports ESRI.ArcGIS.DataSourcesFile
Imports ESRI.ArcGIS.DataSourcesOleDB
Imports System.IO
Imports System.Data.OleDb

''' <summary>
''' The three GUIDs fix the class, interface and event identities that COM clients use, so changing
''' them invalidates existing registrations.
''' </summary>
<ComClass("A5BFEFF7-C930-4A17-ABD7-4EDC1BD960E1", "4A08573A-B4B4-401F-912A-9D5E209D8FFE", "FF02D812-F1C5-4D19-BCF0-D4E39589BF83")> _
Public Class ColorTool9
    Implements ICommand

#Region "Component Category Registration"
    <ComVisible(False)> _
    <ComRegisterFunction()> _
    Public Shared Sub OnRegister(ByVal regKey As String)
        ' Runs during COM registration of the assembly and adds this class's key to the ArcMap
        ' command category, which lets ArcMap list the command.
        MxCommands.Register(regKey)
    End Sub

    <ComUnregisterFunction()> _
    <ComVisible(False)> _
    Public Shared Sub OnUnRegister(ByVal regKey As String)
        ' Undoes the category entry when the assembly is unregistered, keeping registration and
        ' unregistration symmetric.
        MxCommands.Unregister(regKey)
    End Sub
#End Region

    ''' <summary>
    ''' Set only by OnCreate and read by OnClick.
    ''' </summary>
    Private m_app As ESRI.ArcGIS.Framework.IApplication
    Private m_bitmap As Bitmap = Nothing
    Private m_hBitmap As IntPtr = IntPtr.Zero
    Private m_enabled As Boolean

    Public Sub New()

        ' The resource name is the project's root namespace followed by the bitmap file name, so
        ' renaming either changes the string needed here.
        m_bitmap = New Bitmap(GetType(ColorTool9).Assembly.GetManifestResourceStream("ColorToolPro9.orange_red.bmp"))
        If Not m_bitmap Is Nothing Then
            ' The colour of pixel (1,1) is treated as the background, and every pixel of that
            ' colour becomes transparent.
            m_bitmap.MakeTransparent(m_bitmap.GetPixel(1, 1))
            ' GetHbitmap creates a GDI bitmap handle that the framework reads through the Bitmap
            ' property.
            m_hBitmap = m_bitmap.GetHbitmap()

        End If
    End Sub

    Public ReadOnly Property Bitmap() As Integer Implements ESRI.ArcGIS.SystemUI.ICommand.Bitmap
        Get
            ' The ICommand interface takes the bitmap handle as a 32-bit integer.
            Return m_hBitmap.ToInt32()
        End Get
    End Property

    Public ReadOnly Property Caption() As String Implements ESRI.ArcGIS.SystemUI.ICommand.Caption
        Get
            Return "ColorTool"
        End Get
    End Property

    Public ReadOnly Property Category() As String Implements ESRI.ArcGIS.SystemUI.ICommand.Category
        Get
            Return "VELNOMEX.GIS.Tools"
        End Get
    End Property

    Public ReadOnly Property Checked() As Boolean Implements ESRI.ArcGIS.SystemUI.ICommand.Checked
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Enabled() As Boolean Implements ESRI.ArcGIS.SystemUI.ICommand.Enabled
        Get
            ' Stays False unless OnCreate received an ArcMap hook, so the command is disabled in
            ' other host applications.
            Return m_enabled
        End Get
    End Property

    Public ReadOnly Property HelpContextID() As Integer Implements ESRI.ArcGIS.SystemUI.ICommand.HelpContextID
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property HelpFile() As String Implements ESRI.ArcGIS.SystemUI.ICommand.HelpFile
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Message() As String Implements ESRI.ArcGIS.SystemUI.ICommand.Message
        Get
            Return "Runs ColorTool and classifies the data"
        End Get
    End Property

    Public ReadOnly Property Name() As String Implements ESRI.ArcGIS.SystemUI.ICommand.Name
        Get
            Return "gis.cancer.gov_ColorTool"
        End Get
    End Property

    Public Sub OnClick() Implements ESRI.ArcGIS.SystemUI.ICommand.OnClick
        Dim frmCT As New frmColorTool

        ' The form receives the same application reference that OnCreate stored.
        frmCT.ApplicationHook(m_app) = m_app

        ' Reading the form's Handle creates its window, and this call runs before ShowDialog so
        ' that it affects the window that is then shown. m_app.hwnd is the host application's main
        ' window.
        frmColorTool.SetWindowLong(frmCT.Handle.ToInt32(), -8, m_app.hwnd)

        frmCT.ShowDialog()
        ' A form shown modally is not disposed when it closes.
        frmCT.Dispose()

    End Sub

    Public Sub OnCreate(ByVal hook As Object) Implements ESRI.ArcGIS.SystemUI.ICommand.OnCreate
        ' get a reference to the application and determine if component ArcMap

        If (Not hook Is Nothing) Then
            ' Only an ArcMap hook passes this test, and a null or other hook leaves m_app unset
            ' and the command disabled.
            If (TypeOf hook Is ESRI.ArcGIS.ArcMapUI.IMxApplication) Then
                m_app = CType(hook, IApplication)
                m_enabled = True
            End If
        End If
    End Sub

    ReadOnly Property Tooltip() As String Implements ESRI.ArcGIS.SystemUI.ICommand.Tooltip
        Get
            Return "ColorTool"
        End Get
    End Property
End Class
