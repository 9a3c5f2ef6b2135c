Imports System.Runtime.InteropServices

''' <summary>
''' Shows a service's or driver's description, dependencies and program-file version data as one
''' HTML page in WebBrowser1. Set _aESS and FileName before calling DisplayServiceInfo.
''' </summary>
Public Class frmServiceInfo
    Private _filename As String
    Private _fvidata As String
    Private _shortname As String
    Friend _aESS As ENUM_SERVICE_STATUS
    Private msvc As ServiceProcess.ServiceController
    Private controllers As New SortedList(Of String, ServiceProcess.ServiceController)
    Private services As ServiceProcess.ServiceController()
    ' Set when DisplayServiceInfo is called while the worker is busy with an earlier service.
    Private _askedAgain As Boolean

#Region "Win32 calls"
    ''' <summary>
    ''' Matches the Win32 SERVICE_DESCRIPTION layout, a single pointer to a Unicode string, so
    ''' PtrToStructure can read what QueryServiceConfig2W writes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class SERVICE_DESCRIPTION
        <MarshalAs(UnmanagedType.LPWStr)> _
        Public lpDescription As String
    End Class

    ''' <summary>
    ''' Info level 1 is SERVICE_CONFIG_DESCRIPTION. It is called twice: first with a zero-size
    ''' buffer to learn the needed byte count, then with a buffer of that size.
    ''' </summary>
    <DllImport("ADVAPI32.dll", EntryPoint:="QueryServiceConfig2W", CharSet:=CharSet.Unicode, ExactSpelling:=True, SetLastError:=True)> _
    Private Shared Function QueryServiceConfig2W(ByVal hService As Runtime.InteropServices.SafeHandle, _
      ByVal dwInfoLevel As Int32, ByVal lpBuffer As IntPtr, ByVal cbBufSize As Int32, ByRef pcbBytesNeeded As Int32) As Int32
    End Function
#End Region

    Friend Property ShortName() As String
        Get
            Return _shortname
        End Get
        Set(ByVal value As String)
            _shortname = value
            ' The window title follows the short name.
            Me.Text = "About " + _shortname
        End Set
    End Property

    Friend Property FileName() As String
        Get
            Return _filename
        End Get
        Set(ByVal value As String)
            _filename = value
        End Set
    End Property

    ''' <summary>
    ''' A run still busy with an earlier service is marked as asked again: it is cancelled, or not
    ''' shown if it has already finished, and it starts this one when it completes.
    ''' </summary>
    Friend Sub DisplayServiceInfo()
        If Me.BackgroundWorker1.IsBusy Then
            _askedAgain = True
        Else
            BackgroundWorker1.RunWorkerAsync(Threading.SynchronizationContext.Current)
        End If
    End Sub

    ''' <summary>
    ''' Every value from the service database or file resources passes through here before entering
    ''' the page, so names containing &lt; or &amp; show as text and not as markup.
    ''' </summary>
    Private Shared Function HtmlText(ByVal value As String) As String
        Return Net.WebUtility.HtmlEncode(value)
    End Function

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim fvi As FileVersionInfo
        Dim adata As String = "<html><body><font face=Verdana size=1>"
        adata += "<font size=2><b>Description of " & HtmlText(_aESS.lpServiceName) & "</b></font><br>"
        Dim svcList As ServiceProcess.ServiceController()
        Try
            ' Types up to 8 are the driver kinds (kernel 1, file system 2, adapter 4, recognizer
            ' 8), which GetDevices lists. Own-process and shared-process services (16, 32) are
            ' only listed by GetServices.
            If _aESS.dwServiceType <= clsServiceWatcher.SERVICE_RECOGNIZER_DRIVER Then
                svcList = ServiceProcess.ServiceController.GetDevices()
            Else
                svcList = ServiceProcess.ServiceController.GetServices()
            End If
            For Each msvc In svcList
                ' Service names are case-insensitive, so both sides are upper-cased before
                ' comparing.
                If msvc.ServiceName.ToUpper() = _aESS.lpServiceName.ToUpper() Then
                    Exit For
                End If
            Next msvc
            ' The service is not listed any more, so no controller describes it.
            If msvc.ServiceName.ToUpper() <> _aESS.lpServiceName.ToUpper() Then msvc = Nothing
            Dim sd As New SERVICE_DESCRIPTION
            Dim lpBuffer As IntPtr = IntPtr.Zero
            Dim uBuffSize As Int32 = 0
            Dim intRtn As Int32
            ' Get structure size.
            intRtn = QueryServiceConfig2W(msvc.ServiceHandle, 1, lpBuffer, 0, uBuffSize)
            ' Allocate memory for structure.
            lpBuffer = Marshal.AllocHGlobal(uBuffSize)
            ' Request data.
            intRtn = QueryServiceConfig2W(msvc.ServiceHandle, 1, lpBuffer, uBuffSize, uBuffSize)
            ' Mapping to the structure
            Marshal.PtrToStructure(lpBuffer, sd)
            ' Deallocate memory for structure.
            Marshal.FreeHGlobal(lpBuffer)
            adata += HtmlText(sd.lpDescription) + "<br>"
        Catch exp As Exception
            adata += "error: " & HtmlText(exp.Message) & ".<br>"
        End Try

        adata += "<hr>"

        adata += "<font size=2><b>Dependencies:</b></font><br>"
        ' Each section has its own Try, so a failure in one still leaves the others on the page
        ' with the error text inline.
        Try
            Dim dependents As ServiceProcess.ServiceController() = msvc.DependentServices
            adata += "<b>Services that are dependent on " & HtmlText(_aESS.lpServiceName) & ":</b><br>"
            For Each dep As ServiceProcess.ServiceController In dependents
                adata += " - " & HtmlText(dep.ServiceName) & ": " & HtmlText(dep.DisplayName) & "<br>"
            Next
            adata += "<b>Service " & HtmlText(_aESS.lpServiceName) & " depends on :</b><br>"
            dependents = msvc.ServicesDependedOn
            For Each dep As ServiceProcess.ServiceController In dependents
                adata += " - " & HtmlText(dep.ServiceName) & ": " & HtmlText(dep.DisplayName) & "<br>"
            Next
        Catch exp As Exception
            adata += "error: " & HtmlText(exp.Message) & ".<br>"
        End Try

        adata += "<hr>"

        adata += "<font size=2><b>File info:</b></font><br>"
        ' The file section is only built when a path was given.
        If Not _filename = "" Then
            'Try to remove parameter in registry (tipa -start)
            Try
                Dim index As Integer
                ' Image paths may carry arguments. For example, "C:\Windows\system32\svchost.exe
                ' -k netsvcs" has a space after its last dot, so it is cut at that space to
                ' "...\svchost.exe". A path with no dot makes Substring(-1) throw, and that error
                ' is reported below.
                If _filename.Substring(_filename.LastIndexOf(".")).IndexOf(" ") > 0 Then
                    index = _filename.LastIndexOf(".")
                    index = _filename.IndexOf(" ", index)
                    _filename = _filename.Substring(0, index)
                End If
                fvi = FileVersionInfo.GetVersionInfo(_filename)
                adata += "<b>CompanyName:</b> " & HtmlText(fvi.CompanyName) & _
                         "<br><b>FileDescription:</b> " & HtmlText(fvi.FileDescription) & _
                         "<br><b>FileVersion:</b> " & HtmlText(fvi.FileVersion) & _
                         "<br><b>ProductName:</b> " & HtmlText(fvi.ProductName) & _
                         "<br><b>Copyright:</b> " & HtmlText(fvi.LegalCopyright) & " " & HtmlText(fvi.LegalTrademarks) & _
                         "<br><b>FileName:</b> " & HtmlText(fvi.FileName) & _
                         "<br><b>InternalName:</b> " & HtmlText(fvi.InternalName) & _
                         "<br><b>Comments:</b> " & HtmlText(fvi.Comments) & _
                         "<br>"
            Catch exp As Exception
                adata += "An error occured while getting information about " & HtmlText(_filename) & _
                    ": " & HtmlText(exp.Message) & "<br>"
            End Try
        End If
        adata += "</body></html>"
        ' The page is shown on the form's thread, when the work completes, unless a later call has
        ' cancelled it. The flag is read on the form's thread, where DisplayServiceInfo sets it, through
        ' the context that RunWorkerAsync was given (it outlives the form if the form is closed).
        CType(e.Argument, Threading.SynchronizationContext).Send(Sub() e.Cancel = _askedAgain, Nothing)
        e.Result = adata
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' A call that came after the flag was read still found the worker busy, so the flag and
        ' not e.Cancelled decides.
        If _askedAgain Then
            _askedAgain = False
            BackgroundWorker1.RunWorkerAsync(Threading.SynchronizationContext.Current)
        Else
            WebBrowser1.DocumentText = CStr(e.Result)
        End If
    End Sub

#Region "Init and end"

    Private Sub frmServiceInfo_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        ' The form is made translucent while resizing and restored to opaque in ResizeEnd.
        Me.Opacity = 0.7
    End Sub

    Private Sub frmServiceInfo_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Me.Opacity = 1
    End Sub

#End Region

End Class
