/*
 * Hosts UserControl1 in a shown form, as an ActiveX host would, and checks its child controls,
 * painting, events, registration and COM attributes. The constructor subscribes to both events and
 * logs each one in order, so tests can compare the exact sequence. xUnit creates a new instance
 * for each test, so every test gets its own form, control and log, and Dispose tears them down.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Microsoft.Win32;
using Xunit;

namespace _1cppTest.Tests
{
	// Each test embeds the control in a shown form, as a host does, and records its events.
	public class UserControl1Tests : IDisposable
	{
		readonly Form form = new Form();
		readonly UserControl1 control = new UserControl1();
		/// <summary>
		/// Each entry is "EventName: value", kept in the order the events were raised.
		/// </summary>
		readonly List<string> events = new List<string>();

		public UserControl1Tests()
		{
			form.Controls.Add(control);
			// Showing the form creates the window handles, which Update needs in order to actually
			// repaint.
			form.Show();
			// Handlers attach after Show, so any events raised while the form is shown are not
			// logged.
			control.ValChanged += () => events.Add("ValChanged: " + control.Val);
			control.ChangeText += txt1 => events.Add("ChangeText: " + txt1);
		}

		public void Dispose()
		{
			// Disposing the form also disposes the control it contains.
			form.Dispose();
		}

		[Fact]
		public void EmbeddedControlHoldsTextBoxAndButtonAndRefreshesTheBoxOnPaint()
		{
			Assert.IsType<TextBox>(control.Controls["TextBox1"]);
			Assert.Equal("Button1", control.Controls["Button1"].Text);
			Assert.Equal("!!", control.TextKB);

			int refreshed = 0;
			control.Controls["TextBox1"].Invalidated += (sender, e) => refreshed++;
			// Invalidate(false) leaves child controls alone, so an Invalidated call on the box can
			// only come from the control's own paint code.
			control.Invalidate(false);
			control.Update();
			Assert.True(refreshed > 0);
		}

		[Fact]
		public void SettingValShowsItAndRaisesChangeTextAndValChanged()
		{
			control.Val = "abc";

			Assert.Equal("abc", control.Controls["TextBox1"].Text);
			Assert.Equal("abc", control.Val);
			// ChangeText must come before ValChanged.
			Assert.Equal(new[] { "ChangeText: abc", "ValChanged: abc" }, events);
		}

		[Fact]
		public void RemovedHandlersAreNoLongerCalledWhileTheOthersStay()
		{
			int valChanged = 0, changeText = 0;
			UserControl1.ValChangedEventHandler onValChanged = () => valChanged++;
			UserControl1.ChangeTextEventHandler onChangeText = txt1 => changeText++;
			control.ValChanged += onValChanged;
			control.ChangeText += onChangeText;
			control.Val = "one";
			// Only this test's handlers are removed, so the constructor's handlers still log "two"
			// while the counters stay at 1.
			control.ValChanged -= onValChanged;
			control.ChangeText -= onChangeText;
			control.Val = "two";

			Assert.Equal(1, valChanged);
			Assert.Equal(1, changeText);
			Assert.Equal(new[] { "ChangeText: one", "ValChanged: one", "ChangeText: two", "ValChanged: two" }, events);
		}

		[Fact]
		public void TypingRaisesChangeTextButNotValChanged()
		{
			// Setting the box's text directly stands for typing into it.
			control.Controls["TextBox1"].Text = "typed";

			Assert.Equal(new[] { "ChangeText: typed" }, events);
		}

		[Fact]
		public void ClickingTheButtonSendsItsMessageThroughChangeText()
		{
			((Button)control.Controls["Button1"]).PerformClick();

			Assert.Equal(new[] { "ChangeText: AA!!! нажали кнопку на активИхе!!" }, events);
		}

		[Fact]
		public void RegistrationCreatesTheControlKeyUnderTheClassId()
		{
			string key = "CLSID\\{" + UserControl1._ClassId + "}\\Control";
			// Passing false means no exception if the key is absent, and deleting first proves the
			// later key comes from this registration.
			Registry.ClassesRoot.DeleteSubKeyTree(key, false);
			Type type = typeof(UserControl1);
			// Single throws if no method, or more than one, carries the attribute.
			MethodInfo onRegister = type.GetMethods(BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic)
				.Single(method => method.IsDefined(typeof(ComRegisterFunctionAttribute), false));

			onRegister.Invoke(null, new object[] { type });

			using (RegistryKey created = Registry.ClassesRoot.OpenSubKey(key))
				Assert.NotNull(created);
		}

		[Fact]
		public void ComSurfaceCarriesTheDeclaredGuidsAndDispIds()
		{
			Type type = typeof(UserControl1), eventSource = typeof(UserControl1.__UserControl1);
			Assert.Equal(new Guid(UserControl1._ClassId), type.GUID);
			Assert.Equal(new Guid(UserControl1._InterfaceId), typeof(UserControl1._UserControl1).GUID);
			Assert.Equal(new Guid(UserControl1._EventId), eventSource.GUID);
			Assert.True(typeof(UserControl1._UserControl1).IsAssignableFrom(type));
			// The attribute's Value holds the event interface's full type name.
			Assert.Equal(eventSource.FullName, type.GetCustomAttribute<ComSourceInterfacesAttribute>().Value);

			Assert.Equal(1, typeof(UserControl1._UserControl1).GetProperty("Val").GetCustomAttribute<DispIdAttribute>().Value);
			Assert.Equal(1, eventSource.GetMethod("ValChanged").GetCustomAttribute<DispIdAttribute>().Value);
			Assert.Equal(2, eventSource.GetMethod("ChangeText").GetCustomAttribute<DispIdAttribute>().Value);
		}
	}
}
