' The My plumbing of a VB WPF program: with MyType Custom nothing else supplies My.Application,
' My.Computer or the Application's Info.

Namespace My
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Module MyWpfExtension
        Private ReadOnly s_Computer As New Global.Microsoft.VisualBasic.Devices.Computer

        ''' <summary>
        ''' The running Application, the class of Application.xaml.vb.
        ''' </summary>
        Friend ReadOnly Property Application() As Global.WpfApplication1.Application
            Get
                Return CType(Global.System.Windows.Application.Current, Global.WpfApplication1.Application)
            End Get
        End Property

        Friend ReadOnly Property Computer() As Global.Microsoft.VisualBasic.Devices.Computer
            Get
                Return s_Computer
            End Get
        End Property
    End Module
End Namespace

Partial Class Application
    ''' <summary>
    ''' The program's assembly information; DirectoryPath is the folder of the exe.
    ''' </summary>
    Friend ReadOnly Property Info() As Global.Microsoft.VisualBasic.ApplicationServices.AssemblyInfo
        Get
            Return New Global.Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(Global.System.Reflection.Assembly.GetExecutingAssembly())
        End Get
    End Property
End Class
