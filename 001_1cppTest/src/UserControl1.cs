using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace _1cppTest
{
	[ComSourceInterfaces(typeof(UserControl1.__UserControl1))]
	[ClassInterface(ClassInterfaceType.None)]
	[Microsoft.VisualBasic.ComClass(UserControl1._ClassId, UserControl1._InterfaceId, UserControl1._EventId)]
	[Guid("1CC884EF-A46B-491b-B865-9A7EB7D6D29D")]
	public partial class UserControl1 : UserControl, UserControl1._UserControl1
	{
		/// <summary>
		/// The handlers are attached before InitializeComponent. TextBox1 is null until that call,
		/// so Val and the Paint handler depend on it having run.
		/// </summary>
		public UserControl1()
		{
			Paint += UserControl1_Paint;
			ChangeText += txt1 => UserControl1_ChangeText();
			TextKB = "!!";

			// Этот вызов является обязательным для конструктора.

			InitializeComponent();

			// Добавьте все инициализирующие действия после вызова InitializeComponent().
		}

		/// <summary>
		/// These GUIDs must stay equal to the Guid attributes on the class and both interfaces.
		/// Changing any of them breaks hosts already bound to the registered identifiers.
		/// </summary>
		public const string _ClassId = "1CC884EF-A46B-491b-B865-9A7EB7D6D29D";
		public const string _InterfaceId = "3F91531C-8446-4927-BD3E-0F3DB341BA8E";
		public const string _EventId = "0D430CC0-1E1F-4b3f-9069-59203F18425A";
		public string Val
		{
			get
			{
				return TextBox1.Text;
			}

			set
			{
				TextBox1.Text = value;
				// ValChanged fires only when Val is assigned, not when the user types. Typing
				// reaches the host through ChangeText instead.
				ValChangedEvent?.Invoke();
			}
		}
		public string TextKB;
		public delegate void ValChangedEventHandler();
		public event ValChangedEventHandler ValChanged
		{
			add
			{
				ValChangedEventHandler eventHandler3 = default(ValChangedEventHandler);
				ValChangedEventHandler valChangedEvent = this.ValChangedEvent;
				while (true)
				{
					eventHandler3 = valChangedEvent;
					ValChangedEventHandler eventHandler = (ValChangedEventHandler)Delegate.Combine(eventHandler3, value);
					// This is a lock-free retry loop. If another thread changed the field between
					// the read and the exchange, CompareExchange returns the other value and the
					// combine is redone on it.
					valChangedEvent = System.Threading.Interlocked.CompareExchange(ref ValChangedEvent, eventHandler, eventHandler3);
					if (ReferenceEquals(valChangedEvent, eventHandler3)) break;
				}
			}

			remove
			{
				ValChangedEventHandler eventHandler3 = default(ValChangedEventHandler);
				ValChangedEventHandler valChangedEvent = this.ValChangedEvent;
				while (true)
				{
					eventHandler3 = valChangedEvent;
					ValChangedEventHandler eventHandler = (ValChangedEventHandler)Delegate.Remove(eventHandler3, value);
					valChangedEvent = System.Threading.Interlocked.CompareExchange(ref ValChangedEvent, eventHandler, eventHandler3);
					if (ReferenceEquals(valChangedEvent, eventHandler3)) break;
				}
			}
		}
		public delegate void ChangeTextEventHandler(string txt1);
		public event ChangeTextEventHandler ChangeText
		{
			add
			{
				ChangeTextEventHandler eventHandler3 = default(ChangeTextEventHandler);
				ChangeTextEventHandler changeTextEvent = this.ChangeTextEvent;
				while (true)
				{
					eventHandler3 = changeTextEvent;
					ChangeTextEventHandler eventHandler = (ChangeTextEventHandler)Delegate.Combine(eventHandler3, value);
					changeTextEvent = System.Threading.Interlocked.CompareExchange(ref ChangeTextEvent, eventHandler, eventHandler3);
					if (ReferenceEquals(changeTextEvent, eventHandler3)) break;
				}
			}

			remove
			{
				ChangeTextEventHandler eventHandler3 = default(ChangeTextEventHandler);
				ChangeTextEventHandler changeTextEvent = this.ChangeTextEvent;
				while (true)
				{
					eventHandler3 = changeTextEvent;
					ChangeTextEventHandler eventHandler = (ChangeTextEventHandler)Delegate.Remove(eventHandler3, value);
					changeTextEvent = System.Threading.Interlocked.CompareExchange(ref ChangeTextEvent, eventHandler, eventHandler3);
					if (ReferenceEquals(changeTextEvent, eventHandler3)) break;
				}
			}
		}
		[ComRegisterFunction()]
		static void OnRegister(Type T)
		{
			// Adding the Control subkey under this class's CLSID is what lets COM hosts list and
			// embed it as a control. It runs during COM registration.
			Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("CLSID\\{" + _ClassId + "}\\Control").Close();
		}

		private ValChangedEventHandler ValChangedEvent;
		private ChangeTextEventHandler ChangeTextEvent;
		[ComVisible(true)]
		[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
		[Guid("0D430CC0-1E1F-4b3f-9069-59203F18425A")]
		public interface __UserControl1
		{
			/// <summary>
			/// The host binds events by these DispIds, so they must stay stable.
			/// </summary>
			[DispId(1)]
			void ValChanged();

			[DispId(2)]
			void ChangeText(string txt1);
		}

		[ComVisible(true)]
		[Guid("3F91531C-8446-4927-BD3E-0F3DB341BA8E")]
		public interface _UserControl1
		{
			[DispId(1)]
			string Val
			{
				[DispId(1)]
				get;

				[DispId(1)]
				set;
			}
		}

		private void UserControl1_ChangeText()
		{
		}

		private void UserControl1_Paint(object sender, PaintEventArgs e)
		{
			TextBox1.Refresh();
		}

		private void TextBox1_TextChanged(object sender, EventArgs e)
		{
			// The local copy keeps a handler removed mid-call from turning the field null between
			// the check and the invoke.
			ChangeTextEventHandler changeTextEvent = ChangeTextEvent;
			changeTextEvent?.Invoke(TextBox1.Text);
		}

		private void Button1_Click(object sender, EventArgs e)
		{
			ChangeTextEventHandler changeTextEvent = ChangeTextEvent;
			// The button reports a fixed message through ChangeText, so the host cannot tell a
			// click from an edit by the event alone.
			changeTextEvent?.Invoke("AA!!! нажали кнопку на активИхе!!");
		}
	}
}
