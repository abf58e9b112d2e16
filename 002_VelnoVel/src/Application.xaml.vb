''' <summary>
''' Application object for the WPF program; Info exposes metadata about the assembly that is
''' currently running.
''' </summary>
Class Application
    Inherits System.Windows.Application

    Friend ReadOnly Property Info() As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo
        <DebuggerHidden()>
        Get
            Return New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(System.Reflection.Assembly.GetExecutingAssembly())
        End Get
    End Property

End Class
