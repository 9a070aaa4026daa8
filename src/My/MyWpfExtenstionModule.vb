Option Strict On
Option Explicit On


Namespace My
    ''' <summary>
    ''' HideModuleName lets callers write My.Windows instead of naming this module.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Module MyWpfExtenstionModule
        ''' <summary>
        ''' Each provider hands out one instance per thread, so these objects are never shared
        ''' between threads.
        ''' </summary>
        Private instance0 As ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Devices.Computer) = New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Devices.Computer)
        Private instance1 As ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.ApplicationServices.User) = New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.ApplicationServices.User)
        Private instance2 As ThreadSafeObjectProvider(Of MyWindows) = New ThreadSafeObjectProvider(Of MyWindows)
        Private instance3 As ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Logging.Log) = New ThreadSafeObjectProvider(Of Global.Microsoft.VisualBasic.Logging.Log)
        <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend ReadOnly Property Windows() As MyWindows
            Get
                Return MyWpfExtenstionModule.instance2.GetInstance()
            End Get
        End Property

        ''' <summary>
        ''' MyGroupCollection groups every System.Windows.Window type in the project under
        ''' My.Windows, creating and disposing them through the named methods.
        ''' </summary>
        <Global.Microsoft.VisualBasic.MyGroupCollection("System.Windows.Window", "Create__Instance__", "Dispose__Instance__", "My.MyWpfExtenstionModule.Windows")> _
        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
        Friend NotInheritable Class MyWindows


            <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
            <Global.System.ThreadStatic()> Private Shared m_GCnt As System.Collections.Hashtable

            <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
            <Global.System.Diagnostics.DebuggerHidden()> _
            Public Sub New()
                MyBase.New()
            End Sub

            ''' <summary>
            ''' These overrides only hide the members from IntelliSense; behaviour stays that of
            ''' Object.
            ''' </summary>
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
        ' Each call builds a new AssemblyInfo from the executing assembly; nothing is cached
        ' between calls.
        Return New Global.Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(Global.System.Reflection.Assembly.GetExecutingAssembly())
    End Function
End Class
