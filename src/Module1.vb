' Holds program-wide state: the instrument connection object with its connection settings, the
' real-time reading buffer and its count, and the axis and time-window limits that MDIForm's
' sampling and drawing code read and write. SaveList exports any ListView to a CSV file. The My
' namespace parts give lazily created access to the embedded resources and one shared settings
' instance, which saves itself at shutdown when the application is set to do so.
Imports NationalInstruments.VisaNS

Module Module1
    'Global variables
    'ComTool
    Public PPH As Object
    Public PPHCOMPortName As String = "COM1"
    Public PPHGPIBDescript As String = "GPIB0::16::INSTR"
    Public PPHLANIPAddress As String = "169.254.129.17"

    Public IsSendOK As Boolean = False
    Public PD(4999) As Single
    Public TimeOutMs As Integer = 3000
    ''' <summary>
    ''' timeGetTime from winmm returns the milliseconds since Windows started, as an Integer.
    ''' </summary>
    Public Declare Function timeGetTime Lib "winmm.dll" () As Integer


    '实时电流部分定义
    Public RealCurr(60000) As Single
    ''' <summary>
    ''' Top and bottom of the plotted range, compared against readings multiplied by 1000; readings
    ''' above the top are drawn at the top edge.
    ''' </summary>
    Public RealMaxY As Single = 100   '最大电流
    Public RealMinY As Single = 0     '最小电流
    ''' <summary>
    ''' In seconds: ButRun_Click takes RealTestTime * 1000 / RealCycleTime readings, 3333 with these
    ''' defaults.
    ''' </summary>
    Public RealTestTime As Single = 100   '总时间
    ''' <summary>
    ''' Milliseconds between readings, held by the performance-counter wait in ButRun_Click.
    ''' </summary>
    Public RealCycleTime As Single = 30   '每个点的时间signal
    '时间区域变量
    Public LeftX As Single = 0
    Public RightX As Single = 100
    ''' <summary>
    ''' Readings stored so far; it grows while Timer4 redraws, so the drawing loops are bounded by
    ''' it.
    ''' </summary>
    Public RealCount As Integer = 0
    ''' <summary>
    ''' Set when a run ends normally or is stopped; DrawZoomPix draws its trace only while this is
    ''' True.
    ''' </summary>
    Public ZoomOK As Boolean = False

    ''' <summary>
    ''' Writes the list's column titles and rows to a CSV file chosen by the user; with no rows it
    ''' says so and writes nothing.
    ''' </summary>
    Public Sub SaveList(ByVal List As ListView)
        Dim Sfd As New SaveFileDialog
        If List.Items.Count = 0 Then
            MsgBox("No data to save !")
            Exit Sub
        End If
        Sfd.Filter = "CSV File (*.csv)|*.csv"
        ' The list's form owns the dialog, so the dialog stays modal to it; Cancel writes nothing.
        If Sfd.ShowDialog(List.FindForm) <> DialogResult.OK Then Exit Sub
        ' Append is False, so an existing file of that name is overwritten.
        Using Fileinfo As New System.IO.StreamWriter(Sfd.FileName, False)
            Fileinfo.WriteLine(String.Join(",", (From Column As ColumnHeader In List.Columns Select Column.Text).ToArray))
            For Each Item As ListViewItem In List.Items
                ' SubItems includes the item's own text as its first cell, so each row lines up
                ' with the column titles.
                Fileinfo.WriteLine(String.Join(",", (From SubItem As ListViewItem.ListViewSubItem In Item.SubItems Select SubItem.Text).ToArray))
            Next
        End Using
        MsgBox("The Data is saved to " & Sfd.FileName & ".")
    End Sub
End Module

Namespace My.Resources

    ''' <summary>
    ''' Resource accessor whose manager is created once per process and shared by every lookup.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '<summary>
        '  返回此类使用的缓存的 ResourceManager 实例。
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                ' Created on first use and cached; later calls return the same manager.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("PPH1503.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '<summary>
        '  使用 ResourceManager 查找区域性资源(其类型支持静态的) ，请使用此强类型资源类，
        '  重写当前线程的 CurrentUICulture 属性，方法是对所有资源查找使用此
        '  强类型资源类。
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                ' Nothing by default, in which case lookups use the current thread's UI culture.
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
    End Module

End Namespace


Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "9.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the one shared instance so that calls from several threads are
        ''' serialized.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            ' Saves only when the application is set to save its settings on exit.
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub
#End If
#End Region

        Public Shared ReadOnly Property [Default]() As MySettings
            Get

#If _MyType = "WindowsForms" Then
                   ' Double-checked lock: the Shutdown handler is attached exactly once even if
                   ' several threads read Default at the same moment.
                   If Not addedHandler Then
                        SyncLock addedHandlerLockObject
                            If Not addedHandler Then
                                AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                                addedHandler = True
                            End If
                        End SyncLock
                    End If
#End If
                Return defaultInstance
            End Get
        End Property
    End Class
End Namespace

Namespace My
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.PPH1503.My.MySettings
            Get
                ' My.Settings hands back the single shared instance from Default.
                Return Global.PPH1503.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
