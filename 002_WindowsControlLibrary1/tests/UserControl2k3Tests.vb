' Each test embeds the control in a shown form, as a host does, and counts ValChanged.
Public Class UserControl2k3Tests
    Implements IDisposable

    ''' <summary>
    ''' The form owns the control once it is added, so disposing the form in Dispose tears both down
    ''' after each test.
    ''' </summary>
    Private ReadOnly form As New Form()
    Private WithEvents control As New UserControl2k3()
    ''' <summary>
    ''' Counts ValChanged raises. xUnit builds a new instance for each test, so every test starts at
    ''' zero.
    ''' </summary>
    Private valChanged As Integer

    Public Sub New()
        form.Controls.Add(control)
        ' Showing the form creates the window handles, so Invalidate and Update really paint.
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private Sub OnValChanged() Handles control.ValChanged
        valChanged += 1
    End Sub

    <Fact()> _
    Public Sub EmbeddedControlShowsTextBox1AndRefreshesTheBoxOnPaint()
        Dim box As Control = control.Controls("TextBox1")
        Assert.Equal("TextBox1", box.Text)

        Dim refreshed As Integer = 0
        AddHandler box.Invalidated, Sub(sender, e) refreshed += 1
        ' Invalidate(False) marks only the control itself and not its children, so the box is
        ' invalidated only if the control's own painting does it.
        control.Invalidate(False)
        control.Update()
        Assert.True(refreshed > 0)
    End Sub

    <Fact()> _
    Public Sub SettingValShowsItAndRaisesValChangedOnEverySetButTypingDoesNot()
        ' The same value is set twice, so a count of 2 shows that ValChanged fires on every set,
        ' not only when the value changes.
        control.Val = "abc"
        control.Val = "abc"
        Assert.Equal("abc", control.Controls("TextBox1").Text)
        Assert.Equal("abc", control.Val)
        Assert.Equal(2, valChanged)

        ' The test expects Val to follow text typed into the box, while the count stays at 2.
        control.Controls("TextBox1").Text = "typed"
        Assert.Equal("typed", control.Val)
        Assert.Equal(2, valChanged)
    End Sub

    <Fact()> _
    Public Sub RegistrationCreatesTheControlKeyUnderTheClassId()
        Dim key As String = "CLSID\{" & UserControl2k3._ClassId & "}\Control"
        ' Deleting the key first (False means a missing key does not throw) makes the later
        ' OpenSubKey prove that the register function created it.
        Registry.ClassesRoot.DeleteSubKeyTree(key, False)
        Dim type As Type = GetType(UserControl2k3)
        Dim onRegister As MethodInfo = Array.Find(type.GetMethods(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic),
            Function(method) method.IsDefined(GetType(ComRegisterFunctionAttribute), False))

        onRegister.Invoke(Nothing, New Object() {type})

        Using created As RegistryKey = Registry.ClassesRoot.OpenSubKey(key)
            Assert.NotNull(created)
        End Using
    End Sub

    <Fact()> _
    Public Sub ComClassGivesTheClassAndItsInterfacesTheDeclaredGuids()
        Dim type As Type = GetType(UserControl2k3)
        Dim classInterface As Type = type.GetNestedType("_UserControl2k3")
        Dim eventInterface As Type = type.GetNestedType("__UserControl2k3")
        Assert.Equal(New Guid(UserControl2k3._ClassId), type.GUID)
        Assert.Equal(New Guid(UserControl2k3._InterfaceId), classInterface.GUID)
        Assert.Equal(New Guid(UserControl2k3._EventId), eventInterface.GUID)
        Assert.True(classInterface.IsAssignableFrom(type))
        Assert.NotNull(classInterface.GetProperty("Val"))
        Assert.NotNull(eventInterface.GetMethod("ValChanged"))
        ' The ComSourceInterfaces value must equal the full name of the event interface that
        ' exposes ValChanged to COM.
        Assert.Equal(eventInterface.FullName, type.GetCustomAttribute(Of ComSourceInterfacesAttribute)().Value)
    End Sub
End Class
