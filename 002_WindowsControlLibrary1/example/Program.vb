' Example host: it does the part of the COM host that embeds UserControl2k3 as an ActiveX control.
Module Program
    <STAThread()> _
    Sub Main(ByVal args() As String)
        ' What regasm /codebase does: call the class's ComRegisterFunction with its Type.
        Dim type As Type = GetType(UserControl2k3)
        For Each method As MethodInfo In type.GetMethods(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
            If method.IsDefined(GetType(ComRegisterFunctionAttribute), False) Then
                method.Invoke(Nothing, New Object() {type})
            End If
        Next

        Dim control As New UserControl2k3()
        AddHandler control.ValChanged, Sub() Console.WriteLine("ValChanged: " & control.Val)
        If args.Length > 0 Then
            control.Val = args(0)
        End If

        Dim form As New Form()
        form.Controls.Add(control)
        AddHandler form.FormClosed, Sub(sender, e) Console.WriteLine("Val: " & control.Val)
        Application.Run(form)
    End Sub
End Module
