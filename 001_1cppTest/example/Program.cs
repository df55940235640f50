// Example host: it does the part of the COM host that embeds UserControl1 as an ActiveX control.
using System;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace _1cppTest.Example
{
	static class Program
	{
		[STAThread]
		static void Main(string[] args)
		{
			// What regasm /codebase does: call the class's [ComRegisterFunction] with its Type.
			Type type = typeof(UserControl1);
			foreach (MethodInfo method in type.GetMethods(BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic))
				if (method.IsDefined(typeof(ComRegisterFunctionAttribute), false))
					method.Invoke(null, new object[] { type });

			UserControl1 control = new UserControl1();
			control.ValChanged += () => Console.WriteLine("ValChanged: " + control.Val);
			control.ChangeText += txt1 => Console.WriteLine("ChangeText: " + txt1);
			if (args.Length > 0)
				control.Val = args[0];

			Form form = new Form();
			form.Controls.Add(control);
			form.FormClosed += (sender, e) => Console.WriteLine("Val: " + control.Val);
			Application.Run(form);
		}
	}
}
