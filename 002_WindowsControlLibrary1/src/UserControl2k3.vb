Imports Microsoft.Win32
''' <summary>
''' Changing these GUIDs gives hosts a different COM class, interface and event source.
''' </summary>
<ComClass(UserControl2k3._ClassId, UserControl2k3._InterfaceId, UserControl2k3._EventId)> _
Public Class UserControl2k3
    'This needed for the OCX conversion
    'CLSID of your Control changes for every new controls
    Public Const _ClassId As String = "8AD9704D-1EB7-4044-8D39-E6B327E0C929"
    'The inteface GUID must be changed for every new ocx project
    Public Const _InterfaceId As String = "06F9786D-F365-4727-9842-FB31C34F5660"
    'The event Guid must be different for every new project
    Public Const _EventId As String = "599A0D59-023B-4a13-9D73-3600864D3913"

    Public Event ValChanged()

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Public Property Val() As String
        Get
            Val = TextBox1.Text
        End Get
        Set(ByVal Value As String)
            TextBox1.Text = Value
            ' Raised on every set, even with unchanged text; typing in the box never raises
            ' it.
            RaiseEvent ValChanged()
        End Set
    End Property

    ''' <summary>
    ''' Runs at COM registration; the Control subkey under this CLSID lets hosts list it as a
    ''' control.
    ''' </summary>
    <System.Runtime.InteropServices.ComRegisterFunctionAttribute()> _
    Private Shared Sub OnRegister(ByVal T As System.Type)
        'Make a registry entry to hide/show the cotnrol to the developer
        'This can be programmed at the time of installation also
        Dim key As RegistryKey = Registry.ClassesRoot.CreateSubKey("CLSID\{" _
                    + UserControl2k3._ClassId + "}" + "\Control")
        key.Close()
    End Sub

    Private Sub UserControl2k3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        TextBox1.Refresh()
    End Sub
End Class
