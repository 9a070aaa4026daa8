' Supplies the My namespace members for a WPF Visual Basic project. My.Application returns the
' running WPF application cast to the project's Application class, and My.Windows returns a
' MyWindows object taken from a per-thread provider. Through its MyGroupCollection attribute,
' MyWindows exposes a default instance of each Window subclass: reading one calls
' Create__Instance__, and assigning Nothing calls Dispose__Instance__. The partial Application
' class adds GetAssemblyInfo, which the About window reads for its labels.
Option Strict On
Option Explicit On


Namespace My
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Module MyWpfExtenstionModule
        ''' <summary>
        ''' Each ThreadSafeObjectProvider keeps one object per thread and creates it on the first
        ''' GetInstance call on that thread.
        ''' </summary>
        Private m_ComputerObjectProvider As ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Devices.Computer) = New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Devices.Computer)
        Private m_UserObjectProvider As ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.ApplicationServices.User) = New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.ApplicationServices.User)
        Private m_WindowsObjectProvider As ThreadSafeObjectProvider(Of MyWindows) = New ThreadSafeObjectProvider(Of MyWindows)
        Private m_LogObjectProvider As ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Logging.Log) = New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Logging.Log)
        ''' <summary>
        ''' The running WPF application, as the project's Application class.
        ''' </summary>
        <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Application() As Application
            Get
                ' This returns Nothing when no WPF application is running. It throws
                ' InvalidCastException if the current application is not this project's
                ' Application class.
                Return CType(Global.System.Windows.Application.Current, Application)
            End Get
        End Property
        <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Windows() As MyWindows
            Get
                ' Because the provider works per thread, two threads reading My.Windows get
                ' different MyWindows objects and so different default windows.
                Return MyWpfExtenstionModule.m_WindowsObjectProvider.GetInstance()
            End Get
        End Property

        <Global.Microsoft.VisualBasic.MyGroupCollection("System.Windows.Window", "Create__Instance__", "Dispose__Instance__", "My.MyWpfExtenstionModule.Windows")> _
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
        Friend NotInheritable Class MyWindows


            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
            <Global.System.ThreadStatic()> Private Shared m_WindowsBeingCreated As System.Collections.Hashtable

            <Global.System.Diagnostics.DebuggerHidden()> _
            Private Shared Function Create__Instance__(Of T As {New, Global.System.Windows.Window})(ByVal Instance As T) As T
                ' An existing instance is returned as is, so repeated reads reuse one window until
                ' it is set to Nothing.
                If Instance IsNot Nothing Then
                    Return Instance
                End If
                If m_WindowsBeingCreated Is Nothing Then
                    m_WindowsBeingCreated = New Global.System.Collections.Hashtable()
                ElseIf m_WindowsBeingCreated.ContainsKey(GetType(T)) Then
                    ' The window's own constructor asked for My.Windows of its type again.
                    Throw New Global.System.InvalidOperationException(String.Format("{0} is asked for while it is being created.", GetType(T).Name))
                End If
                ' The type is recorded before construction, so a request for the same type from
                ' the window's own constructor throws instead of recursing without end.
                m_WindowsBeingCreated.Add(GetType(T), Nothing)
                Try
                    Return New T()
                Finally
                    ' Finally removes the entry even when the constructor throws, so a later
                    ' request for that type can try again.
                    m_WindowsBeingCreated.Remove(GetType(T))
                End Try
            End Function

            <Global.System.Diagnostics.DebuggerHidden()> _
            Private Sub Dispose__Instance__(Of T As Global.System.Windows.Window)(ByRef instance As T)
                ' Only the reference is cleared; the window is not closed here.
                instance = Nothing
            End Sub

            <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            <Global.System.Diagnostics.DebuggerHidden()> _
            Public Sub New()
                MyBase.New()
            End Sub

            <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public Overrides Function Equals(ByVal o As Object) As Boolean
                Return MyBase.Equals(o)
            End Function
            <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public Overrides Function GetHashCode() As Integer
                Return MyBase.GetHashCode
            End Function
            <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            Public Overrides Function ToString() As String
                Return MyBase.ToString
            End Function
        End Class
        
    End Module

End Namespace

Partial Public NotInheritable Class Application
    Inherits Global.System.Windows.Application

    <Global.System.Diagnostics.DebuggerHidden()> _
    Friend Function GetAssemblyInfo() As Global.Microsoft.VisualBasic.ApplicationServices.AssemblyInfo
        ' Each call builds a new AssemblyInfo from the assembly containing this code, which is the
        ' application's own assembly.
        Return New Global.Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(Global.System.Reflection.Assembly.GetExecutingAssembly())
    End Function
End Class
